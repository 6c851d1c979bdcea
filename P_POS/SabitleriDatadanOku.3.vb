' Loads the POS program's startup settings into the shared Sabitler members. It first runs two
' integrity checks that close the programs on failure and launches a helper executable. It then
' reads one firm-settings row from POS_FIRMA_SABITLARI and values from genel.ini, then the per-PC
' cash-register row. From these it derives rounding steps and number formats, builds bank POS
' lookups, loads receipt-type, currency and special-code tables, and collects printers and app
' settings. The class keeps no state of its own: every result goes into Sabitler or back to the
' database. Several failure paths end the whole process with End instead of returning.
Imports System.ServiceModel
Imports System.Configuration
Imports P_POS.MyResources
Imports DevExpress.XtraEditors.Mask
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors
Imports DevExpress.Data.Summary
Imports IntegrationCore
Imports Ortak

''' <summary>
''' Holds no fields. The public method does all the loading, and the two private helpers close the
''' programs and start the helper executable.
''' </summary>
Public Class SabitleriDatadanOku
    ''' <summary>
    ''' The order of steps matters. The rounding counts are read from the firm row, then overridden
    ''' by the cash-register brand and the e-invoice flags. Only after that are the rounding steps,
    ''' format strings and fixed amounts derived. Moving a step earlier would make it use values
    ''' that are not final.
    ''' </summary>
    Public Sub SabitleriDatadanAl()
        ' Assigning the property replaces the process-wide protocol set with exactly TLS 1.0, 1.1
        ' and 1.2, which then applies to later outgoing secure connections.
        System.Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls Or Net.SecurityProtocolType.Tls11 Or Net.SecurityProtocolType.Tls12
        ' If the computed hash of the helper executable differs from the fixed value, the splash
        ' is closed, a message is shown with a translated title, and both programs are closed. The
        ' method then returns without loading any settings.
        If Not OrtakModule.HashFromFile(Application.StartupPath & "\MicrosoftCodeAnalysisCSharpWorkspacs.exe") = "EF0C681A9D10A1535A9FE73948530FEE" Then
            SplashScreenManagerr.CloseSplashScreen()
            MsgBox("File not found", vbOKOnly, Sabitler.Dil.Cevir("LISANS_IHLALI"))
            ProgramlariKapat()
            Exit Sub
        End If

        ' Any trigger whose definition mentions FIRMASABITLERI fails this check, except the one
        ' named trigger, as does any trigger whose definition is NULL or empty. Such a hit is
        ' handled exactly like a failed hash check.
        If Sabitler.DblLocal.IsFind("SELECT T.object_id ,t.name,m.definition FROM sys.triggers t inner join sys.all_sql_modules m on t.object_id=m.object_id where (m.definition like '%FIRMASABITLERI%' AND t.name NOT IN ('STOK_STOK_BIRIM_FIYAT_ARSIVLE')) OR ISNULL(m.definition,'') =''") Then
            SplashScreenManagerr.CloseSplashScreen()
            MsgBox("T", vbOKOnly, Sabitler.Dil.Cevir("LISANS_IHLALI"))
            ProgramlariKapat()
            Exit Sub
        End If


        ' Runs only after both checks pass, so the hashed file is the one that gets started.
        KontrolExeyiCalistir()

        ' The ini reader is used only after the firm row is processed, for copy counts, device
        ' paths, ports and order permissions.
        Dim t2 As New IniFiles("genel.ini")

        Dim dataTableData As DataTable
        Dim tutar As Decimal = 0.0

        ' Only the first row is read. When the result is Nothing or empty, the Else branch at the
        ' end shows an update message and terminates.
        dataTableData = Sabitler.DblLocal.GetDataTable("EXEC POS_FIRMA_SABITLARI")
        If Not IsNothing(dataTableData) AndAlso dataTableData.Rows.Count > 0 Then
            Sabitler.Zaman = dataTableData.Rows(0).Item("ZAMAN").ToString
            ' A default customer of zero, or one with no matching CARI row, shows a dialog and
            ' ends the process with End. Nothing after this point runs in that case.
            Sabitler.VarsayilanCari = CLng_(dataTableData.Rows(0).Item("VARSAYILANCARI"), 0)
            If Sabitler.VarsayilanCari = 0 OrElse
                Not DblLocal.IsFind("SELECT ID FROM CARI WHERE ID=" & Sabitler.VarsayilanCari) Then

                Using frm As New BilgilendirFrm
                    frm.METIN.Text = "VARSAYILAN_CARIYI_SECINIZ".ToString
                    frm.ShowDialog()
                End Using
                End
            End If
            ' Reached only when the customer exists, so the CARI_ADRES lookup always uses a valid
            ' customer id.
            Sabitler.VarsayilanCariAdres = DblLocal.GetLong("SELECT ID FROM CARI_ADRES WHERE CARI=" & Sabitler.VarsayilanCari)
            Sabitler.R = CBool_(dataTableData.Rows(0).Item("R"), False)
            Sabitler.P = CBool_(dataTableData.Rows(0).Item("P"), False)
            Sabitler.Km = CBool_(dataTableData.Rows(0).Item("KM"), False)
            ' With both R and P false, the process ends at once and no message is shown.
            If Sabitler.R = False And Sabitler.P = False Then
                End
            End If
            ' When R is off, both restaurant flags are forced false and ConRestorant's earlier
            ' value is discarded. When R is on, RestorantMi copies whatever ConRestorant holds at
            ' this moment.
            If Sabitler.R = False Then
                Sabitler.RestorantMi = False
                Sabitler.ConRestorant = False
            Else
                Sabitler.RestorantMi = Sabitler.ConRestorant
            End If


            Sabitler.CariIskontosuIcinFisAltLimiti = CDec_(dataTableData.Rows(0).Item("CARI_ISKONTOSU_ICIN_FIS_ALT_LIMITI"), 0)
            Sabitler.EFaturaFirmaKodu = dataTableData.Rows(0).Item("E_FATURA_FIRMA_KODU").ToString()
            Sabitler.EFaturaKullaniciAdi = dataTableData.Rows(0).Item("E_FATURA_KULLANICI_ADI").ToString()
            Sabitler.EFaturaSifre = dataTableData.Rows(0).Item("E_FATURA_SIFRE").ToString()
            Sabitler.EFaturaTipi = CInt_(dataTableData.Rows(0).Item("E_FATURA_TIPI"), 0)

            ' Decimal count for line amounts. The YuvarlamasayisiAlt value read next is the count
            ' for totals. Both may be overridden at the brand and e-invoice checks before the
            ' rounding steps are derived from them.
            Sabitler.Yuvarlamasayisi = CInt_(dataTableData.Rows(0).Item("POS_YUVARLAM_HANESI"), 0)

            Sabitler.YuvarlamasayisiAlt = CInt_(dataTableData.Rows(0).Item("POS_ALT_YUVARLAM_HANESI"), 0)

            Sabitler.FirmaAdi = dataTableData.Rows(0).Item("AD").ToString()
            ' Name priority: the trimmed TABELE_ADI when it is not blank, else AD, else the fixed
            ' fallback on the next line.
            If dataTableData.Rows(0).Item("TABELE_ADI").ToString.Trim <> "" Then
                Sabitler.FirmaAdi = dataTableData.Rows(0).Item("TABELE_ADI").ToString.Trim
            End If
            If Sabitler.FirmaAdi.Trim = "" Then Sabitler.FirmaAdi = "Erp12"
            Sabitler.DevirMasrafKarti = Clng_(dataTableData.Rows(0).Item("DEVIR_MASRAF_KARTI"), 0)

            Sabitler.PosGarsoniyeUrunu = dataTableData.Rows(0).Item("POS_GARSONIYE_URUNU").ToString.Trim

            Sabitler.HediyeCekiBarkodu = dataTableData.Rows(0).Item("HEDIYE_CEKI_BARKODU").ToString

            Sabitler.PosGarsoniyeFiyati = CDec_(dataTableData.Rows(0).Item("POS_GARSONIYE_FIYATI"), 0)
            Sabitler.PosGarsoniyeKisiSayisindan = CBool_(dataTableData.Rows(0).Item("POS_GARSONIYE_KISI_SAYISINDAN"), False)
            Sabitler.MerkeziPaketSestemi = CBool_(dataTableData.Rows(0).Item("MERKEZI_PAKET_SESTEMI"), False)
            Sabitler.LokasyonStokKisitlamasiVarmi = CBool_(dataTableData.Rows(0).Item("LOKASYON_STOK_KISITLAMASI_VARMI"), False)
            Sabitler.PosHizliVarsayilanBirim = CBool_(dataTableData.Rows(0).Item("POS_HIZLI_VARSAYILAN_BIRIM"), False)
            Sabitler.DepFisleriniHariciYaziciyaYaz = CBool_(dataTableData.Rows(0).Item("DEP_FISLERINI_HARICI_YAZICIYA_YAZ"), False)
            Sabitler.HediyeCekiUretimi = CBool_(dataTableData.Rows(0).Item("HEDIYE_CEKI_URETIMI"), False)
            Sabitler.HediyeCekiUretimLimiti = CDec_(dataTableData.Rows(0).Item("HEDIYE_CEKI_URETIM_LIMITI"), 0)
            Sabitler.HediyeCekiUretimTutari = CDec_(dataTableData.Rows(0).Item("HEDIYE_CEKI_URETIM_TUTARI"), 0)
            Sabitler.HediyeCekiUretimLimitiKatlariKullanilir = CBool_(dataTableData.Rows(0).Item("HEDIYE_CEKI_URETIM_LIMITI_KATLARI_KULLANILIR"), False)
            ' GarsoniyeVarmi is only ever set to True here, never False. It requires a positive
            ' price and a product code that is neither empty nor "0"; otherwise the flag keeps its
            ' earlier value.
            If Sabitler.PosGarsoniyeFiyati > 0 AndAlso Sabitler.PosGarsoniyeUrunu <> "" AndAlso Sabitler.PosGarsoniyeUrunu <> "0" Then
                Sabitler.GarsoniyeVarmi = True
            End If
            Sabitler.PosKisisayisiZorunlu = CBool_(dataTableData.Rows(0).Item("POS_KISISAYISI_ZORUNLU"), False)

            Sabitler.PosIsk1 = CInt_(dataTableData.Rows(0).Item("POS_ISK_1"), 0)
            Sabitler.PosIsk2 = CInt_(dataTableData.Rows(0).Item("POS_ISK_2"), 0)
            Sabitler.PosIsk3 = CInt_(dataTableData.Rows(0).Item("POS_ISK_3"), 0)
            Sabitler.PosIsk4 = CInt_(dataTableData.Rows(0).Item("POS_ISK_4"), 0)
            Sabitler.PosArt1 = CInt_(dataTableData.Rows(0).Item("POS_ART_1"), 0)
            Sabitler.PosArt2 = CInt_(dataTableData.Rows(0).Item("POS_ART_2"), 0)
            Sabitler.PosArt3 = CInt_(dataTableData.Rows(0).Item("POS_ART_3"), 0)
            Sabitler.PosArt4 = CInt_(dataTableData.Rows(0).Item("POS_ART_4"), 0)

            ' Overwrites the untrimmed value read earlier. The e-invoice check below and the
            ' receipt-type filter near the end therefore see the trimmed code.
            Sabitler.EFaturaFirmaKodu = dataTableData.Rows(0).Item("E_FATURA_FIRMA_KODU").ToString.Trim

            Sabitler.EFatura = CBool_(dataTableData.Rows(0).Item("E_FATURA"), False)
            ' A non-blank company code turns e-invoice on even when the E_FATURA column is false.
            ' E-archive is then kept only while e-invoice is on. Example: E_FATURA 0, code "ABC",
            ' E_ARSIV 1 gives EFatura True and EArsiv True. E_FATURA 0, blank code, E_ARSIV 1
            ' gives both False.
            If Sabitler.EFatura = False AndAlso Sabitler.EFaturaFirmaKodu.Trim <> "" Then
                Sabitler.EFatura = True
            End If
            Sabitler.EArsiv = CBool_(dataTableData.Rows(0).Item("E_ARSIV"), False)
            If Sabitler.EFatura = False Then Sabitler.EArsiv = False
            ' The "##,###" pattern groups digits with the current culture's separator, so 1500
            ' becomes "1,500" or "1.500" depending on culture. Because all placeholders are #, a
            ' value of 0 formats as an empty string.
            Sabitler.PosPara1 = Format(CInt_(dataTableData.Rows(0).Item("POS_PARA_1"), 0), "##,###")
            Sabitler.PosPara5 = Format(CInt_(dataTableData.Rows(0).Item("POS_PARA_5"), 0), "##,###")
            Sabitler.PosPara10 = Format(CInt_(dataTableData.Rows(0).Item("POS_PARA_10"), 0), "##,###")
            Sabitler.PosPara20 = Format(CInt_(dataTableData.Rows(0).Item("POS_PARA_20"), 0), "##,###")
            Sabitler.PosPara50 = Format(CInt_(dataTableData.Rows(0).Item("POS_PARA_50"), 0), "##,###")
            Sabitler.PosPara100 = Format(CInt_(dataTableData.Rows(0).Item("POS_PARA_100"), 0), "##,###")
            Sabitler.PosPara200 = Format(CInt_(dataTableData.Rows(0).Item("POS_PARA_200"), 0), "##,###")


            ' Stored as text for now. Both fixed amounts are rounded again near the end, once the
            ' total rounding step exists.
            tutar = CDec_(dataTableData.Rows(0).Item("POS_SABIT_TUTAR_1"), 0)
            Sabitler.PosSabitTutar1 = tutar.ToString
            tutar = CDec_(dataTableData.Rows(0).Item("POS_SABIT_TUTAR_2"), 0)
            Sabitler.PosSabitTutar2 = tutar.ToString

            Sabitler.R = CBool_(dataTableData.Rows(0).Item("R"), False)
            Sabitler.P = CBool_(dataTableData.Rows(0).Item("P"), False)

            Sabitler.Re = CBool_(dataTableData.Rows(0).Item("RE"), False)
            Sabitler.Rt = CBool_(dataTableData.Rows(0).Item("RT"), False)

            Sabitler.MarsVar = CBool_(dataTableData.Rows(0).Item("MARS"), False)

            Sabitler.PosCarpan5 = CDec_(dataTableData.Rows(0).Item("CARPAN_5"), 0)
            Sabitler.PosCarpan6 = CDec_(dataTableData.Rows(0).Item("CARPAN_6"), 0)
            Sabitler.PosCarpan7 = CDec_(dataTableData.Rows(0).Item("CARPAN_7"), 0)

            Sabitler.HediyeCekiKullanimLimiti = CDec_(dataTableData.Rows(0).Item("HEDIYE_CEKI_KULLANIM_LIMITI"), 0)
            Sabitler.FisLimiti = CDec_(dataTableData.Rows(0).Item("FIS_LIMITI"), 0)
            ' A zero limit becomes 800 in memory and is also written back. The UPDATE has no WHERE
            ' clause, so it sets every FIRMASABITLERI row.
            If Sabitler.FisLimiti = 0 Then
                Sabitler.FisLimiti = 800
                DblLocal.SaveRow("UPDATE FIRMASABITLERI SET FIS_LIMITI = 800", True)
            End If


            Sabitler.MusteriKartBaslangici = dataTableData.Rows(0).Item("POS_MUSTERI_KARTI_BASLANGICI").ToString.Trim
            Sabitler.PosMusteriOzelGunIndirimOrani = CInt_(dataTableData.Rows(0).Item("POS_MUSTERI_OZEL_GUN_INDIRIM_ORANI"), 0)
            Sabitler.PosMutfakYaziciPc = Clng_(dataTableData.Rows(0).Item("POS_MUTFAK_YAZICI_PC"), 0)
            Sabitler.IlIlce = Clng_(dataTableData.Rows(0).Item("ILILCE"), 0)
            Sabitler.VarsayilanFiyatId = Clng_(dataTableData.Rows(0).Item("STOK_FIYAT_AD_VARSAYILAN"), 0)
            Sabitler.VarsayilanCariGrup = Clng_(dataTableData.Rows(0).Item("VARSAYILAN_CARI_GRUP"), 0)

            Sabitler.Teraziadetbayragi = dataTableData.Rows(0).Item("TERAZIADETBAYRAGI").ToString()
            Sabitler.Terazitutarbayragi = dataTableData.Rows(0).Item("TERAZITUTARBAYRAGI").ToString()
            ' Split on commas. An empty column gives a one-element array holding an empty string,
            ' not an empty array.
            Sabitler.Terazitartimbayragi = Split(dataTableData.Rows(0).Item("TERAZITARTIMBAYRAGI").ToString(), ",")

            Sabitler.PuaninParasalKarsiligi = CDec_(dataTableData.Rows(0).Item("PUANIN_PARASAL_KARSILIGI"), 0)
            Sabitler.FiyatSorulacakBirim = Clng_(dataTableData.Rows(0).Item("FIYAT_SORULACAK_BIRIM"), 0)
            Sabitler.DovizAdId = Clng_(dataTableData.Rows(0).Item("DOVIZ_AD").ToString(), 0)
            Sabitler.IslemSiraNo = CInt_(dataTableData.Rows(0).Item("ISLEM_SIRA_NO").ToString(), 0)

            Sabitler.PosFaturaMakbuzOnizle = CBool_(dataTableData.Rows(0).Item("POS_FATURA_MAKBUZ_ONIZLE"), False)
            Sabitler.PosMakbuzYazdirilirMi = CBool_(dataTableData.Rows(0).Item("POS_MAKBUZ_YAZDIRILIR_MI"), False)
            Sabitler.PostaSatirBirlestirme = CBool_(dataTableData.Rows(0).Item("POSTA_SATIR_BIRLESTIRME"), False)
            Sabitler.PostaKisaSifre = CBool_(dataTableData.Rows(0).Item("POSTA_KISA_SIFRE"), False)
            Sabitler.PosRenkBeden = CBool_(dataTableData.Rows(0).Item("PRB"), False)
            Sabitler.SatisFiyatiniPersonelFiyatindanAlir = CBool_(dataTableData.Rows(0).Item("SATIS_FIYATINI_PERSONEL_FIYATINDAN_ALIR"), False)
            Sabitler.SaticiSecmekMecburmu = CBool_(dataTableData.Rows(0).Item("SATICI_SECMEK_MECBURMU"), False)
            ' PosStokArama is changed only when the colour-size flag is on; otherwise it keeps its
            ' current value.
            If Sabitler.PosRenkBeden = True Then
                Sabitler.PosStokArama = "POS_STOK_ARAMA_RENK_BEDEN"
            End If
            Sabitler.MarsTaMutfagaTumuUrunleriGonder = CBool_(dataTableData.Rows(0).Item("MARS_TA_MUTFAGA_TUMU_URUNLERI_GONDER"), False)

            Sabitler.Kackullanici = Sabitler.IslemSiraNo
            Sabitler.PosMiktar = CBool_(dataTableData.Rows(0).Item("POS_MIKTAR"), False)
            Sabitler.PosHizliMenuSectigimSirada = CBool_(dataTableData.Rows(0).Item("POS_HIZLI_MENU_SECTIGIM_SIRADA"), False)
            Sabitler.PosTeraziYoksaTutar = CBool_(dataTableData.Rows(0).Item("POS_TERAZI_YOKSA_TUTAR"), False)
            Sabitler.TahsilattanSonraKasayaYaz = CBool_(dataTableData.Rows(0).Item("KASAYA_YAZDIRDIKTAN_SONRA_MUTFAK"), False)
            Sabitler.UrnuParcalarken1Ebol = CBool_(dataTableData.Rows(0).Item("URNU_PARCALARKEN_1_EBOL"), False)
            Sabitler.MasaKartBaslangici = dataTableData.Rows(0).Item("MASA_KART_BASLANGICI").ToString.Trim
            Sabitler.PersonelKartBaslangici = dataTableData.Rows(0).Item("PERSONEL_KART_BASLANGICI").ToString.Trim
            Sabitler.PosLokasonFiyatlariCariFiyatlariniEzer = CBool_(dataTableData.Rows(0).Item("POS_LOKASON_FIYATLARI_CARI_FIYATLARINI_EZER"), False)
            Sabitler.PosFisteSonBakiyeYazilirMi = CBool_(dataTableData.Rows(0).Item("POS_FISTE_SON_BAKIYE_YAZILIR_MI"), False)
            Sabitler.PosRaporlardaYaziciSor = CBool_(dataTableData.Rows(0).Item("POS_RAPORLARDA_YAZICI_SOR"), False)
            Sabitler.PosLogTemizleme = CBool_(dataTableData.Rows(0).Item("POS_LOG_TEMIZLEME"), False)
            Sabitler.RetoranttaBirimcarpanlariniGosterme = CBool_(dataTableData.Rows(0).Item("RETORANTTA_BIRIMCARPANLARINI_GOSTERME"), False)
            Sabitler.PostaTahsilatLokasyonBakiyesineBakar = CBool_(dataTableData.Rows(0).Item("POSTA_TAHSILAT_LOKASYON_BAKIYESINE_BAKAR"), False)
            Sabitler.PosStokAramaLokasyonFiyat = CBool_(dataTableData.Rows(0).Item("POS_STOK_ARAMA_LOKASYON_FIYAT"), False)
            Sabitler.PaketAdisyonundaParkEt = CBool_(dataTableData.Rows(0).Item("PAKET_ADISYONUNDA_PARK_ET"), False)
            Sabitler.IptalAdisyonu = CBool_(dataTableData.Rows(0).Item("IPTAL_ADISYONU"), False)
            Sabitler.MutfakIptalleriAdisyonYazicisindanDaCikar = CBool_(dataTableData.Rows(0).Item("MI_ADISYON_YAZICISINDANDA_CIKAR"), False)

            Sabitler.PosSatislarindaVarsayilanFisTuru = CInt_(dataTableData.Rows(0).Item("POS_SATISLARINDA_VARSAYILAN_FIS_TURU"), 0)
            Sabitler.PosEkranindaSadeceVarsayilanAdresler = CBool_(dataTableData.Rows(0).Item("POS_EKRANINDA_SADECE_VARSAYILAN_ADRESLER"), False)
            Sabitler.PosTahsilattaParayaKonumlan = CBool_(dataTableData.Rows(0).Item("POS_TAHSILATTA_PARAYA_KONUMLAN"), False)
            Sabitler.PosSatirKdvBirim = CBool_(dataTableData.Rows(0).Item("POS_SATIR_BARKOD_KDV_BIRIM"), False)
            Sabitler.PosSatirBarkod = CBool_(dataTableData.Rows(0).Item("POS_SATIR_BARKOD"), False)
            Sabitler.UrunlerleAltGrup = CBool_(dataTableData.Rows(0).Item("URUNLERLE_ALT_GRUP"), False)

            Sabitler.PosSatirSaat = CBool_(dataTableData.Rows(0).Item("POS_SATIR_SAAT"), False)
            Sabitler.PosSatirGarson = CBool_(dataTableData.Rows(0).Item("POS_SATIR_GARSON"), False)
            Sabitler.TahsilatEkranindaDovizKurlariGozukurmu = CBool_(dataTableData.Rows(0).Item("POS_TAHSILAT_EKRANINDA_DOVIZ"), False)

            Sabitler.MasaTasimadaAcikMasaKontrolu = CBool_(dataTableData.Rows(0).Item("MASA_TASIMADA_ACIK_MASA"), False)
            Sabitler.MasaKapatmadaAcikMasaKotrolu = CBool_(dataTableData.Rows(0).Item("MASA_KAPATMADA_ACIK_MASA"), False)
            ' The password length is the one value in this block that is passed 6 instead of 0 or
            ' False.
            Sabitler.SifreUzunlugu = CInt_(dataTableData.Rows(0).Item("POS_SIFRE_UZUNLUGU"), 6)
            Sabitler.DovizKurSecimiId = Clng_(dataTableData.Rows(0).Item("DOVIZ_KUR_SECIMI"), 0)
            Sabitler.AltUrunSecildigindeEkraniKapat = CBool_(dataTableData.Rows(0).Item("ALT_URUN_SECILDIGINDE_EKRANI_KAPAT"), False)
            Sabitler.GrupNotlariOtomatikAcilir = CBool_(dataTableData.Rows(0).Item("GRUP_NOTLARI_OTOMATIK_ACILIR"), False)
            Sabitler.CariKartBaslangicKoduOlmadanCariArama = CBool_(dataTableData.Rows(0).Item("CARI_KART_BASLANGIC_KOTROLU"), False)

            Sabitler.HediyeCekiGecerlilikSuresi = CInt_(dataTableData.Rows(0).Item("HEDIYE_CEKI_GECERLILIK_SURESI"), 0)
            Sabitler.NorsatiaStatus = CInt_(dataTableData.Rows(0).Item("NORSATIA_STATUS"), 0)
            ' A validity of zero days is replaced by 365. Any other value, including a negative
            ' one, is kept as read.
            If Sabitler.HediyeCekiGecerlilikSuresi = 0 Then Sabitler.HediyeCekiGecerlilikSuresi = 365

            Sabitler.HediyeCekiKullanildiysaUretme = CBool_(dataTableData.Rows(0).Item("HEDIYE_CEKI_KULLANILDIYSA_URETME"), False)
            ' The automatic Z report is set up only when OTOMATIK_Z_ALINIR is true. Its print type
            ' is read only when printing is enabled and stays 0 otherwise. The trigger time is
            ' today's date with the stored hour and minute, so hour 23 and minute 30 give today at
            ' 23:30:00. The Date constructor throws ArgumentOutOfRangeException for an hour above
            ' 23 or a minute above 59.
            Dim otomatikZAlinir = CBool_(dataTableData.Rows(0).Item("OTOMATIK_Z_ALINIR"), False)
            If otomatikZAlinir Then
                Dim otomatikzyadirilirmi = CBool_(dataTableData.Rows(0).Item("OTOMATIK_Z_YAZDIRILIR"), False)
                Dim otomatikzturu As Long = 0
                If otomatikzyadirilirmi Then
                    otomatikzturu = Clng_(dataTableData.Rows(0).Item("OTOMATIK_Z_TURU"), 0)
                End If
                Sabitler.OtomatikZRaporu = OtomatikZRaporuAl.GetInstance(New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, CInt_(dataTableData.Rows(0).Item("POS_OTOMATIK_Z_SAATI"), 0), CInt_(dataTableData.Rows(0).Item("POS_OTOMATIK_Z_DAKIKASI"), 0), 0), otomatikzyadirilirmi, otomatikzturu)
            End If
            Sabitler.EskiFisBarkoduOkutulmadanIadeYapilmaz = CBool_(dataTableData.Rows(0).Item("ESKI_FIS_BARKODU_OKUTULMADAN_IADE_YAPILMAZ"), False)
            Sabitler.NorsatiaPaketKod = dataTableData.Rows(0).Item("NORSATIA_PAKET").ToString

            ' Each colour is replaced only when its column is not blank. A blank column leaves the
            ' colour Sabitler already holds.
            If dataTableData.Rows(0).Item("MASA_RENK_BOS").ToString.Trim <> "" Then
                Sabitler.MasaBos = Sabitler.ColorTranslatorFromHtml(dataTableData.Rows(0).Item("MASA_RENK_BOS").ToString)
            End If
            If dataTableData.Rows(0).Item("MASA_RENK0030").ToString.Trim <> "" Then
                Sabitler.Masa030 = Sabitler.ColorTranslatorFromHtml(dataTableData.Rows(0).Item("MASA_RENK0030").ToString)
            End If
            If dataTableData.Rows(0).Item("MASA_RENK3060").ToString.Trim <> "" Then
                Sabitler.Masa3060 = Sabitler.ColorTranslatorFromHtml(dataTableData.Rows(0).Item("MASA_RENK3060").ToString)
            End If
            If dataTableData.Rows(0).Item("MASA_RENK6090").ToString.Trim <> "" Then
                Sabitler.Masa6090 = Sabitler.ColorTranslatorFromHtml(dataTableData.Rows(0).Item("MASA_RENK6090").ToString)
            End If
            If dataTableData.Rows(0).Item("MASA_RENK_90ARTI").ToString.Trim <> "" Then
                Sabitler.Masa90Arti = Sabitler.ColorTranslatorFromHtml(dataTableData.Rows(0).Item("MASA_RENK_90ARTI").ToString)
            End If
            If dataTableData.Rows(0).Item("MASA_RENK_SON_ISLEM").ToString.Trim <> "" Then
                Sabitler.MasaSonIslem = Sabitler.ColorTranslatorFromHtml(dataTableData.Rows(0).Item("MASA_RENK_SON_ISLEM").ToString)
            End If
            If dataTableData.Rows(0).Item("MASA_RENK_ADISYON_YAZILDI").ToString.Trim <> "" Then
                Sabitler.MasaRenkAdisyonYazildi = Sabitler.ColorTranslatorFromHtml(dataTableData.Rows(0).Item("MASA_RENK_ADISYON_YAZILDI").ToString)
            End If
            If dataTableData.Rows(0).Item("MASA_RENK_MOUSE_DOWN").ToString.Trim <> "" Then
                Sabitler.MasaRenkMouseDown = Sabitler.ColorTranslatorFromHtml(dataTableData.Rows(0).Item("MASA_RENK_MOUSE_DOWN").ToString)
            End If
            If dataTableData.Rows(0).Item("MASA_RENK_REZERVASYON").ToString.Trim <> "" Then
                Sabitler.MasaRenkRezervasyon = Sabitler.ColorTranslatorFromHtml(dataTableData.Rows(0).Item("MASA_RENK_REZERVASYON").ToString)
            End If
            If dataTableData.Rows(0).Item("SECILI_URUN_RENK").ToString.Trim <> "" Then
                Sabitler.SeciliUrunRenk = Sabitler.ColorTranslatorFromHtml(dataTableData.Rows(0).Item("SECILI_URUN_RENK").ToString)
            End If

            Sabitler.SifreKaristirma = CBool_(dataTableData.Rows(0).Item("SIFRE_KARISTIRMA"), False)

            ' A currency-rate choice of zero is replaced by 2.
            If Sabitler.DovizKurSecimiId = 0 Then Sabitler.DovizKurSecimiId = 2

            Sabitler.IskontoTanimlariKullanilirmi = CBool_(dataTableData.Rows(0).Item("ISKONTO_TANIMLARI_KULLANILIR"), False)
            Sabitler.ZayiGorunurmu = CBool_(dataTableData.Rows(0).Item("POS_EKRANINDA_ZAYI"), False)

            ' KendiYazicisi ends up as either the fixed suffix string or an empty string.
            Dim yaziciTercihi As Boolean = CBool_(dataTableData.Rows(0).Item("BIRLIKTE_SATILANLARI_KENDI_YAZICISI"), False)

            If yaziciTercihi Then
                Sabitler.KendiYazicisi = "_KENDI_YAZICISI"
            Else
                Sabitler.KendiYazicisi = ""
            End If

            Sabitler.YuzTanima = CBool_(dataTableData.Rows(0).Item("YUZ_TANIMA"), False)
        Else
            ' Reached when the firm-settings procedure returns nothing or no rows. A message asks
            ' for an update and End terminates the process.
            Using frm As New BilgilendirFrm
                frm.METIN.Text = ("Error 1000(FIRMASABITLERI) Güncelleme yapınız").ToString
                frm.ShowDialog()
            End Using
            End
        End If


        ' The point-card id is reset to 0 on every load.
        Sabitler.PuanKartId = 0

        ' Each copy count comes from the ANA section. Adisyon, etiket, mutfak, fatura, irsaliye
        ' and gider pusulasi counts raise zero to 1. RaporKopyaSayisi has no such step, so it can
        ' stay 0.
        Sabitler.AdisyonKopyaSayisi = CInt_(t2.GetInteger("ANA", "ADISYON_KOPYA_SAYISI", 1), 0)
        If Sabitler.AdisyonKopyaSayisi = 0 Then Sabitler.AdisyonKopyaSayisi = 1

        Sabitler.EtiketKopyaSayisi = CInt_(t2.GetInteger("ANA", "ETIKET_KOPYA_SAYISI", 1), 0)
        If Sabitler.EtiketKopyaSayisi = 0 Then Sabitler.EtiketKopyaSayisi = 1
        Sabitler.EszamalamaEtiketId = Clng_(t2.GetInteger("ANA", "VARSAYILAN_ETKET_ID", 0), 0)

        Sabitler.RaporKopyaSayisi = CInt_(t2.GetInteger("ANA", "RAPOR_KOPYA_SAYISI", 1), 0)

        Sabitler.MutfakKopyaSayisi = CInt_(t2.GetInteger("ANA", "MUTFAK_KOPYA_SAYISI", 1), 0)
        If Sabitler.MutfakKopyaSayisi = 0 Then Sabitler.MutfakKopyaSayisi = 1


        Sabitler.FaturaKopyaSayisi = CInt_(t2.GetInteger("ANA", "FATURA_KOPYA_SAYISI", 1), 0)
        If Sabitler.FaturaKopyaSayisi = 0 Then Sabitler.FaturaKopyaSayisi = 1

        Sabitler.IrsaliyeKopyaSayisi = CInt_(t2.GetInteger("ANA", "IRSALIYE_KOPYA_SAYISI", 1), 0)
        If Sabitler.IrsaliyeKopyaSayisi = 0 Then Sabitler.IrsaliyeKopyaSayisi = 1


        Sabitler.GiderPusulasiKopyaSayisi = CInt_(t2.GetInteger("ANA", "GIDER_PUSULASI_KOPYA_SAYISI", 1), 0)
        If Sabitler.GiderPusulasiKopyaSayisi = 0 Then Sabitler.GiderPusulasiKopyaSayisi = 1

        ' The default of a single space is trimmed, so a missing key yields an empty string for
        ' the RM60 code and path.
        Sabitler.DigiDosyaBaslangici = Trim(t2.GetString("RM60", "KOD", " "))
        Sabitler.DigiDosyaYolu = Trim(t2.GetString("RM60", "DOSYA_YOLU", " "))
        Sabitler.BizerbaDosyaYolu = Trim(t2.GetString("BIZERBA", "DOSYA_YOLU", "C:\Market\ticket.log"))
        Sabitler.Dotmatrix = Trim(t2.GetString("ANA", "EPSON", "HAYIR"))


        ' The permissions are read as strings and converted to Boolean. The order-taking defaults
        ' are "1", "1" and "0".
        Sabitler.Yetki.TelefonSiparisiAlir = CBool_(t2.GetString("ANA", "TELEFON_SIPARISI_ALIR", "1"), False)
        Sabitler.Yetki.YemekSepetiSiparisiAlir = CBool_(t2.GetString("ANA", "YEMEK_SEPETI_SIPARISI_ALIR", "1"), False)
        Sabitler.Yetki.NorsatiaPaketSiparisiAlir = CBool_(t2.GetString("ANA", "NORSATIA_PAKET_SIPARISI_ALIR", "0"), False)
        ' The integration flag changes only when the ini allows Norsatia orders. It becomes true only
        ' for a package code longer than 25 characters. When orders are not allowed, the flag
        ' keeps its previous value.
        If Sabitler.Yetki.NorsatiaPaketSiparisiAlir Then
            If Sabitler.NorsatiaPaketKod.Length > 25 Then
                Sabitler.NorsatiaPaketEntegrasyonuVarmi = True
            Else
                Sabitler.NorsatiaPaketEntegrasyonuVarmi = False
            End If
        End If
        ' The max weight defaults to 30 and is raised to at least 15. A stored 10 becomes 15, and
        ' 30 stays 30.
        Sabitler.Yetki.TartimEkranindaEtiketBasdigindaEkraniKapatmaz = CBool_(t2.GetString("ANA", "TERAZI_ETIKETI_BASTIGINDA_EKRANI_KAPATMA", "0"), False)
        Sabitler.Yetki.TartimTerazisiMaxAgirlik = CInt_(t2.GetInteger("ANA", "TERAZI_MAX_AGIRLIK", 30), 0)
        If Sabitler.Yetki.TartimTerazisiMaxAgirlik < 15 Then
            Sabitler.Yetki.TartimTerazisiMaxAgirlik = 15
        End If


        ' A non-numeric width falls back to 40. "20" gives 20, and "abc" gives 40.
        Dim teststr = Trim(t2.GetString("ANA", "POS_GOSTERGE_KAC_KAREKTER", "40"))

        If IsNumeric(teststr) Then
            Sabitler.PosGostergeKacKarekter = CInt_(teststr, 0)
        Else
            Sabitler.PosGostergeKacKarekter = 40
        End If

        ' Display and scale ports are trimmed with COM defaults. The drawer port is not trimmed
        ' and defaults to "BOS".
        Sabitler.PosGostergePortu = Trim(t2.GetString("ANA", "POS_GOCTERGE_PORTU", "COM6"))
        Sabitler.PosTeraziPortu = Trim(t2.GetString("TERAZI", "COM", "COM7"))
        Sabitler.CekmecePortu = t2.GetString("CEKMECE", "COM", "BOS")

        ' dataTableData still holds the firm row at this point. A positive NO value in the
        ' IKINCI_EKRAN ini section overrides the database screen number; zero or less keeps it.
        Sabitler.IkinciEkranNo = CInt_(dataTableData.Rows(0).Item("IKINCI_EKRAN_NO"), 0)
        Dim arduinoekrani As Integer
        arduinoekrani = CInt_(t2.GetString("IKINCI_EKRAN", "NO", "0"), 0)

        If arduinoekrani > 0 Then
            Sabitler.IkinciEkranNo = arduinoekrani
        End If

        ' EditMask is set on the Sabitler member first. The cast then throws InvalidCastException
        ' unless TarihSaat is a RepositoryItemTextEdit, and it sets a DateTime mask shown with the
        ' general date and short time pattern.
        Sabitler.TarihSaat.EditMask = "g"
        Dim tarihSaatEdit = CType(Sabitler.TarihSaat, RepositoryItemTextEdit)
        tarihSaatEdit.Mask.MaskType = MaskType.DateTime
        tarihSaatEdit.Mask.UseMaskAsDisplayFormat = True

        ' The firm table is replaced here. Every later dataTableData read refers to this PC's
        ' cash-register row, chosen by PcId.
        dataTableData = Sabitler.DblLocal.GetDataTable("EXEC YAZARKASA_SABITLARI @ID=" & Sabitler.PcId)
        ' A NULL brand is stored as 0. That leaves the rounding counts, the bank lookups and the
        ' MAC check untouched.
        If Not IsDBNull(dataTableData.Rows(0).Item("YAZARKASA_MARKASI")) Then
            Sabitler.YazarkasaMarkasi = CInt_(dataTableData.Rows(0).Item("YAZARKASA_MARKASI"), 0)
            ' For brand 2, files in D:\App0 are checked by splitting their names on dots. A file
            ' whose first part is numeric and whose second part is LOG in any case is deleted
            ' unless that first part equals today's date in yyyyMMdd form. Any exception in the
            ' cleanup is caught and ignored.
            If Sabitler.YazarkasaMarkasi = 2 Then
                Try

                    If My.Computer.FileSystem.DirectoryExists("D:\App0") Then
                        For Each dosya In IO.Directory.GetFiles("D:\App0")
                            Dim paca = Split(dosya.Replace("D:\App0" & "\", ""), ".")
                            If IsNumeric((paca(0))) AndAlso UCase(paca(1).ToString) = "LOG" Then
                                If Not Format(Date.Now, "yyyyMMdd").ToString = paca(0).ToString Then
                                    My.Computer.FileSystem.DeleteFile(dosya)
                                End If

                            End If
                        Next
                    End If

                Catch ex As Exception

                End Try

            End If
        Else
            Sabitler.YazarkasaMarkasi = 0
        End If
        ' Any known brand forces two decimals for both lines and totals. E-invoice or e-archive
        ' then forces two decimals for totals and caps lines at four. Example: line count 6 with
        ' brand 0 and e-invoice on ends as 4, with totals at 2.
        If Sabitler.YazarkasaMarkasi > 0 Then
            Sabitler.Yuvarlamasayisi = 2
            Sabitler.YuvarlamasayisiAlt = 2
        End If
        If Sabitler.EFatura = True OrElse Sabitler.EArsiv = True Then
            Sabitler.YuvarlamasayisiAlt = 2
            If Sabitler.Yuvarlamasayisi > 4 Then Sabitler.Yuvarlamasayisi = 4
        End If

        ' Builds the rounding step from the decimal count. For example, 2 gives "0.01" and 4 gives
        ' "0.0001". A count of 1 gives 0.1 because the loop does not run, and a count of 0 gives 1.
        Dim str = "0."
        For m = 1 To Sabitler.Yuvarlamasayisi - 1
            str = str + "0"
        Next
        Sabitler.YuvarlamBoleni = CDec_(str & 1, 0)
        If Sabitler.Yuvarlamasayisi = 0 Then Sabitler.YuvarlamBoleni = 1


        ' Same construction for totals: a count of 3 builds "0.001". The zero check below replaces
        ' the result with 1.
        str = "0."
        For m = 1 To Sabitler.YuvarlamasayisiAlt - 1
            str = str + "0"
        Next
        Sabitler.YuvarlamaBoleniAlt = CDec_(str & 1, 0)
        If Sabitler.YuvarlamasayisiAlt = 0 Then Sabitler.YuvarlamaBoleniAlt = 1


        ' Builds composite format strings. A count of 2 gives "{0:n2}", which prints group
        ' separators and two decimals.
        Sabitler.SayiFormatiSatir = "{0:n" & Sabitler.Yuvarlamasayisi.ToString & "}"

        Sabitler.SayiFormatiToplam = "{0:n" & Sabitler.YuvarlamasayisiAlt.ToString & "}"

        ' The fixed amounts read from the firm row are rounded here, after the total rounding step
        ' is set, and stored back as text.
        tutar = YuvarlaAlt(CDec_(Sabitler.PosSabitTutar1, 0))
        Sabitler.PosSabitTutar1 = tutar.ToString

        tutar = YuvarlaAlt(CDec_(Sabitler.PosSabitTutar2, 0))
        Sabitler.PosSabitTutar2 = tutar.ToString

        Sabitler.YazarkasaSerino = dataTableData.Rows(0).Item("YAZARKASA_SERINO").ToString()

        Sabitler.CihazModel = dataTableData.Rows(0).Item("CIHAZ_MODEL").ToString()
        Sabitler.IsyeriNo = CInt_(dataTableData.Rows(0).Item("ISYERI_NO"), 0)
        Sabitler.TerminalNo = CInt_(dataTableData.Rows(0).Item("TERMINAL_NO"), 0)
        Sabitler.DevamliDepartmanSat = CBool_(dataTableData.Rows(0).Item("DEVAMLI_DEPARTMAN_SAT"), False)

        Sabitler.Versiyon = CInt_(dataTableData.Rows(0).Item("VERSIYON"), 0)
        Sabitler.YazarkasaPort = CInt_(dataTableData.Rows(0).Item("PORT"), 0)
        Sabitler.YazarkasaIp = dataTableData.Rows(0).Item("IP").ToString()
        ' Keeps the IP as read from the database before the MAC lookup below can replace it.
        Sabitler.MacKontolOncesiIp = Sabitler.YazarkasaIp
        Sabitler.YazarkasaMac = dataTableData.Rows(0).Item("MAC").ToString()

        Sabitler.YukluYemekCekleri = StringToList(Of Long)(dataTableData.Rows(0).Item("YUKLU_YEMEK_CEKLERI").ToString)

        ' Applies to brand 1 only, with a MAC longer than one character that contains "-" or ":".
        ' Because of AndAlso, the ping runs only when those conditions hold. If the ping fails,
        ' the IP is resolved from the MAC with colons turned into dashes. A non-blank result
        ' replaces the IP in memory and in PC_AD, with quotes doubled.
        If Sabitler.YazarkasaMarkasi = 1 AndAlso (Sabitler.YazarkasaMac.Trim.Length > 1 AndAlso (InStr(Sabitler.YazarkasaMac, "-") > 0 Or InStr(Sabitler.YazarkasaMac, ":") > 0)) AndAlso Sabitler._ping(Sabitler.YazarkasaIp) = False Then
            Dim ipfind As New MacToIp
            Dim yzkipfind As String = ipfind.FindIpFromMacAddress(Sabitler.YazarkasaMac.Replace(":", "-"))
            If yzkipfind.Trim <> "" Then
                Sabitler.YazarkasaIp = yzkipfind
                Sabitler.DblLocal.SaveRow("UPDATE PC_AD SET IP ='" & Sabitler.YazarkasaIp.Replace("'", "''") & "' WHERE ID=" & Sabitler.PcId, True)
            End If
        End If
        Sabitler.VendorSerial = dataTableData.Rows(0).Item("VENDOR_SERIAL").ToString()
        Sabitler.VendorName = dataTableData.Rows(0).Item("VENDOR_NAME").ToString()
        Sabitler.VendorModel = dataTableData.Rows(0).Item("VENDOR_MODEL").ToString()

        Sabitler.BankaVarmi = CBool_(dataTableData.Rows(0).Item("BANKA_VARMI"), False)
        Sabitler.KasadanBarkodYazdir = CBool_(dataTableData.Rows(0).Item("KASADAN_BARKOD_YAZDIR"), False)

        Dim strsql = ""
        ' Brands 1, 4, 5 and 6 each read a different BANKA column under the alias AQ, keeping only
        ' nonzero values for this PC. Brand 1 takes the name from BANKA.AD, and the others take it
        ' from BANKA_POS.AD. Other brands build no bank lookups.
        If Sabitler.YazarkasaMarkasi = 1 Or Sabitler.YazarkasaMarkasi = 4 Or Sabitler.YazarkasaMarkasi = 5 Or Sabitler.YazarkasaMarkasi = 6 Then
            If Sabitler.YazarkasaMarkasi = 1 Then
                strsql = "SELECT BANKA.AQ, BANKA_POS.ID,BANKA.AD
                                 FROM BANKA_POS  INNER JOIN BANKA  ON BANKA_POS.BANKA = BANKA.ID
                                 WHERE ISNULL(BANKA.AQ,0) >0 AND BANKA_POS.FK_PC_AD =" & Sabitler.PcId

            ElseIf Sabitler.YazarkasaMarkasi = 4 Then
                strsql = "SELECT BANKA.Beko AS AQ,BANKA_POS.ID,BANKA_POS.AD
                                 FROM BANKA_POS  INNER JOIN BANKA  ON BANKA_POS.BANKA = BANKA.ID
                                 WHERE ISNULL(BANKA.Beko,0) >0 AND BANKA_POS.FK_PC_AD =" & Sabitler.PcId

            ElseIf Sabitler.YazarkasaMarkasi = 5 Then
                strsql = "SELECT BANKA.MX AS AQ,BANKA_POS.ID,BANKA_POS.AD
                                 FROM BANKA_POS  INNER JOIN BANKA  ON BANKA_POS.BANKA = BANKA.ID
                                 WHERE ISNULL(BANKA.MX,0) >0 AND BANKA_POS.FK_PC_AD =" & Sabitler.PcId
            ElseIf Sabitler.YazarkasaMarkasi = 6 Then
                strsql = "SELECT BANKA.SYBENO AS AQ,BANKA_POS.ID,BANKA_POS.AD
                                 FROM BANKA_POS  INNER JOIN BANKA  ON BANKA_POS.BANKA = BANKA.ID
                                 WHERE ISNULL(BANKA.SYBENO,0) >0 AND BANKA_POS.FK_PC_AD =" & Sabitler.PcId
            End If

            Sabitler.DblLocal.SetHastablePosId(strsql, Sabitler.BankaAqDanId)


            ' Unlike the first query, this reads every POS row for the PC whatever its brand
            ' columns hold. Missing codes become 0 and a missing installment count becomes 1.
            strsql = "SELECT BANKA_POS.ID,ISNULL(BANKA.MX,0) AS MX ,ISNULL(BANKA.AQ,0) AS AQ,ISNULL(BANKA.SYBENO,0) AS SYBENO,ISNULL(BANKA.Beko,0)AS Beko,ISNULL(BANKA_POS.TAKSIT_SAYISI,1) AS TAKSIT_SAYISI
                                 FROM BANKA_POS  INNER JOIN BANKA  ON BANKA_POS.BANKA = BANKA.ID
                                 WHERE BANKA_POS.FK_PC_AD =" & Sabitler.PcId
            Sabitler.DblLocal.SetHastablePosBilgi(strsql, Sabitler.BankaIdDenAq)
        End If
        strsql = "SELECT ID ,AD FROM FIS_BASIM_TIPI"
        Dim where = ""
        ' VB evaluates this as (EFaturaFirmaKodu = Nothing) = False, and a string compared with
        ' Nothing matches an empty string, so the test means a non-empty code. Code with e-invoice
        ' allows types 0,1,2,3, and adding e-archive allows 0,2,3,4,5. All other cases allow
        ' 0,1,2,7.
        If Sabitler.EFaturaFirmaKodu = Nothing = False AndAlso Sabitler.EFatura Then
            where = " WHERE ID IN (0,1,2,3)"
            If Sabitler.EArsiv Then
                where = " WHERE ID IN (0,2,3,4,5)"
            End If
        Else
            where = " WHERE ID IN (0,1,2,7)"
        End If

        Sabitler.FisTipleriData = Sabitler.DblLocal.GetDataTable(strsql & where)

        Sabitler.DovizAldariData = Sabitler.DblLocal.GetDataTable("SELECT ID,AD FROM DOVIZ_AD")

        Sabitler.OzelKodlarData = Sabitler.DblLocal.GetDataTable("SELECT  ID,AD FROM FIS_OZEL_KOD_1  ORDER BY AD")

        ' Only the LOCAL connection string is used. Appending a backslash before splitting keeps
        ' data(0) present when there is no instance name, so "PC1\SQLEXPRESS" and "PC1" both give
        ' "PC1". When this computer hosts the server and PcKod differs from Zaman, ISLEM_SON_ISLEM
        ' runs with the quoted PcKod.
        For Each setting As ConnectionStringSettings In ConfigurationManager.ConnectionStrings
            If setting.Name = "LOCAL" Then
                Dim conStr = setting.ToString
                Dim sqlBuilder As SqlClient.SqlConnectionStringBuilder = New SqlClient.SqlConnectionStringBuilder(conStr)

                Dim data = Split(sqlBuilder.DataSource & "\", "\")

                If System.Windows.Forms.SystemInformation.ComputerName.ToString = data(0).Trim AndAlso Not Sabitler.PcKod = Sabitler.Zaman Then
                    Sabitler.DblLocal.SaveRow("EXEC ISLEM_SON_ISLEM @ID ='" & Sabitler.PcKod.Replace("'", "''") & "'", True)
                End If

            End If

        Next
        Try
            ' A primary key on ID lets the receipt-type table be searched with Rows.Find. Any
            ' failure here is ignored and leaves the table without a key.
            Sabitler.FisTipleriData.PrimaryKey = New DataColumn() {Sabitler.FisTipleriData.Columns("ID")}

        Catch ex As Exception

        End Try
        ' Runs after MarsVar was read from the firm row, so outside restaurant mode the column's
        ' value is always discarded.
        If Sabitler.RestorantMi = False Then
            Sabitler.MarsVar = False
        End If

        ' Pairs each ILILCE row with a child row whose name starts with the parent's name and
        ' whose id is positive, from ILID to MERKEZID.
        Sabitler.DblLocal.SetHastable("SELECT I1.ID AS ILID,I2.ID AS MERKEZID FROM ILILCE AS I1 INNER JOIN ILILCE AS I2 ON I1.ID =I2.USTID AND I2.AD LIKE  I1.AD + '%' AND I2.ID>0", Sabitler.IlilceUstidkontrol)
        Sabitler.NakitKasalar = Sabitler.DblLocal.FillList(Of Long)("SELECT ID FROM KASA_AD")

        ' Installed printer names are appended. The list is not cleared here, so a later call adds
        ' the names again.
        For Each yzci In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            Sabitler.TanimliYazicilar.Add(yzci.ToString)
        Next
        dataTableData.Dispose()


        ' The flag is set only when the tekkart setting equals "EVET" exactly, since the
        ' comparison is case-sensitive. The credentials are read only when the username key
        ' exists.
        If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("tekkart")) AndAlso System.Configuration.ConfigurationManager.AppSettings("tekkart") = "EVET" Then
            Sabitler.IsTekkart = True
            If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("tekkartKullanciAdi")) Then
                Sabitler.TekkartKullaniciAd = System.Configuration.ConfigurationManager.AppSettings("tekkartKullanciAdi")
                Sabitler.TekkartSifre = System.Configuration.ConfigurationManager.AppSettings("tekkartSifre")
            End If
        End If


        ' Coupons are usable only when printer "1" or "101" is found and rapor\kupon.frx exists
        ' under the startup folder. Otherwise Uyari receives a resource key naming the condition
        ' that failed.
        If FindYazici("1") OrElse FindYazici("101") Then
            If IO.File.Exists(Application.StartupPath & "\rapor\kupon.frx") Then
                Sabitler.KuponKullanilaBilirmi.Kullanilir = True
            Else
                Sabitler.KuponKullanilaBilirmi.Uyari = ("KUPON_FRX_BULANAMDI")
            End If
        Else
            Sabitler.KuponKullanilaBilirmi.Uyari = ("KUPON_YAZICI")
        End If
        ' Chair colours are defined only in restaurant mode and only for keys 2 through 9.
        If Sabitler.RestorantMi Then

            Sabitler.SandalyeRenkleri = New Dictionary(Of Integer, Color) From {{2, Color.Blue},
             {3, Color.Red},
             {4, Color.Green},
             {5, Color.Black},
             {6, Color.DarkGoldenrod},
             {7, Color.MidnightBlue},
             {8, Color.DarkMagenta},
             {9, Color.DarkRed}}


        End If


        ' Top-level sections (USTID 0) count as having the service charge when GARSONIYE is 1 or
        ' NULL, so a NULL column enables it.
        DblLocal.SetLongToList("SELECT ID FROM POS_MASA WHERE USTID =0 AND ISNULL (GARSONIYE,1)=1", Sabitler.GarsoniyeUygulananBolumler)

        ' Unlike the query above, a NULL MASA_ADI_SORULUR counts as off here.
        DblLocal.SetLongToList("SELECT ID FROM POS_MASA WHERE ISNULL(MASA_ADI_SORULUR,0)=1", Sabitler.MasaAdiSorulacakBolumler)

        Dim tkrunler As TakipliUrunler = TakipliUrunler.GetInstance()

        ' MASALAR is stored untrimmed, while ACIK_MASALAR and PAKET_SERVIS below are trimmed.
        If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("MASALAR")) Then
            Sabitler.TempMaslar = System.Configuration.ConfigurationManager.AppSettings("MASALAR").ToString.ToString
        End If

        If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("ACIK_MASALAR")) Then
            Sabitler.TempAcikMasalar = System.Configuration.ConfigurationManager.AppSettings("ACIK_MASALAR").ToString.Trim
        End If


        If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("PAKET_SERVIS")) Then
            Sabitler.TempPaketServis = System.Configuration.ConfigurationManager.AppSettings("PAKET_SERVIS").ToString.Trim
        End If

    End Sub

    ''' <summary>
    ''' Passes the two process names to program_kapat, the main application first and this POS
    ''' second.
    ''' </summary>
    Private Sub ProgramlariKapat()
        program_kapat("ERP12")
        program_kapat("P_POS")
    End Sub
    ''' <summary>
    ''' Start returns without waiting, so loading continues while the helper runs hidden with the
    ''' argument "P_POS~LOCAL". The path is built with a forward slash, which Windows accepts.
    ''' </summary>
    Private Sub KontrolExeyiCalistir()
        Dim myprocess As New Process

        With myprocess
            .StartInfo.FileName = Application.StartupPath & "/MicrosoftCodeAnalysisCSharpWorkspacs.exe"
            .StartInfo.Arguments = "P_POS~LOCAL"
            .StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            .Start()

        End With
    End Sub


End Class
