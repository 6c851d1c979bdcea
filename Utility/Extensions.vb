Module Extensions

    ''' <summary>
    ''' Solda yazan değer(value) sağdaki array adet içinde var mı yok mu?
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Public Function [In](Of T)(ByVal value As T, ByVal ParamArray collectionValues() As T) As Boolean
        ' Uses the type's default equality, which is exact and case-sensitive for strings. An
        ' empty list gives False.
        Return collectionValues.Contains(value)
    End Function

    ''' <summary>
    ''' <para>Veri tipini INTEGER'a çevirir</para>
    ''' <para>nothing ile çağrılırsa default sıfır(0)gelir.</para>
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Public Function ToInteger(Of T)(ByVal value As T, Optional ByVal defaultValue As Integer = 0) As Integer
        ' Booleans pass IsNumeric, so their text is mapped here and True gives 1, whereas
        ' CInt(True) gives -1. Other text goes through CInt, which rounds halves to even ("2.5"
        ' gives 2) and throws outside the Integer range.
        If IsNumeric(value) Then
            If UCase(value.ToString) = UCase("False") Then
                ToInteger = 0
            ElseIf UCase(value.ToString) = UCase("True") Then
                ToInteger = 1
            Else
                ToInteger = CInt(value.ToString)
            End If
        Else
            ToInteger = defaultValue
        End If
    End Function

    ''' <summary>
    ''' Enum değerini integer çevirir
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Public Function GetEnumInt(Of T)(ByVal enumVal As T) As Integer
        ' Throws OverflowException for enum values outside the Int32 range.
        Return Convert.ToInt32(enumVal)
    End Function

    <System.Runtime.CompilerServices.Extension>
    Public Function LikeIn(Of T)(ByVal value As T, ParamArray collectionValues() As T) As Boolean
        ' This is an ordinal, case-sensitive substring test, so "E-ARSIV".LikeIn("ARS") is True.
        ' An empty string in the list matches any value.
        Return collectionValues.Any(Function(collectionValue) value.ToString.Contains(collectionValue.ToString))
    End Function

    ''' <summary>
    ''' NULL, Empty yada space olmasın döner true
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Public Function [NotEmpty](Of T)(ByVal value As T) As Boolean
        ' Always returns the opposite of IsEmpty. Numeric zero counts as not empty.
        If IsNothing(value) Then Return False
        Return Not String.IsNullOrWhiteSpace(value.ToString)
    End Function

    ''' <summary>
    ''' nothing, space yada boş ise true döndürür...
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Public Function [IsEmpty](Of T)(ByVal value As T) As Boolean
        If IsNothing(value) Then Return True
        Return String.IsNullOrWhiteSpace(value.ToString)
    End Function


    ''' <summary>
    ''' Verideki string'i True/False olarak, 1/0 olarak yada gerçek Boolean olarak işler. diğerlerinde defaultu döner.
    ''' default değeri false dur.
    ''' büyük küçük harf durumu yoktur.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Public Function [ToBoolen](Of T)(ByVal value As T, Optional ByVal defaultValue As Boolean = False) As Boolean
        If Not IsNothing(value) Then
            ' Any numeric 0 or 1, whether text or a numeric type, matches here. Other numbers fall
            ' through to the text checks and end at the default.
            Dim sayi As Double
            If IsNumeric(value) AndAlso Double.TryParse(value.ToString, sayi) AndAlso (sayi = 0 OrElse sayi = 1) Then
                ToBoolen = (sayi = 1)
            ElseIf value.ToString.ToUpper.Equals("FALSE".ToUpper) Then
                ToBoolen = False
            ElseIf value.ToString.ToUpper.Equals("TRUE".ToUpper) Then
                ToBoolen = True
            Else
                ToBoolen = defaultValue
            End If
        Else
            ToBoolen = defaultValue
        End If
    End Function

    ''' <summary>
    ''' <para>Veri tipini DECIMAL'a çevirir</para>
    ''' <para>nothing ile çağrılırsa default sıfır(0)gelir.</para>
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Public Function [ToDecimal](Of T)(ByVal value As T, Optional ByVal defaultValue As Decimal = 0D) As Decimal
        If IsNumeric(value) Then
            ' The text is parsed with the current culture, so that culture's decimal separator
            ' applies.
            ToDecimal = CDec(value.ToString)
        Else
            ToDecimal = defaultValue
        End If
    End Function

    ''' <summary>
    ''' <para>Veri tipini DOUBLE'a çevirir</para>
    ''' <para>nothing ile çağrılırsa default sıfır(0)gelir.</para>
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Public Function ToDouble(Of T)(ByVal value As T, Optional ByVal defaultValue As Double = 0R) As Double
        If IsNumeric(value) Then
            ToDouble = CDbl(value.ToString)
        Else
            ToDouble = defaultValue
        End If
    End Function

    ''' <summary>
    ''' <para>Veri tipini LONG'a çevirir</para>
    ''' <para>nothing ile çağrılırsa default sıfır(0)gelir.</para>
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Public Function ToLong(Of T)(ByVal value As T, Optional ByVal defaulValue As Long = 0L) As Long
        If IsNumeric(value) Then
            ' CLng rounds halves to even and throws outside the Long range.
            ToLong = CLng(value.ToString)
        Else
            ToLong = defaulValue
        End If
    End Function
    ''' <summary>
    ''' ilk tarih (01,01,1753) default olarak donduruluyor...
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Public Function ToDate(Of T)(ByVal value As T) As Date
        If IsDate(value) Then
            ToDate = CDate(value.ToString)
        Else
            ToDate = Util.IlkTarih
        End If
    End Function

    ''' <summary>
    ''' Tarihin sadece Date alanını gün/ay/yıl elde eder.
    ''' Saat alanı default 00:00:00 aktarılır.
    ''' ilk tarih (01,01,1753) default olarak donduruluyor...
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Public Function ToDateShort(Of T)(ByVal value As T) As Date
        If IsDate(value) Then
            ' The time is dropped by round-tripping through the current culture's short date text.
            ToDateShort = CDate(CDate(value.ToString).ToShortDateString)
        Else
            ToDateShort = CDate(Util.IlkTarih.ToShortDateString)
        End If
    End Function

    ''' <summary>
    ''' Turpak tarihini sistem tarihine çevirir.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Public Function ToDateTurpak(Of T)(ByVal value As T) As Date
        ' Expects a 4-digit year, a 2-digit month and a 2-digit day, then an optional 2-digit
        ' hour, minute and second. A length of 10 adds the hour only, and an odd trailing digit is
        ' ignored. Non-digits throw FormatException, and impossible dates throw from DateTime.
        Const min As Integer = 8
        ' Length is measured on the trimmed text but the fields are cut from the untrimmed text,
        ' so leading spaces shift every field.
        Dim uzunluk As Integer = value.ToString.Trim.Length
        If uzunluk < min Then Throw New ArgumentException("value uzunluğu ENAZ 8 karekter olmalı")
        Dim yil As Integer = Integer.Parse(value.ToString.Substring(0, 4))
        Dim ay As Integer = Integer.Parse(value.ToString.Substring(4, 2))
        Dim gun As Integer = Integer.Parse(value.ToString.Substring(6, 2))
        Dim saat As Integer = If(uzunluk >= 10, Integer.Parse(value.ToString.Substring(8, 2)), 0)
        Dim dakika As Integer = If(uzunluk >= 12, Integer.Parse(value.ToString.Substring(10, 2)), 0)
        Dim saniye As Integer = If(uzunluk >= 14, Integer.Parse(value.ToString.Substring(12, 2)), 0)
        Return New DateTime(yil, ay, gun, saat, dakika, saniye)
    End Function

    <System.Runtime.CompilerServices.Extension>
    Public Function ToDateDayName(Of T)(ByVal value As T) As String
        If IsDate(value) Then
            ToDateDayName = Globalization.CultureInfo.CurrentCulture.DateTimeFormat.GetDayName(CDate(value.ToString).DayOfWeek)
        Else
            ToDateDayName = String.Empty
        End If
    End Function

    <System.Runtime.CompilerServices.Extension>
    Public Function TrimControlChar(Of T)(ByVal value As T) As String
        Dim aValue As String = value.ToString
        ' Removes control characters anywhere in the text, not only at the ends, so "A\tB\r\n"
        ' gives "AB".
        Return New String(aValue.Where(Function(c) Not Char.IsControl(c)).ToArray())
    End Function

End Module
