Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports Extensions

''' <summary>
''' Shows the staff list given to the constructor as a grid of clickable label tiles, and reports
''' the chosen entry through Id, Ad and Tutar once the form closes. On load the form sizes and
''' places itself, then Garsonlari_listele builds one tile per entry and stores a TagValue on each
''' tile. Clicking a tile copies that tag into the properties and closes the form. The close button
''' or Escape closes it with a translated default name, Id 0 and Tutar 0. IsCenter has to be set
''' before the form is shown, because closing resets it.
''' </summary>
Partial Public Class PersonelSecimiFrm
    ''' <summary>
    ''' Per-tile snapshot of an entry, kept in the tile's Tag and read back on click; Tutar and Adet
    ''' stay 0 unless the source value is positive.
    ''' </summary>
    Public Class TagValue
        Public Id As Long
        Public Ad As String
        Public Tutar As Decimal = 0
        Public Adet As Integer = 0
    End Class
    Private ReadOnly _dt As List(Of PosPersonelSecim)
    Private ReadOnly _baslik As Boolean
    Public IsCenter As Boolean = False


    Public Property Id As Long
    Public Property Ad As String
    Public Property Tutar As Decimal

    Public Sub New(dt As List(Of PosPersonelSecim), baslik As Boolean)
        Me._dt = dt
        Me._baslik = baslik
        ' This call is required by the designer.
        Me.InitializeComponent()
        Me.KeyPreview = True
    End Sub
    Private Sub MeLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        Sabitler.Dil.Change(Me)

        ' With more than 12 entries the form fills the screen less 100 pixels in each direction
        ' and sits at 50,50, so it leaves a 50-pixel margin on every side.
        If _dt.Count > 12 Then
            Me.Location = New Point(50, 50)
            Me.Height = ScreenH - 100
            Me.Width = ScreenW - 100
        Else
            ' IsCenter only takes effect for lists of 12 or fewer entries.
            If IsCenter Then
                Me.StartPosition = FormStartPosition.CenterParent
            Else
                Call SetLocationProductListTop(Me)
                Me.Height = AcilanFormHeight
            End If
        End If

        tahsilatIcinSec.Font = New Font("Segoe UI Semibold", 16.0!, FontStyle.Bold)
        Call SesVerEnt.GetInstance.SesVerDing()

        Call Garsonlari_listele()

        ' When _baslik is false, the checkbox caption is replaced by the translated selection
        ' prompt.
        If Not _baslik Then
            tahsilatIcinSec.Text = Dil.Cevir("PERSONEL_SECEMI")
        End If
    End Sub
    Private Sub Garsonlari_listele()
        ' A failing statement is skipped and building carries on; the error is logged once at the
        ' end of the method.
        On Error Resume Next
        Dim boyut = _dt.Count

        personelPanel.Visible = False
        personelPanel.Controls.Clear()
        personelPanel.ColumnStyles.Clear()
        personelPanel.RowStyles.Clear()
        personelPanel.Dock = DockStyle.Fill
        personelPanel.CellBorderStyle = TableLayoutPanelCellBorderStyle.None
        ' The first part of the hyphen-separated EnBuyukOrtakBolen result becomes the column count
        ' and the second becomes the row count.
        Dim bolenler = Split(EnBuyukOrtakBolen(boyut), "-")
        Dim bolen1 = CInt_(bolenler(0), 0)
        Dim bolen2 = CInt_(bolenler(1), 0)

        personelPanel.ColumnCount = bolen1
        ' Every column and row gets 100 percent, so the tiles share the space evenly.
        For i = 1 To bolen1
            personelPanel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100.0!))
        Next

        personelPanel.RowCount = bolen2
        For i = 1 To bolen2
            personelPanel.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0!))
        Next

        ' Tiles are added without cell positions, so they fill the grid in list order.
        For Each Personel In _dt
            Dim btn = New LabelControl()

            Dim tag10B As New TagValue With {.Id = Personel.Id, .Ad = Personel.Ad}
            ' A zero or negative count or total is left at 0, so the tile shows no extra line for
            ' it.
            If Personel.Adet > 0 Then
                tag10B.Adet = Personel.Adet
            End If
            If Personel.Tutar > 0 Then
                tag10B.Tutar = Sabitler.Yuvarla(Personel.Tutar)
            End If
            With btn
                .ForeColor = Color.White
                .BackColor = Color.CornflowerBlue
                .Dock = DockStyle.Fill
                .Visible = True
                .Tag = tag10B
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
                .AutoSizeMode = LabelAutoSizeMode.Horizontal
                .BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
                ' The photo is set only when Resim is not empty, and it is centred behind the
                ' text.
                If Personel.Resim.ExNotEmpty Then
                    ResimVer(btn.Appearance.Image, Personel.Resim)
                    btn.Appearance.ImageAlign = ContentAlignment.MiddleCenter
                End If
                .Margin = New Padding(0, 0, 1, 1)
            End With
            ' The name is written as markup because AllowHtmlString is on; the count and total
            ' lines are added after it with <br>.
            btn.Text = "<size=11>" & tag10B.Ad & "</size>"

            If tag10B.Adet > 0 Then
                btn.Text &= "<br><color=DarkBlue><size=11> " & Dil.Cevir("paketSayisi") & "</size>: <size=12>" & tag10B.Adet & "</size></color>"
            End If
            If tag10B.Tutar > 0 Then
                btn.Text &= "<br><size=11> " & Dil.Cevir("paketlerToplam") & "</size>: <size=12>" & tag10B.Tutar & "</size>"
            End If
            personelPanel.Controls.Add(btn)
            ' Removing the handler before adding it keeps a single Click handler on each tile.
            RemoveHandler btn.Click, AddressOf BtnClick
            AddHandler btn.Click, AddressOf BtnClick

        Next

        ' The panel stays hidden while tiles are added and is shown once the grid is complete.
        personelPanel.Visible = True

        If Err.Number <> 0 Then
            GetLog(GetType(PersonelSecimiFrm).ToString).WriteError(Err)
        End If
        Err.Clear()
    End Sub

    Private Sub BtnClick(sender As Object, e As EventArgs)
        ' The sender must be one of the tiles built above, since its Tag is read as a TagValue.
        Dim lb As LabelControl = TryCast(sender, LabelControl)
        Dim tag10B As TagValue = TryCast(lb.Tag, TagValue)
        Id = tag10B.Id
        Ad = tag10B.Ad
        Tutar = tag10B.Tutar
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closing without a choice sets Id to 0, which lets the caller tell it apart from a real
    ''' entry.
    ''' </summary>
    Private Sub VAZGEC_Click(sender As Object, e As EventArgs) Handles KAPAT.Click
        Ad = Dil.Cevir("PERSONEL")
        Id = 0
        Tutar = 0
        Me.Close()
    End Sub

    Private Sub MeKeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape goes through the same default path as the close button.
            KAPAT.PerformClick()
        End If
    End Sub

    Private Sub PersonelSecimiFrm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Resets IsCenter so the next showing uses product-list placement unless the caller sets
        ' it again.
        IsCenter = False
    End Sub
End Class
