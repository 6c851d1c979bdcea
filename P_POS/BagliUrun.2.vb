''' <summary>
''' Builds a grid of product buttons from a stored-procedure query for the stock value in Stok, and
''' passes the barcode of a clicked button to Pos_ekrani.BarkoddanAra. Stok and ButonRengi must be
''' set before the form loads, because Load builds the grid from them. In restaurant mode, barcodes
''' listed in POS_SATILMAZ for the location mark their buttons as unsellable. Clicking urunAdi
''' closes the form.
''' </summary>
Public Class BagliUrun
    Public Stok As Long
    Public ButonRengi As Color
    Private Sub BAGLI_URUN_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        UrunleriGoster()
    End Sub

    Private Sub UrunleriGoster()
        Try
            ' The panel stays hidden while it is rebuilt, and its styles are cleared so a repeat
            ' call does not add to old rows and columns; if an exception occurs, it stays hidden.
            urunPanel.Visible = False
            urunPanel.Controls.Clear()
            urunPanel.ColumnStyles.Clear()
            urunPanel.RowStyles.Clear()
            urunPanel.Dock = DockStyle.Fill
            urunPanel.CellBorderStyle = TableLayoutPanelCellBorderStyle.None

            Dim BaglilarSQL = "EXEC POS_SATIS_EKRANI_BAGLI_BIRIM  @LOKASYON = " & Sabitler.Lokasyon & ",  @FIYAT=" & Sabitler.KullaniciFiyatId & ",@STOK='" & Stok & "',@PC_GRUP=" & Sabitler.PcGrupId

            Dim uruns = DataDapper.GetList(Of BagliUrunDto)(BaglilarSQL, True, 120, "LOCAL", False)

            If IsNothing(uruns) = False AndAlso uruns.Count > 0 Then

                Dim SatilmazUrunler As New List(Of String)
                If Sabitler.IsRestorant = True Then
                    SatilmazUrunler = DataDapper.GetList(Of String)("SELECT BARKOD FROM POS_SATILMAZ WHERE (LOKASYON = " & Sabitler.Lokasyon & ")")
                End If

                ' The helper returns a "rows-columns" string built from the item count; element 0
                ' gives the row count and element 1 the column count, and a part that cannot be
                ' converted becomes 0.
                Dim enBuyukBolen = Sabitler.EnBuyukOrtakBolen(uruns.Count, False)
                Dim enbuy = Split(enBuyukBolen, "-")

                Dim SutunSayisi As Integer = Sabitler.CInt_(enbuy(1).ToString, 0)
                Dim SatirSayisi As Integer = Sabitler.CInt_(enbuy(0).ToString, 0)

                urunPanel.ColumnCount = SutunSayisi

                ' Each column and row gets the same 100 percent weight, so the cells share the
                ' panel evenly.
                For k As Integer = 1 To SutunSayisi
                    urunPanel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100.0))
                Next

                urunPanel.RowCount = SatirSayisi

                For k As Integer = 1 To SatirSayisi
                    urunPanel.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0))
                Next

                urunPanel.Refresh()

                For Each uns In uruns
                    Dim uryek As New Urun
                    uryek.Id = uns.Id
                    uryek.DovizId = uns.DovizAd
                    uryek.Barkod = uns.Barkod
                    uryek.AlturunSayisi = 0
                    uryek.Ad = uns.Ad
                    uryek.Fiyat = uns.Fiyat
                    uryek.ResimPostaGozukurmu = uns.ResimPostaGozukurmu
                    uryek.BckColor = ButonRengi
                    uryek.Renk = uns.Renk


                    Dim sy As New MyUrunButon(uryek)
                    ' The Count check skips the Contains lookup when no blocked barcodes were
                    ' loaded.
                    If Sabitler.IsRestorant = True AndAlso SatilmazUrunler.Count > 0 AndAlso SatilmazUrunler.Contains(uns.Barkod) Then
                        sy.Satilamaz = True
                    End If
                    urunPanel.Controls.Add(sy)
                    AddHandler sy.Click, AddressOf UrunClick
                Next

                SatilmazUrunler.Clear()
            End If

            urunPanel.Visible = True
        Catch ex As Exception
            Sabitler.GetLog("BagliUrun").WriteError(ex)
        End Try
    End Sub

    Private Sub UrunClick(sender As Object, e As EventArgs)
        ' UrunClick is attached only to MyUrunButon controls, so the cast finds a button.
        Dim barkod As String = TryCast(sender, MyUrunButon).Barkod
        If Sabitler.AltUrunSecildigindeEkraniKapat = True Then
            Me.Close()
        ElseIf barkod.Length = 7 AndAlso Sabitler.TeraziTartimBayragi.Contains(Mid(barkod, 1, 2)) Then
            Me.Opacity = 0
        End If
        Pos_ekrani.BarkoddanAra(barkod, True, 0, 0, False, True, "")
        If Sabitler.AltUrunSecildigindeEkraniKapat = False AndAlso Me.Opacity <> 1 Then
            Me.Opacity = 1
        End If
    End Sub

    Private Sub YAZDIRMA_Click(sender As Object, e As EventArgs) Handles urunAdi.Click
        Me.Close()
    End Sub
End Class
