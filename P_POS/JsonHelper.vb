Imports System.IO
Imports System.Management
Imports System.Runtime.Serialization.Json
Imports System.Security.Cryptography
Imports System.Text
Imports System.Text.RegularExpressions

Public Class JsonHelper

    ''' <summary>
    ''' Serializes with DataContractJsonSerializer, then rewrites each escaped date token that
    ''' carries a "+" offset into local "yyyy-MM-dd HH:mm:ss" text. Date tokens without a "+" offset
    ''' stay in the serializer's form. Unlike JsonDeserialize, this is an instance method.
    ''' </summary>
    Public Function JsonSerializer(Of T)(obj As T) As String
        Dim js As New DataContractJsonSerializer(GetType(T))
        Dim ms As New MemoryStream()
        js.WriteObject(ms, obj)
        Dim jsonString As String = UTF8Encoding.UTF8.GetString(ms.ToArray())
        ms.Close()

        Dim p As String = "\\/Date\((\d+)\+\d+\)\\/"
        Dim matchEvaluator As New MatchEvaluator(AddressOf ConvertJsonDateToDateString)
        Dim reg As New Regex(p)
        jsonString = reg.Replace(jsonString, matchEvaluator)
        Return jsonString
    End Function

    ''' <summary>
    ''' Every "yyyy-MM-dd HH:mm:ss" substring anywhere in the text, not only inside values, is
    ''' turned back into an escaped date token before the serializer reads it.
    ''' </summary>
    Public Shared Function JsonDeserialize(Of T)(jsonString As String) As T
        Dim p As String = "\d{4}-\d{2}-\d{2}\s\d{2}:\d{2}:\d{2}"
        Dim matchEvaluator As New MatchEvaluator(AddressOf ConvertDateStringToJsonDate)
        Dim reg As New Regex(p)
        jsonString = reg.Replace(jsonString, matchEvaluator)

        Dim js As New DataContractJsonSerializer(GetType(T))
        Dim ms As New MemoryStream(UTF8Encoding.UTF8.GetBytes(jsonString))

        Return DirectCast(js.ReadObject(ms), T)
    End Function

    ''' <summary>
    ''' Group 1 holds milliseconds since 1970-01-01, and the offset digits are ignored. ToLocalTime
    ''' treats the unspecified-kind value as UTC, so 86400000 becomes 1970-01-02 00:00:00 shifted to
    ''' the machine's zone.
    ''' </summary>
    Private Shared Function ConvertJsonDateToDateString(m As Match) As String
        Dim result As String = String.Empty
        Dim dt As New DateTime(1970, 1, 1)
        dt = dt.AddMilliseconds(Long.Parse(m.Groups(1).Value))
        dt = dt.ToLocalTime()
        result = dt.ToString("yyyy-MM-dd HH:mm:ss")

        Return result
    End Function
    Private Shared Function ConvertDateStringToJsonDate(m As Match) As String
        Dim result As String = String.Empty
        ' The text is parsed with the current culture and taken as local time before the UTC
        ' conversion. The "+0800" suffix is literal text and is not computed from the zone.
        Dim dt As DateTime = DateTime.Parse(m.Groups(0).Value)
        dt = dt.ToUniversalTime()
        Dim ts As TimeSpan = dt - DateTime.Parse("1970-01-01")
        result = String.Format("\/Date({0}+0800)\/", ts.TotalMilliseconds)

        Return result
    End Function
    Public Function CreateMD5(input As String) As String
        ' Use input string to calculate MD5 hash
        Dim md5Hash As MD5 = MD5.Create()
        ' ASCII encoding turns non-ASCII characters into "?" before hashing. The result is 32
        ' uppercase hex digits.
        Dim inputBytes As Byte() = System.Text.Encoding.ASCII.GetBytes(input)
        Dim hashBytes As Byte() = md5Hash.ComputeHash(inputBytes)

        Dim sb As New StringBuilder()
        For i As Integer = 0 To hashBytes.Length - 1
            sb.Append(hashBytes(i).ToString("X2"))
        Next
        Return sb.ToString()
    End Function
    Public Function GetMBId() As String
        Dim searcher As New ManagementObjectSearcher("SELECT * FROM Win32_BaseBoard")
        Dim coll As ManagementObjectCollection = searcher.Get()
        Dim si As String = ""
        ' Each returned board overwrites si, so the last one wins. With no results the empty
        ' string is returned.
        For Each WmiObj As ManagementObject In coll
            si = DirectCast(WmiObj("SerialNumber"), String)
        Next
        Return si
    End Function

End Class
