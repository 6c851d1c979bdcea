Imports P_POS
Imports Xunit

Public Class IslerTests
    <Fact>
    Public Sub SetCheckDigitBarkod_AppendsTheEan13CheckDigit()
        ' The expected check digits follow the EAN weighting: 400638133393 sums to 89 with weights
        ' 1,3 from the left, giving 1; 9638507 sums to 86 with weights 3,1, giving 4.
        Assert.Equal("4006381333931", Sabitler.SetCheckDigitBarkod("400638133393", 13))
        Assert.Equal("96385074", Sabitler.SetCheckDigitBarkod("9638507"))
    End Sub

    <Fact>
    Public Sub Cevir_ReadsTheLoginResource_AndFallsBackToTheKey()
        Assert.Equal("DATA YOK", Sabitler.Dil.Cevir("DATA_YOK"))
        Assert.Equal("YOK_BOYLE_BIR_ANAHTAR", Sabitler.Dil.Cevir("YOK_BOYLE_BIR_ANAHTAR", True))
    End Sub
End Class
