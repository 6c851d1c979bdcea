' Dialog that sends a rejection, with a free-text note, for one order chosen by the caller through
' the public fields, which must be set before it is shown. On load it reads the non-null note
' entries from the local table YS_red_notlari and lays them out as buttons in a grid. Clicking a
' button appends its text to the note and disables it. TextChanged re-enables any button whose
' text no longer appears in the note and enables OK only for non-blank text. OK routes the note
' either to YemekSepet.Instance or to NorsatiaPaketSync, then closes.
Imports DevExpress.XtraEditors

Public Class yemesepeti_red
    Public YsOrderid As Integer
    Public YsDukkanIndex As Integer
    Public YsMesajId As Integer
    Public NorsatiaPaketId As Integer
    Private Sub Vazgec_Click(sender As Object, e As EventArgs) Handles CANCEL.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub
    Private Sub Sec_Click(sender As Object, e As EventArgs) Handles OK.Click
        ' The platform order takes precedence: when YsOrderid is set, NorsatiaPaketId is ignored. If
        ' neither is above zero, nothing is sent and the dialog simply closes.
        If YsOrderid > 0 Then
            ' RedEdildi's Boolean result decides whether the caller sees OK or Cancel.
            If YemekSepet.Instance(YsDukkanIndex).RedEdildi(YsOrderid, YsMesajId, nottext.Text) Then
                DialogResult = DialogResult.OK
            Else
                DialogResult = DialogResult.Cancel
            End If
        ElseIf NorsatiaPaketId > 0 Then
            ' The status change's outcome is not checked, so this branch always reports OK.
            NorsatiaPaketSync.GetInstance.PaketStatusDegistir(NorsatiaPaketId, NorsatiaPaketSync.Status.Reddedildi, nottext.Text, 0L)
            DialogResult = DialogResult.OK
        End If


        Close()
    End Sub
    Private Sub BelgeNotu_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Undoes, on every close path, the keyboard placement done at the end of Load.
        KlavyeYerlestir.ProgramKapat("osk")
    End Sub
    Private Sub BelgeNotu_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Lets Escape reach the form's KeyDown handler even while nottext has focus.
        Me.KeyPreview = True
        Sabitler.Dil.Change(Me, Nothing, Nothing)
        YemekSepetiNotlariniListele()
        KlavyeYerlestir.klavye_yerlestir(nottext)
    End Sub
    Private Sub YemekSepetiNotlariniListele()
        Try
            Using dta = Sabitler.DblLocal.GetDataTable("SELECT ID,AD FROM YS_red_notlari " & _
                                   "  WHERE NOT AD IS NULL")
                Dim Adet = dta.Rows.Count
                ' The panel is hidden while it is cleared and rebuilt, and shown again once all
                ' buttons are added.
                NOTLAR_PANEL.Visible = False
                NOTLAR_PANEL.Controls.Clear()
                NOTLAR_PANEL.ColumnStyles.Clear()
                NOTLAR_PANEL.RowStyles.Clear()
                NOTLAR_PANEL.Dock = DockStyle.Fill
                NOTLAR_PANEL.CellBorderStyle = TableLayoutPanelCellBorderStyle.None
                ' EnBuyukOrtakBolen returns a "columns-rows" string. A part that does not parse
                ' becomes 0 through CInt_.
                Dim sutun_satir = Split(Sabitler.EnBuyukOrtakBolen(Adet, False), "-")
                Dim sutun As Integer = Sabitler.CInt_(sutun_satir(0), 0)
                Dim satir As Integer = Sabitler.CInt_(sutun_satir(1), 0)
                NOTLAR_PANEL.ColumnCount = sutun
                For I As Integer = 1 To sutun
                    NOTLAR_PANEL.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
                Next
                NOTLAR_PANEL.RowCount = satir
                For I As Integer = 1 To satir
                    NOTLAR_PANEL.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
                Next
                Dim satiry As Integer = 0
                Dim satirx As Integer = -1
                For r As Integer = 0 To dta.Rows.Count - 1
                    Dim Dugme As New Button

                    Dugme.Dock = DockStyle.Fill
                    Dugme.Visible = True
                    Dugme.BackColor = Color.CornflowerBlue
                    With Dugme
                        .FlatAppearance.MouseOverBackColor = Color.Black
                        .FlatAppearance.MouseDownBackColor = Color.Black
                        .FlatAppearance.BorderSize = 0
                        .ForeColor = CANCEL.ForeColor
                        .FlatStyle = FlatStyle.Flat
                        .Font = New Drawing.Font("Segoe UI Semibold", 12, FontStyle.Bold)
                    End With
                    Dugme.Text = dta.Rows(r).Item(1).ToString()
                    Dugme.Tag = dta.Rows(r).Item(0)
                    Dugme.Margin = New Padding(0, 0, 1, 1)
                    ' Starts a new row every sutun buttons. With sutun = 3: r = 0, 1, 2 go to row
                    ' 0, columns 0 to 2, and r = 3 goes to row 1, column 0.
                    If r Mod sutun = 0 Then
                        satiry = 0
                        satirx += 1
                    End If
                    ' Controls.Add takes the column first, so satiry is the column and satirx is
                    ' the row.
                    NOTLAR_PANEL.Controls.Add(Dugme, satiry, satirx)
                    satiry += 1
                    ' Removing the handler before adding it keeps a button from being wired to
                    ' Not_click twice.
                    RemoveHandler Dugme.Click, AddressOf Not_click
                    AddHandler Dugme.Click, AddressOf Not_click
                Next
                NOTLAR_PANEL.Visible = True
            End Using

        Catch

        End Try
    End Sub

    Private Sub Not_click(sender As Object, e As EventArgs)
        Dim Btn As Button = TryCast(sender, Button)
        ' Each chosen note is prefixed with a space, so the text can begin with one. OK still
        ' enables, because TextChanged tests the trimmed text.
        nottext.Text += " ".ToString + Btn.Text
        'sonraki harfe atla
        nottext.SelectionStart = nottext.Text.Length
        'basılan butonu deaktif et
        Btn.Enabled = False
    End Sub

    Private Sub Nottext_TextChanged(sender As Object, e As EventArgs) Handles nottext.TextChanged
        For Each item As Control In NOTLAR_PANEL.Controls
            ' InStr returns 0 only when the button text is absent. A button stays disabled while
            ' its text remains anywhere in the note, even after partial edits.
            If TypeOf item Is Button AndAlso InStr(nottext.Text, item.Text) = 0 Then
                item.Enabled = True
            End If
        Next
        If nottext.Text.Trim <> "" Then
            OK.Enabled = True
        Else
            OK.Enabled = False
        End If
    End Sub

    Private Sub Yemesepeti_red_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape follows the same path as the Cancel button.
            CANCEL.PerformClick()
        End If
    End Sub


End Class
