''' <summary>
''' Price, percentage and rounding arithmetic (Utility's copy of P_POS's Aritmetik). The rounding
''' settings default to two places; the program sets them from its company settings.
''' </summary>
Public Class Aritmetik
    Private Shared Instance As New Aritmetik()
    Private Sub New()
    End Sub
    Public Shared Function GetInstance() As Aritmetik
        Return Instance
    End Function

    ''' <summary>Decimal places of line amounts (POS_YUVARLAM_HANESI).</summary>
    Public Shared Yuvarlamasayisi As Integer = 2
    ''' <summary>Decimal places of totals (POS_ALT_YUVARLAM_HANESI).</summary>
    Public Shared YuvarlamasayisiAlt As Integer = 2
    ''' <summary>Rounding step of line amounts, e.g. 0.01 for two places.</summary>
    Public Shared YuvarlamBoleni As Decimal = 0.01D
    ''' <summary>Rounding step of totals.</summary>
    Public Shared YuvarlamaBoleniAlt As Decimal = 0.01D

    ''' <summary>
    ''' Cost plus markup, e.g. cost 80 and 25 percent give 80 + 20 = 100; the ByRef arguments are
    ''' not changed.
    ''' </summary>
    Public Function yuzdeMaliyet_FiyatVer(ByRef yuzde As Decimal, ByRef maliyet As Decimal) As Decimal
        Return maliyet + (maliyet * yuzde / 100)
    End Function
    Public Function yuzdeFiyat_MaliyetVer(ByRef yuzde As Decimal, ByRef fiyat As Decimal) As Decimal
        ' Reverses the markup, e.g. price 100 at 25 percent gives 10000 / 125 = 80; a yuzde of
        ' -100 divides by zero and throws.
        Return (fiyat * 100) / (yuzde + 100)
    End Function
    Public Function maliyetFiyat_YuzdeVer(ByRef maliyet As Decimal, ByRef fiyat As Decimal) As Decimal
        ' Markup percent, e.g. cost 80 and price 100 give 125 - 100 = 25; a zero cost throws.
        Return (((fiyat * 100) / maliyet) - 100)
    End Function

    Public Function yuzdeFiyat_IndirimliFiyatVer(ByRef yuzde As Decimal, ByRef fiyat As Decimal) As Decimal
        Return fiyat - ((fiyat / 100) * yuzde)
    End Function
    Public Function yuzdeIndirimliFiyat_fiyatVer(ByRef yuzde As Decimal, ByRef indimlifiyat As Decimal) As Decimal
        ' Reverses a discount, e.g. 180 at 10 percent gives 18000 / 90 = 200; a yuzde of 100
        ' throws.
        Return (indimlifiyat * 100) / (100 - yuzde)
    End Function

    Public Function yuzdeFiyat_ArttirimliFiyatVer(ByRef yuzde As Decimal, ByRef fiyat As Decimal) As Decimal
        Return fiyat + ((fiyat / 100) * yuzde)
    End Function

    Public Function IskontoDuzenle(ByRef gelen As String) As String
        Return Util.IskontoDuzenle(gelen)
    End Function
    Public Function indirim_yuzdesi(ByRef gelen As String) As Decimal
        Return Util.IndirimYuzdesi(gelen)
    End Function

    Public Function Yuvarla(ByVal gelen As Decimal) As Decimal
        ' Divides by the step, adds just over half, floors, then multiplies back, e.g. 12.345
        ' gives 1234.5 + 0.5000001, floored to 1235, so 12.35; halves go upward, so -12.345 gives
        ' -12.34. The "N" text is parsed back by CDec.
        Return CDec(Math.Round(Math.Floor(Convert.ToDouble(gelen / YuvarlamaBoleniAlt) + 0.5000001) * Convert.ToDouble(YuvarlamaBoleniAlt), YuvarlamasayisiAlt).ToString("N" & YuvarlamasayisiAlt))
    End Function
    Public Function YuvarlaSatir(ByVal gelen As Decimal) As Decimal
        ' The same steps as Yuvarla, but with the line settings YuvarlamBoleni and
        ' Yuvarlamasayisi.
        Return CDec(Math.Round(Math.Floor(Convert.ToDouble(gelen / YuvarlamBoleni) + 0.5000001) * Convert.ToDouble(YuvarlamBoleni), Yuvarlamasayisi).ToString("N" & Yuvarlamasayisi))
    End Function

    ''' <summary>Decimal places of quantities.</summary>
    Public Shared YuvarlamasayisiMiktar As Integer = 3

    ''' <summary>Rounds a quantity to YuvarlamasayisiMiktar places, halves away from zero.</summary>
    Public Function YuvarlaMiktar(ByVal gelen As Decimal) As Decimal
        Return Math.Round(gelen, YuvarlamasayisiMiktar, MidpointRounding.AwayFromZero)
    End Function

    Public Function XRound(ByVal sayi As Decimal, Optional ByVal kacaYuvarlanacak As Integer = 2) As Decimal
        If sayi <> 0 Then
            ' Counts the digits after the last "." in the text, so text without a "." comes back
            ' unchanged.
            Dim noktaYeri As Integer = sayi.ToString.LastIndexOf(".", StringComparison.Ordinal)
            If noktaYeri > -1 Then
                Dim fark As Integer = sayi.ToString.Length - (noktaYeri + 1)
                If fark > kacaYuvarlanacak Then
                    ' Rounds one place at a time from the last digit, so 1.2345 to two places goes
                    ' to 1.235 and then 1.24, where rounding straight to two places would give
                    ' 1.23.
                    For i As Integer = fark To kacaYuvarlanacak Step -1
                        sayi = Math.Round(sayi, i, MidpointRounding.AwayFromZero)
                    Next
                End If
            End If
        End If
        Return sayi
    End Function
End Class
