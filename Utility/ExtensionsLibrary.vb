Imports System.Collections
Imports System.Runtime.CompilerServices
Imports System.Text
Imports Newtonsoft.Json

Namespace Global.Extensions

    ''' <summary>
    ''' The company's shared extension methods, used through "Imports Extensions" by P_POS, 008 and 009.
    ''' The conversion members hand the work to Utility's own Friend Extensions module.
    ''' </summary>
    Public Module Extensions

        ''' <summary>Nothing, DBNull, empty or white space text counts as empty; numeric zero does not.</summary>
        <Extension>
        Public Function ExNotEmpty(Of T)(ByVal value As T) As Boolean
            If IsNothing(value) OrElse TypeOf value Is DBNull Then Return False
            Return Not String.IsNullOrWhiteSpace(value.ToString)
        End Function

        ''' <summary>Returns value when it is not empty, else defaultValue.</summary>
        <Extension>
        Public Function ExNotEmpty(ByVal value As String, ByVal defaultValue As String) As String
            Return If(ExNotEmpty(Of String)(value), value, defaultValue)
        End Function

        <Extension>
        Public Function ExEmpty(Of T)(ByVal value As T) As Boolean
            Return Not ExNotEmpty(value)
        End Function

        <Extension>
        Public Function ExNotEmptyList(ByVal value As IEnumerable) As Boolean
            If IsNothing(value) Then Return False
            Return value.GetEnumerator().MoveNext()
        End Function

        <Extension>
        Public Function ExEmptyList(ByVal value As IEnumerable) As Boolean
            Return Not ExNotEmptyList(value)
        End Function

        <Extension>
        Public Function ExNotEmptyArray(ByVal value As IEnumerable) As Boolean
            Return ExNotEmptyList(value)
        End Function

        ''' <summary>True when the set holds a first table with at least one row.</summary>
        <Extension>
        Public Function ExNotEmptyDataSet(ByVal value As DataSet) As Boolean
            Return Not IsNothing(value) AndAlso value.Tables.Count > 0 AndAlso value.Tables(0).Rows.Count > 0
        End Function

        ''' <summary>Cache key of a value: its text for simple values, its JSON for objects.</summary>
        <Extension>
        Public Function ExCacheKeyString(Of T)(ByVal value As T) As String
            If IsNothing(value) Then Return String.Empty
            If TypeOf value Is String OrElse value.GetType.IsPrimitive OrElse TypeOf value Is Decimal OrElse TypeOf value Is Date Then Return value.ToString
            Return value.GetType.FullName & ":" & JsonConvert.SerializeObject(value)
        End Function

        ''' <summary>Appends text and hands the builder back.</summary>
        <Extension>
        Public Function Add(ByVal sb As StringBuilder, ByVal value As String) As StringBuilder
            Return sb.Append(value)
        End Function

        ''' <summary>Appends a number or any other value as its text and hands the builder back.</summary>
        <Extension>
        Public Function Add(ByVal sb As StringBuilder, ByVal value As Object) As StringBuilder
            Return sb.Append(value)
        End Function

        ''' <summary>The text with the value put after it: "0850 555 12 12".Add("/") gives "0850 555 12 12/".</summary>
        <Extension>
        Public Function Add(ByVal text As String, ByVal value As String) As String
            Return text & value
        End Function

        ''' <summary>Amount in cents (kuruş), as the cash registers take it: 12.345 gives 1235.</summary>
        <Extension>
        Public Function ExToCash(ByVal value As Decimal) As UInteger
            Return CUInt(Math.Round(value * 100D, MidpointRounding.AwayFromZero))
        End Function

        ''' <summary>VB Mid on the text of value (1-based); Nothing gives an empty string.</summary>
        <Extension>
        Public Function ExMid(Of T)(ByVal value As T, ByVal start As Integer, ByVal length As Integer) As String
            If IsNothing(value) Then Return String.Empty
            Return Mid(value.ToString, start, length)
        End Function

        <Extension>
        Public Function ExEnumInt(Of T)(ByVal value As T) As Integer
            Return Convert.ToInt32(value)
        End Function

        ''' <summary>The value read as a TEnum member (by name when it is text), as an integer.</summary>
        <Extension>
        Public Function ExEnumInt(Of T, TEnum)(ByVal value As T) As Integer
            If TypeOf value Is String Then Return Convert.ToInt32([Enum].Parse(GetType(TEnum), CStr(CObj(value)), True))
            Return Convert.ToInt32([Enum].ToObject(GetType(TEnum), value))
        End Function

        <Extension>
        Public Function ExEnumString(Of T)(ByVal value As T) As String
            Return If(IsNothing(value), String.Empty, value.ToString)
        End Function

        <Extension>
        Public Function ExIsGuid(ByVal value As String) As Boolean
            Dim g As Guid
            Return Not IsNothing(value) AndAlso Guid.TryParse(value.Trim, g)
        End Function

        ''' <summary>
        ''' An e-document number: 3 letters or digits of series, the 4-digit year and a 9-digit order
        ''' number above zero, e.g. ABC2024000000001.
        ''' </summary>
        <Extension>
        Public Function ExCheckBelgeNo(ByVal value As String) As Boolean
            If IsNothing(value) Then Return False
            value = value.Trim
            If value.Length <> 16 Then Return False
            If Not value.Substring(0, 3).All(Function(c) Char.IsLetterOrDigit(c)) Then Return False
            If Not value.Substring(3).All(Function(c) c >= "0"c AndAlso c <= "9"c) Then Return False
            Dim yil = Integer.Parse(value.Substring(3, 4))
            Return yil >= 2000 AndAlso yil <= 2999 AndAlso Long.Parse(value.Substring(7)) > 0
        End Function

        ''' <summary>Removes control characters; Nothing stays Nothing.</summary>
        <Extension>
        Public Function TrimControlCharN(ByVal value As String) As String
            If IsNothing(value) Then Return Nothing
            Return New String(value.Where(Function(c) Not Char.IsControl(c)).ToArray())
        End Function

        <Extension>
        Public Function ExTrim(Of T)(ByVal value As T) As String
            If IsNothing(value) Then Return String.Empty
            Return value.ToString.Trim
        End Function

        <Extension>
        Public Function ExToString(Of T)(ByVal value As T) As String
            If IsNothing(value) Then Return String.Empty
            Return value.ToString
        End Function

        <Extension>
        Public Function ExTrue(ByVal value As Boolean) As Boolean
            Return value = True
        End Function

        <Extension>
        Public Function ExIsZero(Of T)(ByVal value As T) As Boolean
            If IsNothing(value) Then Return True
            Return IsNumeric(value) AndAlso CDec(CObj(value)) = 0D
        End Function

        ''' <summary>Runs of spaces become one space and the ends are trimmed.</summary>
        <Extension>
        Public Function ExTrimTwoSpace(ByVal value As String) As String
            If IsNothing(value) Then Return String.Empty
            While value.Contains("  ")
                value = value.Replace("  ", " ")
            End While
            Return value.Trim
        End Function

        ''' <summary>Tabs and line breaks become spaces.</summary>
        <Extension>
        Public Function ExReplaceTabAndEnter(ByVal value As String) As String
            If IsNothing(value) Then Return String.Empty
            Return value.Replace(vbCrLf, " ").Replace(vbCr, " ").Replace(vbLf, " ").Replace(vbTab, " ")
        End Function

        ''' <summary>Drops the vowels (sesli harfler): "Masa 12" gives "Ms 12".</summary>
        <Extension>
        Public Function ExTrimSesliKarekter(ByVal value As String) As String
            If IsNothing(value) Then Return String.Empty
            Const sesliler As String = "aeıioöuüAEIİOÖUÜ"
            Return New String(value.Where(Function(c) sesliler.IndexOf(c) < 0).ToArray()).Trim
        End Function

        ''' <summary>First letter of every word: "Ali Veli" gives "AV".</summary>
        <Extension>
        Public Function ExIlkHarfler(ByVal value As String) As String
            If IsNothing(value) Then Return String.Empty
            Return String.Concat(value.Split({" "c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(w) w.Substring(0, 1)))
        End Function

        ''' <summary>A Turkish mobile number: ten digits (after any 0 / 90 prefix) starting with 5.</summary>
        <Extension>
        Public Function ExIsTelefonMobil(ByVal value As String) As Boolean
            If IsNothing(value) Then Return False
            Dim rakam As New String(value.Where(Function(c) c >= "0"c AndAlso c <= "9"c).ToArray())
            If rakam.Length = 12 AndAlso rakam.StartsWith("90") Then rakam = rakam.Substring(2)
            If rakam.Length = 11 AndAlso rakam.StartsWith("0") Then rakam = rakam.Substring(1)
            Return rakam.Length = 10 AndAlso rakam.StartsWith("5")
        End Function

        ''' <summary>Splits a composite id such as "123|456" into its parts.</summary>
        <Extension>
        Public Function ExToArrayList(ByVal value As String) As List(Of String)
            If IsNothing(value) Then Return New List(Of String)
            Return value.Split({"|"c, "-"c, "_"c, ";"c}).ToList()
        End Function

        ''' <summary>The first part of a composite id.</summary>
        <Extension>
        Public Function ExId(ByVal value As String) As String
            If IsNothing(value) Then Return Nothing
            Return ExToArrayList(value)(0)
        End Function

        <Extension>
        Public Function ExHastableToString(ByVal value As Hashtable) As String
            If IsNothing(value) Then Return String.Empty
            Dim sb As New StringBuilder
            For Each de As DictionaryEntry In value
                sb.Append(" | ").Append(de.Key).Append(" : ").Append(If(IsNothing(de.Value), "", de.Value.ToString))
            Next
            Return sb.ToString
        End Function

        ''' <summary>Writes the value (text as it is, objects as JSON) to EntegrasyonLog\folder\id.txt.</summary>
        <Extension>
        Public Sub ExToFile(Of T)(ByVal value As T, ByVal id As String, ByVal folder As String)
            Dim klasor = IO.Path.Combine(Utility.Util.GetPath("EntegrasyonLog"), folder)
            IO.Directory.CreateDirectory(klasor)
            Dim text = If(TypeOf value Is String, CStr(CObj(value)), JsonConvert.SerializeObject(value, Formatting.Indented))
            IO.File.WriteAllText(IO.Path.Combine(klasor, id & ".txt"), text)
        End Sub

        ''' <summary>Writes the value (text as it is, objects as JSON) to the file path given.</summary>
        <Extension>
        Public Sub ExToFile(Of T)(ByVal value As T, ByVal path As String)
            Dim text = If(TypeOf value Is String, CStr(CObj(value)), JsonConvert.SerializeObject(value, Formatting.Indented))
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(IO.Path.GetFullPath(path)))
            IO.File.WriteAllText(path, text)
        End Sub

        <Extension>
        Public Function ExToDateYYYMMDD(ByVal value As Date) As String
            Return value.ToString("yyyyMMdd")
        End Function

        ''' <summary>Reads yyyyMMddHHmmss, yyyyMMddHHmm, yyyyMMdd or the current culture's date text; else 01.01.1753.</summary>
        <Extension>
        Public Function ExToDateFromString(ByVal value As String) As Date
            Dim d As Date
            If IsNothing(value) Then Return Utility.Util.IlkTarih
            If Date.TryParseExact(value.Trim, {"yyyyMMddHHmmss", "yyyyMMddHHmm", "yyyyMMdd"}, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then Return d
            If Date.TryParse(value.Trim, d) Then Return d
            Return Utility.Util.IlkTarih
        End Function

        <Extension>
        Public Function ExToDateDayName(Of T)(ByVal value As T) As String
            Return Utility.Extensions.ToDateDayName(value)
        End Function

        <Extension>
        Public Function [In](Of T)(ByVal value As T, ByVal ParamArray collectionValues() As T) As Boolean
            Return Utility.Extensions.In(value, collectionValues)
        End Function

        <Extension>
        Public Function NotIn(Of T)(ByVal value As T, ByVal ParamArray collectionValues() As T) As Boolean
            Return Not Utility.Extensions.In(value, collectionValues)
        End Function

        <Extension>
        Public Function LikeIn(Of T)(ByVal value As T, ByVal ParamArray collectionValues() As T) As Boolean
            Return Utility.Extensions.LikeIn(value, collectionValues)
        End Function

        ''' <summary>True when the text is neither Nothing nor "".</summary>
        <Extension>
        Public Function IsNotNullAndEmpty(ByVal value As String) As Boolean
            Return Not String.IsNullOrEmpty(value)
        End Function

        ''' <summary>The first letter upper case and the rest lower case: "MERKEZ GRUP" gives "Merkez grup".</summary>
        <Extension>
        Public Function FirstUppercase(ByVal value As String) As String
            If String.IsNullOrEmpty(value) Then Return value
            Return value.Substring(0, 1).ToUpper() & value.Substring(1).ToLower()
        End Function

        ''' <summary>True when both lists hold the same values, in any order.</summary>
        <Extension>
        Public Function EqualList(ByVal value As List(Of Long), ByVal other As List(Of Long)) As Boolean
            If value Is Nothing OrElse other Is Nothing Then Return value Is other
            Return value.Count = other.Count AndAlso value.OrderBy(Function(x) x).SequenceEqual(other.OrderBy(Function(x) x))
        End Function

        ''' <summary>Doubles each single quote so the text can stand inside a SQL string literal.</summary>
        <Extension>
        Public Function ReplaceTirnak(ByVal value As String) As String
            Return value.Replace("'", "''")
        End Function

        ''' <summary>The integer value of an enum member.</summary>
        <Extension>
        Public Function IntValue(Of T)(ByVal value As T) As Integer
            Return ExEnumInt(value)
        End Function

        ''' <summary>
        ''' A Getir login is used while it holds a token and is under 50 minutes old, the window
        ''' GetirLogin reuses a login in; Nothing is not valid.
        ''' </summary>
        <Extension>
        Public Function Valid(ByVal login As Utility.GetirLoginResult) As Boolean
            Return Not IsNothing(login) AndAlso login.token.NotEmpty AndAlso DateDiff(DateInterval.Minute, login.changedAt, Date.Now) < 50
        End Function

        <Extension>
        Public Function NotEmpty(Of T)(ByVal value As T) As Boolean
            Return Utility.Extensions.NotEmpty(value)
        End Function

        <Extension>
        Public Function IsEmpty(Of T)(ByVal value As T) As Boolean
            Return Utility.Extensions.IsEmpty(value)
        End Function

        <Extension>
        Public Function ToInteger(Of T)(ByVal value As T, Optional ByVal defaultValue As Integer = 0) As Integer
            Return Utility.Extensions.ToInteger(value, defaultValue)
        End Function

        <Extension>
        Public Function ToLong(Of T)(ByVal value As T, Optional ByVal defaulValue As Long = 0L) As Long
            Return Utility.Extensions.ToLong(value, defaulValue)
        End Function

        <Extension>
        Public Function ToDecimal(Of T)(ByVal value As T, Optional ByVal defaultValue As Decimal = 0D) As Decimal
            Return Utility.Extensions.ToDecimal(value, defaultValue)
        End Function

        <Extension>
        Public Function ToDouble(Of T)(ByVal value As T, Optional ByVal defaultValue As Double = 0R) As Double
            Return Utility.Extensions.ToDouble(value, defaultValue)
        End Function

        <Extension>
        Public Function ToBoolen(Of T)(ByVal value As T, Optional ByVal defaultValue As Boolean = False) As Boolean
            Return Utility.Extensions.ToBoolen(value, defaultValue)
        End Function

        <Extension>
        Public Function ToDate(Of T)(ByVal value As T) As Date
            Return Utility.Extensions.ToDate(value)
        End Function

        <Extension>
        Public Function ToDateShort(Of T)(ByVal value As T) As Date
            Return Utility.Extensions.ToDateShort(value)
        End Function

        <Extension>
        Public Function TrimControlChar(Of T)(ByVal value As T) As String
            Return Utility.Extensions.TrimControlChar(value)
        End Function

        ''' <summary>Appends the EAN-8 (7 digits) or EAN-13 (12 digits) check digit, as P_POS's Sabitler.SetCheckDigitBarkod.</summary>
        <Extension>
        Public Function SetCheckDigitBarkod(ByVal eanBarcode As String, Optional ByVal eanType As Long = 8) As String
            If Not ((eanType = 8 AndAlso eanBarcode.Length = 7) OrElse (eanType = 13 AndAlso eanBarcode.Length = 12)) Then Throw New Exception
            Dim sayi As Long
            If Not Long.TryParse(eanBarcode, sayi) Then Throw New Exception
            Dim sum As Long, agirlik As Long = 3
            For Each i As Char In eanBarcode.Reverse()
                sum += Long.Parse(i) * agirlik
                agirlik = 4 - agirlik
            Next
            Dim mod10 = sum Mod 10
            Return If(mod10 = 0, eanBarcode & "0", eanBarcode & (10 - mod10))
        End Function

    End Module

End Namespace
