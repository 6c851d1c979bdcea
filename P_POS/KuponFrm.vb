Imports DevExpress.XtraEditors

''' <summary>
''' Lets the cashier enter a coupon number, looks it up with stored procedures, and exposes the
''' accepted coupon through Kupon and Tutar for the caller to read after the form closes. Before
''' showing the form, the caller sets TahsilatTutari, the amount being collected. SEC_Click does all
''' the checking. The form closes only when a coupon is found with a positive amount; on other
''' outcomes it stays open and writes the reason into DRM. Enter in the box and Escape route to the
''' SEC and VAZGEC buttons.
''' </summary>
Partial Public Class KuponFrm
    Public TahsilatTutari As Decimal
    Private _kupon As Long
    Private _tutar As Decimal

    ''' <summary>
    ''' Both results have private setters and are zeroed on every rejected path, so Kupon = 0 tells
    ''' the caller no coupon was applied.
    ''' </summary>
    Public Property Kupon As Long
        Get
            Return _kupon
        End Get
        Private Set(value As Long)
            _kupon = value
        End Set
    End Property

    Public Property Tutar As Decimal
        Get
            Return _tutar
        End Get
        Private Set(value As Decimal)
            _tutar = value
        End Set
    End Property

    Private Sub Me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dil.Change(Me)
        Me.KeyPreview = True
    End Sub

    Private Sub SEC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SEC.Click
        Try
            Dim kuponNo As String = Me.KUPON_NO.Text
            Dim kuponId As Long

            ' Text wrapped in dots is parsed without the dots and offset by 8000000000000000000,
            ' so ".42." becomes 8000000000000000042; a lone "." is excluded by the length check.
            If kuponNo.Length > 1 AndAlso kuponNo.ToUpper.StartsWith(".") AndAlso kuponNo.ToUpper.EndsWith(".") Then
                kuponId = Conv.Clng_(kuponNo.Substring(1, kuponNo.Length - 2), 0) + 8000000000000000000
            Else
                kuponId = Clng_(kuponNo, 0)
            End If

            ' Zero or negative results keep the form open and show the entry prompt.
            If kuponId > 0 Then
                DRM.Text = ""
                ' Any exception from the lookups is caught, clearing both results, showing the
                ' error in DRM and leaving the form open.
                Try
                    ' Codes below 6000000000000000000 get an offset chosen by Pos_ekrani.Id: "42" becomes
                    ' 8000000000000000042 when that Id exceeds 8000000000000000000, otherwise
                    ' 6000000000000000042.
                    If kuponId < 6000000000000000000 AndAlso Pos_ekrani.Id > 8000000000000000000 Then
                        kuponId = kuponId + 8000000000000000000
                    ElseIf kuponId < 6000000000000000000 Then
                        kuponId = kuponId + 6000000000000000000
                    End If
                    Dim Kupon_Durum As Long = DblServer.GetLong("EXEC POS_KUPON_KOTROL @KUPON=" & kuponId)
                    ' Status 1 means usable. Status 0 means not found. Any other status shows the
                    ' receipt number that used the coupon.
                    If Kupon_Durum = 1 Then
                        Me.Kupon = kuponId
                        Me.Tutar = DblServer.GetDecimal("EXEC POS_KUPON_TUTAR @KUPON=" & kuponId)
                        If Tutar <= 0 Then
                            Me.Kupon = 0
                            Me.Tutar = 0
                            DRM.Text = Dil.Cevir("KULLANILDIGI_BELGE", False) & "  : " & DblServer.GetString("EXEC POS_KUPON_BELGENO @KUPON=" & kuponId)
                        Else
                            If Tutar > TahsilatTutari Then
                                ' If the cashier answers no, both results are cleared, but the
                                ' form still closes.
                                If SorSoru("KUPON_TUTARI_FIS_TUTARINDAN_BUYUK", "DIKKAT", "", False, False, True, "EVET", "HAYIR", 0, False) = False Then
                                    Me.Kupon = 0
                                    Me.Tutar = 0
                                End If
                            End If
                            Me.Close()
                        End If
                    ElseIf Kupon_Durum = 0 Then
                        Me.Kupon = 0
                        Me.Tutar = 0
                        DRM.Text = Dil.Cevir("KUPON_NO_BULUNAMADI", False)
                    Else
                        Me.Kupon = 0
                        Me.Tutar = 0
                        DRM.Text = Dil.Cevir("KULLANILDIGI_BELGE", False) & "  : " & DblServer.GetString("EXEC POS_KUPON_BELGENO @KUPON=" & kuponId)
                    End If

                Catch ex As Exception
                    Me.Kupon = 0
                    Me.Tutar = 0
                    DRM.Text = ex.Message
                End Try
            Else
                DRM.Text = Dil.Cevir("KUPON_NO_GIRINIZ", False)
            End If
        Finally
            ' Runs on every path, so the next entry replaces the old text.
            KUPON_NO.Focus()
            KUPON_NO.SelectAll()
        End Try
    End Sub

    Private Sub Klavye_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles klavye.Click
        KlavyeButon.LaunchOnScreenKeyboard("false 7 " & Me.Name)
        KUPON_NO.Focus()
    End Sub

    Private Sub Me_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closes the on-screen keyboard started by Klavye_Click.
        KlavyeYerlestir.ProgramKapat("osk")
    End Sub

    Private Sub VAZGEC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VAZGEC.Click
        Me.Close()
    End Sub

    Private Sub Me_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            VAZGEC.PerformClick()
        End If
    End Sub

    Private Sub CekNo_KeyDown(sender As Object, e As KeyEventArgs) Handles KUPON_NO.KeyDown
        If e.KeyCode = Keys.Enter Then
            SEC.PerformClick()
        End If
    End Sub

    Private Sub Me_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        KUPON_NO.Focus()
    End Sub
End Class
