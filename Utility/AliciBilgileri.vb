''' <summary>
''' Builds the buyer details for a document by running E_FATURA_CARI with the document's Id and
''' copying the first returned row into the public fields. Values carried on the Belge then override
''' the stored ones: name, address, tax office, tax number, e-mail and country. The name is
''' validated right after the name override, and the tax number is checked once all overrides are
''' done; either failure throws UtilityException. Ulke falls back to a fixed country when empty, and
''' EFaturaTipId turns the stored numeric type into an Enumlar.BelgeGonderimSekli value.
''' </summary>
Public Class AliciBilgileri
    Public Adi As String = String.Empty
    Public Adress As String = String.Empty
    Public Ilce As String = String.Empty
    Public Il As String = String.Empty
    Public PostaKodu As String = String.Empty
    Public WebAddress As String = String.Empty
    Public TicariSicilNo As String = String.Empty
    Public MersisNo As String = String.Empty
    Public VergiNo As String = String.Empty
    Public VergiDairesi As String = String.Empty
    Public Telefon As String = String.Empty
    Public TelefonCep As String = String.Empty
    Public Fax As String = String.Empty
    Public Email As String = String.Empty
    ''' <summary>
    ''' Set from the ULKE column, then replaced by fis.Ulke when that is not empty. It is only
    ''' exposed through Ulke.
    ''' </summary>
    Private ReadOnly _ulke As String

    Public ReadOnly Property Ulke As String
        Get
            ' This is empty only when both the stored country and the document's country are
            ' empty.
            If (_ulke.IsEmpty) Then
                Return "Türkiye"
            Else
                Return _ulke
            End If
        End Get
    End Property

    Public PasaportNo As String = String.Empty
    Public PasaportTarihi As Date
    Private ReadOnly _eFaturaTipId As Integer
    Public EFaturaVar As Boolean
    Public EIrsaliyeVar As Boolean
    Public Tapdk As String
    Public SgkMukellefKodu As String
    Public SgkMukellefAdi As String
    Public OdemeyiYapacakVkn As String
    Public OdemeyYapacaKurum As String
    Public OdemeyiYapacakKurumIlce As String
    Public OdemeyYapacaKurumIl As String

    Sub New(fis As Belge)
        Dim sorgu As String = "EXEC E_FATURA_CARI @ID=" & fis.Id
        ' Only the first row is read. An empty result makes Rows(0) throw before any field is
        ' filled.
        With DataLayer.GetInstance.GetDataTable(sorgu).Value.Rows(0)
            Adi = .Item("AD").ToString.Trim
            WebAddress = .Item("WEB").ToString
            TicariSicilNo = .Item("TICARI_SICILNO").ToString
            MersisNo = .Item("MERSIS_NO").ToString

            ' A document customer name longer than five characters replaces the stored name. The
            ' stored web, trade registry and MERSIS values are cleared so they are not paired with
            ' a different name. A five-character name, for example, leaves the stored values in
            ' place.
            If fis.MusteriAd.NotEmpty AndAlso fis.MusteriAd.Length > 5 Then
                Adi = fis.MusteriAd
                WebAddress = String.Empty
                TicariSicilNo = String.Empty
                MersisNo = String.Empty
            End If

            ' Runs after the override, so it checks whichever name will actually be used.
            If AdBilgisiYeterlimi.GetInstance.Dogrumu(Adi) = False Then
                Throw New UtilityException(Adi & "  Müsterisi İSİM bilgisi yetersiz", "Xml.AliciBilgileri")
            End If
            Adress = .Item("ADRES").ToString
            Ilce = .Item("ILCE").ToString
            Il = .Item("IL").ToString
            PostaKodu = .Item("POSTA_KODU").ToString
            EFaturaVar = CBool(.Item("EFATURA"))
            EIrsaliyeVar = CBool(.Item("EIRSALIYE"))
            PasaportNo = fis.PasaportNo
            PasaportTarihi = fis.PasaportTarihi

            ' Spaces are removed. When the tax number column is empty, the identity number column
            ' is used instead.
            VergiNo = .Item("VERGI_NUMARASI").ToString.Replace(" ", "").Trim
            If VergiNo.IsEmpty Then
                VergiNo = .Item("KIMLIK_NO").ToString.Replace(" ", "").Trim
            End If
            VergiDairesi = .Item("VERGI_DAIRESI").ToString

            Telefon = .Item("TELEFON").ToString
            TelefonCep = .Item("TELEFON_CEP").ToString
            Fax = .Item("FAX").ToString
            Email = .Item("EMAIL").ToString
            _ulke = .Item("ULKE").ToString
            Tapdk = .Item("TAPDK").ToString

            OdemeyiYapacakVkn = .Item("ODEMEYI_YAPACAK_VKN").ToString
            OdemeyYapacaKurum = .Item("ODEMEYI_YAPACAK_KURUM").ToString
            OdemeyiYapacakKurumIlce = .Item("ODEMEYI_YAPACAK_KURUM_ILCE").ToString
            OdemeyYapacaKurumIl = .Item("ODEMEYI_YAPACAK_KURUM_IL").ToString

            SgkMukellefKodu = .Item("MUKELLEF_KODU").ToString
            SgkMukellefAdi = .Item("MUKELLEF_ADI").ToString

            If fis.Ulke.NotEmpty Then
                _ulke = fis.Ulke
            End If

            _eFaturaTipId = Conv.CInt_(.Item("E_FATURA_TIP_ID"), 0)
        End With


        ' A document address replaces the stored address and clears district, city and postal
        ' code, so stored parts do not mix with it.
        If fis.Adres.NotEmpty Then
            Adress = fis.Adres
            Ilce = String.Empty
            Il = String.Empty
            PostaKodu = String.Empty
        End If

        If fis.VergiDairesi.NotEmpty Then
            VergiDairesi = fis.VergiDairesi
        End If

        ' The document's number wins only if, after trimming, it equals GENEL_VERGI_NO or passes
        ' the Vkn or Tcn check. Otherwise the stored or identity number stays.
        If VergiNoDogrumu(fis.VergiNumarasi) Then
            VergiNo = fis.VergiNumarasi
        End If
        If VergiNo.IsEmpty Then
            VergiNo = String.Empty
        End If
        If fis.Email.NotEmpty Then
            Email = fis.Email
        End If

        ' Throws only when the stored tax number, the stored identity number and a valid document
        ' number are all absent.
        If VergiNo.IsEmpty Then
            Throw New UtilityException(Adi & "  Vergino/Tckn boş olamaz", "Xml.AliciBilgileri")
        End If
    End Sub

    ''' <summary>
    ''' Stored 0 gives TANIMSIZ. Stored 4, or any value without a case, gives HATA.
    ''' </summary>
    Public ReadOnly Property EFaturaTipId As Enumlar.BelgeGonderimSekli
        Get
            Select Case _eFaturaTipId
                Case 0
                    Return Enumlar.BelgeGonderimSekli.TANIMSIZ
                Case 1
                    Return Enumlar.BelgeGonderimSekli.TICARIFATURA
                Case 2
                    Return Enumlar.BelgeGonderimSekli.TEMELFATURA
                Case 3
                    Return Enumlar.BelgeGonderimSekli.IHRACAT
                Case 5
                    Return Enumlar.BelgeGonderimSekli.YOLCU_BERABER
                Case 6
                    Return Enumlar.BelgeGonderimSekli.SGK
                Case 7
                    Return Enumlar.BelgeGonderimSekli.KAMU
                Case Else
                    Return Enumlar.BelgeGonderimSekli.HATA
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Trims before comparing, so surrounding spaces on the document's number do not cause a
    ''' rejection.
    ''' </summary>
    Private Function VergiNoDogrumu(value As String) As Boolean
        value = value.Trim
        If value = GENEL_VERGI_NO Then
            Return True
        End If
        If value.Vkn = True OrElse value.Tcn = True Then
            Return True
        Else
            Return False
        End If
    End Function
End Class
