''' <summary>
''' Utility's conversion functions, the same rules as P_POS's Sabitler ones: anything that is not a
''' number (or date) gives the default.
''' </summary>
Friend Module Cevirme

    ''' <summary>When set, CastConvert.CDecimal_ rounds to two places the shop way (halves away from zero).</summary>
    Friend ROUND_SHOP As Boolean = False

    Friend Function RoundShop(ByVal data As Object) As Double
        Return Math.Round(CDbl(CDec_(data, 0D)), 2, MidpointRounding.AwayFromZero)
    End Function

    Friend Function CDec_(ByVal gelen As Object, Optional ByVal defaultDeger As Decimal = 0) As Decimal
        If IsNumeric(gelen) Then
            Return CDec(gelen)
        Else
            Return defaultDeger
        End If
    End Function

    ''' <summary>Booleans by their text: True gives 1 and False gives 0.</summary>
    Friend Function CInt_(ByVal gelen As Object, Optional ByVal defaultDeger As Integer = 0) As Integer
        If IsNumeric(gelen) Then
            If UCase(gelen.ToString()) = UCase("False") Then
                Return 0
            ElseIf UCase(gelen.ToString()) = UCase("True") Then
                Return 1
            Else
                Return CInt(gelen)
            End If
        Else
            Return defaultDeger
        End If
    End Function

    Friend Function Clng_(ByVal gelen As Object, Optional ByVal defaultDeger As Long = 0) As Long
        If IsNumeric(gelen) Then
            Return CLng(gelen)
        Else
            Return defaultDeger
        End If
    End Function

    Friend Function CBool_(ByVal gelen As Object, Optional ByVal defaultDeger As Boolean = False) As Boolean
        If (Not IsNothing(gelen)) Then
            If (IsNumeric(gelen) AndAlso (CInt(gelen) = 0 Or CInt(gelen) = 1)) Then
                Return CBool(gelen)
            ElseIf UCase(gelen.ToString()) = UCase("False") Then
                Return False
            ElseIf UCase(gelen.ToString()) = UCase("True") Then
                Return True
            Else
                Return defaultDeger
            End If
        Else
            Return defaultDeger
        End If
    End Function

    ''' <summary>Util.IlkTarih for anything IsDate rejects, including Nothing and DBNull.</summary>
    Friend Function CDate_(ByVal gelen As Object) As Date
        If IsDate(gelen) Then
            Return CDate(gelen)
        Else
            Return Util.IlkTarih
        End If
    End Function

End Module
