' Loads and holds the POS customer chosen for a sale. Setting Id does one of two things: for the
' default customer it resets every field to fixed values, and for any other customer it runs
' CariBilgilerinial. CariBilgilerinial reads the customer row, default address and balance through
' stored procedures, trying the local database first. It asks the server only when synchronisation
' is on and connected. For customers without a prepaid card, loading also applies special-day
' discounts, shows a greeting and fills the agreed-product list and the excluded group and product
' tables. Kartno is sent with the lookup, so set it before Id when searching by card.
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Newtonsoft.Json
Public Class Cari

    ''' <summary>
    ''' Starts as the default customer without running the Id setter. The reset values assigned
    ''' there, such as currency 1 and the user's price list, only apply once Id is first set.
    ''' </summary>
    Private _id As Int64 = Sabitler.VarsayilanCari
    Private _ad As String = String.Empty
    Private _dovizAdId As Int64
    Private _bakiye As Decimal
    Private _risk As Decimal
    Private _dogumgunu As Date
    Private _evlilikgunu As Date
    Private _tanismagunu As Date
    Private _iskonto As String = String.Empty
    Private _riskDavranisi As Int64
    Private _stokFiyatId As Int64
    Private _stokFiyatAd As String = String.Empty
    Private _vade As Int64
    Private _vadeSecenekleri As Int64
    Private _cariAdres As Int64 = Sabitler.VarsayilanCariAdres
    Private _aylikSatisLimitKontrollu As Boolean = False
    Private _gunlukSatisLimitKotrollu As Boolean = False
    ''' <summary>
    ''' Filled by SatisDisiGrupVeUrunler and returned by reference through the read-only properties,
    ''' so callers work on the same instance.
    ''' </summary>
    Private _satisDisiGruplar As New Hashtable
    Private _satisDisiUrunler As New Hashtable
    Private _ozelGunMesaji As String = String.Empty
    Private _vergiNumarasi As String = String.Empty
    Private _email As String = String.Empty
    Private _vergiDairesi As String = String.Empty
    Private _adres As String
    Private _cariPosFisNotu As String = String.Empty
    Public AnlasmaliUrunler As New List(Of AnlasmaliUrun)

    Sub New()

    End Sub

    Private Sub AnlasmaliUrunleriAl()
        AnlasmaliUrunler.Clear()
        Dim dt As DataTable
        Dim oRow As DataRow
        ' The default customer gets no agreements, and a null or empty result also leaves the list
        ' empty. A missing FIYAT falls back to the 0 passed to CDec_.
        If Not Me.Id = Sabitler.VarsayilanCari Then
            dt = Sabitler.DblLocal.GetDataTable("EXEC CARI_ANLASMALI_URUNLER @CARI=" & Me.Id)
            If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
                For Each oRow In dt.Rows
                    Dim yeni As New AnlasmaliUrun With {.Barkod = oRow("BARKOD").ToString, .Fiyat = Sabitler.CDec_(oRow("FIYAT"), 0), .Iskonto = oRow("ISKONTO").ToString}
                    AnlasmaliUrunler.Add(yeni)
                Next
            End If
        End If

    End Sub

    Public ReadOnly Property SatisDisiGruplar As Hashtable
        Get
            Return _satisDisiGruplar
        End Get
    End Property
    Public ReadOnly Property SatisDisiUrunler As Hashtable
        Get
            Return _satisDisiUrunler
        End Get
    End Property

    Public Property Id As Int64
        Get
            Return _id
        End Get
        Set(ByVal value As Int64)
            ' Zero or negative values become the default customer. For example, setting -5 stores
            ' VarsayilanCari and takes the reset branch.
            _id = If(value > 0, value, Sabitler.VarsayilanCari)
            ' Reset branch: it assigns fixed values and clears the card number, discounts, address
            ' and the three product collections, without querying any database.
            If _id = Sabitler.VarsayilanCari Then
                _ad = ""
                _dovizAdId = 1
                _bakiye = 90000000000000D
                _risk = 0
                Kartno = ""
                _dogumgunu = Date.Now
                _evlilikgunu = Date.Now
                _tanismagunu = Date.Now
                _iskonto = ""
                _riskDavranisi = 3
                _stokFiyatId = Sabitler.KullaniciFiyatId
                _stokFiyatAd = Sabitler.KullaniciFiyatAd
                _vade = 0
                _vadeSecenekleri = 17

                _aylikSatisLimitKontrollu = False
                _gunlukSatisLimitKotrollu = False
                _vergiNumarasi = ""
                _vergiDairesi = ""
                _email = ""
                _adres = ""
                GeciciIskonto = 0
                _cariAdres = Sabitler.VarsayilanCariAdres
                AnlasmaliUrunler.Clear()
                _satisDisiUrunler.Clear()
                _satisDisiGruplar.Clear()

                PuanKartTuru = 0
                OnOdemeliKart = False
            Else
                ' Any other id is looked up. If no row is found anywhere, CariBilgilerinial sets
                ' Id to the default, which lands in the branch above and ends the recursion.
                CariBilgilerinial()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the message for the first anniversary that falls on today, checking the meeting,
    ''' birth and marriage dates in that order. A date equal to today's full date is skipped, so
    ''' only the same day and month in another year counts. The result is also kept for OzelGun, and
    ''' an empty string means no match.
    ''' </summary>
    Private Function OzelGunVarmi() As String
        _ozelGunMesaji = String.Empty
        If (Me.Tanismagunu.Date <> Date.Now.Date) Then
            If (Me.Tanismagunu.Day = Date.Now.Day And Me.Tanismagunu.Month = Date.Now.Month) Then
                _ozelGunMesaji = Sabitler.SabitText.TanismaGunu
                Return _ozelGunMesaji
            End If
        End If
        If (Me.Dogumgunu.Date <> Date.Now.Date) Then
            If (Me.Dogumgunu.Day = Date.Now.Day And Me.Dogumgunu.Month = Date.Now.Month) Then
                _ozelGunMesaji = Sabitler.SabitText.DogumGunu
                Return _ozelGunMesaji
            End If
        End If
        If (Me.Evlilikgunu.Date <> Date.Now.Date) Then
            If (Me.Evlilikgunu.Day = Date.Now.Day And Me.Evlilikgunu.Month = Date.Now.Month) Then
                _ozelGunMesaji = Sabitler.SabitText.EvlilikGunu
                Return _ozelGunMesaji
            End If
        End If
        Return _ozelGunMesaji
    End Function

    Public ReadOnly Property OzelGun As String
        Get
            Return _ozelGunMesaji
        End Get
    End Property

    Public ReadOnly Property Adres As String
        Get
            Return _adres
        End Get
    End Property

    Public ReadOnly Property VergiDairesi As String
        Get
            Return _vergiDairesi
        End Get
    End Property

    Public ReadOnly Property CariPosFisNotu As String
        Get
            Return _cariPosFisNotu
        End Get
    End Property

    Public ReadOnly Property Email As String
        Get
            Return _email
        End Get
    End Property

    Private Sub CariBilgilerinial()
        ' The server is asked only when the local result has no rows and synchronisation is
        ' enabled and connected. Quotes in the card number are doubled so the literal stays
        ' intact.
        Dim dt As DataTable = Sabitler.DblLocal.GetDataTable("EXEC POS_CARI_BILGI @CARI=" & Me.Id & ",@KARTNO='" & Replace(Me.Kartno, "'", "''") & "'")
        If dt.Rows.Count <= 0 Then
            If Sabitler.EszamanlamaVarmi AndAlso Sabitler.DblServer.IsConnetDatabase = True Then
                dt = Sabitler.DblServer.GetDataTableServer("EXEC POS_CARI_BILGI @CARI=" & Me.Id & ",@KARTNO='" & Replace(Me.Kartno, "'", "''") & "'")
            End If
        End If

        If dt.Rows.Count > 0 Then
            _ad = dt.Rows(0)("AD").ToString
            ' Balance starts at 0 and risk comes from this row, but both are replaced below when
            ' the balance procedure returns a row.
            _bakiye = 0
            _risk = Sabitler.CDec_(dt.Rows(0)("RISK"), 0)
            ' The card number used for the lookup is replaced by the one stored for the customer.
            Kartno = dt.Rows(0)("KARTNO").ToString
            _dogumgunu = dt.Rows(0)("DOGUMGUNU")
            _evlilikgunu = dt.Rows(0)("EVLILIKGUNU")
            _tanismagunu = dt.Rows(0)("TANISMAGUNU")
            PuanKartTuru = Sabitler.Clng_(dt.Rows(0)("FK_PUAN_KART_TURU"), 0)
            OnOdemeliKart = Sabitler.CBool_(dt.Rows(0)("ON_ODEMELI_KART"), False)

            ' When discount definitions are in use, the customer's own discount text is ignored.
            If Not Sabitler.IskontoTanimlariKullanilirmi Then
                _iskonto = dt.Rows(0)("ISKONTO").ToString
            Else
                _iskonto = ""
            End If


            _riskDavranisi = Sabitler.Clng_(dt.Rows(0)("RISK_DAVRANISI"), 0)
            _cariPosFisNotu = dt.Rows(0)("CARI_POS_FIS_NOTU").ToString

            ' With this setting on, the user's price list takes precedence over the customer's.
            If Sabitler.PosLokasonFiyatlariCariFiyatlariniEzer = True Then
                _stokFiyatId = Sabitler.KullaniciFiyatId
                _stokFiyatAd = Sabitler.KullaniciFiyatAd
            Else
                _stokFiyatId = Sabitler.Clng_(dt.Rows(0)("STOK_FIYAT_AD"), 0)
                _stokFiyatAd = dt.Rows(0)("STOK_FIYAT_AD_AD").ToString
            End If


            _vade = Sabitler.Clng_(dt.Rows(0)("VADE"), 0)
            _vadeSecenekleri = Sabitler.Clng_(dt.Rows(0)("VADE_SECENEKLERI"), 0)

            ' A limit above zero turns on the matching check. KalanAylikSatisBakiyesi and
            ' KalanGunlukSatisBakiyesi only query while their flag is on.
            If Sabitler.CDec_(dt.Rows(0)("AYLIK_SATIS_LIMITI"), 0) > 0 Then
                _aylikSatisLimitKontrollu = True
            Else
                _aylikSatisLimitKontrollu = False
            End If

            If Sabitler.CDec_(dt.Rows(0)("GUNLUK_SATIS_LIMITI"), 0) > 0 Then
                _gunlukSatisLimitKotrollu = True
            Else
                _gunlukSatisLimitKotrollu = False
            End If
            Dim ozelGun As String = OzelGunVarmi()

            ' On a special day the configured rate is appended as another '+' term. For example,
            ' discount '5' with rate 10 becomes '5+10', which Iskonto later reads as '5+10+0'. The
            ' modal dialog holds loading until it is closed, and with a rate of 0 the greeting
            ' omits the discount line.
            If ozelGun <> "" Then
                _iskonto = _iskonto & "+" & Sabitler.PosMusteriOzelGunIndirimOrani
                Dim sizeMesaj As String
                If Sabitler.PosMusteriOzelGunIndirimOrani > 0 Then
                    sizeMesaj = "<size=24>:)</size><br><size=18>" & Me.Ad & "</size><br>" & Sabitler.SabitText.OzelGunIskontosu & "<br><size=24>" & Sabitler.PosMusteriOzelGunIndirimOrani & "</size>"
                Else
                    sizeMesaj = "<br><size=24>:)</size><br>" & Me.Ad
                End If
                Using frmBilgi As New BilgilendirFrm
                    frmBilgi.EkAcikalama = sizeMesaj
                    frmBilgi.METIN.Text = ozelGun
                    frmBilgi.ShowDialog()
                End Using
            End If

            ' A blank tax number falls back to KIMLIK_NO.
            If dt.Rows(0)("VERGI_NUMARASI").ToString.Trim = "" Then
                _vergiNumarasi = dt.Rows(0)("KIMLIK_NO").ToString.Trim
            Else
                _vergiNumarasi = dt.Rows(0)("VERGI_NUMARASI").ToString.Trim
            End If

            _vergiDairesi = dt.Rows(0)("VERGI_DAIRESI").ToString.Trim
            _email = dt.Rows(0)("EMAIL").ToString.Trim
            GeciciIskonto = 0
        Else
            ' A customer found in neither database falls back to the default customer.
            Id = Sabitler.VarsayilanCari
            Exit Sub
        End If

        ' The default address uses the same local-then-server fallback. With no row, _adres and
        ' _cariAdres keep their current values.
        dt = Sabitler.DblLocal.GetDataTable("EXEC POS_CARI_VARSAYILAN_ADRES @CARI=" & Me.Id)

        If dt.Rows.Count <= 0 Then
            If Sabitler.EszamanlamaVarmi AndAlso Sabitler.DblServer.IsConnetDatabase = True Then
                dt = Sabitler.DblServer.GetDataTableServer("EXEC POS_CARI_VARSAYILAN_ADRES @CARI=" & Me.Id)
            End If
        End If
        If dt.Rows.Count > 0 Then
            _adres = dt.Rows(0)("ADRES").ToString
            _cariAdres = Sabitler.Clng_(dt.Rows(0)("ID"), 0)
        End If

        ' Balance and risk from this query override the values read from the customer row.
        dt = Sabitler.DblLocal.GetDataTable("EXEC POS_CARI_RISK_BAKIYESI @CARI=" & Me.Id)
        If dt.Rows.Count <= 0 Then
            If Sabitler.EszamanlamaVarmi AndAlso Sabitler.DblServer.IsConnetDatabase = True Then
                dt = Sabitler.DblServer.GetDataTableServer("EXEC POS_CARI_RISK_BAKIYESI @CARI=" & Me.Id)
            End If
        End If
        If dt.Rows.Count > 0 Then
            _bakiye = Sabitler.CDec_(dt.Rows(0)("BAKIYE"), 0)
            _risk = Sabitler.CDec_(dt.Rows(0)("RISK"), 0)
        End If

        ' Prepaid cards get risk behaviour 2 with no exclusions or limit checks, and the agreement
        ' and exclusion queries are skipped.
        If Me.OnOdemeliKart = True Then
            _riskDavranisi = 2
            _satisDisiGruplar.Clear()
            _satisDisiUrunler.Clear()
            _gunlukSatisLimitKotrollu = False
            _aylikSatisLimitKontrollu = False
        Else
            AnlasmaliUrunleriAl()

            SatisDisiGrupVeUrunler()
        End If


    End Sub
    ''' <summary>
    ''' Each table is cleared before SetHastable fills it from its procedure, so entries from the
    ''' previous customer are dropped first.
    ''' </summary>
    Private Sub SatisDisiGrupVeUrunler()
        _satisDisiGruplar.Clear()
        Sabitler.DblLocal.SetHastable("EXEC POS_CARI_SATIS_DISI_GRUPLAR @CARI=" & Me.Id, _satisDisiGruplar)
        _satisDisiUrunler.Clear()
        Sabitler.DblLocal.SetHastable("EXEC POS_CARI_SATIS_DISI_URUNLER @CARI=" & Me.Id, _satisDisiUrunler)

    End Sub

    ''' <summary>
    ''' Returns the procedure's figure only when a monthly limit is set, otherwise 0. Callers must
    ''' read AylikSatisLimitKontrolu to tell "no limit" from "nothing left". posGecici is passed
    ''' through as is.
    ''' </summary>
    Public Function KalanAylikSatisBakiyesi(ByVal posGecici As Int64) As Decimal

        If _aylikSatisLimitKontrollu = True Then
            Return Sabitler.DblLocal.GetDecimal("EXEC POS_CARI_BU_AYLIK_SATIS @ID=" & Me.Id & ",@POS_GECICI=" & posGecici)
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Same pattern for the daily limit, gated by GunlukSatisLimitKontrollu.
    ''' </summary>
    Public Function KalanGunlukSatisBakiyesi(ByVal posGecici As Int64) As Decimal

        If _gunlukSatisLimitKotrollu = True Then
            Return Sabitler.DblLocal.GetDecimal("EXEC POS_CARI_BU_GUNLUK_SATIS @ID=" & Me.Id & ",@POS_GECICI=" & posGecici)
        End If
        Return 0
    End Function

    Public ReadOnly Property AylikSatisLimitKontrolu As Boolean
        Get
            Return _aylikSatisLimitKontrollu
        End Get
    End Property

    Public ReadOnly Property GunlukSatisLimitKontrollu As Boolean
        Get
            Return _gunlukSatisLimitKotrollu
        End Get
    End Property

    Public ReadOnly Property StokFiyatAd As String
        Get
            Return _stokFiyatAd.Trim
        End Get
    End Property

    Public Property Ad As String
        Get
            Return _ad.Trim
        End Get
        Set(ByVal value As String)
            _ad = value
        End Set
    End Property
    Public ReadOnly Property DovizAdId As Int64
        Get
            Return _dovizAdId
        End Get
    End Property
    Public ReadOnly Property Vade As Int64
        Get
            Return _vade
        End Get
    End Property
    Public ReadOnly Property VadeSecenekleri As Int64
        Get
            Return _vadeSecenekleri
        End Get
    End Property

    Public Property CariAdres As Int64
        Get
            Return _cariAdres
        End Get
        Set(ByVal value As Int64)
            ' Non-positive values are ignored. Otherwise the address text is fetched for the
            ' current Id, so Id must be set first.
            If value > 0 Then
                _cariAdres = value
                _adres = Sabitler.DblLocal.GetString("EXEC POS_CARI_ADRES @CARI=" & Me.Id & ",@ADRES=" & _cariAdres)
            End If

        End Set
    End Property
    Public ReadOnly Property Bakiye As Decimal
        Get
            Return _bakiye
        End Get
    End Property
    Public ReadOnly Property Risk As Decimal
        Get
            Return _risk
        End Get
    End Property
    Public Property Kartno As String
    Public ReadOnly Property Dogumgunu As Date
        Get
            Return _dogumgunu
        End Get
    End Property
    Public ReadOnly Property Evlilikgunu As Date
        Get
            Return _evlilikgunu
        End Get
    End Property
    Public ReadOnly Property Tanismagunu As Date
        Get
            Return _tanismagunu
        End Get
    End Property
    ''' <summary>
    ''' Always ends with the temporary discount as the last '+' term. For example, an empty discount
    ''' with 0 gives '+0'.
    ''' </summary>
    Public ReadOnly Property Iskonto As String
        Get
            Return _iskonto & "+" & Me.GeciciIskonto.ToString
        End Get
    End Property
    Public ReadOnly Property VergiNumarasi As String
        Get
            Return _vergiNumarasi
        End Get
    End Property

    Public Property GeciciIskonto As Decimal

    Public ReadOnly Property RiskDavranisi As Int64
        Get
            Return _riskDavranisi
        End Get
    End Property
    Public ReadOnly Property StokFiyatId As Int64
        Get
            Return _stokFiyatId
        End Get
    End Property

    ''' <summary>
    ''' Queried afresh on every call rather than cached.
    ''' </summary>
    Public Function GetOnOdemeBakiyesi() As Decimal
        Return Sabitler.DblLocal.GetDecimal("POS_ON_ODEMELI_KART_BAKIYESI @CARI=" & Id.ToString)
    End Function

    ''' <summary>
    ''' Set from the customer row on load and reset to 0 and False for the default customer.
    ''' OnOdemeliKart changes how CariBilgilerinial finishes loading.
    ''' </summary>
    Public PuanKartTuru As Int64
    Public OnOdemeliKart As Boolean

End Class

''' <summary>
''' One agreed product for the customer: its barcode, special price and discount text.
''' </summary>
Public Class AnlasmaliUrun
    Public Barkod, Iskonto As String
    Public Fiyat As Decimal = 0
    Sub New()

    End Sub
End Class
