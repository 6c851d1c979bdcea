' Loads the point-of-sale startup settings into the shared Sabitler and YazarKasaUtil state, and
' does it in a fixed order that later steps depend on. SabitleriDatadanAl first runs a trigger
' check and stops the program on a match. It then reads the single FIRMASABITLERI row column by
' column, then genel.ini and the appSettings, then this PC's row from YAZARKASA_SABITLARI, and
' finally a set of lookup lists. Required data that is missing or unusable ends the process
' through a modal info form followed by End. The helper methods fill sub-parts, and several of
' them read values set earlier in the same pass, so moving a line can change what they see.
Imports System.IO

Public Class SabitleriDatadanOku

    ''' <summary>
    ''' The query finds triggers whose SQL module text mentions FIRMASABITLERI, except the one
    ''' trigger named in the NOT IN list. It also matches any trigger whose module definition is
    ''' NULL or empty. SabitleriDatadanAl treats any returned row as a reason to stop before loading
    ''' settings.
    ''' </summary>
    Dim _controlSql As String = "SELECT T.object_id ,t.name,m.definition FROM sys.triggers t inner join sys.all_sql_modules m on t.object_id=m.object_id where (m.definition like '%FIRMASABITLERI%' AND t.name NOT IN ('STOK_STOK_BIRIM_FIYAT_ARSIVLE')) OR ISNULL(m.definition,'') =''"

    ''' <summary>
    ''' Passes the server connection string, the user name and the fixed "P" to
    ''' Utility.Start.SetConfig. Any exception is swallowed, so startup continues even if this
    ''' configuration fails.
    ''' </summary>
    Private Sub SetUtility()
        Try
            Utility.Start.SetConfig(Sabitler.DblServer.ServerConnectionStringBuilder.ConnectionString, Sabitler.KullaniciAd, "P")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Only an appSettings value of exactly "HAYIR" turns TahsilatYapabilirApp off. The comparison
    ''' is case-sensitive and done after trimming. A missing key or any other value leaves the flag
    ''' as it was.
    ''' </summary>
    Private Sub TahsilatKotrol()
        If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("TAHSILAT")) Then
            If System.Configuration.ConfigurationManager.AppSettings("TAHSILAT").ToString().Trim().Equals("HAYIR") Then
                SabitlerConst.TahsilatYapabilirApp = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs the whole startup load. On the success path it fills Sabitler and YazarKasaUtil. If the
    ''' trigger check matches, it shows a message, closes the programs and returns early. If the
    ''' settings row or the default customer is unusable, it ends the process through End.
    ''' </summary>
    Public Sub SabitleriDatadanAl()
        TahsilatKotrol()
        ' Runs _controlSql against the local database before anything else is loaded. When any row
        ' matches, no settings are read at all.
        If Sabitler.DblLocal.HasResult(_controlSql).Value = True Then
            WaitingMessage.BekleyiciMessageClose()
            MsgBox("T", vbOKOnly, Sabitler.Dil.Cevir("LISANS_IHLALI", True))
            Sabitler.ProgramlariKapat()
            Return
        End If
        ' Called only after the trigger check has passed, so Utility is configured only when
        ' loading will go ahead.
        SetUtility()
        ' Every data.Rows(0)(...) read in the Then branch below comes from this table. Only the
        ' first row is used, even if more come back.
        Dim data As System.Data.DataTable = Sabitler.DblLocal.GetDataTable(New PosFirmaSabitleri().ni).Value
        If Not IsNothing(data) AndAlso data.Rows.Count > 0 Then
            ' Kept so that _anaMakinaIsePcKoduZamanYaz, called near the end of this method, can
            ' compare it with PcKod.
            Sabitler.Zaman = data.Rows(0)("ZAMAN").ToString
            Sabitler.VarsayilanCari = Sabitler.Clng_(data.Rows(0)("VARSAYILANCARI"), 0)
            ' The default customer must be non-zero and must exist in CARI. If not,
            ' BilgilendirProgramiKapat shows the message key and terminates the process, so the
            ' three queries below never run with a missing customer.
            If Sabitler.VarsayilanCari = 0 OrElse (Sabitler.DblLocal.HasResult("SELECT ID FROM CARI WHERE ID=" & Sabitler.VarsayilanCari).Value = False) Then
                BilgilendirProgramiKapat("VARSAYILAN_CARIYI_SECINIZ")
            End If
            Sabitler.VarsayilanCariAdres = Sabitler.DblLocal.GetLong("SELECT ID FROM CARI_ADRES WHERE CARI=" & Sabitler.VarsayilanCari)
            ' ISNULL(...,1) makes a NULL column count as true. A customer with no value set
            ' therefore takes part in total-based promotions.
            Sabitler.VarsayilanCariToplamaUrunPromasyonundanYararlani = Sabitler.DblLocal.GetBoolean("SELECT ISNULL(TOPLAM_PROMASYONLARINDAN_YARALANIR,1) AS XX FROM CARI WHERE ID=" & Sabitler.VarsayilanCari)
            Sabitler.VarsayilanCariUruneUrunPromasyonundanYararlanir = Sabitler.DblLocal.GetBoolean("SELECT ISNULL(URUN_PROMASYONUNDAN_YARALANIR,1) AS XX FROM CARI WHERE ID=" & Sabitler.VarsayilanCari)
            ' These flags, like most in this block, pass False as the fallback value to CBool_.
            ' Nothing is read from genel.ini for them.
            Sabitler.R = Sabitler.CBool_(data.Rows(0)("R"), False)
            Sabitler.P = Sabitler.CBool_(data.Rows(0)("P"), False)
            Sabitler.Re = Sabitler.CBool_(data.Rows(0)("RE"), False)
            Sabitler.Rt = Sabitler.CBool_(data.Rows(0)("RT"), False)
            Sabitler.Ts = Sabitler.CBool_(data.Rows(0)("KM"), False)
            Sabitler.Ci = Sabitler.CBool_(data.Rows(0)("CI"), False)

            Sabitler.Gl = Sabitler.CBool_(data.Rows(0)("GETIR"), False)
            Sabitler.Ysl = Sabitler.CBool_(data.Rows(0)("YEMEK_SEPETI"), False)
            Sabitler.Trnd = Sabitler.CBool_(data.Rows(0)("XTRENDYOL"), False)
            Sabitler.Mgrs = Sabitler.CBool_(data.Rows(0)("MIGROS"), False)
            Sabitler.EAdisyon = Sabitler.CBool_(data.Rows(0)("E_ADISYON"), False)

            If Sabitler.R = False Then
                Sabitler.IsRestorant = False
                If Sabitler.P = True Then
                    Sabitler.ConRestorant = False
                Else
                    Sabitler.IsRestorant = Sabitler.ConRestorant
                End If
            Else
                Sabitler.IsRestorant = Sabitler.ConRestorant
            End If
            Sabitler.CariIskontosuIcinFisAltLimiti = Sabitler.CDec_(data.Rows(0)("CARI_ISKONTOSU_ICIN_FIS_ALT_LIMITI"), 0.0)
            Sabitler.Yuvarlamasayisi = Sabitler.CInt_(data.Rows(0)("POS_YUVARLAM_HANESI"), 0)
            Sabitler.YuvarlamasayisiAlt = Sabitler.CInt_(data.Rows(0)("POS_ALT_YUVARLAM_HANESI"), 0)
            Sabitler.YuvarlamaSayisiDoviz = Sabitler.CInt_(data.Rows(0)("DOVIZ_YUVARLAMA_HANESI"), 0)
            Sabitler.BankaciYuvarlamasi = Sabitler.CBool_(data.Rows(0)("BANKACI_YUVARLAMASI"), False)
            ' The firm name starts as AD. It is replaced by the trimmed TABELE_ADI when that
            ' column is not blank, and replaced by a built-in constant when both are blank.
            Sabitler.FirmaAdi = data.Rows(0)("AD").ToString()
            If String.IsNullOrWhiteSpace(data.Rows(0)("TABELE_ADI").ToString) = False Then
                Sabitler.FirmaAdi = data.Rows(0)("TABELE_ADI").ToString.Trim
            End If
            If String.IsNullOrWhiteSpace(Sabitler.FirmaAdi) Then Sabitler.FirmaAdi = "Erp12"
            Sabitler.DevirMasrafKarti = Sabitler.Clng_(data.Rows(0)("DEVIR_MASRAF_KARTI"), 0)
            Sabitler.GarsoniyeBarkodu = data.Rows(0)("POS_GARSONIYE_URUNU").ToString().Trim
            Sabitler.GarsoniyeUygulamaAltSiniri = Sabitler.CDec_(data.Rows(0)("GARSONIYE_ALT_SINIRI"), 0.0)
            Sabitler.GarsoniyeKisiSayisiBarkodu = data.Rows(0)("KISI_SAYISINA_BAGLI_URUN").ToString().Trim
            Sabitler.GarsoniyeUrundeHapyHoursVarsaUygulanmaz = Sabitler.CBool_(data.Rows(0)("HAPY_HOURS_URNUNE_GARSONIYE_UYGULANMAZ"), False)
            Sabitler.HediyeCekiBarkodu = data.Rows(0)("HEDIYE_CEKI_BARKODU").ToString
            Sabitler.GarsoniyeFiyati = Sabitler.CDec_(data.Rows(0)("POS_GARSONIYE_FIYATI"), 0.0)
            Sabitler.GarsoniyeKisiSayisindan = Sabitler.CBool_(data.Rows(0)("POS_GARSONIYE_KISI_SAYISINDAN"), False)
            Sabitler.MerkeziPaketSistemi = Sabitler.CBool_(data.Rows(0)("MERKEZI_PAKET_SESTEMI"), False)
            Sabitler.LokasyonStokKisitlamasiVarmi = Sabitler.CBool_(data.Rows(0)("LOKASYON_STOK_KISITLAMASI_VARMI"), False)
            Sabitler.PosHizliVarsayilanBirim = Sabitler.CBool_(data.Rows(0)("POS_HIZLI_VARSAYILAN_BIRIM"), False)
            Sabitler.DepFisleriniHariciYaziciyaYaz = Sabitler.CBool_(data.Rows(0)("DEP_FISLERINI_HARICI_YAZICIYA_YAZ"), False)
            Sabitler.HediyeCekiUretimi = Sabitler.CBool_(data.Rows(0)("HEDIYE_CEKI_URETIMI"), False)
            ' The limit stored on the FIRMASABITLERI row always goes into HediyeCekiLimitleri
            ' first. HediyeCekiEklimitler then appends the rows of HEDIYE_CEKI_URETIM_LIMITLERI
            ' after it.
            Sabitler.HediyeCekiLimitleri.Add(New HediyeCekibilgi With {.UretimLimiti = Sabitler.CDec_(data.Rows(0)("HEDIYE_CEKI_URETIM_LIMITI"), 0.0), .UretilecekTutar = Sabitler.CDec_(data.Rows(0)("HEDIYE_CEKI_URETIM_TUTARI"), 0.0)})
            HediyeCekiEklimitler()
            Sabitler.HediyeCekiUretimLimitiKatlariKullanilir = Sabitler.CBool_(data.Rows(0)("HEDIYE_CEKI_URETIM_LIMITI_KATLARI_KULLANILIR"), False)
            ' GarsoniyeVarmi is only ever set to True here. It needs a positive price, a non-empty
            ' barcode, and a barcode other than "0". Otherwise it keeps whatever value it had
            ' before this method ran.
            If Sabitler.GarsoniyeFiyati > 0 AndAlso Sabitler.GarsoniyeBarkodu.ExNotEmpty AndAlso Sabitler.GarsoniyeBarkodu <> "0" Then
                Sabitler.GarsoniyeVarmi = True
            End If
            Sabitler.PosIsk1 = Sabitler.CInt_(data.Rows(0)("POS_ISK_1"), 0)
            Sabitler.PosIsk2 = Sabitler.CInt_(data.Rows(0)("POS_ISK_2"), 0)
            Sabitler.PosIsk3 = Sabitler.CInt_(data.Rows(0)("POS_ISK_3"), 0)
            Sabitler.PosIsk4 = Sabitler.CInt_(data.Rows(0)("POS_ISK_4"), 0)
            Sabitler.PosArt1 = Sabitler.CInt_(data.Rows(0)("POS_ART_1"), 0)
            Sabitler.PosArt2 = Sabitler.CInt_(data.Rows(0)("POS_ART_2"), 0)
            Sabitler.PosArt3 = Sabitler.CInt_(data.Rows(0)("POS_ART_3"), 0)
            Sabitler.PosArt4 = Sabitler.CInt_(data.Rows(0)("POS_ART_4"), 0)
            ' Each amount is formatted with a "##,###" pattern, which inserts the current
            ' culture's group separator between thousands.
            Sabitler.PosPara1 = Format(Sabitler.CInt_(data.Rows(0)("POS_PARA_1"), 0), "##,###")
            Sabitler.PosPara5 = Format(Sabitler.CInt_(data.Rows(0)("POS_PARA_5"), 0), "##,###")
            Sabitler.PosPara10 = Format(Sabitler.CInt_(data.Rows(0)("POS_PARA_10"), 0), "##,###")
            Sabitler.PosPara20 = Format(Sabitler.CInt_(data.Rows(0)("POS_PARA_20"), 0), "##,###")
            Sabitler.PosPara50 = Format(Sabitler.CInt_(data.Rows(0)("POS_PARA_50"), 0), "##,###")
            Sabitler.PosPara100 = Format(Sabitler.CInt_(data.Rows(0)("POS_PARA_100"), 0), "##,###")
            Sabitler.PosPara200 = Format(Sabitler.CInt_(data.Rows(0)("POS_PARA_200"), 0), "##,###")
            Dim sabittTutar1 As Decimal = Sabitler.CDec_(data.Rows(0)("POS_SABIT_TUTAR_1"), 0)
            Sabitler.PosSabitTutar1 = sabittTutar1.ToString()
            Dim sabittTutar2 As Decimal = Sabitler.CDec_(data.Rows(0)("POS_SABIT_TUTAR_2"), 0)
            Sabitler.PosSabitTutar2 = sabittTutar2.ToString()

            Sabitler.MarsVar = Sabitler.CBool_(data.Rows(0)("MARS"), False)
            Sabitler.PosCarpan5 = Sabitler.CDec_(data.Rows(0)("CARPAN_5"), 0)
            Sabitler.PosCarpan6 = Sabitler.CDec_(data.Rows(0)("CARPAN_6"), 0)
            Sabitler.PosCarpan7 = Sabitler.CDec_(data.Rows(0)("CARPAN_7"), 0)
            Sabitler.HediyeCekiKullanimLimiti = Sabitler.CDec_(data.Rows(0)("HEDIYE_CEKI_KULLANIM_LIMITI"), 0)
            ' A stored limit of 0 is replaced by 4400 both in memory and in FIRMASABITLERI. The
            ' UPDATE has no WHERE clause, so it writes every row of that table, and the next start
            ' reads the stored value.
            YazarKasaUtil.FisLimiti = Sabitler.CDec_(data.Rows(0)("FIS_LIMITI"), 0)
            If YazarKasaUtil.FisLimiti = 0 Then
                YazarKasaUtil.FisLimiti = 4400
                Sabitler.DblLocal.SaveRow("UPDATE FIRMASABITLERI SET FIS_LIMITI = 4400", True)
            End If
            Sabitler.MusteriKartBaslangici = data.Rows(0)("POS_MUSTERI_KARTI_BASLANGICI").ToString().Trim
            Sabitler.PosMusteriOzelGunIndirimOrani = Sabitler.CInt_(data.Rows(0)("POS_MUSTERI_OZEL_GUN_INDIRIM_ORANI"), 0)
            Sabitler.PosMutfakYaziciPc = Sabitler.Clng_(data.Rows(0)("POS_MUTFAK_YAZICI_PC"), 0)
            Sabitler.IlIlce = Sabitler.Clng_(data.Rows(0)("ILILCE"), 0)
            Sabitler.VarsayilanFiyatId = Sabitler.Clng_(data.Rows(0)("STOK_FIYAT_AD_VARSAYILAN"), 0)
            Sabitler.VarsayilanCariGrup = Sabitler.Clng_(data.Rows(0)("VARSAYILAN_CARI_GRUP"), 0)
            Sabitler.VarsayilanEntagrasyonCariGrubu = Sabitler.Clng_(data.Rows(0)("ENT_CARI_GRUBU"), 0)

            Sabitler.TeraziAdetBayragi = data.Rows(0)("TERAZIADETBAYRAGI").ToString
            Sabitler.TeraziTutarBayragi = data.Rows(0)("TERAZITUTARBAYRAGI").ToString
            Sabitler.TeraziTartimBayragi = TeraziTartimBayraklariniAta(data.Rows(0))
            Sabitler.PuaninParasalKarsiligi = Sabitler.CDec_(data.Rows(0)("PUANIN_PARASAL_KARSILIGI"), 0.0)
            ' Collects at most two unit IDs. Only positive values are kept, and the second is
            ' skipped if it equals the first. Example: 5 and 5 give the list {5}; 5 and 0 give
            ' {5}.
            Dim temp As Int64 = Sabitler.Clng_(data.Rows(0)("FIYAT_SORULACAK_BIRIM"), 0)
            If temp > 0 Then
                Sabitler.FiyatSorulacakBirim.Add(temp)
            End If
            temp = Sabitler.Clng_(data.Rows(0)("FIYAT_SORULACAK_BIRIM2"), 0)
            If temp > 0 AndAlso Sabitler.FiyatSorulacakBirim.Contains(temp) = False Then
                Sabitler.FiyatSorulacakBirim.Add(temp)
            End If
            Sabitler.ToplamAlaniYazicisi = Sabitler.CInt_(data.Rows(0)("TOPLAMA_ALANI_YAZICISI"), 0)
            Sabitler.ToplamAlaniYazicisiKullanilir = Sabitler.CBool_(data.Rows(0)("TOPLAMA_ALANI_YAZICISI_KULLANILIR"), False)
            ' The column is converted to text first and then passed to Clng_ with 0 as the
            ' fallback. ISLEM_SIRA_NO on the next line is handled the same way.
            Sabitler.DovizAdId = Sabitler.Clng_(data.Rows(0)("DOVIZ_AD").ToString(), 0)
            Sabitler.IslemSiraNo = Sabitler.CInt_(data.Rows(0)("ISLEM_SIRA_NO").ToString(), 0)
            Sabitler.PosFaturaMakbuzOnizle = Sabitler.CBool_(data.Rows(0)("POS_FATURA_MAKBUZ_ONIZLE"), False)
            Sabitler.PosMakbuzYazdirilirMi = Sabitler.CBool_(data.Rows(0)("POS_MAKBUZ_YAZDIRILIR_MI"), False)
            Sabitler.PostaSatirBirlestirme = Sabitler.CBool_(data.Rows(0)("POSTA_SATIR_BIRLESTIRME"), False)
            Sabitler.PostaKisaSifre = Sabitler.CBool_(data.Rows(0)("POSTA_KISA_SIFRE"), False)
            Sabitler.PosRenkBeden = Sabitler.CBool_(data.Rows(0)("PRB"), False)
            Sabitler.SatisFiyatiniPersonelFiyatindanAlir = Sabitler.CBool_(data.Rows(0)("SATIS_FIYATINI_PERSONEL_FIYATINDAN_ALIR"), False)
            Sabitler.SaticiSecmekMecburmu = Sabitler.CBool_(data.Rows(0)("SATICI_SECMEK_MECBURMU"), False)

            If Sabitler.PosRenkBeden Then
                Sabitler.PosStokArama = "POS_STOK_ARAMA_RENK_BEDEN"
            End If
            Sabitler.MarsTaMutfagaTumuUrunleriGonder = Sabitler.CBool_(data.Rows(0)("MARS_TA_MUTFAGA_TUMU_URUNLERI_GONDER"), False)
            ' Kackullanici copies ISLEM_SIRA_NO as it was read from the row.
            ' _anaMakinaIsePcKoduZamanYaz may later reset that column in the database, but this
            ' in-memory copy is not reread.
            Sabitler.Kackullanici = Sabitler.IslemSiraNo
            Sabitler.PosMiktar = Sabitler.CBool_(data.Rows(0)("POS_MIKTAR"), False)
            Sabitler.PosHizliMenuSectigimSirada = Sabitler.CBool_(data.Rows(0)("POS_HIZLI_MENU_SECTIGIM_SIRADA"), False)
            Sabitler.PosTeraziYoksaTutar = Sabitler.CBool_(data.Rows(0)("POS_TERAZI_YOKSA_TUTAR"), False)
            Sabitler.TahsilattanSonraKasayaYaz = Sabitler.CBool_(data.Rows(0)("KASAYA_YAZDIRDIKTAN_SONRA_MUTFAK"), False)
            Sabitler.UrnuParcalarken1Ebol = Sabitler.CBool_(data.Rows(0)("URNU_PARCALARKEN_1_EBOL"), False)
            Sabitler.PersonelKartBaslangici = data.Rows(0)("PERSONEL_KART_BASLANGICI").ToString().Trim
            Sabitler.PosLokasonFiyatlariCariFiyatlariniEzer = Sabitler.CBool_(data.Rows(0)("POS_LOKASON_FIYATLARI_CARI_FIYATLARINI_EZER"), False)
            Sabitler.PosFisteSonBakiyeYazilirMi = Sabitler.CBool_(data.Rows(0)("POS_FISTE_SON_BAKIYE_YAZILIR_MI"), False)
            Sabitler.PosRaporlardaYaziciSor = Sabitler.CBool_(data.Rows(0)("POS_RAPORLARDA_YAZICI_SOR"), False)
            Sabitler.PosLogTemizleme = Sabitler.CBool_(data.Rows(0)("POS_LOG_TEMIZLEME"), False)
            Sabitler.RetoranttaBirimcarpanlariniGosterme = Sabitler.CBool_(data.Rows(0)("RETORANTTA_BIRIMCARPANLARINI_GOSTERME"), False)
            Sabitler.PostaTahsilatLokasyonBakiyesineBakar = Sabitler.CBool_(data.Rows(0)("POSTA_TAHSILAT_LOKASYON_BAKIYESINE_BAKAR"), False)
            Sabitler.PosStokAramaLokasyonFiyat = Sabitler.CBool_(data.Rows(0)("POS_STOK_ARAMA_LOKASYON_FIYAT"), False)
            Sabitler.PaketAdisyonundaParkEt = Sabitler.CBool_(data.Rows(0)("PAKET_ADISYONUNDA_PARK_ET"), False)
            Sabitler.IptalAdisyonu = Sabitler.CBool_(data.Rows(0)("IPTAL_ADISYONU"), False)
            Sabitler.MutfakIptalleriAdisyonYazicisindanDaCikar = Sabitler.CBool_(data.Rows(0)("MI_ADISYON_YAZICISINDANDA_CIKAR"), False)
            Sabitler.PosEkranindaSadeceVarsayilanAdresler = Sabitler.CBool_(data.Rows(0)("POS_EKRANINDA_SADECE_VARSAYILAN_ADRESLER"), False)
            Sabitler.PosTahsilattaParayaKonumlan = Sabitler.CBool_(data.Rows(0)("POS_TAHSILATTA_PARAYA_KONUMLAN"), False)
            Sabitler.PosSatirKdvBirim = Sabitler.CBool_(data.Rows(0)("POS_SATIR_BARKOD_KDV_BIRIM"), False)
            Sabitler.PosSatirBarkod = Sabitler.CBool_(data.Rows(0)("POS_SATIR_BARKOD"), False)
            Sabitler.UrunlerleAltGrup = Sabitler.CBool_(data.Rows(0)("URUNLERLE_ALT_GRUP"), False)
            Sabitler.PosSatirSaat = Sabitler.CBool_(data.Rows(0)("POS_SATIR_SAAT"), False)
            Sabitler.PosSatirGarson = Sabitler.CBool_(data.Rows(0)("POS_SATIR_GARSON"), False)
            Sabitler.TahsilatEkranindaDovizKurlariGozukurmu = Sabitler.CBool_(data.Rows(0)("POS_TAHSILAT_EKRANINDA_DOVIZ"), False)
            Sabitler.MasaTasimadaAcikMasaKontrolu = Sabitler.CBool_(data.Rows(0)("MASA_TASIMADA_ACIK_MASA"), False)
            Sabitler.MasaKapatmadaAcikMasaKotrolu = Sabitler.CBool_(data.Rows(0)("MASA_KAPATMADA_ACIK_MASA"), False)
            ' The password length uses 6 as the CInt_ fallback, not 0 like most numeric settings
            ' in this block.
            Sabitler.SifreUzunlugu = Sabitler.CInt_(data.Rows(0)("POS_SIFRE_UZUNLUGU"), 6)
            Sabitler.DovizKurSecimiId = Sabitler.Clng_(data.Rows(0)("DOVIZ_KUR_SECIMI"), 0)
            Sabitler.AltUrunSecildigindeEkraniKapat = Sabitler.CBool_(data.Rows(0)("ALT_URUN_SECILDIGINDE_EKRANI_KAPAT"), False)
            Sabitler.VarsayilanEFaturaTipi = Sabitler.CInt_(data.Rows(0)("E_FATURA_TIPI"), 0)
            Sabitler.YemekSepetiOtomatikPark = Sabitler.CBool_(data.Rows(0)("YEMEK_SEPETI_OTOMATIK_PARK"), False)
            Sabitler.GetirOtomatikPark = Sabitler.CBool_(data.Rows(0)("GETIR_OTOMATIK_PARK"), False)
            Sabitler.BiNorsatiaPaketOtomatikPark = Sabitler.CBool_(data.Rows(0)("NORSATIA_OTOMATIK_PARK"), False)
            Sabitler.TrendyolOtomatikPark = Sabitler.CBool_(data.Rows(0)("XTRENDYOL_OTOMATIK_PARK"), False)
            Sabitler.MigrosOtomatikPark = Sabitler.CBool_(data.Rows(0)("MIGROS_OTOMATIK_PARK"), False)
            Sabitler.GrupNotlariOtomatikAcilir = Sabitler.CBool_(data.Rows(0)("GRUP_NOTLARI_OTOMATIK_ACILIR"), False)
            Sabitler.CariKartBaslangicKoduOlmadanCariArama = Sabitler.CBool_(data.Rows(0)("CARI_KART_BASLANGIC_KOTROLU"), False)
            Sabitler.HediyeCekiGecerlilikSuresi = Sabitler.CInt_(data.Rows(0)("HEDIYE_CEKI_GECERLILIK_SURESI"), 0)
            Sabitler.KartOkutuldugundaPaketteAra = Sabitler.CBool_(data.Rows(0)("KART_OKUTULDUGUNDA_PAKETTE_ARA"), False)
            Sabitler.PaketServisindeGarsoniyeUygulanir = Sabitler.CBool_(data.Rows(0)("PAKET_SERVISINDE_GARSONIYE"), False)
            Sabitler.GunNoGunlukVerilir = Sabitler.CBool_(data.Rows(0)("GUN_NO_GUNLUK_VERILIR"), False)
            Sabitler.TahsilatEkraniGruplu = Sabitler.CBool_(data.Rows(0)("TAHSILAT_EKRANI_GRUPLU"), False)
            Sabitler.LokasyonlarKisayolUrunSiralamasiniAlir = Sabitler.CBool_(data.Rows(0)("LOKASYONLAR_KISAYOL_URUN_SIRALAMASINI_ALIR"), False)
            Sabitler.PostanCariTanitirkenSmsOnayiAlinir = Sabitler.CBool_(data.Rows(0)("POSTAN_CARI_TANITIRKEN_SMS"), False)
            Sabitler.BirlikteSatilanlarinFiyatlariniDatadanAl = Sabitler.CBool_(data.Rows(0)("BIRLIKTE_SATILAN_FIYATLARINI_DATADAN_AL"), False)
            Sabitler.BurdanbiStatusx = Sabitler.CInt_(data.Rows(0)("BURDANBI_SATATUS"), 0)
            Sabitler.BurdanbiTasimaStokBarkod = data.Rows(0)("BURDANBI_TASIMA_STOK").ToString()
            Sabitler.BurdanbiPosetStokBarkod = data.Rows(0)("BURDANBI_POSET_STOK").ToString()
            ' Blank barcode columns fall back to fixed display texts, so both fields are never
            ' left empty after this point.
            If Sabitler.BurdanbiTasimaStokBarkod.ExEmpty Then Sabitler.BurdanbiTasimaStokBarkod = "Taşıma ücreti"
            If Sabitler.BurdanbiPosetStokBarkod.ExEmpty Then Sabitler.BurdanbiPosetStokBarkod = "Poşet ücreti"
            Sabitler.TanimsizUrunBarkodu = data.Rows(0)("TANIMSIZ_URUN").ToString()
            TanimsizBarkodUrununuDogrula()

            ' A validity period of 0 is treated as unset and becomes 365.
            If Sabitler.HediyeCekiGecerlilikSuresi = 0 Then Sabitler.HediyeCekiGecerlilikSuresi = 365
            Sabitler.HediyeCekiKullanildiysaUretme = Sabitler.CBool_(data.Rows(0)("HEDIYE_CEKI_KULLANILDIYSA_URETME"), False)
            Sabitler.ZRaporuAlindigindaBosaltilacakKartTuru = Sabitler.Clng_(data.Rows(0)("Z_BOSATILACAK_KART_TURU"), 0)

            Sabitler.PosAutocomplateYok = Sabitler.CBool_(data.Rows(0)("POS_AUTOCOMPLATE_YOK"), False)
            Sabitler.BekleyenleriBirlestirmeSorusu = Sabitler.CBool_(data.Rows(0)("BEKLEYENLERI_BIRLESTIRME_SORUSU"), False)
            Sabitler.BekleyenleriBirlestirYapilmaz = Sabitler.CBool_(data.Rows(0)("BEKLEYENLERI_BIRLESTIRME"), False)
            Sabitler.BirlikteSatlanlariOtomatikAcma = Sabitler.CBool_(data.Rows(0)("BIRLIKTE_SATLANLARI_OTOMATIK_ACMA"), False)
            Sabitler.PaketServisMutfagaYazilmaz = Sabitler.CBool_(data.Rows(0)("PAKET_SERVIS_MUTFAGA_YAZILMAZ"), False)
            Sabitler.PaketMutfakYazicisiOlarak3NoluYazici = Sabitler.CBool_(data.Rows(0)("PAKET_MUTFAK_3_NOLU_YAZICI"), False)
            Sabitler.IkinciEkranZeminRengiBeyazOlsun = Sabitler.CBool_(data.Rows(0)("IKINCI_EKRAN_ZEMIN_RENGI_BEYAZ"), False)
            Sabitler.AsortiliUrunSatilincaAltBarkodlarSatilir = Sabitler.CBool_(data.Rows(0)("POS_ASORTILI_URUN"), False)
            Sabitler.LisansIrsaliye = Sabitler.CBool_(data.Rows(0)("E_IRSALIYE"), False)
            Sabitler.CekmeceYazildiktanSonraAcilir = Sabitler.CBool_(data.Rows(0)("POSTA_CEKMECE_YAZILDIKTAN_SONRA_ACILIR"), False)
            Sabitler.PosStokIstihbaratiDegisebilirmi = Sabitler.CBool_(data.Rows(0)("POSTA_STOK_ISTIHBARAT"), False)
            IstihbaratliUrunleriAl()
            Sabitler.VeresiyeSms = Sabitler.CBool_(data.Rows(0)("POS_VERESIYE_SMS"), False)
            Sabitler.PaketYoldaSms = Sabitler.CBool_(data.Rows(0)("POSTAN_PAKET_YOLDA_SMS"), False)
            Sabitler.YemekSepetiOnlineTahsilatId = Sabitler.Clng_(data.Rows(0)("YEMEK_SEPETI_CARI"), 0)
            Sabitler.GetirOnlineTahsilatId = Sabitler.Clng_(data.Rows(0)("GETIR_CARI"), 0)
            Sabitler.BurdanbiOnlineTahsilatId = Sabitler.Clng_(data.Rows(0)("BURDANBI_CARI"), 0)
            Sabitler.TrendYolOnlineTahsilatId = Sabitler.Clng_(data.Rows(0)("XTRENDYOL_CARI"), 0)
            Sabitler.MigrosOnlineTahsilatId = Sabitler.Clng_(data.Rows(0)("MIGROS_CARI"), 0)
            Sabitler.UrunSecilerekTahsilatYapilamaz = Sabitler.CBool_(data.Rows(0)("URUN_SECEREK_TAHSILAT_YAPILAMAZ"), False)
            ' The automatic Z report is scheduled for today's date at the stored hour and minute,
            ' with seconds set to 0. zTur is read only when printing is enabled and otherwise
            ' stays 0. An hour outside 0-23 or a minute outside 0-59 makes the DateTime
            ' constructor throw.
            If Sabitler.CBool_(data.Rows(0)("OTOMATIK_Z_ALINIR"), False) Then
                Dim yaz As Boolean = Sabitler.CBool_(data.Rows(0)("OTOMATIK_Z_YAZDIRILIR"), False)
                Dim zTur As Int64 = 0
                If yaz Then zTur = Sabitler.Clng_(data.Rows(0)("OTOMATIK_Z_TURU"), 0)
                Sabitler.OtomatikZRaporu = OtomatikZRaporuAl.GetInstance(New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, Sabitler.CInt_(data.Rows(0)("POS_OTOMATIK_Z_SAATI"), 0), Sabitler.CInt_(data.Rows(0)("POS_OTOMATIK_Z_DAKIKASI"), 0), 0), yaz, zTur)
            End If
            Sabitler.EskiFisBarkoduOkutulmadanIadeYapilmaz = Sabitler.CBool_(data.Rows(0)("ESKI_FIS_BARKODU_OKUTULMADAN_IADE_YAPILMAZ"), False)
            Sabitler.NorsatiaPaketKod = data.Rows(0)("NORSATIA_PAKET").ToString()
            ' The KASA column text is handed to the KasalarDto constructor as is. Any parsing of
            ' it happens inside that type.
            Sabitler.YazarKasaLisans = New Yazarkasa.KasalarDto(data.Rows(0)("KASA").ToString)
            ' Each table colour is overwritten only when its column holds a non-blank value. A
            ' blank column keeps whatever colour Sabitler already had.
            If String.IsNullOrWhiteSpace(data.Rows(0)("MASA_RENK_BOS").ToString) = False Then
                Sabitler.MasaBos = Sabitler.ColorTranslatorFromHtml(data.Rows(0)("MASA_RENK_BOS").ToString)
            End If
            If String.IsNullOrWhiteSpace(data.Rows(0)("MASA_RENK0030").ToString) = False Then
                Sabitler.Masa030 = Sabitler.ColorTranslatorFromHtml(data.Rows(0)("MASA_RENK0030").ToString)
            End If
            If String.IsNullOrWhiteSpace(data.Rows(0)("MASA_RENK3060").ToString) = False Then
                Sabitler.Masa3060 = Sabitler.ColorTranslatorFromHtml(data.Rows(0)("MASA_RENK3060").ToString)
            End If
            If String.IsNullOrWhiteSpace(data.Rows(0)("MASA_RENK6090").ToString) = False Then
                Sabitler.Masa6090 = Sabitler.ColorTranslatorFromHtml(data.Rows(0)("MASA_RENK6090").ToString)
            End If
            If String.IsNullOrWhiteSpace(data.Rows(0)("MASA_RENK_90ARTI").ToString) = False Then
                Sabitler.Masa90Arti = Sabitler.ColorTranslatorFromHtml(data.Rows(0)("MASA_RENK_90ARTI").ToString)
            End If
            If String.IsNullOrWhiteSpace(data.Rows(0)("MASA_RENK_SON_ISLEM").ToString) = False Then
                Sabitler.MasaSonIslem = Sabitler.ColorTranslatorFromHtml(data.Rows(0)("MASA_RENK_SON_ISLEM").ToString)
            End If
            If String.IsNullOrWhiteSpace(data.Rows(0)("MASA_RENK_ADISYON_YAZILDI").ToString) = False Then
                Sabitler.MasaRenkAdisyonYazildi = Sabitler.ColorTranslatorFromHtml(data.Rows(0)("MASA_RENK_ADISYON_YAZILDI").ToString)
            End If
            If String.IsNullOrWhiteSpace(data.Rows(0)("MASA_RENK_MOUSE_DOWN").ToString.Trim()) = False Then
                Sabitler.MasaRenkMouseDown = Sabitler.ColorTranslatorFromHtml(data.Rows(0)("MASA_RENK_MOUSE_DOWN").ToString)
            End If
            If String.IsNullOrWhiteSpace(data.Rows(0)("MASA_RENK_REZERVASYON").ToString.Trim()) = False Then
                Sabitler.MasaRenkRezervasyon = Sabitler.ColorTranslatorFromHtml(data.Rows(0)("MASA_RENK_REZERVASYON").ToString)
            End If
            If String.IsNullOrWhiteSpace(data.Rows(0)("SECILI_URUN_RENK").ToString.Trim) = False Then
                Sabitler.SeciliUrunRenk = Sabitler.ColorTranslatorFromHtml(data.Rows(0)("SECILI_URUN_RENK").ToString)
            End If
            Sabitler.SifreKaristirma = Sabitler.CBool_(data.Rows(0)("SIFRE_KARISTIRMA"), False)
            ' A stored exchange-rate choice of 0 is treated as unset and becomes 2.
            If Sabitler.DovizKurSecimiId = 0 Then Sabitler.DovizKurSecimiId = 2
            Sabitler.IskontoTanimlariKullanilirmi = Sabitler.CBool_(data.Rows(0)("ISKONTO_TANIMLARI_KULLANILIR"), False)

            Sabitler.ZayiGorunurmu = Sabitler.CBool_(data.Rows(0)("POS_EKRANINDA_ZAYI"), False)
            ' KendiYazicisi is either the suffix "_KENDI_YAZICISI" or an empty string, depending
            ' on the flag.
            If Sabitler.CBool_(data.Rows(0)("BIRLIKTE_SATILANLARI_KENDI_YAZICISI"), False) Then
                Sabitler.KendiYazicisi = "_KENDI_YAZICISI"
            Else
                Sabitler.KendiYazicisi = String.Empty
            End If
            Sabitler.YuzTanima = Sabitler.CBool_(data.Rows(0)("YUZ_TANIMA"), False)
            Sabitler.PosSatislarindaVarsayilanFisTuru = Sabitler.CInt_(data.Rows(0)("POS_SATISLARINDA_VARSAYILAN_FIS_TURU"), 0)
        Else
            Using frm As New BilgilendirFrm
                frm.metinLabel.Text = "Error 1000(FIRMASABITLERI) Güncelleme yapınız".ToString()
                frm.ShowDialog()
            End Using
            End
        End If

        ' From here the settings come from genel.ini in the application's startup folder, not from
        ' the database.
        Sabitler.PuanKartId = 0
        Dim configIni As New IniFile.Ini(Application.StartupPath, "genel.ini")
        ' Copy counts use 1 as the ini default and 0 as the conversion fallback. A result of 0 is
        ' then raised to 1, so adisyon, paket, etiket, mutfak, fatura, irsaliye and gider pusulasi
        ' each print at least one copy.
        Sabitler.AdisyonKopyaSayisi = Sabitler.CInt_(configIni.GetInteger("ANA", "ADISYON_KOPYA_SAYISI", 1), 0)
        If Sabitler.AdisyonKopyaSayisi = 0 Then Sabitler.AdisyonKopyaSayisi = 1
        Sabitler.PaketKopyaSayisi = Sabitler.CInt_(configIni.GetInteger("ANA", "PAKET_KOPYA_SAYISI", 1), 0)
        If Sabitler.PaketKopyaSayisi = 0 Then Sabitler.PaketKopyaSayisi = 1
        Sabitler.EtiketKopyaSayisi = Sabitler.CInt_(configIni.GetInteger("ANA", "ETIKET_KOPYA_SAYISI", 1), 0)
        If Sabitler.EtiketKopyaSayisi = 0 Then Sabitler.EtiketKopyaSayisi = 1
        Sabitler.EszamalamaEtiketId = Sabitler.Clng_(configIni.GetInteger("ANA", "VARSAYILAN_ETKET_ID", 0), 0)
        Sabitler.RaporKopyaSayisi = Sabitler.CInt_(configIni.GetInteger("ANA", "RAPOR_KOPYA_SAYISI", 1), 0)
        Sabitler.MutfakKopyaSayisi = Sabitler.CInt_(configIni.GetInteger("ANA", "MUTFAK_KOPYA_SAYISI", 1), 0)
        If Sabitler.MutfakKopyaSayisi = 0 Then Sabitler.MutfakKopyaSayisi = 1
        Sabitler.MaliYaziciSor = Sabitler.CBool_(configIni.GetBoolean("ANA", "MALI_YAZICISOR", False), False)
        Sabitler.FaturaKopyaSayisi = Sabitler.CInt_(configIni.GetInteger("ANA", "FATURA_KOPYA_SAYISI", 1), 0)
        If Sabitler.FaturaKopyaSayisi = 0 Then Sabitler.FaturaKopyaSayisi = 1
        Sabitler.IrsaliyeKopyaSayisi = Sabitler.CInt_(configIni.GetInteger("ANA", "IRSALIYE_KOPYA_SAYISI", 1), 0)
        If Sabitler.IrsaliyeKopyaSayisi = 0 Then Sabitler.IrsaliyeKopyaSayisi = 1
        Sabitler.GiderPusulasiKopyaSayisi = Sabitler.CInt_(configIni.GetInteger("ANA", "GIDER_PUSULASI_KOPYA_SAYISI", 1), 0)
        If Sabitler.GiderPusulasiKopyaSayisi = 0 Then Sabitler.GiderPusulasiKopyaSayisi = 1
        ' A blank default (" ") is trimmed to an empty string, so a missing RM60 key yields "".
        ' The BIZERBA path falls back to C:\Market.
        Sabitler.DigiDosyaBaslangici = Trim(configIni.GetString("RM60", "KOD", " "))
        Sabitler.DigiDosyaYolu = Trim(configIni.GetString("RM60", "DOSYA_YOLU", " "))
        Sabitler.BizerbaDosyaYolu = Trim(configIni.GetString("BIZERBA", "DOSYA_YOLU", "C:\Market"))
        Sabitler.TeraziTuru = configIni.GetString("TERAZI", "TUR", "CAS").Trim
        Sabitler.TeraziyiEkransizKullan = Sabitler.CBool_(configIni.GetBoolean("ANA", "TEREZIYI_EKRANSIZ_KULLAN", False), False)
        ' Screenless scale use is allowed for every scale type except the four listed. Example:
        ' TUR=CAS gives True, and TUR=METTLER gives False.
        Sabitler.TeraziEkransizKullanilaBilirmi = Not Sabitler.TeraziTuru.In("DIGI-WIN", "METTLER", "TEMMIDI", "UZAY")

        Sabitler.TeraziStabil = Sabitler.CBool_(configIni.GetBoolean("TERAZI", "TERAZI_STABIL", False), False)
        Sabitler.QrMenuMesajlariniGoster = Sabitler.CBool_(configIni.GetBoolean("ANA", "QR_MENU_MESAJ", True), False)
        ' The second-screen font increment has a floor of 4. Smaller or non-numeric values end up
        ' as 4.
        Sabitler.IkinciEkranArtiFont = Sabitler.CInt_(configIni.GetString("ANA", "IKINCI_EKRAN_ARTI_FONT", "4"), 0)
        If Sabitler.IkinciEkranArtiFont < 4 Then
            Sabitler.IkinciEkranArtiFont = 4
        End If
        Sabitler.IptalFisiComaGonder = Sabitler.CBool_(configIni.GetString("ANA", "IPTAL_FISI_COMA_GONDER", "0"), False)
        Sabitler.AcilisEkrani = Sabitler.CInt_(configIni.GetString("ANA", "ACILIS_EKRANI", "0"), 0)

        ' The EPSON value is split on '+' and each part is trimmed. Each Contains below matches a
        ' whole part only. Example: "EVET + MALI_ADISYON" sets Dotmatrix and DotmatrixMaliAdisyon.
        ' DotmatrixAdisyon stays False because "ADISYON" is not the same element as
        ' "MALI_ADISYON".
        Dim tempEpsonArr As String() = Trim(configIni.GetString("ANA", "EPSON", "HAYIR")).Split("+"c)
        Dim tmpEpsonSt As New List(Of String)
        For Each itm As String In tempEpsonArr
            tmpEpsonSt.Add(itm.Trim)
        Next
        Sabitler.Dotmatrix = tmpEpsonSt.Contains("EVET")
        Sabitler.DotmatrixMaliAdisyon = tmpEpsonSt.Contains("MALI_ADISYON")
        Sabitler.DotmatrixFis = tmpEpsonSt.Contains("FIS")
        Sabitler.DotmatrixAdisyon = tmpEpsonSt.Contains("ADISYON")
        ' These permission flags come from string values in the ini file. A missing key gives "0",
        ' which the code treats as not allowed.
        Sabitler.Yetki.TelefonSiparisiAlir = Sabitler.CBool_(configIni.GetString("ANA", "TELEFON_SIPARISI_ALIR", "0"), False)
        Sabitler.Yetki.YemekSepetiSiparisiAlir = Sabitler.CBool_(configIni.GetString("ANA", "YEMEK_SEPETI_SIPARISI_ALIR", "0"), False)
        Sabitler.Yetki.GetirSiparisiAlir = Sabitler.CBool_(configIni.GetString("ANA", "GETIR_SIPARISI_ALIR", "0"), False)
        Sabitler.Yetki.TrendYolSiparisiAlir = Sabitler.CBool_(configIni.GetString("ANA", "TRENDYOL_SIPARISI_ALIR", "0"), False)
        Sabitler.Yetki.TSantral = Sabitler.CBool_(configIni.GetString("ANA", "TSANTRAL", "0"), False)
        Sabitler.Yetki.VeresiyeOnayMesajiYok = Sabitler.CBool_(configIni.GetString("ANA", "VERESIYE_ONAY", "0"), False)
        Sabitler.Yetki.YemekCekiOnayMesajiYok = Sabitler.CBool_(configIni.GetString("ANA", "YEMEK_CEKI_ONAY", "0"), False)
        Sabitler.Yetki.OncelikliCekmece = Sabitler.CBool_(configIni.GetString("ANA", "ONCELIKLI_CEKMECE", "0"), False)
        Sabitler.Yetki.NorsatiaSiparisiAlir = Sabitler.CBool_(configIni.GetString("ANA", "NORSATIA_PAKET_SIPARISI_ALIR", "0"), False)
        ' The following appSettings keys are optional. When a key is absent, the matching Sabitler
        ' field keeps its previous value.
        If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("PaketMesaj")) Then
            Sabitler.PaketMesaj = System.Configuration.ConfigurationManager.AppSettings("PaketMesaj").Trim
        End If
        If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("VeresiyeMesaj")) Then
            Sabitler.VeresiyeMesaj = System.Configuration.ConfigurationManager.AppSettings("VeresiyeMesaj").Trim
        End If
        If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("MASA_ADI_FONTUNU")) Then
            Sabitler.MasaAdiFonutuEkBuyukluk = Sabitler.Conv.CInt_(System.Configuration.ConfigurationManager.AppSettings("MASA_ADI_FONTUNU"), 0)
        End If
        ' A missing or zero font increment becomes 1.
        If Sabitler.MasaAdiFonutuEkBuyukluk = 0 Then Sabitler.MasaAdiFonutuEkBuyukluk = 1
        If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("EntLog")) Then
            Sabitler.EntLog = System.Configuration.ConfigurationManager.AppSettings("EntLog").Trim
        End If
        ' Norsatia integration needs three things: the ini permission, an "emexpaket" appSetting key,
        ' and an NORSATIA_PAKET code longer than 25 characters.
        If Sabitler.Yetki.NorsatiaSiparisiAlir AndAlso Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("emexpaket")) Then
            If Sabitler.NorsatiaPaketKod.Length > 25 Then
                Sabitler.NorsatiaPaketEntegrasyonuVarmi = True
            Else
                Sabitler.NorsatiaPaketEntegrasyonuVarmi = False
            End If
        Else
            Sabitler.NorsatiaPaketEntegrasyonuVarmi = False
        End If

        ' The mere presence of the burdanbi appSettings key turns the integration on. Its value is
        ' never checked.
        If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("burdanbi")) Then
            Sabitler.BurdanbiEntegrasyonuVarmi = True
        Else
            Sabitler.BurdanbiEntegrasyonuVarmi = False
        End If
        Sabitler.Yetki.TartimEkranindaEtiketBasdigindaEkraniKapatmaz = Sabitler.CBool_(configIni.GetString("ANA", "TERAZI_ETIKETI_BASTIGINDA_EKRANI_KAPATMA", "0"), False)
        ' This flag defaults to "1", so double-click blocking is on unless the ini file turns it
        ' off.
        Sabitler.Yetki.DoubleClickEngelle = Sabitler.CBool_(configIni.GetString("ANA", "DOUBLE_CLICK", "1"), False)
        Sabitler.Yetki.NorsatiaPaketiMerkezAlir = Sabitler.CBool_(configIni.GetString("ANA", "ZENLENIX_PAKET_MERKEZ_ALIR", "0"), False)
        ' The ini key states that the address is not required, so its value is negated. A missing
        ' key ("0") means name and address are required for new customers.
        Sabitler.Yetki.YeniCariAdAdresZorunlu = Not Sabitler.CBool_(configIni.GetString("ANA", "CARI_KAYITTA_ADRE_ZORUNLU_DEGIL", "0"), False)
        Sabitler.Yetki.GelenTelefonlariAgaYolla = Sabitler.CBool_(configIni.GetString("ANA", "GELEN_TELEFONLARI_AGA_YOLLA", "0"), False)
        ' The maximum scale weight defaults to 30 and is raised to 15 when the configured value is
        ' lower.
        Sabitler.Yetki.TartimTerazisiMaxAgirlik = Sabitler.CInt_(configIni.GetInteger("ANA", "TERAZI_MAX_AGIRLIK", 30), 0)
        If Sabitler.Yetki.TartimTerazisiMaxAgirlik < 15 Then
            Sabitler.Yetki.TartimTerazisiMaxAgirlik = 15
        End If

        ' Only a numeric value is used. Anything else, such as an empty string, falls back to 40
        ' characters.
        Dim _karekter As String = Trim(configIni.GetString("ANA", "POS_GOSTERGE_KAC_KAREKTER", "40"))
        If IsNumeric(_karekter) Then
            Sabitler.PosGostergeKacKarekter = Sabitler.CInt_(_karekter, 0)
        Else
            Sabitler.PosGostergeKacKarekter = 40
        End If
        Sabitler.PosTeraziPortu = Trim(configIni.GetString("TERAZI", "COM", "COM7"))
        Sabitler.CekmecePortu = configIni.GetString("CEKMECE", "COM", "BOS")
        Sabitler.IkinciEkranNo = Sabitler.CInt_(data.Rows(0)("IKINCI_EKRAN_NO"), 0)
        Sabitler.IkinciEkrandaUrunlerPaneli = Sabitler.CBool_(data.Rows(0)("IKINCI_EKRANDA_URUNER"), False)
        Dim _ekranNo As Integer = Sabitler.CInt_(configIni.GetString("IKINCI_EKRAN", "NO", "0"), 0)
        If _ekranNo > 0 Then
            Sabitler.IkinciEkranNo = _ekranNo
        End If
        ' Sets the date-time editor to the "g" pattern (short date plus short time) and uses the
        ' mask as the display format.
        Sabitler.TarihSaat.EditMask = "g"
        CType(Sabitler.TarihSaat, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTime
        CType(Sabitler.TarihSaat, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).Mask.UseMaskAsDisplayFormat = True
        Sabitler.PosYaziciAdlari = DataDapper.GetList(Of AdAciklamaDto)("SELECT AD,ACIKLAMA FROM POS_YAZICI_ADLAR")

        data = Sabitler.DblLocal.GetDataTable("EXEC YAZARKASA_SABITLARI @ID=" & Sabitler.PcId).Value
        ' A missing table, no row, or a NULL brand column all give Markalar.None.
        If IsNothing(data) = False AndAlso data.Rows.Count > 0 AndAlso IsDBNull(data.Rows(0)("YAZARKASA_MARKASI")) = False Then
            YazarKasaUtil.Marka = Sabitler.CInt_(data.Rows(0)("YAZARKASA_MARKASI"), 0)
        Else
            YazarKasaUtil.Marka = YazarKasaUtil.Markalar.None
        End If
        ' From this line on, YazarKasaUtil.Marka holds the brand read from the
        ' YAZARKASA_SABITLARI row. Every brand check below (IsKasa, NoKasa, Vera, Mx,
        ' Sybeno, IsGeneric) sees that value.
        ' A device whose brand counts as a cash register forces 2 row decimals and 2 total
        ' decimals and turns off banker's rounding. This overrides the database values read
        ' earlier.
        If YazarKasaUtil.Marka.IsKasa Then
            Sabitler.BankaciYuvarlamasi = False
            Sabitler.Yuvarlamasayisi = 2
            Sabitler.YuvarlamasayisiAlt = 2
        End If
        Sabitler.SayiFormatiSatir = "{0:n" & Sabitler.Yuvarlamasayisi.ToString & "}"
        Sabitler.SayiFormatiToplam = "{0:n" & Sabitler.YuvarlamasayisiAlt.ToString & "}"
        Sabitler.Sayi.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Sabitler.Sayi.Mask.EditMask = Sabitler.SayiFormatiSatir.Replace("{0:", "").Replace("}", "")
        Sabitler.Sayi.Mask.UseMaskAsDisplayFormat = True
        Sabitler.Sayi.AllowMouseWheel = False

        ' The fixed amounts saved as strings earlier are re-parsed and passed through
        ' Sabitler.Yuvarla now that the digit counts are final. Sabitler.Yuvarla is defined
        ' elsewhere.
        Dim inttutar1 As Decimal = Sabitler.Yuvarla(Sabitler.CDec_(Sabitler.PosSabitTutar1, 0))
        Sabitler.PosSabitTutar1 = inttutar1.ToString()
        Dim inttutar2 As Decimal = Sabitler.Yuvarla(Sabitler.CDec_(Sabitler.PosSabitTutar2, 0))
        Sabitler.PosSabitTutar2 = inttutar2.ToString()
        ' Register fields are filled only when this PC has a row. Otherwise they keep their
        ' previous values.
        If Not IsNothing(data) AndAlso data.Rows.Count > 0 Then
            YazarKasaUtil.Serino = data.Rows(0)("YAZARKASA_SERINO").ToString
            YazarKasaUtil.CihazModel = data.Rows(0)("CIHAZ_MODEL").ToString
            YazarKasaUtil.IsyeriNo = Sabitler.CInt_(data.Rows(0)("ISYERI_NO"), 0)
            YazarKasaUtil.TerminalNo = Sabitler.CInt_(data.Rows(0)("TERMINAL_NO"), 0)
            YazarKasaUtil.DevamliDepartmanSat = Sabitler.CBool_(data.Rows(0)("DEVAMLI_DEPARTMAN_SAT"), False)
            YazarKasaUtil.Versiyon = Sabitler.CInt_(data.Rows(0)("VERSIYON"), 0)
            YazarKasaUtil.Port = Sabitler.CInt_(data.Rows(0)("PORT"), 0)
            YazarKasaUtil.KasiyerId = Sabitler.CInt_(data.Rows(0)("KASIYER_ID"), 0)
            YazarKasaUtil.KasiyerAd = data.Rows(0)("KASIYER_AD").ToString
            YazarKasaUtil.KasiyerSifre = data.Rows(0)("KASIYER_SIFRE").ToString
            YazarKasaUtil.SuperSifre = data.Rows(0)("KASIYER_SUPER_SIFRE").ToString
            YazarKasaUtil.TekSatir = Sabitler.CBool_(data.Rows(0)("TEK_SATIR"), False)
            YazarKasaUtil.Ip = data.Rows(0)("IP").ToString
            ' Holds the stored IP before any MAC-based lookup, so the value read from PC_AD is
            ' still available if Ip is replaced below.
            YazarKasaUtil.MacKontolOncesiIp = YazarKasaUtil.Ip
            YazarKasaUtil.Mac = data.Rows(0)("MAC").ToString
            YazarKasaUtil.YukluYemekCekleri = Sabitler.StringToList(Of Int64)(data.Rows(0)("YUKLU_YEMEK_CEKLERI").ToString)
            If YazarKasaUtil.Marka = YazarKasaUtil.Markalar.Vera Then
                ' The MAC lookup runs only for the Vera brand. The MAC must be longer than one
                ' character after trimming and contain '-' or ':', and Sabitler.PingSet must
                ' return False for the stored IP. Colons are turned into dashes before the lookup.
                If YazarKasaUtil.Mac.Trim.Length > 1 AndAlso (InStr(YazarKasaUtil.Mac, "-") > 0 Or InStr(YazarKasaUtil.Mac, ":") > 0) AndAlso Sabitler.PingSet(YazarKasaUtil.Ip) = False Then
                    Dim gw As New MacToIp
                    Dim macIp As String = gw.FindIpFromMacAddress(YazarKasaUtil.Mac.Replace(":", "-"))
                    If String.IsNullOrWhiteSpace(macIp) = False Then
                        YazarKasaUtil.Ip = macIp
                        ' A found IP replaces the in-memory value and is written back to PC_AD for
                        ' this PC, with single quotes doubled inside the SQL literal.
                        Sabitler.DblLocal.SaveRow("UPDATE PC_AD SET IP ='" & YazarKasaUtil.Ip.Replace("'", "''") & "' WHERE ID=" & Sabitler.PcId, True)
                    End If
                End If
            End If
            YazarKasaUtil.VendorSerial = data.Rows(0)("VENDOR_SERIAL").ToString
            YazarKasaUtil.VendorName = data.Rows(0)("VENDOR_NAME").ToString
            YazarKasaUtil.VendorModel = data.Rows(0)("VENDOR_MODEL").ToString
            YazarKasaUtil.BankaUygulamasiYuklu = Sabitler.CBool_(data.Rows(0)("BANKA_VARMI"), False)
            YazarKasaUtil.BarkodYazdir = Sabitler.CBool_(data.Rows(0)("KASADAN_BARKOD_YAZDIR"), False)
            YazarKasaUtil.YemekCekiUygulamasiYuklu = Sabitler.CBool_(data.Rows(0)("YEMEK_CEKI"), False)
        End If

        Dim sql As String = String.Empty
        ' Each brand reads its bank list from its own procedure: Vera uses POS_BANKA_ID_1, Mx uses
        ' POS_BANKA_ID_5, Sybeno uses POS_BANKA_ID_6, and generic brands use
        ' POS_BANKA_ID_GENERIC.
        If Not YazarKasaUtil.Marka.NoKasa Then
            If YazarKasaUtil.Marka = YazarKasaUtil.Markalar.Vera Then
                sql = "EXEC POS_BANKA_ID_1 @PC_ID =" & Sabitler.PcId
            ElseIf YazarKasaUtil.Marka = YazarKasaUtil.Markalar.Mx Then
                sql = "EXEC POS_BANKA_ID_5 @PC_ID =" & Sabitler.PcId
            ElseIf YazarKasaUtil.Marka = YazarKasaUtil.Markalar.Sybeno Then
                sql = "EXEC POS_BANKA_ID_6 @PC_ID =" & Sabitler.PcId
            ElseIf YazarKasaUtil.Marka.IsGeneric Then
                sql = "EXEC POS_BANKA_ID_GENERIC @PC_ID =" & Sabitler.PcId
            End If
            YazarKasaUtil.BankaAqdenBankaBilgisiListesi = (DataDapper.GetList(Of AdId)(sql))
        End If
        ' Loads all currency names. The IDs can be matched against DovizAdId read earlier.
        Sabitler.DovizAldariData = Sabitler.DblLocal.GetDataTable("SELECT ID,AD FROM DOVIZ_AD").Value
        _anaMakinaIsePcKoduZamanYaz()
        ' MarsVar can only stay True in restaurant mode, whatever the database flag said.
        If Sabitler.IsRestorant = False Then Sabitler.MarsVar = False

        ' Maps each ILILCE row to child rows whose USTID points to it and whose name starts with
        ' the parent's name, with ID > 0. Example: a parent named "A" with a child "A Merkez"
        ' gives the pair (A's ID, child's ID).
        Sabitler.DblLocal.SetHastable("SELECT I1.ID AS ILID,I2.ID AS MERKEZID FROM ILILCE AS I1 INNER JOIN ILILCE AS I2 ON I1.ID =I2.USTID AND I2.AD LIKE  I1.AD + '%' AND I2.ID>0", Sabitler.IlilceUstidkontrol)
        Sabitler.NakitKasalar = Sabitler.DblLocal.FillList(Of Int64)("SELECT ID FROM KASA_AD")
        Sabitler.FixFiyatlar = Sabitler.DblLocal.FillList(Of Int64)("SELECT ID FROM STOK_FIYAT_AD WHERE POS_SATISTA_FIYAT_DEGISMEZ = 1")
        Sabitler.StokEkNotuVarmi = Sabitler.DblLocal.HasResult("SELECT TOP 1 ID FROM   STOK_NOTLARI").Value
        Sabitler.StokEkNotuOlanStoklar = Sabitler.DblLocal.FillList(Of Int64)("SELECT DISTINCT STOK FROM  STOK_KART_NOTLARI")
        Sabitler.StokEkNotuOlanGruplar = Sabitler.DblLocal.FillList(Of Int64)("SELECT DISTINCT STOK.ID FROM STOK_GRUP_NOTLARI INNER JOIN STOK ON STOK_GRUP_NOTLARI.STOK_GRUP = STOK.STOK_GRUP")
        Sabitler.StokBirlikteSatilaniOlanStoklar = Sabitler.DblLocal.FillList(Of Int64)("SELECT DISTINCT STOK FROM  STOK_BIRLIKTE_SATILANLAR WHERE SECILECEKMI = 1")
        Sabitler.NotlarinGosterilmeyecegiBarkodlar = Sabitler.DblLocal.FillList(Of String)("SELECT BARKOD FROM STOK_BARKOD WHERE ISNULL(NOTLAR_GOSTERILMEZ,0) =1")
        ' Records the names of all printers installed on this machine, as reported by
        ' System.Drawing.Printing.
        For Each obj As Object In Printing.PrinterSettings.InstalledPrinters
            Sabitler.TanimliYazicilar.Add(obj.ToString)
        Next
        ' Disposes the YAZARKASA_SABITLARI table that data now refers to.
        If Not IsNothing(data) Then data.Dispose()

        ' Only the exact value "EVET" enables it. The user name and password are copied only when
        ' the user name key exists. A missing password key then leaves TekkartSifre as Nothing.
        If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("tekkart")) Then
            If System.Configuration.ConfigurationManager.AppSettings("tekkart") = "EVET" Then
                Sabitler.IsTekkart = True
                If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("tekkartKullanciAdi")) Then
                    Sabitler.TekkartKullaniciAd = System.Configuration.ConfigurationManager.AppSettings("tekkartKullanciAdi")
                    Sabitler.TekkartSifre = System.Configuration.ConfigurationManager.AppSettings("tekkartSifre")
                End If
            End If
        End If

        ' The coupon flag is set only when printer "1" or "101" is defined. It then follows
        ' whether rapor\kupon.frx exists under the startup folder. Otherwise Kullanilir keeps its
        ' previous value.
        If Sabitler.HasYazici("1") OrElse Sabitler.HasYazici("101") Then
            If File.Exists(Application.StartupPath & "\rapor\kupon.frx") Then
                Sabitler.KuponKullanilaBilirmi.Kullanilir = True
            Else
                Sabitler.KuponKullanilaBilirmi.Kullanilir = False
            End If
        End If
        If Sabitler.IsRestorant = True Then
            ' Chair colours are keyed by numbers 2 through 9. Any other number has no entry, and
            ' the dictionary is only created in restaurant mode.
            Sabitler.SandalyeRenkleri = New Dictionary(Of Integer, Color) From {{2, Color.Blue}, {3, Color.Red}, {4, Color.Green}, {5, Color.Black}, {6, Color.DarkGoldenrod}, {7, Color.MidnightBlue}, {8, Color.DarkMagenta}, {9, Color.DarkRed}}
        End If
        ' Each query fills the named Sabitler list with the matching IDs. ISNULL(...,1) in the
        ' first query means a NULL GARSONIYE column counts as applied.
        Sabitler.DblLocal.SetLongToList("SELECT ID FROM POS_MASA WHERE USTID =0 AND ISNULL (GARSONIYE,1)=1", Sabitler.GarsoniyeUygulananBolumler)
        Sabitler.DblLocal.SetLongToList("SELECT ID FROM POS_MASA WHERE ISNULL(MASA_ADI_SORULUR,0)=1", Sabitler.MasaAdiSorulacakBolumler)
        Sabitler.DblLocal.SetLongToList("SELECT ID FROM STOK WHERE ISNULL(IKRAM_EDILEMEZ,0) = 1", Sabitler.IkramEdilemezUrunler)
        Sabitler.DblLocal.SetLongToList("SELECT ID FROM STOK WHERE ISNULL(INDIRIM_VERMEZ,0) = 1", Sabitler.IndirimYapilamazUrunler)
        Sabitler.DblLocal.SetLongToList("SELECT ID FROM STOK_FIYAT_AD WHERE ISNULL(POS_SATISTA_INDIRIM_ALMAZ,0) = 1", Sabitler.IndirimYapilamazFiyatlar)
        ' MobilMf is True when POS_MOBIL_MF has at least one row.
        Sabitler.MobilMf = Sabitler.DblLocal.HasResult("SELECT ID FROM POS_MOBIL_MF").Value
        Sabitler.MutfakYazicilariListesi = DataDapper.GetList(Of MutfakYazici)("SELECT * FROM POS_YAZICI_ADLAR WHERE ISNULL(ACIKLAMA,'') <> '' ORDER BY ACIKLAMA")

        TakipliUrunler.GetInstance()
        If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("MASALAR")) Then
            Sabitler.TempMaslar = System.Configuration.ConfigurationManager.AppSettings("MASALAR").ToString.ToString()
        End If
        If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("ACIK_MASALAR")) Then
            Sabitler.TempAcikMasalar = System.Configuration.ConfigurationManager.AppSettings("ACIK_MASALAR").ToString.Trim
        End If
        If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("PAKET_SERVIS")) Then
            Sabitler.TempPaketServis = System.Configuration.ConfigurationManager.AppSettings("PAKET_SERVIS").ToString.Trim
        End If
        If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("PARK")) Then
            Sabitler.TempPark = System.Configuration.ConfigurationManager.AppSettings("PARK").ToString.Trim
        End If
        If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("NAKIT")) Then
            Sabitler.TempNakit = System.Configuration.ConfigurationManager.AppSettings("NAKIT").ToString.Trim
        End If
        If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("kartOkuyucuPortu")) Then
            Sabitler.kartOkuyucuPortu = System.Configuration.ConfigurationManager.AppSettings("kartOkuyucuPortu").ToString.Trim
        End If
        If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("SureliTakip")) Then
            Sabitler.SureliTakip = Sabitler.Conv.CBool_(System.Configuration.ConfigurationManager.AppSettings("SureliTakip").Trim, False)
        End If
        ' The card reader is considered present only if three conditions hold: a port is
        ' configured, ErgosisReader.dll exists relative to the current working directory, and
        ' Sabitler.Portlar contains the port in upper case.
        If Sabitler.kartOkuyucuPortu.ExNotEmpty AndAlso File.Exists("ErgosisReader.dll") Then
            Sabitler.kartOkuyucuVarmi = Sabitler.Portlar.Contains(Sabitler.kartOkuyucuPortu.ToUpper)
        End If
        ' Selects the mobile POS manager from the appSettings logins.
        MobilPosInfo()
        If Sabitler.Ysl = False Then
            Sabitler.Yetki.YemekSepetiSiparisiAlir = False
            Sabitler.YemekSepetiEntegrasyonuVarmi = False
        End If
        Sabitler.MaximumSatisAdetKotrolu = MaximumSatis.GetInstance
        Sabitler.TatilGunleriniIsle()

        ' The largest product font follows the screen width. Example: ScreenW=1600 fails the 2048
        ' and 1920 tests and passes 1360, so the font is 14. A width below 1360 gives 13.
        If Sabitler.ScreenW >= 2048 Then
            Sabitler.UrunYaziEnbuyukFont = 16
        ElseIf Sabitler.ScreenW >= 1920 Then
            Sabitler.UrunYaziEnbuyukFont = 15
        ElseIf Sabitler.ScreenW >= 1360 Then
            Sabitler.UrunYaziEnbuyukFont = 14
        Else
            Sabitler.UrunYaziEnbuyukFont = 13
        End If
    End Sub

    ''' <summary>
    ''' Sybeno mobile is tried first. Pelnovan Cloud is tried only when no Sybeno login is
    ''' configured. If neither is configured, ManageMobilPos is left unchanged.
    ''' </summary>
    Private Sub MobilPosInfo()
        ' The result is stored even when it is Nothing, so LoginSybenoMobilInfo is reset on every
        ' call.
        Sabitler.LoginSybenoMobilInfo = GetLoginSybenoMobil()
        If Not IsNothing(Sabitler.LoginSybenoMobilInfo) Then
            Sabitler.ManageMobilPos = ManageSybenoMobil.GetInstance
        Else
            Sabitler.PelnovanAuth = GetAuthPelnovanCloud()
            If Not IsNothing(Sabitler.PelnovanAuth) Then
                Sabitler.ManageMobilPos = ManagePelnovanCloud.GetInstance
            End If
        End If
    End Sub

    ''' <summary>
    ''' A missing appSettings key makes ToString throw, and invalid JSON makes deserialisation
    ''' throw. Both cases return Nothing through the Catch, as does an empty value.
    ''' </summary>
    Private Function GetLoginSybenoMobil() As SybenoMobil.LoginSybenoMobil
        Try
            Dim login As String = System.Configuration.ConfigurationManager.AppSettings("loginSybenoMobil").ToString()
            If login.ExNotEmpty Then
                Return Newtonsoft.Json.JsonConvert.DeserializeObject(Of SybenoMobil.LoginSybenoMobil)(login)
            End If
        Catch ex As Exception
            Return Nothing
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Follows the same rules as GetLoginSybenoMobil but reads the PelnovanCloud key. A missing
    ''' key, an empty value or unparsable JSON all give Nothing.
    ''' </summary>
    Private Function GetAuthPelnovanCloud() As PelnovanCloud.PelnovanAuth
        Try
            Dim login As String = System.Configuration.ConfigurationManager.AppSettings("PelnovanCloud").ToString()
            If login.ExNotEmpty Then
                Return Newtonsoft.Json.JsonConvert.DeserializeObject(Of PelnovanCloud.PelnovanAuth)(login)
            End If
        Catch ex As Exception
            Return Nothing
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Shared and callable on its own. It reloads the product list from STOK_ISTIHBARAT only while
    ''' PosStokIstihbaratiDegisebilirmi is True, and otherwise leaves the existing list in place.
    ''' </summary>
    Public Shared Sub IstihbaratliUrunleriAl()
        If Sabitler.PosStokIstihbaratiDegisebilirmi Then
            Sabitler.IstihbaratiOlanUrunler = DataDapper.GetList(Of IdAdDto)("EXEC STOK_ISTIHBARAT")
        End If
    End Sub

    ''' <summary>
    ''' Runs only on the server machine, and only when PcKod differs from the ZAMAN read at startup.
    ''' The UPDATE has no WHERE clause, so every FIRMASABITLERI row gets ISLEM_SIRA_NO=1 and the new
    ''' ZAMAN. The in-memory Zaman and Kackullanici are not changed.
    ''' </summary>
    Private Sub _anaMakinaIsePcKoduZamanYaz()
        If Sabitler.IsServer() AndAlso Sabitler.PcKod <> Sabitler.Zaman Then
            Sabitler.DblLocal.SaveRow("UPDATE FIRMASABITLERI SET ISLEM_SIRA_NO=1, ZAMAN='" + Sabitler.PcKod.Replace("'", "''") + "'", True)
        End If
    End Sub

    ''' <summary>
    ''' Looks up the unknown-product barcode with the current search name and default price ID, with
    ''' Sureden turned off. The query runs on the "LOCAL" connection with a 600 timeout value. If no
    ''' product comes back, the barcode is cleared so later code sees no such product.
    ''' </summary>
    Private Sub TanimsizBarkodUrununuDogrula()
        If Sabitler.TanimsizUrunBarkodu.ExNotEmpty Then
            Dim st As New StokAramaParametter(Sabitler.PosStokArama, Sabitler.TanimsizUrunBarkodu)
            st.Sureden = False
            st.FiyatId = Sabitler.VarsayilanFiyatId
            Dim _tanimsizUrun = DataDapper.GetValue(Of StokArama)(st.ToString, True, 600, "LOCAL")
            If IsNothing(_tanimsizUrun) Then Sabitler.TanimsizUrunBarkodu = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Shows the message modally and then ends the whole process with End. Callers never continue
    ''' after this call returns.
    ''' </summary>
    Private Sub BilgilendirProgramiKapat(messsage As String)
        Using frm As New BilgilendirFrm
            frm.metinLabel.Text = messsage
            frm.ShowDialog()
        End Using
        End
    End Sub

    ''' <summary>
    ''' Appends the extra gift-voucher tiers after the one taken from FIRMASABITLERI. The result
    ''' table is disposed by Using. Nothing is added when NotNothing is False.
    ''' </summary>
    Private Shared Sub HediyeCekiEklimitler()
        Using data As Utility.ResultDataTable = Sabitler.DblLocal.GetDataTable("SELECT URETIM_LIMITI,URETILECEK_TUTAR FROM HEDIYE_CEKI_URETIM_LIMITLERI")
            If data.NotNothing Then
                For i As Integer = 0 To data.Value.Rows.Count - 1 Step 1
                    Sabitler.HediyeCekiLimitleri.Add(New HediyeCekibilgi With {.UretimLimiti = Sabitler.CDec_(data.Value.Rows(i)("URETIM_LIMITI"), 0.0), .UretilecekTutar = Sabitler.CDec_(data.Value.Rows(i)("URETILECEK_TUTAR"), 0.0)})
                Next
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Splits the TERAZITARTIMBAYRAGI column on commas and keeps only entries that are exactly two
    ''' characters after trimming. Example: "21, 22,3,ABC" gives ["21","22"], and an empty column
    ''' gives an empty list.
    ''' </summary>
    Private Shared Function TeraziTartimBayraklariniAta(rs As DataRow) As List(Of String)
        Dim lst As New List(Of String)
        Dim arrBayrak() As String = Split(rs("TERAZITARTIMBAYRAGI").ToString.Trim, ",")
        For Each bayrak As String In arrBayrak
            If bayrak.Trim.Length = 2 Then
                lst.Add(bayrak.Trim)
            End If
        Next
        Return lst
    End Function
End Class
