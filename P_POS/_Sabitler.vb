''' <summary>
''' Provides price, cost and percentage arithmetic, discount-chain parsing and rounding through one
''' shared Aritmetik instance reached with GetInstance. The percentage functions come in inverse
''' pairs, so a marked-up or discounted value can be turned back into its base. EFaturaSabit exposes
''' fixed provider and document-type keys through its own single instance.
''' </summary>
Public Class Aritmetik
    Private Shared Instance As New Aritmetik
    Private Sub New()
    End Sub
    Public Shared Function GetInstance() As Aritmetik
        Return Instance
    End Function
    ''' <summary>
    ''' Marks cost up by a percentage: cost 80 at 25 gives 80 + 2000 / 100 = 100.
    ''' </summary>
    Public Function yuzdeMaliyet_FiyatVer(ByRef yuzde As Decimal, ByRef maliyet As Decimal) As Decimal
        Return maliyet + (maliyet * yuzde) / 100
    End Function

    ''' <summary>
    ''' Reverses the markup: price 118 at 18 gives 11800 / 118 = 100; a percentage of -100 divides
    ''' by zero.
    ''' </summary>
    Public Function yuzdeFiyat_MaliyetVer(ByRef yuzde As Decimal, ByRef fiyat As Decimal) As Decimal
        Return (fiyat * 100) / (yuzde + 100)
    End Function

    ''' <summary>
    ''' Derives the markup percentage: cost 80 and price 100 give 125 - 100 = 25; a zero cost throws
    ''' DivideByZeroException.
    ''' </summary>
    Public Function maliyetFiyat_YuzdeVer(ByRef maliyet As Decimal, ByRef fiyat As Decimal) As Decimal
        Return ((fiyat * 100) / maliyet) - 100
    End Function

    Public Function yuzdeFiyat_IndirimliFiyatVer(ByRef yuzde As Decimal, ByRef fiyat As Decimal) As Decimal
        Return fiyat - ((fiyat / 100) * yuzde)
    End Function

    ''' <summary>
    ''' Reverses a discount: 90 at 10 gives 9000 / 90 = 100; a percentage of 100 divides by zero.
    ''' </summary>
    Public Function yuzdeIndirimliFiyat_fiyatVer(ByRef yuzde As Decimal, ByRef indimlifiyat As Decimal) As Decimal
        Return (indimlifiyat * 100) / (100 - yuzde)
    End Function

    Public Function yuzdeFiyat_ArttirimliFiyatVer(ByRef yuzde As Decimal, ByRef fiyat As Decimal) As Decimal
        Return fiyat + ((fiyat / 100) * yuzde)
    End Function

    ''' <summary>
    ''' Drops entries whose CDec_ value (fallback 0) is not above zero and rejoins the rest with
    ''' "+", so "10+0+5" becomes "10+5"; blank input gives "".
    ''' </summary>
    Public Function IskontoDuzenle(ByRef gelen As String) As String
        If Not String.IsNullOrWhiteSpace(gelen) Then
            Dim newIskonto As String = String.Empty
            For Each item As String In Split(gelen, "+")
                If (CDec_(item, 0) > 0) Then
                    If Not String.IsNullOrWhiteSpace(newIskonto) Then newIskonto = newIskonto & "+" & item Else newIskonto = item
                End If
            Next

            Return newIskonto
        Else
            Return ""
        End If

    End Function
    ''' <summary>
    ''' Compounds a discount chain on a base of 100: "10+5" takes 100 to 90, then to 85.5, returning
    ''' 14.5. Blank input or "0" returns the default 0, and any exception resets the base so 0 is
    ''' returned.
    ''' </summary>
    Public Function IndirimYuzdesi(ByRef gelen As String) As Decimal
        If Not String.IsNullOrWhiteSpace(gelen) Then
            Dim str As String = gelen.Trim()
            Dim hata As Integer = 0
            If str <> hata.ToString Then
                Dim fiyat As Decimal
                Try
                    fiyat = 100
                    Dim dizi() As String = Split(gelen, "+")
                    hata = UBound(dizi)
                    For i As Integer = 0 To hata
                        Dim iskonto As Decimal = CDec_(dizi(i).Replace(",", ".").Trim(), 0)
                        If String.IsNullOrWhiteSpace(dizi(i)) Then Continue For
                        If fiyat > 0 Then
                            fiyat = fiyat - ((fiyat / 100) * iskonto)
                        ElseIf fiyat < 0 Then
                            fiyat = fiyat - iskonto
                        End If
                    Next
                Catch
                    fiyat = 100
                Finally
                    IndirimYuzdesi = 100 - fiyat
                End Try
            End If
        End If
    End Function
    Public Function Yuvarla(ByVal gelen As Decimal) As Decimal
        ' Rounds half up to a multiple of the step: with step 0.05, 1.23 / 0.05 + 0.5000001 =
        ' 25.1000001, floored to 25, times 0.05 gives 1.25.
        Return Math.Round(Math.Floor((gelen / YuvarlamaBoleniAlt) + 0.5000001) * YuvarlamaBoleniAlt, YuvarlamasayisiAlt).ToString("N" & YuvarlamasayisiAlt)
    End Function
    Public Function YuvarlaSatir(ByVal gelen As Decimal) As Decimal
        Return Math.Round(Math.Floor((gelen / YuvarlamBoleni) + 0.5000001) * YuvarlamBoleni, Yuvarlamasayisi).ToString("N" & Yuvarlamasayisi)
    End Function
    ''' <summary>
    ''' Rounds one place at a time, away from zero, from the value's current scale down to the
    ''' target, so 1.2345 with 2 becomes 1.235, then 1.24 rather than 1.23. Zero, and values whose
    ''' text holds no dot, come back unchanged.
    ''' </summary>
    Public Function XRound(ByVal sayi As Decimal, Optional ByVal kacaYuvarlanacak As Integer = 2) As Decimal
        If sayi <> 0 Then
            Dim i As Integer = sayi.ToString.LastIndexOf(".", StringComparison.Ordinal)
            If i > -1 Then
                Dim s As Integer = sayi.ToString.Length - (i + 1)
                If s > kacaYuvarlanacak Then
                    For k As Integer = s To kacaYuvarlanacak Step -1
                        sayi = Math.Round(sayi, k, MidpointRounding.AwayFromZero)
                    Next
                End If
            End If
        End If
        Return sayi
    End Function
End Class

Public Class EFaturaCariType
    Public Aliass As String
    Public Name As String
    Public Type As String
End Class
''' <summary>
''' The keys are instance fields, so they are read through GetInstance, since the constructor is
''' private.
''' </summary>
Friend Class EFaturaSabit
    Public ReadOnly S_DIGITAL_PLANET As String = "digitalplanet"
    Public ReadOnly S_EDM As String = "edm"
    Public ReadOnly S_TURKKEP As String = "turkkep"
    Public ReadOnly S_FORIBA As String = "foriba"
    Public ReadOnly S_KOLAY_SOFT As String = "kolaysoft"
    Public ReadOnly S_UYUM_SOFT As String = "uyumsoft"
    Public ReadOnly S_EFATURA As String = "EFATURA"
    Public ReadOnly S_EARSIV As String = "EARSIV"


    Private Shared ReadOnly Instance As New EFaturaSabit
    Private Sub New()
    End Sub
    Public Shared ReadOnly Property GetInstance As EFaturaSabit
        Get
            Return Instance
        End Get
    End Property
End Class
