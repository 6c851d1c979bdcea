Imports Extensions

''' <summary>The rules of the shared Extensions module that P_POS, 008 and 009 rely on.</summary>
Public Class ExtensionsTests

    <Fact>
    Public Sub ExNotEmpty_TreatsNothingDbNullAndBlankAsEmpty()
        ' Nothing and DBNull are empty, whitespace-only text is empty, and the number 0 counts as
        ' not empty.
        Assert.False(CStr(Nothing).ExNotEmpty)
        Assert.False(DBNull.Value.ExNotEmpty)
        Assert.True("  ".ExEmpty)
        Assert.True(0.ExNotEmpty)
        ' The overload with an argument returns that fallback only when the receiver is empty.
        Assert.Equal("Türkiye", "".ExNotEmpty("Türkiye"))
        Assert.Equal("Almanya", "Almanya".ExNotEmpty("Türkiye"))
    End Sub

    <Fact>
    Public Sub ExToCash_GivesCentsRoundedHalfUp()
        ' 12.345 is 1234.5 cents, and rounding half up gives 1235 as a UInteger.
        Assert.Equal(1235UI, 12.345D.ExToCash)
        Assert.Equal("000000001235", 12.345D.ExToCash.ToString.ExMid(1, 12).PadLeft(12, "0"c))
    End Sub

    <Fact>
    Public Sub ExCheckBelgeNo_WantsSeriesYearAndNumber()
        ' The number is a 3-letter series, a 4-digit year and a 9-digit number (16 characters); a
        ' number of all zeros fails, and so do 15 characters.
        Assert.True("ABC2024000000001".ExCheckBelgeNo)
        Assert.False("ABC2024000000000".ExCheckBelgeNo)
        Assert.False("ABC202400000001".ExCheckBelgeNo)
    End Sub

    <Fact>
    Public Sub ExIsTelefonMobil_AcceptsTurkishMobileForms()
        Assert.True("0 (532) 123 45 67".ExIsTelefonMobil)
        Assert.True("+90 532 123 45 67".ExIsTelefonMobil)
        ' The 0212 prefix is a landline, so it is rejected.
        Assert.False("0212 123 45 67".ExIsTelefonMobil)
    End Sub

    <Fact>
    Public Sub CompositeIds_SplitIntoParts()
        ' In "123|456", ExId gives the first part and ExToArrayList(1) gives the second.
        Assert.Equal(123L, "123|456".ExId.ToLong(0))
        Assert.Equal(456L, "123|456".ExToArrayList(1).ToLong(0))
    End Sub

    <Fact>
    Public Sub TrimControlCharN_KeepsNothing()
        Assert.Null(CStr(Nothing).TrimControlCharN)
        ' Tab, CR and LF are removed, while Nothing stays Nothing rather than becoming "".
        Assert.Equal("AB", ("A" & vbTab & "B" & vbCrLf).TrimControlCharN)
    End Sub

    <Fact>
    Public Sub GetirLoginValid_NeedsATokenUnderFiftyMinutesOld()
        Dim yok As Utility.GetirLoginResult = Nothing
        ' Validity needs a non-empty token and a changedAt less than fifty minutes old; an unset
        ' result fails.
        Assert.False(yok.Valid)
        Assert.True(New Utility.GetirLoginResult With {.token = "t"}.Valid)
        Assert.False(New Utility.GetirLoginResult With {.token = "t", .changedAt = Date.Now.AddMinutes(-50)}.Valid)
        Assert.False(New Utility.GetirLoginResult With {.token = ""}.Valid)
    End Sub

End Class
