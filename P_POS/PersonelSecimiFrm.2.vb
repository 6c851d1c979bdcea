' Shows a pop-up grid with one clickable tile per entry in the list given to the constructor, and
' hands the chosen entry back through the form's Id, Ad and Tutar properties. On load, the form
' sizes itself from the number of entries, plays a sound and builds the tiles in
' Garsonlari_listele. Each tile carries a TagValue on its Tag. BtnClick copies that TagValue into
' the properties and closes the form, while the cancel button and Escape close it with Id and
' Tutar at zero. Closing always clears the shared IsCenter flag.
Imports DevExpress.Utils
Imports Extensions

Public Partial Class PersonelSecimiFrm
#Region "Class PersonelSecimiFrm"

    ''' <summary>
    ''' Holds one entry's data on its tile's Tag, so the click handler reads it back without
    ''' searching _dt; Tutar and Adet stay 0 unless the source value is positive.
    ''' </summary>
    Public Class TagValue
        Public Id As Int64
        Public Ad As String
        Public Tutar As Decimal = 0
        Public Adet As Integer = 0
    End Class
#End Region
#Region "Constructors"
    ''' <summary>
    ''' The list and flag are stored before InitializeComponent; KeyPreview lets MeKeyDown see
    ''' Escape even while a tile or button has focus.
    ''' </summary>
    Public Sub New(dt As List(Of PosPersonelSecim), baslik As Boolean)
        _dt = dt
        _baslik = baslik
        InitializeComponent()
        Me.KeyPreview = True

    End Sub

#End Region
#Region "Properties"
    ''' <summary>
    ''' These are filled only when the form closes, by BtnClick or VAZGEC_Click, so the caller
    ''' should read them after the form has closed.
    ''' </summary>
    Public Property Id As Int64
    Public Property Ad As String
    Public Property Tutar As Decimal

#End Region
#Region "Functions"


    Private Sub MeLoad(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Sabitler.Dil.Change(Me)
        ' Up to 12 entries use a normal-sized form, centred when IsCenter is set and otherwise
        ' placed by SetLocationProductListTop; more entries fill the screen less 50 pixels on each
        ' side, e.g. 1920x1080 gives 1820x980 at (50,50).
        If _dt.Count <= 12 Then
            If IsCenter = True Then
                Me.StartPosition = FormStartPosition.CenterParent
            Else

                SetLocationProductListTop(Me)
                Me.Height = Sabitler.AcilanFormHeight
            End If

        Else
            Me.Location = New Point(50, 50)
            Me.Height = (Sabitler.ScreenH - 100)
            Me.Width = (Sabitler.ScreenW - 100)
        End If
        tahsilatIcinSec.Font = New Drawing.Font("Segoe UI Semibold", 16, FontStyle.Bold)
        SesVerEnt.GetInstance.SesVerDing()
        Garsonlari_listele()
        ' The translated title replaces the designer text only when _baslik is False.
        If _baslik = False Then
            tahsilatIcinSec.Text = Sabitler.Dil.Cevir("PERSONEL_SECEMI", False)
        End If
    End Sub

    Private Sub Garsonlari_listele()
        ' Errors do not stop the build: each failing statement is skipped and only the most recent
        ' error is logged at the end.
        On Error Resume Next
        Dim recCount = _dt.Count
        ' The panel stays hidden while it is cleared and refilled, then is shown again at the end.
        personelPanel.Visible = False
        personelPanel.Controls.Clear()
        personelPanel.ColumnStyles.Clear()
        personelPanel.RowStyles.Clear()
        personelPanel.Dock = DockStyle.Fill
        personelPanel.CellBorderStyle = TableLayoutPanelCellBorderStyle.None
        ' The result is split on "-" into the column count first and the row count second; every
        ' column and row gets 100 percent, so the space is shared equally.
        Dim Bolenler As String() = Split(EnBuyukOrtakBolen(recCount, False), "-")
        Dim bol1 As Integer = CInt_(Bolenler(0), 0)
        Dim bol2 As Integer = CInt_(Bolenler(1), 0)
        personelPanel.ColumnCount = bol1
        For i = 1 To bol1
            personelPanel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        Next

        personelPanel.RowCount = bol2
        For i = 1 To bol2
            personelPanel.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        Next

        For Each dr In _dt
            Dim uyariYenile As New DevExpress.XtraEditors.LabelControl()
            Dim tagv = New TagValue() With {.Id = dr.Id, .Ad = dr.Ad}
            ' Copying only positive values keeps zero or negative counts and totals at 0, which
            ' also leaves their lines out of the tile text.
            If dr.Adet > 0 Then tagv.Adet = dr.Adet
            If dr.Tutar > 0 Then tagv.Tutar = Yuvarla(dr.Tutar)

            With uyariYenile
                .ForeColor = Color.White
                .BackColor = Drawing.Color.CornflowerBlue

                .Dock = DockStyle.Fill
                .Visible = True
                .Tag = tagv
                .TabStop = False
                .AllowHtmlString = True
                .Appearance.Options.UseBorderColor = True
                .Appearance.Options.UseFont = True
                .Appearance.Options.UseForeColor = True
                .Appearance.Options.UseImageAlign = True
                .Appearance.Options.UseTextOptions = True
                .Appearance.TextOptions.HAlignment = HorzAlignment.Center
                .Appearance.TextOptions.VAlignment = VertAlignment.Center
                .Appearance.TextOptions.WordWrap = WordWrap.NoWrap
                .AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
                .BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
                Dim goruntu As Drawing.Image
                ' The label's current image and dr.Resim go to ResimVer, and whatever goruntu
                ' holds afterwards becomes the tile image.
                If dr.Resim.ExNotEmpty() Then
                    With uyariYenile.Appearance
                        goruntu = .Image
                        ResimVer(goruntu, dr.Resim)
                        .Image = goruntu
                    End With
                    uyariYenile.Appearance.ImageAlign = ContentAlignment.MiddleCenter
                End If
                ' The one-pixel right and bottom margin leaves a thin gap between neighbouring
                ' tiles.
                .Margin = New Padding(0, 0, 1, 1)
            End With
            ' AllowHtmlString makes these size and color tags render; the name line is always
            ' present, with package count and total lines appended only when positive.
            uyariYenile.Text = $"<size=11>{tagv.Ad}</size>"
            If tagv.Adet > 0 Then
                uyariYenile.Text += $"<br><color=DarkBlue><size=11> {Sabitler.Dil.Cevir("paketSayisi", False)}</size>: <size=12>{tagv.Adet}</size></color>"
            End If
            If tagv.Tutar > 0 Then
                uyariYenile.Text += $"<br><size=11> {Sabitler.Dil.Cevir("paketlerToplam", False)}</size>: <size=12>{tagv.Tutar}</size>"
            End If
            personelPanel.Controls.Add(uyariYenile)
            ' Removing before adding keeps a single Click subscription per tile.
            RemoveHandler uyariYenile.Click, AddressOf BtnClick
            AddHandler uyariYenile.Click, AddressOf BtnClick

        Next
        personelPanel.Visible = True
        If Err.Number <> 0 Then
            GetLog(GetType(PersonelSecimiFrm).ToString()).WriteError(Err)
        End If
        Err.Clear()
    End Sub

    ''' <summary>
    ''' The sender is expected to be a tile built in Garsonlari_listele; its TagValue becomes the
    ''' result.
    ''' </summary>
    Private Sub BtnClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim tagv As TagValue = TryCast(TryCast(sender, DevExpress.XtraEditors.LabelControl).Tag, TagValue)
        Id = tagv.Id
        Ad = tagv.Ad
        Tutar = tagv.Tutar
        Me.Close()
    End Sub
#End Region

    ''' <summary>
    ''' Cancel result: Ad gets the translated "PERSONEL" text and Id and Tutar are zero.
    ''' </summary>
    Private Sub VAZGEC_Click(ByVal sender As Object, ByVal e As EventArgs) Handles KAPAT.Click
        Ad = Sabitler.Dil.Cevir("PERSONEL", False)
        Id = 0
        Tutar = 0
        Me.Close()
    End Sub

    Private Sub MeKeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape goes through KAPAT so it takes exactly the cancel path.
        If Keys.Escape = e.KeyCode Then
            KAPAT.PerformClick()
        End If
    End Sub

    Private Sub PersonelSecimiFrm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Resetting here means the next opening is placed by SetLocationProductListTop unless
        ' IsCenter is set again first.
        IsCenter = False
    End Sub
End Class
