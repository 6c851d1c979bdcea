Imports Extensions

Partial Public Class SorMesajciFrm

    ''' <summary>
    ''' Translated with Sabitler.Dil.Cevir and used as a String.Format pattern, with SFormat as {0};
    ''' for example "{0} items" with SFormat "5" shows "5 items".
    ''' </summary>
    Public MesajMetni As String = ""
    Public MesajBasligi As String = ""
    ''' <summary>
    ''' When False, the note box is hidden and MESAJ takes over its row.
    ''' </summary>
    Public NotGirilirmi As Boolean
    Public SFormat As String = ""
    Public YenidenDene As Boolean

    Public EvetDoubleClick As Boolean
    Public HayirButonuVarmi As Boolean = True
    Public Ses As Boolean = False

    ''' <summary>
    ''' Load reads the public fields, so the caller must set them before showing the form.
    ''' </summary>
    Private Sub MeLoad(sender As Object, e As EventArgs) Handles Me.Load

        If Ses Then SesVerEnt.GetInstance.SesVerSorMesajci()
        ' Turned off here and turned back on in FormClosing, so the dialog is not hidden behind
        ' the caller.
        CallerManeger.GetInstance.TopMost(False)
        WaitingMessage.BekleyiciMessageClose()
        If NotGirilirmi = False Then
            TxtNotu.Visible = False
            ' Spanning two rows lets the message fill both the 60% and the 40% row.
            PANEL.SetRowSpan(MESAJ, 2)
        Else
            KlavyeYerlestir.nx(TxtNotu)
        End If
        If MesajBasligi.ExNotEmpty Then
            ' When a title is given, the message is always passed through String.Format. The title
            ' gets size and color tags, which render because AllowHtmlString is on.
            MESAJ.Text = "<size=30><color=#ffffff>" + Sabitler.Dil.Cevir(MesajBasligi, True) + "</color></size>" + vbNewLine + String.Format(Sabitler.Dil.Cevir(MesajMetni, True), SFormat)
        Else
            If SFormat.ExEmpty Then
                ' Without SFormat, no formatting is applied, so braces in the translated text
                ' appear as they are.
                MESAJ.Text = Sabitler.Dil.Cevir(MesajMetni, True)
            Else
                MESAJ.Text = String.Format(Sabitler.Dil.Cevir(MesajMetni, True), SFormat)
            End If
        End If

        TOL_TIP.SetToolTip(EVET, "Enter")
        TOL_TIP.SetToolTip(HAYIR, "Esc")
        ' The button names double as translation keys.
        EVET.Text = Sabitler.Dil.Cevir(EVET.Name, True)

        If YenidenDene Then
            EVET.Text = Sabitler.Dil.Cevir("YENIDEN_DENE", True)
        End If

        If HayirButonuVarmi = False Then
            HAYIR.Visible = False
            ' A zero width gives EVET the whole bottom row.
            PANEL.ColumnStyles(1).Width = 0
        Else
            HAYIR.Text = Sabitler.Dil.Cevir(HAYIR.Name, True)
        End If

        ' Both handlers are removed before one is added, so exactly one of Click or DoubleClick
        ' closes the form.
        If EvetDoubleClick = False Then
            RemoveHandler EVET.DoubleClick, AddressOf EVET_DoubleClick
            RemoveHandler EVET.Click, AddressOf EVET_Click
            AddHandler EVET.Click, AddressOf EVET_Click
        Else
            RemoveHandler EVET.DoubleClick, AddressOf EVET_DoubleClick
            RemoveHandler EVET.Click, AddressOf EVET_Click
            AddHandler EVET.DoubleClick, AddressOf EVET_DoubleClick
            EVET.Text += "<br><size=10>{" + Sabitler.Dil.Cevir("DUBLECLICK", True) + "}</size>"
        End If
        If Sabitler.GetLog.LogWrite Then
            ' The logged text has the HTML tags removed.
            Sabitler.GetLog(GetType(SorMesajciFrm).ToString).WriteLog(Sabitler.HtmlToPlainText(MESAJ.Text, True))
        End If

    End Sub

    Private Sub EvetIslemi()
        ' ShowDialog returns OK for yes and Cancel for no.
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub HayirIslemi()
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' KeyPreview is on, so Enter confirms and Esc cancels even while the note box has focus.
    ''' </summary>
    Private Sub MeKeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                EvetIslemi()
            Case Keys.Escape
                HayirIslemi()
        End Select
    End Sub
    Private Sub HAYIR_Click(sender As Object, e As EventArgs) Handles HAYIR.Click
        HayirIslemi()
    End Sub

    Private Sub EVET_Click(sender As Object, e As EventArgs)
        EvetIslemi()
    End Sub
    Private Sub EVET_DoubleClick(sender As Object, e As EventArgs)
        EvetIslemi()
    End Sub


    Private Sub SorMesajciFrm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CallerManeger.GetInstance.TopMost(True)
    End Sub

End Class
