' Generic extension helpers that test membership in a list of values and turn loosely typed values
' into Integer, Boolean, Decimal, Double, Long or Date, returning a default when the IsNumeric or
' IsDate check fails. Numeric and date results come from Visual Basic's implicit conversion of the
' value's string form.
Imports P_POS
Namespace Global.QUALALIA
Module Extensions
    <System.Runtime.CompilerServices.Extension>
    Public Function [In](Of T)(ByVal value As T, ParamArray collectionValues() As T) As Boolean
        Return collectionValues.Contains(value)
    End Function

    <System.Runtime.CompilerServices.Extension>
    Public Function ToInteger(Of T)(ByVal value As T, Optional ByVal defaultValue As Integer = 0) As Integer
        If IsNumeric(value) Then
            Dim degerim As Integer
            ' IsNumeric accepts Boolean values, whose text is True or False, so they map to 1 and
            ' 0 here. Other text is converted with rounding, so 12.6 gives 13, and values outside
            ' the Integer range throw.
            If UCase(value.ToString) = UCase("False") Then
                degerim = 0
            ElseIf UCase(value.ToString) = UCase("True") Then
                degerim = 1
            Else
                degerim = value.ToString
            End If

            Return degerim
        Else
            Return defaultValue
        End If
    End Function
    <System.Runtime.CompilerServices.Extension>
    Public Function ToBoolen(Of T)(ByVal value As T, Optional ByVal defaultValue As Boolean = False) As Boolean
        If IsNothing(value) Then
            Return defaultValue
        ElseIf (IsNumeric(value) AndAlso value.Equals(0)) Or value.Equals(1) Then
            Return value.ToString

        ElseIf value.ToString.ToUpper.Equals("FALSE".ToUpper) Then
            Return False
        ElseIf value.ToString.ToUpper.Equals("TRUE".ToUpper) Then
            Return True
        Else
            Return defaultValue
        End If
    End Function

    <System.Runtime.CompilerServices.Extension>
    Public Function ToDecimal(Of T)(ByVal value As T, Optional ByVal defaultValue As Decimal = 0) As Decimal
        If IsNumeric(value) Then
            Return value.ToString
        Else
            Return defaultValue
        End If
    End Function
    <System.Runtime.CompilerServices.Extension>
    Public Function ToDouble(Of T)(ByVal value As T, Optional ByVal defaultValue As Double = 0) As Double
        If IsNumeric(value) Then
            Return value.ToString
        Else
            Return defaultValue
        End If
    End Function
    <System.Runtime.CompilerServices.Extension>
    Public Function ToLong(Of T)(ByVal value As T, Optional ByVal defaulValue As Long = 0) As Long
        If IsNumeric(value) Then
            Return value.ToString
        Else
            Return defaulValue
        End If
    End Function

    <System.Runtime.CompilerServices.Extension>
    Public Function ToDate(Of T)(ByVal value As T) As Date
        If IsDate(value) Then
            Return value.ToString
        Else
            Return Sabitler.IlkTarih
        End If
    End Function
    <System.Runtime.CompilerServices.Extension>
    Public Function ToDateShort(Of T)(ByVal value As T) As Date
        If IsDate(value) Then
            ' The round trip through ToShortDateString drops the time of day, so 5 March 14:30
            ' becomes 5 March at midnight; the fallback does the same to Sabitler.IlkTarih.
            Dim kisaTarih = CDate(value.ToString).ToShortDateString
            Return kisaTarih
        Else
            Return Sabitler.IlkTarih.ToShortDateString
        End If

    End Function

End Module
End Namespace
