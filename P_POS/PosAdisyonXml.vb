Imports EFaturaUtil
Imports Extensions
Imports Utility

''' <summary>
''' Builds one e-archive receipt as UBL CreditNote XML, line by line, from the bill rows on a form.
''' Every call to Olustur makes a fresh instance, so the XML buffer starts empty on each run.
''' </summary>
Public Class PosAdisyonXml
    ''' <summary>
    ''' Holds the XML lines in output order. Build and the Add… helpers append to it in UBL element
    ''' sequence, so the order of the calls decides the order of the elements.
    ''' </summary>
    Private ReadOnly _rowFile As List(Of String) = New List(Of String)
    Private ReadOnly _gonderici As GondericiInfo
    ''' <summary>
    ''' Rounding helper shared by all amounts. YuvarlaSatir rounds line-level values, Yuvarla rounds
    ''' document totals and YuvarlaMiktar rounds quantities.
    ''' </summary>
    Private ReadOnly _yuvarla As Utility.Aritmetik = Utility.Aritmetik.GetInstance
    ''' <summary>
    ''' Key prefix for cached barcode-to-unit lookups. GetBirim uses the same prefix both to read
    ''' and to write an entry.
    ''' </summary>
    Private Shared ReadOnly BarkodBirimPrefix As String = "PosAdisyonBirim_"

    ''' <summary>
    ''' Private, so instances come only from Olustur. The sender info is fixed for the instance's
    ''' whole run.
    ''' </summary>
    Private Sub New(gonderici As GondericiInfo)
        _gonderici = gonderici
    End Sub

    ''' <summary>
    ''' Returns Nothing when no row has a positive price or a nonzero quantity. Otherwise it returns
    ''' an XmlDonus whose Xml field holds the finished document.
    ''' </summary>
    Public Shared Function Olustur(satirlar As Windows.Forms.Control.ControlCollection, toplamlar As Toplamlar, carii As Cari, gonderici As GondericiInfo, posGeciciId As Long, Optional masaAdi As String = "") As XmlDonus
        Dim builder As New PosAdisyonXml(gonderici)
        Return builder.Build(satirlar, toplamlar, carii, posGeciciId, masaAdi)
    End Function

#Region "Get XML"
    ''' <summary>
    ''' Works in four steps: filter the rows, sum net amounts and VAT per rate, append the header,
    ''' parties and totals, then the lines. It finally turns single quotes into double quotes and
    ''' either saves or joins the result.
    ''' </summary>
    Private Function Build(satirlar As Windows.Forms.Control.ControlCollection, toplamlar As Toplamlar, carii As Cari, posGeciciId As Long, masaAdi As String) As XmlDonus
        ' Prefix ve BelgeNo belirle
        Dim xBelgeNo As String = FactoryFatura.BelgeNoSabiti(_gonderici, Enumlar.EbelgeTuru.Arsiv)
        ' Keeps the constant before it may be cleared below, so Prefix and the cbc:ID element
        ' still carry it.
        Dim prefix As String = xBelgeNo

        ' For UYUMSOFT or IZIBIZ with a three-character constant, BelgeNo becomes empty while
        ' Prefix keeps the three characters.
        If _gonderici.Entegrator.Equals(Enumlar.Entegratorler.UYUMSOFT) AndAlso xBelgeNo.Length = 3 Then
            xBelgeNo = ""
        ElseIf _gonderici.Entegrator.Equals(Enumlar.Entegratorler.IZIBIZ) AndAlso xBelgeNo.Length = 3 Then
            xBelgeNo = ""
        End If

        ' Fatura benzersiz bilgileri belirle.
        Dim sUuid As String = Guid.NewGuid().ToString
        ' Date and time are read from a single Date.Now call and stored as strings, so the same
        ' values go into XmlDonus and into the IssueDate and IssueTime elements.
        Dim simdi As Date = Date.Now
        Dim sTarih As String = simdi.ToString("yyyy-MM-dd")
        Dim sSaat As String = simdi.ToString("HH:mm:ss")

        Dim xmlDonus = New XmlDonus With {
            .FisId = posGeciciId,
            .Uid = sUuid,
            .Tarih = sTarih,
            .Email = carii.Email,
            .AliciVergiNo = If(carii.VergiNumarasi.ExNotEmpty, carii.VergiNumarasi, "11111111111"),
            .Prefix = prefix,
            .BelgeNo = xBelgeNo.Trim(),
            .EBelgeTipi = Utility.Enumlar.BelgeTipi.EArsiv
        }
        ' Only the kept rows go on from here. Both loops below and LineCountNumeric use this list,
        ' not the raw controls.
        Dim faturaSatirlar = New List(Of Satir)

        ' Every control in the collection must be a Satir, because For Each casts each element to
        ' that type.
        For Each satir As Satir In satirlar
            ' Price 0 with quantity 2 is kept. Price 0 with quantity 0 is dropped, and so is a
            ' negative price with quantity 0.
            If satir.Fiyat > 0 OrElse satir.Miktar <> 0 Then
                faturaSatirlar.Add(satir)
            End If
        Next

        ' Returns before anything is added to _rowFile or written to disk.
        If faturaSatirlar.Count = 0 Then Return Nothing

        ' Doviz ad
        Dim dovizAd As String = "TRY"
        Dim dovizAd2 As String
        ' The currency stays TRY when the account has no currency id or the lookup returns an
        ' empty name.
        If carii.DovizAdId > 0 Then
            dovizAd2 = DataLayer.GetInstance.GetValue(Of String)("SELECT AD FROM DOVIZ_AD WHERE ID=" & carii.DovizAdId, True, 120, "LOCAL")
            If dovizAd2.ExNotEmpty Then dovizAd = dovizAd2
        End If

        ' Toplamlar hesapla
        Dim kdvGruplari As New Dictionary(Of Decimal, KdvGrup)
        Dim kdvToplam As Decimal = 0
        Dim matrah As Decimal = 0
        Dim iskonto As Decimal = 0

        ' First pass over the rows: it only accumulates document totals and per-rate groups. No
        ' XML is written here.
        For Each s As Satir In faturaSatirlar
            Dim tutar = s.Tutar
            Dim matrah0 As Decimal
            Dim kdv0 As Decimal

            ' VAT-inclusive example: Tutar 118 at rate 18 gives 118 / 1.18 = 100 net and 118 − 100
            ' = 18 VAT. Exclusive example: Tutar 100 at rate 18 keeps 100 as net, not rounded, and
            ' 100 × 18 / 100 = 18 VAT.
            If s.KdvDahilmi Then
                matrah0 = _yuvarla.YuvarlaSatir(tutar / (1 + (s.KdvParekende / 100D)))
                kdv0 = _yuvarla.YuvarlaSatir(tutar - matrah0)
            Else
                matrah0 = tutar
                kdv0 = _yuvarla.YuvarlaSatir(tutar * s.KdvParekende / 100D)
            End If

            matrah += matrah0
            kdvToplam += kdv0
            ' Line discounts are summed apart from the net. LineExtensionAmount adds them back,
            ' and AllowanceTotalAmount reports them.
            iskonto += s.IskontoTutar

            ' Groups are keyed by the VAT rate, so all rows with the same rate share one
            ' TaxSubtotal.
            If Not kdvGruplari.ContainsKey(s.KdvParekende) Then
                kdvGruplari.Add(s.KdvParekende, New KdvGrup With {
                                .Oran = s.KdvParekende,
                                .Matrah = 0,
                                .Tutar = 0
                            })
            End If

            kdvGruplari(s.KdvParekende).Matrah += matrah0
            kdvGruplari(s.KdvParekende).Tutar += kdv0
        Next

        Dim cARI_INDIRIM_TUTARI = toplamlar.CariIndirimTutari
        ' Example with net 100, VAT 18, line discounts 5 and account discount 2: LineExtension
        ' 105, TaxExclusive 100, TaxInclusive 118, Allowance 7, Payable 118. The account discount
        ' shows only in the allowance amount.
        Dim odenecekTutar As Decimal = matrah + kdvToplam
        Dim kdvliHMTL As Decimal = _yuvarla.Yuvarla(matrah + iskonto)
        Dim kdvsizHMTL As Decimal = _yuvarla.Yuvarla(matrah)
        Dim kdvliSTI As Decimal = _yuvarla.Yuvarla(matrah + kdvToplam)
        Dim iskontoTutar As Decimal = _yuvarla.Yuvarla(iskonto + cARI_INDIRIM_TUTARI)
        Dim odenecekTUTARi As Decimal = _yuvarla.Yuvarla(odenecekTutar)

        _rowFile.Add("<?xml version='1.0' encoding='utf-8'?>")
        _rowFile.Add("<CreditNote xmlns:cbc='urn:oasis:names:specification:ubl:schema:xsd:CommonBasicComponents-2' xmlns:cac='urn:oasis:names:specification:ubl:schema:xsd:CommonAggregateComponents-2' xmlns:ds='http://www.w3.org/2000/09/xmldsig#' xmlns:xsi='http://www.w3.org/2001/XMLSchema-instance' xmlns:ext='urn:oasis:names:specification:ubl:schema:xsd:CommonExtensionComponents-2' xmlns:xades='http://uri.etsi.org/01903/v1.3.2#' xmlns='urn:oasis:names:specification:ubl:schema:xsd:CreditNote-2'>")
        ' ETUGRA documents get no UBLExtensions placeholder. Every other integrator gets an empty
        ' ExtensionContent.
        If Not _gonderici.Entegrator.Equals(Enumlar.Entegratorler.ETUGRA) Then
            _rowFile.Add("<ext:UBLExtensions><ext:UBLExtension><ext:ExtensionContent/></ext:UBLExtension></ext:UBLExtensions>")
        End If

        _rowFile.Add("<cbc:UBLVersionID>2.1</cbc:UBLVersionID>")
        _rowFile.Add("<cbc:CustomizationID>TR1.2</cbc:CustomizationID>")
        _rowFile.Add("<cbc:ProfileID>EARSIVBELGE</cbc:ProfileID>")
        ' The document ID depends on the integrator. ETUGRA gets at most the first three
        ' characters of the prefix, UYUMSOFT gets an empty element, and the rest get the full
        ' prefix.
        If _gonderici.Entegrator.In(Enumlar.Entegratorler.ETUGRA) Then
            _rowFile.Add("<cbc:ID>" & Mid(prefix, 1, 3) & "</cbc:ID>")
        ElseIf _gonderici.Entegrator.In(Enumlar.Entegratorler.UYUMSOFT) Then
            _rowFile.Add("<cbc:ID/>")
        Else
            _rowFile.Add("<cbc:ID>" & prefix & "</cbc:ID>")
        End If
        _rowFile.Add("<cbc:CopyIndicator>false</cbc:CopyIndicator>")
        _rowFile.Add("<cbc:UUID>" & sUuid & "</cbc:UUID>")
        _rowFile.Add("<cbc:IssueDate>" & sTarih & "</cbc:IssueDate>")
        _rowFile.Add("<cbc:IssueTime>" & sSaat & "</cbc:IssueTime>")
        _rowFile.Add("<cbc:CreditNoteTypeCode>ADISYON</cbc:CreditNoteTypeCode>")
        _rowFile.Add("<cbc:DocumentCurrencyCode>" & dovizAd & "</cbc:DocumentCurrencyCode>")
        ' Counts only the kept rows, which matches the number of CreditNoteLine elements written
        ' below.
        _rowFile.Add("<cbc:LineCountNumeric>" & faturaSatirlar.Count.ToString() & "</cbc:LineCountNumeric>")

        ' Supplier, Customer ve Şirket bilgilerini ekliyoruz
        AddSupplierParty()
        ' Must follow AddSupplierParty so the customer block comes after the supplier block.
        AddCustomerParty(carii, dovizAd)

        ' Repeats the seller's name and address as the seller-supplier party. When a table name is
        ' given, it adds a MASA_NO identifier with a trailing period appended.
        _rowFile.Add("<cac:SellerSupplierParty>")
        _rowFile.Add("<cac:Party>")
        If masaAdi.ExNotEmpty Then
            _rowFile.Add("<cac:PartyIdentification>")
            _rowFile.Add("<cbc:ID schemeID='MASA_NO'>" & XmlTemizle(masaAdi) & ".</cbc:ID>")
            _rowFile.Add("</cac:PartyIdentification>")
        End If

        _rowFile.Add("<cac:PartyName>")
        _rowFile.Add("<cbc:Name>" & XmlTemizle(_gonderici.Ad) & "</cbc:Name>")
        _rowFile.Add("</cac:PartyName>")

        _rowFile.Add("<cac:PostalAddress>")
        _rowFile.Add("<cbc:ID/>")
        _rowFile.Add("<cbc:StreetName>" & _gonderici.Adres & "</cbc:StreetName>")
        _rowFile.Add("<cbc:CitySubdivisionName>" & _gonderici.Ilce & "</cbc:CitySubdivisionName>")
        _rowFile.Add("<cbc:CityName>" & _gonderici.Il & "</cbc:CityName>")
        _rowFile.Add("<cac:Country><cbc:Name>Türkiye</cbc:Name></cac:Country>")
        _rowFile.Add("</cac:PostalAddress>")
        _rowFile.Add("</cac:Party>")
        _rowFile.Add("</cac:SellerSupplierParty>")

        ' TaxTotal ekle
        AddTaxTotal(kdvGruplari, kdvToplam, dovizAd)

        ' LegalMonetaryTotal
        _rowFile.Add("<cac:LegalMonetaryTotal>")
        ' Totals are written with the invariant culture's string conversion, using the figures
        ' computed after the first loop.
        _rowFile.Add("<cbc:LineExtensionAmount currencyID='" & dovizAd & "'>" & kdvliHMTL.ToString(System.Globalization.CultureInfo.InvariantCulture) & "</cbc:LineExtensionAmount>")
        _rowFile.Add("<cbc:TaxExclusiveAmount currencyID='" & dovizAd & "'>" & kdvsizHMTL.ToString(System.Globalization.CultureInfo.InvariantCulture) & "</cbc:TaxExclusiveAmount>")
        _rowFile.Add("<cbc:TaxInclusiveAmount currencyID='" & dovizAd & "'>" & kdvliSTI.ToString(System.Globalization.CultureInfo.InvariantCulture) & "</cbc:TaxInclusiveAmount>")
        _rowFile.Add("<cbc:AllowanceTotalAmount currencyID='" & dovizAd & "'>" & iskontoTutar.ToString(System.Globalization.CultureInfo.InvariantCulture) & "</cbc:AllowanceTotalAmount>")
        _rowFile.Add("<cbc:PayableAmount currencyID='" & dovizAd & "'>" & odenecekTUTARi.ToString(System.Globalization.CultureInfo.InvariantCulture) & "</cbc:PayableAmount>")
        _rowFile.Add("</cac:LegalMonetaryTotal>")

        ' Fatura satırları
        Dim satirIndex As Integer = 0
        ' Second pass: it recomputes each row's net and VAT with the same formulas as the first
        ' pass. The line amounts therefore match what was summed into the groups.
        For Each s As Satir In faturaSatirlar
            satirIndex += 1
            Dim tutar0 = s.Tutar
            Dim matrah0 As Decimal
            Dim kdv0 As Decimal

            If s.KdvDahilmi Then
                matrah0 = _yuvarla.YuvarlaSatir(tutar0 / (1 + (s.KdvParekende / 100D)))
                kdv0 = _yuvarla.YuvarlaSatir(tutar0 - matrah0)
            Else
                matrah0 = tutar0
                kdv0 = _yuvarla.YuvarlaSatir(tutar0 * s.KdvParekende / 100D)
            End If

            ' Ürün adı ve birim fiyatı XML için uygun hale getirilir
            Dim unit = GetBirim(s.Barkod)

            Dim birimFiyat As Decimal
            If s.KdvDahilmi Then
                ' The unit price is shown without VAT. For example, price 59 at rate 18 and VAT
                ' included gives 59 / 1.18 = 50, and a VAT-exclusive price is used as it is.
                birimFiyat = _yuvarla.YuvarlaSatir(s.Fiyat / (1 + (s.KdvParekende / 100)))
            Else
                birimFiyat = s.Fiyat
            End If

            _rowFile.Add("<cac:CreditNoteLine>")
            _rowFile.Add("<cbc:ID>" & satirIndex & "</cbc:ID>")
            ' The unit code comes from the barcode lookup, and the quantity is rounded by
            ' YuvarlaMiktar.
            _rowFile.Add("<cbc:CreditedQuantity unitCode='" & unit & "'>" & _yuvarla.YuvarlaMiktar(s.Miktar).ToString() & "</cbc:CreditedQuantity>")
            _rowFile.Add("<cbc:LineExtensionAmount currencyID='" & dovizAd & "'>" & _yuvarla.YuvarlaSatir(matrah0).ToString() & "</cbc:LineExtensionAmount>")

            ' Satır TaxTotal
            _rowFile.Add("<cac:TaxTotal>")
            _rowFile.Add("<cbc:TaxAmount currencyID='" & dovizAd & "'>" & _yuvarla.YuvarlaSatir(kdv0).ToString() & "</cbc:TaxAmount>")
            _rowFile.Add("<cac:TaxSubtotal>")
            _rowFile.Add("<cbc:TaxableAmount currencyID='" & dovizAd & "'>" & _yuvarla.YuvarlaSatir(matrah0).ToString() & "</cbc:TaxableAmount>")
            _rowFile.Add("<cbc:TaxAmount currencyID='" & dovizAd & "'>" & kdv0.ToString() & "</cbc:TaxAmount>")
            ' The sequence number equals the one-based line index, the same value as the line ID.
            _rowFile.Add("<cbc:CalculationSequenceNumeric>" & satirIndex & "</cbc:CalculationSequenceNumeric>")
            ' The rate is written after conversion by Sabitler.Conv.CInt_, the same as in the
            ' document-level subtotals.
            _rowFile.Add("<cbc:Percent>" & Sabitler.Conv.CInt_(s.KdvParekende, 0) & "</cbc:Percent>")
            _rowFile.Add("<cac:TaxCategory>")
            _rowFile.Add("<cac:TaxScheme>")
            _rowFile.Add("<cbc:Name>KDV</cbc:Name>")
            _rowFile.Add("<cbc:TaxTypeCode>0015</cbc:TaxTypeCode>")
            _rowFile.Add("</cac:TaxScheme>")
            _rowFile.Add("</cac:TaxCategory>")
            _rowFile.Add("</cac:TaxSubtotal>")
            _rowFile.Add("</cac:TaxTotal>")

            ' Ürün bilgileri
            _rowFile.Add("<cac:Item>")
            _rowFile.Add("<cbc:Description></cbc:Description>")
            ' Only the item name goes through XmlTemizle. Description is always written empty.
            _rowFile.Add("<cbc:Name>" & XmlTemizle(s.Ad) & "</cbc:Name>")
            _rowFile.Add("</cac:Item>")

            ' Birim fiyat
            _rowFile.Add("<cac:Price>")
            _rowFile.Add("<cbc:PriceAmount currencyID='" & dovizAd & "'>" & _yuvarla.YuvarlaSatir(birimFiyat).ToString() & "</cbc:PriceAmount>")
            _rowFile.Add("</cac:Price>")

            _rowFile.Add("</cac:CreditNoteLine>")
        Next

        _rowFile.Add("</CreditNote>")

        ' Runs after the closing tag, so it reaches every line, including those added by the
        ' helpers. Any single quote in a field value becomes a double quote as well.
        For index = 0 To _rowFile.Count - 1
            _rowFile(index) = _rowFile(index).ToString().Replace("'", """")
        Next

        ' XML dosyasını oluştur
        XmlDosyaOlustur(xmlDonus, _rowFile)

        ' Xml has been filled in by XmlDosyaOlustur, from either the saved file or the joined
        ' lines.
        Return xmlDonus
    End Function

    ''' <summary>
    ''' Appends the accounting supplier party from the sender info: website, registry and MERSIS
    ''' ids, tax id, name, address, tax office and contact.
    ''' </summary>
    Private Sub AddSupplierParty()
        _rowFile.Add("<cac:AccountingSupplierParty>")
        _rowFile.Add("<cac:Party>")
        _rowFile.Add("<cbc:WebsiteURI>" & _gonderici.Web & "</cbc:WebsiteURI>")

        _rowFile.Add("<cac:PartyIdentification>")
        _rowFile.Add("<cbc:ID schemeID='TICARETSICILNO'>" & _gonderici.TicariSicilNo & "</cbc:ID>")
        _rowFile.Add("</cac:PartyIdentification>")

        _rowFile.Add("<cac:PartyIdentification>")
        _rowFile.Add("<cbc:ID schemeID='MERSISNO'>" & _gonderici.MersisNo & "</cbc:ID>")
        _rowFile.Add("</cac:PartyIdentification>")

        _rowFile.Add("<cac:PartyIdentification>")
        ' An 11-digit sender tax number is tagged TCKN. Any other length is tagged VKN.
        If _gonderici.VergiNumarasi.Length = 11 Then
            _rowFile.Add("<cbc:ID schemeID='TCKN'>" & _gonderici.VergiNumarasi & "</cbc:ID>")
        Else
            _rowFile.Add("<cbc:ID schemeID='VKN'>" & _gonderici.VergiNumarasi & "</cbc:ID>")
        End If
        _rowFile.Add("</cac:PartyIdentification>")

        _rowFile.Add("<cac:PartyName>")
        _rowFile.Add("<cbc:Name>" & XmlTemizle(_gonderici.Ad) & "</cbc:Name>")
        _rowFile.Add("</cac:PartyName>")

        _rowFile.Add("<cac:PostalAddress>")
        _rowFile.Add("<cbc:ID/>")
        _rowFile.Add("<cbc:StreetName>" & _gonderici.Adres & "</cbc:StreetName>")
        _rowFile.Add("<cbc:BuildingNumber></cbc:BuildingNumber>")
        _rowFile.Add("<cbc:CitySubdivisionName>" & _gonderici.Ilce & "</cbc:CitySubdivisionName>")
        _rowFile.Add("<cbc:CityName>" & _gonderici.Il & "</cbc:CityName>")
        _rowFile.Add("<cbc:PostalZone>" & _gonderici.PostaKodu & "</cbc:PostalZone>")
        _rowFile.Add("<cac:Country><cbc:Name>Türkiye</cbc:Name></cac:Country>")
        _rowFile.Add("</cac:PostalAddress>")

        _rowFile.Add("<cac:PartyTaxScheme>")
        _rowFile.Add("<cac:TaxScheme>")
        _rowFile.Add("<cbc:Name>" & _gonderici.VergiDairesi & "</cbc:Name>")
        _rowFile.Add("</cac:TaxScheme>")
        _rowFile.Add("</cac:PartyTaxScheme>")

        _rowFile.Add("<cac:Contact>")
        ' Telephone and fax are left out when empty, but ElectronicMail is always written, even if
        ' empty.
        If Not _gonderici.Telefon.ExEmpty Then _rowFile.Add("<cbc:Telephone>" & _gonderici.Telefon & "</cbc:Telephone>")
        If Not _gonderici.Fax.ExEmpty Then _rowFile.Add("<cbc:Telefax>" & _gonderici.Fax & "</cbc:Telefax>")
        _rowFile.Add("<cbc:ElectronicMail>" & _gonderici.Email & "</cbc:ElectronicMail>")
        _rowFile.Add("</cac:Contact>")

        ' The Person element is added only for an 11-digit tax number and only when both first and
        ' last names are set.
        If _gonderici.VergiNumarasi.Length = 11 Then
            If _gonderici.KisiAd.ExNotEmpty AndAlso _gonderici.KisiSoyad.ExNotEmpty Then
                _rowFile.Add("<cac:Person>")
                _rowFile.Add("<cbc:FirstName>" & _gonderici.KisiAd & "</cbc:FirstName>")
                _rowFile.Add("<cbc:FamilyName>" & _gonderici.KisiSoyad & "</cbc:FamilyName>")
                _rowFile.Add("</cac:Person>")
            End If
        End If

        _rowFile.Add("</cac:Party>")
        _rowFile.Add("</cac:AccountingSupplierParty>")
    End Sub

    ''' <summary>
    ''' Appends the accounting customer party. Missing name and tax number are filled with defaults,
    ''' so the block always has an identifier and a name.
    ''' </summary>
    Private Sub AddCustomerParty(carii As Cari, dovizAd As String)
        Dim ad = If(carii.Ad.ExNotEmpty, carii.Ad, "Muhtelif Müşteri")
        ' The fallback has 11 digits, so it always takes the TCKN branch and produces a Person
        ' element.
        Dim vno = If(carii.VergiNumarasi.ExNotEmpty, carii.VergiNumarasi, "11111111111")
        Dim vdairesi = If(carii.VergiDairesi.ExNotEmpty, carii.VergiDairesi, "")

        _rowFile.Add("<cac:AccountingCustomerParty>")
        _rowFile.Add("<cac:Party>")
        _rowFile.Add("<cbc:WebsiteURI></cbc:WebsiteURI>")

        _rowFile.Add("<cac:PartyIdentification>")
        If vno.Length = 11 Then
            _rowFile.Add("<cbc:ID schemeID='TCKN'>" & vno & "</cbc:ID>")
        Else
            _rowFile.Add("<cbc:ID schemeID='VKN'>" & vno & "</cbc:ID>")
        End If
        _rowFile.Add("</cac:PartyIdentification>")

        _rowFile.Add("<cac:PostalAddress>")
        _rowFile.Add("<cbc:ID/>")
        _rowFile.Add("<cbc:StreetName>" & XmlTemizle(If(carii.AdresString.ExNotEmpty, carii.AdresString, "")) & "</cbc:StreetName>")
        _rowFile.Add("<cbc:BuildingNumber></cbc:BuildingNumber>")
        ' District and city are written as a single space, not as empty elements.
        _rowFile.Add("<cbc:CitySubdivisionName> </cbc:CitySubdivisionName>")
        _rowFile.Add("<cbc:CityName> </cbc:CityName>")
        _rowFile.Add("<cbc:PostalZone></cbc:PostalZone>")
        _rowFile.Add("<cac:Country>")
        _rowFile.Add("<cbc:Name>Türkiye</cbc:Name>")
        _rowFile.Add("</cac:Country>")
        _rowFile.Add("</cac:PostalAddress>")

        _rowFile.Add("<cac:PartyTaxScheme>")
        _rowFile.Add("<cac:TaxScheme>")
        _rowFile.Add("<cbc:Name>" & vdairesi & "</cbc:Name>")
        _rowFile.Add("</cac:TaxScheme>")
        _rowFile.Add("</cac:PartyTaxScheme>")

        _rowFile.Add("<cac:Contact>")
        _rowFile.Add("<cbc:ElectronicMail>" & If(carii.Email.ExNotEmpty, carii.Email, "") & "</cbc:ElectronicMail>")
        _rowFile.Add("</cac:Contact>")

        ' The name is split at spaces. "Ali Veli Can" gives FirstName "Ali" and FamilyName "Veli
        ' Can". A one-word name gives FamilyName as a single space. Split always returns at least
        ' one element, so firstname always comes from adParts(0).
        If vno.Length = 11 Then
            Dim adParts = ad.Split(" "c)
            Dim firstname = If(adParts.Length > 0, adParts(0), ad)
            Dim lastname = If(adParts.Length > 1, String.Join(" ", adParts.Skip(1)), " ")

            _rowFile.Add("<cac:Person>")
            _rowFile.Add("<cbc:FirstName>" & XmlTemizle(firstname) & "</cbc:FirstName>")
            _rowFile.Add("<cbc:FamilyName>" & XmlTemizle(lastname) & "</cbc:FamilyName>")
            _rowFile.Add("</cac:Person>")
        End If

        _rowFile.Add("</cac:Party>")
        _rowFile.Add("</cac:AccountingCustomerParty>")
    End Sub

    ''' <summary>
    ''' Writes the document-level TaxTotal. The overall amount is the VAT sum rounded with Yuvarla,
    ''' followed by one TaxSubtotal per distinct rate rounded with YuvarlaSatir.
    ''' </summary>
    Private Sub AddTaxTotal(kdvGruplari As Dictionary(Of Decimal, KdvGrup), kdvToplam As Decimal, dovizAd As String)
        Dim kdvYuvarlanmis As Decimal = _yuvarla.Yuvarla(kdvToplam)

        _rowFile.Add("<cac:TaxTotal>")
        _rowFile.Add("<cbc:TaxAmount currencyID='" & dovizAd & "'>" & kdvYuvarlanmis & "</cbc:TaxAmount>")

        For Each kdvGrup In kdvGruplari.Values
            _rowFile.Add("<cac:TaxSubtotal>")
            _rowFile.Add("<cbc:TaxableAmount currencyID='" & dovizAd & "'>" & _yuvarla.YuvarlaSatir(kdvGrup.Matrah) & "</cbc:TaxableAmount>")
            _rowFile.Add("<cbc:TaxAmount currencyID='" & dovizAd & "'>" & _yuvarla.YuvarlaSatir(kdvGrup.Tutar) & "</cbc:TaxAmount>")
            _rowFile.Add("<cbc:Percent>" & Sabitler.Conv.CInt_(kdvGrup.Oran, 0) & "</cbc:Percent>")
            _rowFile.Add("<cac:TaxCategory>")
            _rowFile.Add("<cac:TaxScheme>")
            _rowFile.Add("<cbc:Name>KDV</cbc:Name>")
            _rowFile.Add("<cbc:TaxTypeCode>0015</cbc:TaxTypeCode>")
            _rowFile.Add("</cac:TaxScheme>")
            _rowFile.Add("</cac:TaxCategory>")
            _rowFile.Add("</cac:TaxSubtotal>")
        Next

        _rowFile.Add("</cac:TaxTotal>")
    End Sub
    ''' <summary>
    ''' Resolves a barcode's e-invoice unit code. An empty barcode returns C62 without touching the
    ''' cache or the database.
    ''' </summary>
    Friend Shared Function GetBirim(barkod As String) As String
        If barkod.ExEmpty Then Return "C62"
        Dim cache = Utility.Cache.GetCache(BarkodBirimPrefix & barkod)
        ' A cached value is returned as it is, without any new query.
        If Not IsNothing(cache) Then Return cache.Value.ToString()

        ' Single quotes in the barcode are doubled before it goes into the procedure call text.
        Dim sonuc = Sabitler.DblLocal.GetString("EXEC POS_GET_EFATURA_BIRIM_FROM_BARKOD @BARKOD ='" & barkod.Replace("'", "''") & "'")
        If sonuc.ExNotEmpty Then
            ' An empty result, or one shorter than two characters, falls back to C62.
            If sonuc.Length < 2 Then sonuc = "C62"
        Else
            sonuc = "C62"
        End If
        ' Both found values and the fallback are cached, so a barcode with no unit is not queried
        ' again until its entry expires.
        Utility.Cache.Add($"{BarkodBirimPrefix}{barkod}", sonuc, 120)
        Return sonuc

    End Function
    ''' <summary>
    ''' Builds the Xml string. When an adisyon folder is configured, it writes FisId.xml there,
    ''' overwriting any earlier file, reads it back and drops a leading UTF-8 preamble. Otherwise it
    ''' joins the lines in memory.
    ''' </summary>
    Private Shared Sub XmlDosyaOlustur(xmlDonus As XmlDonus, rowArray As List(Of String))
        Dim klasor = EFaturaUtil.EBelgeConsts.GetInstance.KlasorAdisyon
        If klasor.ExNotEmpty Then
            ' Files are named by FisId alone, so rebuilding the same bill replaces its earlier
            ' file.
            Dim fileName As String = IO.Path.Combine(klasor, xmlDonus.FisId & ".xml")

            ' XML dosyasını yaz
            IO.File.WriteAllLines(fileName, rowArray.Cast(Of String)())
            Dim bytes() = IO.File.ReadAllBytes(fileName)
            Dim s = System.Text.Encoding.UTF8.GetString(bytes, 0, bytes.Length)
            Dim preamble = System.Text.Encoding.UTF8.GetString(System.Text.Encoding.UTF8.GetPreamble())

            If s.StartsWith(preamble) And preamble.Length > 1 Then
                s = s.Remove(0, preamble.Length)
            End If
            xmlDonus.Xml = s
        Else
            ' Here the lines are joined with no separator. In the file branch, WriteAllLines puts
            ' line breaks between them.
            xmlDonus.Xml = String.Join("", rowArray)
        End If
    End Sub

    ''' <summary>
    ''' Escapes text for element content. Empty input returns an empty string.
    ''' </summary>
    Private Shared Function XmlTemizle(text As String) As String
        ' The ampersand is replaced first so the entities made for < and > are not escaped again.
        ' For example, "A&B<1>" becomes "A&amp;B&lt;1&gt;".
        If text.ExEmpty Then Return ""

        ' XML için özel karakterleri değiştirin
        Return text.Replace("&", "&amp;") _
                   .Replace("<", "&lt;") _
                   .Replace(">", "&gt;")
    End Function
#End Region


    ''' <summary>
    ''' Per-rate accumulator filled by the first loop of Build: Oran is the rate, Matrah the summed
    ''' net and Tutar the summed VAT.
    ''' </summary>
    Private Class KdvGrup
        Public Property Oran As Decimal
        Public Property Matrah As Decimal
        Public Property Tutar As Decimal
    End Class

End Class
