' Turns an incoming Yemek Sepeti order into a local POS ticket and then confirms it on the
' platform. Kaydet builds the header fields, and YemekSepetiSiparisiAl maps barcodes, saves the
' header, adds one line per product plus an optional extra-charge line, writes notes, prints, and
' calls the store's YemekSepet instance. The ticket id in _id and the lines in _satirlar are
' shared so Kaydet can delete everything when the inner step returns False. On success, Kaydet
' rewrites the ticket note from the saved notes.
Imports System.Collections.Generic
Imports Utility
Imports Dapper
Imports DevExpress.Mvvm.Native
Imports System.Web.Script.Serialization
Public Class YemekSepetiOtomatikKayit
    Private ReadOnly _cari As GetOrSaveCari
    Private ReadOnly _siparis As YemekSepetiInfo
    Private _id As Long = 0
    Private ReadOnly _satirlar As List(Of SatirClas)
    Public Sub New(siparis As YemekSepetiInfo)
        _satirlar = New List(Of SatirClas)
        _cari = New GetOrSaveCari(siparis)
        _siparis = siparis
    End Sub
    Public Function Kaydet() As Boolean
        ' The header fields read the customer's ids, so a missing customer stops before they are
        ' built.
        If IsNothing(_cari.Carii) Then
            Return False
        End If
        Dim fields As New Hashtable From {
                {"ID", 0},
                {"LOKASYON", Lokasyon},
                {"CARI", _cari.Carii.Id},
                {"MASA", 0},
                {"CARI_ADRES", _cari.Carii.CariAdresId},
                {"E_FATURA_GIDIS_KODU_GECICI", Guid.NewGuid().ToString()},
                {"YS_DUKKAN_INDEX", _siparis.DunkanIndex},
                {"YS_ORDER_ID", _siparis.OrderId},
                {"CARI_CLIENT_ID", _cari.Carii.ClientId},
                {"ADRES_CLIENT_ID", _cari.Carii.ClientAdresId},
                {"PERSONEL", Kullanici},
                {"TARIH", DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss.fff")},
                {"PC_ID", PcId},
                {"GECICI_GIDER_PUSULASIMI", 0},
                {"POS_PAKET_DURUMU", 1},
                {"TABLO", "POS_GECICI"},
                {"POS_SIPARIS_TIPI", 3},
                {"ORDER_KOD", _siparis.MessageId},
                {"IS", "S"}}
        Dim valueArray As New ArrayList From {fields}
        If Not YemekSepetiSiparisiAl(valueArray) Then
            ' Rollback happens only when the header was saved: each tracked line is deleted first,
            ' then the notes, then the header.
            If _id > 0 Then
                For Each item In _satirlar
                    item.Sil(New DeleteInfo("Yemek sepeti otomatik alınamadı", "YemekSepetiOtomatikKayit.Kaydet") With {.Yaz = False})
                Next
                DblLocal.SaveRow("DELETE FROM POS_GECICI_NOTLAR WHERE POS_GECICI=" & _id, True)
                DblLocal.SaveRow("DELETE FROM POS_GECICI WHERE ID=" & _id, True)
            End If
            Return False
        End If
        If _id > 0 Then
            ' This overwrites the NOTU value set inside YemekSepetiSiparisiAl with the joined
            ' saved notes, unless that joined text is empty.
            Dim notStr = Notlar.GetNots(_id).Replace("'", "")
            If notStr.ExNotEmpty Then
                DblLocal.SaveRow("UPDATE POS_GECICI SET NOTU='" & notStr & "' WHERE ID=" & _id, True)
            End If
        End If
        Return True
    End Function
    Private Function YemekSepetiSiparisiAl(valueArray As ArrayList) As Boolean
        Try
            If IsNothing(_cari.Carii) OrElse _cari.Carii.Id = VarsayilanCari Then
                Return False
            End If

            ' All products are mapped before any write, so an unmappable item leaves nothing to
            ' roll back.
            Dim urunler As List(Of YsUrun) = GetUrunler()
            If IsNothing(urunler) OrElse urunler.Count = 0 Then
                Return False
            End If

            Using dbl = New LocalDataLayer()
                dbl.AddProcedure(New Hashtable From {
                                            {"ID", "FOREGEN_KEY"},
                                            {"PROCEDURE", If(GunNoGunlukVerilir, "POS_GUN_NO_VER_GUN", "POS_GUN_NO_VER")},
                                            {"PC_ID", PcId},
                                            {"LOKASYON", Lokasyon}})
                dbl.Save(valueArray, "YEMEK_SEPETI_OTOMATIK", Nothing)
                If dbl.KayitDurumu.Hatavarmi Then
                    Return False
                End If
                _id = dbl.KayitDurumu.Id

                For Each urun As YsUrun In urunler
                    Dim stokAra As StokArama = DataDapper.GetValue(Of StokArama)(New StokAramaParametter(PosStokArama, urun.Barkod) With {.Sureden = False, .FiyatId = VarsayilanFiyatId}.ToString(), True, 5, "LOCAL")

                    If IsNothing(stokAra) Then
                        Return False
                    End If
                    If urun.TanimsizUrunAd.ExNotEmpty Then
                        stokAra.Ad = urun.TanimsizUrunAd
                    End If
                    ' Items with a positive ParentIndex are marked as sub-items with a "---"
                    ' prefix, added only once.
                    If urun.ParentIndex.ToInteger(0) > 0 AndAlso Not stokAra.Ad.StartsWith("---") Then
                        stokAra.Ad = "---" & stokAra.Ad
                    End If

                    Dim carpan As Boolean = True
                    ' A zero quantity becomes 1 and the multiplier flag passed to Yeni is turned
                    ' off.
                    If urun.Quantity = 0 Then
                        carpan = False
                        urun.Quantity = 1
                    End If

                    Dim fiyat As Decimal = urun.Price
                    Dim optionsCarpan As Decimal = 1
                    If YemekSepetiOptionsCarpan.Count > 0 Then
                        Dim opsList As List(Of String) = StringToList(Of String)(urun.OptionIds)
                        If Not IsNothing(opsList) Then
                            ' The first option id found in YemekSepetiOptionsCarpan with a
                            ' positive value other than 1 sets the multiplier, and the unit price
                            ' is divided by it. For example, price 90 with a multiplier that
                            ' converts to 1.5 gives fiyat 60 and optionsCarpan 1.5.
                            For Each optId As String In opsList
                                Dim optCarpan As Decimal = YemekSepetiOptionsCarpan.GetValueOrDefault(optId)
                                If optCarpan > 0 AndAlso optCarpan <> 1 AndAlso optCarpan <> 1 Then
                                    optionsCarpan = CDec_(TeraziUcHane(optCarpan.ToString), 0)
                                    fiyat = fiyat / optionsCarpan
                                    Exit For
                                End If
                            Next
                        End If
                    End If


                    Dim satir As New SatirClas
                    If satir.Yeni(stokAra, urun.Quantity, _id, fiyat, optionsCarpan, 1, Nothing, carpan, Nothing, 1, 0, "", Nothing, _cari.Carii) Then
                        If urun.Options.ExNotEmpty Then
                            Dim ekler As New ArrayList()
                            ' The pipe-separated option names become zero-priced extras, and the
                            ' line is saved again only in this case.
                            Dim ekList() As String = Split(urun.Options, "|")
                            For ekIndex As Integer = 0 To ekList.Length - 1
                                Dim ek As New UrunEki With {.Ind = 0, .Ad = ekList(ekIndex).ToString(), .Fiyat = 0}
                                ekler.Add(ek)
                            Next
                            satir.Urunekleri = ekler
                            satir.KaydetSatir(Nothing)
                        End If
                        _satirlar.Add(satir)
                    Else
                        Return False
                    End If
                Next

                ' A positive ChangeInTotal is added as one line of quantity 1 at that amount,
                ' using the stock found by BurdanbiTasimaStokBarkod.
                If _siparis.ChangeInTotal > 0 Then
                    Dim stokAra As StokArama = DataDapper.GetValue(Of StokArama)(New StokAramaParametter(PosStokArama, BurdanbiTasimaStokBarkod) With {.Sureden = False, .FiyatId = VarsayilanFiyatId}.ToString(), True, 5, "LOCAL")
                    If IsNothing(stokAra) Then
                        Return False
                    End If
                    Dim satir As New SatirClas
                    If satir.Yeni(stokAra, 1, _id, _siparis.ChangeInTotal, 1, 1, Nothing, False, Nothing, 1, 0, "", Nothing, _cari.Carii) Then
                        _satirlar.Add(satir)
                    Else
                        Return False
                    End If
                End If

                Dim notStr As String = "Yemek Sepeti Tutar:" & _siparis.OrderTotal & " " & _siparis.Promotion & _siparis.OrderNote
                Call New Notlar().NewSave(_id, notStr, Notlar.Tip.YEMEK_SEPETI_NOTU)
                Call New Notlar().NewSave(_id, _siparis.GetTahsilatTipi(), Notlar.Tip.TAHSILAT)
                Dim notx As String = notStr & " / Tahsilat tipi:" & _siparis.GetTahsilatTipi()
                ' The note is stored with single quotes doubled and combines the order note text
                ' with the payment type.
                DblLocal.SaveRow("UPDATE POS_GECICI SET NOTU='" & notx.Replace("'", "''") & "' WHERE ID=" & _id, True)


                Using yenid = New YenidenHesapla(_id)
                    PrintFastReport.MutfagaYaz(_id, False, 0)
                    PrintFastReport.AdisyonYaz(_id, 0, False, True, False, Kullanici, 0)
                End Using
                ' The platform is told only after the ticket and slips exist. An exception in
                ' MesajiKapat still makes Kaydet delete the ticket; once it succeeds, later
                ' failures keep the ticket.
                YemekSepet.Instance(_siparis.DunkanIndex).MesajiKapat(_siparis.MessageId)
                Try
                    ' An acceptance failure is swallowed after the message is closed, so the
                    ' ticket is kept and only the sound is skipped.
                    YemekSepet.Instance(_siparis.DunkanIndex).KabulEdildi(_siparis.OrderId)
                    SesVer("ys.wav")
                Catch ex As Exception
                    'Başarız
                End Try
                Return True
            End Using
        Catch ex As Exception
            'Başarız
        End Try
        ' The outer catch only swallows the exception, so any exception ends here with False and
        ' Kaydet rolls the ticket back.
        Return False
    End Function
    ''' <summary>
    ''' Unlike the Getir flow, options are not mapped here. Unmatched items fall back to
    ''' TanimsizUrunBarkodu with a "{Tanımsız} " name, or the whole list is rejected.
    ''' </summary>
    Private Function GetUrunler() As List(Of YsUrun)
        Dim yeonUrunler = New List(Of YsUrun)
        For Each urun As YsUrun In _siparis.Product
            Dim barkod As String = GetBarkodYemekSepeti(urun)
            If barkod.ExNotEmpty() Then
                urun.Barkod = barkod
                yeonUrunler.Add(urun)
            Else
                If TanimsizUrunBarkodu.ExNotEmpty Then
                    urun.Barkod = TanimsizUrunBarkodu
                    urun.TanimsizUrunAd = "{Tanımsız} " + urun.Name
                    yeonUrunler.Add(urun)
                Else
                    Return Nothing
                End If
            End If
        Next
        Return yeonUrunler
    End Function

    Private Function GetBarkodYemekSepeti(ByVal urun As YsUrun) As String
        ' ProductId is converted to text and its quotes are doubled before it goes to the mapping
        ' procedure.
        Return DataDapper.GetValue(Of String)("EXEC YS_Products_S @YSID='" & Replace(CStr(urun.ProductId), "'", "''") & "'", True, 600, "LOCAL")
    End Function
End Class
