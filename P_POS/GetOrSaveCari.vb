Imports Extensions
Imports Utility

''' <summary>
''' Finds the order's customer account (cari) or creates one, and leaves the result in Carii. All
''' the work runs in the constructor, so each order needs a new instance.
''' </summary>
Public Class GetOrSaveCari
    ''' <summary>
    ''' Set by FindCari. It stays Nothing when no lookup row is found and the save fails. It can
    ''' hold a zero CariAdresId when EntCariId skips the lookup or the address save fails.
    ''' </summary>
    Public Carii As Cari
    Private ReadOnly _customer As CustemerInfo
    Private ReadOnly _phone As String
    ''' <summary>
    ''' Shared by every instance for the life of the process. It maps a cari group id to the
    ''' price-list id found by CariGrupSecildi, so each group is queried at most once after a
    ''' successful read.
    ''' </summary>
    Private Shared stokGroupFiyatId As New Dictionary(Of Long, Long)
    Public Sub New(siparis As EntSiparis)
        _customer = siparis.Custemer
        ' Formatted once here. The phone lookup and the address rows all use this form, so stored
        ' numbers and search keys match.
        _phone = PhoneFormat(_customer.CustomerPhone)
        ' If the lookup fails, SaveCari inserts a new account and then calls FindCari again itself
        ' to fill Carii.
        If FindCari() = False Then
            SaveCari()
        End If
    End Sub

    ''' <summary>
    ''' Keeps the last ten characters of Util.TrimRakam's result and left-pads shorter ones with "1"
    ''' to ten characters. So a result "1234567" becomes "1111234567" and then "(111)123-4567". An
    ''' empty input returns an empty string.
    ''' </summary>
    Private Function PhoneFormat(phone As String) As String
        If phone.ExNotEmpty Then
            Return Clng_(Right(Util.TrimRakam(phone), 10).PadLeft(10, "1"c), 0).ToString("(###)###-####")
        End If
        Return String.Empty
    End Function

    Private Function FindCari() As Boolean
        ' A positive EntCariId skips every lookup and address save and reports success with
        ' CariAdresId 0, so IsCari would be False for this Carii.
        If EntCariId > 0 Then
            Carii = New Cari With {.Id = EntCariId, .CariAdresId = 0}
            Return True
        Else
            Dim sql As String
            ' A card number, when present, takes precedence over the phone. The phone used is the
            ' formatted string from PhoneFormat.
            If _customer.CardNumber.ExNotEmpty Then
                sql = "EXEC POS_GETIR_ARA @KART_NO='" & _customer.CardNumber.Replace("'", "''") & "'"
            Else
                sql = "EXEC GET_TELEFONDAN_CARI @TELEFON='" & _phone & "'"
            End If

            Dim dt = DblLocal.GetDataTable(sql)


            If dt.NullOrEmpty = False Then
                ' Only the first returned row is used. Missing or non-numeric values become 0,
                ' which then makes IsCari fail.
                Dim cariId = Conv.Clng_(dt.Value.Rows(0)("ID"), 0)
                Dim adresId = Conv.Clng_(dt.Value.Rows(0)("ADRES"), 0)
                Carii = New Cari With {.Id = cariId, .CariAdresId = adresId}
                ' Saves the order's address before the check, and its id replaces the ADRES value
                ' just read, so the result depends on that save succeeding.
                AdresGuncelle()
                If IsCari() Then
                    Return True
                End If
            End If
            Return False
        End If
    End Function

    Private Sub AdresGuncelle()
        ' The procedure's result is used as the address row id: a non-zero value updates that row
        ' and zero adds a new one.
        Dim carId = DblLocal.GetLong("EXEC YEMEK_SEPETI_ADRES @CARI=" & Carii.Id)
        Dim adresList As New ArrayList
        Dim tAdres As Hashtable = New Hashtable From {
                           {"ID", carId},
                           {"AD", _customer.AdressName},
                           {"ADRES", _customer.Adres},
                           {"TELEFON", If(_phone.StartsWith("(5") = False, _phone, "")},
                           {"TELEFON_CEP", If(_phone.StartsWith("(5"), _phone, "")},
                           {"ENLEM", _customer.Latitude},
                           {"BOYLAM", _customer.Longitude},
                           {"TABLO", "CARI_ADRES"},
                           {"IS", "S"}}
        ' A new row also needs its owning cari, district and flags. An update keeps these as
        ' already stored.
        If carId = 0 Then
            tAdres.Add("ILILCE", IlIlce)
            tAdres.Add("CARI", Carii.Id)
            tAdres.Add("VARSAYILAN", 0)
            tAdres.Add("GUN", 1)
        End If
        adresList.Add(tAdres)
        Using db = New LocalDataLayer
            db.Save(adresList, "YENI_ADRES", Nothing)
            ' On a save error CariAdresId keeps its previous value.
            If db.KayitDurumu.Hatavarmi = False Then
                Carii.CariAdresId = db.KayitDurumu.Id
            End If
        End Using
    End Sub

    Private Function IsCari() As Boolean
        Return Carii.Id > 0 AndAlso Carii.CariAdresId > 0
    End Function

    Private Function CariGrupSecildi(grupId As Long) As Long
        ' A cached entry is reused by later instances too, so a change to the group's price list
        ' is not seen until the process restarts.
        If stokGroupFiyatId.ContainsKey(grupId) Then
            Return stokGroupFiyatId(grupId)
        End If

        Using dt As ResultDataTable = DblLocal.GetDataTable("EXEC POS_CARI_GRUP_SECILDI @GRUP=" & grupId.ToString)
            If dt.NotNothing Then
                Dim fiyatId = Clng_(dt.Value.Rows(0)("STOK_FIYAT_AD"), 0)
                ' A group without its own price list falls back to KullaniciFiyatId, and this
                ' fallback is what gets cached.
                If fiyatId = 0 Then
                    fiyatId = KullaniciFiyatId
                End If
                stokGroupFiyatId.Add(grupId, fiyatId)
                Return fiyatId
            End If
        End Using
        ' A Nothing result is not cached, so the next call queries again.
        Return 0
    End Function

    Private Sub SaveCari()
        Try
            ' The group is the first non-zero value among the integration, location and general
            ' defaults. If all three are zero, group 0 is used.
            Dim carigrupId = VarsayilanEntagrasyonCariGrubu
            If carigrupId.ExIsZero Then
                carigrupId = VarsayilanCariGrupLokasyon
            End If
            If carigrupId.ExIsZero Then
                carigrupId = VarsayilanCariGrup
            End If
            Dim stokFiyatAd = CariGrupSecildi(carigrupId)
            ' With no database connection nothing is written, and Carii is left as FindCari set
            ' it.
            Using db = New LocalDataLayer
                If db.HasConnetDatabase Then
                    Dim data As New ArrayList
                    Dim tCari As New Hashtable From {
                            {"ID", 0},
                            {"KOD", GetCariKodu()},
                            {"CARI_TUR", 1},
                            {"CARI_GRUP", carigrupId},
                            {"AD", _customer.CustomerName},
                            {"AKTIF", 1},
                            {"RISK_DAVRANISI", 3},
                            {"DOVIZ_AD", DovizAdId},
                            {"CARI_TAKIP_SEKLI", 1},
                            {"POS_EKRANIDA_GOZUKUR", 1},
                            {"STOK_FIYAT_AD", stokFiyatAd},
                            {"SMS_ALMAZ", 0},
                            {"EMAIL_ALMAZ", 0},
                            {"ON_ODEMELI_KART", 0},
                            {"TOPLAM_PROMASYONLARINDAN_YARALANIR", 0},
                            {"URUN_PROMASYONUNDAN_YARALANIR", 0},
                            {"CLIENT_ID", GetGuid()},
                            {"DOVIZ_KUR_SECIMI", DovizKurSecimiId},
                            {"E_FATURA_TIPI", VarsayilanEFaturaTipi}}
                    ' The keys it adds must not already be in tCari, because Hashtable.Add throws
                    ' on a duplicate key.
                    GrupVarsayilanlariniVer(tCari, carigrupId)
                    tCari.Add("TABLO", "CARI")
                    tCari.Add("IS", "S")
                    data.Add(tCari)

                    ' The address rows carry "FOREGEN_KEY" in CARI instead of an id, because the
                    ' CARI row is still unsaved with ID 0. The CARI row goes into the batch first.
                    ' Two empty addresses named "İş" and "Ev" are created alongside the order's
                    ' own address.
                    Dim tCariAdres As New Hashtable From {
                        {"ID", 0},
                        {"CARI", "FOREGEN_KEY"},
                        {"AD", "İş"},
                        {"ADRES", ""},
                        {"ILILCE", IlIlce},
                        {"TELEFON", ""},
                        {"TELEFON_CEP", ""},
                        {"VARSAYILAN", 0},
                        {"GUN", 1},
                        {"CLIENT_ID", GetGuid()},
                        {"TABLO", "CARI_ADRES"},
                        {"IS", "S"}
                        }
                    data.Add(tCariAdres)

                    Dim tEvAdres As New Hashtable From {
                        {"ID", 0},
                        {"CARI", "FOREGEN_KEY"},
                        {"AD", "Ev"},
                        {"ADRES", ""},
                        {"ILILCE", IlIlce},
                        {"TELEFON", ""},
                        {"TELEFON_CEP", ""},
                        {"VARSAYILAN", 0},
                        {"GUN", 1},
                        {"CLIENT_ID", GetGuid()},
                        {"TABLO", "CARI_ADRES"},
                        {"IS", "S"}}
                    data.Add(tEvAdres)

                    Dim tAdres As New Hashtable From {
                        {"ID", 0},
                        {"CARI", "FOREGEN_KEY"},
                        {"AD", _customer.AdressName},
                        {"VARSAYILAN", 0},
                        {"GUN", 1},
                        {"ENLEM", _customer.Latitude},
                        {"BOYLAM", _customer.Longitude},
                        {"CLIENT_ID", GetGuid()},
                        {"TABLO", "CARI_ADRES"},
                        {"IS", "S"}}
                    ' Only the order's address gets the mapped district. The "İş" and "Ev" rows
                    ' and AdresGuncelle use Sabitler.IlIlce unchanged.
                    Dim ilceId As Long = Sabitler.IlIlce
                    If Sabitler.IlilceUstidkontrol.Contains(ilceId) Then
                        ilceId = Sabitler.Clng_(Sabitler.IlilceUstidkontrol(ilceId), 0)
                    End If

                    Dim phone = PhoneFormat(_customer.CustomerPhone)
                    Dim phoneEv = PhoneFormat(_customer.CustomerPhone2)
                    ' When CustomerPhone2 starts with "5" or "05", the two numbers swap roles:
                    ' CustomerPhone2 becomes TELEFON_CEP and CustomerPhone becomes TELEFON.
                    If IsNothing(_customer.CustomerPhone2) = False AndAlso (_customer.CustomerPhone2.StartsWith("5") OrElse _customer.CustomerPhone2.StartsWith("05")) Then
                        phone = PhoneFormat(_customer.CustomerPhone2)
                        phoneEv = PhoneFormat(_customer.CustomerPhone)
                    End If
                    tAdres.Add("ADRES", _customer.Adres)
                    tAdres.Add("ILILCE", ilceId)
                    tAdres.Add("TELEFON", phoneEv)
                    tAdres.Add("TELEFON_CEP", phone)
                    data.Add(tAdres)

                    If _customer.CardNumber.ExNotEmpty Then
                        ' DOGUMGUNU and EVLILIKGUNU are both set to the current time, written as
                        ' text.
                        Dim tPerakende As New Hashtable From {
                        {"ID", 0},
                        {"CARI", "FOREGEN_KEY"},
                        {"KARTNO", _customer.CardNumber},
                        {"DOGUMGUNU", Date.Now.ToString("yyyy-MM-dd HH:mm:ss.fff")},
                        {"EVLILIKGUNU", Date.Now.ToString("yyyy-MM-dd HH:mm:ss.fff")},
                        {"TABLO", "CARI_PERAKENDE"},
                        {"IS", "S"},
                        {"CLIENT_ID", GetGuid()}
                        }
                        data.Add(tPerakende)
                    End If

                    ' With HasEszamanlama, an extra row linked to the new cari is written to
                    ' SERVERE_GONCERILECEK_CARI.
                    If HasEszamanlama Then
                        Dim tServerCari As New Hashtable From {
                            {"ID", 0},
                            {"CARI", "FOREGEN_KEY"},
                            {"TABLO", "SERVERE_GONCERILECEK_CARI"},
                            {"IS", "S"}}
                        data.Add(tServerCari)

                    End If


                    db.SaveCari(data)
                    If db.KayitDurumu.Hatavarmi = False Then
                        ' Re-runs the lookup to fill Carii with the stored ids. This also runs
                        ' AdresGuncelle again for the new account.
                        FindCari()
                    End If
                End If
            End Using
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Adds the group's default terms directly to the passed CARI row.
    ''' </summary>
    Private Sub GrupVarsayilanlariniVer(ByRef grupVarsayilamlari As Hashtable, id As Long)
        Using dt As ResultDataTable = DblLocal.GetDataTable("EXEC POS_CARI_GRUP_VARSAYILANLARINI_VER @GRUP =" & id.ToString)
            If dt.NotNothing Then
                ' A group with no defaults row gets fixed VADE, VADE_SECENEKLERI and RISK values
                ' and no other keys. A Nothing result adds nothing at all.
                If dt.Value.Rows.Count = 0 Then
                    grupVarsayilamlari.Add("VADE", "0"C)
                    grupVarsayilamlari.Add("VADE_SECENEKLERI", 17)
                    grupVarsayilamlari.Add("RISK", 50000)
                Else
                    grupVarsayilamlari.Add("VADE", dt.Value.Rows(0)("VADE"))
                    grupVarsayilamlari.Add("VADE_FARKI", dt.Value.Rows(0)("VADE_FARKI"))
                    grupVarsayilamlari.Add("VADE_SECENEKLERI", dt.Value.Rows(0)("VADE_SECENEKLERI"))
                    grupVarsayilamlari.Add("RISK", dt.Value.Rows(0)("RISK"))
                    grupVarsayilamlari.Add("ISKONTO", dt.Value.Rows(0)("ISKONTO"))
                    ' SATIS_YAPILIR is always 1, whatever the group's own settings are.
                    grupVarsayilamlari.Add("SATIS_YAPILIR", 1)
                    grupVarsayilamlari.Add("ALIS_YAPILIR", dt.Value.Rows(0)("ALIS_YAPILIR"))
                    grupVarsayilamlari.Add("ODEME_YAPILIR", dt.Value.Rows(0)("ODEME_YAPILIR"))
                    grupVarsayilamlari.Add("IADE_ALINIR", dt.Value.Rows(0)("IADE_ALINIR"))
                    grupVarsayilamlari.Add("IADE_VERILIR", dt.Value.Rows(0)("IADE_VERILIR"))
                    grupVarsayilamlari.Add("SIPARIS_ZORUNLU", dt.Value.Rows(0)("SIPARIS_ZORUNLU"))
                End If
            End If
        End Using

    End Sub
End Class
