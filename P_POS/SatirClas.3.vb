' Models one POS order line: Yeni builds it from a stock row, SatirBilgisiniDatadanOku rebuilds it
' from a saved POS_GECICI_DETAY row, and KaydetSatir writes it back together with its extras and
' bundled items. Pricing state is spread over _fiyat, _iskonto, IskontoTutar and the extras
' totals. Reading Tutar recomputes the total through TutarHesapla, which first reassigns Iskonto
' so that IskontoTutar follows the current quantity and price. Because the Iskonto and Urunekleri
' setters compute amounts from Miktar, Fiyat, KdvDahilmi and FiyatCarpani at the moment they run,
' those values have to be set first. Happy-hour data in HapyHours joins the discount only when its
' FiyatId matches the line's, and it is stored as JSON.
Imports System.Web.Script.Serialization
Public Class SatirClas
	''' <summary>
	''' Normalised discount string without the happy-hour rate, which the Iskonto getter appends;
	''' chained rates are joined with "+".
	''' </summary>
	Private _iskonto As String = String.Empty
	''' <summary>
	''' Nothing for a Decimal is zero, so a fresh line has a price of 0.
	''' </summary>
	Private _fiyat As Decimal = Nothing
	Private _tutar As Decimal
	Private _puan As Integer
	Private _urunekleri As New ArrayList
	Private _uruneklerBirlikteSatilanlar As New ArrayList
	''' <summary>
	''' Defaults to chair 1 and only changes in restaurant mode, because the Sandalye setter ignores
	''' other writes.
	''' </summary>
	Private _sandalye As Long = 1
	Private _mars As Integer = 0
	Private _promasyon As Decimal = Nothing
	Private _arttirim As Decimal = Nothing
	''' <summary>
	''' Zero means no table has been assigned yet; see MasaFis.
	''' </summary>
	Private _masa As Long = 0
	''' <summary>
	''' When true, SatirBilgisiniDatadanOku stops growing the time-based quantity of a time-charged
	''' line.
	''' </summary>
	Public SureDurdur As Boolean = False
	Property Miktar As Decimal
	Property TahsilEdildi As Boolean

	Public Property StokBirim As String

	Public Property Garsoniye As Boolean
	Public Property SeriNo As String
	Property Zaman As DateTime
	''' <premium>
	''' Posta bedeli süreden hesaplanır mı
	''' </premium>
	Property PostaTutarSuredenHesaplanir As Boolean
	''' <premium>
	''' Stokun urun ekranında gozukme sirasi
	''' </premium>
	Property Sira As Integer = 0
	''' <premium>
	''' Fiyat Tanimlardaki Fiyat Listesine Ait Fiyat.
	''' </premium>
	Public Property ListeFiyati As Decimal

	Public Property PosGeciciId As Long
	Property Yazildi As Boolean
	''' <summary>
	''' Price used by IkramHesapla and ZayiHesapla in place of Fiyat.
	''' </summary>
	Property IkramOncesiFiyat As Decimal = Decimal.Zero
	Property Saat As DateTime
	''' <summary>
	''' Value 1 makes IkramIslemi nonzero; value 7 makes ZayiIslemi nonzero and makes TutarHesapla
	''' return a zero total.
	''' </summary>
	Property IslemDurumu As Int64 = 0
	Property StokBirimId As Long
	Property Carpan As Decimal
''' <premium>
	''' Dcimal Miktar Var ise 1 Degilse URUNIN Carpanı
''' </premium>
	Property FiyatCarpani As Decimal
	''' <summary>
	''' The default comes from the current user in Sabitler when the object is created;
	''' SatirBilgisiniDatadanOku overwrites it with the stored waiter.
	''' </summary>
	Property Garson As Long = Sabitler.Kullanici
	Property GarsonAd As String = Sabitler.KullaniciAd
	''' <summary>
	''' Ekfiyat is the per-unit sum of extras prices, and EkfiyatToplami scales it by Miktar and
	''' FiyatCarpani; the Urunekleri setter fills both.
	''' </summary>
	Property Ekfiyat As Decimal = Decimal.Zero
	Property EkfiyatToplami As Decimal = Decimal.Zero
	Property IskontoTutar As Decimal
	Property Id As Long
	Property Stok As Long
	Property Barkod As String
	Property Yazici As Integer
	Property Yazici2 As Integer
	Property Yazici3 As Integer
	Property SerinoZorunlu As Boolean
	Property KdvParekende As Decimal
	Property DovizAd As Long
	Property KdvDahilmi As Boolean

	Property SonAlisFiyat As Decimal
	Property Departman As Long

	''' <summary>
	''' Sum of price times quantity over the bundled items, not scaled by the line quantity; the
	''' UrunekleriBirlikteSatilanlar setter fills it.
	''' </summary>
	Property EkfiyatBirlikteSatilanlar As Decimal
	Property EkfiyatToplamiBirlikteSatilanlar As Decimal
	Property FiyatId As Long

	''' <summary>
	''' Hap Houra Ait Bilgiler Tutulacak
	''' </summary>
	Property HapyHours As HapyHouse
	Property Paket As Boolean
	Property Kab As Integer

	''' <summary>
	''' Write-once: after a nonzero table is stored, later assignments are ignored.
	''' </summary>
	Property MasaFis As Long
		Get
			Return _masa
		End Get
		Set(value As Long)
			If _masa = 0 Then
				_masa = value
			End If
		End Set
	End Property

	''' <summary>
	''' Markup percentage applied to Fiyat: the setter first divides out the old markup and then
	''' applies the new one, so markups do not compound. Example: price 100, set 10 gives 110; set
	''' 20 then gives 110/110*100 = 100, then 120.
	''' </summary>
	Property Arttirim As Decimal
		Get
			Return _arttirim
		End Get
		Set(value As Decimal)
			If _arttirim > 0 Then
				Fiyat = Fiyat / (100 + _arttirim) * 100
			End If
			_arttirim = value
			If _arttirim > 0 Then
				Fiyat = Fiyat / 100 * (100 + _arttirim)
			End If
		End Set
	End Property

	''' <summary>
	''' The setter adds to the current promotion instead of replacing it; PromasyonuSil is the way
	''' to clear it.
	''' </summary>
	Property Promasyon As Decimal
		Get
			Return _promasyon
		End Get
		Set(value As Decimal)
			_promasyon += value
			If _promasyon > 0 Then
				' Tutar already subtracts the new _promasyon, so adding Promasyon back gives the
				' pre-promotion total, and the promotion is capped there.
				If _promasyon > (Tutar + Promasyon) Then
					_promasyon = _tutar + Promasyon
				End If
			End If
		End Set
	End Property

	Public Sub PromasyonuSil()
		If _promasyon > 0 Then
			_promasyon = 0
		End If
	End Sub

	''' <summary>
	''' Kept at 0 whenever Sabitler.MarsVar is off, whatever value is assigned.
	''' </summary>
	Property Mars As Integer
		Get
			Return _mars
		End Get
		Set(value As Integer)
			If Not Sabitler.MarsVar Then
				_mars = 0
				Return
			End If
			_mars = value
		End Set
	End Property
''' <summary>
''' Satiri Veri tabanindan siler
''' </summary>
''' <param name="yaz">Yazicidan sil</param>
	Public Function Sil(Optional yaz As Boolean = True, Optional iptalSebebi As String = "") As Boolean
		If Id = 0 Then
			Return True
		Else
			If Sabitler.RestorantMi AndAlso Yazildi And yaz Then
				Using fast As New FastreportClas
					fast.MutfagaYazIptal(Id, iptalSebebi)
				End Using
			End If
			Zaman = Sabitler.DblLocal.GetDate("SELECT ZAMAN FROM POS_GECICI_DETAY WHERE ID=" & Id)
			Sabitler.DblLocal.SaveRow("EXEC POS_SATIR_SIL @ID=" & Id, True)
			Return Not Sabitler.DblLocal.IsFind("SELECT ID FROM POS_GECICI_DETAY WHERE ID=" & Id)
		End If
	End Function
''' <summary>
''' Yeni Satir Olusturmak icin Kullanilir
''' </summary>
	Public Function Yeni(ByVal dt As DataTable,
                                   ByVal miktarx As Decimal,
                                   ByVal posGeciciIdm As Long,
                                   Optional ByVal yeniFiyati As Decimal = 0,
                                   Optional ByVal fiyatCarpaniG As Decimal = 1,
                                   Optional ByVal sandalyeG As Integer = 1,
                                   Optional ByVal degisecekYazicilar As Hashtable = Nothing,
                                   Optional ByVal fiyatSifirOlabilir As Boolean = False,
                                   Optional ByVal anlasmalar As List(Of AnlasmaliUrun) = Nothing,
                                   Optional ByVal kapGelen As Integer = 1,
                                   Optional ByVal masaGelen As Int64 = 0,
                                   Optional ByVal seriNoGelen As String = "",
                                   Optional ByVal hapyHous As HapyHouse = Nothing,
                                   Optional ByVal carii As Cari = Nothing) As Boolean
		' PosGeciciId is assigned even when dt is empty and False is returned. Only the first row
		' of dt is used. The result is whatever KaydetSatir returns after pricing, discounts and
		' the total have been set.
		PosGeciciId = posGeciciIdm
		If IsNothing(dt) OrElse dt.Rows.Count <= 0 Then Return False
		Dim row As DataRow = dt.Rows(0)
		FiyatId = Clng_(row("FIYAT_AD"), 0)
		' An existing HapyHours is kept when none is passed; a new empty one is made only if there
		' was none.
		If Not IsNothing(hapyHous) Then
			HapyHours = hapyHous
		ElseIf IsNothing(HapyHours) Then
			HapyHours = New HapyHouse
		End If
		PostaTutarSuredenHesaplanir = CBool_(row("POSTA_TUTAR_SUREDEN_HESAPLANIR"), False)
		FiyatCarpani = fiyatCarpaniG
		Stok = Clng_(row("ID"), 0)
		' Goes through the Mars setter, so it stays 0 unless Sabitler.MarsVar is on.
		If CBool_(row("MARS"), False) Then
			Mars = 1
		Else
			Mars = 0
		End If
		Saat = DateTime.Now
		Sandalye = sandalyeG
		Barkod = row("BARKOD").ToString
		Puan = CInt_(row("PUAN"), 0)
		Yazici = CInt_(row("YAZICI"), 0)
		Yazici2 = CInt_(row("YAZICI_2"), 0)
		Yazici3 = CInt_(row("YAZICI_3"), 0)
		SerinoZorunlu = CBool_(row("SERINO_ZORUNLU"), False)
		KdvParekende = CDec_(row("KDV_PAREKENDE"), 0)
		DovizAd = Clng_(row("DOVIZ_AD"), 0)
		Sira = CInt_(row("SIRA"), 0)
		Carpan = CDec_(row("CARPAN"), 0)
		' Line prices are held VAT-inclusive, so a VAT-exclusive stock price is grossed up.
		' Example: 100 at KDV 18 becomes 118.
		KdvDahilmi = True
		If Not CBool_(row("KDV_DAHILMI"), False) Then
			ListeFiyati = CDec_(YuvarlaSatir(CDec_(row("FIYAT"), 0) / 100 * (100 + CDec_(row("KDV_PAREKENDE"), 0))), 0)
		Else
			ListeFiyati = CDec_(row("FIYAT"), 0)
		End If
		' A foreign-currency price is multiplied by the GetKur rate, and DovizAd is reset to 1 so
		' the line is stored in local currency.
		If DovizAd <> 1 Then
			ListeFiyati = YuvarlaSatir(Sabitler.DblLocal.GetKur(DovizAd, 0) * ListeFiyati)
			DovizAd = 1
		End If
		' A zero yeniFiyati means "use the list price" unless fiyatSifirOlabilir allows an
		' explicit zero price.
		If yeniFiyati = 0 AndAlso Not fiyatSifirOlabilir Then
			Fiyat = ListeFiyati
		Else
			Fiyat = yeniFiyati
		End If

		SonAlisFiyat = CDec_(row("SON_ALIS_FIYAT"), 0)
		Departman = Clng_(row("DEPARTMAN"), 0)
        StokBirim = row("STOK_BIRIM_AD").ToString

		' Time-charged items start at one minute expressed in hours (1/60, rounded);
		' SatirBilgisiniDatadanOku later grows the quantity with elapsed time.
		If PostaTutarSuredenHesaplanir Then
			miktarx = YuvarlaSatir(CDec_(0.016666666666666666, 0))
		End If


		Miktar = miktarx
		StokBirimId = Clng_(row("STOK_BIRIM"), 0)

		Yazildi = False
		Garsoniye = CBool_(row("GARSONIYE"), False)
		' The stock's own discount is used only when discount definitions are off. ISKONTO_TUTAR
		' is turned into a percentage of the price and chained. Example: price 200 and amount 20
		' give 180, so x = 100 - 90 = 10, stored as "10" or appended as "5+10". It is skipped for
		' the ask-price unit or when the amount reaches the price.
		If Not IskontoTanimlariKullanilirmi Then
			Iskonto = row("ISKONTO").ToString
			If CDec_(row("ISKONTO_TUTAR"), 0) > 0 AndAlso Clng_(row.Item("STOK_BIRIM"), 0) <> FiyatSorulacakBirim Then
				Dim yeniFiyat = Fiyat - CDec_(row("ISKONTO_TUTAR"), 0)
				If yeniFiyat > 0 Then
					Dim x = Yuvarla15(100 - ((yeniFiyat * 100) / Fiyat))
					If IndirimYuzdesi(Iskonto) = Decimal.Zero Then
						Iskonto = x.ToString
					Else
						Iskonto += "+" & x.ToString
					End If
				End If
			End If
		End If
		' Runs after the stock discount, so an agreement or a defined discount can replace it.
		IskontolariAl(carii)
		Kab = kapGelen
		MasaFis = masaGelen
		SeriNo = seriNoGelen

		' Computes Tutar and IskontoTutar from the final price, quantity and discount before the
		' row is saved.
		TutarHesapla()

		Return KaydetSatir(degisecekYazicilar)
	End Function

	''' <summary>
	''' A customer agreement matching the barcode replaces the price (only if positive) and the
	''' discount, and skips discount definitions; in every other case IskontolarKontrol decides.
	''' </summary>
	Private Sub IskontolariAl(ByVal carii As Cari)
		If Not IsNothing(carii) AndAlso Not IsNothing(carii.AnlasmaliUrunler) AndAlso carii.AnlasmaliUrunler.Count > 0 Then
			Dim anlasma = Pos_ekrani.Carii.AnlasmaliUrunler.Find(Function(bk) bk.Barkod = Barkod)
			If anlasma IsNot Nothing Then
				If anlasma.Fiyat > 0 Then Fiyat = anlasma.Fiyat
				Iskonto = anlasma.Iskonto
				Return
			Else
				Call IskontolarKontrol(carii)
			End If
		Else
			Call IskontolarKontrol(carii)
		End If

	End Sub

	''' <summary>
	''' Asks ISKONTO_GETIR for a defined discount, using the customer id (0 if none) and the
	''' quantity in base units (Miktar * Carpan). A zero-rate answer leaves the current discount
	''' unchanged. It runs only when the happy hour allows defined discounts and definitions are in
	''' use.
	''' </summary>
	Private Sub IskontolarKontrol(ByVal carii As Cari)
		If HapyHours.IsTanimliIndirimleriAlirmi AndAlso IskontoTanimlariKullanilirmi Then
			Dim ind = Sabitler.DblLocal.GetStringProcedure("ISKONTO_GETIR", New Hashtable From {{"BELGE_YONU", 2},
																						 {"TARIH", DateTime.Now},
																						 {"CARI", If(IsNothing(carii), 0, carii.Id)},
																						 {"STOK", Stok},
																						 {"FIYAT_AD", FiyatId},
																						 {"MIKTAR", Miktar * Carpan}})
			If IndirimYuzdesi(ind) = Decimal.Zero Then Return
			Iskonto = IskontoDuzenle(ind)
		End If
	End Sub

	''' <summary>
	''' Adds a receipt-level rate to the line's rate and writes the result straight to ISKONTO_HESAP
	''' by Id, leaving _iskonto and IskontoTutar untouched. Example: line "10" and receipt 5 store
	''' 15.
	''' </summary>
	WriteOnly Property FisIskontoOran As Decimal
		Set(ByVal value As Decimal)
			Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI_DETAY SET ISKONTO_HESAP =" & Sabitler.BOLGESEL_SAYI((IndirimYuzdesi(Iskonto) + value).ToString) & " WHERE ID=" & Id, True)
		End Set
	End Property
''' <summary>
''' Satiri Veri Tabanina Kaydeder
''' </summary>
	Public Function KaydetSatir(Optional ByVal degisecekYazicilar As Hashtable = Nothing) As Boolean
		Try
			Dim ht As New Hashtable
			ht.Add("ID", Id)
			ht.Add("SANDALYE", Sandalye)
			ht.Add("TAHSIL_EDILDI", TahsilEdildi)
			ht.Add("POS_GECICI", PosGeciciId)
			ht.Add("STOK", Stok)
			ht.Add("BARKOD", Barkod)
			ht.Add("FIYAT_CARPANI", FiyatCarpani)
			ht.Add("ISKONTO", Iskonto)
			ht.Add("PUAN", Puan)
			' Printers are written only for new lines, so a saved line keeps its stored printers.
			' Each printer is swapped for its entry in degisecekYazicilar when that table has a
			' key for it.
			If Id = 0 Then
				If Not IsNothing(degisecekYazicilar) AndAlso Id = 0 Then
					If degisecekYazicilar.Contains(Yazici) Then
						ht.Add("YAZICI", degisecekYazicilar(Yazici))
					Else
						ht.Add("YAZICI", Yazici)
					End If
				Else
					ht.Add("YAZICI", Yazici)
				End If
				If Not IsNothing(degisecekYazicilar) AndAlso Id = 0 Then
					If degisecekYazicilar.Contains(Yazici2) Then
						ht.Add("YAZICI_2", degisecekYazicilar(Yazici2))
					Else
						ht.Add("YAZICI_2", Yazici2)
					End If
				Else
					ht.Add("YAZICI_2", Yazici2)
				End If
				If Not IsNothing(degisecekYazicilar) AndAlso Id = 0 Then
					If degisecekYazicilar.Contains(Yazici3) Then
						ht.Add("YAZICI_3", degisecekYazicilar(Yazici3))
					Else
						ht.Add("YAZICI_3", Yazici3)
					End If
				Else
					ht.Add("YAZICI_3", Yazici3)
				End If
			End If
			' Stores the effective rate, including any happy-hour rate that the Iskonto getter
			' appends.
			ht.Add("ISKONTO_HESAP", IndirimYuzdesi(Iskonto))
			ht.Add("SERINO_ZORUNLU", SerinoZorunlu)
			ht.Add("KDV_PAREKENDE", KdvParekende)
			ht.Add("DOVIZ_AD", DovizAd)
			ht.Add("FIYAT", Fiyat)
			' Per-unit extras plus the bundled items total, stored as one amount.
			ht.Add("EK_FIYAT", Ekfiyat + EkfiyatBirlikteSatilanlar)
			ht.Add("KDV_DAHILMI", KdvDahilmi)
			ht.Add("SON_ALIS_FIYAT", SonAlisFiyat)
			ht.Add("DEPARTMAN", Departman)
			ht.Add("STOK_BIRIM_AD", StokBirim)
			ht.Add("MIKTAR", Miktar)
			ht.Add("YAZILDI", Yazildi)
			ht.Add("IKRAM_ONCESI_FIYAT", IkramOncesiFiyat)
			ht.Add("ISLEM_DURUMU", IslemDurumu)
			ht.Add("GARSON", Garson)
			ht.Add("SAAT", Saat.ToString("yyyy-MM-dd HH:mm:ss.fff"))
			ht.Add("CARPAN", Carpan)
			ht.Add("STOK_BIRIM", StokBirimId)
			' Reading Tutar recomputes the discount and total at save time.
			ht.Add("TUTAR", Tutar)
			ht.Add("ISKONTO_TUTAR", IskontoTutar)
			ht.Add("LISTE_FIYATI", ListeFiyati)
			ht.Add("SIRA", Sira)
			ht.Add("PAKET", Paket)
			ht.Add("MARS", Mars)
			ht.Add("MASA", MasaFis)
			ht.Add("KAB", Kab)
			ht.Add("SERI_NO", SeriNo)
			ht.Add("POSTA_TUTAR_SUREDEN_HESAPLANIR", PostaTutarSuredenHesaplanir)
			ht.Add("SURE_DURDUR", SureDurdur)
			ht.Add("PROMASYON", Promasyon)
			ht.Add("ARTTIRIM", Arttirim)
			ht.Add("GARSONIYE", Garsoniye)
			ht.Add("FIYAT_ID", FiyatId)
			' If serialisation fails, an empty string is stored; reading it back then falls back
			' to a new HapyHouse.
			Try
				Dim ll As New List(Of HapyHouse)
				ll.Add(HapyHours)
				ht.Add("HAYP_HOURS", (New JavaScriptSerializer).Serialize(ll))
			Catch ex As Exception
				ht.Add("HAYP_HOURS", "")
			End Try

			' The flags are sent only for non-empty lists; KaydetUrunEkleri and
			' KaydetBirlikteSatilanlar reset them and set them again anyway.
			If Not IsNothing(Me.Urunekleri) AndAlso Me.Urunekleri.Count > 0 Then ht.Add("URUN_EKLERI_VAR_MI", 1)
			If Not IsNothing(Me.UrunekleriBirlikteSatilanlar) AndAlso Me.UrunekleriBirlikteSatilanlar.Count > 0 Then ht.Add("BIRLIKTE_SATILANLAR_MI", 1)
			ht.Add("TABLO", "POS_GECICI_DETAY")
			ht.Add("IS", "S")
			Dim al As New ArrayList
			al.Add(ht)

			Using dbs As New DataLayer
				dbs.Save(al, "SATIR", Nothing)
				If dbs.KayitDurumu.Hatavarmi Then Return False
				Id = dbs.KayitDurumu.Id
				If Not KaydetUrunEkleri() Then
					MsgBox("Bize bildirin - 1")
					Return False
				End If
				If Not KaydetBirlikteSatilanlar() Then
					MsgBox("Bize bildirin - 2")
					Return False
				End If
				Return True
			End Using
		Catch
			Return False
		End Try
	End Function

	''' <summary>
	''' Replace-all save: deletes the line's existing extras and clears the flag, then inserts each
	''' extra, queueing the flag update with each Save. On any failure every extra of the line is
	''' deleted again and False is returned. A Nothing list counts as success with no extras.
	''' </summary>
	Private Function KaydetUrunEkleri() As Boolean
		Using dbs As New DataLayer
			dbs.SaveRow("DELETE FROM POS_GECICI_DETAY_URUN_EKLERI WHERE POS_GECICI_DETAY=" & Id, True)
			dbs.SaveRow("UPDATE POS_GECICI_DETAY SET URUN_EKLERI_VAR_MI=0 WHERE ID=" & Id, True)
			If Not IsNothing(Urunekleri) Then
				Dim bl As Boolean = True
				For Each urunEk As UrunEkleri In Urunekleri
					Dim al As New ArrayList
					Dim ht As New Hashtable
					ht.Add("ID", 0)
					ht.Add("POS_GECICI_DETAY", Id)
					ht.Add("IND", urunEk.Ind)
					ht.Add("FIYAT", urunEk.Fiyat)
					ht.Add("IKRAM_ONCESI_FIYAT", urunEk.IkramOncesiFiyat)
					ht.Add("AD", urunEk.Ad)
					ht.Add("TABLO", "POS_GECICI_DETAY_URUN_EKLERI")
					ht.Add("IS", "S")
					al.Add(ht)
					dbs.AddSql("UPDATE POS_GECICI_DETAY SET URUN_EKLERI_VAR_MI=1 WHERE ID=" & Id)
					dbs.Save(al, "POS_GECICI_DETAY_URUN_EKLERI", Nothing)
					If dbs.KayitDurumu.Hatavarmi Then
						bl = False
					Else
						' The new row Id is written back to the in-memory extra.
						urunEk.Id = dbs.KayitDurumu.Id
					End If
				Next
				If Not bl Then dbs.SaveRow("DELETE FROM POS_GECICI_DETAY_URUN_EKLERI WHERE POS_GECICI_DETAY=" & Id, True)
				Return bl
			End If
			Return True
		End Using
	End Function

	''' <summary>
	''' Same replace-all pattern as KaydetUrunEkleri, for bundled items, also storing quantity and
	''' choice group.
	''' </summary>
	Private Function KaydetBirlikteSatilanlar() As Boolean
		Using dbs As New DataLayer
			dbs.SaveRow("DELETE FROM POS_GECICI_DETAY_BIRLIKTE_SATILANLAR WHERE POS_GECICI_DETAY=" & Id, True)
			dbs.SaveRow("UPDATE POS_GECICI_DETAY SET BIRLIKTE_SATILANLAR_MI=0 WHERE ID=" & Id, True)
			If Not IsNothing(UrunekleriBirlikteSatilanlar) Then
				Dim bl As Boolean = True
				For Each bs As BirlikteSatilanlar In UrunekleriBirlikteSatilanlar
					Dim al As New ArrayList
					Dim ht As New Hashtable
					ht.Add("ID", 0)
					ht.Add("POS_GECICI_DETAY", Id)
					ht.Add("IND", bs.Ind)
					ht.Add("FIYAT", bs.Fiyat)
					ht.Add("IKRAM_ONCESI_FIYAT", bs.IkramOncesiFiyat)
					ht.Add("MIKTAR", bs.Miktar)
					ht.Add("SECIM_GRUBU", bs.SecimGrubu)
					ht.Add("TABLO", "POS_GECICI_DETAY_BIRLIKTE_SATILANLAR")
					ht.Add("IS", "S")
					al.Add(ht)
					dbs.AddSql("UPDATE POS_GECICI_DETAY SET BIRLIKTE_SATILANLAR_MI=1 WHERE ID=" & Id)
					dbs.Save(al, "POS_GECICI_DETAY_BIRLIKTE_SATILANLAR", Nothing)
					If dbs.KayitDurumu.Hatavarmi Then
						bl = False
					Else
						bs.Id = dbs.KayitDurumu.Id
					End If
				Next
				If Not bl Then dbs.SaveRow("DELETE FROM POS_GECICI_DETAY_BIRLIKTE_SATILANLAR WHERE POS_GECICI_DETAY=" & Id, True)
				Return bl
			End If
			Return True
		End Using
	End Function

	''' <summary>
	''' Value given away on a complimentary line (IslemDurumu 1), based on the pre-complimentary
	''' price, net of discount and including extras. It is grossed up when VAT is excluded. Example:
	''' 2 x 50 excluding 10% VAT gives 100/100*110 = 110.
	''' </summary>
	Private Function IkramHesapla() As Decimal
		If Not IslemDurumu = 1 Then Return Decimal.Zero
		If KdvDahilmi Then
			Return YuvarlaSatir(((Miktar * IkramOncesiFiyat * FiyatCarpani) - IskontoTutar) + EkfiyatToplami + EkfiyatToplamiBirlikteSatilanlar)
		Else
			Return YuvarlaSatir((((Miktar * IkramOncesiFiyat * FiyatCarpani) - IskontoTutar) + EkfiyatToplami + EkfiyatToplamiBirlikteSatilanlar) / 100 * (100 + KdvParekende))
		End If
	End Function

	ReadOnly Property IkramIslemi As Decimal
		Get
			Return IkramHesapla()
		End Get
	End Property

	''' <summary>
	''' Same calculation as IkramHesapla, for a waste line (IslemDurumu 7).
	''' </summary>
	Private Function ZayiHesapla() As Decimal
		If Not IslemDurumu = 7 Then Return Decimal.Zero
		If KdvDahilmi Then
			Return YuvarlaSatir(((Miktar * IkramOncesiFiyat * FiyatCarpani) - IskontoTutar) + EkfiyatToplami + EkfiyatToplamiBirlikteSatilanlar)
		Else
			Return YuvarlaSatir((((Miktar * IkramOncesiFiyat * FiyatCarpani) - IskontoTutar) + EkfiyatToplami + EkfiyatToplamiBirlikteSatilanlar) / 100 * (100 + KdvParekende))
		End If
	End Function

	ReadOnly Property ZayiIslemi As Decimal
		Get
			Return ZayiHesapla()
		End Get
	End Property

	Property Sandalye As Long
		Get
			Return _sandalye
		End Get
		Set(ByVal value As Long)
			' Outside restaurant mode every assignment is ignored, so the chair stays at its
			' default of 1.
			If Not Sabitler.RestorantMi Then Return
			_sandalye = value
		End Set
	End Property
''' <summary>
''' Carpani integer olarak verir
''' </summary>
	ReadOnly Property CarpanInt As Integer
		Get
			' A fractional multiplier yields 1; for example 2.5 gives 1, while 3 gives 3.
			If (Carpan Mod 1) > 0 Then Return 1
			Return CInt_((Carpan), 0)
		End Get
	End Property

	Property Urunekleri As ArrayList
		Get
			Return _urunekleri
		End Get
		Set(value As ArrayList)
			' Extras totals use Miktar as it is now, so Miktar must be set first; later quantity
			' changes are not reflected until the list is assigned again. Example: extras 3 and 2
			' with Miktar 2 and multiplier 1 give Ekfiyat 5 and EkfiyatToplami 10. Assigning
			' Nothing keeps the previous totals.
			_urunekleri = value
			If Not IsNothing(value) Then
				Ekfiyat = 0
				EkfiyatToplami = 0
				For Each ue As UrunEkleri In value
					Ekfiyat += ue.Fiyat
				Next
				EkfiyatToplami = Ekfiyat * Miktar * FiyatCarpani
			End If
		End Set
	End Property
''' <summary>
	''' Miktari integer verir
	''' </summary>
	ReadOnly Property MiktarInt As Integer
		Get
			' A fractional positive quantity yields 1; for example 1.5 gives 1.
			If (Miktar Mod 1) > 0 Then Return 1
            Return (CInt_((Miktar), 0))
		End Get
	End Property

	Private Sub TutarHesapla()
		' Waste lines carry no sale amount; Nothing for a Decimal is zero.
		If IslemDurumu = 7 Then
			_tutar = Nothing
			Return
		End If
		' Reassigning the discount reruns its setter, which refreshes IskontoTutar from the
		' current quantity, price and extras before the total is built.
		Iskonto = _iskonto
		If Not IsNothing(_fiyat) AndAlso Not IsNothing(Miktar) Then
			' Total = quantity x price x multiplier - discount + extras + bundled, grossed up by
			' KDV when VAT is excluded. Example: 2 x 50 at 10% including VAT gives 100 - 10 = 90.
			If Miktar >= 0 Then
				If KdvDahilmi Then
					_tutar = Miktar * _fiyat * FiyatCarpani - IskontoTutar + EkfiyatToplami + EkfiyatToplamiBirlikteSatilanlar
				Else
					_tutar = Miktar * _fiyat * FiyatCarpani - IskontoTutar + EkfiyatToplami + EkfiyatToplamiBirlikteSatilanlar
					_tutar = _tutar / 100 * (100 + KdvParekende)
				End If
			Else
				' For negative quantities IskontoTutar and EkfiyatToplami are negative too, so the
				' extras total is added as it is. With quantity -2, price 10, 10% and extras of 5,
				' the discount is -3, so the total is -20 - (-3) + (-10) = -27.
				If KdvDahilmi Then
					_tutar = Miktar * _fiyat * FiyatCarpani + (IskontoTutar + EkfiyatToplamiBirlikteSatilanlar) * (-1) + EkfiyatToplami
				Else
					_tutar = Miktar * _fiyat * FiyatCarpani + (IskontoTutar + EkfiyatToplamiBirlikteSatilanlar) * (-1) + EkfiyatToplami
					_tutar = _tutar / 100 * (100 + KdvParekende)
				End If
			End If
			' The promotion comes off after VAT, then the whole amount is rounded once.
			_tutar -= Promasyon
			_tutar = YuvarlaSatir(_tutar)
		Else
			_tutar = Nothing
		End If

	End Sub
	''' <summary>
	''' Recomputed on every read, which also recomputes IskontoTutar as a side effect.
	''' </summary>
	ReadOnly Property Tutar() As Decimal
		Get
			TutarHesapla()
			Return _tutar
		End Get
	End Property

	Property Iskonto As String
		Get
			' When a matching happy hour is active, its rate is chained on read only, so it is
			' never stored twice. Example: "10" with rate 5 becomes IskontoDuzenle("10+5").
			If Not IsNothing(HapyHours) Then
				If HapyHours.IsVarmi AndAlso HapyHours.FiyatId = FiyatId AndAlso HapyHours.Oran > 0 Then
					Return IskontoDuzenle(_iskonto & "+" & HapyHours.Oran.ToString)
				Else
					Return _iskonto
				End If
			Else
				Return _iskonto
			End If
		End Get
		Set(ByVal value As String)
			If IsNothing(value) Then value = String.Empty
			_iskonto = IskontoDuzenle(value)
			' An empty discount still yields an amount when a happy hour is active, but its rate
			' joins only if the FiyatId matches.
			If Not value.Trim = String.Empty OrElse (Not IsNothing(HapyHours) AndAlso HapyHours.IsVarmi AndAlso HapyHours.Oran > 0) Then

				Dim iskont As String
				If Not IsNothing(HapyHours) AndAlso HapyHours.IsVarmi AndAlso HapyHours.FiyatId = FiyatId AndAlso HapyHours.Oran > 0 Then
					iskont = IskontoDuzenle(_iskonto & "+" & HapyHours.Oran.ToString)
				Else
					iskont = _iskonto
				End If
				Dim ori = IndirimYuzdesi(iskont)
				If ori = 0 Then
					IskontoTutar = Decimal.Zero
					Return
				End If
				Dim isPozitive As Integer = 1
				' The sign follows the quantity, so return lines get a negative discount.
				If Miktar < 0 Then
					isPozitive = -1
				End If

				If KdvDahilmi Then 'KDV DAHİLMİ İSE
					' The discount is a percentage of quantity times price plus extras, using the
					' absolute quantity and extras total; the sign is restored afterwards. For
					' example, 2 * 50 at 10% gives 10.
					IskontoTutar = CDec_(YuvarlaSatir((((Math.Abs(Miktar) * _fiyat * FiyatCarpani) + Math.Abs(EkfiyatToplami) + EkfiyatToplamiBirlikteSatilanlar) / 100) * ori), 0)
				Else 'Kdv Dahil değilse
					' With VAT excluded, the base is first reduced to net by 100/(100+KDV) before
					' the rate is applied. Example: base 118 with KDV 18 at 10% gives 10.
					IskontoTutar = CDec_(YuvarlaSatir(((((Math.Abs(Miktar) * _fiyat * FiyatCarpani) + Math.Abs(EkfiyatToplami) + EkfiyatToplamiBirlikteSatilanlar) / 100) / (100 + KdvParekende) * 100) * ori), 0)
				End If
				IskontoTutar = IskontoTutar * isPozitive
			Else
				IskontoTutar = Decimal.Zero
			End If
		End Set
	End Property
''' <summary>
''' Miktara gore puan hesaplar
''' </summary>
	Property Puan As Integer
		Get
			' Points are the per-unit value times the quantity; any conversion failure gives 0.
			Try
				Return CInt_(((New Decimal(_puan) * Miktar)), 0)
			Catch ex As Exception
				Return 0
			End Try
		End Get
		Set(ByVal value As Integer)
			_puan = value
		End Set
	End Property

	Property Fiyat() As Decimal
		Get
			Return _fiyat
		End Get
		Set(ByVal value As Decimal)
			' Every price stored is rounded by YuvarlaSatir, including intermediate markup steps.
			_fiyat = YuvarlaSatir(value)
		End Set
	End Property
	''' <summary>
	''' Birlikte Sayilanlari Tutar
	''' </summary>
	Property UrunekleriBirlikteSatilanlar As ArrayList
		Get
			Return _uruneklerBirlikteSatilanlar
		End Get
		Set(value As ArrayList)
			' Each bundled item counts price x its own quantity, independent of the line quantity;
			' the += adds onto a value just zeroed, so it equals that sum.
			_uruneklerBirlikteSatilanlar = value
			If Not IsNothing(value) Then
				EkfiyatBirlikteSatilanlar = 0
				EkfiyatToplamiBirlikteSatilanlar = 0
				For Each ue As BirlikteSatilanlar In value
					EkfiyatBirlikteSatilanlar += (ue.Fiyat * ue.Miktar)
				Next
				EkfiyatToplamiBirlikteSatilanlar += EkfiyatBirlikteSatilanlar
			End If
		End Set
	End Property

	''' <summary>
	''' Rebuilds a line from a saved row without touching the database, unless it is an open
	''' time-charged line. Fiyat, KdvDahilmi and Miktar are set before Iskonto so the discount
	''' amount uses them, and TutarHesapla runs again at the end after HapyHours and the extras have
	''' loaded.
	''' </summary>
	Public Function SatirBilgisiniDatadanOku(ByVal row As DataRow) As Boolean
		Id = Clng_(row.Item("ID"), 0)
		Saat = CDate(row.Item("SAAT"))

		PostaTutarSuredenHesaplanir = CBool_(row.Item("POSTA_TUTAR_SUREDEN_HESAPLANIR"), False)
		Mars = CInt_(row.Item("MARS"), 0)
		TahsilEdildi = CBool_(row.Item("TAHSIL_EDILDI"), False)
		Sandalye = Clng_(row.Item("SANDALYE"), 0)
		Stok = Clng_(row.Item("STOK"), 0)
		Barkod = row.Item("BARKOD").ToString
		FiyatCarpani = CDec_(row.Item("FIYAT_CARPANI"), 0)
		Puan = CInt_(row.Item("PUAN"), 0)
		Yazici = CInt_(row.Item("YAZICI"), 0)
		Yazici2 = CInt_(row.Item("YAZICI_2"), 0)
		Yazici3 = CInt_(row.Item("YAZICI_3"), 0)
		SerinoZorunlu = CBool_(row.Item("SERINO_ZORUNLU"), False)
		KdvParekende = CDec_(row.Item("KDV_PAREKENDE"), 0)
		DovizAd = Clng_(row.Item("DOVIZ_AD"), 0)
		Fiyat = CDec_(row.Item("FIYAT"), 0)
		KdvDahilmi = CBool_(row.Item("KDV_DAHILMI"), False)
		SonAlisFiyat = CDec_(row.Item("SON_ALIS_FIYAT"), 0)
		Departman = Clng_(row.Item("DEPARTMAN"), 0)
		StokBirim = row.Item("STOK_BIRIM_AD").ToString
		Miktar = CDec_(row.Item("MIKTAR"), 0)
		PosGeciciId = Clng_(row.Item("POS_GECICI"), 0)
		Carpan = CDec_(row.Item("CARPAN"), 0)
		StokBirimId = Clng_(row.Item("STOK_BIRIM"), 0)
		IkramOncesiFiyat = CDec_(row.Item("IKRAM_ONCESI_FIYAT"), 0)
		IslemDurumu = Clng_(row.Item("ISLEM_DURUMU"), 0)

		Garson = Clng_(row.Item("GARSON"), 0)
		GarsonAd = If(row.Item("GARSON_AD").ToString, "")

		ListeFiyati = CDec_(row.Item("LISTE_FIYATI"), 0)
		Iskonto = row.Item("ISKONTO").ToString
		Sira = CInt_(row.Item("SIRA"), 0)
		Paket = CBool_(row.Item("PAKET"), False)
		Yazildi = CBool_(row.Item("YAZILDI"), False)
		SureDurdur = CBool_(row.Item("SURE_DURDUR"), False)
		Promasyon = CDec_(row.Item("PROMASYON"), 0)
		' Assigned to the field, because the stored price already contains the markup and the
		' setter would apply it again.
		_arttirim = CDec_(row.Item("ARTTIRIM"), 0)
		IslemDurumu = Clng_(row.Item("ISLEM_DURUMU"), 0)
		MasaFis = Clng_(row.Item("MASA"), 0)
		SeriNo = row.Item("SERI_NO").ToString
		Garsoniye = CBool_(row.Item("GARSONIYE"), False)
		FiyatId = Clng_(row.Item("FIYAT_ID").ToString, 0)
		Try
			Dim list = (New JavaScriptSerializer).Deserialize(Of List(Of HapyHouse))(row.Item("HAYP_HOURS").ToString)
			If Not IsNothing(list) AndAlso list.Count > 0 Then
				HapyHours = list.Item(0)
			ElseIf IsNothing(HapyHours) Then
				HapyHours = New HapyHouse
			End If
		Catch ex As Exception
			If IsNothing(HapyHours) Then HapyHours = New HapyHouse
		End Try
		' An open time-charged line bills elapsed minutes as hours, with a minimum of one minute.
		' Example: 90 minutes gives 1.5.
		If PostaTutarSuredenHesaplanir AndAlso Not SureDurdur AndAlso Not TahsilEdildi Then
			Dim x = Sabitler.TarihCikar(DateTime.Now, Saat, "dakika")
			If x = 0 Then x = 1
			Miktar = Sabitler.YuvarlaSatir(CDec_(x * 0.016666666666666666, 0))
			If Miktar = 0 Then Miktar = Sabitler.YuvarlaSatir(CDec_(0.016666666666666666, 0))
		End If

		Kab = CInt_(row.Item("KAB"), 0)
		If CBool_(row.Item("URUN_EKLERI_VAR_MI"), False) Then

			' The lists are cleared first, so reading a row twice does not duplicate extras.
			_urunekleri.Clear()
			Using st = Sabitler.DblLocal.GetDataTable("EXEC POS_GECICI_DETAY_URUN_EKLERI_VER @POS_GECICI_DETAY=" & Id)
				If Not IsNothing(st) Then
					For Each dr As DataRow In st.Rows
						_urunekleri.Add(New UrunEkleri With {
									   .Id = Clng_(dr.Item("ID"), 0),
									   .Ind = Clng_(dr.Item("IND"), 0),
									   .Ad = If(dr.Item("AD").ToString, ""),
									   .Fiyat = CDec_(dr.Item("FIYAT"), 0),
									   .IkramOncesiFiyat = CDec_(dr.Item("IKRAM_ONCESI_FIYAT"), 0)})
					Next
				End If
			End Using
			' Reassigning through the property recomputes the extras totals with the restored,
			' possibly time-updated, quantity.
			If _urunekleri.Count > 0 Then Urunekleri = _urunekleri
		End If
		If CBool_(row.Item("BIRLIKTE_SATILANLAR_MI"), False) Then
			_uruneklerBirlikteSatilanlar.Clear()
			Using st = Sabitler.DblLocal.GetDataTable("EXEC POS_GECICI_DETAY_BIRLIKTE_SATILANLAR_VER @POS_GECICI_DETAY=" & Id)
				If Not IsNothing(st) Then
					For Each dr As DataRow In st.Rows
						_uruneklerBirlikteSatilanlar.Add(New BirlikteSatilanlar With {
									   .Id = Clng_(dr.Item("ID"), 0),
									   .Ind = Clng_(dr.Item("IND"), 0),
									   .Ad = dr.Item("AD").ToString,
									   .Fiyat = CDec_(dr.Item("FIYAT"), 0),
									   .IkramOncesiFiyat = CDec_(dr.Item("IKRAM_ONCESI_FIYAT"), 0),
									   .Barkod = dr.Item("BARKOD").ToString,
									   .Miktar = CDec_(dr.Item("MIKTAR"), 0),
									   .SecimGrubu = Clng_(dr.Item("SECIM_GRUBU"), 0)
									   })
					Next
				End If
			End Using
			If _uruneklerBirlikteSatilanlar.Count > 0 Then UrunekleriBirlikteSatilanlar = _uruneklerBirlikteSatilanlar
		End If
		' Recomputes the discount and total now that the happy-hour data and extras are in place.
		TutarHesapla()
		' An open time-charged line is saved back, so its stored quantity and total follow the
		' clock.
		If PostaTutarSuredenHesaplanir AndAlso Not TahsilEdildi AndAlso PostaTutarSuredenHesaplanir Then
			Call KaydetSatir()
		End If
		Return True
	End Function

End Class
