Imports System.Drawing.Printing
Imports Extensions
Imports IniFile
Imports Newtonsoft.Json
Imports InposMobil
Imports CashRegister
Imports Yazarkasa

Public Class SabitleriDatadanOku
    ''' <summary>
    ''' Query run before anything else is loaded. It returns a row for any trigger whose definition
    ''' mentions the FIRMASABITLERI table, except the one archiving trigger named in the NOT IN
    ''' list. It also returns a row for any module whose definition is null or empty. A single
    ''' returned row is enough to stop startup.
    ''' </summary>
    Dim _controlSql As String = "SELECT T.object_id ,t.name,m.definition FROM sys.triggers t inner join sys.all_sql_modules m on t.object_id=m.object_id where (m.definition like '%FIRMASABITLERI%' AND t.name NOT IN ('STOK_STOK_BIRIM_FIYAT_ARSIVLE')) OR ISNULL(m.definition,'') =''"
    ''' <summary>
    ''' Registers two connections with Utility.Start: the local database as the backup config, and
    ''' the server database together with the current user name. Any exception is swallowed, so a
    ''' failure here never stops startup.
    ''' </summary>
    Private Sub SetUtility()
        Try
            Utility.Start.SetYedekConfig(Sabitler.DblLocal.LocalConnectionStringBuilder.ConnectionString)
            Utility.Start.SetConfig(Sabitler.DblServer.ServerConnectionStringBuilder.ConnectionString, Sabitler.KullaniciAd, "P")
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Only the exact app setting value "HAYIR", after trimming, turns collection off. A missing
    ''' key or any other value leaves SabitlerConst.TahsilatYapabilirApp untouched, because this
    ''' method never sets it to True.
    ''' </summary>
    Private Sub TahsilatKotrol()
        If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("TAHSILAT")) Then
            If System.Configuration.ConfigurationManager.AppSettings("TAHSILAT").ToString().Trim().Equals("HAYIR") Then
                SabitlerConst.TahsilatYapabilirApp = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same rule as the collection check. Only a trimmed "HAYIR" under the INDIRIM key clears
    ''' SabitlerConst.IndirimYapabilirApp, and nothing here sets it back to True.
    ''' </summary>
    Private Sub IndirimKotrol()
        If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("INDIRIM")) Then
            If System.Configuration.ConfigurationManager.AppSettings("INDIRIM").ToString().Trim().Equals("HAYIR") Then
                SabitlerConst.IndirimYapabilirApp = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Loads the shared Sabitler values in a fixed order: app setting switches, the trigger check,
    ''' the settings table row, genel.ini, the per-PC fiscal register row, lookup lists and finally
    ''' the app config keys. Several steps read values that an earlier step set, so statements
    ''' should not be reordered without checking what each one reads.
    ''' </summary>
    Sub SabitleriDatadanAl()
        TahsilatKotrol()
        IndirimKotrol()

        Dim dtFirmaSabitleri As DataTable

        ' HasResult is true when _controlSql returns any row. In that case the licence message is
        ' shown and the programs are closed, and nothing below in this branch runs.
        If Sabitler.DblLocal.HasResult(_controlSql).Value Then
            ' The waiting indicator is closed first so that the modal message box is not left
            ' behind it.
            WaitingMessage.BekleyiciMessageClose()
            MsgBox("T", , Sabitler.Dil.Cevir("LISANS_IHLALI", True))
            Sabitler.ProgramlariKapat()
        Else
            ' Utility is configured only after the trigger check has passed.
            SetUtility()
            ' Only the first row of this table is read anywhere below. An empty or missing result
            ' sends control to the error dialog further down, which ends the process.
            dtFirmaSabitleri = Sabitler.DblLocal.GetDataTable(New PosFirmaSabitleri().pn).Value
            If Not IsNothing(dtFirmaSabitleri) AndAlso dtFirmaSabitleri.Rows.Count > 0 Then
                ' Column values are read with ToString, so a DBNull column gives an empty string
                ' rather than an exception.
                Sabitler.FrncsId = dtFirmaSabitleri.Rows(0)("FRANCHISE_ID").ToString()
                Sabitler.Zaman = dtFirmaSabitleri.Rows(0)("ZAMAN").ToString()

                Sabitler.VarsayilanCari = CLng_(dtFirmaSabitleri.Rows(0)("VARSAYILANCARI"), 0)
                ' A default account of zero, or an ID with no matching CARI row, ends the process
                ' through BilgilendirProgramiKapat. Later code can therefore rely on
                ' VarsayilanCari pointing at an existing account.
                If Sabitler.VarsayilanCari = 0 OrElse Not Sabitler.DblLocal.HasResult("SELECT ID FROM CARI WHERE ID=" & Sabitler.VarsayilanCari).Value Then
                    BilgilendirProgramiKapat("VARSAYILAN_CARIYI_SECINIZ")
                End If

                ' Reads one address ID for the default account; the query picks no particular row
                ' when the account has several addresses.
                Sabitler.VarsayilanCariAdres = Sabitler.DblLocal.GetLong("SELECT ID FROM CARI_ADRES WHERE CARI=" & Sabitler.VarsayilanCari)
                ' ISNULL(...,1) makes a null column count as true. An account with no explicit
                ' promotion setting therefore takes part in both kinds of promotion.
                Sabitler.VarsayilanCariToplamaUrunPromasyonundanYararlani = Sabitler.DblLocal.GetBoolean("SELECT ISNULL(TOPLAM_PROMASYONLARINDAN_YARALANIR,1) AS XX FROM CARI WHERE ID=" & Sabitler.VarsayilanCari)
                Sabitler.VarsayilanCariUruneUrunPromasyonundanYararlanir = Sabitler.DblLocal.GetBoolean("SELECT ISNULL(URUN_PROMASYONUNDAN_YARALANIR,1) AS XX FROM CARI WHERE ID=" & Sabitler.VarsayilanCari)

                Sabitler.R = CBool_(dtFirmaSabitleri.Rows(0)("R"), False)
                Sabitler.P = CBool_(dtFirmaSabitleri.Rows(0)("P"), False)
                Sabitler.Re = CBool_(dtFirmaSabitleri.Rows(0)("RE"), False)
                Sabitler.Rt = CBool_(dtFirmaSabitleri.Rows(0)("RT"), False)
                Sabitler.Ts = CBool_(dtFirmaSabitleri.Rows(0)("KM"), False)
                Sabitler.Ci = CBool_(dtFirmaSabitleri.Rows(0)("CI"), False)
                Sabitler.Ysl = CBool_(dtFirmaSabitleri.Rows(0)("YEMEK_SEPETI"), False)
                Sabitler.Trnd = CBool_(dtFirmaSabitleri.Rows(0)("XTRENDYOL"), False)
                Sabitler.Mgrs = CBool_(dtFirmaSabitleri.Rows(0)("MIGROS"), False)
                Sabitler.Mgrs = CBool_(dtFirmaSabitleri.Rows(0)("MIGROS"), False)

                Sabitler.Seti = CInt_(dtFirmaSabitleri.Rows(0)("S"), 0)

                Sabitler.PostaOtoUretim = CBool_(dtFirmaSabitleri.Rows(0)("POSTA_OTO_URETIM"), False)
                Sabitler.EAdisyon = CBool_(dtFirmaSabitleri.Rows(0)("E_ADISYON"), False)
                ' Truth table as coded. R off with P on leaves IsRestorant false and also forces
                ' ConRestorant false. R off with P off, or R on, copies ConRestorant into
                ' IsRestorant.
                If Not Sabitler.R Then
                    Sabitler.IsRestorant = False
                    If Sabitler.P Then
                        Sabitler.ConRestorant = False
                    Else
                        Sabitler.IsRestorant = Sabitler.ConRestorant
                    End If
                Else
                    Sabitler.IsRestorant = Sabitler.ConRestorant
                End If

                Sabitler.CariIskontosuIcinFisAltLimiti = CDec_(dtFirmaSabitleri.Rows(0)("CARI_ISKONTOSU_ICIN_FIS_ALT_LIMITI"), 0.0)
                ' These rounding digits can be overridden to 2 further down when a fiscal register
                ' brand is configured. The number formats are only built after that override.
                Sabitler.Yuvarlamasayisi = CInt_(dtFirmaSabitleri.Rows(0)("POS_YUVARLAM_HANESI"), 0)
                Sabitler.YuvarlamasayisiAlt = CInt_(dtFirmaSabitleri.Rows(0)("POS_ALT_YUVARLAM_HANESI"), 0)
                Sabitler.YuvarlamaSayisiDoviz = CInt_(dtFirmaSabitleri.Rows(0)("DOVIZ_YUVARLAMA_HANESI"), 0)
                Sabitler.BankaciYuvarlamasi = CBool_(dtFirmaSabitleri.Rows(0)("BANKACI_YUVARLAMASI"), False)
                Sabitler.FirmaAdi = dtFirmaSabitleri.Rows(0)("AD").ToString()
                ' Name chain: TABELE_ADI is used (trimmed) whenever it is non-blank, otherwise AD
                ' is used. If both are blank, the fixed fallback name below is used.
                If Not String.IsNullOrWhiteSpace(dtFirmaSabitleri.Rows(0)("TABELE_ADI").ToString()) Then
                    Sabitler.FirmaAdi = dtFirmaSabitleri.Rows(0)("TABELE_ADI").ToString().Trim()
                End If
                If String.IsNullOrWhiteSpace(Sabitler.FirmaAdi) Then
                    Sabitler.FirmaAdi = "Erp12"
                End If

                Sabitler.DevirMasrafKarti = Clng_(dtFirmaSabitleri.Rows(0)("DEVIR_MASRAF_KARTI"), 0)
                Sabitler.GarsoniyeBarkodu = dtFirmaSabitleri.Rows(0)("POS_GARSONIYE_URUNU").ToString().Trim()
                Sabitler.GarsoniyeUygulamaAltSiniri = CDec_(dtFirmaSabitleri.Rows(0)("GARSONIYE_ALT_SINIRI"), 0.0)
                Sabitler.GarsoniyeKisiSayisiBarkodu = dtFirmaSabitleri.Rows(0)("KISI_SAYISINA_BAGLI_URUN").ToString().Trim()
                Sabitler.GarsoniyeUrundeHapyHoursVarsaUygulanmaz = CBool_(dtFirmaSabitleri.Rows(0)("HAPY_HOURS_URNUNE_GARSONIYE_UYGULANMAZ"), False)
                Sabitler.HediyeCekiBarkodu = dtFirmaSabitleri.Rows(0)("HEDIYE_CEKI_BARKODU").ToString()
                Sabitler.GarsoniyeFiyati = CDec_(dtFirmaSabitleri.Rows(0)("POS_GARSONIYE_FIYATI"), 0.0)
                Sabitler.GarsoniyeKisiSayisindan = CBool_(dtFirmaSabitleri.Rows(0)("POS_GARSONIYE_KISI_SAYISINDAN"), False)
                Sabitler.MerkeziPaketSistemi = CBool_(dtFirmaSabitleri.Rows(0)("MERKEZI_PAKET_SESTEMI"), False)
                Sabitler.LokasyonStokKisitlamasiVarmi = CBool_(dtFirmaSabitleri.Rows(0)("LOKASYON_STOK_KISITLAMASI_VARMI"), False)
                Sabitler.PosHizliVarsayilanBirim = CBool_(dtFirmaSabitleri.Rows(0)("POS_HIZLI_VARSAYILAN_BIRIM"), False)
                Sabitler.DepFisleriniHariciYaziciyaYaz = CBool_(dtFirmaSabitleri.Rows(0)("DEP_FISLERINI_HARICI_YAZICIYA_YAZ"), False)
                Sabitler.HediyeCekiUretimi = CBool_(dtFirmaSabitleri.Rows(0)("HEDIYE_CEKI_URETIMI"), False)
                ' The settings row supplies the first limit pair. HediyeCekiEklimitler then
                ' appends the rows of HEDIYE_CEKI_URETIM_LIMITLERI after it. The list is appended
                ' to, not cleared.
                Sabitler.HediyeCekiLimitleri.Add(New HediyeCekibilgi() With {.UretimLimiti = CDec_(dtFirmaSabitleri.Rows(0)("HEDIYE_CEKI_URETIM_LIMITI"), 0.0),
                                                                                                 .UretilecekTutar = CDec_(dtFirmaSabitleri.Rows(0)("HEDIYE_CEKI_URETIM_TUTARI"), 0.0)})
                HediyeCekiEklimitler()

                Sabitler.HediyeCekiUretimLimitiKatlariKullanilir = CBool_(dtFirmaSabitleri.Rows(0)("HEDIYE_CEKI_URETIM_LIMITI_KATLARI_KULLANILIR"), False)
                ' The flag is only ever set to True here. It needs a positive price and a barcode
                ' that is non-empty and not the literal "0".
                If Sabitler.GarsoniyeFiyati > 0 AndAlso Sabitler.GarsoniyeBarkodu.ExNotEmpty() AndAlso Sabitler.GarsoniyeBarkodu <> "0" Then
                    Sabitler.GarsoniyeVarmi = True
                End If
                Sabitler.PosIsk1 = CInt_(dtFirmaSabitleri.Rows(0)("POS_ISK_1"), 0)
                Sabitler.PosIsk2 = CInt_(dtFirmaSabitleri.Rows(0)("POS_ISK_2"), 0)
                Sabitler.PosIsk3 = CInt_(dtFirmaSabitleri.Rows(0)("POS_ISK_3"), 0)
                Sabitler.PosIsk4 = CInt_(dtFirmaSabitleri.Rows(0)("POS_ISK_4"), 0)
                Sabitler.PosArt1 = CInt_(dtFirmaSabitleri.Rows(0)("POS_ART_1"), 0)
                Sabitler.PosArt2 = CInt_(dtFirmaSabitleri.Rows(0)("POS_ART_2"), 0)
                Sabitler.PosArt3 = CInt_(dtFirmaSabitleri.Rows(0)("POS_ART_3"), 0)
                Sabitler.PosArt4 = CInt_(dtFirmaSabitleri.Rows(0)("POS_ART_4"), 0)
                ' The "##,###" pattern prints a zero as an empty string, so an unset button amount
                ' shows blank. A value of 1000 prints with the current culture's group separator,
                ' for example "1,000" or "1.000".
                Sabitler.PosPara1 = Format(CInt_(dtFirmaSabitleri.Rows(0)("POS_PARA_1"), 0), "##,###")
                Sabitler.PosPara5 = Format(CInt_(dtFirmaSabitleri.Rows(0)("POS_PARA_5"), 0), "##,###")
                Sabitler.PosPara10 = Format(CInt_(dtFirmaSabitleri.Rows(0)("POS_PARA_10"), 0), "##,###")
                Sabitler.PosPara20 = Format(CInt_(dtFirmaSabitleri.Rows(0)("POS_PARA_20"), 0), "##,###")
                Sabitler.PosPara50 = Format(CInt_(dtFirmaSabitleri.Rows(0)("POS_PARA_50"), 0), "##,###")
                Sabitler.PosPara100 = Format(CInt_(dtFirmaSabitleri.Rows(0)("POS_PARA_100"), 0), "##,###")
                Sabitler.PosPara200 = Format(CInt_(dtFirmaSabitleri.Rows(0)("POS_PARA_200"), 0), "##,###")
                ' These are kept as text for now and rounded only after the final rounding digits
                ' are known.
                Sabitler.PosSabitTutar1 = CDec_(dtFirmaSabitleri.Rows(0)("POS_SABIT_TUTAR_1"), 0.0).ToString()
                Sabitler.PosSabitTutar2 = CDec_(dtFirmaSabitleri.Rows(0)("POS_SABIT_TUTAR_2"), 0.0).ToString()
                Sabitler.MarsVar = CBool_(dtFirmaSabitleri.Rows(0)("MARS"), False)
                Sabitler.PosCarpan5 = CDec_(dtFirmaSabitleri.Rows(0)("CARPAN_5"), 0.0)
                Sabitler.PosCarpan6 = CDec_(dtFirmaSabitleri.Rows(0)("CARPAN_6"), 0.0)
                Sabitler.PosCarpan7 = CDec_(dtFirmaSabitleri.Rows(0)("CARPAN_7"), 0.0)
                Sabitler.HediyeCekiKullanimLimiti = CDec_(dtFirmaSabitleri.Rows(0)("HEDIYE_CEKI_KULLANIM_LIMITI"), 0.0)

                YazarKasaUtil.FisLimiti = CDec_(dtFirmaSabitleri.Rows(0)("FIS_LIMITI"), 0.0)
                ' A zero or unreadable receipt limit is replaced with 4400 in memory and also
                ' written back. The UPDATE has no WHERE clause, so every FIRMASABITLERI row gets
                ' the value, and the next startup reads 4400 directly.
                If YazarKasaUtil.FisLimiti = 0D Then
                    YazarKasaUtil.FisLimiti = 4400D
                    Sabitler.DblLocal.SaveRow("UPDATE FIRMASABITLERI SET FIS_LIMITI = 4400", True)
                End If

                Sabitler.MusteriKartBaslangici = dtFirmaSabitleri.Rows(0)("POS_MUSTERI_KARTI_BASLANGICI").ToString().Trim()
                Sabitler.PosMusteriOzelGunIndirimOrani = CInt_(dtFirmaSabitleri.Rows(0)("POS_MUSTERI_OZEL_GUN_INDIRIM_ORANI"), 0)

                Sabitler.PosMutfakYaziciPc = Clng_(dtFirmaSabitleri.Rows(0)("POS_MUTFAK_YAZICI_PC"), 0)
                Sabitler.IlIlce = Clng_(dtFirmaSabitleri.Rows(0)("ILILCE"), 0)
                Sabitler.VarsayilanFiyatId = Clng_(dtFirmaSabitleri.Rows(0)("STOK_FIYAT_AD_VARSAYILAN"), 0)
                Sabitler.VarsayilanCariGrup = Clng_(dtFirmaSabitleri.Rows(0)("VARSAYILAN_CARI_GRUP"), 0)
                Sabitler.VarsayilanEntagrasyonCariGrubu = Clng_(dtFirmaSabitleri.Rows(0)("ENT_CARI_GRUBU"), 0)
                Sabitler.TeraziAdetBayragi = dtFirmaSabitleri.Rows(0)("TERAZIADETBAYRAGI").ToString()
                Sabitler.TeraziTutarBayragi = dtFirmaSabitleri.Rows(0)("TERAZITUTARBAYRAGI").ToString()
                ' Only comma-separated entries that are exactly two characters long after trimming
                ' are kept. For example, "21,22,2,abc" yields the list 21, 22.
                Sabitler.TeraziTartimBayragi = TeraziTartimBayraklariniAta(dtFirmaSabitleri.Rows(0))
                Sabitler.PuaninParasalKarsiligi = CDec_(dtFirmaSabitleri.Rows(0)("PUANIN_PARASAL_KARSILIGI"), 0)

                ' Up to two price-prompt units are collected. A value of zero or less is ignored,
                ' and the second value is skipped when it equals the first.
                Dim fiyatSorulacakBirim As Long = Clng_(dtFirmaSabitleri.Rows(0)("FIYAT_SORULACAK_BIRIM"), 0)
                If fiyatSorulacakBirim > 0 Then Sabitler.FiyatSorulacakBirim.Add(fiyatSorulacakBirim)

                fiyatSorulacakBirim = Clng_(dtFirmaSabitleri.Rows(0)("FIYAT_SORULACAK_BIRIM2"), 0)
                If fiyatSorulacakBirim > 0 AndAlso Not Sabitler.FiyatSorulacakBirim.Contains(fiyatSorulacakBirim) Then Sabitler.FiyatSorulacakBirim.Add(fiyatSorulacakBirim)

                Sabitler.ToplamAlaniYazicisi = CInt_(dtFirmaSabitleri.Rows(0)("TOPLAMA_ALANI_YAZICISI"), 0)
                Sabitler.ToplamAlaniYazicisiKullanilir = CBool_(dtFirmaSabitleri.Rows(0)("TOPLAMA_ALANI_YAZICISI_KULLANILIR"), False)
                Sabitler.DovizAdId = Clng_(dtFirmaSabitleri.Rows(0)("DOVIZ_AD").ToString(), 0)
                ' Read here, before _anaMakinaIsePcKoduZamanYaz may reset the stored ISLEM_SIRA_NO
                ' to 1. This session therefore keeps the old value, and Kackullanici below copies
                ' it.
                Sabitler.IslemSiraNo = CInt_(dtFirmaSabitleri.Rows(0)("ISLEM_SIRA_NO").ToString(), 0)
                Sabitler.PosFaturaMakbuzOnizle = CBool_(dtFirmaSabitleri.Rows(0)("POS_FATURA_MAKBUZ_ONIZLE"), False)
                Sabitler.PosMakbuzYazdirilirMi = CBool_(dtFirmaSabitleri.Rows(0)("POS_MAKBUZ_YAZDIRILIR_MI"), False)
                Sabitler.PostaSatirBirlestirme = CBool_(dtFirmaSabitleri.Rows(0)("POSTA_SATIR_BIRLESTIRME"), False)
                Sabitler.PostaKisaSifre = CBool_(dtFirmaSabitleri.Rows(0)("POSTA_KISA_SIFRE"), False)
                Sabitler.PosRenkBeden = CBool_(dtFirmaSabitleri.Rows(0)("PRB"), False)
                Sabitler.SatisFiyatiniPersonelFiyatindanAlir = CBool_(dtFirmaSabitleri.Rows(0)("SATIS_FIYATINI_PERSONEL_FIYATINDAN_ALIR"), False)
                Sabitler.SaticiSecmekMecburmu = CBool_(dtFirmaSabitleri.Rows(0)("SATICI_SECMEK_MECBURMU"), False)

                ' This must run before TanimsizBarkodUrununuDogrula, which builds its stock search
                ' from PosStokArama. VarsayilanFiyatId, which that method also uses, is already
                ' set above.
                If Sabitler.PosRenkBeden Then Sabitler.PosStokArama = "POS_STOK_ARAMA_RENK_BEDEN"
                Sabitler.MarsTaMutfagaTumuUrunleriGonder = CBool_(dtFirmaSabitleri.Rows(0)("MARS_TA_MUTFAGA_TUMU_URUNLERI_GONDER"), False)
                Sabitler.Kackullanici = Sabitler.IslemSiraNo
                Sabitler.PosMiktar = CBool_(dtFirmaSabitleri.Rows(0)("POS_MIKTAR"), False)
                Sabitler.PosHizliMenuSectigimSirada = CBool_(dtFirmaSabitleri.Rows(0)("POS_HIZLI_MENU_SECTIGIM_SIRADA"), False)
                Sabitler.PosTeraziYoksaTutar = CBool_(dtFirmaSabitleri.Rows(0)("POS_TERAZI_YOKSA_TUTAR"), False)
                Sabitler.TahsilattanSonraKasayaYaz = CBool_(dtFirmaSabitleri.Rows(0)("KASAYA_YAZDIRDIKTAN_SONRA_MUTFAK"), False)
                Sabitler.UrnuParcalarken1Ebol = CBool_(dtFirmaSabitleri.Rows(0)("URNU_PARCALARKEN_1_EBOL"), False)
                Sabitler.PersonelKartBaslangici = dtFirmaSabitleri.Rows(0)("PERSONEL_KART_BASLANGICI").ToString().Trim()
                Sabitler.PosLokasonFiyatlariCariFiyatlariniEzer = CBool_(dtFirmaSabitleri.Rows(0)("POS_LOKASON_FIYATLARI_CARI_FIYATLARINI_EZER"), False)
                Sabitler.PosFisteSonBakiyeYazilirMi = CBool_(dtFirmaSabitleri.Rows(0)("POS_FISTE_SON_BAKIYE_YAZILIR_MI"), False)
                Sabitler.PosRaporlardaYaziciSor = CBool_(dtFirmaSabitleri.Rows(0)("POS_RAPORLARDA_YAZICI_SOR"), False)
                Sabitler.PosLogTemizleme = CBool_(dtFirmaSabitleri.Rows(0)("POS_LOG_TEMIZLEME"), False)
                Sabitler.RetoranttaBirimcarpanlariniGosterme = CBool_(dtFirmaSabitleri.Rows(0)("RETORANTTA_BIRIMCARPANLARINI_GOSTERME"), False)
                Sabitler.PostaTahsilatLokasyonBakiyesineBakar = CBool_(dtFirmaSabitleri.Rows(0)("POSTA_TAHSILAT_LOKASYON_BAKIYESINE_BAKAR"), False)
                Sabitler.PosStokAramaLokasyonFiyat = CBool_(dtFirmaSabitleri.Rows(0)("POS_STOK_ARAMA_LOKASYON_FIYAT"), False)
                Sabitler.PaketAdisyonundaParkEt = CBool_(dtFirmaSabitleri.Rows(0)("PAKET_ADISYONUNDA_PARK_ET"), False)
                Sabitler.IptalAdisyonu = CBool_(dtFirmaSabitleri.Rows(0)("IPTAL_ADISYONU"), False)
                Sabitler.MutfakIptalleriAdisyonYazicisindanDaCikar = CBool_(dtFirmaSabitleri.Rows(0)("MI_ADISYON_YAZICISINDANDA_CIKAR"), False)
                Sabitler.PosEkranindaSadeceVarsayilanAdresler = CBool_(dtFirmaSabitleri.Rows(0)("POS_EKRANINDA_SADECE_VARSAYILAN_ADRESLER"), False)
                Sabitler.PosTahsilattaParayaKonumlan = CBool_(dtFirmaSabitleri.Rows(0)("POS_TAHSILATTA_PARAYA_KONUMLAN"), False)
                Sabitler.PosSatirKdvBirim = CBool_(dtFirmaSabitleri.Rows(0)("POS_SATIR_BARKOD_KDV_BIRIM"), False)
                Sabitler.PosSatirBarkod = CBool_(dtFirmaSabitleri.Rows(0)("POS_SATIR_BARKOD"), False)
                Sabitler.UrunlerleAltGrup = CBool_(dtFirmaSabitleri.Rows(0)("URUNLERLE_ALT_GRUP"), False)
                Sabitler.PosSatirSaat = CBool_(dtFirmaSabitleri.Rows(0)("POS_SATIR_SAAT"), False)
                Sabitler.PosSatirGarson = CBool_(dtFirmaSabitleri.Rows(0)("POS_SATIR_GARSON"), False)
                Sabitler.TahsilatEkranindaDovizKurlariGozukurmu = CBool_(dtFirmaSabitleri.Rows(0)("POS_TAHSILAT_EKRANINDA_DOVIZ"), False)
                Sabitler.MasaTasimadaAcikMasaKontrolu = CBool_(dtFirmaSabitleri.Rows(0)("MASA_TASIMADA_ACIK_MASA"), False)
                Sabitler.MasaKapatmadaAcikMasaKotrolu = CBool_(dtFirmaSabitleri.Rows(0)("MASA_KAPATMADA_ACIK_MASA"), False)
                ' Unlike the other numeric fields, this one passes 6 rather than 0 as the second
                ' argument to CInt_.
                Sabitler.SifreUzunlugu = CInt_(dtFirmaSabitleri.Rows(0)("POS_SIFRE_UZUNLUGU"), 6)
                Sabitler.DovizKurSecimiId = Clng_(dtFirmaSabitleri.Rows(0)("DOVIZ_KUR_SECIMI"), 0)
                Sabitler.AltUrunSecildigindeEkraniKapat = CBool_(dtFirmaSabitleri.Rows(0)("ALT_URUN_SECILDIGINDE_EKRANI_KAPAT"), False)
                Sabitler.VarsayilanEFaturaTipi = CInt_(dtFirmaSabitleri.Rows(0)("E_FATURA_TIPI"), 0)
                Sabitler.YemekSepetiOtomatikPark = CBool_(dtFirmaSabitleri.Rows(0)("YEMEK_SEPETI_OTOMATIK_PARK"), False)
                Sabitler.BiNorsatiaPaketOtomatikPark = CBool_(dtFirmaSabitleri.Rows(0)("NORSATIA_OTOMATIK_PARK"), False)
                Sabitler.TrendyolOtomatikPark = CBool_(dtFirmaSabitleri.Rows(0)("XTRENDYOL_OTOMATIK_PARK"), False)
                Sabitler.MigrosOtomatikPark = CBool_(dtFirmaSabitleri.Rows(0)("MIGROS_OTOMATIK_PARK"), False)
                Sabitler.GrupNotlariOtomatikAcilir = CBool_(dtFirmaSabitleri.Rows(0)("GRUP_NOTLARI_OTOMATIK_ACILIR"), False)
                Sabitler.CariKartBaslangicKoduOlmadanCariArama = CBool_(dtFirmaSabitleri.Rows(0)("CARI_KART_BASLANGIC_KOTROLU"), False)
                Sabitler.HediyeCekiGecerlilikSuresi = CInt_(dtFirmaSabitleri.Rows(0)("HEDIYE_CEKI_GECERLILIK_SURESI"), 0)
                Sabitler.KartOkutuldugundaPaketteAra = CBool_(dtFirmaSabitleri.Rows(0)("KART_OKUTULDUGUNDA_PAKETTE_ARA"), False)
                Sabitler.PaketServisindeGarsoniyeUygulanir = CBool_(dtFirmaSabitleri.Rows(0)("PAKET_SERVISINDE_GARSONIYE"), False)
                Sabitler.GunNoGunlukVerilir = CBool_(dtFirmaSabitleri.Rows(0)("GUN_NO_GUNLUK_VERILIR"), False)
                Sabitler.TahsilatEkraniGruplu = CBool_(dtFirmaSabitleri.Rows(0)("TAHSILAT_EKRANI_GRUPLU"), False)
                Sabitler.LokasyonlarKisayolUrunSiralamasiniAlir = CBool_(dtFirmaSabitleri.Rows(0)("LOKASYONLAR_KISAYOL_URUN_SIRALAMASINI_ALIR"), False)
                Sabitler.PostanCariTanitirkenSmsOnayiAlinir = CBool_(dtFirmaSabitleri.Rows(0)("POSTAN_CARI_TANITIRKEN_SMS"), False)
                Sabitler.BirlikteSatilanlarinFiyatlariniDatadanAl = CBool_(dtFirmaSabitleri.Rows(0)("BIRLIKTE_SATILAN_FIYATLARINI_DATADAN_AL"), False)
                Sabitler.BurdanbiTasimaStokBarkod = dtFirmaSabitleri.Rows(0)("BURDANBI_TASIMA_STOK").ToString()

                ' A blank carrying-charge barcode is replaced with a fixed label text, so this
                ' value is never empty after startup.
                If Sabitler.BurdanbiTasimaStokBarkod.ExEmpty() Then Sabitler.BurdanbiTasimaStokBarkod = "Taşıma ücreti"

                Sabitler.TanimsizUrunBarkodu = dtFirmaSabitleri.Rows(0)("TANIMSIZ_URUN").ToString()
                ' Clears TanimsizUrunBarkodu when that barcode cannot be found, so later code sees
                ' either a resolvable barcode or an empty string.
                TanimsizBarkodUrununuDogrula()
                ' A validity period of zero days is treated as 365.
                If Sabitler.HediyeCekiGecerlilikSuresi = 0 Then Sabitler.HediyeCekiGecerlilikSuresi = 365
                Sabitler.HediyeCekiKullanildiysaUretme = CBool_(dtFirmaSabitleri.Rows(0)("HEDIYE_CEKI_KULLANILDIYSA_URETME"), False)
                Sabitler.ZRaporuAlindigindaBosaltilacakKartTuru = Clng_(dtFirmaSabitleri.Rows(0)("Z_BOSATILACAK_KART_TURU"), 0)
                Sabitler.PosAutocomplateYok = CBool_(dtFirmaSabitleri.Rows(0)("POS_AUTOCOMPLATE_YOK"), False)
                Sabitler.BekleyenleriBirlestirmeSorusu = CBool_(dtFirmaSabitleri.Rows(0)("BEKLEYENLERI_BIRLESTIRME_SORUSU"), False)
                Sabitler.BekleyenleriBirlestirYapilmaz = CBool_(dtFirmaSabitleri.Rows(0)("BEKLEYENLERI_BIRLESTIRME"), False)
                Sabitler.BirlikteSatlanlariOtomatikAcma = CBool_(dtFirmaSabitleri.Rows(0)("BIRLIKTE_SATLANLARI_OTOMATIK_ACMA"), False)
                Sabitler.PaketServisMutfagaYazilmaz = CBool_(dtFirmaSabitleri.Rows(0)("PAKET_SERVIS_MUTFAGA_YAZILMAZ"), False)
                Sabitler.PaketMutfakYazicisiOlarak3NoluYazici = CBool_(dtFirmaSabitleri.Rows(0)("PAKET_MUTFAK_3_NOLU_YAZICI"), False)
                Sabitler.IkinciEkranZeminRengiBeyazOlsun = CBool_(dtFirmaSabitleri.Rows(0)("IKINCI_EKRAN_ZEMIN_RENGI_BEYAZ"), False)
                Sabitler.AsortiliUrunSatilincaAltBarkodlarSatilir = CBool_(dtFirmaSabitleri.Rows(0)("POS_ASORTILI_URUN"), False)
                Sabitler.LisansIrsaliye = CBool_(dtFirmaSabitleri.Rows(0)("E_IRSALIYE"), False)
                Sabitler.CekmeceYazildiktanSonraAcilir = CBool_(dtFirmaSabitleri.Rows(0)("POSTA_CEKMECE_YAZILDIKTAN_SONRA_ACILIR"), False)
                Sabitler.PosStokIstihbaratiDegisebilirmi = CBool_(dtFirmaSabitleri.Rows(0)("POSTA_STOK_ISTIHBARAT"), False)
                ' Shared loader that only fills the list when the flag read on the line above is
                ' on, so the order of these two lines matters.
                IstihbaratliUrunleriAl()
                Sabitler.VeresiyeSms = CBool_(dtFirmaSabitleri.Rows(0)("POS_VERESIYE_SMS"), False)
                Sabitler.PaketYoldaSms = CBool_(dtFirmaSabitleri.Rows(0)("POSTAN_PAKET_YOLDA_SMS"), False)
                Sabitler.YemekSepetiOnlineTahsilatId = Clng_(dtFirmaSabitleri.Rows(0)("YEMEK_SEPETI_CARI"), 0)
                Sabitler.TrendYolOnlineTahsilatId = Clng_(dtFirmaSabitleri.Rows(0)("XTRENDYOL_CARI"), 0)
                Sabitler.MigrosOnlineTahsilatId = Clng_(dtFirmaSabitleri.Rows(0)("MIGROS_CARI"), 0)
                Sabitler.EntCariId = Clng_(dtFirmaSabitleri.Rows(0)("ENT_CARI"), 0)
                Sabitler.UrunSecilerekTahsilatYapilamaz = CBool_(dtFirmaSabitleri.Rows(0)("URUN_SECEREK_TAHSILAT_YAPILAMAZ"), False)

                ' The automatic Z report is set up only when OTOMATIK_Z_ALINIR is on. The report
                ' type is read only when printing is also on, and stays 0 otherwise.
                If CBool_(dtFirmaSabitleri.Rows(0)("OTOMATIK_Z_ALINIR"), False) Then
                    Dim alinirZRaporu As Boolean = CBool_(dtFirmaSabitleri.Rows(0)("OTOMATIK_Z_YAZDIRILIR"), False)
                    Dim raporTuru As Long = 0

                    If alinirZRaporu Then raporTuru = Clng_(dtFirmaSabitleri.Rows(0)("OTOMATIK_Z_TURU"), 0)
                    ' The trigger time is today's date at the configured hour and minute. An hour
                    ' outside 0–23 or a minute outside 0–59 makes the DateTime constructor throw
                    ' ArgumentOutOfRangeException.
                    Dim alinirmi As DateTime = New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, CInt_(dtFirmaSabitleri.Rows(0)("POS_OTOMATIK_Z_SAATI"), 0), CInt_(dtFirmaSabitleri.Rows(0)("POS_OTOMATIK_Z_DAKIKASI"), 0), 0)

                    Sabitler.OtomatikZRaporu = OtomatikZRaporuAl.GetInstance(alinirmi, alinirZRaporu, raporTuru)
                End If

                Sabitler.EskiFisBarkoduOkutulmadanIadeYapilmaz = CBool_(dtFirmaSabitleri.Rows(0)("ESKI_FIS_BARKODU_OKUTULMADAN_IADE_YAPILMAZ"), False)
                Sabitler.NorsatiaPaketKod = dtFirmaSabitleri.Rows(0)("NORSATIA_PAKET").ToString()
                Sabitler.YazarKasaLisans = New Yazarkasa.KasalarDto(dtFirmaSabitleri.Rows(0)("KASA").ToString())

                ' Each colour column overrides its Sabitler colour only when it is non-blank. A
                ' blank column keeps whatever value Sabitler already held.
                If Not String.IsNullOrWhiteSpace(dtFirmaSabitleri.Rows(0)("MASA_RENK_BOS").ToString()) Then Sabitler.MasaBos = ColorTranslatorFromHtml(dtFirmaSabitleri.Rows(0)("MASA_RENK_BOS").ToString())
                If Not String.IsNullOrWhiteSpace(dtFirmaSabitleri.Rows(0)("MASA_RENK0030").ToString()) Then Sabitler.Masa030 = ColorTranslatorFromHtml(dtFirmaSabitleri.Rows(0)("MASA_RENK0030").ToString())
                If Not String.IsNullOrWhiteSpace(dtFirmaSabitleri.Rows(0)("MASA_RENK3060").ToString()) Then Sabitler.Masa3060 = ColorTranslatorFromHtml(dtFirmaSabitleri.Rows(0)("MASA_RENK3060").ToString())
                If Not String.IsNullOrWhiteSpace(dtFirmaSabitleri.Rows(0)("MASA_RENK6090").ToString()) Then Sabitler.Masa6090 = ColorTranslatorFromHtml(dtFirmaSabitleri.Rows(0)("MASA_RENK6090").ToString())
                If Not String.IsNullOrWhiteSpace(dtFirmaSabitleri.Rows(0)("MASA_RENK_90ARTI").ToString()) Then Sabitler.Masa90Arti = ColorTranslatorFromHtml(dtFirmaSabitleri.Rows(0)("MASA_RENK_90ARTI").ToString())
                If Not String.IsNullOrWhiteSpace(dtFirmaSabitleri.Rows(0)("MASA_RENK_SON_ISLEM").ToString()) Then Sabitler.MasaSonIslem = ColorTranslatorFromHtml(dtFirmaSabitleri.Rows(0)("MASA_RENK_SON_ISLEM").ToString())
                If Not String.IsNullOrWhiteSpace(dtFirmaSabitleri.Rows(0)("MASA_RENK_ADISYON_YAZILDI").ToString()) Then Sabitler.MasaRenkAdisyonYazildi = ColorTranslatorFromHtml(dtFirmaSabitleri.Rows(0)("MASA_RENK_ADISYON_YAZILDI").ToString())
                If Not String.IsNullOrWhiteSpace(dtFirmaSabitleri.Rows(0)("MASA_RENK_MOUSE_DOWN").ToString().Trim()) Then Sabitler.MasaRenkMouseDown = ColorTranslatorFromHtml(dtFirmaSabitleri.Rows(0)("MASA_RENK_MOUSE_DOWN").ToString())
                If Not String.IsNullOrWhiteSpace(dtFirmaSabitleri.Rows(0)("MASA_RENK_REZERVASYON").ToString().Trim()) Then Sabitler.MasaRenkRezervasyon = ColorTranslatorFromHtml(dtFirmaSabitleri.Rows(0)("MASA_RENK_REZERVASYON").ToString())
                If Not String.IsNullOrWhiteSpace(dtFirmaSabitleri.Rows(0)("SECILI_URUN_RENK").ToString().Trim()) Then Sabitler.SeciliUrunRenk = ColorTranslatorFromHtml(dtFirmaSabitleri.Rows(0)("SECILI_URUN_RENK").ToString())

                Sabitler.SifreKaristirma = CBool_(dtFirmaSabitleri.Rows(0)("SIFRE_KARISTIRMA"), False)

                ' Rate selection IDs are remapped. For example, 0 or 1 becomes 2, 3 becomes 4, and
                ' any other value is kept as read.
                If Sabitler.DovizKurSecimiId.In({0L, 1L}) Then
                    Sabitler.DovizKurSecimiId = 2
                ElseIf Sabitler.DovizKurSecimiId.In({3L}) Then
                    Sabitler.DovizKurSecimiId = 4
                End If

                Sabitler.IskontoTanimlariKullanilirmi = CBool_(dtFirmaSabitleri.Rows(0)("ISKONTO_TANIMLARI_KULLANILIR"), False)
                Sabitler.ZayiGorunurmu = CBool_(dtFirmaSabitleri.Rows(0)("POS_EKRANINDA_ZAYI"), False)

                ' KendiYazicisi is a text suffix: "_KENDI_YAZICISI" when the flag is on, otherwise
                ' an empty string.
                If CBool_(dtFirmaSabitleri.Rows(0)("BIRLIKTE_SATILANLARI_KENDI_YAZICISI"), False) Then
                    Sabitler.KendiYazicisi = "_KENDI_YAZICISI"
                Else
                    Sabitler.KendiYazicisi = String.Empty
                End If

                Sabitler.YuzTanima = CBool_(dtFirmaSabitleri.Rows(0)("YUZ_TANIMA"), False)
                Sabitler.PosSatislarindaVarsayilanFisTuru = CInt_(dtFirmaSabitleri.Rows(0)("POS_SATISLARINDA_VARSAYILAN_FIS_TURU"), 0)
            Else
                ' Reached when the settings table returns nothing. The dialog is modal, and the
                ' End statement that follows stops the process without running any later code.
                Using frm As BilgilendirFrm = New BilgilendirFrm()
                    frm.metinLabel.Text = "Error 1000(FIRMASABITLERI) Güncelleme yapınız"
                    frm.ShowDialog()
                End Using

                End
            End If

            ' Reset on every call, independent of the database values.
            Sabitler.PuanKartId = 0

            ' genel.ini is read from the application's startup folder, not the current working
            ' directory.
            Dim genelIni As Ini = New Ini(Application.StartupPath, "genel.ini")

            ' Each copy count below is raised from 0 to 1, so every document prints at least once.
            Sabitler.AdisyonKopyaSayisi = CInt_(genelIni.GetInteger("ANA", "ADISYON_KOPYA_SAYISI", 1), 0)

            If Sabitler.AdisyonKopyaSayisi = 0 Then
                Sabitler.AdisyonKopyaSayisi = 1
            End If

            Sabitler.PaketKopyaSayisi = CInt_(genelIni.GetInteger("ANA", "PAKET_KOPYA_SAYISI", 1), 0)

            If Sabitler.PaketKopyaSayisi = 0 Then
                Sabitler.PaketKopyaSayisi = 1
            End If

            Sabitler.EtiketKopyaSayisi = CInt_(genelIni.GetInteger("ANA", "ETIKET_KOPYA_SAYISI", 1), 0)

            If Sabitler.EtiketKopyaSayisi = 0 Then
                Sabitler.EtiketKopyaSayisi = 1
            End If

            Sabitler.EszamalamaEtiketId = Clng_(genelIni.GetInteger("ANA", "VARSAYILAN_ETKET_ID", 0), 0)

            ' Unlike the other copy counts, a report copy count of 0 is kept as read.
            Sabitler.RaporKopyaSayisi = CInt_(genelIni.GetInteger("ANA", "RAPOR_KOPYA_SAYISI", 1), 0)
            Sabitler.MutfakKopyaSayisi = CInt_(genelIni.GetInteger("ANA", "MUTFAK_KOPYA_SAYISI", 1), 0)

            If Sabitler.MutfakKopyaSayisi = 0 Then
                Sabitler.MutfakKopyaSayisi = 1
            End If

            Sabitler.MaliYaziciSor = CBool_(genelIni.GetBoolean("ANA", "MALI_YAZICISOR", False), False)
            Sabitler.FaturaKopyaSayisi = CInt_(genelIni.GetInteger("ANA", "FATURA_KOPYA_SAYISI", 1), 0)

            If Sabitler.FaturaKopyaSayisi = 0 Then
                Sabitler.FaturaKopyaSayisi = 1
            End If

            Sabitler.IrsaliyeKopyaSayisi = CInt_(genelIni.GetInteger("ANA", "IRSALIYE_KOPYA_SAYISI", 1), 0)

            If Sabitler.IrsaliyeKopyaSayisi = 0 Then
                Sabitler.IrsaliyeKopyaSayisi = 1
            End If

            Sabitler.GiderPusulasiKopyaSayisi = CInt_(genelIni.GetInteger("ANA", "GIDER_PUSULASI_KOPYA_SAYISI", 1), 0)

            If Sabitler.GiderPusulasiKopyaSayisi = 0 Then
                Sabitler.GiderPusulasiKopyaSayisi = 1
            End If

            ' The single-space default trims to an empty string when the key is missing.
            Sabitler.DigiDosyaBaslangici = Microsoft.VisualBasic.Trim(genelIni.GetString("RM60", "KOD", " "))
            Sabitler.DigiDosyaYolu = Microsoft.VisualBasic.Trim(genelIni.GetString("RM60", "DOSYA_YOLU", " "))
            Sabitler.BizerbaDosyaYolu = Microsoft.VisualBasic.Trim(genelIni.GetString("BIZERBA", "DOSYA_YOLU", "C:\Market"))
            Sabitler.TeraziTuru = genelIni.GetString("TERAZI", "TUR", "CAS").Trim()
            Sabitler.TeraziyiEkransizKullan = CBool_(genelIni.GetBoolean("ANA", "TEREZIYI_EKRANSIZ_KULLAN", False), False)
            ' Screenless use is allowed for every scale type except the four listed, and the
            ' comparison is against the trimmed TUR value.
            Sabitler.TeraziEkransizKullanilaBilirmi = Not Sabitler.TeraziTuru.In({"DIGI-WIN", "METTLER", "TEMMIDI", "UZAY"})
            Sabitler.TeraziStabil = CBool_(genelIni.GetBoolean("TERAZI", "TERAZI_STABIL", False), False)
            Sabitler.QrMenuMesajlariniGoster = CBool_(genelIni.GetBoolean("ANA", "QR_MENU_MESAJ", True), False)
            ' The second-screen font increment defaults to 4 and is raised to 4 when lower.
            Sabitler.IkinciEkranArtiFont = CInt_(genelIni.GetString("ANA", "IKINCI_EKRAN_ARTI_FONT", "4"), 0)
            Sabitler.DaraliSecPasif = CBool_(genelIni.GetString("ANA", "DARALI_SEC_PASIF", False), False)

            If Sabitler.IkinciEkranArtiFont < 4 Then Sabitler.IkinciEkranArtiFont = 4
            Sabitler.IptalFisiComaGonder = CBool_(genelIni.GetString("ANA", "IPTAL_FISI_COMA_GONDER", "0"), False)
            Sabitler.AcilisEkrani = CInt_(genelIni.GetString("ANA", "ACILIS_EKRANI", "0"), 0)

            ' EPSON holds '+'-joined tokens, each trimmed before matching. For example, "EVET +
            ' FIS" sets Dotmatrix and DotmatrixFis and leaves the two adisyon flags off. Matching
            ' is on whole tokens, so "MALI_ADISYON" does not also set DotmatrixAdisyon. The
            ' default "HAYIR" leaves all four flags false.
            Dim fastRapor As String() = Microsoft.VisualBasic.Trim(genelIni.GetString("ANA", "EPSON", "HAYIR")).Split("+"c)
            Dim rapor As List(Of String) = New List(Of String)

            For Each adi As String In fastRapor
                rapor.Add(adi.Trim())
            Next

            Sabitler.Dotmatrix = rapor.Contains("EVET")
            Sabitler.DotmatrixMaliAdisyon = rapor.Contains("MALI_ADISYON")
            Sabitler.DotmatrixFis = rapor.Contains("FIS")
            Sabitler.DotmatrixAdisyon = rapor.Contains("ADISYON")
            ' Permission switches default to off, except DOUBLE_CLICK, whose default is "1".
            Sabitler.Yetki.TelefonSiparisiAlir = CBool_(genelIni.GetString("ANA", "TELEFON_SIPARISI_ALIR", "0"), False)
            Sabitler.Yetki.YemekSepetiSiparisiAlir = CBool_(genelIni.GetString("ANA", "YEMEK_SEPETI_SIPARISI_ALIR", "0"), False)
            Sabitler.Yetki.TrendYolSiparisiAlir = CBool_(genelIni.GetString("ANA", "TRENDYOL_SIPARISI_ALIR", "0"), False)
            Sabitler.Yetki.TSantral = CBool_(genelIni.GetString("ANA", "TSANTRAL", "0"), False)
            Sabitler.Yetki.VeresiyeOnayMesajiYok = CBool_(genelIni.GetString("ANA", "VERESIYE_ONAY", "0"), False)
            Sabitler.Yetki.YemekCekiOnayMesajiYok = CBool_(genelIni.GetString("ANA", "YEMEK_CEKI_ONAY", "0"), False)
            Sabitler.Yetki.OncelikliCekmece = CBool_(genelIni.GetString("ANA", "ONCELIKLI_CEKMECE", "0"), False)
            Sabitler.Yetki.NorsatiaSiparisiAlir = CBool_(genelIni.GetString("ANA", "NORSATIA_PAKET_SIPARISI_ALIR", "0"), False)

            If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("PaketMesaj")) Then
                Sabitler.PaketMesaj = System.Configuration.ConfigurationManager.AppSettings("PaketMesaj").Trim()
            End If

            If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("VeresiyeMesaj")) Then
                Sabitler.VeresiyeMesaj = System.Configuration.ConfigurationManager.AppSettings("VeresiyeMesaj").Trim()
            End If

            If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("MASA_ADI_FONTUNU")) Then
                Sabitler.MasaAdiFonutuEkBuyukluk = Sabitler.Conv.CInt_(System.Configuration.ConfigurationManager.AppSettings("MASA_ADI_FONTUNU"), 0)
            End If

            ' A missing or zero font addition becomes 1.
            If Sabitler.MasaAdiFonutuEkBuyukluk = 0 Then Sabitler.MasaAdiFonutuEkBuyukluk = 1

            If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("EntLog")) Then
                Sabitler.EntLog = System.Configuration.ConfigurationManager.AppSettings("EntLog").Trim()
            End If

            ' The NorsatiaPaket integration is on only when three conditions hold: the ini permission
            ' is set, the emexpaket app setting exists, and the NORSATIA_PAKET code read earlier is
            ' longer than 25 characters. Otherwise it is explicitly turned off.
            If Sabitler.Yetki.NorsatiaSiparisiAlir AndAlso Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("emexpaket")) Then
                If Sabitler.NorsatiaPaketKod.Length > 25 Then
                    Sabitler.NorsatiaPaketEntegrasyonuVarmi = True
                Else
                    Sabitler.NorsatiaPaketEntegrasyonuVarmi = False
                End If
            Else
                Sabitler.NorsatiaPaketEntegrasyonuVarmi = False
            End If

            Sabitler.Yetki.TartimEkranindaEtiketBasdigindaEkraniKapatmaz = CBool_(genelIni.GetString("ANA", "TERAZI_ETIKETI_BASTIGINDA_EKRANI_KAPATMA", "0"), False)
            Sabitler.Yetki.DoubleClickEngelle = CBool_(genelIni.GetString("ANA", "DOUBLE_CLICK", "1"), False)
            Sabitler.Yetki.NorsatiaPaketiMerkezAlir = CBool_(genelIni.GetString("ANA", "ZENLENIX_PAKET_MERKEZ_ALIR", "0"), False)
            ' The ini key states the opposite sense ("address not required"), so the value is
            ' negated. With the default "0", an address is required for new accounts.
            Sabitler.Yetki.YeniCariAdAdresZorunlu = Not (CBool_(genelIni.GetString("ANA", "CARI_KAYITTA_ADRE_ZORUNLU_DEGIL", "0"), False))
            Sabitler.Yetki.GelenTelefonlariAgaYolla = CBool_(genelIni.GetString("ANA", "GELEN_TELEFONLARI_AGA_YOLLA", "0"), False)
            ' The maximum scale weight defaults to 30 and is never allowed below 15.
            Sabitler.Yetki.TartimTerazisiMaxAgirlik = CInt_(genelIni.GetInteger("ANA", "TERAZI_MAX_AGIRLIK", 30), 0)

            If Sabitler.Yetki.TartimTerazisiMaxAgirlik < 15 Then Sabitler.Yetki.TartimTerazisiMaxAgirlik = 15

            Dim gosterge As String = Microsoft.VisualBasic.Trim(genelIni.GetString("ANA", "POS_GOSTERGE_KAC_KAREKTER", "40"))

            ' A non-numeric display width falls back to 40 characters.
            If IsNumeric(gosterge) Then
                Sabitler.PosGostergeKacKarekter = CInt_(gosterge, 0)
            Else
                Sabitler.PosGostergeKacKarekter = 40
            End If

            Sabitler.PosTeraziPortu = Microsoft.VisualBasic.Trim(genelIni.GetString("TERAZI", "COM", "COM7"))
            Sabitler.CekmecePortu = genelIni.GetString("CEKMECE", "COM", "BOS")
            ' dtFirmaSabitleri still holds the settings row at this point; it is reassigned only a
            ' few lines further down.
            Sabitler.IkinciEkranNo = CInt_(dtFirmaSabitleri.Rows(0)("IKINCI_EKRAN_NO"), 0)
            Sabitler.IkinciEkrandaUrunlerPaneli = CBool_(dtFirmaSabitleri.Rows(0)("IKINCI_EKRANDA_URUNER"), False)

            ' A positive second-screen number in genel.ini overrides the database value. Zero or
            ' an unreadable value keeps the database value.
            Dim ekranNo As Integer = CInt_(genelIni.GetString("IKINCI_EKRAN", "NO", "0"), 0)

            If ekranNo > 0 Then
                Sabitler.IkinciEkranNo = ekranNo
            End If

            ' Sets the shared date-time editor to show and edit in the general "g" pattern, which
            ' is short date plus short time.
            Sabitler.TarihSaat.EditMask = "g"
            CType(Sabitler.TarihSaat, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTime
            CType(Sabitler.TarihSaat, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).Mask.UseMaskAsDisplayFormat = True
            Sabitler.PosYaziciAdlari = DataDapper.GetList(Of AdAciklamaDto)("SELECT AD,ACIKLAMA FROM POS_YAZICI_ADLAR")
            ' From here on dtFirmaSabitleri holds this PC's fiscal register row, chosen by PcId.
            ' Every register field below reads from it.
            dtFirmaSabitleri = Sabitler.DblLocal.GetDataTable("EXEC YAZARKASA_SABITLARI @ID=" & Sabitler.PcId).Value

            ' A DBNull brand falls back to Markalar.None, which skips the register-specific
            ' rounding and bank list steps.
            If Not IsNothing(dtFirmaSabitleri) AndAlso dtFirmaSabitleri.Rows.Count > 0 AndAlso Not IsDBNull(dtFirmaSabitleri.Rows(0)("YAZARKASA_MARKASI")) Then
                YazarKasaUtil.Marka = CType(CInt_(dtFirmaSabitleri.Rows(0)("YAZARKASA_MARKASI"), 0), YazarKasaUtil.Markalar)
            Else
                YazarKasaUtil.Marka = YazarKasaUtil.Markalar.None
            End If

            ' With a fiscal register, both rounding digit counts are forced to 2. Banker's
            ' rounding is kept only for the 507 brand family and is otherwise turned off,
            ' overriding the database values read earlier.
            If YazarKasaUtil.Marka.IsKasa() Then
                If Not YazarKasaUtil.Marka.Is507() Then Sabitler.BankaciYuvarlamasi = False
                Sabitler.Yuvarlamasayisi = 2
                Sabitler.YuvarlamasayisiAlt = 2
            End If
            ' joined from SabitleriDatadanOku.3.vb (left-out copy): the rounding steps of Aritmetik.Yuvarla and YuvarlaSatir
            ' (the receipt's totals in FisiKapat), from the final digit counts: 2 gives 0.01, 1 gives 0.1, 0 gives 1.
            Sabitler.YuvarlamBoleni = CDec(10 ^ -Math.Max(Sabitler.Yuvarlamasayisi, 0))
            Sabitler.YuvarlamaBoleniAlt = CDec(10 ^ -Math.Max(Sabitler.YuvarlamasayisiAlt, 0))

            ' Built from the final digit counts. For example, Yuvarlamasayisi 2 gives "{0:n2}",
            ' and the editor mask becomes "n2" once the braces and "0:" are stripped.
            Sabitler.SayiFormatiSatir = "{0:n" + Sabitler.Yuvarlamasayisi.ToString() + "}"
            Sabitler.SayiFormatiToplam = "{0:n" + Sabitler.YuvarlamasayisiAlt.ToString() + "}"
            Sabitler.Sayi.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
            Sabitler.Sayi.Mask.EditMask = Sabitler.SayiFormatiSatir.Replace("{0:", "").Replace("}", "")
            Sabitler.Sayi.Mask.UseMaskAsDisplayFormat = True
            Sabitler.Sayi.AllowMouseWheel = False
            ' The fixed amounts are rounded only now, so they follow the final digit count and
            ' rounding mode.
            Sabitler.PosSabitTutar1 = Sabitler.Yuvarla(CDec_(Sabitler.PosSabitTutar1, 0)).ToString()
            Sabitler.PosSabitTutar2 = Sabitler.Yuvarla(CDec_(Sabitler.PosSabitTutar2, 0)).ToString()

            '**** KASA ****
            If Not IsNothing(dtFirmaSabitleri) AndAlso dtFirmaSabitleri.Rows.Count > 0 Then
                YazarKasaUtil.Serino = dtFirmaSabitleri.Rows(0)("YAZARKASA_SERINO").ToString()
                YazarKasaUtil.CihazModel = dtFirmaSabitleri.Rows(0)("CIHAZ_MODEL").ToString()
                YazarKasaUtil.IsyeriNo = CInt_(dtFirmaSabitleri.Rows(0)("ISYERI_NO"), 0)
                YazarKasaUtil.TerminalNo = CInt_(dtFirmaSabitleri.Rows(0)("TERMINAL_NO"), 0)
                YazarKasaUtil.DevamliDepartmanSat = CBool_(dtFirmaSabitleri.Rows(0)("DEVAMLI_DEPARTMAN_SAT"), False)
                YazarKasaUtil.Versiyon = CInt_(dtFirmaSabitleri.Rows(0)("VERSIYON"), 0)
                YazarKasaUtil.Port = CInt_(dtFirmaSabitleri.Rows(0)("PORT"), 0)
                YazarKasaUtil.KasiyerId = CInt_(dtFirmaSabitleri.Rows(0)("KASIYER_ID"), 0)
                YazarKasaUtil.KasiyerAd = dtFirmaSabitleri.Rows(0)("KASIYER_AD").ToString()
                YazarKasaUtil.KasiyerSifre = dtFirmaSabitleri.Rows(0)("KASIYER_SIFRE").ToString()
                YazarKasaUtil.SuperSifre = dtFirmaSabitleri.Rows(0)("KASIYER_SUPER_SIFRE").ToString()
                YazarKasaUtil.TekSatir = CBool_(dtFirmaSabitleri.Rows(0)("TEK_SATIR"), False)
                YazarKasaUtil.AltBaslik1 = dtFirmaSabitleri.Rows(0)("AB1").ToString()
                YazarKasaUtil.AltBaslik2 = dtFirmaSabitleri.Rows(0)("AB2").ToString()
                YazarKasaUtil.Ip = dtFirmaSabitleri.Rows(0)("IP").ToString()
                ' Keeps the configured IP before the MAC lookup below may replace YazarKasaUtil.Ip.
                YazarKasaUtil.MacKontolOncesiIp = YazarKasaUtil.Ip
                YazarKasaUtil.Mac = dtFirmaSabitleri.Rows(0)("MAC").ToString()
                YazarKasaUtil.YukluYemekCekleri = Sabitler.StringToList(Of Long)(dtFirmaSabitleri.Rows(0)("YUKLU_YEMEK_CEKLERI").ToString())

                ' For the Vera brand only, the IP is searched for by MAC address. This happens only
                ' when a MAC containing '-' or ':' is stored and the stored IP does not answer a ping.
                ' Colons are converted to dashes before the lookup.
                If YazarKasaUtil.Marka = YazarKasaUtil.Markalar.Vera Then
                    If YazarKasaUtil.Mac.Trim().Length > 1 Then
                        If InStr(YazarKasaUtil.Mac, "-") > 0 Or InStr(YazarKasaUtil.Mac, ":") > 0 Then
                            If Not Sabitler.PingSet(YazarKasaUtil.Ip) Then
                                Dim mc As MacToIp = New MacToIp()
                                Dim ipAdr As String = mc.FindIpFromMacAddress(YazarKasaUtil.Mac.Replace(":", "-"))

                                ' A found IP is used at once and also saved to this PC's PC_AD row,
                                ' with quotes doubled inside the SQL literal.
                                If Not String.IsNullOrWhiteSpace(ipAdr) Then
                                    YazarKasaUtil.Ip = ipAdr
                                    Sabitler.DblLocal.SaveRow("UPDATE PC_AD SET IP ='" + Replace(YazarKasaUtil.Ip, "'", "''") + "' WHERE ID=" & Sabitler.PcId, True)
                                End If
                            End If
                        End If
                    End If
                End If

                YazarKasaUtil.VendorSerial = dtFirmaSabitleri.Rows(0)("VENDOR_SERIAL").ToString()
                YazarKasaUtil.VendorName = dtFirmaSabitleri.Rows(0)("VENDOR_NAME").ToString()
                YazarKasaUtil.VendorModel = dtFirmaSabitleri.Rows(0)("VENDOR_MODEL").ToString()
                YazarKasaUtil.BankaUygulamasiYuklu = CBool_(dtFirmaSabitleri.Rows(0)("BANKA_VARMI"), False)
                YazarKasaUtil.BarkodYazdir = CBool_(dtFirmaSabitleri.Rows(0)("KASADAN_BARKOD_YAZDIR"), False)
                YazarKasaUtil.YemekCekiUygulamasiYuklu = CBool_(dtFirmaSabitleri.Rows(0)("YEMEK_CEKI"), False)
            End If

            Dim kasaOzelQ As String = String.Empty

            ' Chooses the bank list procedure by register brand: Vera, Mx, SybenoV2 and the
            ' generic family each have their own procedure. Each call passes this PC's ID.
            If Not YazarKasaUtil.Marka.NoKasa() Then
                If YazarKasaUtil.Marka = YazarKasaUtil.Markalar.Vera Then
                    kasaOzelQ = "EXEC POS_BANKA_ID_1 @PC_ID =" & Sabitler.PcId
                ElseIf YazarKasaUtil.Marka = YazarKasaUtil.Markalar.Mx Then
                    kasaOzelQ = "EXEC POS_BANKA_ID_5 @PC_ID =" & Sabitler.PcId
                ElseIf YazarKasaUtil.Marka = YazarKasaUtil.Markalar.SybenoV2 Then
                    kasaOzelQ = "EXEC POS_BANKA_ID_6 @PC_ID =" & Sabitler.PcId
                ElseIf YazarKasaUtil.Marka.IsGeneric() Then
                    kasaOzelQ = "EXEC POS_BANKA_ID_GENERIC @PC_ID =" & Sabitler.PcId
                End If
                YazarKasaUtil.BankaAqdenBankaBilgisiListesi = DataDapper.GetList(Of AdId)(kasaOzelQ)
            End If

            '*** END KASA ***
            Sabitler.DovizAldariData = Sabitler.DblLocal.GetDataTable("SELECT ID,AD FROM DOVIZ_AD").Value

            ' Must run after ZAMAN has been read into Sabitler.Zaman, because it compares the PC
            ' code against that value.
            _anaMakinaIsePcKoduZamanYaz()

            ' Mars is disabled whenever the restaurant mode resolved above is off, whatever the
            ' database says.
            If Not Sabitler.IsRestorant Then
                Sabitler.MarsVar = False
            End If

            ' Pairs each province ID with a child entry whose name begins with the province's
            ' name. SetHastable receives each pair and stores it in IlilceUstidkontrol.
            Sabitler.DblLocal.SetHastable("SELECT I1.ID AS ILID,I2.ID AS MERKEZID FROM ILILCE AS I1 INNER JOIN ILILCE AS I2 ON I1.ID =I2.USTID AND I2.AD LIKE  I1.AD + '%' AND I2.ID>0", Sabitler.IlilceUstidkontrol)
            Sabitler.NakitKasalar = Sabitler.DblLocal.FillList(Of Long)("SELECT ID FROM KASA_AD")
            Sabitler.FixFiyatlar = Sabitler.DblLocal.FillList(Of Long)("SELECT ID FROM STOK_FIYAT_AD WHERE POS_SATISTA_FIYAT_DEGISMEZ = 1")
            Sabitler.StokEkNotuVarmi = Sabitler.DblLocal.HasResult("SELECT TOP 1 ID FROM   STOK_NOTLARI").Value
            Sabitler.StokEkNotuOlanStoklar = Sabitler.DblLocal.FillList(Of Long)("SELECT DISTINCT STOK FROM  STOK_KART_NOTLARI")
            Sabitler.StokEkNotuOlanGruplar = Sabitler.DblLocal.FillList(Of Long)("SELECT DISTINCT STOK.ID FROM STOK_GRUP_NOTLARI INNER JOIN STOK ON STOK_GRUP_NOTLARI.STOK_GRUP = STOK.STOK_GRUP")
            Sabitler.StokBirlikteSatilaniOlanStoklar = Sabitler.DblLocal.FillList(Of Long)("SELECT DISTINCT STOK FROM  STOK_BIRLIKTE_SATILANLAR WHERE SECILECEKMI = 1")
            Sabitler.NotlarinGosterilmeyecegiBarkodlar = Sabitler.DblLocal.FillList(Of String)("SELECT BARKOD FROM STOK_BARKOD WHERE ISNULL(NOTLAR_GOSTERILMEZ,0) =1")

            ' Collects the names of all printers installed on this machine.
            For Each printer As Object In Drawing.Printing.PrinterSettings.InstalledPrinters
                Sabitler.TanimliYazicilar.Add(printer.ToString())
            Next

            ' Releases the fiscal register table; nothing below reads dtFirmaSabitleri.
            dtFirmaSabitleri.Dispose()

            ' Only the exact, case-sensitive value "EVET" turns the card mode on. Credentials are
            ' read only when the user-name key exists, and the password key is then read without
            ' its own check.
            If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("tekkart")) Then
                If System.Configuration.ConfigurationManager.AppSettings("tekkart") = "EVET" Then
                    Sabitler.IsTekkart = True
                    If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("tekkartKullanciAdi")) Then
                        Sabitler.TekkartKullaniciAd = System.Configuration.ConfigurationManager.AppSettings("tekkartKullanciAdi")
                        Sabitler.TekkartSifre = System.Configuration.ConfigurationManager.AppSettings("tekkartSifre")
                    End If
                End If
            End If

            If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("PrivateCardType")) Then
                Sabitler.PrivateCardType = System.Configuration.ConfigurationManager.AppSettings("PrivateCardType")
            End If

            ' Coupon use is decided only when printer "1" or "101" is defined. It then depends on
            ' whether rapor\kupon.frx exists under the startup folder. When neither printer is
            ' defined, the flag is not touched here.
            If Sabitler.HasYazici("1") OrElse Sabitler.HasYazici("101") Then
                If System.IO.File.Exists(Application.StartupPath & "\rapor\kupon.frx") Then
                    Sabitler.KuponKullanilaBilirmi.Kullanilir = True
                Else
                    Sabitler.KuponKullanilaBilirmi.Kullanilir = False
                End If
            End If

            ' Chair colours are keyed by the numbers 2 to 9 and are only set up in restaurant
            ' mode.
            If Sabitler.IsRestorant Then
                Sabitler.SandalyeRenkleri = New Dictionary(Of Integer, Color) From {
                     {2, Color.Blue},
                     {3, Color.Red},
                     {4, Color.Green},
                     {5, Color.Black},
                     {6, Color.DarkGoldenrod},
                     {7, Color.MidnightBlue},
                     {8, Color.DarkMagenta},
                     {9, Color.DarkRed}
                     }
            End If

            ' For sections, a null GARSONIYE counts as "applied". For the other flags, a null
            ' counts as "not set".
            Sabitler.DblLocal.SetLongToList("SELECT ID FROM POS_MASA WHERE USTID =0 AND ISNULL (GARSONIYE,1)=1", Sabitler.GarsoniyeUygulananBolumler)
            Sabitler.DblLocal.SetLongToList("SELECT ID FROM POS_MASA WHERE ISNULL(MASA_ADI_SORULUR,0)=1", Sabitler.MasaAdiSorulacakBolumler)
            Sabitler.DblLocal.SetLongToList("SELECT ID FROM STOK WHERE ISNULL(IKRAM_EDILEMEZ,0) = 1", Sabitler.IkramEdilemezUrunler)
            Sabitler.DblLocal.SetLongToList("SELECT ID FROM STOK WHERE ISNULL(INDIRIM_VERMEZ,0) = 1", Sabitler.IndirimYapilamazUrunler)
            Sabitler.DblLocal.SetLongToList("SELECT ID FROM STOK_FIYAT_AD WHERE ISNULL(POS_SATISTA_INDIRIM_ALMAZ,0) = 1", Sabitler.IndirimYapilamazFiyatlar)

            ' Only printers with a non-blank description are listed, sorted by that description.
            Sabitler.MutfakYazicilariListesi = DataDapper.GetList(Of MutfakYazici)("SELECT * FROM POS_YAZICI_ADLAR WHERE ISNULL(ACIKLAMA,'') <> '' ORDER BY ACIKLAMA")

            'TAKIPLI URUNLER
            TakipliUrunler.GetInstance()

            If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("MASALAR")) Then
                Sabitler.TempMaslar = System.Configuration.ConfigurationManager.AppSettings("MASALAR")
            End If

            If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("ACIK_MASALAR")) Then
                Sabitler.TempAcikMasalar = System.Configuration.ConfigurationManager.AppSettings("ACIK_MASALAR").ToString().Trim()
            End If

            If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("PAKET_SERVIS")) Then
                Sabitler.TempPaketServis = System.Configuration.ConfigurationManager.AppSettings("PAKET_SERVIS").ToString().Trim()
            End If

            If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("PARK")) Then
                Sabitler.TempPark = System.Configuration.ConfigurationManager.AppSettings("PARK").ToString().Trim()
            End If

            If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("NAKIT")) Then
                Sabitler.TempNakit = System.Configuration.ConfigurationManager.AppSettings("NAKIT").ToString().Trim()
                Sabitler.SabitText.Nakit = Sabitler.TempNakit
            End If

            If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("kartOkuyucuPortu")) Then
                Sabitler.kartOkuyucuPortu = System.Configuration.ConfigurationManager.AppSettings("kartOkuyucuPortu").ToString().Trim()
            End If

            If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("SureliTakip")) Then
                Sabitler.SureliTakip = Sabitler.Conv.CBool_(System.Configuration.ConfigurationManager.AppSettings("SureliTakip").Trim(), False)
            End If

            ' The card reader is enabled only when three conditions hold: a port is configured,
            ' ErgosisReader.dll exists relative to the current working directory, and the
            ' upper-cased port is in Sabitler.Portlar.
            If kartOkuyucuPortu.ExNotEmpty() AndAlso System.IO.File.Exists("ErgosisReader.dll") Then
                kartOkuyucuVarmi = Sabitler.Portlar.Contains(Sabitler.kartOkuyucuPortu.ToUpper())
            End If

            MobilPosInfo()

            ' With Ysl off, both the ini permission and the integration flag for that order
            ' channel are forced off.
            If Not Sabitler.Ysl Then
                Sabitler.Yetki.YemekSepetiSiparisiAlir = False
                Sabitler.YemekSepetiEntegrasyonuVarmi = False
            End If

            MaximumSatisAdetKotrolu = MaximumSatis.GetInstance()
            TatilGunleriniIsle()

            ' Sets the largest product font from the screen width. For example, a width of 1600
            ' gives 14, and anything under 1360 gives 13.
            If Sabitler.ScreenW >= 2048 Then
                UrunYaziEnbuyukFont = 16
            ElseIf Sabitler.ScreenW >= 1920 Then
                UrunYaziEnbuyukFont = 15
            ElseIf Sabitler.ScreenW >= 1360 Then
                UrunYaziEnbuyukFont = 14
            Else
                UrunYaziEnbuyukFont = 13
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each of the four mobile terminal logins is read from its own app setting. Each one that
    ''' parses adds its manager instance to MobilPosList, always in this fixed order.
    ''' </summary>
    Private Sub MobilPosInfo()
        SybenoMobilInfo = GetSybenoMobilInfo()

        If Not IsNothing(SybenoMobilInfo) Then
            MobilPosList.Add(ManageSybenoMobil.GetInstance())
        End If

        PelnovanCloudInfo = GetPelnovanCloudInfo()
        If Not IsNothing(PelnovanCloudInfo) Then
            MobilPosList.Add(ManagePelnovanCloud.GetInstance())
        End If

        InposMobilInfo = GetInposMobilInfo()
        If Not IsNothing(InposMobilInfo) Then
            MobilPosList.Add(ManageInpos.GetInstance())
        End If

        BekoMobilInfo = GetBekoMobilInfo()
        If Not IsNothing(BekoMobilInfo) Then
            MobilPosList.Add(ManageBeko.GetInstance())
        End If
    End Sub

    ''' <summary>
    ''' A missing or blank key returns Nothing, and so does JSON that fails to deserialize. In
    ''' either case the terminal is simply not added to MobilPosList.
    ''' </summary>
    Private Function GetBekoMobilInfo() As Beko.Cloud.LoginRequest
        Try
            Dim temp As String = System.Configuration.ConfigurationManager.AppSettings("bekoCloud")
            If Not String.IsNullOrWhiteSpace(temp) Then
                Dim loginInfo As Beko.Cloud.LoginRequest = JsonConvert.DeserializeObject(Of Beko.Cloud.LoginRequest)(temp)

                Return loginInfo
            End If
        Catch ex As Exception
            'Bu kısım bilerek yazılmıştır. Lütfen hiç bir şey yapmayınız.
            Return Nothing
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Same contract as the other login readers: blank or unparsable JSON gives Nothing.
    ''' </summary>
    Private Function GetSybenoMobilInfo() As SybenoMobil.LoginSybenoMobil
        Try
            Dim temp As String = System.Configuration.ConfigurationManager.AppSettings("loginSybenoMobil")
            If Not String.IsNullOrWhiteSpace(temp) Then
                Dim loginInfo As SybenoMobil.LoginSybenoMobil = JsonConvert.DeserializeObject(Of SybenoMobil.LoginSybenoMobil)(temp)

                Return loginInfo
            End If
        Catch ex As Exception
            'Bu kısım bilerek yazılmıştır. Lütfen hiç bir şey yapmayınız.
            Return Nothing
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' After parsing, a blank SourceFingerPrint is filled with a new GUID, so it differs on every
    ''' startup unless stored in the JSON. A blank LinkType defaults to "F". A JSON literal null
    ''' returns Nothing.
    ''' </summary>
    Private Function GetPelnovanCloudInfo() As PelnovanCloud.PelnovanAuth
        Try
            Dim temp As String = System.Configuration.ConfigurationManager.AppSettings("PelnovanCloud")
            If Not String.IsNullOrWhiteSpace(temp) Then
                Dim loginInfo As PelnovanCloud.PelnovanAuth = JsonConvert.DeserializeObject(Of PelnovanCloud.PelnovanAuth)(temp)

                If Not IsNothing(loginInfo) Then
                    If loginInfo.SourceFingerPrint.ExEmpty() Then loginInfo.SourceFingerPrint = Guid.NewGuid().ToString()
                    If loginInfo.LinkType.ExEmpty() Then loginInfo.LinkType = "F"

                    Return loginInfo
                End If
            End If
        Catch ex As Exception
            'Bu kısım bilerek yazılmıştır. Lütfen hiç bir şey yapmayınız.
            Return Nothing
        End Try

        Return Nothing
    End Function


    ''' <summary>
    ''' The Password field is always overwritten after parsing. A JSON literal null makes that
    ''' assignment throw, and the catch then returns Nothing.
    ''' </summary>
    Private Function GetInposMobilInfo() As LoginRequest
        Try
            Dim temp As String = System.Configuration.ConfigurationManager.AppSettings("InposCloud")
            If Not String.IsNullOrWhiteSpace(temp) Then
                Dim loginInfo As LoginRequest = JsonConvert.DeserializeObject(Of LoginRequest)(temp)
                loginInfo.Password = "<INPOS_CLOUD_PASSWORD>"
                Return loginInfo
            End If
        Catch ex As Exception
            'Bu kısım bilerek yazılmıştır. Lütfen hiç bir şey yapmayınız.
            Return Nothing
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Public and shared, so the list can be reloaded outside startup. When the flag is off,
    ''' IstihbaratiOlanUrunler is left as it was.
    ''' </summary>
    Public Shared Sub IstihbaratliUrunleriAl()
        If Sabitler.PosStokIstihbaratiDegisebilirmi Then
            IstihbaratiOlanUrunler = DataDapper.GetList(Of IdAdDto)("EXEC STOK_ISTIHBARAT")
        End If
    End Sub

    ''' <summary>
    ''' On the server machine only, a PC code that differs from the stored ZAMAN is written back and
    ''' ISLEM_SIRA_NO is reset to 1 in the same statement, with quotes doubled in the literal.
    ''' </summary>
    Private Sub _anaMakinaIsePcKoduZamanYaz()
        If IsServer() Then
            If PcKod <> Sabitler.Zaman Then
                Sabitler.DblLocal.SaveRow("UPDATE FIRMASABITLERI SET ISLEM_SIRA_NO=1, ZAMAN='" + Replace(Sabitler.PcKod, "'", "''") + "'", True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Looks up the undefined-product barcode with the current PosStokArama search and
    ''' VarsayilanFiyatId on the LOCAL connection. No match clears the barcode. An empty barcode
    ''' skips the lookup.
    ''' </summary>
    Private Sub TanimsizBarkodUrununuDogrula()
        If Sabitler.TanimsizUrunBarkodu.ExNotEmpty() Then
            Dim stokAramaParam As StokAramaParametter = New StokAramaParametter(Sabitler.PosStokArama, Sabitler.TanimsizUrunBarkodu) With {
                .Sureden = False,
                .FiyatId = Sabitler.VarsayilanFiyatId
            }

            Dim data As StokArama = DataDapper.GetValue(Of StokArama)(stokAramaParam.ToString(), True, 600, "LOCAL")

            If IsNothing(data) Then Sabitler.TanimsizUrunBarkodu = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' The message is shown as given, without translation, and the End statement then stops the
    ''' process. Callers can therefore treat this as never returning.
    ''' </summary>
    Private Sub BilgilendirProgramiKapat(messsage As String)
        Using frm As BilgilendirFrm = New BilgilendirFrm()
            frm.metinLabel.Text = messsage
            frm.ShowDialog()
        End Using

        End
    End Sub

    ''' <summary>
    ''' Appends every row of HEDIYE_CEKI_URETIM_LIMITLERI after the pair from the settings row. The
    ''' query has no ORDER BY, so the order of the added pairs follows the database.
    ''' </summary>
    Private Shared Sub HediyeCekiEklimitler()
        Using dtLimitler As Utility.ResultDataTable = Sabitler.DblLocal.GetDataTable("SELECT URETIM_LIMITI,URETILECEK_TUTAR FROM HEDIYE_CEKI_URETIM_LIMITLERI")
            If dtLimitler.NotNothing() Then
                For i As Integer = 0 To dtLimitler.Value.Rows.Count - 1
                    Sabitler.HediyeCekiLimitleri.Add(New HediyeCekibilgi() With {
                        .UretimLimiti = CDec_(dtLimitler.Value.Rows(i)("URETIM_LIMITI"), 0.0),
                        .UretilecekTutar = CDec_(dtLimitler.Value.Rows(i)("URETILECEK_TUTAR"), 0.0)
                        })
                Next
            End If
        End Using
    End Sub

    ''' <summary>
    ''' The TERAZITARTIMBAYRAGI column is split on commas. An entry whose trimmed length is not
    ''' exactly 2 is dropped, and a blank column yields an empty list.
    ''' </summary>
    Private Shared Function TeraziTartimBayraklariniAta(rs As DataRow) As List(Of String)
        Dim listBayraklar As List(Of String) = New List(Of String)
        Dim bayrakStr = Split(rs("TERAZITARTIMBAYRAGI").ToString().Trim(), ",")

        For Each itm As String In bayrakStr
            If itm.Trim().Length = 2 Then
                listBayraklar.Add(itm.Trim())
            End If
        Next

        Return listBayraklar
    End Function
End Class
