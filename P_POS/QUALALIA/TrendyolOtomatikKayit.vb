Imports P_POS
Imports System.Threading.Tasks
Imports Utility.Trendyol

Namespace Global.QUALALIA
''' <summary>
''' Converts one Trendyol order into a temporary POS record. Kaydet builds the header values and
''' SiparisiAl saves the header and its lines; if that fails, Kaydet deletes whatever lines, notes
''' and header were already written.
''' </summary>
Public Class TrendyolOtomatikKayit

    ''' <summary>
    ''' Built from the same order in the constructor. SiparisiAl rejects the order when Carii is
    ''' Nothing or its Id equals Sabitler.VarsayilanCari.
    ''' </summary>
    Private ReadOnly _cari As GetOrSaveCari

    Private ReadOnly _siparis As Content

    ''' <summary>
    ''' Header row id. It stays 0 until the header save succeeds, and Kaydet checks _id &gt; 0 to
    ''' decide whether there is anything to roll back.
    ''' </summary>
    Private _id As Long = 0

    ''' <summary>
    ''' Every line that reached KaydetSatir, kept so that Kaydet can call Sil on each one if a later
    ''' step fails.
    ''' </summary>
    Private ReadOnly _satirlar As New List(Of SatirClas)

    Public Sub New(siparis As Content)
        _cari = New GetOrSaveCari(siparis)
        _siparis = siparis
    End Sub

    ''' <summary>
    ''' Never throws. Any early exit or exception returns False, so Kaydet can undo the partial
    ''' work.
    ''' </summary>
    Private Function SiparisiAl(valueArray As ArrayList) As Boolean
        Try
            If IsNothing(_cari.Carii) OrElse _cari.Carii.Id = Sabitler.VarsayilanCari Then Return False
            If IsNothing(_siparis) Then Return False
            ' GetUrunler returns Nothing when a product or modifier has no local barcode and no
            ' fallback barcode is configured. Together with the empty check below, this stops the
            ' order before anything is written.
            Dim urunler = GetUrunler(_siparis)
            If IsNothing(urunler) OrElse urunler.Count = 0 Then
                Return False
            End If
            Using dl As New LocalDataLayer
                ' Registers a procedure tied to the "FOREGEN_KEY" field; which procedure name is
                ' used depends on Sabitler.GunNoGunlukVerilir.
                dl.AddProcedure(New Hashtable From {{"ID", "FOREGEN_KEY"}, {"PROCEDURE", If(Sabitler.GunNoGunlukVerilir, "POS_GUN_NO_VER_GUN", "POS_GUN_NO_VER")}, {"PC_ID", Sabitler.PcId}, {"LOKASYON", Sabitler.Lokasyon}})
                dl.Save(valueArray, "TRENDYOL_OTOMATIK", Nothing)
                ' When the header save reports an error, _id is still 0, so Kaydet skips the
                ' rollback deletes.
                If dl.KayitDurumu.Hatavarmi Then
                    Return False
                End If
                ' _id must be set before AddItem runs, because each SatirClas.Yeni call receives
                ' it.
                _id = dl.KayitDurumu.Id
                For Each urun In urunler
                    ' Quantity and price are converted with 0 as the fallback. The first line that
                    ' fails ends the loop, and lines saved before it stay in _satirlar for
                    ' rollback.
                    If AddItem(urun.Barkod, Sabitler.Conv.CDec_(urun.quantity, 0), Sabitler.Conv.CDec_(urun.price, 0), urun.ModifierProducts, urun.TanimsizUrunAd, urun.extraIngredients, urun.removedIngredients) = False Then
                        Return False
                    End If
                Next
            End Using
            Dim notlar As New Notlar
            ' The order number is always appended, so a note is saved even when CustomerNote is
            ' empty.
            notlar.NewSave(_id, _siparis.CustomerNote & " Order Number : " & _siparis.OrderNumber, Notlar.Tip.TRENDYOL)

            ' A collection note is written only when the payment, the meal card and its source
            ' type are all present.
            If Not IsNothing(_siparis.payment) AndAlso Not IsNothing(_siparis.payment.mealCard) AndAlso _siparis.payment.mealCard.CardSourceType.ExNotEmpty Then
                notlar.NewSave(_id, _siparis.payment.mealCard.CardSourceType, Notlar.Tip.TAHSILAT)
            End If

            If _id > 0 Then
                ' Single quotes are stripped because the text is placed inside a quoted SQL
                ' literal below.
                Dim nots = Notlar.GetNots(_id).Replace("'", "")
                If nots.ExNotEmpty Then
                    Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET NOTU='" & nots & "' WHERE ID=" & _id, True)
                End If
            End If
            ' The kitchen and receipt prints run inside the YenidenHesapla scope, after all lines
            ' and notes are stored.
            Using New YenidenHesapla(_id)
                Sabitler.PrintFastReport.MutfagaYaz(_id, False, 0)
                Sabitler.PrintFastReport.AdisyonYaz(_id, 0L, False, True, False, Sabitler.Kullanici, 0)
            End Using
            Sabitler.SesVer("tredyol.wav")
            Return True
        Catch ex As Exception
            ' The exception is logged and reported to Kaydet as False.
            Sabitler.HataYaz.Log(ex, "GetirOtomatikKaydet-SiparisiAl")
            Return False
        End Try
    End Function

    Private Function AddItem(barkod As String, miktar As Decimal, fiyat As Decimal, modifierProducts As Line(),
                             tanimsizAd As String, extraIngredients As ExtraIngredient(), removedIngredients As RemovedIngredient()) As Boolean

        ' Looks up the stock item by barcode using the default price list. No match rejects the
        ' line.
        Dim sa As StokArama = DataDapper.GetValue(Of StokArama)(New StokAramaParametter(Sabitler.PosStokArama, barkod) With {.Sureden = False, .FiyatId = Sabitler.VarsayilanFiyatId}.ToString, True, 5, "LOCAL")
        If IsNothing(sa) Then
            Return False
        End If
        If Not IsNothing(sa) Then
            ' Lines using the fallback barcode carry "{Tanımsız} <name>" from GetUrunler, and that
            ' name replaces the stock name.
            If tanimsizAd.ExNotEmpty() Then
                sa.Ad = tanimsizAd
            End If
            Dim satir As New SatirClas
            ' The line is tied to the header _id and the order's customer. If Yeni fails, the line
            ' is neither saved nor tracked.
            If satir.Yeni(sa, miktar, _id, fiyat,
                                         1, 1, Nothing, True, Nothing, 1, 0, "", Nothing, _cari.Carii) = False Then
                Return False
            Else
                ' Each modifier becomes an add-on at its own price, and extra ingredients are
                ' handled the same way below.
                If Not IsNothing(modifierProducts) Then
                    For Each urn In modifierProducts
                        Dim eki As New UrunEki With {
                                .Ind = 0,
                                .Ad = urn.Name,
                                .Fiyat = Sabitler.Conv.CDec_(urn.Price, 0)
                            }
                        satir.Urunekleri.Add(eki)
                    Next
                End If

                If Not IsNothing(extraIngredients) Then
                    For Each urn In extraIngredients
                        Dim eki As New UrunEki With {
                                .Ind = 0,
                                .Ad = urn.name,
                                .Fiyat = Sabitler.Conv.CDec_(urn.price, 0)
                            }
                        satir.Urunekleri.Add(eki)
                    Next
                End If

                If Not IsNothing(removedIngredients) Then
                    For Each urn In removedIngredients
                        ' A removed ingredient becomes a zero-price add-on; for example, a removed
                        ' "Onion" is shown as "ÇIKAR : Onion" at price 0.
                        Dim eki As New UrunEki With {
                                .Ind = 0,
                                .Ad = "ÇIKAR : " & urn.Name,
                                .Fiyat = 0
                            }
                        satir.Urunekleri.Add(eki)
                    Next
                End If
                ' The line is saved only after all add-ons are attached, then tracked for
                ' rollback.
                satir.KaydetSatir(Nothing)
                _satirlar.Add(satir)
            End If
        Else
            Return False
        End If
        Return True
    End Function

    Private Function GetBarkodTrentyol(productId As Integer) As String
        ' Maps a Trendyol product id to a local barcode through a stored procedure. An empty
        ' result means the product is unmapped.
        Dim brk As String = DataDapper.GetValue(Of String)("EXEC Trendyol_Products_S @YSID=" & productId, True, 60, "LOCAL")
        Return brk
    End Function

    ''' <summary>
    ''' Writes Barkod and TanimsizUrunAd directly onto the order's own line and modifier objects;
    ''' the returned list holds those same objects.
    ''' </summary>
    Private Function GetUrunler(content As Content) As List(Of Line)
        Dim urunler As New List(Of Line)
        For Each s In content.Lines
            Dim brk = GetBarkodTrentyol(s.productId)
            If brk.ExNotEmpty Then
                s.Barkod = brk
                urunler.Add(s)
            Else
                If Sabitler.TanimsizUrunBarkodu.ExNotEmpty Then
                    s.Barkod = Sabitler.TanimsizUrunBarkodu
                    s.TanimsizUrunAd = "{Tanımsız} " & s.name
                    urunler.Add(s)
                Else
                    ' A single unmapped product with no fallback barcode discards the whole order.
                    Return Nothing
                End If
            End If
            For Each p In s.modifierProducts
                ' Modifiers with an empty productId are skipped and get no barcode.
                If p.productId.ExNotEmpty Then
                    Dim pBrkd = GetBarkodTrentyol(p.productId)
                    If pBrkd.ExNotEmpty Then
                        p.Barkod = pBrkd
                    Else
                        If Sabitler.TanimsizUrunBarkodu.ExNotEmpty Then
                            p.Barkod = Sabitler.TanimsizUrunBarkodu
                            p.TanimsizUrunAd = "{Tanımsız} " & p.name
                        Else
                            Return Nothing
                        End If

                    End If
                End If
            Next
        Next
        Return urunler
    End Function

    ''' <summary>
    ''' Returns True only when the whole order was stored. On False, any partial lines, notes and
    ''' header have been deleted.
    ''' </summary>
    Public Async Function Kaydet() As Task(Of Boolean)
        Try
            ' Header for POS_GECICI with order type 3, package state 1 and table 0, plus the
            ' Trendyol id, order code and delivery phone. A new GUID fills the temporary e-invoice
            ' code. If Carii is Nothing, reading its Id throws here and the Catch returns False.
            Dim valueArray = New Hashtable From {
                {"ID", 0},
                {"LOKASYON", Sabitler.Lokasyon},
                {"CARI", _cari.Carii.Id},
                {"MASA", 0},
                {"CARI_ADRES", _cari.Carii.CariAdresId},
                {"E_FATURA_GIDIS_KODU_GECICI", Guid.NewGuid.ToString},
                {"TRENDYOL", _siparis.id},
                {"TRENDYOL_DELIVERY_TYPE", _siparis.deliveryType},
                {"CARI_INDIRIM_TOPLAMI", 0},
                {"GECICI_ISKONTO", _cari.Carii.GeciciIskonto},
                {"CARI_CLIENT_ID", _cari.Carii.ClientId},
                {"ADRES_CLIENT_ID", _cari.Carii.ClientAdresId},
                {"PERSONEL", Sabitler.Kullanici},
                {"TARIH", DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss.fff")},
                {"PC_ID", Sabitler.PcId},
                {"GECICI_GIDER_PUSULASIMI", 0},
                {"POS_PAKET_DURUMU", 1},
                {"TABLO", "POS_GECICI"},
                {"POS_SIPARIS_TIPI", 3},
                {"ORDER_KOD", _siparis.orderCode},
                {"PAKET_TELEFON", _siparis.address.phone},{"IS", "S"}
              }
            Dim values As New ArrayList From {
                            valueArray
                        }
            ' Rollback runs in order: lines first, then the notes, then the header row they
            ' reference.
            If Not SiparisiAl(values) Then
                If _id > 0 Then
                    For Each s In _satirlar
                        s.Sil(New DeleteInfo("Trendyol otomatik alınamadı", "TrendyolOtomatikKayit.Kaydet") With {.Yaz = False})
                    Next

                    Sabitler.DblLocal.SaveRow("DELETE FROM POS_GECICI_NOTLAR WHERE POS_GECICI=" & _id, True)
                    Sabitler.DblLocal.SaveRow("DELETE FROM POS_GECICI WHERE ID=" & _id, True)
                End If

                Return False
            End If
            If _id > 0 Then
                ' Copies the collected notes into the header's NOTU column once the order has been
                ' accepted.
                Dim nots = Notlar.GetNots(_id).Replace("'", "")
                If nots.ExNotEmpty Then
                    Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET NOTU='" & nots & "' WHERE ID=" & _id, True)
                End If
            End If
            Return True
        Catch ex As Exception
            ' Exceptions, including those from building the header, are logged and reported as
            ' False without a rollback.
            Sabitler.HataYaz.Log(ex, "TrendyolOtomatikKayit-Kaydet")
            Return False
        End Try
    End Function

End Class
End Namespace
