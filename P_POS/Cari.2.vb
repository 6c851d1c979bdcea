' Cari holds the customer account chosen at the point of sale. Setting Id to a positive value
' other than Sabitler.VarsayilanCari runs CariBilgilerinial, which reads the account's main row,
' default address, risk balance, agreement products and excluded groups and products. Any other
' value, a missing row, an error or an exception resets every field to the default-account values.
' ClientId, ClientAdresId and OnOdemeBakiyesi are fetched on first read and cached in their
' fields. Iskonto joins the stored discount text with the temporary discount.
Imports Extensions

Public Class Cari
    ''' <summary>
    ''' A new instance starts on the default account, but the reset in the Id setter has not run, so
    ''' the other fields hold their initializer values until Id is first set.
    ''' </summary>
    Private _id As Long = Sabitler.VarsayilanCari
    Private _ad As String = String.Empty
    Private _dovizAdId As Long
    Private _bakiye As Decimal
    Private _onODemebakiyesi As Decimal
    Private _risk As Decimal
    ''' <summary>
    ''' OzelGunVarmi compares these three dates by day and month. A null database value is replaced
    ''' with Date.Now, and that check skips a date whose full value is today.
    ''' </summary>
    Private _dogumgunu, _evlilikgunu, _tanismagunu As Date
    ''' <summary>
    ''' Discount text can hold several rates joined with "+". For example, CariBilgilerinial appends
    ''' the special-day rate to the stored value.
    ''' </summary>
    Private _iskonto As String = String.Empty
    Private _riskDavranisi As Long
    Private _stokFiyatId As Long
    Private _stokFiyatAd As String = String.Empty
    Private _vade As Long
    Private _vadeSecenekleri As Long
    Private _cariAdresId As Long = Sabitler.VarsayilanCariAdres
    Private _aylikSatisLimitKontrollu As Boolean = False
    Private _gunlukSatisLimitKotrollu As Boolean = False
    ''' <summary>
    ''' Filled by SatisDisiGrupVeUrunler and handed out as the same instances by the read-only
    ''' properties below, which is why reloads clear them in place.
    ''' </summary>
    Private _satisDisiGruplar As New Hashtable
    Private _satisDisiUrunler As New Hashtable
    Private _ozelGunMesaji As String = String.Empty
    Private _vergiNumarasi As String = String.Empty
    Private _email As String = String.Empty
    Private _vergiDairesi As String = String.Empty
    Private _adresString As String
    Private _cariPosFisNotu As String = String.Empty


    ''' <summary>
    ''' An empty string means the value is not loaded yet, so ClientId and ClientAdresId query for
    ''' it on the next read.
    ''' </summary>
    Private _clientCariId As String = String.Empty
    Private _clientAdresId As String = String.Empty

    Public AnlasmaliUrunler As New List(Of AnlasmaliUrun)

    Public PuanKartTuru As Long
    Public OnOdemeliKart As Boolean

    ''' <summary>
    ''' Appended to Iskonto. It is set back to 0 on every load and reset, so a temporary discount
    ''' never carries over to the next customer.
    ''' </summary>
    Private _geciciIskonto As Decimal

    Private _ToplamaUrunPromosyonundanYararlanir As Boolean = False
    Private _UruneUrunPromasyonundanYararlanir As Boolean = False
    Sub New()
    End Sub

    Public Property ToplamaUrunPromosyonundanYararlanir As Boolean
        Set(value As Boolean)
            _ToplamaUrunPromosyonundanYararlanir = value

        End Set
        Get
            Return _ToplamaUrunPromosyonundanYararlanir
        End Get
    End Property

    Public Property UruneUrunPromasyonundanYararlanir As Boolean
        Set(value As Boolean)
            _UruneUrunPromasyonundanYararlanir = value

        End Set
        Get
            Return _UruneUrunPromasyonundanYararlanir
        End Get
    End Property

    Public ReadOnly Property GeciciIskonto As Decimal
        Get
            Return _geciciIskonto
        End Get
    End Property
    Public Sub SetGeciciIskonto(value As Decimal)
        _geciciIskonto = value
    End Sub

    Public Property PuanKazanmaz As Boolean

    Public Property VeresiyeVerilmez As Boolean

    Public Property TelefonSms As String
    Public Property SmsAlmaz As Boolean

    Public Property PakettenGelenTelefon As String


    Public Property AidatBorcu As Decimal
    Public Property AidatAdi As String
    Public Property AidatIndirim As Decimal

#Region "Property"

    Public Property Id As Long
        Get
            Return _id
        End Get
        Set(ByVal value As Long)
            ' Zero and negative ids become the default account. For example, Id = -5 stores
            ' VarsayilanCari and runs the reset branch.
            _id = If(value > 0, value, Sabitler.VarsayilanCari)
            ' A load failure inside CariBilgilerinial assigns the default id, which re-enters this
            ' setter and takes the reset branch.
            If _id <> Sabitler.VarsayilanCari Then
                CariBilgilerinial()
            Else
                ' Every field is restored and the collections are cleared so nothing from the
                ' previous customer reaches the next sale.
                _ad = String.Empty
                _dovizAdId = 1
                _bakiye = 90000000000000D
                _onODemebakiyesi = 0
                _risk = 0
                Kartno = String.Empty
                _dogumgunu = Date.Now
                _evlilikgunu = Date.Now
                _tanismagunu = Date.Now
                _iskonto = String.Empty
                _riskDavranisi = 3
                _stokFiyatId = Sabitler.KullaniciFiyatId
                _stokFiyatAd = Sabitler.KullaniciFiyatAd
                _vade = 0
                _vadeSecenekleri = 17
                _aylikSatisLimitKontrollu = False
                _gunlukSatisLimitKotrollu = False
                _vergiNumarasi = String.Empty
                _vergiDairesi = String.Empty
                _email = String.Empty
                _adresString = String.Empty
                _geciciIskonto = 0
                _cariAdresId = Sabitler.VarsayilanCariAdres
                AnlasmaliUrunler.Clear()
                _satisDisiUrunler.Clear()
                _satisDisiGruplar.Clear()
                PuanKartTuru = 0
                OnOdemeliKart = False
                _ozelGunMesaji = String.Empty
                _cariPosFisNotu = String.Empty
                ToplamaUrunPromosyonundanYararlanir = Sabitler.VarsayilanCariToplamaUrunPromasyonundanYararlani
                UruneUrunPromasyonundanYararlanir = Sabitler.VarsayilanCariUruneUrunPromasyonundanYararlanir
                PuanKazanmaz = False
                VeresiyeVerilmez = True
                TelefonSms = String.Empty
                SmsAlmaz = True
                _clientCariId = String.Empty
                _clientAdresId = String.Empty
                PakettenGelenTelefon = String.Empty
            End If
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds the list with one AnlasmaliUrun per returned row. The list is cleared first so
    ''' repeated loads do not duplicate entries, and the default account leaves it empty.
    ''' </summary>
    Private Sub AnlasmaliUrunleriAl()
        AnlasmaliUrunler.Clear()
        If Me.Id <> Sabitler.VarsayilanCari Then
            Using moneyDt = Sabitler.DblLocal.GetDataTable("EXEC CARI_ANLASMALI_URUNLER @CARI=" & Me.Id)
                ' Rows are read only when a table came back. The IsError flag is not consulted
                ' here.
                If moneyDt.NotNothing Then
                    For Each dr As DataRow In moneyDt.Value.Rows
                        Dim anlasilmaliUrun As New AnlasmaliUrun With {
                            .Barkod = dr("BARKOD").ToString,
                            .Fiyat = Sabitler.CDec_(dr("FIYAT")),
                            .Iskonto = dr("ISKONTO").ToString,
                            .CariAdres = Sabitler.Conv.Clng_(dr("CARI_ADRES"))
                        }
                        AnlasmaliUrunler.Add(anlasilmaliUrun)
                    Next
                End If
            End Using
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

    ''' <summary>
    ''' Checks the acquaintance, birthday and marriage dates in that order, and the first whose day
    ''' and month match today wins. For example, a birthday stored in an earlier year on today's day
    ''' and month yields the birthday text. When the permission flag suppresses messages it returns
    ''' empty without updating _ozelGunMesaji.
    ''' </summary>
    Private Function OzelGunVarmi() As String
        If Sabitler.Yetki.OzelGunMesajlariniGosterme Then
            Return String.Empty
        End If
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
        _ozelGunMesaji = String.Empty
        Return _ozelGunMesaji
    End Function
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
    ''' Read lazily for real accounts. If the query returns empty, the field stays empty and the
    ''' next read queries again.
    ''' </summary>
    Public ReadOnly Property ClientId As String
        Get
            If _id <> Sabitler.VarsayilanCari AndAlso _clientCariId.ExEmpty Then
                _clientCariId = Sabitler.DblLocal.GetString("SELECT CLIENT_ID FROM CARI WHERE ID=" & _id)
            End If
            Return _clientCariId
        End Get
    End Property
    Public ReadOnly Property ClientAdresId As String
        Get
            If _id <> Sabitler.VarsayilanCari AndAlso _clientAdresId.ExEmpty Then
                ' Uses _cariAdresId, so it follows whichever address was loaded by default or
                ' chosen through CariAdresId.
                _clientAdresId = Sabitler.DblLocal.GetString("SELECT CLIENT_ID FROM CARI_ADRES WHERE ID=" & _cariAdresId)
            End If
            Return _clientAdresId
        End Get
    End Property
    Private Sub CariBilgilerinial()
        Try
            ' The current Kartno is sent with single quotes doubled so it stays inside the quoted
            ' literal. A missing row, an error result or an exception anywhere below resets the
            ' object to the default account.
            Using posRetult = Sabitler.DblLocal.GetDataTable("EXEC POS_CARI_BILGI @CARI=" & Me.Id & ",@KARTNO='" & If(Me.Kartno, String.Empty).Replace("'", "''") & "'")
                If Not posRetult.IsError Then
                    Dim dt = posRetult.Value
                    If dt.Rows.Count > 0 Then
                        _ad = dt.Rows(0)("AD").ToString
                        ' Zeroed here and replaced from CariRiskBakiyesi only when that call
                        ' returns a row. The RISK value read here is the fallback.
                        _bakiye = 0
                        _onODemebakiyesi = 0
                        _risk = Sabitler.CDec_(dt.Rows(0)("RISK"))
                        Kartno = dt.Rows(0)("KARTNO").ToString
                        _dogumgunu = If(IsDBNull(dt.Rows(0)("DOGUMGUNU")), Date.Now, CDate(dt.Rows(0)("DOGUMGUNU")))
                        _evlilikgunu = If(IsDBNull(dt.Rows(0)("EVLILIKGUNU")), Date.Now, CDate(dt.Rows(0)("EVLILIKGUNU")))
                        _tanismagunu = If(IsDBNull(dt.Rows(0)("TANISMAGUNU")), Date.Now, CDate(dt.Rows(0)("TANISMAGUNU")))
                        PuanKartTuru = Sabitler.Clng_(dt.Rows(0)("FK_PUAN_KART_TURU"))
                        OnOdemeliKart = Sabitler.CBool_(dt.Rows(0)("ON_ODEMELI_KART"))
                        _clientCariId = dt.Rows(0)("CLIENT_ID").ToString
                        _clientAdresId = String.Empty
                        ToplamaUrunPromosyonundanYararlanir = Sabitler.CBool_(dt.Rows(0)("TOPLAM_PROMASYONLARINDAN_YARALANIR"))
                        UruneUrunPromasyonundanYararlanir = Sabitler.CBool_(dt.Rows(0)("URUN_PROMASYONUNDAN_YARALANIR"))
                        ' When discount definitions are in use, the account's own stored discount
                        ' is dropped.
                        If Not Sabitler.IskontoTanimlariKullanilirmi Then _iskonto = dt.Rows(0)("ISKONTO").ToString Else _iskonto = String.Empty
                        _riskDavranisi = Sabitler.Clng_(dt.Rows(0)("RISK_DAVRANISI"))
                        _cariPosFisNotu = dt.Rows(0)("CARI_POS_FIS_NOTU").ToString
                        ' When location prices override customer prices, the user's price list
                        ' replaces the account's price list.
                        If Sabitler.PosLokasonFiyatlariCariFiyatlariniEzer Then
                            _stokFiyatId = Sabitler.KullaniciFiyatId
                            _stokFiyatAd = Sabitler.KullaniciFiyatAd
                        Else
                            _stokFiyatId = Sabitler.Clng_(dt.Rows(0)("STOK_FIYAT_AD"))
                            _stokFiyatAd = dt.Rows(0)("STOK_FIYAT_AD_AD").ToString
                        End If
                        _vade = Sabitler.Clng_(dt.Rows(0)("VADE"))
                        _vadeSecenekleri = Sabitler.Clng_(dt.Rows(0)("VADE_SECENEKLERI"))
                        ' Only whether a positive limit exists is kept. For example, a monthly
                        ' limit of 0 leaves the flag off, and KalanAylikSatisBakiyesi then returns
                        ' 0 without querying.
                        If Sabitler.CDec_(dt.Rows(0)("AYLIK_SATIS_LIMITI")) > 0 Then _aylikSatisLimitKontrollu = True Else _aylikSatisLimitKontrollu = False
                        If Sabitler.CDec_(dt.Rows(0)("GUNLUK_SATIS_LIMITI")) > 0 Then _gunlukSatisLimitKotrollu = True Else _gunlukSatisLimitKotrollu = False
                        ' Runs after _iskonto is set so the special-day rate can be appended. With
                        ' a stored "10" and a rate of 5, _iskonto becomes "10+5" and Iskonto reads
                        ' "10+5+0". The dialog is modal, so loading pauses until it is closed.
                        Dim ozelGun = OzelGunVarmi()
                        If Not String.IsNullOrWhiteSpace(ozelGun) Then
                            _iskonto = _iskonto & "+" & Sabitler.PosMusteriOzelGunIndirimOrani
                            ' The discount line and rate are added to the dialog text only when
                            ' the special-day rate is positive.
                            Dim sizKullanici = If(Sabitler.PosMusteriOzelGunIndirimOrani > 0, "<size=24>:)</size><br><size=16>" & Ad & "</size><br>" & Sabitler.SabitText.OzelGunIskontosu & "<size=24>" & Sabitler.PosMusteriOzelGunIndirimOrani & "</size>", "<br><size=24>:)</size><br><size=16>" & Ad & "</size>")
                            Using bilgilendirmeFrm As New BilgilendirFrm
                                bilgilendirmeFrm.EkAcikalama = sizKullanici
                                bilgilendirmeFrm.metinLabel.Text = ozelGun
                                bilgilendirmeFrm.ShowDialog()
                            End Using
                        End If
                        ' An empty or whitespace tax number falls back to the identity number
                        ' column.
                        If String.IsNullOrWhiteSpace(dt.Rows(0)("VERGI_NUMARASI").ToString) Then

                            _vergiNumarasi = dt.Rows(0)("KIMLIK_NO").ToString.Trim
                        Else
                            _vergiNumarasi = dt.Rows(0)("VERGI_NUMARASI").ToString.Trim

                        End If
                        _vergiDairesi = dt.Rows(0)("VERGI_DAIRESI").ToString.Trim
                        _email = dt.Rows(0)("EMAIL").ToString.Trim
                        _geciciIskonto = 0

                        PuanKazanmaz = Sabitler.CBool_(dt.Rows(0)("PUAN_KAZANMAZ"))
                        SmsAlmaz = Sabitler.CBool_(dt.Rows(0)("SMS_ALMAZ"))
                        VeresiyeVerilmez = Sabitler.CBool_(dt.Rows(0)("VERESIYE_VERILMEZ"))


                        ' The address, address id and SMS phone are overwritten only when a
                        ' default-address row comes back.
                        Using adresResult = Sabitler.DblLocal.GetDataTable("EXEC POS_CARI_VARSAYILAN_ADRES @CARI=" & Me.Id)
                            dt = adresResult.Value
                            If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
                                _adresString = dt.Rows(0)("ADRES").ToString
                                _cariAdresId = Sabitler.Clng_(dt.Rows(0)("ID"))
                                TelefonSms = dt.Rows(0)("TELEFON_SMS").ToString
                            End If
                        End Using

                        dt = Sabitler.CariRiskBakiyesi(Me.Id)
                        If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
                            _bakiye = Sabitler.CDec_(dt.Rows(0)("BAKIYE"))
                            _risk = Sabitler.CDec_(dt.Rows(0)("RISK"))
                        End If
                        ' A prepaid card forces the risk behaviour to 2 and switches off both
                        ' sales limits, whatever the database row said.
                        If OnOdemeliKart Then
                            _riskDavranisi = 2
                            _gunlukSatisLimitKotrollu = False
                            _aylikSatisLimitKontrollu = False
                        End If
                        ' Both loads read Me.Id, which is already set, and each clears its target
                        ' before filling it.
                        AnlasmaliUrunleriAl()
                        Me.SatisDisiGrupVeUrunler()
                    Else
                        Id = Sabitler.VarsayilanCari
                    End If
                Else
                    Id = Sabitler.VarsayilanCari
                End If
            End Using
        Catch ex As Exception
            Id = Sabitler.VarsayilanCari
        End Try
    End Sub
    Private Sub SatisDisiGrupVeUrunler()
        _satisDisiGruplar.Clear()
        ' Each table is cleared, then filled by SetHastable from the stored procedure for this
        ' account.
        Sabitler.DblLocal.SetHastable("EXEC POS_CARI_SATIS_DISI_GRUPLAR @CARI=" & Me.Id, _satisDisiGruplar)
        _satisDisiUrunler.Clear()
        Sabitler.DblLocal.SetHastable("EXEC POS_CARI_SATIS_DISI_URUNLER @CARI=" & Me.Id, _satisDisiUrunler)
    End Sub

    ''' <summary>
    ''' Returns 0 without a query when the account has no monthly limit. Otherwise it returns the
    ''' procedure's value for this account and the given posGecici.
    ''' </summary>
    Public Function KalanAylikSatisBakiyesi(posGecici As Long) As Decimal
        If AylikSatisLimitKontrolu Then
            Return Sabitler.DblLocal.GetDecimal("EXEC POS_CARI_BU_AYLIK_SATIS @ID=" & Me.Id & ",@POS_GECICI=" & posGecici)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Same rule as the monthly method, using the daily limit flag and procedure.
    ''' </summary>
    Public Function KalanGunlukSatisBakiyesi(posGecici As Long) As Decimal
        If GunlukSatisLimitKontrollu Then
            Return Sabitler.DblLocal.GetDecimal("EXEC POS_CARI_BU_GUNLUK_SATIS @ID=" & Me.Id & ",@POS_GECICI=" & posGecici)
        Else
            Return 0
        End If
    End Function


    ReadOnly Property AylikSatisLimitKontrolu As Boolean
        Get
            Return _aylikSatisLimitKontrollu
        End Get
    End Property

    ReadOnly Property GunlukSatisLimitKontrollu As Boolean
        Get
            Return _gunlukSatisLimitKotrollu
        End Get
    End Property


    ReadOnly Property StokFiyatAd As String
        Get
            ' Trimmed on every read, as Ad is. The stored fields keep any padding.
            Return _stokFiyatAd.Trim
        End Get
    End Property

    Public Property Ad As String
        Get
            Return _ad.Trim()
        End Get
        Set(ByVal value As String)
            _ad = value
        End Set
    End Property

    ReadOnly Property DovizAdId As Long
        Get
            Return _dovizAdId
        End Get
    End Property

    ReadOnly Property Vade As Long
        Get
            Return _vade
        End Get
    End Property

    ReadOnly Property VadeSecenekleri As Long
        Get
            Return _vadeSecenekleri
        End Get
    End Property

    Public Property CariAdresId As Long
        Get
            Return _cariAdresId
        End Get
        Set(ByVal value As Long)
            ' Non-positive values are ignored. The address changes only when POS_CARI_ADRES
            ' returns a record for this account and address, otherwise the previous address stays.
            ' The client id is set directly, so ClientAdresId needs no extra query.
            If value > 0 Then
                Dim cariAdresResult = DataDapper.GetResultLocal(Of CariAdres)("EXEC POS_CARI_ADRES @CARI=" & Id & ",@ADRES=" & value)
                If Not IsNothing(cariAdresResult) AndAlso Not cariAdresResult.IsError AndAlso Not IsNothing(cariAdresResult.Value) Then
                    _cariAdresId = value
                    _adresString = cariAdresResult.Value.ADRES
                    _clientAdresId = cariAdresResult.Value.CLIENT_ID
                End If
            End If
        End Set
    End Property

    ReadOnly Property Bakiye As Decimal
        Get
            Return _bakiye
        End Get
    End Property

    ReadOnly Property Risk As Decimal
        Get
            Return _risk
        End Get
    End Property

    Public Property Kartno As String


    ReadOnly Property Dogumgunu As Date
        Get
            Return _dogumgunu
        End Get
    End Property

    ReadOnly Property Evlilikgunu As Date
        Get
            Return _evlilikgunu
        End Get
    End Property

    ReadOnly Property Tanismagunu As Date
        Get
            Return _tanismagunu
        End Get
    End Property

    ReadOnly Property Iskonto As String
        Get
            ' Always appends "+" and the temporary discount. An empty _iskonto with no temporary
            ' discount therefore reads "+0".
            Return _iskonto & "+" & GeciciIskonto.ToString
        End Get
    End Property

    ''' <summary>
    ''' Replaces the whole discount text, including any appended special-day rate, with this single
    ''' value.
    ''' </summary>
    Public Sub SetIskonto(value As Decimal)
        _iskonto = value.ToString
    End Sub

    ReadOnly Property VergiNumarasi As String
        Get
            Return _vergiNumarasi
        End Get
    End Property

    ReadOnly Property RiskDavranisi As Long
        Get
            Return _riskDavranisi
        End Get
    End Property

    ReadOnly Property StokFiyatId As Long
        Get
            Return _stokFiyatId
        End Get
    End Property

    ''' <summary>
    ''' Zero counts as not loaded, so a zero balance is re-queried on every call. Loading and
    ''' resetting both set it to 0, so a new customer's balance is fetched fresh.
    ''' </summary>
    Public Function OnOdemeBakiyesi() As Decimal
        If _onODemebakiyesi = 0 Then
            _onODemebakiyesi = Sabitler.DblLocal.GetDecimal("EXEC POS_ON_ODEMELI_KART_BAKIYESI @CARI=" & Me.Id.ToString)
        End If
        Return _onODemebakiyesi
    End Function

    ReadOnly Property NotVasayilanCari As Boolean
        Get
            ' True only when Id is neither 0 nor the default account id.
            Return Not Id = 0 AndAlso Not Id = Sabitler.VarsayilanCari
        End Get
    End Property
#End Region

End Class

''' <summary>
''' One row from CARI_ANLASMALI_URUNLER. Iskonto is kept as text, like the customer's own discount.
''' </summary>
Public Class AnlasmaliUrun
    Public Barkod As String
    Public Fiyat As Decimal = 0
    Public Iskonto As String
    Public CariAdres As Long
End Class

''' <summary>
''' Result shape read by the CariAdresId setter from POS_CARI_ADRES. The field names match the
''' columns ADRES and CLIENT_ID.
''' </summary>
Public Class CariAdres
    Public ADRES As String
    Public CLIENT_ID As String
End Class
