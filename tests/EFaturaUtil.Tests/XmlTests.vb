Imports System.Xml.Linq
Imports Xunit

Public Class XmlTests
    ''' <summary>
    ''' An expense voucher becomes a UBL CreditNote of type GIDERPUSULASI in its ETTN, with the
    ''' seller as supplier and one line per voucher line.
    ''' </summary>
    <Fact>
    Public Sub BuildsTheExpenseVoucherAsCreditNote()
        ' One voucher line of 2 × 50 = 100, which matches SatirToplam and Geneltoplam.
        Dim veri As New EFaturaUtil.GiderPusulasiBelgeVerisi With {
            .Id = 7, .Ettn = "0d7a2c1e-1111-4222-8333-944455556666", .FisTarihi = New Date(2024, 3, 5, 10, 20, 30),
            .MusteriAd = "Ali Veli", .VergiNumarasi = "12345678901", .SatirToplam = 100D, .Geneltoplam = 100D}
        veri.Satirlar.Add(New EFaturaUtil.GiderPusulasiSatirVerisi With {.Ad = "Hurda", .Miktar = 2D, .Fiyat = 50D, .Tutar = 100D, .KdvMatrahi = 100D})
        Dim gonderici As New EFaturaUtil.GondericiInfo With {.Ad = "Firma", .VergiNumarasi = "1234567890"}

        Dim donus As Utility.XmlDonus
        Using x As New EFaturaUtil.Xml(veri, "GPS", gonderici)
            donus = x.GetXmlGiderPusulasi(Nothing)
        End Using

        Dim doc = XDocument.Parse(donus.Xml)
        ' The UBL common basic components namespace; the cbc elements are looked up under it.
        Dim cbc As XNamespace = "urn:oasis:names:specification:ubl:schema:xsd:CommonBasicComponents-2"
        Assert.Equal("CreditNote", doc.Root.Name.LocalName)
        Assert.Equal("GIDERPUSULASI", doc.Root.Element(cbc + "CreditNoteTypeCode").Value)
        Assert.Equal(veri.Ettn, doc.Root.Element(cbc + "UUID").Value)
        ' Only the date part of FisTarihi is written, as yyyy-MM-dd; the 10:20:30 time is dropped.
        Assert.Equal("2024-03-05", doc.Root.Element(cbc + "IssueDate").Value)
        ' The amount is written with two decimals and a point, so 100D becomes "100.00".
        Assert.Equal("100.00", doc.Descendants(cbc + "PayableAmount").Single().Value)
        ' The seller's 11-digit number appears as an ID with schemeID TCKN, and Single requires
        ' exactly one such element.
        Assert.Equal("12345678901", doc.Descendants(cbc + "ID").Where(Function(e) e.Attribute("schemeID")?.Value = "TCKN").Single().Value)
        ' The returned XmlDonus carries the ETTN as Uid and the voucher's Id, 7, as FisId.
        Assert.Equal(veri.Ettn, donus.Uid)
        Assert.Equal(7L, donus.FisId)
    End Sub
End Class
