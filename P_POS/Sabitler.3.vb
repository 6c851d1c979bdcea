' Process-wide singletons used by the point-of-sale front end. They build a table of translated
' captions through Sabitler.Dil.Cevir, write lines to a COM11 serial port, and turn
' Sabitler.TahsilatButonlariInfoListData into styled payment-button descriptors. They also hold a
' barcode-to-quantity lookup loaded from the local database, start an external TaxFree executable,
' and send and receive UDP broadcasts on port 5000. Most of their input comes from shared state in
' Sabitler, so Sabitler.Dil, Sabitler.Portlar and the payment data must be ready before each
' singleton is first touched or before ButonlariAl runs.
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.Threading
Imports Hugin.POS.CompactPrinter.FP300
Imports DevExpress.Utils.Menu
Imports System.IO
Imports System.Drawing
Imports Talnorio
Imports Talnorio.Language
Imports Talnorio.Dizayn
Imports Utility
Imports Extensions
Imports System.Net.Http
Imports P_POS.UIHelper
Imports DevExpress.XtraEditors

''' <summary>
''' Each field starts with a translation key, and the private constructor replaces it with the
''' result of Sabitler.Dil.Cevir. After construction, the fields hold display text rather than keys.
''' OzelKod is the only field the constructor does not touch, so it keeps its empty-string
''' initializer.
''' </summary>
Public Class SabitTexList

    Public GostergeToplam As String = "TOPLAM"
    Public GostergeBeklemeMesaji As String = "HOSGELDINIZ"
    Public GostergeIndirim As String = "INDIRIM"
    Public GostergeKalan As String = "KALAN"
    Public BarkodBulunamadi As String = "BARKOD_BULUNAMADI"
    Public MasaBulunamadi As String = "MASA_BULUNAMADI"
    Public Garsoniye As String = "GARSONIYE"
    Public Garson As String = "GARSON"
    Public Sandalye As String = "SANDALYE"
    Public KisiSayisi As String = "KISI_SAYISI"
    Public Tutar As String = "TUTAR"
    Public Personel As String = "PERSONEL"
    Public Iskonto As String = "ISKONTO"
    Public Promasyon As String = "PROMASYON"

    Public IskontoToplami As String = "ISKONTO_TOPLAMI"
    Public IskontoOncesiToplam As String = "ISKONTO_ONCESI_TOPLAM"
    Public SatirSayisi As String = "SATIR_SAYISI"
    Public KabSayisi As String = "KAB_SAYISI"
    Public UrunSayisi As String = "URUN_SAYISI"

    Public Borcu As String = "BORCU"
    Public Alacagi As String = "ALACAGI"
    Public CarpanToplami As String = "CARPAN_TOPLAMI"
    Public FiyatGor As String = "FIYAT_GOR"
    Public GunNo As String = "GUN_NO"
    Public HizliMenu As String = "HIZLI_MENU"
    Public SureliDakika As String = "SURELI_DAKIKA"
    Public Fis As String = "FIS"
    Public Fatura As String = "FATURA"
    Public EFatura As String = "E_FATURA"
    Public EArsiv As String = "E_ARSIV"
    Public EFaturaMekelefidir As String = "E_FATURA_MEKELEFIDIR"
    Public GiderPusulasi As String = "GIDER_PUSULASI"
    Public Puan As String = "PUAN"
    Public Satilamaz As String = "SATILMAZ"
    Public Fiyat As String = "FIYAT"
    Public MerkezBaglantisiYok As String = "MERKEZ_BAGLANTISI_YOK"
    Public EsamanlamaConfigYanlis As String = "ESAMANLAMA_CONFIG_YANLIS"
    Public BilgiAlimiMerkezTarafindanDurdurulmus As String = "BILGI_ALIMI_MERKEZ_TARAFINDAN_DURDURULMUS"
    Public ServeraGonderilmemisFislerVar As String = "SERVERA_GONDERILMEMIS_FISLER_VAR"
    Public AlinanBilgideHataVar As String = "ALINAN_BILGIDE_HATA_VAR"

    Public BelgeHazirlaniyor As String = "BELGE_HAZIRLANIYOR"
    Public BelgeAnaDatayaIsleniyor As String = "BELGE_ANA_DATAYA_ISLENIYOR"
    Public EBelgeGonderiliyor As String = "ARSIV_BELGESI_GONDERILIYOR"
    Public EBelgeGonderidi As String = "ARSIV_BELGESI_GONDERIDI"
    Public EBelgeYenidenGonderiliyor As String = "ARSIV_YENIDEN_GONDERILIYOR"

    Public KayitliMusteri As String = "KAYITLI_MUSTERI"
    Public IslemYapilmisMusteri As String = "ISLEM_YAPILMIS_MUSTERI"
    Public OzelKod As String = String.Empty

    Public Ikram As String = "İKRAM"
    Public Paket As String = "PAKET"
    Public Iade As String = "İADE"
    Public Nakit As String = "NAKIT"
    Public Bakiye As String = "BAKIYE"
    Public Veresiye As String = "VERESIYE"

    Public SonsatirIptal As String = "SONSATIR_IPTAL"
    Public Zayi As String = "ZAYI"
    Public OzelGunIskontosu As String = "OZEL_GUN_ISKONTOSU"
    Public DogumGunu As String = "DOGUM_GUNU"
    Public TanismaGunu As String = "TANISMA_GUNU"
    Public EvlilikGunu As String = "EVLILIK_GUNU"
    Public Seciniz As String = "seciniz"
    Public BosGecilemez As String = "bosgecilemez"
    Public IskontoluFiyat As String = "ISKONTOLU_FIYAT"
    Public Ytl As String = "TRY"
    Public Enaz7Karekter As String = "ENAZ_7_KAREKTER"
    Public Enaz1011Karekter As String = "ONVEYA_11_KAREKTER"
    Public AlinanBilgideHata As String = "ALINAN_BILGIDE_HATA_VAR"
    Public EszamanlamavarServerVeLocalStringlerAyni As String = "ESZAMANLAMAVAR_SERVER_VE_LOCAL_STRINGLER_AYNI"
    Public ServerStringAlinamadiVeyaTanimsiz As String = "SERVER_STRING-ALINAMADI-VEYA-TANIMSIZ"

    Public Gram As String = "GRAM"
    Public Kupon As String = "KUPON"
    Public Bos As String = "BOS"
    Public OnTahsilat As String = "ON_TAHSILAT"
    Public BelgeYazdiriliyor As String = "BELGE_YADIRILIYOR"
    Public AdetIcin As String = "ADET_ICIN"
    Public TahsilatIndirimi As String = "TAHSILAT_INDIRIMI"
    Public Kilo As String = "KILO"
    Public Acilmaz As String = "ACILMAZ"

    ''' <summary>
    ''' Created eagerly when the type is initialized, so every caption is translated once per
    ''' process. A later language change in Sabitler.Dil is not reflected here. If Cevir throws
    ''' during this construction, the runtime rethrows a TypeInitializationException on every later
    ''' use of the class.
    ''' </summary>
    Private Shared Instance As New SabitTexList
    Private Sub New()
        BosGecilemez = Sabitler.Dil.Cevir("bosgecilemez", False)
        IskontoluFiyat = Sabitler.Dil.Cevir("ISKONTOLU_FIYAT", False)
        Ytl = Sabitler.Dil.Cevir("TRY", False)
        Enaz7Karekter = Sabitler.Dil.Cevir("ENAZ_7_KAREKTER", False)
        Enaz1011Karekter = Sabitler.Dil.Cevir("ONVEYA_11_KAREKTER", False)

        ' Field initializers run before the constructor body, so calls that pass the field itself
        ' use its initial key. For example, GostergeToplam is looked up as "TOPLAM". Editing such
        ' an initializer changes the lookup key, while calls that pass a literal key ignore the
        ' initializer.
        GostergeToplam = Sabitler.Dil.Cevir(GostergeToplam, False)
        GostergeBeklemeMesaji = Sabitler.Dil.Cevir(GostergeBeklemeMesaji, False)
        GostergeIndirim = Sabitler.Dil.Cevir(GostergeIndirim, False)
        GostergeKalan = Sabitler.Dil.Cevir(GostergeKalan, False)
        BarkodBulunamadi = Sabitler.Dil.Cevir(BarkodBulunamadi, False)
        MasaBulunamadi = Sabitler.Dil.Cevir(MasaBulunamadi, False)

        Garsoniye = Sabitler.Dil.Cevir("GARSONIYE", False)
        Garson = Sabitler.Dil.Cevir("GARSON", False)
        Sandalye = Sabitler.Dil.Cevir("SANDALYE", False)
        KisiSayisi = Sabitler.Dil.Cevir("KISI_SAYISI", False)
        Tutar = Sabitler.Dil.Cevir("TUTAR", False)
        Personel = Sabitler.Dil.Cevir("PERSONEL", False)
        Iskonto = Sabitler.Dil.Cevir("ISKONTO", False)
        Promasyon = Sabitler.Dil.Cevir("PROMASYON", False)


        IskontoToplami = Sabitler.Dil.Cevir("ISKONTO_TOPLAMI", False)
        IskontoOncesiToplam = Sabitler.Dil.Cevir("ISKONTO_ONCESI_TOPLAM", False)
        SatirSayisi = Sabitler.Dil.Cevir("SATIR_SAYISI", False)
        KabSayisi = Sabitler.Dil.Cevir("KAB_SAYISI", False)
        UrunSayisi = Sabitler.Dil.Cevir("URUN_SAYISI", False)


        Borcu = Sabitler.Dil.Cevir("BORCU", False)
        Alacagi = Sabitler.Dil.Cevir("ALACAGI", False)
        CarpanToplami = Sabitler.Dil.Cevir("CARPAN_TOPLAMI", False)
        SureliDakika = Sabitler.Dil.Cevir("SURELI_DAKIKA", False)
        FiyatGor = Sabitler.Dil.Cevir("FIYAT_GOR", False) & " "

        GunNo = Sabitler.Dil.Cevir("GUN_NO", False)
        HizliMenu = Sabitler.Dil.Cevir("HIZLI_MENU", False)

        Fis = Sabitler.Dil.Cevir("FIS", False)

        Fatura = Sabitler.Dil.Cevir("FATURA", False)
        EFatura = Sabitler.Dil.Cevir("E_FATURA", False)
        EArsiv = Sabitler.Dil.Cevir("E_ARSIV", False)
        GiderPusulasi = Sabitler.Dil.Cevir("GIDER_PUSULASI", False)
        Puan = Sabitler.Dil.Cevir("PUAN", False)
        Satilamaz = Sabitler.Dil.Cevir("SATILMAZ", False)
        Fiyat = Sabitler.Dil.Cevir("FIYAT", False)
        MerkezBaglantisiYok = Sabitler.Dil.Cevir("MERKEZ_BAGLANTISI_YOK", False)
        EsamanlamaConfigYanlis = Sabitler.Dil.Cevir("ESAMANLAMA_CONFIG_YANLIS", False)
        BilgiAlimiMerkezTarafindanDurdurulmus = Sabitler.Dil.Cevir("BILGI_ALIMI_MERKEZ_TARAFINDAN_DURDURULMUS", False)
        ServeraGonderilmemisFislerVar = Sabitler.Dil.Cevir("SERVERA_GONDERILMEMIS_FISLER_VAR", False)
        AlinanBilgideHataVar = Sabitler.Dil.Cevir("ALINAN_BILGIDE_HATA_VAR", False)
        EFaturaMekelefidir = Sabitler.Dil.Cevir("E_FATURA_MEKELEFIDIR", False)

        BelgeHazirlaniyor = Sabitler.Dil.Cevir("BELGE_HAZIRLANIYOR", False)
        BelgeAnaDatayaIsleniyor = Sabitler.Dil.Cevir("BELGE_ANA_DATAYA_ISLENIYOR", False)
        EBelgeGonderiliyor = Sabitler.Dil.Cevir("ARSIV_BELGESI_GONDERILIYOR", False)
        EBelgeGonderidi = Sabitler.Dil.Cevir("ARSIV_BELGESI_GONDERIDI", False)
        EBelgeYenidenGonderiliyor = Sabitler.Dil.Cevir("ARSIV_YENIDEN_GONDERILIYOR", False)

        KayitliMusteri = Sabitler.Dil.Cevir("KAYITLI_MUSTERI", False)
        IslemYapilmisMusteri = Sabitler.Dil.Cevir("ISLEM_YAPILMIS_MUSTERI", False)

        ' The keys passed here decide the final values, not the initializers. Ikram and Iade are
        ' initialized with "İKRAM" and "İADE" but are looked up as "IKRAM" and "IADE".
        Ikram = Sabitler.Dil.Cevir("IKRAM", False)
        Iade = Sabitler.Dil.Cevir("IADE", False)

        Nakit = Sabitler.Dil.Cevir("NAKIT", False)
        Veresiye = Sabitler.Dil.Cevir("VERESIYE", False)
        Paket = Sabitler.Dil.Cevir("PAKET", False)
        SonsatirIptal = Sabitler.Dil.Cevir("SONSATIR_IPTAL", False)
        Zayi = Sabitler.Dil.Cevir("ZAYI", False)
        OzelGunIskontosu = Sabitler.Dil.Cevir("OZEL_GUN_ISKONTOSU", False)
        ' These lines translate using the field's current value. Their keys therefore come only
        ' from the initializers above, which makes those initializers load-bearing.
        DogumGunu = Sabitler.Dil.Cevir(DogumGunu, False)
        TanismaGunu = Sabitler.Dil.Cevir(TanismaGunu, False)
        EvlilikGunu = Sabitler.Dil.Cevir(EvlilikGunu, False)

        AlinanBilgideHata = Sabitler.Dil.Cevir(AlinanBilgideHata, False)
        EszamanlamavarServerVeLocalStringlerAyni = Sabitler.Dil.Cevir(EszamanlamavarServerVeLocalStringlerAyni, False)
        ServerStringAlinamadiVeyaTanimsiz = Sabitler.Dil.Cevir(ServerStringAlinamadiVeyaTanimsiz, False)

        Seciniz = Sabitler.Dil.Cevir(Seciniz, False)

        Gram = Sabitler.Dil.Cevir(Gram, False)
        Kupon = Sabitler.Dil.Cevir(Kupon, False)
        Bos = Sabitler.Dil.Cevir(Bos, False)
        OnTahsilat = Sabitler.Dil.Cevir(OnTahsilat, False)
        BelgeYazdiriliyor = Sabitler.Dil.Cevir(BelgeYazdiriliyor, False)
        AdetIcin = Sabitler.Dil.Cevir("ADET_ICIN", False)
        Bakiye = Sabitler.Dil.Cevir("BAKIYE", False)
        TahsilatIndirimi = Sabitler.Dil.Cevir(TahsilatIndirimi, False)
        Kilo = Sabitler.Dil.Cevir(Kilo, False)
        Acilmaz = Sabitler.Dil.Cevir(Acilmaz, False)
    End Sub

    ''' <summary>
    ''' Returns the same shared, already-translated object on every call; the private constructor
    ''' prevents other instances.
    ''' </summary>
    Public Shared Function GetInstance() As SabitTexList
        Return Instance
    End Function
End Class
''' <summary>
''' Holds one process-wide serial connection to COM11 and writes newline-terminated text to it. If
''' the port is not listed or fails to open, Send simply reports False instead of throwing.
''' </summary>
Public Class SendToPort


    Private ReadOnly _comPort As System.IO.Ports.SerialPort
#Region "Singleton"
    Private Shared _instance As SendToPort
    Private Shared ReadOnly Lock As New Object()


    ''' <summary>
    ''' SendToPort sınıfının tek örneğine erişmeyi sağlar
    ''' </summary>
    Public Shared ReadOnly Property GetInstance() As SendToPort
        Get
            ' The constructor runs while this lock is held. If opening the port fails, the modal
            ' error dialog keeps the lock until it is closed, so other threads calling GetInstance
            ' wait that long.
            SyncLock Lock
                If IsNothing(_instance) Then
                    _instance = New SendToPort
                End If
            End SyncLock
            Return _instance
        End Get
    End Property
#End Region

    Private Sub New()
        ' The port is opened only when Sabitler.Portlar lists "COM11"; otherwise _comPort stays
        ' Nothing. SerialPort defaults are used for everything but the name, which means 9600
        ' baud, 8 data bits, no parity and one stop bit.
        If Sabitler.Portlar.Contains("COM11") Then
            Try
                ' _comPort is assigned before Open. If Open throws, the field keeps a port object
                ' that is not open, and Send's IsOpen check then returns False.
                _comPort = New System.IO.Ports.SerialPort
                _comPort.PortName = "COM11"
                _comPort.Open()
            Catch ex As Exception
                SendMessageNotOpened(ex)
            End Try
        End If

    End Sub


    ''' <summary>
    ''' Reports the open failure to the user in a modal BilgilendirFrm, with the exception message
    ''' as the extra text. The singleton is still created.
    ''' </summary>
    Private Sub SendMessageNotOpened(ex As Exception)

        Using dlg As New BilgilendirFrm
            dlg.metinLabel.Text = "COM11 Açılamadı"
            dlg.EkAcikalama = ex.Message
            dlg.ShowDialog()
        End Using
    End Sub


    ''' <summary>
    ''' Gönderir
    ''' </summary>
    Public Function Send(value As String) As Boolean
        Try
            ' Returns True only after a write to an open port. A missing or closed port, or any
            ' exception from the write, yields False with no further detail.
            If Not IsNothing(_comPort) AndAlso _comPort.IsOpen Then
                ' Blocks the calling thread for 750 ms before every write. A caller on the UI
                ' thread freezes for that long on each Send.
                Threading.Thread.Sleep(750)
                ' WriteLine appends the port's NewLine, which is LF by default, after the explicit
                ' CR LF. The transmitted text therefore ends with CR, LF, LF.
                _comPort.WriteLine(value + ChrW(13) + ChrW(10))
                Return True
            End If
        Catch ex As Exception
        End Try
        Return False
    End Function
End Class

''' <summary>
''' A lazily created singleton that turns the payment entries in
''' Sabitler.TahsilatButonlariInfoListData into TahsilatButonInfo descriptors. Butons receives every
''' entry, TahsilatCarileri receives the voucher entries, and Bankalar receives the bank entries.
''' All three lists are Nothing until ButonlariAl has run.
''' </summary>
Public Class TahsilatButonInfoList

#Region "Singleton"
    Public Butons As List(Of TahsilatButonInfo)
    Public TahsilatCarileri As List(Of TahsilatButonInfo)
    Public Bankalar As List(Of TahsilatButonInfo)

    ''' <summary>
    ''' Lazy(Of T) with a factory defaults to thread-safe, create-once behaviour, so concurrent
    ''' first calls to GetInstance share one instance.
    ''' </summary>
    Private Shared ReadOnly Lazy As New Lazy(Of TahsilatButonInfoList)(Function() New TahsilatButonInfoList())

    Public Shared ReadOnly Property GetInstance() As TahsilatButonInfoList
        Get
            Return Lazy.Value
        End Get
    End Property

    Private Sub New()
    End Sub
#End Region

    ''' <summary>
    ''' Rebuilds the three lists from scratch on each call. Each call also appends the five base
    ''' entries to the shared source list, so a second call iterates them again and produces a
    ''' second set of cash, point, credit, balance and coupon buttons.
    ''' </summary>
    Public Sub ButonlariAl()
        Butons = New List(Of TahsilatButonInfo)
        TahsilatCarileri = New List(Of TahsilatButonInfo)
        Bankalar = New List(Of TahsilatButonInfo)

        ' Next function-key number for voucher and bank buttons. Cash, points and open account
        ' have fixed keys (F4, F3, F5), so numbering starts at F6.
        Dim fNo As Integer = 6
        ' The base entries are appended after whatever the source list already held. Bank and
        ' voucher entries loaded earlier are therefore numbered first, and the five base buttons
        ' come last in Butons.
        AddBaseButtond()
        For Each d As BankaPosInfo In Sabitler.TahsilatButonlariInfoListData
            Dim butueInfo As New TahsilatButonInfo(d.BKM)
            Butons.Add(butueInfo)

            With butueInfo
                .Id = d.ID
                .Text = d.AD
                ' VB picks the first Case that matches, so order matters. An entry whose Id equals
                ' KupunKartId but is below -2 would be styled as a meal voucher. An Id of exactly
                ' -2 that matches none of the constants falls to Case Else as a bank.
                Select Case .Id
                    Case Sabitler.KullaniciKasasi
                        .BackColor = Color.Olive
                        .Image = My.Resources.cash
                        .Name = "nakitt"
                        .KisaYol = "F4"
                        .KartTipi = TahsilatButonInfo.Tip.NAKIT
                        .Font = New Font("Segoe UI Semibold", 20, FontStyle.Bold)
                        .DovizId = Sabitler.DovizAdId
                    Case Sabitler.PuanKartId
                        .BackColor = Color.MediumOrchid
                        .Image = My.Resources.p
                        .Name = "puann"
                        .KisaYol = "F3"
                        .KartTipi = TahsilatButonInfo.Tip.PUAN
                        .Font = New Font("Segoe UI Semibold", 14, FontStyle.Bold)
                        .DovizId = Sabitler.DovizAdId
                    ' Both open-account and balance entries use Id -1, so only the AD text tells
                    ' them apart. It must equal Sabitler.SabitText.Veresiye or Bakiye exactly. An
                    ' Id -1 entry with any other text keeps only its Id and Text and is added only
                    ' to Butons.
                    Case -1
                        If d.AD = Sabitler.SabitText.Veresiye Then
                            .BackColor = Color.Indigo
                            .Image = My.Resources.add_user_2_24
                            .Name = "acikhesapp"
                            .KisaYol = "F5"
                            .KartTipi = TahsilatButonInfo.Tip.ACIK_HESAP
                            .Font = New Font("Segoe UI Semibold", 17, FontStyle.Bold)
                            .DovizId = Sabitler.DovizAdId
                        ElseIf d.AD = Sabitler.SabitText.Bakiye Then
                            .BackColor = Color.DodgerBlue
                            .Image = My.Resources.b
                            .Name = "Bakiye"
                            .KartTipi = TahsilatButonInfo.Tip.BAKIYE
                            .Font = New Font("Segoe UI Semibold", 17, FontStyle.Bold)
                            .DovizId = Sabitler.DovizAdId
                        End If
                    ' Ids below -2 are treated as meal vouchers and carry their daily coupon
                    ' amount and gift-voucher flag. They share fNo with bank buttons.
                    Case Is < -2
                        .Name = "F" & fNo
                        .KisaYol = "F" & fNo
                        .KartTipi = TahsilatButonInfo.Tip.YEMEK_CEKI
                        ' fNo stops increasing after 13. With nine voucher or bank entries, the
                        ' first seven get F6 to F12, and the eighth and ninth both get Name and
                        ' KisaYol "F13".
                        If fNo <= 12 Then
                            fNo = fNo + 1
                        End If
                        .BackColor = Color.DarkBlue
                        ' When the text is recognised as Tekkart, the caption is normalised to
                        ' "Tekkart" and given a larger font than other vouchers.
                        If Sabitler.TextIsTekkart(butueInfo.Text) Then
                            .Font = New Font("Segoe UI Semibold", 16, FontStyle.Bold)
                            .Text = "Tekkart"
                        Else
                            .Font = New Font("Segoe UI Semibold", 12, FontStyle.Bold)
                        End If
                        .DovizId = Sabitler.DovizAdId
                        .GunlukKuponTutari = d.GUNLUK_KUPON_TUTARI
                        .HediyeCekiSorar = d.HEDIYE_CEKI_SORAR

                        TahsilatCarileri.Add(butueInfo)
                    Case Sabitler.KupunKartId
                        .Name = "kupon"
                        .KartTipi = TahsilatButonInfo.Tip.KUPON
                        .BackColor = Color.Tomato
                        .Font = New Font("Segoe UI Semibold", 16, FontStyle.Bold)
                        .DovizId = Sabitler.DovizAdId
                    Case Else
                        ' Bank buttons keep the entry's own currency id, unlike the fixed buttons
                        ' above, which use Sabitler.DovizAdId.
                        .DovizId = d.DOVIZ_AD
                        ' Mobile styling and the "{Mobil}" caption suffix apply only when the
                        ' device is a register with mobile POS and the entry is flagged MOBIL.
                        ' Otherwise the colour comes from the currency id: 1 uses the stored
                        ' colour through RenkDatadan with CornflowerBlue as its second argument, 2
                        ' uses Brown, and any other id uses DarkOrchid.
                        If YazarKasaUtil.Marka.IsKasa AndAlso YazarKasaUtil.HasMobilPos AndAlso d.MOBIL Then
                            .BackColor = Color.BlueViolet
                            .Text += vbCrLf & "{Mobil}"
                        Else
                            If .DovizId = 1 Then
                                .BackColor = Sabitler.RenkDatadan(d.RENK, Color.CornflowerBlue)
                            ElseIf .DovizId = 2 Then
                                .BackColor = Color.Brown
                            Else
                                .BackColor = Color.DarkOrchid
                            End If
                        End If

                        .KartTipi = TahsilatButonInfo.Tip.BANKA
                        .Name = "F" & fNo
                        .KisaYol = "F" & fNo
                        If fNo <= 12 Then
                            fNo = fNo + 1
                        End If
                        .Font = New Font("Segoe UI Semibold", 12, FontStyle.Bold)

                        Bankalar.Add(butueInfo)
                End Select
            End With
        Next
    End Sub

    ''' <summary>
    ''' Adds the fixed points, open-account, balance, coupon and cash entries to the shared source
    ''' list, which persists after ButonlariAl. Their Ids and AD texts must match the Case values
    ''' and text comparisons in ButonlariAl. The points entry uses the literal "Puan" rather than a
    ''' translated caption.
    ''' </summary>
    Private Sub AddBaseButtond()
        Sabitler.TahsilatButonlariInfoListData.Add(New BankaPosInfo With {.ID = Sabitler.PuanKartId, .AD = "Puan"})
        Sabitler.TahsilatButonlariInfoListData.Add(New BankaPosInfo With {.ID = -1, .AD = Sabitler.SabitText.Veresiye})
        Sabitler.TahsilatButonlariInfoListData.Add(New BankaPosInfo With {.ID = -1, .AD = Sabitler.SabitText.Bakiye})
        Sabitler.TahsilatButonlariInfoListData.Add(New BankaPosInfo With {.ID = Sabitler.KupunKartId, .AD = Sabitler.SabitText.Kupon})
        Sabitler.TahsilatButonlariInfoListData.Add(New BankaPosInfo With {.ID = Sabitler.KullaniciKasasi, .AD = Sabitler.SabitText.Nakit})
    End Sub
End Class

Public Class TakipliUrunler

#Region "SingletonClass"
    ''' <summary>
    ''' Loads every tracked barcode and its quantity once, when the shared instance is created. Rows
    ''' added to POSTA_STOK_TAKIBI_YAPILANLAR later are not seen. Dictionary.Add throws on a
    ''' repeated FK_BARKOD, which fails type initialization. The dictionary stays empty when the
    ''' query wrapper reports no value.
    ''' </summary>
    Private Sub New()
        If IsNothing(urunler) Then

            urunler = New Dictionary(Of String, Integer)

            Using dl = New LocalDataLayer

                Using x = dl.GetDataTable("SELECT FK_BARKOD , MIKTAR FROM POSTA_STOK_TAKIBI_YAPILANLAR")

                    If x.NotNothing Then
                        For Each row As DataRow In x.Value.Rows
                            ' Barcodes are stored by their ToString form with the default,
                            ' case-sensitive comparer. A MIKTAR that CInt_ cannot use is passed 0
                            ' as its fallback argument.
                            urunler.Add(row("FK_BARKOD").ToString, CInt_(row("MIKTAR"), 0))
                        Next

                    End If
                End Using
            End Using

        End If
    End Sub

    ''' <summary>
    ''' Declared after urunler, but urunler has no initializer, so the constructor's assignment is
    ''' kept. The instance is built on first use of the type.
    ''' </summary>
    Private Shared ReadOnly instance As New TakipliUrunler
    Private urunler As Dictionary(Of String, Integer)

    ''' <summary>
    ''' The empty-dictionary check returns False before ContainsKey. A Nothing barcode therefore
    ''' yields False when nothing is tracked, but ContainsKey throws ArgumentNullException
    ''' otherwise.
    ''' </summary>
    Public Function IsFind(barkod As String) As Boolean
        If urunler.Count = 0 Then
            Return False
        End If
        Return urunler.ContainsKey(barkod)
    End Function
    ''' <summary>
    ''' Returns 0 both for an untracked barcode and for a tracked one stored with quantity 0.
    ''' Callers needing the difference must call IsFind first.
    ''' </summary>
    Public Function GetMiktar(barkod As String) As Integer
        If IsFind(barkod) Then
            Return urunler(barkod)
        End If
        Return 0
    End Function
    Public Shared Function GetInstance() As TakipliUrunler
        Return instance
    End Function
#End Region
End Class

''' <summary>
''' Starts the external TaxFree.exe from the application folder for one record id. It passes the
''' server connection string along, so the tool works against the same database.
''' </summary>
Public Class TaxFree

#Region "Singleton"
    Private Shared _instance As TaxFree

    Private Shared ReadOnly Lock As New Object()


    ''' <summary>
    ''' TaxFree sınıfının tek örneğine erişmeyi sağlar
    ''' </summary>
    Public Shared ReadOnly Property GetInstance() As TaxFree
        Get
            SyncLock Lock
                If IsNothing(_instance) Then
                    _instance = New TaxFree
                End If
            End SyncLock
            Return _instance
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Looks in the TaxFree subfolder of the startup path, where the tool is started from.
    ''' </summary>
    Public Shared Function ExistsExe() As Boolean
        ' Resolves to <StartupPath>\TaxFree\TaxFree.exe; TaxfreeCalistir builds the same path
        ' again when starting it.
        Return System.IO.File.Exists(System.IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "TaxFree", "TaxFree.exe"))
    End Function

    Private Sub New()

    End Sub

    ''' <summary>
    ''' Kills at most one running process named TaxFree, because the loop exits after the first. It
    ''' then starts a new copy with the connection string and id joined by "~" as the argument text.
    ''' When the executable is missing, only an error message is shown.
    ''' </summary>
    Public Sub TaxfreeCalistir(id As Long)
        If (ExistsExe()) Then

            Dim processsList As Process() = Process.GetProcessesByName("TaxFree")
            For i As Integer = 0 To processsList.Length - 1
                Dim ps As Process = processsList(i)
                ps.Kill()
                Exit For
            Next

            ' Disposing the Process object releases its handle; the started program keeps running.
            ' The redirected streams are never read here.
            Using info = New Process()
                info.StartInfo.UseShellExecute = False
                info.StartInfo.FileName = System.IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "TaxFree", "TaxFree.exe")
                info.StartInfo.Arguments = Sabitler.DblServer.ServerConnectionStringBuilder.ConnectionString & "~" & id
                info.StartInfo.CreateNoWindow = True
                info.StartInfo.UseShellExecute = False
                info.StartInfo.RedirectStandardError = True
                info.StartInfo.RedirectStandardInput = True
                info.StartInfo.RedirectStandardOutput = True

                info.Start()
            End Using

        Else
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "FileNotFound", "TaxFree", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
        End If
    End Sub

End Class

''' <summary>
''' Sends and receives short ASCII text by UDP on port 5000. Incoming non-empty datagrams are raised
''' as NumaraGeldi, and Send broadcasts to every host on the local network on the same port, so
''' instances on different machines can exchange messages.
''' </summary>
Public Class UDPer
    Private Const PORT_NUMBER As Integer = 5000
    Public Event NumaraGeldi(numara As String)

    Private ReadOnly _udp As System.Net.Sockets.UdpClient

    Public Sub New()
        ' Binding to port 5000 happens in the constructor. A second instance on the same machine,
        ' or any other program holding that port, makes the constructor throw SocketException.
        _udp = New System.Net.Sockets.UdpClient(PORT_NUMBER)

    End Sub

    Public Sub Start()
        StartListening()
    End Sub
    ''' <summary>
    ''' After Close, the client cannot be restarted. A later Start calls BeginReceive on a disposed
    ''' socket and throws.
    ''' </summary>
    Public Sub Stopp()
        Try
            _udp.Close()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Receives one datagram at a time; Receive calls this again after each message to keep
    ''' listening.
    ''' </summary>
    Private Sub StartListening()
        _udp.BeginReceive(AddressOf Receive, New Object())
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread, so NumaraGeldi handlers that touch controls must marshal to
    ''' the UI thread themselves. Returning on ObjectDisposedException ends the receive loop without
    ''' re-arming.
    ''' </summary>
    Private Sub Receive(ar As IAsyncResult)
        ' EndReceive overwrites this endpoint with the sender's address and port; the initial Any
        ' value is only a placeholder required by the call.
        Dim ip As New System.Net.IPEndPoint(System.Net.IPAddress.Any, PORT_NUMBER)
        Dim bytes As Byte()
        Try
            bytes = _udp.EndReceive(ar, ip)
        Catch ex As ObjectDisposedException
            ' The socket was closed by Stopp while a receive was pending.
            Return
        End Try
        ' Bytes are decoded as ASCII, so any byte above 127 becomes "?". The event fires only when
        ' the text passes the ExNotEmpty check.
        Dim msg As String = System.Text.Encoding.ASCII.GetString(bytes)

        If msg.ExNotEmpty Then
            RaiseEvent NumaraGeldi(msg)
        End If

        StartListening()
    End Sub

    Public Sub Send(message As String)
        Dim c = New System.Net.Sockets.UdpClient()
        Dim groupEP = New System.Net.IPEndPoint(System.Net.IPAddress.Parse("255.255.255.255"), PORT_NUMBER)
        Dim sendBytes As Byte() = System.Text.Encoding.ASCII.GetBytes(message)
        c.Send(sendBytes, sendBytes.Length, groupEP)
        c.Close()
    End Sub
End Class
