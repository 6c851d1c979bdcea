' Resolves an order's customer to a local customer record with an address, and creates one when no
' match exists. The constructor does all the work: it normalises the phone once, and FindCari
' looks the customer up by card number or phone and then refreshes the address. If that fails,
' SaveCari inserts the customer together with its address, card and sync rows, then runs FindCari
' again. The result is left in Carii as a customer id plus an address id, and Carii stays Nothing
' when neither lookup returns a row.
Imports Extensions
Imports Utility

Public Class GetOrSaveCari
    Public Carii As Cari
    Private ReadOnly _customer As CustemerInfo
    Private ReadOnly _phone As String
    ''' <summary>
    ''' FindCari also returns False when a row is found but the address id stays zero, and that case
    ''' goes on to SaveCari as well.
    ''' </summary>
    Sub New(siparis As EntSiparis)
        _customer = siparis.Custemer
        _phone = PhoneFormat(_customer.CustomerPhone)
        If FindCari() = False Then
            SaveCari()
        End If
    End Sub

    ''' <summary>
    ''' Takes the last 10 characters of the TrimRakam result, left-pads them with '1' to 10
    ''' characters and formats the number, so a trimmed "123" becomes 1111111123, shown as
    ''' (111)111-1123; empty input gives an empty string.
    ''' </summary>
    Private Function PhoneFormat(phone As String) As String
        If phone.ExNotEmpty = True Then
            Return Clng_(Right(Util.TrimRakam(phone), 10).PadLeft(10, "1"c), 0).ToString("(###)###-####")
        Else
            Return String.Empty
        End If
    End Function

    Private Function FindCari() As Boolean
        Dim sqlString As String

        ' A card number takes precedence over the phone, and any quotes in it are doubled for the
        ' SQL literal.
        If _customer.CardNumber.ExNotEmpty = True Then
            sqlString = "EXEC POS_GETIR_ARA @KART_NO=" & "'" & _customer.CardNumber.Replace("'", "''") & "'"
        Else
            sqlString = "EXEC GET_TELEFONDAN_CARI @TELEFON=" & "'" & _phone & "'"
        End If
        Dim dt = DblLocal.GetDataTable(sqlString)
        ' Only the first returned row is used, with its ID and ADRES columns read with 0 as the
        ' fallback.
        If dt.NullOrEmpty = False Then
            Dim cariId = Conv.Clng_(dt.Value.Rows(0)("ID"), 0)
            Dim cariAdresId = Conv.Clng_(dt.Value.Rows(0)("ADRES"), 0)
            Me.Carii = New Cari With {
                .Id = cariId,
                .CariAdresId = cariAdresId
            }
            ' Runs before IsCari so that the address id returned by the save can replace the one
            ' read above.
            AdresGuncelle()
            If IsCari() = True Then Return True
        End If
        Return False
    End Function

    Private Sub AdresGuncelle()
        ' With a zero result the row is saved with ID 0 and gets the extra fields a new address
        ' row needs.
        Dim adresId As Long = DblLocal.GetLong("EXEC YEMEK_SEPETI_ADRES @CARI=" & Carii.Id)

        Dim servereCarilist As New ArrayList()
        Dim data21 As New Hashtable From {
            {"ID", adresId},
            {"AD", _customer.AdressName},
            {"ADRES", _customer.Adres},
            {"TELEFON", If(_phone.StartsWith("(5") = True, "", _phone)},
            {"TELEFON_CEP", If(_phone.StartsWith("(5") = True, _phone, "")},
            {"TABLO", "CARI_ADRES"},
            {"IS", "S"}
        }
        ' Only a new row gets the district, the customer link, the default flag and GUN, while an
        ' existing row receives name, address and phones only.
        If adresId = 0 Then

            data21.Add("ILILCE", IlIlce)
            data21.Add("CARI", Carii.Id)
            data21.Add("VARSAYILAN", 0)
            data21.Add("GUN", 1)
        End If
        servereCarilist.Add(data21)
        Using dbl As New LocalDataLayer()
            dbl.Save(servereCarilist, "YENI_ADRES", Nothing)
            If dbl.KayitDurumu.Hatavarmi = False Then
                ' If the save fails, CariAdresId keeps the value read in FindCari.
                Carii.CariAdresId = dbl.KayitDurumu.Id
            End If
        End Using
    End Sub

    Private Function IsCari() As Boolean
        Return If(Carii.Id > 0 AndAlso Carii.CariAdresId > 0, True, False)
    End Function
    Private Sub SaveCari()
        ' The group falls back from the integration default to the location default, then to the
        ' general default, and each fallback is taken only when the previous value is zero.
        Dim _cariGrup As Long = VarsayilanEntagrasyonCariGrubu
        If _cariGrup.ExIsZero = True Then
            _cariGrup = VarsayilanCariGrupLokasyon
        End If
        If _cariGrup.ExIsZero = True Then
            _cariGrup = VarsayilanCariGrup
        End If

        Using dbl As New LocalDataLayer
            ' With no database connection nothing is saved, and Carii stays as FindCari left it.
            If dbl.HasConnetDatabase() = True Then

                Dim cariler As New ArrayList()
                Dim cariData As New Hashtable From {
                    {"ID", 0},
                    {"KOD", GetCariKodu()},
                    {"CARI_TUR", 1},
                    {"CARI_GRUP", _cariGrup},
                    {"AD", _customer.CustomerName},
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
                    {"CLIENT_ID", GetGuid()},
                    {"DOVIZ_KUR_SECIMI", DovizKurSecimiId},
                    {"E_FATURA_TIPI", VarsayilanEFaturaTipi}
                }
                ' Adds the chosen group's term, risk and permission columns before the TABLO and
                ' IS markers are appended.
                GrupVarsayilanlariniVer(cariData, _cariGrup)

                cariData.Add("TABLO", "CARI")
                cariData.Add("IS", "S")
                cariler.Add(cariData)
                ' Child rows carry the literal FOREGEN_KEY in CARI because the customer row at the
                ' head of the list still has ID 0; two empty addresses named İş and Ev are created
                ' next to the customer's own address.
                Dim data2 As New Hashtable From {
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
                cariler.Add(data2)
                Dim data3 As New Hashtable From {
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
                cariler.Add(data3)
                Dim data11 As New Hashtable From {
                    {"ID", 0},
                    {"CARI", "FOREGEN_KEY"},
                    {"AD", _customer.AdressName},
                    {"VARSAYILAN", 0},
                    {"GUN", 1},
                    {"CLIENT_ID", GetGuid()},
                    {"TABLO", "CARI_ADRES"},
                    {"IS", "S"}
                }
                ' Districts listed in IlilceUstidkontrol are replaced by their mapped id, but only
                ' for the customer's own address; the İş and Ev rows keep IlIlce.
                Dim ililceId As Long = IlIlce
                If IlilceUstidkontrol.Contains(ililceId) Then
                    ililceId = Clng_(IlilceUstidkontrol(ililceId), 0)
                End If
                Dim telefonCep As String = PhoneFormat(_customer.CustomerPhone)
                Dim telefonEv As String = PhoneFormat(_customer.CustomerPhone2)
                ' When the second phone starts with 5 or 05, it becomes the mobile number and the
                ' first phone the home number; otherwise the first is the mobile and the second
                ' the home number.
                If IsNothing(_customer.CustomerPhone2) = False Then
                    If _customer.CustomerPhone2.StartsWith("5") = True OrElse _customer.CustomerPhone2.StartsWith("05") = True Then
                        telefonCep = PhoneFormat(_customer.CustomerPhone2)
                        telefonEv = PhoneFormat(_customer.CustomerPhone)
                    End If
                End If
                data11.Add("ADRES", _customer.Adres)
                data11.Add("ILILCE", ililceId)
                data11.Add("TELEFON", telefonEv)
                data11.Add("TELEFON_CEP", telefonCep)
                cariler.Add(data11)
                ' A card row is added only when a card number exists, and both of its date fields
                ' are filled with the current time.
                If _customer.CardNumber.ExNotEmpty = True Then
                    Dim data5 As New Hashtable From {
                        {"ID", 0},
                        {"CARI", "FOREGEN_KEY"},
                        {"KARTNO", _customer.CardNumber},
                        {"DOGUMGUNU", DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss.fff")},
                        {"EVLILIKGUNU", DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss.fff")},
                        {"TABLO", "CARI_PERAKENDE"},
                        {"IS", "S"},
                        {"CLIENT_ID", GetGuid()}
                    }
                    cariler.Add(data5)
                End If


                ' The row for the server-sync table is added only when HasEszamanlama is set.
                If HasEszamanlama = True Then
                    Dim data4 As New Hashtable From {
                        {"ID", 0},
                        {"CARI", "FOREGEN_KEY"},
                        {"TABLO", "SERVERE_GONCERILECEK_CARI"},
                        {"IS", "S"}
                    }
                    cariler.Add(data4)
                End If

                dbl.SaveCari(cariler)
                If dbl.KayitDurumu.Hatavarmi = False Then
                    ' Re-runs the lookup to load the new ids into Carii, which also passes the
                    ' address through AdresGuncelle again.
                    FindCari()
                End If
            End If
        End Using
    End Sub

    Private Sub GrupVarsayilanlariniVer(ByRef grupVarsayilamlari As Hashtable, id As Long)
        ' A Nothing table adds no defaults and an empty one adds fixed VADE, VADE_SECENEKLERI and
        ' RISK values; otherwise ten columns are copied from the first row, with SATIS_YAPILIR
        ' forced to 1.
        Using dtVarsayilanlar = DblLocal.GetDataTable("EXEC POS_CARI_GRUP_VARSAYILANLARINI_VER @GRUP =" & id.ToString)
            If dtVarsayilanlar.NotNothing = True Then
                If dtVarsayilanlar.Value.Rows.Count = 0 Then
                    grupVarsayilamlari.Add("VADE", "0"c)
                    grupVarsayilamlari.Add("VADE_SECENEKLERI", 17)
                    grupVarsayilamlari.Add("RISK", 50000)
                    Return
                End If

                grupVarsayilamlari.Add("VADE", dtVarsayilanlar.Value.Rows(0)("VADE"))
                grupVarsayilamlari.Add("VADE_FARKI", dtVarsayilanlar.Value.Rows(0)("VADE_FARKI"))
                grupVarsayilamlari.Add("VADE_SECENEKLERI", dtVarsayilanlar.Value.Rows(0)("VADE_SECENEKLERI"))
                grupVarsayilamlari.Add("RISK", dtVarsayilanlar.Value.Rows(0)("RISK"))
                grupVarsayilamlari.Add("ISKONTO", dtVarsayilanlar.Value.Rows(0)("ISKONTO"))
                grupVarsayilamlari.Add("SATIS_YAPILIR", 1)
                grupVarsayilamlari.Add("ALIS_YAPILIR", dtVarsayilanlar.Value.Rows(0)("ALIS_YAPILIR"))
                grupVarsayilamlari.Add("ODEME_YAPILIR", dtVarsayilanlar.Value.Rows(0)("ODEME_YAPILIR"))
                grupVarsayilamlari.Add("IADE_ALINIR", dtVarsayilanlar.Value.Rows(0)("IADE_ALINIR"))
                grupVarsayilamlari.Add("IADE_VERILIR", dtVarsayilanlar.Value.Rows(0)("IADE_VERILIR"))
                grupVarsayilamlari.Add("SIPARIS_ZORUNLU", dtVarsayilanlar.Value.Rows(0)("SIPARIS_ZORUNLU"))
            End If
        End Using

    End Sub
End Class
