Imports System.Globalization
Imports System.Xml.Linq
Imports Utility

''' <summary>
''' Builds the UBL-TR text of an e-document: the invoice of a receipt (e-invoice, e-archive or
''' adisyon), the despatch advice of an order, or the CreditNote of an expense voucher. Receipts
''' are read through Utility.Belge; the voucher comes in as GiderPusulasiBelgeVerisi. The result is
''' a Utility.XmlDonus.
''' </summary>
Public Class Xml
    Implements IDisposable

    ''' <summary>
    ''' Each element is made in one of these namespaces; Donus later declares cac and cbc as
    ''' prefixes on the root, so children are written as cac:/cbc: names and not with repeated xmlns
    ''' attributes.
    ''' </summary>
    Private Shared ReadOnly Cac As XNamespace = "urn:oasis:names:specification:ubl:schema:xsd:CommonAggregateComponents-2"
    Private Shared ReadOnly Cbc As XNamespace = "urn:oasis:names:specification:ubl:schema:xsd:CommonBasicComponents-2"
    Private Shared ReadOnly InvoiceNs As XNamespace = "urn:oasis:names:specification:ubl:schema:xsd:Invoice-2"
    Private Shared ReadOnly DespatchNs As XNamespace = "urn:oasis:names:specification:ubl:schema:xsd:DespatchAdvice-2"
    Private Shared ReadOnly CreditNoteNs As XNamespace = "urn:oasis:names:specification:ubl:schema:xsd:CreditNote-2"
    ''' <summary>
    ''' Every number is written with this culture, so the decimal mark is always a dot whatever the
    ''' machine's culture: 1234.5 becomes "1234.50", not "1234,50".
    ''' </summary>
    Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

    Private ReadOnly _fisId As Long
    Private ReadOnly _belgeNo As String
    Private ReadOnly _tip As Enumlar.BelgeOlusturmaTipi
    Private ReadOnly _gonderici As GondericiInfo
    ''' <summary>
    ''' Filled on first use by GetBelge and kept, so several GetXml calls on one instance read the
    ''' receipt once; Dispose clears it.
    ''' </summary>
    Private _belge As Belge
    Private _giderPusulasi As GiderPusulasiBelgeVerisi

    ''' <summary>
    ''' The receipt is not read here but on the first GetXml call. A null belgeNo becomes empty, and
    ''' that value goes both into the cbc:ID of the header and into XmlDonus.Prefix.
    ''' </summary>
    Public Sub New(fisId As Long, belgeNo As String, tip As Enumlar.BelgeOlusturmaTipi, gonderici As GondericiInfo)
        _fisId = fisId
        _belgeNo = If(belgeNo, String.Empty)
        _tip = tip
        _gonderici = gonderici
    End Sub

    ''' <summary>
    ''' Only GetXmlGiderPusulasi reads the voucher; _fisId takes the voucher's Id so Donus reports
    ''' it as FisId.
    ''' </summary>
    Public Sub New(veri As GiderPusulasiBelgeVerisi, belgeNo As String, gonderici As GondericiInfo)
        _giderPusulasi = veri
        _fisId = veri.Id
        _belgeNo = If(belgeNo, String.Empty)
        _gonderici = gonderici
    End Sub

    ''' <summary>
    ''' A commercial e-invoice: profile TICARIFATURA, reported as E_FATURA; the body is the same as
    ''' the e-archive one, type code SATIS.
    ''' </summary>
    Public Function GetXmlFatura() As XmlDonus
        Return Fatura("TICARIFATURA", Enumlar.BelgeTipi.E_FATURA)
    End Function

    Public Function GetXmlArsiv() As XmlDonus
        Return Fatura("EARSIVFATURA", Enumlar.BelgeTipi.E_ARSIV)
    End Function

    ''' <summary>An adisyon goes as an e-archive invoice of the restaurant bill.</summary>
    Public Function GetXmlAdisyon() As XmlDonus
        ' Builds exactly what GetXmlArsiv builds, with the same profile and E_ARSIV type, so
        ' XmlDonus.EBelgeTipi is E_ARSIV for an adisyon too.
        Return Fatura("EARSIVFATURA", Enumlar.BelgeTipi.E_ARSIV)
    End Function

    Public Function IrsaliyeGetXml() As XmlDonus
        Dim b = GetBelge()
        ' A despatch advice carries quantities only: no currency, VAT or totals. The sender is the
        ' despatch supplier and the receipt's customer the delivery customer; line IDs count from
        ' 1.
        Dim root As New XElement(DespatchNs + "DespatchAdvice",
            Ortak(b.Uid, "TEMELIRSALIYE", b.GetDateString(), Saat(b.GetTimeString())),
            New XElement(Cbc + "DespatchAdviceTypeCode", "SEVK"),
            New XElement(Cbc + "LineCountNumeric", b.Satirlar.Count),
            New XElement(Cac + "DespatchSupplierParty", Taraf(_gonderici.VergiNumarasi, _gonderici.Ad, _gonderici.Adres, _gonderici.Ilce, _gonderici.Il, _gonderici.VergiDairesi)),
            New XElement(Cac + "DeliveryCustomerParty", Taraf(b.Alici.VergiNo, b.Alici.Adi, b.Alici.Adress, b.Alici.Ilce, b.Alici.Il, b.VergiDairesi)),
            b.Satirlar.Select(Function(s, i) New XElement(Cac + "DespatchLine",
                New XElement(Cbc + "ID", i + 1),
                New XElement(Cbc + "DeliveredQuantity", New XAttribute("unitCode", Birim(s.StokBrimListeAd)), Tutar(s.MiktarFis)),
                New XElement(Cac + "Item", New XElement(Cbc + "Name", s.Ad)))))
        Return Donus(root, b.Uid, b.GetDateString(), b.Email, b.Alici.VergiNo, Enumlar.BelgeTipi.E_IRSALIYE)
    End Function

    ''' <summary>
    ''' The producer receipt (e-müstahsil) as a UBL CreditNote (profile EARSIVBELGE, type
    ''' MUSTAHSILMAKBUZ): the producer, the receipt's customer, is the supplier.
    ''' </summary>
    Public Function GetXmlMustahsil() As XmlDonus
        Dim b = GetBelge()
        Dim doviz = If(String.IsNullOrWhiteSpace(b.DovizAd), "TRY", b.DovizAd)
        ' Unlike Fatura, no TaxTotal is written and lines carry no VAT; the totals still come from
        ' the receipt's amounts.
        Dim root As New XElement(CreditNoteNs + "CreditNote",
            Ortak(b.Uid, "EARSIVBELGE", b.GetDateString(), Saat(b.GetTimeString())),
            New XElement(Cbc + "CreditNoteTypeCode", "MUSTAHSILMAKBUZ"),
            If(String.IsNullOrWhiteSpace(b.Aciklama), Nothing, New XElement(Cbc + "Note", b.Aciklama)),
            New XElement(Cbc + "DocumentCurrencyCode", doviz),
            New XElement(Cbc + "LineCountNumeric", b.Satirlar.Count),
            New XElement(Cac + "AccountingSupplierParty", Taraf(b.Alici.VergiNo, b.Alici.Adi, b.Alici.Adress, b.Alici.Ilce, b.Alici.Il, b.VergiDairesi)),
            New XElement(Cac + "AccountingCustomerParty", Taraf(_gonderici.VergiNumarasi, _gonderici.Ad, _gonderici.Adres, _gonderici.Ilce, _gonderici.Il, _gonderici.VergiDairesi)),
            Toplamlar(b.LineExtensionAmount, b.TaxExclusiveAmount, b.TaxInclusiveAmount, b.AllowanceTotalAmount, b.PayableAmount, doviz),
            b.Satirlar.Select(Function(s, i) New XElement(Cac + "CreditNoteLine",
                New XElement(Cbc + "ID", i + 1),
                New XElement(Cbc + "CreditedQuantity", New XAttribute("unitCode", Birim(s.StokBrimListeAd)), Tutar(s.MiktarFis)),
                Para("LineExtensionAmount", s.Tutar, doviz),
                New XElement(Cac + "Item", New XElement(Cbc + "Name", s.Ad)),
                New XElement(Cac + "Price", Para("PriceAmount", s.Fiyat, doviz)))))
        Return Donus(root, b.Uid, b.GetDateString(), b.Email, b.Alici.VergiNo, Enumlar.BelgeTipi.E_MUSTAHSIL)
    End Function

    ''' <summary>
    ''' The voucher as a UBL CreditNote (profile EARSIVBELGE, type GIDERPUSULASI) in its ETTN; the
    ''' seller is the customer the goods were bought from.
    ''' </summary>
    Public Function GetXmlGiderPusulasi(iade As GiderPusulasiIadeBilgisi) As XmlDonus
        ' Set only by the voucher constructor, so this method needs an instance made with it.
        Dim v = _giderPusulasi
        Dim doviz = If(String.IsNullOrWhiteSpace(v.DovizAd), "TRY", v.DovizAd)
        ' Date and time both come from FisTarihi, so unlike the receipt documents the time never
        ' falls back to the current time.
        Dim tarih = v.FisTarihi.ToString("yyyy-MM-dd")
        ' The seller has no district or city here, so those address elements are written empty.
        Dim root As New XElement(CreditNoteNs + "CreditNote",
            Ortak(v.Ettn, "EARSIVBELGE", tarih, v.FisTarihi.ToString("HH:mm:ss")),
            New XElement(Cbc + "CreditNoteTypeCode", "GIDERPUSULASI"),
            If(String.IsNullOrWhiteSpace(v.Aciklama), Nothing, New XElement(Cbc + "Note", v.Aciklama)),
            New XElement(Cbc + "DocumentCurrencyCode", doviz),
            New XElement(Cbc + "LineCountNumeric", v.Satirlar.Count),
            New XElement(Cac + "AccountingSupplierParty", Taraf(v.VergiNumarasi, v.MusteriAd, v.Adres, "", "", v.VergiDairesi)),
            New XElement(Cac + "AccountingCustomerParty", Taraf(_gonderici.VergiNumarasi, _gonderici.Ad, _gonderici.Adres, _gonderici.Ilce, _gonderici.Il, _gonderici.VergiDairesi)),
            VergiToplami(v.KdvToplam, v.Satirlar.GroupBy(Function(s) s.KdvOran).Select(Function(g) Tuple.Create(g.Key, g.Sum(Function(s) s.KdvMatrahi), g.Sum(Function(s) s.ToplamKdv))), doviz),
            Toplamlar(v.SatirToplam - v.SatirIskontoToplam, v.SatirToplam - v.SatirIskontoToplam - v.FisIskontoToplam, v.Geneltoplam - v.Yuvarlama, v.SatirIskontoToplam + v.FisIskontoToplam, v.Geneltoplam, doviz),
            v.Satirlar.Select(Function(s, i) New XElement(Cac + "CreditNoteLine",
                New XElement(Cbc + "ID", i + 1),
                New XElement(Cbc + "CreditedQuantity", New XAttribute("unitCode", Birim(s.BirimKodu)), Tutar(s.Miktar)),
                Para("LineExtensionAmount", s.Tutar - s.ToplamSatirIskontosu, doviz),
                New XElement(Cac + "Item", New XElement(Cbc + "Name", s.Ad)),
                New XElement(Cac + "Price", Para("PriceAmount", s.Fiyat, doviz)))))
        ' Reported as E_ARSIV, with the seller's tax number as the receiver's.
        Return Donus(root, v.Ettn, tarih, v.Email, v.VergiNumarasi, Enumlar.BelgeTipi.E_ARSIV)
    End Function

    Private Function GetBelge() As Belge
        ' Built once per instance from the constructor's id, number and type.
        If _belge Is Nothing Then _belge = New Belge(_fisId, _belgeNo, _tip)
        Return _belge
    End Function

    Private Function Fatura(profil As String, tip As Enumlar.BelgeTipi) As XmlDonus
        Dim b = GetBelge()
        Dim doviz = If(String.IsNullOrWhiteSpace(b.DovizAd), "TRY", b.DovizAd)
        ' Supplier is the sender and customer the receipt's buyer; the VAT subtotals come from the
        ' receipt's own per-rate list, not from grouping the lines.
        Dim root As New XElement(InvoiceNs + "Invoice",
            Ortak(b.Uid, profil, b.GetDateString(), Saat(b.GetTimeString())),
            New XElement(Cbc + "InvoiceTypeCode", "SATIS"),
            If(String.IsNullOrWhiteSpace(b.Aciklama), Nothing, New XElement(Cbc + "Note", b.Aciklama)),
            If(String.IsNullOrWhiteSpace(b.Yaziyla), Nothing, New XElement(Cbc + "Note", b.Yaziyla)),
            New XElement(Cbc + "DocumentCurrencyCode", doviz),
            New XElement(Cbc + "LineCountNumeric", b.Satirlar.Count),
            New XElement(Cac + "AccountingSupplierParty", Taraf(_gonderici.VergiNumarasi, _gonderici.Ad, _gonderici.Adres, _gonderici.Ilce, _gonderici.Il, _gonderici.VergiDairesi)),
            New XElement(Cac + "AccountingCustomerParty", Taraf(b.Alici.VergiNo, b.Alici.Adi, b.Alici.Adress, b.Alici.Ilce, b.Alici.Il, b.VergiDairesi)),
            VergiToplami(b.KdvToplam, b.Kdvler.Select(Function(k) Tuple.Create(k.KdvOran, k.Matrah, k.Tutar)), doviz),
            Toplamlar(b.LineExtensionAmount, b.TaxExclusiveAmount, b.TaxInclusiveAmount, b.AllowanceTotalAmount, b.PayableAmount, doviz),
            b.Satirlar.Select(Function(s, i) New XElement(Cac + "InvoiceLine",
                New XElement(Cbc + "ID", i + 1),
                New XElement(Cbc + "InvoicedQuantity", New XAttribute("unitCode", Birim(s.StokBrimListeAd)), Tutar(s.MiktarFis)),
                Para("LineExtensionAmount", s.Tutar, doviz),
                New XElement(Cac + "TaxTotal", Para("TaxAmount", s.ToplamKdv, doviz)),
                New XElement(Cac + "Item", New XElement(Cbc + "Name", s.Ad)),
                New XElement(Cac + "Price", Para("PriceAmount", s.Fiyat, doviz)))))
        Return Donus(root, b.Uid, b.GetDateString(), b.Email, b.Alici.VergiNo, tip)
    End Function

    ''' <summary>The header every UBL-TR document starts with; the number is the prefix given.</summary>
    Private Function Ortak(uid As String, profil As String, tarih As String, saat As String) As Object()
        ' Returned as an array so the callers can pass it as one content item; XElement flattens
        ' it into eight children in this order.
        Return {
            New XElement(Cbc + "UBLVersionID", "2.1"),
            New XElement(Cbc + "CustomizationID", "TR1.2"),
            New XElement(Cbc + "ProfileID", profil),
            New XElement(Cbc + "ID", _belgeNo),
            New XElement(Cbc + "CopyIndicator", "false"),
            New XElement(Cbc + "UUID", uid),
            New XElement(Cbc + "IssueDate", tarih),
            New XElement(Cbc + "IssueTime", saat)}
    End Function

    Private Shared Function Taraf(vkn As String, ad As String, adres As String, ilce As String, il As String, vergiDairesi As String) As XElement
        vkn = If(vkn, "").Trim()
        ' After trimming, an 11-digit number is taken as a person's ID (TCKN) and any other length
        ' as a tax number (VKN): "1234567890" gives VKN, an empty value VKN too.
        Dim sema = If(vkn.Length = 11, "TCKN", "VKN")
        Return New XElement(Cac + "Party",
            New XElement(Cac + "PartyIdentification", New XElement(Cbc + "ID", New XAttribute("schemeID", sema), vkn)),
            New XElement(Cac + "PartyName", New XElement(Cbc + "Name", If(ad, ""))),
            New XElement(Cac + "PostalAddress",
                New XElement(Cbc + "StreetName", If(adres, "")),
                New XElement(Cbc + "CitySubdivisionName", If(ilce, "")),
                New XElement(Cbc + "CityName", If(il, "")),
                New XElement(Cac + "Country", New XElement(Cbc + "Name", "Türkiye"))),
            New XElement(Cac + "PartyTaxScheme", New XElement(Cac + "TaxScheme", New XElement(Cbc + "Name", If(vergiDairesi, "")))))
    End Function

    ''' <summary>The VAT total with one subtotal per rate (rate, base, amount).</summary>
    Private Shared Function VergiToplami(toplam As Decimal, oranlar As IEnumerable(Of Tuple(Of Decimal, Decimal, Decimal)), doviz As String) As XElement
        ' The document total is passed in and not summed from the subtotals, so it is written as
        ' given. Every subtotal is labelled KDV with the same type code, whatever its rate.
        Return New XElement(Cac + "TaxTotal", Para("TaxAmount", toplam, doviz),
            oranlar.Select(Function(o) New XElement(Cac + "TaxSubtotal",
                Para("TaxableAmount", o.Item2, doviz),
                Para("TaxAmount", o.Item3, doviz),
                New XElement(Cbc + "Percent", Tutar(o.Item1)),
                New XElement(Cac + "TaxCategory", New XElement(Cac + "TaxScheme",
                    New XElement(Cbc + "Name", "KDV"), New XElement(Cbc + "TaxTypeCode", "0015"))))))
    End Function

    Private Shared Function Toplamlar(satir As Decimal, vergiHaric As Decimal, vergiDahil As Decimal, iskonto As Decimal, odenecek As Decimal, doviz As String) As XElement
        Return New XElement(Cac + "LegalMonetaryTotal",
            Para("LineExtensionAmount", satir, doviz),
            Para("TaxExclusiveAmount", vergiHaric, doviz),
            Para("TaxInclusiveAmount", vergiDahil, doviz),
            Para("AllowanceTotalAmount", iskonto, doviz),
            Para("PayableAmount", odenecek, doviz))
    End Function

    Private Shared Function Para(ad As String, tutar As Decimal, doviz As String) As XElement
        Return New XElement(Cbc + ad, New XAttribute("currencyID", doviz), ParaYaz(tutar))
    End Function

    Private Shared Function ParaYaz(value As Decimal) As String
        ' Rounds half away from zero: 2.345 becomes "2.35", where the default banker's rounding
        ' would give 2.34; always two decimals, so 3 is "3.00".
        Return Math.Round(value, 2, MidpointRounding.AwayFromZero).ToString("0.00", Inv)
    End Function

    Private Shared Function Tutar(value As Decimal) As String
        ' Keeps up to eight decimals and drops trailing zeros: 2.500 becomes "2.5" and 3 becomes
        ' "3"; used for quantities and percents, which are not money.
        Return value.ToString("0.########", Inv)
    End Function

    Private Shared Function Birim(kod As String) As String
        ' An empty unit becomes C62, the UN/ECE code for "one" (a piece); others pass through
        ' trimmed and unchecked.
        Return If(String.IsNullOrWhiteSpace(kod), "C62", kod.Trim())
    End Function

    Private Shared Function Saat(value As String) As String
        ' An empty time takes the current local time, so the same receipt built twice can get
        ' different IssueTime values.
        Return If(String.IsNullOrWhiteSpace(value), Date.Now.ToString("HH:mm:ss"), value.Trim())
    End Function

    Private Function Donus(root As XElement, uid As String, tarih As String, email As String, aliciVergiNo As String, tip As Enumlar.BelgeTipi) As XmlDonus
        ' Declared here, after the tree is built, so every builder shares it and no element needs
        ' its own prefix.
        root.Add(New XAttribute(XNamespace.Xmlns + "cac", Cac.NamespaceName), New XAttribute(XNamespace.Xmlns + "cbc", Cbc.NamespaceName))
        Dim doc As New XDocument(New XDeclaration("1.0", "UTF-8", Nothing), root)
        Return New XmlDonus With {
            .Xml = doc.Declaration.ToString() & Environment.NewLine & root.ToString(),
            .Uid = uid,
            .Tarih = tarih,
            .FisId = _fisId,
            .Email = email,
            .AliciVergiNo = aliciVergiNo,
            .Prefix = _belgeNo,
            .EBelgeTipi = tip}
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Only drops the cached receipt and voucher; the sender and the number stay, so a later
        ' call on a receipt instance reads the receipt again.
        _belge = Nothing
        _giderPusulasi = Nothing
    End Sub
End Class
