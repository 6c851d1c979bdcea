Imports Newtonsoft.Json
Imports Xunit

Public Class SendBelgeResultTests
    <Fact>
    Public Sub ReadsTheDocumentNumberAndEttnFromTheAnswersData()
        ' The answer nests the document number and the ETTN under data; they must come out as
        ' invoiceId and invoiceUUID.
        Dim result = JsonConvert.DeserializeObject(Of EFaturaUtil.SendBelgeResult)(
            "{""data"":{""docNo"":""ABC2024000000001"",""invoiceETTN"":""3f2b6c1e-8d4a-4b7e-9c61-2a5d0e7f9b13""},""succeed"":true}")
        Assert.True(result.IsSucces())
        Assert.Equal("ABC2024000000001", result.invoiceId)
        Assert.Equal("3f2b6c1e-8d4a-4b7e-9c61-2a5d0e7f9b13", result.invoiceUUID)
    End Sub

    <Fact>
    Public Sub AnAnswerWithoutDataGivesNothingAndItsError()
        Dim result = JsonConvert.DeserializeObject(Of EFaturaUtil.SendBelgeResult)(
            "{""succeed"":false,""message"":""Belge bulunamadi"",""errorCode"":""404""}")
        Assert.Null(result.invoiceId)
        Assert.Null(result.invoiceUUID)
        ' With no data both stay Nothing, and the message and the errorCode are joined by a space:
        ' "Belge bulunamadi" and "404" give "Belge bulunamadi 404".
        Assert.Equal("Belge bulunamadi 404", result.GetErrorMessage())
    End Sub
End Class
