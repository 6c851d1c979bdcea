' Resolves the customer record for a delivery order. The constructor formats the order's phone,
' looks up an existing customer and its address by that phone, and creates a customer when the
' lookup fails. A successful lookup also updates or creates the customer's "Yemek sepeti" address
' from the order, so Carii holds the customer id and that address id. Creation writes the customer
' and its address rows in one batch save, then repeats the lookup so Carii is filled the same way.
Imports Utility
Public Class GetCari
    ''' <summary>
    ''' Set only inside FindCari. It stays Nothing when no customer is found and the creation path
    ''' has no connection or a failed save.
    ''' </summary>
    Public Carii As Cari
    Private ReadOnly _siparis As YemekSepetiInfo
    ''' <summary>
    ''' Both the lookup query and the address update use this formatted value rather than the raw
    ''' order phone.
    ''' </summary>
    Private ReadOnly _phone As String
    ''' <summary>
    ''' _phone must be set before FindCari, which embeds it in its query. SaveCari also runs when a
    ''' row was found but its ID or ADRES converted to 0.
    ''' </summary>
    Sub New(siparis As YemekSepetiInfo)
        _siparis = siparis
        _phone = PhoneFormat(_siparis.CustomerPhone)
        If Not FindCari() Then
            SaveCari()
        End If
    End Sub
    Private Function PhoneFormat(phone As String) As String
        If phone.ExNotEmpty() Then
            ' Keeps the last ten characters of the Util.TrimRakam result, left-pads short values
            ' with '1', converts to Long (0 on failure) and applies the mask. A cleaned value of
            ' 05321234567 gives 5321234567, then (532)123-4567. A value of 12345 gives 1111112345,
            ' then (111)111-2345.
            Return Clng_(Right(Util.TrimRakam(phone), 10).PadLeft(10, "1"c), 0).ToString("(###)###-####")
        End If
        ' Empty input yields an empty string, and the lookup still sends it as the phone.
        Return String.Empty
    End Function
    Private Function FindCari() As Boolean
        Const sql As String = "EXEC GET_TELEFONDAN_CARI @TELEFON='"
        Dim dt = DblLocal.GetDataTable(sql & _phone & "'")
        If Not dt.NullOrEmpty Then
            ' Only the first returned row is used. Missing or non-numeric values become 0, which
            ' makes IsCari return False.
            Dim id = Conv.Clng_(dt.Value.Rows(0)("ID"), 0)
            Dim adresId = Conv.Clng_(dt.Value.Rows(0)("ADRES"), 0)
            Carii = New Cari
            Carii.Id = id
            Carii.CariAdresId = adresId
            ' Runs before IsCari, so a successful address save replaces the ADRES value before the
            ' check.
            YemekSepetiAdresGuncelle()
            Return IsCari()
        End If
        Return False
    End Function
    Private Sub YemekSepetiAdresGuncelle()
        Dim sql As String = "EXEC YEMEK_SEPETI_ADRES @CARI=" & Carii.Id
        ' A result of 0 means no such address exists yet, so the row is inserted; otherwise that
        ' id is updated.
        Dim AdresId = DblLocal.GetLong(sql)
        ' A formatted phone starting with (5 goes to TELEFON_CEP with TELEFON empty; any other
        ' phone goes the other way.
        Dim ht As New ArrayList
        Dim h1 As New Hashtable From {
            {"ID", AdresId},
            {"AD", "Yemek sepeti"},
            {"ADRES", _siparis.GetAddress()},
            {"TELEFON", If(_phone.StartsWith("(5"), "", _phone)},
            {"TELEFON_CEP", If(_phone.StartsWith("(5"), _phone, "")},
            {"TABLO", "CARI_ADRES"},
            {"IS", "S"}
        }
        ' Owner, region and flag columns are sent only for a new row.
        If AdresId = 0 Then
            h1.Add("ILILCE", IlIlce)
            h1.Add("CARI", Carii.Id)
            h1.Add("VARSAYILAN", 0)
            h1.Add("GUN", 1)
        End If
        ht.Add(h1)

        Using dtl As New LocalDataLayer
            dtl.Save(ht, "YENI_ADRES", Nothing)
            ' After a failed save, CariAdresId keeps the value read by FindCari.
            If dtl.KayitDurumu.Hatavarmi = False Then
                Carii.CariAdresId = dtl.KayitDurumu.Id
            End If
        End Using
    End Sub
    Private Function IsCari() As Boolean
        ' Both ids must be positive; an address id of 0 counts as not found.
        Return Carii.Id > 0 AndAlso Carii.CariAdresId > 0
    End Function
    Private Sub SaveCari()
        Dim grup = VarsayilanCariGrup
        ' A positive integration group overrides the default group, and the chosen group also
        ' selects the defaults merged below.
        If VarsayilanEntagrasyonCariGrubu > 0 Then
            grup = VarsayilanEntagrasyonCariGrubu
        End If
        Using dtl As New LocalDataLayer
            ' Without a connection nothing is saved and FindCari is not rerun.
            If dtl.HasConnetDatabase Then
                Dim ht As New ArrayList
                Dim h1 As New Hashtable From {
                    {"ID", 0},
                    {"KOD", GetCariKodu()},
                    {"CARI_TUR", 1},
                    {"CARI_GRUP", grup},
                    {"AD", _siparis.CustomerName},
                    {"AKTIF", 1},
                    {"RISK_DAVRANISI", 3},
                    {"DOVIZ_AD", DovizAdId},
                    {"CARI_TAKIP_SEKLI", 1},
                    {"POS_EKRANIDA_GOZUKUR", 1},
                    {"STOK_FIYAT_AD", KullaniciFiyatId},
                    {"SMS_ALMAZ", 0},
                    {"EMAIL_ALMAZ", 0},
                    {"ON_ODEMELI_KART", 0},
                    {"TOPLAM_PROMASYONLARINDAN_YARALANIR", 0},
                    {"URUN_PROMASYONUNDAN_YARALANIR", 0},
                    {"CLIENT_ID", GetGuid()}
                }
                h1.Add("DOVIZ_KUR_SECIMI", DovizKurSecimiId)
                h1.Add("E_FATURA_TIPI", VarsayilanEFaturaTipi)
                ' None of the keys it adds may already be in h1, since Hashtable.Add throws on
                ' duplicates.
                GrupVarsayilanlariniVer(h1, grup)
                h1.Add("TABLO", "CARI")
                h1.Add("IS", "S")
                ht.Add(h1)

                ' Rows are saved in list order: the CARI row first, then its address rows with
                ' FOREGEN_KEY in CARI.
                Dim h2 As New Hashtable From {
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
                ht.Add(h2)
                Dim h3 As New Hashtable From {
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
                    {"IS", "S"}
                }

                ht.Add(h3)
                Dim h4 As New Hashtable From {
                    {"ID", 0},
                    {"CARI", "FOREGEN_KEY"},
                    {"AD", "Yemek sepeti"},
                    {"VARSAYILAN", 0},
                    {"GUN", 1},
                    {"CLIENT_ID", GetGuid()},
                    {"TABLO", "CARI_ADRES"},
                    {"IS", "S"}
                }
                ' Only the order address maps its region through IlilceUstidkontrol; the İş and Ev
                ' rows keep IlIlce. A non-numeric mapped value becomes 0.
                Dim adresIlIlce = IlIlce
                If IlilceUstidkontrol.Contains(adresIlIlce) Then
                    adresIlIlce = Clng_(IlilceUstidkontrol(adresIlIlce), 0)
                End If
                Dim mobil = PhoneFormat(_siparis.CustomerPhone)
                Dim tel = PhoneFormat(_siparis.CustomerPhone2)
                ' By default CustomerPhone is the mobile and CustomerPhone2 the landline. They
                ' swap when the raw CustomerPhone2 text starts with 5 or 05.
                If _siparis.CustomerPhone2 IsNot Nothing AndAlso (_siparis.CustomerPhone2.StartsWith("5") OrElse _siparis.CustomerPhone2.StartsWith("05")) Then
                    mobil = PhoneFormat(_siparis.CustomerPhone2)
                    tel = PhoneFormat(_siparis.CustomerPhone)
                End If
                h4.Add("ADRES", _siparis.GetAddress)
                h4.Add("ILILCE", adresIlIlce)
                h4.Add("TELEFON", tel)
                h4.Add("TELEFON_CEP", mobil)

                ht.Add(h4)

                ' The SERVERE_GONCERILECEK_CARI row is added only when HasEszamanlama is set.
                If HasEszamanlama Then
                    Dim h5 As New Hashtable From {
                        {"ID", 0},
                        {"CARI", "FOREGEN_KEY"},
                        {"TABLO", "SERVERE_GONCERILECEK_CARI"},
                        {"IS", "S"}
                    }
                    ht.Add(h5)
                End If

                dtl.Save(ht, "YENI_CARI", Nothing)
                If dtl.KayitDurumu.Hatavarmi = False Then
                    ' Fills Carii and also runs the order address update for the new customer; the
                    ' returned flag is ignored.
                    FindCari()
                End If
            End If
        End Using
    End Sub
    Private Sub GrupVarsayilanlariniVer(ByRef grupVarsayilamlari As Hashtable, ByVal id As Long)
        Const sql As String = "EXEC POS_CARI_GRUP_VARSAYILANLARINI_VER @GRUP ="
        Using dt = DblLocal.GetDataTable(sql & id.ToString)
            ' When no table comes back, no group keys are added.
            If Not dt.NotNothing() Then Return
            ' A group without a row gets only fixed VADE, VADE_SECENEKLERI and RISK values, with
            ' VADE as the character '0'.
            If dt.Value.Rows.Count = 0 Then
                grupVarsayilamlari.Add("VADE", "0"c)
                grupVarsayilamlari.Add("VADE_SECENEKLERI", 17)
                grupVarsayilamlari.Add("RISK", 50000)
                Return
            End If
            ' The first row's column values are copied unchanged, while SATIS_YAPILIR is always 1.
            grupVarsayilamlari.Add("VADE", dt.Value.Rows(0)("VADE"))
            grupVarsayilamlari.Add("VADE_FARKI", dt.Value.Rows(0)("VADE_FARKI"))
            grupVarsayilamlari.Add("VADE_SECENEKLERI", dt.Value.Rows(0)("VADE_SECENEKLERI"))
            grupVarsayilamlari.Add("RISK", dt.Value.Rows(0)("RISK"))
            grupVarsayilamlari.Add("ISKONTO", dt.Value.Rows(0)("ISKONTO"))
            grupVarsayilamlari.Add("SATIS_YAPILIR", 1)
            grupVarsayilamlari.Add("ALIS_YAPILIR", dt.Value.Rows(0)("ALIS_YAPILIR"))
            grupVarsayilamlari.Add("ODEME_YAPILIR", dt.Value.Rows(0)("ODEME_YAPILIR"))
            grupVarsayilamlari.Add("IADE_ALINIR", dt.Value.Rows(0)("IADE_ALINIR"))
            grupVarsayilamlari.Add("IADE_VERILIR", dt.Value.Rows(0)("IADE_VERILIR"))
            grupVarsayilamlari.Add("SIPARIS_ZORUNLU", dt.Value.Rows(0)("SIPARIS_ZORUNLU"))
        End Using
    End Sub
End Class
