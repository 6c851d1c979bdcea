' Shows a translated message with optional extra text on a form, logs it, sizes the form to screen
' height, and closes on Escape or a click on its close button, title or text.
Imports DevExpress.XtraEditors

Public Class BilgilendirFrm
    ''' <summary>
    ''' Must be set before the form loads; it is translated and shown on its own line under the
    ''' message.
    ''' </summary>
    Public EkAcikalama As String
    ''' <summary>
    ''' When True before load, the message uses bold 10-point Courier New.
    ''' </summary>
    Public FontMonotype As Boolean = False

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KAPAT.Click, BASLIK_X.Click, METIN.Click
        Me.Close()
    End Sub

    Private Sub BILGILENDIR_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            SplashScreenManagerr.CloseSplashScreen()
            If FontMonotype = True Then
                METIN.Font = New Font("Courier New", 10, FontStyle.Bold, GraphicsUnit.Point, CType(162, Byte))
            End If
            METIN.Text = Sabitler.Dil.Cevir(METIN.Text, True) & vbNewLine & Sabitler.Dil.Cevir(EkAcikalama, True)
            Sabitler.SesVerFiyatGor()
            ' The default translated title is used only when the title is blank.
            If Me.BASLIK_X.Text.Trim = "" Then
                BASLIK_X.Text = Sabitler.Dil.Cevir("DIKKAT", True)
            End If
            Me.Height = Sabitler.ScreenH - 1
            Sabitler.GetLog(GetType(BilgilendirFrm).ToString).WriteLog(Sabitler.HtmlToPlainText(BASLIK_X.Text & "  -   " & METIN.Text, True))
        Catch ex As Exception
            ' Load errors are only logged, so the form still opens.
            Sabitler.GetLog(GetType(BilgilendirFrm).ToString).WriteError(ex)
        Finally
            Me.Opacity = 95
        End Try
    End Sub
    Private Sub BILGILENDIR_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        Else
            ' Any other key plays a sound instead of closing.
            Sabitler.SesVer("")
        End If
    End Sub
End Class
