' Shows a dialog where the operator enters a coupon number, checks it with database procedures,
' and publishes the accepted number and its amount through Kupon and Tutar, whose setters are
' private. The caller sets TahsilatTutari before showing the form and reads the two properties
' after it closes. A coupon worth more than TahsilatTutari needs the user's confirmation.
' Declining, a failed lookup or a database error reset both properties to zero.
Imports P_POS
Imports Ortak

Namespace Global.QUALALIA
Public Class KuponFrm
    ''' <summary>
    ''' Amount being collected; compared with the coupon amount to decide whether a confirmation
    ''' prompt is needed.
    ''' </summary>
    Public TahsilatTutari As Decimal

    Private _kupon As Long
    Private _tutar As Decimal

    Public Property Kupon As Long
        Get
            Return _kupon
        End Get
        Private Set(ByVal value As Long)
            _kupon = value
        End Set
    End Property

    Public Property Tutar As Decimal
        Get
            Return _tutar
        End Get
        Private Set(ByVal value As Decimal)
            _tutar = value
        End Set
    End Property

    Private Sub Me_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Sabitler.Dil.Change(Me)
        Me.KeyPreview = True
    End Sub

    Private Sub SEC_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SEC.Click
        Try
            Dim kuponNo As Long = Clng_(KUPON_NO.Text, 0)
            ' Zero or negative results skip the database and prompt for a number instead.
            If kuponNo > 0 Then
                DRM.Text = ""
                Try
                    ' Only a result of 1 counts as valid; any other value clears the selection and
                    ' keeps the form open.
                    If DblServer.GetLong("EXEC POS_KUPON_KOTROL @KUPON=" & kuponNo.ToString()) = 1 Then
                        Me.Kupon = kuponNo
                        Me.Tutar = DblServer.GetDecimal("EXEC POS_KUPON_TUTAR @KUPON=" & kuponNo.ToString())
                        ' With a coupon of 50 and a collection of 40, the prompt appears;
                        ' declining sets both properties to 0, yet the form still closes, so the
                        ' caller sees Kupon = 0.
                        If Tutar > TahsilatTutari Then
                            If Not SorSoru("KUPON_TUTARI_FIS_TUTARINDAN_BUYUK", "DIKKAT", "", False, False, True) Then
                                Me.Kupon = Nothing
                                Me.Tutar = Nothing
                            End If
                        End If
                        Me.Close()
                    Else
                        Me.Kupon = Nothing
                        Me.Tutar = Nothing
                        DRM.Text = Sabitler.Dil.Cevir("KUPON_NO_BULUNAMADI", False)
                    End If
                Catch ex As Exception
                    Me.Kupon = Nothing
                    Me.Tutar = Nothing
                    DRM.Text = ex.Message
                End Try
            Else
                DRM.Text = Sabitler.Dil.Cevir("KUPON_NO_GIRINIZ", False)
            End If
        Finally
            ' Runs on every path, so the input is selected and a new number can be typed straight
            ' over the old one.
            KUPON_NO.Focus()
            KUPON_NO.SelectAll()
        End Try
    End Sub 'SEC_Click

    Private Sub Klavye_Click(ByVal sender As Object, ByVal e As EventArgs) Handles klavye.Click
        KlavyeButon.LaunchOnScreenKeyboard("false 7 " & Me.Name)
        KUPON_NO.Focus()
    End Sub

    Private Sub Me_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Closes the on-screen keyboard that Klavye_Click may have opened.
        Call KlavyeYerlestir.ProgramKapat("osk")
    End Sub

    Private Sub VAZGEC_Click(ByVal sender As Object, ByVal e As EventArgs) Handles VAZGEC.Click
        Me.Close()
    End Sub

    Private Sub Me_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' KeyPreview, set in Me_Load, lets Escape reach this handler even while the text box has
        ' focus.
        If e.KeyCode = Keys.Escape Then VAZGEC.PerformClick()
    End Sub

    Private Sub CekNo_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles KUPON_NO.KeyDown
        If e.KeyCode = Keys.Return Then SEC.PerformClick()
    End Sub

    Private Sub Me_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        KUPON_NO.Focus()
    End Sub

End Class
End Namespace
