''' <summary>
''' Shows the variants linked to a product as an evenly sized grid of buttons and sends the chosen
''' barcode to the sale screen. Load calls UrunleriGoster, which fetches the rows for Stok, so Stok
''' and ButonRengi must be set before the form loads. In restaurant mode, barcodes listed in
''' POS_SATILMAZ for the location mark their buttons as Satilamaz. Each button click goes to
''' UrunClick, and clicking the urunAdi title closes the form.
''' </summary>
Partial Public Class BagliUrun
    Public Stok As Long
    Public ButonRengi As Color
    Private Sub BAGLI_URUN_Load(sender As Object, e As EventArgs) Handles Me.Load
        UrunleriGoster()
    End Sub
    Private Sub UrunleriGoster()
        Try
            ' The panel is hidden while it is rebuilt. If an exception is caught, it stays hidden
            ' because the step that shows it again is skipped.
            urunPanel.Visible = False
            ' Old buttons and styles are cleared so a second call does not add to them.
            urunPanel.Controls.Clear()
            urunPanel.ColumnStyles.Clear()
            urunPanel.RowStyles.Clear()
            urunPanel.Dock = DockStyle.Fill
            urunPanel.CellBorderStyle = TableLayoutPanelCellBorderStyle.None
            Dim List = DataDapper.GetList(Of BagliUrunDto)("EXEC POS_SATIS_EKRANI_BAGLI_BIRIM  @LOKASYON = " & Lokasyon & ",  @FIYAT=" & KullaniciFiyatId & ",@STOK='" & Stok & "',@PC_GRUP=" & PcGrupId, True, 120, "LOCAL", False)
            If Not IsNothing(List) Then
                If (List.Count > 0) Then
                    ' This starts as an empty list, so the Count check and Clear below still work
                    ' outside restaurant mode.
                    Dim SatilamazSet As New List(Of String)
                    If IsRestorant Then
                        SatilamazSet = DataDapper.GetList(Of String)("SELECT BARKOD FROM POS_SATILMAZ WHERE (LOKASYON = " & Lokasyon & ")")
                    End If


                    Dim nightCount As Integer = List.Count
                    ' The first part of the dash-separated result sets the row count and the
                    ' second sets the column count. Every row and column gets the same percent
                    ' weight, so the cells divide the panel evenly.
                    Dim oran = Split(Sabitler.EnBuyukOrtakBolen(nightCount, False), "-")
                    Dim ciftCol As Integer = Sabitler.CInt_(oran(1), 0)          'Columns
                    Dim ciftRow As Integer = Sabitler.CInt_(oran(0), 0)          'Rows
                    urunPanel.ColumnCount = ciftCol
                    For i = 1 To ciftCol
                        urunPanel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100.0F))
                    Next
                    urunPanel.RowCount = ciftRow
                    For i = 1 To ciftRow
                        urunPanel.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0F))
                    Next
                    urunPanel.Refresh()


                    For Each Item In List
                        Dim urun As New Urun With {
                                .Id = Item.Id,
                                .DovizId = Item.DovizAd,
                                .Barkod = Item.Barkod,
                                .AlturunSayisi = 0,
                                .Ad = Item.Ad,
                                .Fiyat = Item.Fiyat,
                                .ResimPostaGozukurmu = Item.ResimPostaGozukurmu,
                                .BckColor = ButonRengi,
                                 .Renk = Item.Renk
                            }
                        Dim uB As New MyUrunButon(urun)
                        If IsRestorant Then
                            If SatilamazSet.Count > 0 Then
                                If SatilamazSet.Contains(Item.Barkod) Then
                                    uB.Satilamaz = True
                                End If
                            End If
                        End If
                        ' Buttons fill the cells in list order.
                        urunPanel.Controls.Add(uB)
                        AddHandler uB.Click, AddressOf UrunClick
                    Next
                    SatilamazSet.Clear()
                End If
            End If
            urunPanel.Visible = True
        Catch ex As Exception
            GetLog("BagliUrun").WriteError(ex)
        End Try
    End Sub

    Private Sub UrunClick(sender As Object, e As EventArgs)
        Dim Barkod As String = TryCast(sender, MyUrunButon).Barkod
        ' When this flag is set, the form closes before the barcode lookup runs.
        If AltUrunSecildigindeEkraniKapat Then
            Me.Close()
        Else
            If Barkod.Length = 7 Then
                ' If the barcode has 7 characters and its first two characters are in
                ' TeraziTartimBayragi, the form is hidden during the lookup and restored to full
                ' opacity afterwards.
                If TeraziTartimBayragi.Contains(Mid(Barkod, 1, 2)) Then Me.Opacity = 0
            End If
        End If
        Pos_ekrani.BarkoddanAra(Barkod, True, 0D, 0D, False, True, "")
        If Not (AltUrunSecildigindeEkraniKapat) Then
            If Me.Opacity <> 1 Then
                Me.Opacity = 1
            End If
        End If

    End Sub

    Private Sub YAZDIRMA_Click(sender As Object, e As EventArgs) Handles urunAdi.Click
        Me.Close()
    End Sub
End Class
