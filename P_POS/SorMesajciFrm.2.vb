' Builds a translated yes/no message dialog from public fields that the caller sets before showing
' it. On Load, the form shows or hides the note box and composes the message text. It labels the
' buttons and can hide the No button. It wires Yes to either Click or DoubleClick, and Enter and
' Escape act as Yes and No. The caller's TopMost is turned off while the dialog is open and
' restored on closing.
Imports DevExpress.Utils
Imports Extensions

Public Class SorMesajciFrm

    Public MesajMetni As String = String.Empty
    Public MesajBasligi As String = String.Empty
    Public NotGirilirmi As Boolean
    Public SFormat As String = String.Empty
    Public YenidenDene As Boolean
    Public EvetDoubleClick As Boolean
    Public HayirButonuVarmi As Boolean = True
    Private Sub MeLoad(sender As Object, e As EventArgs) Handles Me.Load

        CallerManeger.GetInstance.TopMost(False)
        WaitingMessage.BekleyiciMessageClose()

        If Not NotGirilirmi Then
            TxtNotu.Visible = False
            ' When the note box is hidden, the message also takes its row.
            PANEL.SetRowSpan(MESAJ, 2)
        Else
            KlavyeYerlestir.nx(TxtNotu)

        End If

        ' Example: a translated message "Delete {0}?" with SFormat "Table 5" shows "Delete Table
        ' 5?". With a title, a large white title line is added above it, and Format is applied
        ' even when SFormat is empty.
        If MesajBasligi.ExNotEmpty() Then
            MESAJ.Text =
                    "<size=30><color=#ffffff>".ToString() & Sabitler.Dil.Cevir(MesajBasligi, True) & "</color></size>".ToString() &
                    vbNewLine & String.Format(Sabitler.Dil.Cevir(MesajMetni, True), SFormat)

        ElseIf SFormat.ExEmpty() Then

            MESAJ.Text = Sabitler.Dil.Cevir(MesajMetni, True)

        Else

            MESAJ.Text = String.Format(Sabitler.Dil.Cevir(MesajMetni, True), SFormat)

        End If


        TOL_TIP.SetToolTip(EVET, "Enter")
        TOL_TIP.SetToolTip(HAYIR, "Esc")

        EVET.Text = Sabitler.Dil.Cevir(EVET.Name, True)

        If YenidenDene Then
            EVET.Text = Sabitler.Dil.Cevir("YENIDEN_DENE", True)
        End If

        If Not HayirButonuVarmi Then
            HAYIR.Visible = False
            ' A zero width collapses the No column, so Yes takes the freed space.
            PANEL.ColumnStyles(1).Width = 0
        Else
            HAYIR.Text = Sabitler.Dil.Cevir(HAYIR.Name, True)
        End If

        If Not EvetDoubleClick Then

            ' Both handlers are removed first so that exactly one of Click or DoubleClick ends up
            ' wired to Yes, even if Load runs again. Removing a handler that is not attached does
            ' nothing.
            RemoveHandler EVET.DoubleClick, AddressOf EVET_DoubleClick
            RemoveHandler EVET.Click, AddressOf EVET_Click

            AddHandler EVET.Click, AddressOf EVET_Click
        Else
            RemoveHandler EVET.DoubleClick, AddressOf EVET_DoubleClick
            RemoveHandler EVET.Click, AddressOf EVET_Click

            AddHandler EVET.DoubleClick, AddressOf EVET_DoubleClick

            EVET.Text &= "<br><size=10>{" & Sabitler.Dil.Cevir("DUBLECLICK", True) & "}</size>".ToString()
        End If

        ' The log call comes last, so the entry holds the final message with its markup stripped.
        Sabitler.GetLog(GetType(SorMesajciFrm).ToString).WriteLog(Sabitler.HtmlToPlainText(MESAJ.Text, True))
    End Sub

    Private Sub EvetIslemi()
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub HayirIslemi()
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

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
