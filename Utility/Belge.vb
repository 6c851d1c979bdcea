' Loads one fiş from the database by id and turns it into an object holding header fields, lines,
' grouped taxes and rounded monetary totals for electronic invoice, despatch or producer-receipt
' output. The constructor picks one of three Init routines by BelgeOlusturmaTipi. Each routine
' reads a header row through a stored procedure, loads Satir lines from E_FATURA_FIS_DETAY, then
' builds helper objects that are handed this instance, so header fields must already be filled.
' The invoice and despatch paths check line sums against header totals in BelgeDogrula before
' BelgeNoKotrol may adopt the temporary document number. Amounts are rounded through Aritmetik,
' the amount in words comes from a SQL function, and reading Uid can write a new GUID back to the
' FIS table.
Imports Utility.Enumlar
Imports Utility.Sabitler
Imports Newtonsoft.Json
Public Class Belge


    ''' <summary>
    ''' Starts empty, is set to the caller's belgeNoSabiti in every Init routine, and is replaced by
    ''' GeciciBelgeNo only when BelgeNoKotrol accepts that value.
    ''' </summary>
    Public EBelgeNo As String = String.Empty

    Public Alici As AliciBilgileri
    Public FisTuru As Long
    Public Cari As String
    ''' <summary>
    ''' Header withholding total; SetVergiler adds Tevkif entries only when it is above zero, and
    ''' BelgeDogrula compares it with the sum of line ToplamTevkif values.
    ''' </summary>
    Public TefkifatToplam As Decimal
    Public Aciklama As String
    Public DovizAd As String
    Public SatirIskontoToplam As Decimal
    Public KdvToplam As Decimal
    Public SatirToplam As Decimal
    Public OtvToplam As Decimal
    Public FisIskontoToplam As Decimal
    ''' <summary>
    ''' Header rounding amount, copied into PayableRoundingAmount after being passed through
    ''' Yuvarla.
    ''' </summary>
    Public Yuvarlama As Decimal
    Public Geneltoplam As Decimal
    Public VergiNumarasi As String
    Private _musteriAd As String

        ''' <summary>
        ''' True when any one of the three shipping-person fields is empty. Only InitIrsaliye fills
        ''' these fields, so on invoice and producer-receipt objects they keep whatever value they
        ''' start with.
        ''' </summary>
        Public Function PersonIsEmpty() As Boolean
            Return Me.SevkPersonelAdi.IsEmpty OrElse Me.SevkPersonelSoyadi.IsEmpty OrElse Me.SevkPersonelTckn.IsEmpty
        End Function
    ''' <summary>
    ''' The getter swaps each ampersand for a space, so a stored "A&amp;B" is read back as "A B";
    ''' the setter stores the raw value unchanged.
    ''' </summary>
    Public Property MusteriAd As String
        Get
            Return _musteriAd.Replace("&", " ")
        End Get
        Set(value As String)
            _musteriAd = value
        End Set
    End Property
    Public Email As String
    Public Adres As String
    Public VergiDairesi As String
    Public Ulke As String
    Public SevkTarihi As DateTime
    Public KargoCarisi As String
    Public InternetOdemeSekli As String
    Public InternetOdemeAciklamasi As String
        Public DovizAdId As Long 'DOVİT AD ID MSSQL SABİT TABLOSUNDAN
        Public DovizKur As Decimal
    Public IhracatGonderimSekli As String
    Public IhracatTeslimSekli As String
    Public VergiMuafiyetKodu As String
    Public Arttirim As Decimal
    Public FisIskontoOran As String
    Public SatildigiPazarYeri As String
    Private _odememninYapildigiTarih As DateTime
    Private _gonderimTarihi As DateTime
    Public SevkPersonelAdi As String
    Public SevkPersonelSoyadi As String
    Public SevkPersonelTckn As String
    Public SevkAracPlaka As String
    Public SevkDorsePlaka As String
    ''' <summary>
    ''' The shipping address fields default to empty so they stay empty when InitIrsaliye finds no
    ''' row for a different delivery address, and on the other document types, which never set them.
    ''' </summary>
    Public SevkAdressAd As String = String.Empty
    Public SevkAdress As String = String.Empty
    Public SevkIlce As String = String.Empty
    Public SevkIl As String = String.Empty
    Public SevkPostaKodu As String = String.Empty
    ''' <summary>
    ''' The eight withholding rate and amount fields below are filled only by InitMustahsil, each
    ''' rounded through Yuvarla.
    ''' </summary>
    Public StopajOran As Decimal
    Public StopajTutar As Decimal
    Public BagkurOran As Decimal
    Public BagkurTutar As Decimal
    Public BorsaOran As Decimal
    Public BorsaTutar As Decimal
    Public MeraOran As Decimal
    Public MeraTutar As Decimal
    Private _fisTarihi As DateTime

    ''' <summary>
    ''' Adopts GeciciBelgeNo as EBelgeNo only if every check passes: exactly 16 characters, a first
    ''' three characters that are not numeric, characters 4 to 7 equal to the fiş year, and a
    ''' numeric last nine characters greater than zero. Three letters, then the four digits of the
    ''' fiş year, then 000000042 passes; a value whose year part differs from _fisTarihi.Year
    ''' returns early and keeps belgeNoSabiti. It must run after _fisTarihi and GeciciBelgeNo are
    ''' read.
    ''' </summary>
    Private Sub BelgeNoKotrol()
        If Me.GeciciBelgeNo.Length <> 16 Then Return
        If IsNumeric(Mid(Me.GeciciBelgeNo, 1, 3)) Then Return
        If CInt_(Mid(Me.GeciciBelgeNo, 4, 4)) <> _fisTarihi.Year Then Return
        If Not IsNumeric(Mid(Me.GeciciBelgeNo, 8, 9)) Then Return
        If Clng_(Mid(Me.GeciciBelgeNo, 8, 9)) <= 0 Then Return
        Me.EBelgeNo = Me.GeciciBelgeNo
    End Sub
    ''' <summary>
    ''' The three date getters below format with a fixed yyyy-MM-dd pattern, so output does not
    ''' depend on the current culture.
    ''' </summary>
    Public Function GetDateString() As String
        Return _fisTarihi.ToString("yyyy-MM-dd")
    End Function
    Public Function GetDateGonderimString() As String
        Return _gonderimTarihi.ToString("yyyy-MM-dd")
    End Function

    Public Function GetDateOdemeString() As String
        Return _odememninYapildigiTarih.ToString("yyyy-MM-dd")
    End Function

    ''' <summary>
    ''' Cuts eight characters from position 12 of the default date text. This relies on the current
    ''' culture printing the date as ten characters, a space, then HH:mm:ss, as dd.MM.yyyy HH:mm:ss
    ''' does.
    ''' </summary>
    Public Function GetTimeString() As String
        Return Mid(_fisTarihi.ToString, 12, 8)
    End Function
    Public Yaziyla As String
    ''' <summary>
    ''' The line and tax lists start empty and are only appended to: Satirlar by the Init routines,
    ''' Kdvler, Otvler and Tefkifatlar by SetVergiler.
    ''' </summary>
    Public Satirlar As List(Of Satir) = New List(Of Satir)
    Public Kdvler As List(Of Kdv) = New List(Of Kdv)
    Public Otvler As List(Of Otv) = New List(Of Otv)
    Public Tefkifatlar As List(Of Tevkif) = New List(Of Tevkif)
    Public IrsaliyeSiparis As AltBelgeler
    Public AracSatis As AracSatisBilgileri
    Public KullaniNotlari As KullaniciTanimliNotlar
    Public OkcBilgisi As OkcBilgileri
    ''' <summary>
    ''' FİŞ ALT TIPI FATURDAKİ AVANS ORDER KISMINI BELİRLİYOR.
    ''' FATURALARDA 1 =NORMAL FATURA,2 = SİPARİS FATURA 3=IRSALİYE FATURA;
    ''' </summary>
    Public FisAltTipi As Long
    ''' <summary>
    ''' Holds the raw value read from E_FATURA_GIDIS_KODU_GECICI until a read through Uid checks it.
    ''' </summary>
    Private _geciciUid As String
    ''' <summary>
    ''' Setting only stores the value; reading always goes through GetUid, so a read may change the
    ''' stored value and touch the database.
    ''' </summary>
    Property Uid As String
        Get
            Return GetUid()
        End Get
        Set(value As String)
            _geciciUid = value
        End Set
    End Property
    ''' <summary>
    ''' When the stored value is not a GUID, generates a new one and saves it to the FIS row with
    ''' this Id, so later reads and the database hold the same value. Id must be set before the
    ''' first read; every Init routine assigns it first. A valid stored GUID is returned unchanged
    ''' and causes no write.
    ''' </summary>
    Function GetUid() As String
        If Not Util.IsGuid(_geciciUid) Then 'e fatura uid yanlış veya guid degilse
            _geciciUid = Guid.NewGuid.ToString
            DataLayer.GetInstance.SaveRow($"UPDATE FIS SET E_FATURA_GIDIS_KODU_GECICI ='{_geciciUid}' WHERE ID = {Id}")
        End If

        Return _geciciUid
    End Function
    Public SgkDosyaNo As String
    Private _sgkDonemBaslangic As DateTime
    Private _sgkDonemBitis As DateTime
    Private _fisBasimTipi As Integer
    ''' <summary>
    ''' Collects the names of lines whose KdvToptanOran and MuhafiyetKodu are both zero, each
    ''' preceded by " , ". Lines named X and Y give " , X , Y", and no matching lines give an empty
    ''' string.
    ''' </summary>
    Public Function GetMuafiyetKoduOlmayanlar() As String
        Dim str As New Text.StringBuilder
        For Each s As Satir In Satirlar.Where(Function(x) x.KdvToptanOran = 0 AndAlso x.MuhafiyetKodu = 0)
            str.Append(" , ")
            str.Append(s.Ad)
        Next
        Return str.ToString()
    End Function
    ''' <summary>
    ''' Both SGK period getters use yyyy-MM-dd; the underlying dates are read only by InitFatura.
    ''' </summary>
    Function SgkDonemBaslangicGet() As String
        Return _sgkDonemBaslangic.ToString("yyyy-MM-dd")
    End Function
    Function SgkDonemBitisGet() As String
        Return _sgkDonemBitis.ToString("yyyy-MM-dd")
    End Function
    ''' <summary>
    ''' Maps the stored integer print type to the enum; only 3, 4, 5, 6, 8, 10, 11 and 13 have a
    ''' match, and any other value, such as 1, 7 or 12, gives HATA.
    ''' </summary>
    ReadOnly Property FisBasimTipi As BelgeBasımTipi
        Get
            Select Case _fisBasimTipi
                Case 3
                    Return BelgeBasımTipi.E_FATURA
                Case 4
                    Return BelgeBasımTipi.E_ARSIV
                Case 5
                    Return BelgeBasımTipi.E_ARSIV_ELEKTRONIK
                Case 6
                    Return BelgeBasımTipi.E_INTERNET
                Case 8
                    Return BelgeBasımTipi.E_YOLCU_BERABERINDE
                Case 10
                    Return BelgeBasımTipi.E_IRSALIYE
                Case 11
                    Return BelgeBasımTipi.E_ARSIV_IRSALIYE
                Case 13
                    Return BelgeBasımTipi.E_MUSTAHSIL
                Case Else
                    Return BelgeBasımTipi.HATA
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Temporary document number read from E_FATURA_BELGE_NO_GEICICI; BelgeNoKotrol copies it into
    ''' EBelgeNo when its format matches.
    ''' </summary>
    Public GeciciBelgeNo As String
    Public PasaportNo As String
    Public PasaportTarihi As DateTime
    Public Id As Long
    ''' <summary>
    ''' The seven monetary totals below are derived and rounded in the Init routines from the header
    ''' totals rather than read directly.
    ''' </summary>
    Public LineExtensionAmount As Decimal
    Public TaxExclusiveAmount As Decimal
    Public TaxInclusiveAmount As Decimal
    Public AllowanceTotalAmount As Decimal
    Public ChargeTotalAmount As Decimal
    Public PayableRoundingAmount As Decimal
    Public PayableAmount As Decimal

    ''' <summary>
    ''' Runs exactly one Init routine for FATURA, IRSALIYE or MUSTAHSIL; any other
    ''' BelgeOlusturmaTipi leaves every field at its default and Id at zero.
    ''' </summary>
    Public Sub New(fis As Long, belgeNoSabiti As String, belgeOlusturmaTipi As BelgeOlusturmaTipi)
        If belgeOlusturmaTipi = BelgeOlusturmaTipi.FATURA Then
            InitFatura(fis, belgeNoSabiti)
        ElseIf belgeOlusturmaTipi = BelgeOlusturmaTipi.IRSALIYE Then
            InitIrsaliye(fis, belgeNoSabiti)
        ElseIf belgeOlusturmaTipi = BelgeOlusturmaTipi.MUSTAHSIL Then
            InitMustahsil(fis, belgeNoSabiti)
        End If
    End Sub

#Region "INIT"
    Private Sub InitFatura(fis As Long, belgeNoSabiti As String)
        Id = fis
        EBelgeNo = belgeNoSabiti
        ' Reads the header from the first row of E_FATURA_FIS, so an empty result fails here
        ' before any field is set.
        Using dt = DataLayer.GetInstance.GetDataTable($"EXEC E_FATURA_FIS @ID={fis}").Value
            With dt.Rows(0)
                _fisTarihi = CDate_(.Item("FIS_TARIHI"))
                ' Rejects a fiş dated after the current moment before anything else is loaded.
                If _fisTarihi > DateTime.Now Then
                    Throw New UtilityException("Belge tarihi bugün'den büyük olamaz !!!")
                End If
                FisTuru = Clng_(.Item("FIS_TURU"))
                Cari = Clng_(.Item("CARI"))
                SatirToplam = CDec_(.Item("SATIR_TOPLAM"))
                FisIskontoOran = .Item("FIS_ISKONTO_ORAN").ToString
                FisIskontoToplam = CDec_(.Item("FIS_ISKONTO_TOPLAM"))
                SatirIskontoToplam = CDec_(.Item("SATIR_ISKONTO_TOPLAM"))
                TefkifatToplam = CDec_(.Item("TEFKIFAT_TOPLAM"))
                KdvToplam = CDec_(.Item("KDV_TOPLAM"))
                OtvToplam = CDec_(.Item("OTV_TOPLAM"))
                Yuvarlama = CDec_(.Item("YUVARLAMA"))
                Arttirim = CDec_(.Item("ARTTIRIM"))
                Geneltoplam = CDec_(.Item("GENELTOPLAM"))
                SatildigiPazarYeri = .Item("SATILDIGI_PAZAR_YERI").ToString.Trim
                _odememninYapildigiTarih = CDate_(.Item("ODEMEMNIN_YAPILDIGI_TARIH"))
                _gonderimTarihi = CDate_(.Item("GONDERIM_TARIHI"))
                Aciklama = .Item("ACIKLAMA").ToString
                DovizAdId = Clng_(.Item("DOVIZ_AD_ID"))
                DovizAd = .Item("DOVIZ_AD").ToString
                DovizKur = CDec_(.Item("DOVIZ_KUR"))
                MusteriAd = .Item("MUSTERI_AD").ToString
                Adres = .Item("ADRES").ToString
                Ulke = .Item("ULKE").ToString
                Email = .Item("EMAIL").ToString
                VergiNumarasi = .Item("VERGI_NUMARASI").ToString
                VergiDairesi = .Item("VERGI_DAIRESI").ToString
                PasaportNo = .Item("PASAPORT_NO").ToString
                PasaportTarihi = CDate_(.Item("PASAPORT_TARIHI"))
                SevkTarihi = CDate_(.Item("SEVK_TARIHI"))
                KargoCarisi = .Item("KARGO_CARISI").ToString
                InternetOdemeSekli = .Item("INTERNET_ODEME_SEKLI").ToString
                InternetOdemeAciklamasi = .Item("INTERNET_ODEME_ACIKLAMASI").ToString
                IhracatGonderimSekli = .Item("IHRACAT_GONDERIM_SEKLI").ToString
                IhracatTeslimSekli = .Item("IHRACAT_TESLIM_SEKLI").ToString
                VergiMuafiyetKodu = .Item("VERGI_MUAFIYET_KODU")
                ' The setter only stores this value; the GUID check and the possible database
                ' write happen when Uid is first read.
                Me.Uid = .Item("E_FATURA_GIDIS_KODU_GECICI").ToString
                GeciciBelgeNo = .Item("E_FATURA_BELGE_NO_GEICICI").ToString
                _fisBasimTipi = CInt_(.Item("FIS_BASIM_TIPI"))
                FisAltTipi = Clng_(.Item("FIS_ALT_TIPI").ToString)
                SgkDosyaNo = .Item("SGK_DOSYA_NO").ToString
                _sgkDonemBaslangic = CDate_(.Item("SGK_DONEM_BASLANGIC"))
                _sgkDonemBitis = CDate_(.Item("SGK_DONEM_BITIS"))
            End With
            ' Lines are loaded before BelgeDogrula because the checks add up their values; each
            ' Satir is given this instance.
            Using table = DataLayer.GetInstance.GetDataTable($"EXEC E_FATURA_FIS_DETAY @ID={fis}").Value
                For Each row As DataRow In table.Rows
                    Satirlar.Add(New Satir(row, Me))
                Next
            End Using
            ' The order matters: the totals are checked first, then the document number, then
            ' AliciBilgileri is built from the filled fields, then taxes are grouped.
            BelgeDogrula()
            BelgeNoKotrol()
            Alici = New AliciBilgileri(Me)
            SetVergiler()
            IrsaliyeSiparis = New AltBelgeler(fis)
            AracSatis = New AracSatisBilgileri(fis)
            KullaniNotlari = New KullaniciTanimliNotlar(fis)
            OkcBilgisi = New OkcBilgileri(fis)
            ' Example: SatirToplam 100, SatirIskontoToplam 10, FisIskontoToplam 5, KdvToplam 17.10
            ' and OtvToplam 0 give TaxExclusiveAmount 85, TaxInclusiveAmount 102.10 and
            ' AllowanceTotalAmount 15.
            LineExtensionAmount = Aritmetik.GetInstance.Yuvarla(SatirToplam)
            TaxExclusiveAmount = Aritmetik.GetInstance.Yuvarla(SatirToplam - SatirIskontoToplam - FisIskontoToplam)
            TaxInclusiveAmount = Aritmetik.GetInstance.Yuvarla(SatirToplam - SatirIskontoToplam - FisIskontoToplam + KdvToplam + OtvToplam)
            AllowanceTotalAmount = Aritmetik.GetInstance.Yuvarla(SatirIskontoToplam + FisIskontoToplam)
            ChargeTotalAmount = Aritmetik.GetInstance.Yuvarla(Arttirim)
            PayableRoundingAmount = Aritmetik.GetInstance.Yuvarla(Yuvarlama)
            PayableAmount = Aritmetik.GetInstance.Yuvarla(Geneltoplam)
            ' When FisAltTipi is 5, the payable amount is recomputed without taxes: taking the
            ' example above with no withholding gives 102.10 - 17.10 - 0 - 0 = 85, which replaces
            ' the rounded Geneltoplam.
            If FisAltTipi = 5 Then
                PayableAmount = TaxInclusiveAmount - KdvToplam - OtvToplam - TefkifatToplam
                PayableAmount = Aritmetik.GetInstance.Yuvarla(PayableAmount)
                ' The amount is formatted with the invariant culture so it reaches SQL as 85.00
                ' and not 85,00, where the comma would split it into two arguments of RAKAMYAZIYA.
                Yaziyla = DataLayer.GetInstance.GetString($"SELECT [dbo].[RAKAMYAZIYA] ({PayableAmount.ToString(System.Globalization.CultureInfo.InvariantCulture)},1,{DovizAdId})").Value
            Else
                Yaziyla = DataLayer.GetInstance.GetString($"SELECT [dbo].[RAKAMYAZIYA] ({Aritmetik.GetInstance.Yuvarla(Geneltoplam).ToString(System.Globalization.CultureInfo.InvariantCulture)},1,{DovizAdId})").Value
            End If

        End Using
    End Sub
    ''' <summary>
    ''' Same header and total handling as InitFatura, without SetVergiler or the vehicle, note and
    ''' ÖKC objects, and with shipping person and delivery address added. Alici is built before the
    ''' address step because that step copies from it.
    ''' </summary>
    Private Sub InitIrsaliye(fis As Long, belgeNoSabiti As String)
        Id = fis
        EBelgeNo = belgeNoSabiti
        Using dt = DataLayer.GetInstance.GetDataTable($"EXEC E_IRSALIYE_FIS @ID={fis}").Value
            With dt.Rows(0)
                _fisTarihi = CDate_(.Item("FIS_TARIHI"))
                If _fisTarihi > DateTime.Now Then
                    Throw New UtilityException("Belge tarihi bugün'den büyük olamaz !!!")
                End If
                FisTuru = Clng_(.Item("FIS_TURU"))
                Cari = Clng_(.Item("CARI"))
                SatirToplam = CDec_(.Item("SATIR_TOPLAM"))
                FisIskontoOran = .Item("FIS_ISKONTO_ORAN").ToString
                FisIskontoToplam = CDec_(.Item("FIS_ISKONTO_TOPLAM"))
                SatirIskontoToplam = CDec_(.Item("SATIR_ISKONTO_TOPLAM"))
                TefkifatToplam = CDec_(.Item("TEFKIFAT_TOPLAM"))
                KdvToplam = CDec_(.Item("KDV_TOPLAM"))
                OtvToplam = CDec_(.Item("OTV_TOPLAM"))
                Yuvarlama = CDec_(.Item("YUVARLAMA"))
                Arttirim = CDec_(.Item("ARTTIRIM"))
                Geneltoplam = CDec_(.Item("GENELTOPLAM"))
                Aciklama = .Item("ACIKLAMA").ToString
                DovizAdId = Clng_(.Item("DOVIZ_AD_ID"))
                DovizAd = .Item("DOVIZ_AD").ToString
                DovizKur = CDec_(.Item("DOVIZ_KUR"))
                MusteriAd = .Item("MUSTERI_AD").ToString
                Adres = .Item("ADRES").ToString
                Ulke = .Item("ULKE").ToString
                Email = .Item("EMAIL").ToString
                VergiNumarasi = .Item("VERGI_NUMARASI").ToString
                VergiDairesi = .Item("VERGI_DAIRESI").ToString
                PasaportNo = .Item("PASAPORT_NO").ToString
                PasaportTarihi = CDate_(.Item("PASAPORT_TARIHI"))
                SevkTarihi = CDate_(.Item("SEVK_TARIHI"))
                KargoCarisi = .Item("KARGO_CARISI").ToString
                InternetOdemeSekli = .Item("INTERNET_ODEME_SEKLI").ToString
                InternetOdemeAciklamasi = .Item("INTERNET_ODEME_ACIKLAMASI").ToString
                IhracatGonderimSekli = .Item("IHRACAT_GONDERIM_SEKLI").ToString
                IhracatTeslimSekli = .Item("IHRACAT_TESLIM_SEKLI").ToString
                VergiMuafiyetKodu = .Item("VERGI_MUAFIYET_KODU")
                Uid = .Item("E_FATURA_GIDIS_KODU_GECICI").ToString
                GeciciBelgeNo = .Item("E_FATURA_BELGE_NO_GEICICI").ToString
                _fisBasimTipi = CInt_(.Item("FIS_BASIM_TIPI"))
                FisAltTipi = Clng_(.Item("FIS_ALT_TIPI").ToString)
                ' Despatch lines come from the same detail procedure as invoice lines.
                Using table = DataLayer.GetInstance.GetDataTable($"EXEC E_FATURA_FIS_DETAY @ID={fis}").Value
                    For Each row As DataRow In table.Rows
                        Satirlar.Add(New Satir(row, Me))
                    Next
                End Using
                BelgeDogrula()
                BelgeNoKotrol()
                Alici = New AliciBilgileri(Me)

                IrsaliyeSiparis = New AltBelgeler(fis)

                LineExtensionAmount = Aritmetik.GetInstance.Yuvarla(SatirToplam)
                TaxExclusiveAmount = Aritmetik.GetInstance.Yuvarla(SatirToplam - SatirIskontoToplam - FisIskontoToplam)
                TaxInclusiveAmount = Aritmetik.GetInstance.Yuvarla(SatirToplam - SatirIskontoToplam - FisIskontoToplam + KdvToplam + OtvToplam)
                AllowanceTotalAmount = Aritmetik.GetInstance.Yuvarla(SatirIskontoToplam + FisIskontoToplam)
                ChargeTotalAmount = Aritmetik.GetInstance.Yuvarla(Arttirim)
                PayableRoundingAmount = Aritmetik.GetInstance.Yuvarla(Yuvarlama)
                PayableAmount = Aritmetik.GetInstance.Yuvarla(Geneltoplam)
                If FisAltTipi = 5 Then
                    PayableAmount = TaxInclusiveAmount - KdvToplam - OtvToplam - TefkifatToplam
                    PayableAmount = Aritmetik.GetInstance.Yuvarla(PayableAmount)
                    Yaziyla = DataLayer.GetInstance.GetString($"SELECT [dbo].[RAKAMYAZIYA] ({PayableAmount.ToString(System.Globalization.CultureInfo.InvariantCulture)},1,{DovizAdId})").Value
                Else
                    Yaziyla = DataLayer.GetInstance.GetString($"SELECT [dbo].[RAKAMYAZIYA] ({Aritmetik.GetInstance.Yuvarla(Geneltoplam).ToString(System.Globalization.CultureInfo.InvariantCulture)},1,{DovizAdId})").Value
                End If

                'sevkiyat bilgileri
                Dim personel = .Item("SEVK_PERSONEL_AD").ToString.Trim.Split(" ")
                ' The last space-separated token of the shipping person's name becomes the surname
                ' and the rest becomes the first name: "Ali Veli Can" gives "Can" and "Ali Veli".
                ' A single-word name such as "Ali" is used for both.
                SevkPersonelSoyadi = personel(personel.Length - 1)
                SevkPersonelAdi = If(personel.Length > 1, .Item("SEVK_PERSONEL_AD").ToString.Trim.Substring(0, .Item("SEVK_PERSONEL_AD").ToString.Trim.Length - SevkPersonelSoyadi.Length), personel(0)).Trim()
                SevkPersonelTckn = .Item("SEVK_PERSONEL_TCKN").ToString
                SevkAracPlaka = .Item("SEVK_ARAC_PLAKA").ToString
                SevkDorsePlaka = .Item("SEVK_DORSE_PLAKA").ToString

                'alıcı ile gönderim adres farklı mı?
                Dim cariId As Long = .Item("CARI_ADRES").ToString
                Dim gonderilenId As Long = .Item("GONDERIM_ADRESI").ToString
                If cariId = gonderilenId Then
                    SevkAdressAd = ""
                    SevkAdress = Alici.Adress
                    SevkIl = Alici.Il
                    SevkIlce = Alici.Ilce
                    SevkPostaKodu = Alici.PostaKodu
                Else
                    Using dtadress = DataLayer.GetInstance.GetDataTable($"SELECT * FROM CARI_ADRES_W WHERE ADRES_ID={gonderilenId}").Value
                        If Not IsNothing(dtadress) AndAlso dtadress.Rows.Count > 0 Then
                            SevkAdressAd = dtadress.Rows(0).Item("ADRESADI")
                            SevkAdress = dtadress.Rows(0).Item("ADRES").ToString
                            SevkIl = dtadress.Rows(0).Item("IL")
                            SevkIlce = dtadress.Rows(0).Item("ILCE")
                            SevkPostaKodu = dtadress.Rows(0).Item("POSTA_KODU")
                        End If
                    End Using
                End If
            End With
        End Using

    End Sub
    ''' <summary>
    ''' Unlike the other two paths, this one does not check the fiş date, does not run BelgeDogrula
    ''' and does not group taxes. It does read the stopaj, borsa, Bağkur and mera rates and amounts,
    ''' each rounded through Yuvarla.
    ''' </summary>
    Private Sub InitMustahsil(fis As Long, belgeNoSabiti As String)
        Id = fis
        EBelgeNo = belgeNoSabiti
        Using dt = DataLayer.GetInstance.GetDataTable($"EXEC E_MUSTAHSIL_FIS @ID={fis}").Value
            With dt.Rows(0)
                FisTuru = Clng_(.Item("FIS_TURU"))
                Cari = Clng_(.Item("CARI"))
                _fisTarihi = CDate_(.Item("FIS_TARIHI"))
                SatirToplam = CDec_(.Item("SATIR_TOPLAM"))
                FisIskontoOran = .Item("FIS_ISKONTO_ORAN").ToString
                FisIskontoToplam = CDec_(.Item("FIS_ISKONTO_TOPLAM"))
                SatirIskontoToplam = CDec_(.Item("SATIR_ISKONTO_TOPLAM"))
                TefkifatToplam = CDec_(.Item("TEFKIFAT_TOPLAM"))
                KdvToplam = CDec_(.Item("KDV_TOPLAM"))
                OtvToplam = CDec_(.Item("OTV_TOPLAM"))
                Yuvarlama = CDec_(.Item("YUVARLAMA"))
                Arttirim = CDec_(.Item("ARTTIRIM"))
                Geneltoplam = CDec_(.Item("GENELTOPLAM"))
                Aciklama = .Item("ACIKLAMA").ToString
                DovizAdId = Clng_(.Item("DOVIZ_AD_ID"))
                DovizAd = .Item("DOVIZ_AD").ToString
                DovizKur = CDec_(.Item("DOVIZ_KUR"))
                MusteriAd = .Item("MUSTERI_AD").ToString
                Adres = .Item("ADRES").ToString
                Ulke = .Item("ULKE").ToString
                Email = .Item("EMAIL").ToString
                VergiNumarasi = .Item("VERGI_NUMARASI").ToString
                VergiDairesi = .Item("VERGI_DAIRESI").ToString
                PasaportNo = .Item("PASAPORT_NO").ToString
                PasaportTarihi = CDate_(.Item("PASAPORT_TARIHI"))
                SevkTarihi = CDate_(.Item("SEVK_TARIHI"))
                KargoCarisi = .Item("KARGO_CARISI").ToString
                InternetOdemeSekli = .Item("INTERNET_ODEME_SEKLI").ToString
                InternetOdemeAciklamasi = .Item("INTERNET_ODEME_ACIKLAMASI").ToString
                IhracatGonderimSekli = .Item("IHRACAT_GONDERIM_SEKLI").ToString
                IhracatTeslimSekli = .Item("IHRACAT_TESLIM_SEKLI").ToString
                VergiMuafiyetKodu = .Item("VERGI_MUAFIYET_KODU")
                Uid = .Item("E_FATURA_GIDIS_KODU_GECICI").ToString
                GeciciBelgeNo = .Item("E_FATURA_BELGE_NO_GEICICI").ToString
                _fisBasimTipi = CInt_(.Item("FIS_BASIM_TIPI"))
                FisAltTipi = Clng_(.Item("FIS_ALT_TIPI").ToString)
                Using table = DataLayer.GetInstance.GetDataTable($"EXEC E_FATURA_FIS_DETAY @ID={fis}").Value
                    For Each row As DataRow In table.Rows
                        Satirlar.Add(New Satir(row, Me))
                    Next
                End Using
                ' BelgeNoKotrol still needs _fisTarihi, which is read above, before the lines are
                ' loaded.
                BelgeNoKotrol()
                Alici = New AliciBilgileri(Me)

                LineExtensionAmount = Aritmetik.GetInstance.Yuvarla(SatirToplam)
                TaxExclusiveAmount = Aritmetik.GetInstance.Yuvarla(SatirToplam - SatirIskontoToplam - FisIskontoToplam)
                TaxInclusiveAmount = Aritmetik.GetInstance.Yuvarla(SatirToplam - SatirIskontoToplam - FisIskontoToplam + KdvToplam + OtvToplam)
                AllowanceTotalAmount = Aritmetik.GetInstance.Yuvarla(SatirIskontoToplam + FisIskontoToplam)
                ChargeTotalAmount = Aritmetik.GetInstance.Yuvarla(Arttirim)
                PayableRoundingAmount = Aritmetik.GetInstance.Yuvarla(Yuvarlama)
                PayableAmount = Aritmetik.GetInstance.Yuvarla(Geneltoplam)
                If FisAltTipi = 5 Then
                    PayableAmount = TaxInclusiveAmount - KdvToplam - OtvToplam - TefkifatToplam
                    PayableAmount = Aritmetik.GetInstance.Yuvarla(PayableAmount)
                    Yaziyla = DataLayer.GetInstance.GetString($"SELECT [dbo].[RAKAMYAZIYA] ({PayableAmount.ToString(System.Globalization.CultureInfo.InvariantCulture)},1,{DovizAdId})").Value
                Else
                    Yaziyla = DataLayer.GetInstance.GetString($"SELECT [dbo].[RAKAMYAZIYA] ({Aritmetik.GetInstance.Yuvarla(Geneltoplam).ToString(System.Globalization.CultureInfo.InvariantCulture)},1,{DovizAdId})").Value
                End If

                StopajOran = Aritmetik.GetInstance.Yuvarla(CDec_(.Item("STOPAJ_ORAN")))
                StopajTutar = Aritmetik.GetInstance.Yuvarla(CDec_(.Item("STOPAJ_TUTAR")))
                BorsaOran = Aritmetik.GetInstance.Yuvarla(CDec_(.Item("BORSA_ORAN")))
                BorsaTutar = Aritmetik.GetInstance.Yuvarla(CDec_(.Item("BORSA_TUTAR")))
                BagkurOran = Aritmetik.GetInstance.Yuvarla(CDec_(.Item("BAGKUR_ORAN")))
                BagkurTutar = Aritmetik.GetInstance.Yuvarla(CDec_(.Item("BAGKUR_TUTAR")))
                MeraOran = Aritmetik.GetInstance.Yuvarla(CDec_(.Item("MERA_ORAN")))
                MeraTutar = Aritmetik.GetInstance.Yuvarla(CDec_(.Item("MERA_TUTAR")))
            End With
        End Using
    End Sub
#End Region
    ''' <summary>
    ''' Builds cargo party details from this document and throws the same error when the province,
    ''' district or country is empty, checked in that order.
    ''' </summary>
    Function GerKargoBilgileri() As KargoCarisi
        Dim kargo As KargoCarisi
        kargo = New KargoCarisi(Me)


        If kargo.Il.IsEmpty Then Throw New UtilityException("Soför bilgileri VEYA Kargo carisinin bilgileri dolu olmalıdır", "AliciBilgileri.GerKargoBilgileri")
        If kargo.Ilce.IsEmpty Then Throw New UtilityException("Soför bilgileri VEYA Kargo carisinin bilgileri dolu olmalıdır", "AliciBilgileri.GerKargoBilgileri")
        If kargo.Ulke.IsEmpty Then Throw New UtilityException("Soför bilgileri VEYA Kargo carisinin bilgileri dolu olmalıdır", "AliciBilgileri.GerKargoBilgileri")
        Return kargo
    End Function
    ''' <summary>
    ''' Reads the per-row tax breakdown and groups VAT by rate, exemption code and exemption text,
    ''' adding each row's amount and base. Two rows at the same rate and code therefore become one
    ''' Kdv entry with summed values. ÖTV and withholding are looked at only when their header
    ''' totals are above zero.
    ''' </summary>
    Private Sub SetVergiler()
        Using VergilerTable = DataLayer.GetInstance.GetDataTable($"EXEC E_FATURA_FIS_VERGILER @ID={Id}").Value
            For Each row As DataRow In VergilerTable.Rows
                Dim oran As Decimal = CDec_(row.Item("KDV_TOPTAN"))
                Dim muafiyetKodu As String = row.Item("MUHAFIYET_KODU").ToString.Trim
                Dim muafiyetAciklama As String = row.Item("MUAFIYET_ACIKLAMA").ToString.Trim
                Dim kdv = Kdvler.Where(Function(x) x.KdvOran = oran AndAlso x.MuafiyetKodu = muafiyetKodu AndAlso x.MuafiyetAciklama = muafiyetAciklama).FirstOrDefault
                If IsNothing(kdv) Then
                    kdv = New Kdv(oran, muafiyetKodu, muafiyetAciklama)
                    Kdvler.Add(kdv)
                End If
                kdv.Tutar += CDec_(row.Item("TOPLAM_KDV"))
                kdv.Matrah += CDec_(row.Item("TOPLAM_KDV_MATRAHI"))

                ' ÖTV entries are grouped by name, code and rate. The base added is the rounded
                ' VAT base minus the rounded ÖTV, so a row with a VAT base of 118 and ÖTV of 18
                ' adds 100.
                If OtvToplam > 0 Then ' ÖTV Varsa
                    Dim otvTutar As Decimal = Aritmetik.GetInstance.Yuvarla(CDec_(row.Item("TOPLAM_OTV")))
                    If otvTutar > 0 Then
                        Dim otvAd As String = row.Item("STOK_OTV_LISTE_AD").ToString
                        Dim otvKod As String = row.Item("STOK_OTV_LISTE_KOD").ToString
                        Dim otvOran As Decimal = CDec_(row.Item("OTV_ORAN"))
                        Dim otv = Otvler.Where(Function(x) x.Ad = otvAd AndAlso x.Kod = otvKod AndAlso x.Oran = otvOran).FirstOrDefault
                        If IsNothing(otv) Then
                            otv = New Otv(otvAd, otvKod, otvOran)
                            Otvler.Add(otv)
                        End If
                        otv.Matrah += (Aritmetik.GetInstance.Yuvarla(CDec_(row.Item("TOPLAM_KDV_MATRAHI"))) - Aritmetik.GetInstance.Yuvarla(CDec_(row.Item("TOPLAM_OTV"))))
                        otv.Tutar += otvTutar
                    End If
                End If

                ' Withholding is not grouped: each row with a positive withholding amount adds its
                ' own Tevkif entry.
                If TefkifatToplam > 0 Then ' Tevkifat
                    Dim tevkifat = CDec_(row.Item("TOPLAM_TEVKIF"))
                    If tevkifat > 0 Then
                        Dim tevkifatClass As New Tevkif() With {
                            .TevkifTutar = tevkifat,
                            .KdvTutar = CDec_(row.Item("TOPLAM_KDV")),
                            .Kod = row.Item("TEVKIFAT_KODU").ToString,
                            .Ad = row.Item("TEVKIFAT_LISTE_ADI").ToString,
                            .Oran = CInt_(row.Item("TEVKIF"))
                        }
                        Tefkifatlar.Add(tevkifatClass)
                    End If
                End If



            Next
        End Using
    End Sub

    ''' <summary>
    ''' True only when the two values, after Yuvarla, differ by more than 0.01. So 10.00 against
    ''' 10.01 passes, and 10.00 against 10.02 fails.
    ''' </summary>
    Private Function Fark_1_KurustanFazka(deger1 As Decimal, deger2 As Decimal) As Boolean
        If Math.Abs(Aritmetik.GetInstance.Yuvarla(deger1) - Aritmetik.GetInstance.Yuvarla(deger2)) > 0.01 Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Sums line amounts, line discounts, ÖTV, VAT and withholding over Satirlar, then compares
    ''' each sum with its header total. It throws on the first sum that differs by more than one
    ''' kuruş, so a document with mismatched lines never reaches number, customer or tax processing.
    ''' </summary>
    Private Sub BelgeDogrula()

        '-------Satır Toplamları
        Dim satirTutarlari, satirIskontolari, otv, kdv, tevkif As Decimal

        For Each s In Satirlar
            satirTutarlari += s.Tutar
            satirIskontolari += s.ToplamSatirIskontosu
            otv += s.ToplamOtv
            kdv += s.ToplamKdv
            tevkif += s.ToplamTevkif
        Next

        If Fark_1_KurustanFazka(satirTutarlari, SatirToplam) Then
            Throw New UtilityException("Satır toplamlarında hata var fişi kotrol ediniz", "Belge.BelgeDogrula")
        End If
        If Fark_1_KurustanFazka(satirIskontolari, SatirIskontoToplam) Then
            Throw New UtilityException("Satır iskonto topmallarında hata var fişi kotrol ediniz", "Belge.BelgeDogrula")

        End If
        If Fark_1_KurustanFazka(otv, OtvToplam) Then
            Throw New UtilityException("Ötv topmallarında hata var fişi kotrol ediniz", "Belge.BelgeDogrula")

        End If
        If Fark_1_KurustanFazka(kdv, KdvToplam) Then
            Throw New UtilityException("Kdv topmallarında hata var fişi kotrol ediniz", "Belge.BelgeDogrula")

        End If
        If Fark_1_KurustanFazka(tevkif, TefkifatToplam) Then
            Throw New UtilityException("Tevkifat topmallarında hata var fişi kotrol ediniz", "Belge.BelgeDogrula")


        End If

    End Sub


End Class
