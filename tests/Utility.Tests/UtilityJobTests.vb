Imports System.IO
Imports Utility

Public Class UtilityJobTests

    ''' <summary>Calls Utility's own Tcn / Vkn string checks, which the receiver check of an e-document uses.</summary>
    Private Shared Function Kontrol(ad As String, deger As String) As Boolean
        ' Sabitler is not public, so it is looked up by name in the assembly that holds LogFile.
        ' Its Tcn and Vkn are non-public shared methods, so they are invoked with Nothing as the
        ' target, and the boxed result is turned back into a Boolean.
        Dim sabitler = GetType(LogFile).Assembly.GetType("Utility.Sabitler")
        Return CBool(sabitler.GetMethod(ad, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).Invoke(Nothing, {deger}))
    End Function

    <Fact>
    Public Sub TcnAndVkn_CheckTheirCheckDigits()
        ' Each valid number is followed by the same number with only its last digit changed, which
        ' must fail, and then by a number of the wrong length, which must also fail.
        Assert.True(Kontrol("Tcn", "10000000146"))
        Assert.False(Kontrol("Tcn", "10000000147"))
        Assert.False(Kontrol("Tcn", "1000000014"))
        Assert.True(Kontrol("Vkn", "1234567890"))
        Assert.False(Kontrol("Vkn", "1234567891"))
        Assert.False(Kontrol("Vkn", "12345678901"))
    End Sub

    <Fact>
    Public Sub Crypto_RoundTrip()
        ' The two extra arguments must be the same on both sides of the round trip. The text
        ' includes Turkish letters, so the test also checks that non-ASCII characters come back
        ' intact.
        Dim sifreli = Crypto.Encrypt("Gizli metin ğüş", "1", "anahtar")
        Assert.NotEqual("Gizli metin ğüş", sifreli)
        Assert.Equal("Gizli metin ğüş", Crypto.Decrypt(sifreli, "1", "anahtar"))
    End Sub

    <Fact>
    Public Sub Taksitci_PutsRoundingRemainderOnLastInstalment()
        ' 100 split three ways gives 33.333…, which is cut to 33.33 for each instalment but the
        ' last. The last one takes what is left: 100 − 66.66 = 33.34.
        Dim taksitler = New Taksitci().TaksitCariYeniden(3, New Date(2025, 1, 31), 100D, "AY", 0, 0D)
        Assert.Equal({33.33D, 33.33D, 33.34D}, taksitler.Select(Function(t) t.Tutar).ToArray())
        ' The instalment at index 1 comes one month after 31 January, and it falls on 28 February
        ' because February 2025 has no 31st day.
        Assert.Equal(New Date(2025, 2, 28), taksitler(1).Tarih)
    End Sub

    <Fact>
    Public Sub TaksitCari_PutsDay31OnTheLastDayOfShorterMonths()
        ' The due dates are written day first, as in the product's Turkish culture.
        Dim kultur = Threading.Thread.CurrentThread.CurrentCulture
        ' The culture is set only for the call and restored in Finally, so later tests on the same
        ' thread see their own culture.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("tr-TR")
        Try
            Dim taksitler = New Taksitci().TaksitCari(New TaksitCariParametre With {
                .Tutar = 90D, .BaslangigTarihi = New Date(2025, 2, 10), .FisTarihi = New Date(2025, 2, 10), .Gunu = 31, .Sayi = 3, .Periyot = "AY"})
            ' With the day fixed at 31, each month falls back to its last day when it is shorter:
            ' 28 February, 31 March, 30 April.
            Assert.Equal({New Date(2025, 2, 28), New Date(2025, 3, 31), New Date(2025, 4, 30)}, taksitler.Select(Function(t) t.Tarih).ToArray())
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = kultur
        End Try
    End Sub

    <Fact>
    Public Sub Taksitci_DayPeriodCountsFromStart()
        ' With the "GUN" period of 10, each due date is 10 days after the one before: 1 January +
        ' 10 = 11 January, + 10 = 21 January.
        Dim taksitler = New Taksitci().TaksitCariYeniden(2, New Date(2025, 1, 1), 10D, "GUN", 10, 0D)
        Assert.Equal({New Date(2025, 1, 11), New Date(2025, 1, 21)}, taksitler.Select(Function(t) t.Tarih).ToArray())
    End Sub

    <Fact>
    Public Sub LogFile_AppendsMessageToTodaysFile()
        ' The file is named after today's date as the product's Turkish culture writes it.
        Dim kultur = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("tr-TR")
        ' A fresh marker picks out the file this run wrote, even when today's file already holds
        ' earlier entries.
        Dim iz = "iz-" & Guid.NewGuid.ToString
        Try
            LogFile.GetInstance.Log(iz, "UtilityJobTests")
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = kultur
        End Try
        ' "Log\" under MONO_IOMAP=all (as CI runs) is the folder Log, one file per day in it.
        Dim dosyalar = Directory.GetFiles(Util.GetPath("Log"), "*.txt").Where(Function(f) File.ReadAllText(f).Contains(iz)).ToList
        ' The marker must appear in exactly one file.
        Assert.Single(dosyalar)
        ' The name is "E", then today's tr-TR short date with every dot replaced by "Y.A.Z", then
        ' ".txt".
        Assert.Equal("E" & Date.Today.ToString("d", New Globalization.CultureInfo("tr-TR")).Replace(".", "Y.A.Z") & ".txt",
                     Path.GetFileName(dosyalar(0)))
        Assert.Contains("Yer   : UtilityJobTests", File.ReadAllText(dosyalar(0)))
    End Sub

    <Fact>
    Public Sub Util_IndirimYuzdesiCompoundsChainedDiscounts()
        ' The discounts compound rather than add: 100 × 0.90 × 0.80 = 72, which is a 28 percent
        ' discount and not 30.
        Assert.Equal(28D, Util.IndirimYuzdesi("10+20"))
        ' A zero step is dropped from the chain.
        Assert.Equal("10+5", Util.IskontoDuzenle("10+0+5"))
        Assert.Equal(0D, Util.IndirimYuzdesi("0"))
    End Sub

    <Fact>
    Public Sub XmlDonus_WritesTheDocumentIntoItsTypesFolder()
        Dim donus As New XmlDonus With {.FisId = 5, .EBelgeTipi = Enumlar.BelgeTipi.E_ARSIV}
        ' DosyaOlustur is a private instance method, so it is reached by reflection.
        Dim olustur = GetType(XmlDonus).GetMethod("DosyaOlustur", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        olustur.Invoke(donus, {New List(Of String) From {"<Invoice>", "</Invoice>"}})
        Dim dosya = Path.Combine(ConstEBelge.GetInstance.KlasorArsiv, "5.xml")
        Assert.True(File.Exists(dosya))
        ' Xml holds every line, each one followed by Environment.NewLine.
        Assert.Equal("<Invoice>" & Environment.NewLine & "</Invoice>" & Environment.NewLine, donus.Xml)

        ' With the document type set to 99, Xml is Nothing afterwards.
        donus.EBelgeTipi = CType(99, Enumlar.BelgeTipi)
        olustur.Invoke(donus, {New List(Of String) From {"<x/>"}})
        Assert.Null(donus.Xml)
    End Sub

    <Fact>
    Public Sub ExToFile_WritesJsonThatReadsBack()
        Dim dosya = Path.Combine(Path.GetTempPath(), "utiltest", "GetirLoginResult.json")
        Global.Extensions.Extensions.ExToFile(New GetirOrderProduct With {.id = "p1", .price = 12.5D}, dosya)
        ' The written file is read back with Newtonsoft.Json, so ExToFile must write JSON that
        ' deserializes into the same type.
        Dim geri = Newtonsoft.Json.JsonConvert.DeserializeObject(Of GetirOrderProduct)(File.ReadAllText(dosya))
        Assert.Equal("p1", geri.id)
        Assert.Equal(12.5D, geri.price)
    End Sub

    <Fact>
    Public Sub CastConvert_KeepsTheDecimalPointAndTheMinus()
        Assert.Equal("12.50", CastConvert.GetInstance.NumberFormatPoint("12.50"))
        ' A whole number gains two decimal places, and the minus sign is kept.
        Assert.Equal("-5.00", CastConvert.GetInstance.NumberFormatPoint("-5"))
        ' The dot is read as a thousands separator and the comma as the decimal mark, so
        ' "1.250,50" becomes 1250.5.
        Assert.Equal(1250.5, CastConvert.GetInstance.CDecimal_("1.250,50", 0))
    End Sub

    <Fact>
    Public Sub EProducersReceipt_ReadsAFractionalCurrencyRate()
        ' The rate in the JSON is fractional, so the property must keep 32.5 rather than round it
        ' to a whole number.
        Dim fis = Newtonsoft.Json.JsonConvert.DeserializeObject(Of EProducersReceipt)("{""documentCurrencyCode"":""USD"",""documentCurrencyRate"":32.5}")
        Assert.Equal(32.5D, fis.documentCurrencyRate)
    End Sub

    <Fact>
    Public Sub Aritmetik_YuvarlaMiktarKeepsThreePlaces()
        ' The value is rounded to three places with the final 5 rounded up. Banker's rounding
        ' would give 1.234 here instead.
        Assert.Equal(1.235D, Aritmetik.GetInstance.YuvarlaMiktar(1.2345D))
        Assert.Equal(2D, Aritmetik.GetInstance.YuvarlaMiktar(2D))
    End Sub

End Class
