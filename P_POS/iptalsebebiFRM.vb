' Dialog that lets the user pick a cancellation reason from a list supplied by the caller, then
' closes with OK or Ignore. On load it builds one button per reason in a grid. Clicking a button
' stores that reason in IptalSebebi and copies its name into nottext. Callers read IptalSebebi
' after an OK result, and closing the form shuts the on-screen keyboard process.
Imports System.Windows.Forms
Imports DevExpress.XtraEditors.Controls
Imports System.Collections.Generic
Imports Extensions

Partial Public Class iptalsebebiFRM

    Sub New(iptalSebepleri As List(Of Entegrasyon.CancelDto), satir As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _isSatir = satir
        Me.IptalSebepleri = iptalSebepleri
    End Sub

    Private ReadOnly _isSatir As Boolean
    Public IptalSebepleri As List(Of Entegrasyon.CancelDto)
    Public IptalSebebi As Entegrasyon.CancelDto

    Private Sub sec_Click(sender As Object, e As EventArgs) Handles SEC.Click
        ' ZAYI can enable SEC on its own, so the note is still checked here before OK is allowed.
        If nottext.Text.ExEmpty Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "IPTAL_SEBEBI_SECILMELI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            Exit Sub
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub Me_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        KlavyeYerlestir.ProgramKapat("osk")
    End Sub
    Private Sub Me_Load(sender As Object, e As EventArgs) Handles Me.Load
        SetLocationTop(Me, 1)
        Me.KeyPreview = True
        Me.Height = ScreenH - 1
        ' The font is saved and restored so that DIL.Change, which is given the whole form, leaves
        ' ZAYI's font as designed.
        Dim ff = ZAYI.Font
        DIL.Change(Me)
        ZAYI.Font = ff
        If Not ZayiGorunurmu Then
            ZAYI.Visible = False
            ' Collapsing the fourth row gives its space to the rest of the layout instead of
            ' leaving a gap where ZAYI was.
            ANA_PANEL.RowStyles(3).Height = 0
        End If
        PosIptalSebepleriniListele()
        KlavyeYerlestir.nx(nottext)
    End Sub
    Private Sub PosIptalSebepleriniListele()
        ' Failures while building the grid are skipped, the panel is still shown at the end, and
        ' Err.Clear resets the error state.
        On Error Resume Next

        Dim EtiketAdet = IptalSebepleri.Count
        SEBEPLER_PANEL.Visible = False
        SEBEPLER_PANEL.Controls.Clear()
        SEBEPLER_PANEL.ColumnStyles.Clear()
        SEBEPLER_PANEL.RowStyles.Clear()
        SEBEPLER_PANEL.Dock = DockStyle.Fill
        SEBEPLER_PANEL.CellBorderStyle = TableLayoutPanelCellBorderStyle.None
        ' The result is split at the dash: the first part is the column count and the second is
        ' the row count, each converted with 0 as the fallback.
        Dim Enbuyuk = Split(Sabitler.EnBuyukOrtakBolen(EtiketAdet, False), "-")
        Dim ColumnC = CInt_(Enbuyuk(0), 0)
        Dim RowC = CInt_(Enbuyuk(1), 0)
        SEBEPLER_PANEL.ColumnCount = ColumnC
        For i = 1 To ColumnC
            ' Equal percent styles give every column, and below every row, the same share of the
            ' panel.
            SEBEPLER_PANEL.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        Next
        SEBEPLER_PANEL.RowCount = RowC
        For i = 1 To RowC
            SEBEPLER_PANEL.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        Next

        For Each iptalSebebi In IptalSebepleri
            Dim sebep As Button = New Button()
            With sebep
                .FlatStyle = FlatStyle.Flat
                .FlatAppearance.BorderSize = 0
                .ForeColor = Color.White
                .BackColor = Color.CornflowerBlue
                .FlatAppearance.MouseOverBackColor = Color.Black
                .FlatAppearance.MouseDownBackColor = Color.Black
                .Dock = DockStyle.Fill
                .Visible = True
                .Font = New Font("Segoe UI Semibold", 10, FontStyle.Bold)
                .Text = iptalSebebi.Ad
                ' The Tag holds the reason object itself, so the click handler returns it without
                ' searching the list.
                .Tag = iptalSebebi
                .Margin = New Padding(0, 0, 1, 1)
            End With
            SEBEPLER_PANEL.Controls.Add(sebep)
            RemoveHandler sebep.Click, AddressOf not_click
            AddHandler sebep.Click, AddressOf not_click

        Next

        SEBEPLER_PANEL.Visible = True
        Err.Clear()
    End Sub
    Private Sub not_click(sender As Object, e As EventArgs)
        Dim btn As Button = TryCast(sender, Button)
        ' This is the only place IptalSebebi is set, so text typed into nottext leaves it at the
        ' last clicked reason.
        IptalSebebi = TryCast(btn.Tag, Entegrasyon.CancelDto)
        nottext.Text = btn.Text
    End Sub
    Private Sub nottext_TextChanged(sender As Object, e As EventArgs) Handles nottext.TextChanged
        For Each yenibut As Control In SEBEPLER_PANEL.Controls
            If TypeOf yenibut Is Button Then
                ' InStr returns 0 when the button text is absent from the note, and that button is
                ' then enabled.
                If InStr(nottext.Text, yenibut.Text) = 0 Then
                    yenibut.Enabled = True
                End If
            End If
        Next
        If String.IsNullOrWhiteSpace(nottext.Text) Then
            SEC.Enabled = False
        Else
            SEC.Enabled = True
        End If
    End Sub
    Private Sub VAZGEC_Click_1(sender As Object, e As EventArgs) Handles VAZGEC.Click
        ' Backing out returns Ignore, not Cancel, so callers must test for Ignore.
        Me.DialogResult = Windows.Forms.DialogResult.Ignore
    End Sub


    Private Sub ZAYI_CheckedChanged(sender As Object, e As EventArgs) Handles ZAYI.CheckedChanged
        If ZAYI.Checked = True Then
            SEC.Enabled = True
        Else
            If String.IsNullOrWhiteSpace(nottext.Text) Then
                SEC.Enabled = False
            Else
                SEC.Enabled = True
            End If
        End If

    End Sub

    Private Sub iptalsebebiFRM_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape goes through VAZGEC, so it ends with the same Ignore result.
            VAZGEC.PerformClick()
        End If
    End Sub
End Class
