' Shows a notice form whose text is built on load from the caller-set fields, and for a barcode
' also explains why it was not usable. The caller assigns EkAcikalama, FontMonotype and Barkod
' before showing the form, and reads SonDorttenBarkod afterwards to see whether the user picked
' the suggested barcode. Loading clears the caller's topmost state, and closing sets it back.
Imports DevExpress.XtraEditors

Public Class BilgilendirFrm
    Public EkAcikalama As String = String.Empty
    Public FontMonotype As Boolean = False
    Private _barkod As String = String.Empty
    ''' <summary>
    ''' The getter trims, so padded input still passes the length-4 and numeric tests and goes into
    ''' the SQL trimmed.
    ''' </summary>
    Public Property Barkod As String
        Get
            Return _barkod.Trim()
        End Get
        Set(ByVal value As String)
            _barkod = value
        End Set
    End Property
    ''' <summary>
    ''' Set only when a four-digit entry matched a barcode with a valid checksum; otherwise it ends
    ''' as Nothing.
    ''' </summary>
    Public SonDorttenBarkod As BarkodAd

    ''' <summary>
    ''' Clicking the text also fires Button_Click, so this only flags the suggestion as chosen, and
    ''' the form closes either way.
    ''' </summary>
    Private Sub MetinLabek_Click(sender As Object, e As EventArgs) Handles metinLabel.Click
        If Not IsNothing(Me.SonDorttenBarkod) Then _
            Me.SonDorttenBarkod.Aranacak = True
        Me.Close()
    End Sub

    Private Sub Button_Click(sender As Object, e As EventArgs) Handles KAPAT.Click, baslikLabel.Click, metinLabel.Click
        Me.Close()
    End Sub

    Private Sub BILGILENDIR_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            ' Lifts the caller's topmost state so this form can appear above it; FormClosing
            ' restores it.
            Call CallerManeger.GetInstance.TopMost(False)
            Call WaitingMessage.BekleyiciMessageClose()

            If Me.FontMonotype Then _
                Me.metinLabel.Font = New Font("Courier New", 10, FontStyle.Bold, GraphicsUnit.Point, CType(162, Byte))

            If Me.EkAcikalama.ExNotEmpty Then
                Me.metinLabel.Text = Dil.Cevir(Me.metinLabel.Text, True) + Chr(13) + Chr(10) + Dil.Cevir(Me.EkAcikalama, True)
            End If

            If Me.Barkod.ExNotEmpty Then _
                Me.metinLabel.Text = Dil.Cevir(Me.metinLabel.Text, True) + Chr(13) + Chr(10) + Barkod

            Call SesVerEnt.GetInstance.SesVerDing()

            If String.IsNullOrWhiteSpace(Me.baslikLabel.Text) Then _
                Me.baslikLabel.Text = Dil.Cevir("DIKKAT", True)

            ' Runs after the extra text and barcode are appended, so its findings come last in the
            ' label.
            Call BarkodBulanamadiCheck()

            Me.Height = ScreenH - 1

            ' The label holds markup tags such as br and color, so they are stripped before
            ' logging.
            GetLog(GetType(BilgilendirFrm).ToString()).WriteLog(HtmlToPlainText(Me.baslikLabel.Text + "  -   " + Me.metinLabel.Text, True))

        Catch exception As Exception
            GetLog(GetType(BilgilendirFrm).ToString()).WriteError(exception)
        Finally
            ' In Finally, so the opacity is set even if building the text fails.
            Opacity = 95
        End Try
    End Sub

    ''' <summary>
    ''' Appends at most one diagnosis and stops at the first that applies. For example, entering
    ''' 1234 searches for an 8- or 13-digit barcode ending in 1234 and offers it in green if its
    ''' checksum is valid. Otherwise the checks run in order: undefined barcode, inactive barcode,
    ''' inactive stock item, no price.
    ''' </summary>
    Private Sub BarkodBulanamadiCheck()
        If Not Me.Barkod.ExNotEmpty Then Exit Sub
        Me.SonDorttenBarkod = Nothing

        If Me.Barkod.Length = 4 AndAlso IsNumeric(Me.Barkod) Then
            Me.SonDorttenBarkod = DataDapper.GetValue(Of BarkodAd)("SELECT BARKOD As Barkod , AD As Ad FROM STOK_BARKOD_AD WHERE (LEN(BARKOD) = 13 OR LEN(BARKOD) = 8) AND BARKOD LIKE '%" + Me.Barkod.Replace("'", "''") + "'", False, 120, "LOCAL")
            If Not IsNothing(Me.SonDorttenBarkod) Then
                If BarkodChecksumEan13(Me.SonDorttenBarkod.Barkod) OrElse BarkodChecksumEan8(Me.SonDorttenBarkod.Barkod) Then
                    Me.metinLabel.Text += "<br><br><color=Green><size=24>" + Dil.Cevir("BUMU", True)
                    Me.metinLabel.Text += "<br>" + Me.SonDorttenBarkod.Barkod
                    Me.metinLabel.Text += "<br>" + Me.SonDorttenBarkod.Ad + "</size></color>"
                    Exit Sub
                End If
                Me.SonDorttenBarkod = Nothing
            End If
        End If

        Me.metinLabel.Text += "<br><br>" + Dil.Cevir("KONTROL", True)

        Dim DgrBrm As Long = DblLocal.GetLong("SELECT STOK_STOK_BIRIM FROM STOK_BARKOD WHERE BARKOD='" + Me.Barkod.Replace("'", "''") + "'")
        ' A unit id of 0 is taken to mean the barcode has no row in STOK_BARKOD.
        If DgrBrm = 0 Then
            Me.metinLabel.Text += "<br>" + Dil.Cevir("BARKOD_TANIMSIZ", True)
            Exit Sub
        End If

        If Not DblLocal.GetBoolean("SELECT AKTIF FROM STOK_BARKOD WHERE BARKOD ='" + Me.Barkod.Replace("'", "''") + "'") Then
            Me.metinLabel.Text += "<br>" + Dil.Cevir("BARKOD_PASIF", True)
            Exit Sub
        End If

        Dim DgrStok As Long = DblLocal.GetLong("SELECT STOK FROM STOK_STOK_BIRIM WHERE ID=" + CStr(DgrBrm))
        If Not DblLocal.GetBoolean("SELECT AKTIF FROM STOK WHERE ID=" + CStr(DgrStok)) Then
            Me.metinLabel.Text += "<br>" + Dil.Cevir("STOK_PASIF", True)
            Exit Sub
        End If

        If Not DblLocal.HasResult("SELECT STOK_STOK_BIRIM FROM STOK_STOK_BIRIM_FIYAT WHERE STOK_STOK_BIRIM =" + CStr(DgrBrm)).Value Then
            Me.metinLabel.Text += "<br>" + Dil.Cevir("FIYAT_YOK", True)
            Exit Sub
        End If
    End Sub

    Private Sub BILGILENDIR_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' Only Escape closes the form; any other key plays a sound instead.
        If e.KeyCode = Keys.Escape Then Me.Close() Else Call SesVerEnt.GetInstance.SesVer("")
    End Sub

    Private Sub BilgilendirFrm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Call CallerManeger.GetInstance.TopMost(True)
    End Sub
End Class
