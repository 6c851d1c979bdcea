Imports Utility
Imports Extensions
''' <summary>
''' Holds the customer account for a sale. Assigning Id drives everything: a real id loads all
''' fields from the database, and a non-positive or default id resets them to default-customer
''' values. The other properties only read the cached state, apart from a few lazy queries.
''' </summary>
Public Class Cari
    ''' <summary>
    ''' Contract prices for this customer. The list is refilled by AnlasmaliUrunleriAl on each load
    ''' and cleared for the default customer.
    ''' </summary>
    Public AnlasmaliUrunler As New List(Of AnlasmaliUrun)
    Public PuanKartTuru As Long
    Public OnOdemeliKart As Boolean
    ''' <summary>
    ''' Temporary discount appended to Iskonto. It is reset to 0 on every load and on reset, so it
    ''' never carries over to another customer.
    ''' </summary>
    Private _geciciIskonto As Decimal
    Public Property ToplamaUrunPromosyonundanYararlanir As Boolean = False
    Public Property UruneUrunPromasyonundanYararlanir As Boolean = False
#Region " Ctor, Id, Ad , DovizAdId , Bakiye "

    ''' <summary>
    ''' The constructor does not run the Id setter. Until Id is assigned, the fields keep their
    ''' declared initializers (for example _bakiye is 0, not the default-customer balance).
    ''' </summary>
    Private _id As Long = VarsayilanCari
    Private _ad As String = String.Empty
    Private _dovizAdId As Long
    Private _bakiye As Decimal
    Private _onODemebakiyesi As Decimal
    Private _risk As Decimal
    Private _dogumgunu As Date
    Private _evlilikgunu As Date
    Private _tanismagunu As Date
    ''' <summary>
    ''' Discount expression whose parts are joined with "+". The special-day rate is appended to it,
    ''' and Iskonto adds the temporary discount.
    ''' </summary>
    Private _iskonto As String = String.Empty
    Private _riskDavranisi As Long
    Private _stokFiyatId As Long
    Private _stokFiyatAd As String = String.Empty
    Private _vade As Long
    Private _vadeSecenekleri As Long
    Private _cariAdresId As Long = VarsayilanCariAdres
    Private _aylikSatisLimitKontrollu As Boolean = False
    Private _gunlukSatisLimitKotrollu As Boolean = False
    ''' <summary>
    ''' These two tables are never replaced, only cleared and refilled, so a reference taken from
    ''' SatisDisiGruplar or SatisDisiUrunler stays current across reloads.
    ''' </summary>
    Private _satisDisiGruplar As New Hashtable
    Private _satisDisiUrunler As New Hashtable
    Private _ozelGunMesaji As String = String.Empty
    Private _vergiNumarasi As String = String.Empty
    Private _email As String = String.Empty
    Private _vergiDairesi As String = String.Empty
    Private _adresString As String
    Private _cariPosFisNotu As String = String.Empty
    Private _clientCariId As String = String.Empty
    Private _clientAdresId As String = String.Empty

    Public Property PuanKazanmaz As Boolean
    Public Property VeresiyeVerilmez As Boolean
    Public Property TelefonSms As String
    Public Property SmsAlmaz As Boolean
    Public Property PakettenGelenTelefon As String
    Public Property AidatBorcu As Decimal
    Public Property AidatAdi As String
    Public Property AidatIndirim As Decimal

    Public Sub New()

    End Sub

    Public ReadOnly Property GeciciIskonto As Decimal
        Get
            Return _geciciIskonto
        End Get
    End Property
    Public Sub SetGeciciIskonto(value As Decimal)
        _geciciIskonto = value
    End Sub
    Public Property Id As Long
        Get
            Return _id
        End Get
        Set(value As Long)
            ' Any value of 0 or below is mapped to VarsayilanCari. For example, Id = -5 takes the
            ' reset branch.
            _id = If(value > 0, value, VarsayilanCari)
            If _id <> VarsayilanCari Then
                ' The current Kartno is sent together with the Id as @KARTNO, so set Kartno first
                ' when it should take part in the lookup.
                CariBilgilerinial()
            Else
                _ad = String.Empty
                _dovizAdId = 1
                _bakiye = 90000000000000D
                _onODemebakiyesi = 0
                _risk = 0
                Kartno = String.Empty
                ' Today's date is used as a placeholder. OzelGunVarmi skips any date equal to
                ' today, so these values never count as a special day.
                _dogumgunu = Date.Now
                _evlilikgunu = Date.Now
                _tanismagunu = Date.Now
                _iskonto = String.Empty
                _riskDavranisi = 3
                ' The default customer sells from the user's own price list.
                _stokFiyatId = KullaniciFiyatId
                _stokFiyatAd = KullaniciFiyatAd
                _vade = 0
                _vadeSecenekleri = 17
                _aylikSatisLimitKontrollu = False
                _gunlukSatisLimitKotrollu = False
                _vergiNumarasi = String.Empty
                _vergiDairesi = String.Empty
                _email = String.Empty
                _adresString = String.Empty
                _geciciIskonto = 0

                _cariAdresId = VarsayilanCariAdres
                AnlasmaliUrunler.Clear()
                _satisDisiUrunler.Clear()
                _satisDisiGruplar.Clear()
                Me.PuanKartTuru = 0
                Me.OnOdemeliKart = False
                _ozelGunMesaji = String.Empty
                _cariPosFisNotu = String.Empty
                Me.ToplamaUrunPromosyonundanYararlanir = VarsayilanCariToplamaUrunPromasyonundanYararlani
                Me.UruneUrunPromasyonundanYararlanir = VarsayilanCariUruneUrunPromasyonundanYararlanir

                Me.PuanKazanmaz = False
                ' The default customer is not given credit sales and does not receive SMS.
                Me.VeresiyeVerilmez = True
                Me.TelefonSms = String.Empty
                Me.SmsAlmaz = True
                Me._clientCariId = String.Empty
                Me._clientAdresId = String.Empty
                PakettenGelenTelefon = String.Empty
            End If
        End Set
    End Property

    ''' <summary>
    ''' Clears the list first so rows never accumulate across loads, then adds one AnlasmaliUrun per
    ''' row of CARI_ANLASMALI_URUNLER. A null price or address falls back to 0.
    ''' </summary>
    Private Sub AnlasmaliUrunleriAl()

        AnlasmaliUrunler.Clear()
        ' The check comes after Clear, so the default customer always ends with an empty list.
        If Id = VarsayilanCari Then Exit Sub
        Using dt As ResultDataTable = DblLocal.GetDataTable("EXEC CARI_ANLASMALI_URUNLER @CARI=" & Id)
            If dt.NotNothing Then
                Dim anlasmaliUrun As AnlasmaliUrun
                For Each dr As DataRow In dt.Value.Rows
                    anlasmaliUrun = New AnlasmaliUrun
                    anlasmaliUrun.Barkod = dr("BARKOD").ToString
                    anlasmaliUrun.Fiyat = Sabitler.CDec_(dr("FIYAT"), 0)
                    anlasmaliUrun.Iskonto = dr("ISKONTO").ToString
                    anlasmaliUrun.CariAdres = Conv.Clng_(dr("CARI_ADRES"), 0)
                    AnlasmaliUrunler.Add(anlasmaliUrun)
                Next
            End If
        End Using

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

    ''' <summary>
    ''' Checks the meeting day, then the birthday, then the anniversary, and the first match wins.
    ''' For example, a birthday of 1990-03-14 on 2024-03-14 matches on day and month, differs in
    ''' full date, and so sets the birthday message. A date on 29 February matches only in leap
    ''' years. With no match, the method returns empty.
    ''' </summary>
    Private Function OzelGunVarmi() As String
        ' When special-day messages are disabled by permission, the method returns empty.
        _ozelGunMesaji = String.Empty
        If Sabitler.Yetki.OzelGunMesajlariniGosterme Then Return String.Empty
        If Tanismagunu.Date <> Date.Now.Date Then
            If Tanismagunu.Day = Date.Now.Day And Tanismagunu.Month = Date.Now.Month Then
                _ozelGunMesaji = Sabitler.SabitText.TanismaGunu
                Return _ozelGunMesaji
            End If
        End If

        If Dogumgunu.Date <> Date.Now.Date Then
            If Dogumgunu.Day = Date.Now.Day And Dogumgunu.Month = Date.Now.Month Then
                _ozelGunMesaji = Sabitler.SabitText.DogumGunu
                Return _ozelGunMesaji
            End If
        End If

        If Evlilikgunu.Date <> Date.Now.Date Then
            If Evlilikgunu.Day = Date.Now.Day And Evlilikgunu.Month = Date.Now.Month Then
                _ozelGunMesaji = Sabitler.SabitText.EvlilikGunu
                Return _ozelGunMesaji
            End If
        End If
        Return _ozelGunMesaji
    End Function

    ''' <summary>
    ''' The message set by the last OzelGunVarmi call, or empty after a reset.
    ''' </summary>
    Public ReadOnly Property OzelGun As String
        Get
            Return _ozelGunMesaji
        End Get
    End Property
    Public ReadOnly Property AdresString As String
        Get
            Return _adresString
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

    ''' <summary>
    ''' Usually filled from the CLIENT_ID column during load. CARI is queried only for a non-default
    ''' customer whose cached value ExEmpty treats as empty.
    ''' </summary>
    Public ReadOnly Property ClientId As String
        Get
            If _id <> VarsayilanCari AndAlso _clientCariId.ExEmpty Then
                _clientCariId = Sabitler.DblLocal.GetString($"SELECT CLIENT_ID FROM CARI WHERE ID={_id}")
            End If
            Return _clientCariId
        End Get
    End Property
    ''' <summary>
    ''' The query uses the current _cariAdresId, so the result follows the selected address. The
    ''' CariAdresId setter refreshes the cached value directly.
    ''' </summary>
    Public ReadOnly Property ClientAdresId As String
        Get

            If _id <> VarsayilanCari AndAlso _clientAdresId.ExEmpty Then
                _clientAdresId = Sabitler.DblLocal.GetString($"SELECT CLIENT_ID FROM CARI_ADRES WHERE ID={_cariAdresId}")
            End If
            Return _clientAdresId
        End Get
    End Property

    ''' <summary>
    ''' Loads one row from POS_CARI_BILGI, then the default address, risk balance, contract prices
    ''' and excluded groups and products. If the query errors or returns no rows, or an exception
    ''' occurs at any step, the object is reset to the default customer.
    ''' </summary>
    Private Sub CariBilgilerinial()
        Try


            Using cariDt As ResultDataTable = DblLocal.GetDataTable($"EXEC POS_CARI_BILGI @CARI={Id},@KARTNO='{If(Kartno, String.Empty).Replace("'", "''")}'")
                If cariDt.IsError Then
                    Id = VarsayilanCari
                    Exit Sub
                End If
                With cariDt.Value
                    If .Rows.Count <= 0 Then
                        Id = VarsayilanCari
                        Exit Sub
                    End If
                    _ad = .Rows(0)("AD").ToString
                    ' The balance is zeroed here and set later from CariRiskBakiyesi. RISK from
                    ' this row is kept only if that lookup returns no rows.
                    _bakiye = 0
                    _onODemebakiyesi = 0
                    _risk = CDec_(.Rows(0)("RISK"), 0)
                    Kartno = .Rows(0)("KARTNO").ToString
                    ' A DBNull date takes today's date as a placeholder, which never counts as a
                    ' special day.
                    _dogumgunu = If(IsDBNull(.Rows(0)("DOGUMGUNU")), Date.Now, CDate(.Rows(0)("DOGUMGUNU")))
                    _evlilikgunu = If(IsDBNull(.Rows(0)("EVLILIKGUNU")), Date.Now, CDate(.Rows(0)("EVLILIKGUNU")))
                    _tanismagunu = If(IsDBNull(.Rows(0)("TANISMAGUNU")), Date.Now, CDate(.Rows(0)("TANISMAGUNU")))
                    Me.PuanKartTuru = Clng_(.Rows(0)("FK_PUAN_KART_TURU"), 0)
                    Me.OnOdemeliKart = CBool_(.Rows(0)("ON_ODEMELI_KART"), False)
                    Me._clientCariId = .Rows(0)("CLIENT_ID").ToString
                    Me.ToplamaUrunPromosyonundanYararlanir = CBool_(.Rows(0)("TOPLAM_PROMASYONLARINDAN_YARALANIR"), False)
                    Me.UruneUrunPromasyonundanYararlanir = CBool_(.Rows(0)("URUN_PROMASYONUNDAN_YARALANIR"), False)
                    ' When discount definitions are in use, the customer's own ISKONTO column is
                    ' ignored.
                    If Not IskontoTanimlariKullanilirmi Then
                        _iskonto = .Rows(0)("ISKONTO").ToString
                    Else
                        _iskonto = String.Empty
                    End If
                    _riskDavranisi = Clng_(.Rows(0)("RISK_DAVRANISI"), 0)
                    _cariPosFisNotu = .Rows(0)("CARI_POS_FIS_NOTU").ToString
                    ' Location prices can override the customer's price list, in which case the
                    ' user's list is used instead.
                    If PosLokasonFiyatlariCariFiyatlariniEzer Then
                        _stokFiyatId = KullaniciFiyatId
                        _stokFiyatAd = KullaniciFiyatAd
                    Else
                        ' The STOK_FIYAT_AD column holds the price-list id, and STOK_FIYAT_AD_AD
                        ' holds its name.
                        _stokFiyatId = Clng_(.Rows(0)("STOK_FIYAT_AD"), 0)
                        _stokFiyatAd = .Rows(0)("STOK_FIYAT_AD_AD").ToString
                    End If
                    _vade = Clng_(.Rows(0)("VADE"), 0)
                    _vadeSecenekleri = Clng_(.Rows(0)("VADE_SECENEKLERI"), 0)
                    ' Only a limit above 0 switches the check on; the limit amount itself is not
                    ' kept. KalanAylikSatisBakiyesi asks the database when it is needed.
                    If CDec_(.Rows(0)("AYLIK_SATIS_LIMITI"), 0) > 0 Then
                        _aylikSatisLimitKontrollu = True
                    Else
                        _aylikSatisLimitKontrollu = False
                    End If
                    If CDec_(.Rows(0)("GUNLUK_SATIS_LIMITI"), 0) > 0 Then
                        _gunlukSatisLimitKotrollu = True
                    Else
                        _gunlukSatisLimitKotrollu = False
                    End If

                    ' Runs after the dates are loaded. A match appends "+rate" to _iskonto even
                    ' when the rate is 0. For example, "10" with rate 5 becomes "10+5", and
                    ' Iskonto then returns "10+5+0".
                    Dim ozelGun As String = OzelGunVarmi()
                    If Not String.IsNullOrWhiteSpace(ozelGun) Then
                        _iskonto &= "+" & Sabitler.PosMusteriOzelGunIndirimOrani
                        Dim ozelACikalama As String
                        If Sabitler.PosMusteriOzelGunIndirimOrani > 0 Then
                            ozelACikalama = $"<size=24>:)</size><br><size=16>{Me.Ad}</size><br>{Sabitler.SabitText.OzelGunIskontosu}<size=24>{Sabitler.PosMusteriOzelGunIndirimOrani}</size>"
                        Else
                            ozelACikalama = $"<br><size=24>:)</size><br><size=16>{Me.Ad}</size>"
                        End If

                        ' Shows a modal dialog, so assigning Id can block on user interaction.
                        ' Me.Ad is already loaded at this point.
                        Using frm As New BilgilendirFrm
                            frm.EkAcikalama = ozelACikalama
                            frm.metinLabel.Text = ozelGun
                            frm.ShowDialog()
                        End Using
                    End If

                    ' Falls back to KIMLIK_NO when no tax number is present.
                    If String.IsNullOrWhiteSpace(.Rows(0)("VERGI_NUMARASI").ToString) Then
                        _vergiNumarasi = .Rows(0)("KIMLIK_NO").ToString.Trim
                    Else
                        _vergiNumarasi = .Rows(0)("VERGI_NUMARASI").ToString.Trim
                    End If
                    _vergiDairesi = .Rows(0)("VERGI_DAIRESI").ToString.Trim
                    _email = .Rows(0)("EMAIL").ToString.Trim
                    _geciciIskonto = 0
                    Me.PuanKazanmaz = CBool_(.Rows(0)("PUAN_KAZANMAZ"), False)
                    Me.SmsAlmaz = CBool_(.Rows(0)("SMS_ALMAZ"), False)
                    Me.VeresiyeVerilmez = CBool_(.Rows(0)("VERESIYE_VERILMEZ"), False)
                    ' If no default address row comes back, _cariAdresId, _adresString and
                    ' TelefonSms keep their earlier values.
                    _clientAdresId = String.Empty
                    Dim dtAdres As DataTable = DblLocal.GetDataTable($"EXEC POS_CARI_VARSAYILAN_ADRES @CARI={Id}").Value
                    If Not IsNothing(dtAdres) AndAlso dtAdres.Rows.Count > 0 Then
                        _adresString = dtAdres.Rows(0)("ADRES").ToString
                        _cariAdresId = Clng_(dtAdres.Rows(0)("ID"), 0)
                        TelefonSms = dtAdres.Rows(0)("TELEFON_SMS").ToString
                    End If
                    Dim dtRisk As DataTable = CariRiskBakiyesi(Id)
                    If Not IsNothing(dtRisk) AndAlso dtRisk.Rows.Count > 0 Then
                        _bakiye = CDec_(dtRisk.Rows(0)("BAKIYE"), 0)
                        _risk = CDec_(dtRisk.Rows(0)("RISK"), 0)
                    End If
                    ' A prepaid card forces risk behavior 2 and turns off both sales-limit checks,
                    ' whatever the row said.
                    If OnOdemeliKart Then
                        _riskDavranisi = 2
                        _gunlukSatisLimitKotrollu = False
                        _aylikSatisLimitKontrollu = False
                    End If
                    ' These lists are loaded last, so they are refreshed only when every earlier
                    ' step succeeded.
                    AnlasmaliUrunleriAl()
                    SatisDisiGrupVeUrunler()
                End With
            End Using
        Catch ex As Exception
            Id = VarsayilanCari
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Each table is cleared before it is filled, so entries from the previous customer do not
    ''' remain.
    ''' </summary>
    Private Sub SatisDisiGrupVeUrunler()
        _satisDisiGruplar.Clear()
        DblLocal.SetHastable("EXEC POS_CARI_SATIS_DISI_GRUPLAR @CARI=" & Id, _satisDisiGruplar)
        _satisDisiUrunler.Clear()
        DblLocal.SetHastable("EXEC POS_CARI_SATIS_DISI_URUNLER @CARI=" & Id, _satisDisiUrunler)
    End Sub

    ''' <summary>
    ''' Returns 0 when no monthly limit applies. Because 0 is also a possible remaining amount,
    ''' check AylikSatisLimitKontrolu before relying on the result.
    ''' </summary>
    Public Function KalanAylikSatisBakiyesi(posGecici As Long) As Decimal
        If _aylikSatisLimitKontrollu Then
            Return DblLocal.GetDecimal($"EXEC POS_CARI_BU_AYLIK_SATIS @ID={Id},@POS_GECICI={posGecici}")
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Same rule as the monthly check: 0 also means the daily limit is not enforced.
    ''' </summary>
    Public Function KalanGunlukSatisBakiyesi(posGecici As Long) As Decimal
        If _gunlukSatisLimitKotrollu Then
            Return DblLocal.GetDecimal($"EXEC POS_CARI_BU_GUNLUK_SATIS @ID={Id},@POS_GECICI={posGecici}")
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

    ''' <summary>
    ''' The stored value is kept as loaded and trimmed only on read; Ad behaves the same way.
    ''' </summary>
    Public ReadOnly Property StokFiyatAd As String
        Get
            Return _stokFiyatAd.Trim
        End Get
    End Property

    Public Property Ad As String
        Get
            Return _ad.Trim
        End Get
        Set(value As String)
            _ad = value
        End Set
    End Property

    Public ReadOnly Property DovizAdId As Long
        Get
            Return _dovizAdId
        End Get
    End Property

    Public ReadOnly Property Vade As Long
        Get
            Return _vade
        End Get
    End Property

    Public ReadOnly Property VadeSecenekleri As Long
        Get
            Return _vadeSecenekleri
        End Get
    End Property


    ''' <summary>
    ''' Values of 0 or below are ignored. A new address is applied only when POS_CARI_ADRES returns
    ''' a row for this customer and address; otherwise the address, its text and its client id stay
    ''' unchanged without any error.
    ''' </summary>
    Public Property CariAdresId As Long
        Get
            Return _cariAdresId
        End Get
        Set(value As Long)
            If value <= 0 Then Return
            Dim cariAdresResult = DataDapper.GetResultLocal(Of CariAdres)($"EXEC POS_CARI_ADRES @CARI={Id},@ADRES={value}")
            If Not IsNothing(cariAdresResult) AndAlso cariAdresResult.IsError = False AndAlso Not IsNothing(cariAdresResult.Value) Then
                _cariAdresId = value
                _adresString = cariAdresResult.Value.ADRES
                _clientAdresId = cariAdresResult.Value.CLIENT_ID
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
    ''' Always appends "+" and the temporary discount. For example, an empty _iskonto with no
    ''' temporary discount yields "+0". Decimal.ToString follows the current culture, so 2.5 may
    ''' appear as "2,5".
    ''' </summary>
    Public ReadOnly Property Iskonto As String
        Get
            Return _iskonto & "+" & GeciciIskonto.ToString
        End Get
    End Property
    ''' <summary>
    ''' Replaces the whole customer discount, including any appended special-day rate, with a single
    ''' value.
    ''' </summary>
    Public Sub SetIskonto(value As Decimal)
        _iskonto = value.ToString
    End Sub

    Public ReadOnly Property VergiNumarasi As String
        Get
            Return _vergiNumarasi
        End Get
    End Property
    Public ReadOnly Property RiskDavranisi As Long
        Get
            Return _riskDavranisi
        End Get
    End Property

    Public ReadOnly Property StokFiyatId As Long
        Get
            Return _stokFiyatId
        End Get
    End Property

    ''' <summary>
    ''' Cached on first call. A value of 0 is treated as not yet loaded, so a real zero balance is
    ''' queried again on every call. Each load or reset clears the cache.
    ''' </summary>
    Public Function OnOdemeBakiyesi() As Decimal
        If _onODemebakiyesi = 0 Then
            _onODemebakiyesi = DblLocal.GetDecimal($"EXEC POS_ON_ODEMELI_KART_BAKIYESI @CARI={Id.ToString}")
        End If
        Return _onODemebakiyesi
    End Function

    ''' <summary>
    ''' True only when Id holds a real customer, meaning it is neither 0 nor the default.
    ''' </summary>
    Public ReadOnly Property NotVasayilanCari As Boolean
        Get
            Return Id <> 0 AndAlso Id <> VarsayilanCari
        End Get
    End Property

#End Region

End Class

''' <summary>
''' One contract-price row. CariAdres ties the price to an address and is 0 when the column is null.
''' </summary>
Public Class AnlasmaliUrun
    Public Barkod As String
    Public Fiyat As Decimal = 0D
    Public Iskonto As String
    Public CariAdres As Long

End Class
''' <summary>
''' Field names match the result columns of POS_CARI_ADRES so Dapper can map them by name.
''' </summary>
Public Class CariAdres
    Public ADRES As String
    Public CLIENT_ID As String
End Class
