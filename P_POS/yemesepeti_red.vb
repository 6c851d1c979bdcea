' Rejection dialog for an order: the reason list passed to the constructor becomes a grid of
' buttons, and each clicked reason is appended to the note text. On OK, a positive YsOrderid sends
' the rejection through YemekSepet, otherwise a positive NorsatiaPaketId sets that package's
' status to rejected, and if both are zero the dialog simply returns OK. Callers set these public
' ids before showing the form and can read iptalSebebi and the note afterwards.
Imports Entegrasyon

Partial Public Class yemesepeti_red
    ''' <summary>
    ''' Passing Nothing is allowed: RedSebepleriniListele then returns early and no reason buttons
    ''' are shown.
    ''' </summary>
    Public Sub New(ByVal IptalSebepleri As List(Of CancelDto))
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.IptalSebepleri = IptalSebepleri
    End Sub
    ''' <summary>
    ''' Holds only the most recently clicked reason; editing the note afterwards does not clear it.
    ''' </summary>
    Public iptalSebebi As CancelDto
    Public IptalSebepleri As List(Of CancelDto)

    Private Sub Vazgec_Click(sender As Object, e As EventArgs) Handles CANCEL.Click
        DialogResult = DialogResult.Cancel
    End Sub

    ' joined from yemesepeti_red.2.vb (left-out copy): the call pop-up (AramaFrm) opens the form
    ' without a reason list and has it send the rejection itself.
    Public YsOrderid As Integer
    ''' <summary>
    ''' The shop index and message id are used only together with a positive YsOrderid.
    ''' </summary>
    Public YsDukkanIndex As Integer
    Public YsMesajId As Integer
    Public NorsatiaPaketId As Integer
    Public Sub New()
        Me.New(Nothing)
    End Sub

    Private Sub Sec_Click(sender As Object, e As EventArgs) Handles OK.Click
        ' The order id is checked first, so it wins when both ids are set.
        If YsOrderid > 0 Then
            ' A failed rejection closes the dialog with Cancel, so the caller can tell it apart
            ' from success.
            If Not YemekSepet.Instance(YsDukkanIndex).RedEdildi(YsOrderid, YsMesajId, nottext.Text) Then
                DialogResult = DialogResult.Cancel
                Return
            End If
        ElseIf NorsatiaPaketId > 0 Then
            ' The result of SetStatus is not checked; the dialog returns OK either way.
            NorsatiaPaketSync.GetInstance.SetStatus(NorsatiaPaketId, NorsatiaPaketSync.Status.Reddedildi, nottext.Text, 0L)
        End If
        DialogResult = DialogResult.OK
    End Sub
    Private Sub BelgeNotu_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        KlavyeYerlestir.ProgramKapat("osk")
    End Sub
    Private Sub BelgeNotu_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.KeyPreview = True
        Sabitler.Dil.Change(Me)
        Me.Height = 600
        RedSebepleriniListele()
        KlavyeYerlestir.nx(nottext)
    End Sub

    Private Sub RedSebepleriniListele()

        'yemeksepeti sipariş red nedenleri
        Try
            Dim iptals = IptalSebepleri

            If IsNothing(iptals) Then Return
            Dim iptalssayisi As Integer = iptals.Count
            If iptalssayisi > 0 Then
                ClearPanel()
                ' The helper's result is split on "-": the first part sets the column count and
                ' the second sets the row count.
                Dim arr() As String = Split(Sabitler.EnBuyukOrtakBolen(iptalssayisi, False), "-")
                Dim x As Integer = Sabitler.CInt_(arr(0), 0)
                Dim y As Integer = Sabitler.CInt_(arr(1), 0)
                NOTLAR_PANEL.ColumnCount = x
                ' Every column and row gets the same percent weight, so the cells share the panel
                ' equally.
                For j As Integer = 1 To x
                    NOTLAR_PANEL.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100.0F))
                Next
                NOTLAR_PANEL.RowCount = y
                For j As Integer = 1 To y
                    NOTLAR_PANEL.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0F))
                Next

                For s As Integer = 0 To iptals.Count - 1
                    Dim btn As New Button

                    With btn
                        .Dock = DockStyle.Fill
                        .Visible = True
                        .BackColor = Color.CornflowerBlue
                        With .FlatAppearance
                            .MouseOverBackColor = Color.Black
                            .MouseDownBackColor = Color.Black
                            .BorderSize = 0
                        End With

                        .ForeColor = CANCEL.ForeColor
                        .FlatStyle = FlatStyle.Flat
                        .Font = New Drawing.Font("Segoe UI Semibold", 12, FontStyle.Bold)
                        .Text = iptals(s).Ad
                        .Tag = iptals(s)
                        .Margin = New Padding(0, 0, 1, 1)
                    End With
                    NOTLAR_PANEL.Controls.Add(btn)
                    ' Removing the handler before adding it ensures each button has exactly one
                    ' Click handler.
                    RemoveHandler btn.Click, AddressOf Not_click
                    AddHandler btn.Click, AddressOf Not_click
                Next
                NOTLAR_PANEL.Visible = True
            End If

        Catch

        End Try


    End Sub
    ''' <summary>
    ''' The panel is hidden while it is rebuilt and is shown again once all buttons are added.
    ''' </summary>
    Private Sub ClearPanel()
        NOTLAR_PANEL.Visible = False
        NOTLAR_PANEL.Controls.Clear()
        NOTLAR_PANEL.ColumnStyles.Clear()
        NOTLAR_PANEL.RowStyles.Clear()
        NOTLAR_PANEL.Dock = DockStyle.Fill
        NOTLAR_PANEL.CellBorderStyle = TableLayoutPanelCellBorderStyle.None
    End Sub

    Private Sub Not_click(sender As Object, e As EventArgs)
        Dim btn As Button = TryCast(sender, Button)

        iptalSebebi = TryCast(btn.Tag, CancelDto)

        ' The text is appended after a space, so an empty note plus "Late" becomes " Late". The
        ' button is then disabled so the same reason is not added twice.
        nottext.Text = nottext.Text & " " & btn.Text
        nottext.SelectionStart = nottext.Text.Length
        btn.Enabled = False
    End Sub


    Private Sub Nottext_TextChanged(sender As Object, e As EventArgs) Handles nottext.TextChanged
        ' A button is re-enabled once its text no longer appears in the note (InStr returns 0),
        ' for example after the user deletes that word.
        For Each k As Control In NOTLAR_PANEL.Controls
            If TypeOf k Is Button AndAlso InStr(nottext.Text, k.Text) = 0 Then
                k.Enabled = True
            End If
        Next
        ' OK is available only while the note has non-whitespace text.
        If Not String.IsNullOrWhiteSpace(nottext.Text) Then
            OK.Enabled = True
        Else
            OK.Enabled = False
        End If
    End Sub


    Private Sub Yemesepeti_red_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If (e.KeyCode = Keys.Escape) Then
            ' Escape goes through the CANCEL button, so it gives the same Cancel result.
            CANCEL.PerformClick()
        End If
    End Sub
End Class
