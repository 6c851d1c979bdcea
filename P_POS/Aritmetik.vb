''' <summary>
''' Gathers price arithmetic behind one shared instance from GetInstance; no method keeps state
''' between calls. Markup helpers convert among cost, price and percentage, so 20 percent on cost 50
''' gives 60, and 60 back gives 6000/120 = 50; discount helpers apply or reverse a percentage cut.
''' Chained discount strings such as "10+20" are cleaned of non-positive terms or compounded, 100
''' becoming 90 then 72, so 28 is returned. Yuvarla and YuvarlaSatir round half up to a step and
''' digit count read from Sabitler; XRound rounds one digit at a time, turning 1.2345 into 1.235
''' then 1.24.
''' </summary>
Public Class Aritmetik
    Private Shared Instance As New Aritmetik()
    Private Sub New()
    End Sub
    Public Shared Function GetInstance() As Aritmetik
        Return Instance
    End Function

    Public Function yuzdeMaliyet_FiyatVer(ByRef yuzde As Decimal, ByRef maliyet As Decimal) As Decimal
        Return maliyet + (maliyet * yuzde / 100)
    End Function
    Public Function yuzdeFiyat_MaliyetVer(ByRef yuzde As Decimal, ByRef fiyat As Decimal) As Decimal
        Return CDec((fiyat * 100) / (yuzde + 100))
    End Function
    Public Function maliyetFiyat_YuzdeVer(ByRef maliyet As Decimal, ByRef fiyat As Decimal) As Decimal
        Return (((fiyat * 100) / maliyet) - 100)
    End Function

    Public Function yuzdeFiyat_IndirimliFiyatVer(ByRef yuzde As Decimal, ByRef fiyat As Decimal) As Decimal
        Return fiyat - ((fiyat / 100) * yuzde)
    End Function
    Public Function yuzdeIndirimliFiyat_fiyatVer(ByRef yuzde As Decimal, ByRef indimlifiyat As Decimal) As Decimal
        Return (indimlifiyat * 100) / (100 - yuzde)
    End Function

    Public Function yuzdeFiyat_ArttirimliFiyatVer(ByRef yuzde As Decimal, ByRef fiyat As Decimal) As Decimal
        Return fiyat + ((fiyat / 100) * yuzde)
    End Function

    Public Function IskontoDuzenle(ByRef gelen As String) As String
        Dim donenDeger As String
        If gelen.Trim() <> "" Then
            Dim temp As String = String.Empty
            For Each Deger As String In Split(gelen, "+")
                If Sabitler.CDec_(Deger, 0D) > 0 Then
                    If temp <> "" Then
                        temp = temp & "+" & Deger
                    Else
                        temp = Deger
                    End If
                End If
            Next
            donenDeger = temp
        Else
            donenDeger = ""
        End If
        Return donenDeger
    End Function
    Public Function indirim_yuzdesi(ByRef gelen As String) As Decimal
        Dim donenDeger As Decimal
        Dim toplamIskonto As Decimal
        If gelen.Trim() <> "" Then
            Dim temizGelen As String = gelen.Trim()
            Dim uzunluk As Integer = 0
            If temizGelen <> uzunluk.ToString() Then
                Try
                    toplamIskonto = 100.0
                    Dim iskontolar As String() = Split(gelen, "+")
                    uzunluk = UBound(iskontolar)
                    For i As Integer = 0 To uzunluk
                        Dim deger As Decimal = Sabitler.CDec_(iskontolar(i).Replace(",", ".").Trim, 0D)
                        If iskontolar(i).Trim() <> "" Then
                            If toplamIskonto > 0 Then
                                toplamIskonto = toplamIskonto - ((toplamIskonto / 100) * deger)
                            ElseIf toplamIskonto < 0 Then
                                toplamIskonto = toplamIskonto - deger
                            End If
                        End If
                    Next
                Catch ex As Exception
                    toplamIskonto = 100.0
                Finally
                    donenDeger = 100D - toplamIskonto
                End Try
            End If
        End If
        Return donenDeger
    End Function

    Public Function Yuvarla(ByVal gelen As Decimal) As Decimal
        Return CDec(Math.Round(Math.Floor(Convert.ToDouble(gelen / Sabitler.YuvarlamaBoleniAlt) + 0.5000001) * Convert.ToDouble(Sabitler.YuvarlamaBoleniAlt), Sabitler.YuvarlamasayisiAlt).ToString("N" & Sabitler.YuvarlamasayisiAlt))
    End Function
    Public Function YuvarlaSatir(ByVal gelen As Decimal) As Decimal
        Return CDec(Math.Round(Math.Floor(Convert.ToDouble(gelen / Sabitler.YuvarlamBoleni) + 0.5000001) * Convert.ToDouble(Sabitler.YuvarlamBoleni), Sabitler.Yuvarlamasayisi).ToString("N" & Sabitler.Yuvarlamasayisi))
    End Function

    Public Function XRound(ByVal sayi As Decimal, Optional ByVal kacaYuvarlanacak As Integer = 2) As Decimal
        If sayi <> 0 Then
            Dim r As Integer = sayi.ToString(System.Globalization.CultureInfo.InvariantCulture).LastIndexOf(".", StringComparison.Ordinal)
            If r > -1 Then
                Dim fark As Integer = sayi.ToString(System.Globalization.CultureInfo.InvariantCulture).Length - (r + 1)
                If fark > kacaYuvarlanacak Then
                    For i As Integer = fark To kacaYuvarlanacak Step -1
                        sayi = Math.Round(sayi, i, MidpointRounding.AwayFromZero)
                    Next
                End If
            End If
        End If
        Return sayi
    End Function
End Class
