Imports P_POS
Imports Extensions
Imports Utility
Imports Dapper

Namespace Global.QUALALIA
Partial Public Class SifreGirisFrm
    ''' <summary>
    ''' Set once by the constructor and read only in FormClosed, where it decides whether a
    ''' successful login goes on to open the start screen. FormClosed resets it to False, so one
    ''' login opens that screen at most once.
    ''' </summary>
    Public AcilisEkraniniKotroEt As Boolean = False

    ''' <summary>
    ''' Change-password mode, set by the "*" key and cleared by "C" or after a change attempt. While
    ''' it is on, a full-length code that is not in Sabitler.Sifreler is kept as the new password
    ''' and is not rejected.
    ''' </summary>
    Private _yildizaBasildi As Boolean
    ''' <summary>
    ''' The candidate new password captured in change mode. An empty value means none has been
    ''' captured yet, and B_Click then refuses a confirmation.
    ''' </summary>
    Private _yeniSifre As String
    ''' <summary>
    ''' True only when Load found Caps Lock on and toggled it. FormClosing uses it to toggle the key
    ''' back, so the user's keyboard state is restored.
    ''' </summary>
    Private _capsLockStatusDegisti As Boolean
    ''' <summary>
    ''' A detached Bitmap copy of logo.jpg used as the panel background. FormClosed disposes it
    ''' after unhooking it from the panel.
    ''' </summary>
    Private _logoResmi As System.Drawing.Image

    ''' <summary>
    ''' Buffer of the characters typed so far, shared by the keypad, the keyboard handlers and the
    ''' logo/Enter shortcuts. Its SayiDegisti event keeps the masked text box in step with the
    ''' buffer length.
    ''' </summary>
    Private WithEvents _girilen As New Girilen

    Public Sub New(ByVal acilisEkraniKontrol As Boolean)

        ' Bu çağrı tasarımcı için gereklidir.
        InitializeComponent()

        ' InitializeComponent() çağrısından sonra herhangi bir kod ekleyin.
        Me.AcilisEkraniniKotroEt = acilisEkraniKontrol
    End Sub

    ''' <summary>
    ''' Makes the screen usable before any input: it drops the caller's TopMost (FormClosing
    ''' restores it), fills the screen, forces Caps Lock off, loads the logo and the password list,
    ''' and applies digit shuffling and language.
    ''' </summary>
    Private Sub Sifre_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CallerManeger.GetInstance.TopMost(False)
        Me.Height = Sabitler.ScreenH
        Me.Width = Sabitler.ScreenW
        If (Control.IsKeyLocked(Keys.CapsLock) = True) Then
            _capsLockStatusDegisti = True
            CapsLockAcKapat.TusaBas()
        End If

        If IO.File.Exists(Application.StartupPath + "\logo.jpg") Then
            ' Image.FromFile keeps the file locked while the image lives. Copying into a new
            ' Bitmap and disposing the original inside Using releases the file at once.
            Using img = System.Drawing.Image.FromFile(Application.StartupPath + "\logo.jpg")
                _logoResmi = New System.Drawing.Bitmap(img)
            End Using
            ana_panel.BackgroundImage = _logoResmi
        End If

        ' Loads the distinct passwords of active personnel into Sabitler.Sifreler. GROUP BY makes
        ' a password shared by several rows appear once. Every later check in this form is a
        ' Contains against this list, so an entry is recognised only if it was present when the
        ' form loaded.
        Sabitler.DblLocal.SetControlData("SELECT CARI_PERSONEL.SIFRE FROM CARI_PERSONEL INNER JOIN CARI ON CARI_PERSONEL.CARI = CARI.ID WHERE (CARI.AKTIF = 1) GROUP BY CARI_PERSONEL.SIFRE ORDER BY CARI_PERSONEL.SIFRE", Sabitler.Sifreler)
        ' Relabels the digit buttons when shuffling is enabled. It must run before any input,
        ' because B_Click takes the entered character from the button's Text, not from which
        ' button it is.
        RakamlarinYeriniDegistir()

        Sabitler.Dil.Change(Me)
    End Sub

    ''' <summary>
    ''' Keypad handler, fired on MouseDown of the digit and bc buttons and on Click of change. The
    ''' button's Text selects the action: "*" enters change mode, "C" resets, and anything else is
    ''' appended to the buffer. Nothing is checked until the buffer reaches exactly
    ''' Sabitler.SifreUzunlugu characters.
    ''' </summary>
    Private Sub B_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles b2.MouseDown, b1.MouseDown, b0.MouseDown, b9.MouseDown, b7.MouseDown, b4.MouseDown, b5.MouseDown, b6.MouseDown, b3.MouseDown, change.Click, bc.MouseDown, b8.MouseDown
        Dim butonx As Button = TryCast(sender, Button)
        sifreTexti.Focus()
        Dim butonText As String = butonx.Text.ToString()

        ' Both special keys reset the buffer and the captured new password. They differ only in
        ' whether change mode is left on or off.
        Select Case butonText
            Case "*"   'sifre degisitireceksek
                _yildizaBasildi = True
                _yeniSifre = String.Empty
                _girilen.Clear()
                Exit Sub
            Case "C"
                _yildizaBasildi = False
                _yeniSifre = String.Empty
                _girilen.Clear()
                Exit Sub
        End Select

        _girilen.SetTex(butonx.Text)


        ' Worked example with a length of 4: after the fourth digit the code is looked up. A known
        ' code logs in, or confirms a change. An unknown code is cleared, or is captured as the
        ' new password in change mode.
        If _girilen.GetLength() = Sabitler.SifreUzunlugu Then
            Dim girilenSifre = _girilen.GetText

            If Sabitler.Sifreler.Contains(girilenSifre) Then
                If _yildizaBasildi Then
                    ' Change sequence: press "*", type an unused code such as 1234 (it is stored
                    ' at 94), then type an existing code such as 5678. This branch then rewrites
                    ' the matching password to 1234 and logs in with it. Typing the existing code
                    ' first lands in the Else branch.
                    If _yeniSifre.ExNotEmpty Then
                        ' Single quotes are doubled so both values sit inside SQL string literals.
                        ' The WHERE clause matches on the password value alone, so every
                        ' CARI_PERSONEL row carrying the confirmed code receives the new one.
                        Sabitler.DblLocal.SaveRow("UPDATE CARI_PERSONEL SET SIFRE='" + Replace(_yeniSifre, "'", "''") + "' WHERE (SIFRE = '" & Replace(_girilen.GetText(), "'", "''") & "')", True)
                        KullaniciBilgileriniVer(_yeniSifre)
                        _yildizaBasildi = False
                        _yeniSifre = String.Empty
                        Exit Sub
                    Else
                        ' A known code was typed in change mode before any new code was captured.
                        ' The key beeps, the buffer is cleared and change mode ends, so the user
                        ' must start again with "*".
                        SesVerEnt.GetInstance.Bep_()
                        _girilen.Clear()
                        _yildizaBasildi = False
                        Exit Sub
                    End If
                Else
                    ' Normal login. On failure the buffer is cleared so the user can retype. On
                    ' success the called method sets DialogResult and the form closes.
                    If Not KullaniciBilgileriniVer(_girilen.GetText) Then
                        _girilen.Clear()
                        Exit Sub
                    End If
                End If
            Else
                ' An unknown code is never accepted for login. In change mode it becomes the
                ' pending new password, and in both cases the buffer is emptied for the next
                ' entry.
                If _yildizaBasildi Then _yeniSifre = _girilen.GetText
                _girilen.Clear()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Logs in the person whose password is given. It runs POS_PERSONEL_BILGI and copies the first
    ''' row into the shared Sabitler state: location, user identity, price list, visible sections,
    ''' cash register, location settings, permission flags and limits. It then loads payment, cash
    ''' register and restaurant data, opens the second screen, and sets DialogResult OK to close
    ''' this modal form. It returns False only when the location rule rejects the user or an
    ''' exception is caught inside the Try.
    ''' </summary>
    Public Function KullaniciBilgileriniVer(ByVal sifre As String) As Boolean
        Using llayer = New LocalDataLayer
            Try
                ' Only Rows(0) of the result is read, so if the procedure returns several rows the
                ' first one wins. The password is quote-escaped before being embedded in the EXEC
                ' text.
                Using dt = llayer.GetDataTable("EXEC POS_PERSONEL_BILGI @SIFRE='" & Replace(sifre, "'", "''") & "'")
                    If dt.NotNothing Then

                        ' The previous location is kept for two reasons. It is restored if the
                        ' location rule rejects the user, and it is compared at 148 to decide
                        ' whether the table screen must be rebuilt.
                        Dim lokasyon = Sabitler.Lokasyon
                        Sabitler.Lokasyon = Sabitler.Clng_(dt.Value.Rows(0)("LOKASYON"), 0)
                        ' A terminal location (ConLokasyon) applies only if it exists in LOKASYON.
                        ' Example: ConLokasyon 3, user's LOKASYON 5,
                        ' SIFRE_TUM_LOKASYONLARDA_KULLANILIR false: the previous location is
                        ' restored and False is returned. With the flag true, or with LOKASYON 3,
                        ' the session location becomes 3.
                        If Sabitler.ConLokasyon > 0 Then
                            If llayer.Has("SELECT ID FROM LOKASYON WHERE  ID =" & Sabitler.ConLokasyon, True, 120, "LOCAL") Then
                                ' CBool_ yields a Boolean that VB compares to 0, where False
                                ' equals 0. So this branch runs when the password is not marked as
                                ' usable in all locations.
                                If Sabitler.CBool_(dt.Value.Rows(0)("SIFRE_TUM_LOKASYONLARDA_KULLANILIR"), False) = 0 Then
                                    If Not Sabitler.Lokasyon = Sabitler.ConLokasyon Then
                                        Sabitler.Lokasyon = lokasyon
                                        Return False
                                    End If
                                End If
                                Sabitler.Lokasyon = Sabitler.ConLokasyon
                            End If
                        End If

                        ' Called only after the final location is settled, because the terminal
                        ' override above may have replaced the user's own location.
                        Sabitler.SetLokasyonGiris(Sabitler.Lokasyon)

                        Dim persId = Sabitler.Clng_(dt.Value.Rows(0)("ID"), 0)
                        ' PosYetki still holds the previous user's ID here. A value of 0 means
                        ' nobody logged in before. Example: previous 7, new 9 sets both change
                        ' flags, while a first login with 0 sets neither.
                        If Not Sabitler.PosYetki = 0 AndAlso Not persId = Sabitler.PosYetki Then
                            AnaFrm.PosYetkiDegisti = True
                            Pos_ekrani.YetkiDegisti = True
                        End If
                        Sabitler.PosYetki = persId
                        Sabitler.Kullanici = Sabitler.Clng_(dt.Value.Rows(0)("KULLANICI"), 0)
                        Sabitler.KullaniciAd = dt.Value.Rows(0)("KULLANICI_AD").ToString.Replace("'", " ")
                        Sabitler.PersonelTur = Sabitler.Clng_(dt.Value.Rows(0)("CARI_PERSONEL_TUR"), 0)

                        ' The price list ID in force before this login, compared at 316 to decide
                        ' whether product groups must be reread.
                        Dim kullaniciFiyatId = Sabitler.KullaniciFiyatId

                        ' The personal price list wins only when the setting is on and the row has
                        ' a positive PERSONEL_FIYAT_ID. FiyatiPersoneldenAldi records the choice
                        ' so the location lookup at 164 does not overwrite it.
                        If Sabitler.SatisFiyatiniPersonelFiyatindanAlir AndAlso Sabitler.Clng_(dt.Value.Rows(0)("PERSONEL_FIYAT_ID"), 0) > 0 Then
                            Sabitler.KullaniciFiyatId = Sabitler.Clng_(dt.Value.Rows(0)("PERSONEL_FIYAT_ID"), 0)
                            Sabitler.KullaniciFiyatAd = dt.Value.Rows(0)("PERSONEL_FIYAT_AD").ToString
                            Sabitler.FiyatiPersoneldenAldi = True
                        Else
                            Sabitler.KullaniciFiyatId = Sabitler.Clng_(dt.Value.Rows(0)("KULLANICI_FIYAT_ID"), 0)
                            Sabitler.KullaniciFiyatAd = dt.Value.Rows(0)("KULLANICI_FIYAT_AD").ToString
                            Sabitler.FiyatiPersoneldenAldi = False
                        End If

                        ' PersonelVarsayilanBolumler refills Sabitler.PersonelinGorecegiBolum in
                        ' place and returns the old contents. PersonelinGorecegiBolumleriDoldur
                        ' runs only after that refill.
                        Dim eskiBolumler = PersonelVarsayilanBolumler(dt)
                        Sabitler.PersonelinGorecegiBolumleriDoldur()

                        ' The open tables form is disposed and the table list refilled when the
                        ' location moved away from a previously set one, or when the visible
                        ' sections changed. A first login with previous location 0 triggers this
                        ' only through a section change.
                        If (lokasyon > 0 AndAlso Not lokasyon = Sabitler.Lokasyon) OrElse Not eskiBolumler.EqualList(Sabitler.PersonelinGorecegiBolum) Then
                            If Not IsNothing(MasalarFrm) Then
                                MasalarFrm.Dispose()
                                MasalarFrm = Nothing
                                Masalar.GetInstance.ListeyiDoldur()
                            End If
                        End If
                        ' The terminal's configured cash register is used if it exists in KASA_AD.
                        ' Otherwise the user's own KULLANICI_KASASI applies, and 0 when the column
                        ' converts to nothing.
                        If Sabitler.ConKasa > 0 AndAlso llayer.HasResult("SELECT ID FROM KASA_AD WHERE  ID =" & Sabitler.ConKasa).Value Then
                            Sabitler.KullaniciKasasi = Sabitler.ConKasa
                        Else
                            Sabitler.KullaniciKasasi = Sabitler.Clng_(dt.Value.Rows(0)("KULLANICI_KASASI"), 0)
                        End If

                        ' Location-level settings for the final location. The location's price
                        ' list replaces the user price list unless the personal price list was
                        ' chosen at 135.
                        Using lokDt = llayer.GetDataTable("EXEC POS_LOKASYON_DEGISTI @ID=" & Sabitler.Lokasyon)
                            If lokDt.NotNothing Then

                                If Not Sabitler.FiyatiPersoneldenAldi Then
                                    Sabitler.KullaniciFiyatId = Sabitler.Clng_(lokDt.Value.Rows(0)("STOK_FIYAT_AD"), 0)
                                    Sabitler.KullaniciFiyatAd = lokDt.Value.Rows(0)("AD").ToString
                                End If
                                ' Central package intake stays on only on the PC named by the
                                ' location. Example: MERKEZI_PAKET_PC 4 on a PC whose PcId is 2
                                ' gives False even if MEKEZI_PAKET_ALIR is set.
                                Sabitler.MerkeziPaketAlir = Sabitler.CBool_(lokDt.Value.Rows(0)("MEKEZI_PAKET_ALIR"), False)
                                Dim pcId = Sabitler.Clng_(lokDt.Value.Rows(0)("MERKEZI_PAKET_PC"), 0)
                                If Not pcId = Sabitler.PcId Then
                                    Sabitler.MerkeziPaketAlir = False
                                End If

                                Dim mutfakYazicisiPc = Sabitler.Clng_(lokDt.Value.Rows(0)("POS_MUTFAK_YAZICI_PC"), 0)

                                ' A zero kitchen printer PC leaves the existing
                                ' Sabitler.PosMutfakYaziciPc untouched, so only a positive value
                                ' from the location replaces it.
                                If mutfakYazicisiPc > 0 Then
                                    Sabitler.PosMutfakYaziciPc = mutfakYazicisiPc
                                End If

                            End If
                        End Using

                        Sabitler.VarsayilanProje = Sabitler.Clng_(dt.Value.Rows(0)("PROJE").ToString, 0)

                        ' Each permission is read from its own column of the same first row, with
                        ' False passed to CBool_ as the fallback. A flag is therefore granted only
                        ' when its column converts to True.
                        Sabitler.Yetki.UrunArama = Sabitler.CBool_(dt.Value.Rows(0)("URUN_ARAMA"), False)
                        Sabitler.Yetki.FisIptal = Sabitler.CBool_(dt.Value.Rows(0)("FIS_IPTAL"), False)
                        Sabitler.Yetki.SatirIptal = Sabitler.CBool_(dt.Value.Rows(0)("SATIR_IPTAL"), False)
                        Sabitler.Yetki.Ikram = Sabitler.CBool_(dt.Value.Rows(0)("IKRAM"), False)
                        Sabitler.Yetki.FiyatSecim = Sabitler.CBool_(dt.Value.Rows(0)("FIYAT_SECIM"), False)
                        Sabitler.Yetki.FiyatDegistirme = Sabitler.CBool_(dt.Value.Rows(0)("FIYAT_DEGISTIRME"), False)
                        Sabitler.Yetki.MasaBolme = Sabitler.CBool_(dt.Value.Rows(0)("MASA_BOLME"), False)
                        Sabitler.Yetki.Masalar = Sabitler.CBool_(dt.Value.Rows(0)("MASALAR"), False)
                        Sabitler.Yetki.YeniCari = Sabitler.CBool_(dt.Value.Rows(0)("YENI_CARI"), False)
                        Sabitler.Yetki.MasaBolumEkleme = Sabitler.CBool_(dt.Value.Rows(0)("MASA_BOLUM_EKLEME"), False)
                        Sabitler.Yetki.MasaDozenleme = Sabitler.CBool_(dt.Value.Rows(0)("MASA_DOZENLEME"), False)
                        Sabitler.Yetki.Indirim = Sabitler.CBool_(dt.Value.Rows(0)("INDIRIM"), False)
                        Sabitler.Yetki.Arttirim = Sabitler.CBool_(dt.Value.Rows(0)("ARTTIRIM"), False)
                        Sabitler.Yetki.TanimDisiIndirimYapabilir = Sabitler.CBool_(dt.Value.Rows(0)("TANIM_DISI_INDIRIM_YAPABILIR"), False)
                        Sabitler.Yetki.IndirimArttirimYetkisizseGosterme = Sabitler.CBool_(dt.Value.Rows(0)("INDIRIM_ARTTIRIM_YETKISIZSE_GOSTERME"), False)
                        Sabitler.Yetki.Park = Sabitler.CBool_(dt.Value.Rows(0)("PARK"), False)
                        Sabitler.Yetki.Rapor = Sabitler.CBool_(dt.Value.Rows(0)("RAPOR"), False)
                        Sabitler.Yetki.CariOdemeYapabilir = Sabitler.CBool_(dt.Value.Rows(0)("ODEME_YAPABILIR"), False)
                        Sabitler.Yetki.CariTahsilatYapabilir = Sabitler.CBool_(dt.Value.Rows(0)("CARI_TAHSILATI_YAPABILIR"), False)
                        Sabitler.Yetki.MasrafYapabilir = Sabitler.CBool_(dt.Value.Rows(0)("MASRAF_YAPABILIR"), False)
                        Sabitler.Yetki.RezervasyonYapabilir = Sabitler.CBool_(dt.Value.Rows(0)("REZERVASYON_YAPABILIR"), False)
                        Sabitler.Yetki.MasaTasima = Sabitler.CBool_(dt.Value.Rows(0)("MASA_TASIMA"), False)
                        Sabitler.Yetki.TahsilatIndirimi = Sabitler.CBool_(dt.Value.Rows(0)("TAHSILAT_INDIRIMI"), False)
                        Sabitler.Yetki.CariTahsilatiSilebilir = Sabitler.CBool_(dt.Value.Rows(0)("CARI_TAHSILATI_SILEBILIR"), False)
                        Sabitler.Yetki.CariOdemeSilebilir = Sabitler.CBool_(dt.Value.Rows(0)("ODEME_SILEBILIR"), False)
                        Sabitler.Yetki.Nakit = Sabitler.CBool_(dt.Value.Rows(0)("NAKIT"), False)
                        Sabitler.Yetki.Veresiye = Sabitler.CBool_(dt.Value.Rows(0)("VERESIYE"), False)
                        Sabitler.Yetki.NakitPosEkraninda = Sabitler.CBool_(dt.Value.Rows(0)("NAKIT_POS_EKRANINDA"), False)
                        Sabitler.Yetki.VeresiyePosEkraninda = Sabitler.CBool_(dt.Value.Rows(0)("VERESIYE_POS_EKRANINDA"), False)
                        Sabitler.Yetki.MutfagaYazilmamisIptal = Sabitler.CBool_(dt.Value.Rows(0)("MUTFAGA_YAZILMAMIS_IPTAL"), False)
                        Sabitler.Yetki.Cekmece = Sabitler.CBool_(dt.Value.Rows(0)("CEKMECE"), False)
                        Sabitler.Yetki.BakiyeIleTahsilat = Sabitler.CBool_(dt.Value.Rows(0)("BAKIYE_ILE_TAHSILAT"), False)
                        Sabitler.Yetki.RiskLimitiniDegistiremez = Sabitler.CBool_(dt.Value.Rows(0)("RISK_LIMITINI_DEGISTIREMEZ"), False)
                        Sabitler.Yetki.AdisyonYazicisiSor = Sabitler.CBool_(dt.Value.Rows(0)("ADISYON_YAZICISI_SOR"), False)
                        Sabitler.Yetki.NakitteOnayAlinsinmi = Sabitler.CBool_(dt.Value.Rows(0)("NAKITTE_EVET_HAYIR_SORUSU"), False)

                        ' Dependent flags are forced off after both of their columns are read.
                        ' Example: NAKIT false with NAKIT_POS_EKRANINDA true leaves
                        ' NakitPosEkraninda false. Moving these lines above the reads would let
                        ' the dependent column overwrite the rule.
                        If Not Sabitler.Yetki.Nakit Then Sabitler.Yetki.NakitPosEkraninda = False
                        If Not Sabitler.Yetki.Veresiye Then Sabitler.Yetki.VeresiyePosEkraninda = False

                        Sabitler.Yetki.Adisyon = Sabitler.CBool_(dt.Value.Rows(0)("ADISYON"), False)
                        Sabitler.Yetki.Mutfak = Sabitler.CBool_(dt.Value.Rows(0)("MUTFAK"), False)
                        Sabitler.Yetki.Cikis = Sabitler.CBool_(dt.Value.Rows(0)("CIKIS"), False)
                        Sabitler.Yetki.Tahsilat = Sabitler.CBool_(dt.Value.Rows(0)("TAHSILAT"), False)
                        Sabitler.Yetki.MasaCikisindaMutfagaOtomatikYazdir = Sabitler.CBool_(dt.Value.Rows(0)("MASA_CIKISINDA_MUTFAGA_OTOMATIK_YAZDIR"), False)
                        Sabitler.Yetki.AcikBelgeVarkenZRaporuAlinirMi = Sabitler.CBool_(dt.Value.Rows(0)("ACIK_BELGE_VARKEN_Z_RAPORU_ALINIR_MI"), False)
                        ' Unlike its neighbours this column is a number, not a flag, and defaults
                        ' to 0.
                        Sabitler.Yetki.PosFisBitimindeAdisyon = Sabitler.Clng_(dt.Value.Rows(0)("POS_FIS_BITIMINDE_ADISYON"), 0)
                        Sabitler.Yetki.CariSecmekZorunlu = Sabitler.CBool_(dt.Value.Rows(0)("CARI_SECMEK_ZORUNLU"), False)
                        Sabitler.Yetki.FiyatGor = Sabitler.CBool_(dt.Value.Rows(0)("FIYAT_GOR"), False)
                        Sabitler.Yetki.MasaKilidiAcabilir = Sabitler.CBool_(dt.Value.Rows(0)("MASA_KILIDI_ACABILIR"), False)
                        Sabitler.Yetki.MasaCikisindeSifreEkraniniAc = Sabitler.CBool_(dt.Value.Rows(0)("MASA_CIKISINDE_SIFRE_EKRANINI_AC"), False)
                        Sabitler.Yetki.TahsilattaMasayiKapat = Sabitler.CBool_(dt.Value.Rows(0)("TAHSILATTA_MASAYI_KAPAT"), False)
                        Sabitler.Yetki.SaticiSec = Sabitler.CBool_(dt.Value.Rows(0)("SATICI_SEC"), False)
                        Sabitler.Yetki.SatirFiyatDegisimiTanimiFiyattan = Sabitler.CBool_(dt.Value.Rows(0)("SATIR_FIYAT_DEGISIMI_TANIMI_FIYATTAN"), False)
                        Sabitler.Yetki.PosFisBitimindeMutfagaOtomatikYazdir = Sabitler.CBool_(dt.Value.Rows(0)("POS_FIS_BITIMINDE_MUTFAGA_OTOMATIK_YAZDIR"), False)
                        Sabitler.Yetki.EskiFisiEkranaAlma = Sabitler.CBool_(dt.Value.Rows(0)("ESKI_FISI_EKRANA_ALMA"), False)
                        Sabitler.Yetki.CariBakiye = Sabitler.CBool_(dt.Value.Rows(0)("CARI_BAKIYE"), False)
                        Sabitler.Yetki.PaketServis = Sabitler.CBool_(dt.Value.Rows(0)("PAKET_SERVIS"), False)
                        Sabitler.Yetki.Arayanlar = Sabitler.CBool_(dt.Value.Rows(0)("ARAYANLAR"), False)
                        Sabitler.Yetki.Satis = Sabitler.CBool_(dt.Value.Rows(0)("SATIS"), False)
                        Sabitler.Yetki.MasadaTutarGozuksun = Sabitler.CBool_(dt.Value.Rows(0)("MASADA_TUTAR_GOZUKSUN"), False)
                        Sabitler.Yetki.MasadaSaatGozuksun = Sabitler.CBool_(dt.Value.Rows(0)("MASADA_SAAT_GOZUKSUN"), False)
                        Sabitler.Yetki.MasadaCariGozuksun = Sabitler.CBool_(dt.Value.Rows(0)("MASADA_CARI_GOZUKSUN"), False)
                        Sabitler.Yetki.MasadaKisiGozuksun = Sabitler.CBool_(dt.Value.Rows(0)("MASADA_KISI_GOZUKSUN"), False)
                        Sabitler.Yetki.GiderPusulasi = Sabitler.CBool_(dt.Value.Rows(0)("GIDER_PUSULASI"), False)
                        Sabitler.Yetki.DepoSefk = Sabitler.CBool_(dt.Value.Rows(0)("DEPO_SEVK"), False)
                        ' A relative path, resolved against the process working directory. The
                        ' depot transfer permission is dropped whenever DepoSevk.exe is not found
                        ' there, whatever the database says.
                        If Not System.IO.File.Exists("DepoSevk.exe") Then
                            Sabitler.Yetki.DepoSefk = False
                        End If

                        Sabitler.Yetki.PosBekletteYazdirmaSorusu = Sabitler.CBool_(dt.Value.Rows(0)("POS_BEKLETTE_YAZDIRMA_SORUSU"), False)
                        Sabitler.Yetki.AlisFiyatlariniGorur = Sabitler.CBool_(dt.Value.Rows(0)("ALIS_FIYATLARINI_GORUR"), False)
                        Sabitler.Yetki.BekleyenVarkenEkranKapanir = Sabitler.CBool_(dt.Value.Rows(0)("BEKLEYEN_VARKEN_EKRAN_KAPANIR"), False)
                        Sabitler.Yetki.MaliRaporlar = Sabitler.CBool_(dt.Value.Rows(0)("MALI_RAPORLAR"), False)
                        Sabitler.Yetki.MasaUstu = Sabitler.CBool_(dt.Value.Rows(0)("MASA_USTU"), False)
                        Sabitler.Yetki.Duzelt = Sabitler.CBool_(dt.Value.Rows(0)("DUZELT"), False)
                        Sabitler.Yetki.SatisDisi = Sabitler.CBool_(dt.Value.Rows(0)("SATIS_DISI"), False)
                        Sabitler.Yetki.GarsoniyeDegistirme = Sabitler.CBool_(dt.Value.Rows(0)("GARSONIYE_DEGISTIRME"), False)
                        Sabitler.Yetki.TartimDegeriDegistirme = Sabitler.CBool_(dt.Value.Rows(0)("TARTIM_DEGERI_DEGISTIRME"), False)
                        Sabitler.Yetki.AdisyonYazilmadanTahsilat = Sabitler.CBool_(dt.Value.Rows(0)("ADISYON_YAZILMADAN_TAHSILAT"), False)
                        Sabitler.Yetki.BirlikteSatilanMiktar = Sabitler.CBool_(dt.Value.Rows(0)("BIRLIKTE_SATILAN_MIKTAR"), False)
                        Sabitler.Yetki.MasayaBirdenFazlaGarsonSiparisi = Sabitler.CBool_(dt.Value.Rows(0)("MASAYA_BIRDEN_FAZLA_GARSON_SIPARISI"), False)
                        Sabitler.Yetki.MasaGarsonunuDegisriteBilir = Sabitler.CBool_(dt.Value.Rows(0)("MASA_GARSONUNU_DEGISRITE_BILIR"), False)
                        Sabitler.Yetki.SesAyarlari = Sabitler.CBool_(dt.Value.Rows(0)("SES_AYARLARI"), False)
                        Sabitler.Yetki.IniAyarlari = Sabitler.CBool_(dt.Value.Rows(0)("INI_AYARLARI"), False)
                        Sabitler.Yetki.Erp12Ac = Sabitler.CBool_(dt.Value.Rows(0)("ER12_AC"), False)
                        Sabitler.Yetki.MaliAdisyon = Sabitler.CBool_(dt.Value.Rows(0)("MALI_ADISYON"), False)
                        Sabitler.Yetki.PaketAlindigindaFisBas = Sabitler.CBool_(dt.Value.Rows(0)("PAKET_ALINDIGINDA_FIS_BAS"), False)
                        Sabitler.Yetki.PaketServisSatis = Sabitler.CBool_(dt.Value.Rows(0)("PAKET_SERVIS_SATIS"), False)
                        ' Package service sales need package service itself. Example: PAKET_SERVIS
                        ' false turns PaketServisSatis off even when its own column is true.
                        If Not Sabitler.Yetki.PaketServis Then
                            Sabitler.Yetki.PaketServisSatis = False
                        End If
                        Sabitler.Yetki.Bekletme = Sabitler.CBool_(dt.Value.Rows(0)("BEKLETME"), False)
                        Sabitler.Yetki.Zrapor = Sabitler.CBool_(dt.Value.Rows(0)("Z_RAPOR"), False)
                        Sabitler.Yetki.Xrapor = Sabitler.CBool_(dt.Value.Rows(0)("X_RAPOR"), False)
                        Sabitler.Yetki.PosEkranindaFiyat = Sabitler.CBool_(dt.Value.Rows(0)("POS_EKRANINDA_FIYAT"), False)
                        Sabitler.Yetki.ZraporuAlabilirEkrandaGoremez = Sabitler.CBool_(dt.Value.Rows(0)("Z_RAPORU_ALABILIR_EKRANDA_GOREMEZ"), False)
                        Sabitler.Yetki.ZraporuAlabilirYazdiramaz = Sabitler.CBool_(dt.Value.Rows(0)("Z_RAPORU_ALABILIR_YAZDIRAMAZ"), False)
                        Sabitler.Yetki.PaketciSecimindeSadecePaketciler = Sabitler.CBool_(dt.Value.Rows(0)("PAKETCI_SECIMINDE_SADECE_PAKETCILER"), False)
                        Sabitler.Yetki.CariIstihbaratlariGorur = Sabitler.CBool_(dt.Value.Rows(0)("CARI_ISTIHBARATLARI_GORUR"), False)
                        Sabitler.Yetki.EskiZdekiBelgeyiEkranaAlma = Sabitler.CBool_(dt.Value.Rows(0)("ESKI_Z_DEKI_BELGEYI_EKRANA_ALMA"), False)
                        ' Read as an Integer with default 0, not as a flag.
                        Sabitler.Yetki.AdisyonYazdiktanSonra = Sabitler.CInt_(dt.Value.Rows(0)("POS_ADISYON_YAZDIKTAN_SONRA"), 0)
                        Sabitler.Yetki.FisIptalRestoranYazdirilmamis = Sabitler.CBool_(dt.Value.Rows(0)("FIS_IPTAL_RESTORAN_YAZDIRILMAMIS"), False)
                        Sabitler.Yetki.ParcaliTahsilatIptal = Sabitler.CBool_(dt.Value.Rows(0)("PARCALI_TAHSILAT_IPTAL"), False)
                        Sabitler.Yetki.CariSecemez = Sabitler.CBool_(dt.Value.Rows(0)("CARI_SECEMEZ"), False)
                        Sabitler.Yetki.ZListesiniGoremez = Sabitler.CBool_(dt.Value.Rows(0)("Z_LISTE"), False)
                        Sabitler.Yetki.TeraziBaglantisiniKesebilir = Sabitler.CBool_(dt.Value.Rows(0)("TERAZI_BAGLANTISINI_KESME"), False)
                        Sabitler.Yetki.AcikMasalariGorur = Sabitler.CBool_(dt.Value.Rows(0)("ACIK_MASALARI_GORUR"), False)
                        Sabitler.Yetki.SifreSorEkraniAcilmaz = Sabitler.CBool_(dt.Value.Rows(0)("YETKILI_SIFRESI_SORMA"), False)
                        Sabitler.Yetki.FiyatiKaliciDegistirme = Sabitler.CBool_(dt.Value.Rows(0)("FIYATI_KALICI_DEGISTIRME"), False)
                        Sabitler.Yetki.BekletteSoruSormadanFizYaz = Sabitler.CBool_(dt.Value.Rows(0)("BEKLETTE_SORU_SORMADAN_FIZ_YAZ"), False)
                        ' The selectable kitchen printer flag also depends on the installed
                        ' printers and configured printer names, so it is delegated to a helper.
                        YetkiMutfakYazicisiSor(dt.Value)
                        Sabitler.Yetki.MutfakNot = Sabitler.CBool_(dt.Value.Rows(0)("MUTFAK_NOT"), False)
                        Sabitler.Yetki.Kupon = Sabitler.CBool_(dt.Value.Rows(0)("KUPON"), False)
                        Sabitler.Yetki.MutfagaYazilmisMiktariDuzeltme = Sabitler.CBool_(dt.Value.Rows(0)("MUTFAGA_YAZILMIS_MIKTARI_DUZELTME"), False)
                        Sabitler.Yetki.PersonelBakiyesiniGormez = Sabitler.CBool_(dt.Value.Rows(0)("PERSONEL_BAKIYESINI_GORMEZ"), False)
                        Sabitler.Yetki.Birlestir = Sabitler.CBool_(dt.Value.Rows(0)("BIRLESTIR"), False)
                        Sabitler.Yetki.Parcala = Sabitler.CBool_(dt.Value.Rows(0)("PARCALA"), False)
                        Sabitler.Yetki.RezervasyonSilme = Sabitler.CBool_(dt.Value.Rows(0)("REZERVASYON_SILME"), False)
                        Sabitler.Yetki.MasaCikisindaAdisyonYaz = Sabitler.CBool_(dt.Value.Rows(0)("MASA_CIKISINDA_OTOMATIK_ADISYON_YAZDIR"), False)
                        Sabitler.Yetki.AdisyonYazildigindaKitleme = Sabitler.CBool_(dt.Value.Rows(0)("ADISYONDA_KILITLEME"), False)
                        Sabitler.Yetki.HediyeCekiKullanamaz = Sabitler.CBool_(dt.Value.Rows(0)("HEDIYE_CEKI"), False)
                        Sabitler.Yetki.YedekAlamaz = Sabitler.CBool_(dt.Value.Rows(0)("YEDEK_ALAMAZ"), False)
                        Sabitler.Yetki.PaketciSecildigindePaketFisiYaz = Sabitler.CBool_(dt.Value.Rows(0)("PAKETCI_SECILDIGINDE_YAZ"), False)
                        Sabitler.Yetki.LokasyonSecimi = Sabitler.CBool_(dt.Value.Rows(0)("LOKASYON_SECIMI"), False)
                        Sabitler.Yetki.LokasyonMiktarlariniGorur = Sabitler.CBool_(dt.Value.Rows(0)("LOKASYON_MIKTARLARINI_GORUR"), False)
                        Sabitler.Yetki.PosEkranindaTutarVeFiyatGorunmez = Sabitler.CBool_(dt.Value.Rows(0)("POS_EKRANINDA_TUTAR_GORUNMEZ"), False)
                        Sabitler.Yetki.OzelGunMesajlariniGosterme = Sabitler.CBool_(dt.Value.Rows(0)("OZEL_GUN_MESALARINI_GOSTERME"), False)
                        ' Discount and surcharge upper limits are decimals defaulting to 0 when
                        ' the column does not convert.
                        Sabitler.PosIskontoUstLimit = Sabitler.CDec_(dt.Value.Rows(0)("POS_ISKONTO_UST_LIMIT"), 0D)
                        Sabitler.PosArttirimUstLimit = Sabitler.CDec_(dt.Value.Rows(0)("POS_ARTIRIM_UST_LIMIT"), 0D)
                        Sabitler.MasadaAdisyonNumarasi = Sabitler.CBool_(dt.Value.Rows(0)("MASADA_ADISYON_NUMARASI"), False)

                        ' Product groups are reread only when a previous positive price list
                        ' differs from the new one. Example: 2 to 5 rereads, 0 to 5 (first login)
                        ' does not, and 5 to 5 does not.
                        If kullaniciFiyatId > 0 AndAlso Not kullaniciFiyatId = Sabitler.KullaniciFiyatId Then
                            Gruplar.GetInstance.GrupUrunYenidenOku()
                        End If

                        Sabitler.PosKisisayisiZorunlu = Sabitler.CBool_(dt.Value.Rows(0)("POS_KISISAYISI_ZORUNLU"), False)

                        With AnaFrm
                            ' The user's picture is loaded into the main form. A built-in image is
                            ' used when none is found, so RESIM never stays empty.
                            llayer.PictureToFormKullanici(Sabitler.Clng_(Sabitler.Kullanici, 0), .RESIM)
                            If IsNothing(AnaFrm.RESIM.Image) Then
                                AnaFrm.RESIM.Image = My.Resources.reviewer_64
                            End If
                            .AD_KULLANICI.Text = Sabitler.KullaniciAd
                            .RESIM.Refresh()
                            ' Both lookups use the final session location, so they must stay after
                            ' the location logic above.
                            Sabitler.IlIlce = llayer.GetLong("SELECT ILILCE FROM LOKASYON WHERE ID=" & Sabitler.Lokasyon.ToString)
                            Sabitler.VarsayilanCariGrupLokasyon = llayer.GetLong("SELECT VARSAYILAN_CARI_GRUP FROM LOKASYON WHERE ID=" & Sabitler.Lokasyon.ToString)

                            If Sabitler.Ysl AndAlso Sabitler.Yetki.YemekSepetiSiparisiAlir Then
                                Sabitler.YemekSepetiEntegrasyonuVarmi = True
                            Else
                                Sabitler.YemekSepetiEntegrasyonuVarmi = False
                            End If
                        End With

                    Else
                        ' No personnel row could be read. The user is shown a translated message
                        ' and the application exits instead of continuing without permissions.
                        Using frm = New BilgilendirFrm
                            frm.metinLabel.Text = "<size=24>" + Sabitler.Dil.Cevir("YETKILER_OKUNAMADI", False) + "</size>"
                            frm.ShowDialog()
                        End Using
                        Application.Exit()
                    End If
                End Using

                ' Payment buttons are loaded only when the application allows collection and the
                ' user holds the Tahsilat permission. The stored procedure is chosen by cash
                ' register brand: Vera and Mx have their own, and every other brand uses
                ' POS_BANKA_POS.
                If SabitlerConst.TahsilatYapabilirApp AndAlso Sabitler.Yetki.Tahsilat Then
                    Select Case YazarKasaUtil.Marka
                        Case YazarKasaUtil.Markalar.Vera
                            Sabitler.TahsilatButonlariInfoListData = DataDapper.GetList(Of BankaPosInfo)("EXEC POS_BANKA_POS_VERA @LOKASYON=" & Sabitler.Lokasyon & ",@FK_PC_AD=" & Sabitler.PcId)
                        Case YazarKasaUtil.Markalar.Mx
                            Sabitler.TahsilatButonlariInfoListData = DataDapper.GetList(Of BankaPosInfo)("EXEC POS_BANKA_POS_MX  @LOKASYON=" & Sabitler.Lokasyon & ",@FK_PC_AD=" & Sabitler.PcId)
                        Case Else
                            Sabitler.TahsilatButonlariInfoListData = DataDapper.GetList(Of BankaPosInfo)("EXEC POS_BANKA_POS  @LOKASYON=" & Sabitler.Lokasyon & ",@FK_PC_AD=" & Sabitler.PcId)
                    End Select
                    YazarKasaUtil.MobilPoslar = DataDapper.GetList(Of Long)("EXEC POS_BANKA_MOBIL @LOKASYON=" & Sabitler.Lokasyon & ",@FK_PC_AD=" & Sabitler.PcId)
                    Sabitler.TahsilatButonlariInfoListesi = TahsilatButonInfoList.GetInstance
                    Sabitler.TahsilatButonlariInfoListesi.ButonlariAl()
                End If

                ' The list of customers whose collections need a cash receipt is loaded for every
                ' brand except None and Vera.
                If Not YazarKasaUtil.Marka.In(YazarKasaUtil.Markalar.None, YazarKasaUtil.Markalar.Vera) Then
                    YazarKasaUtil.YemekCekiFisiNakitKesilecekler = llayer.FillList(Of Long)("EXEC POS_NAKIT_FISLI_TAHSILAT_CARILERI")
                End If

                ' Restaurant mode caches the total seats and tables of the location and sets up
                ' the shared table list.
                If Sabitler.IsRestorant Then
                    Sabitler.MasalarToplamKisiSayisi = Sabitler.DblLocal.GetInt("EXEC POS_TOPLA_KISI_SAYISI @LOKASYON=" & Sabitler.Lokasyon)
                    Sabitler.MasalarToplamMasaSayisi = Sabitler.DblLocal.GetInt("EXEC POS_TOPLAM_MASA @LOKASYON=" & Sabitler.Lokasyon)
                    Sabitler.MasaListesi = Masalar.GetInstance
                End If

                IkinciEkraniAc()

                ' Setting DialogResult on a modal form closes it, and FormClosed reads this OK to
                ' decide whether to open the start screen.
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Catch
                Return False
            End Try
        End Using

        Return True
    End Function

    ''' <summary>
    ''' Saves the current visible sections, clears the shared list, then adds up to three section
    ''' IDs from the row. Zeros are skipped and duplicates are added once. Example: 4, 4, 0 gives
    ''' [4]. The returned old list lets the caller detect a change.
    ''' </summary>
    Private Function PersonelVarsayilanBolumler(dt As Utility.ResultDataTable) As System.Collections.Generic.List(Of Long)
        Dim oncekiBolumler As New System.Collections.Generic.List(Of Long)

        oncekiBolumler.AddRange(Sabitler.PersonelinGorecegiBolum)
        Sabitler.PersonelinGorecegiBolum.Clear()

        Dim persBolum = Sabitler.Clng_(dt.Value.Rows(0)("PERSONEL_POS_BOLUM"), 0)
        If persBolum > 0 AndAlso Not Sabitler.PersonelinGorecegiBolum.Contains(persBolum) Then
            Sabitler.PersonelinGorecegiBolum.Add(persBolum)
        End If
        Dim persBolum2 = Sabitler.Clng_(dt.Value.Rows(0)("PERSONEL_POS_BOLUM2"), 0)
        If persBolum2 > 0 AndAlso Not Sabitler.PersonelinGorecegiBolum.Contains(persBolum2) Then
            Sabitler.PersonelinGorecegiBolum.Add(persBolum2)
        End If
        Dim persBolum3 = Sabitler.Clng_(dt.Value.Rows(0)("PERSONEL_POS_BOLUM3"), 0)
        If persBolum3 > 0 AndAlso Not Sabitler.PersonelinGorecegiBolum.Contains(persBolum3) Then
            Sabitler.PersonelinGorecegiBolum.Add(persBolum3)
        End If

        Return oncekiBolumler
    End Function

    ''' <summary>
    ''' The permission to choose a kitchen printer survives only if more than one printer is
    ''' installed and POS_YAZICI_ADLAR has at least one row. Example: a single installed printer
    ''' turns it off even when the column is true.
    ''' </summary>
    Private Shared Sub YetkiMutfakYazicisiSor(ByVal dt As DataTable)
        Sabitler.Yetki.SecimliMutfakYazicisiSor = Sabitler.CBool_(dt.Rows(0)("SECIMLI_MUTFAK_YAZICISI_SOR"), False)
        If Sabitler.Yetki.SecimliMutfakYazicisiSor AndAlso System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count <= 1 Then
            Sabitler.Yetki.SecimliMutfakYazicisiSor = False
        ElseIf Sabitler.Yetki.SecimliMutfakYazicisiSor AndAlso Not Sabitler.DblLocal.HasResult("SELECT TOP 1 ID FROM POS_YAZICI_ADLAR ORDER BY ACIKLAMA").Value Then
            Sabitler.Yetki.SecimliMutfakYazicisiSor = False
        End If
    End Sub

    ''' <summary>
    ''' With On Error Resume Next, any failure here, such as an out-of-range screen index, is
    ''' skipped rather than thrown. Err.Clear leaves no error state behind. The second-screen form
    ''' is shown 100 pixels inside the chosen screen's top-left corner.
    ''' </summary>
    Private Sub IkinciEkraniAc()
        On Error Resume Next
        'ekran sayısını kontrol et
        Dim ekranSayisi = Screen.AllScreens.Count
        If ekranSayisi > 1 Then
            'ekranSayisi 2 ise ikinci ekran -1 1 veya 3 ise 0 dir. -1  indis olarak kullanirken
            Sabitler.Screen = Screen.AllScreens(Sabitler.IkinciEkranNo - 1)
            If Not IsNothing(Sabitler.Screen) Then
                IkinciEkranFrm.StartPosition = FormStartPosition.Manual
                IkinciEkranFrm.Location = Sabitler.Screen.Bounds.Location + New System.Drawing.Point(100, 100)
                IkinciEkranFrm.Show()
            End If
        End If
        Err.Clear()

    End Sub

    ''' <summary>
    ''' Shuffled keypad: when enabled, each digit button takes its label from SifreRakamSirasiVer.
    ''' That sequence must have at least ten entries, indexes 0 to 9.
    ''' </summary>
    Private Sub RakamlarinYeriniDegistir()
        If Not Sabitler.SifreKaristirma Then Exit Sub
        Dim sifreRakamSirasi = Sabitler.SifreRakamSirasiVer
        b0.Text = sifreRakamSirasi(0).ToString
        b1.Text = sifreRakamSirasi(1).ToString
        b2.Text = sifreRakamSirasi(2).ToString
        b3.Text = sifreRakamSirasi(3).ToString
        b4.Text = sifreRakamSirasi(4).ToString
        b5.Text = sifreRakamSirasi(5).ToString
        b6.Text = sifreRakamSirasi(6).ToString
        b7.Text = sifreRakamSirasi(7).ToString
        b8.Text = sifreRakamSirasi(8).ToString
        b9.Text = sifreRakamSirasi(9).ToString
    End Sub

    ''' <summary>
    ''' Asks for confirmation before closing. If the user declines, the PC shutdown flag is cleared
    ''' and the form stays open. If the user confirms, the shutdown flag is set unless the current
    ''' user holds the MasaUstu permission, and DialogResult Cancel closes the form without a login.
    ''' </summary>
    Private Sub Kapat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KAPAT_XX.Click
        Using frm = New SorMesajciFrm
            frm.MesajMetni = "PROGRAM_KAPATILACAK"
            frm.ShowDialog()
            If frm.DialogResult<>DialogResult.OK Then
                Sabitler.PcKapanacakmi = False
                Exit Sub
            End If
        End Using
        If Sabitler.Yetki.MasaUstu Then
            Sabitler.PcKapanacakmi = False
        Else
            Sabitler.PcKapanacakmi = True
        End If

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' With PostaKisaSifre, tapping the logo submits the buffer at any non-zero length, so codes
    ''' shorter than SifreUzunlugu can log in. An unknown code, or a failed login, clears the
    ''' buffer.
    ''' </summary>
    Private Sub Logo_Click(sender As Object, e As EventArgs) Handles logo.Click
        If Sabitler.PostaKisaSifre AndAlso _girilen.GetLength > 0 Then
            Dim girilenSifre = _girilen.GetText
            If Sabitler.Sifreler.Contains(girilenSifre) Then
                If Not KullaniciBilgileriniVer(_girilen.GetText) Then
                    _girilen.Clear()
                    Exit Sub
                End If
            Else
                _girilen.Clear()
            End If
        End If

    End Sub

    ''' <summary>
    ''' The Enter key gives the same short-code submission as the logo. The buffer is cleared
    ''' afterwards in every case, whether or not the login succeeded.
    ''' </summary>
    Private Sub Sifretxt_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Sabitler.PostaKisaSifre AndAlso _girilen.GetText.Length > 0 Then
                If Sabitler.Sifreler.Contains(_girilen.GetText) Then
                    If (KullaniciBilgileriniVer(_girilen.GetText)) Then
                        _girilen.Clear()
                    End If
                End If
            End If
            _girilen.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Keyboard entry: each typed character is appended to the same buffer the keypad uses.
    ''' GetRakam and GetText give two forms of it. Once GetRakam reaches SifreUzunlugu and is at
    ''' most 16 long, GetRakam is looked up first and GetText is tried only if GetRakam is unknown.
    ''' A failed login clears the buffer.
    ''' </summary>
    Private Sub SifreGirisFrm_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        _girilen.SetTex(e.KeyChar.ToString())

        Dim girilenRakam = _girilen.GetRakam()
        Dim girilen = _girilen.GetText()

        If girilenRakam.Length >= Sabitler.SifreUzunlugu Then
            ' Example with a length of 4: lengths 4 through 16 are checked on every further
            ' keystroke, so a known code is picked up as soon as it is complete. Beyond 16
            ' characters nothing is looked up.
            If (girilenRakam.Length >= Sabitler.SifreUzunlugu) And (girilenRakam.Length <= 16) Then
                If Sabitler.Sifreler.Contains(girilenRakam) Then
                    If Not KullaniciBilgileriniVer(girilenRakam) Then
                        _girilen.Clear()
                        Exit Sub
                    End If
                Else
                    If Sabitler.Sifreler.Contains(girilen) Then
                        If Not KullaniciBilgileriniVer(girilen) Then
                            _girilen.Clear()
                            Exit Sub
                        End If
                    End If
                End If
            End If
        Else
            If (girilenRakam.Length >= Sabitler.SifreUzunlugu) Then

                If girilen = girilenRakam Then
                    If (girilenRakam.Length = Sabitler.SifreUzunlugu) Then
                        If Sabitler.Sifreler.Contains(girilenRakam) Then
                            If Not KullaniciBilgileriniVer(girilenRakam) Then
                                _girilen.Clear()
                                Exit Sub
                            End If
                        End If
                    Else
                        If girilenRakam.Trim.Length > Sabitler.SifreUzunlugu Then
                            _girilen.Clear()
                        End If
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' A key pressed while only Control or only Alt is held acts as a click on the close button, so
    ''' it leads to the same confirmation prompt.
    ''' </summary>
    Private Sub Sifre_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Modifiers = Keys.Control OrElse e.Modifiers = Keys.Alt Then
            KAPAT_XX.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Restores the caller's TopMost that Load turned off. It toggles Caps Lock again only if Load
    ''' had toggled it, which returns the key to its state before the form opened.
    ''' </summary>
    Private Sub SifreGirisFrm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CallerManeger.GetInstance.TopMost(True)
        If _capsLockStatusDegisti Then
            _capsLockStatusDegisti = True
            CapsLockAcKapat.TusaBas()
        End If
    End Sub

    ''' <summary>
    ''' Masks the entry: kacKarekter 3 shows "***". Mid cannot return more asterisks than the
    ''' literal holds, so very long entries show a capped mask.
    ''' </summary>
    Private Sub _girilen_SayiDegisti(kacKarekter As Integer) Handles _girilen.SayiDegisti
        If kacKarekter > 0 Then
            sifreTexti.Text = Mid("****************************************************", 1, kacKarekter)
        Else
            sifreTexti.Text = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Makes sure the main form's tile control is visible once this screen is on display.
    ''' </summary>
    Private Sub SifreGirisFrm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If Not AnaFrm.Tile_Control.Visible Then
            AnaFrm.Tile_Control.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' After a successful login, and only when the constructor asked for it, this opens the
    ''' configured start screen unless it is already open: 1 opens sales, 2 opens tables. The logo
    ''' is detached from the panel before it is disposed, so the panel never paints a disposed
    ''' image.
    ''' </summary>
    Private Sub SifreGirisFrm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If Me.DialogResult = DialogResult.OK AndAlso AcilisEkraniniKotroEt Then
            If Sabitler.AcilisEkrani = 1 Then
                If Not Sabitler.IsOpenedForm("Pos_ekrani") Then AnaFrm.SatisEkraniniShow()
            ElseIf Sabitler.AcilisEkrani = 2 Then
                If Not Sabitler.IsOpenedForm("MasalarFrm") Then AnaFrm.MasalarEkraniniShow()
            End If
        End If
        AcilisEkraniniKotroEt = False
        If _logoResmi IsNot Nothing Then
            ana_panel.BackgroundImage = Nothing
            _logoResmi.Dispose()
            _logoResmi = Nothing
        End If
    End Sub
End Class
End Namespace
