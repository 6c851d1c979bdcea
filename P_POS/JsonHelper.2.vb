' Converts objects to and from JSON with DataContractJsonSerializer and rewrites dates on each
' side between the serializer's "\/Date(ms+offset)\/" form and "yyyy-MM-dd HH:mm:ss" text.
' Serializing runs the serializer first and then a regex pass through ConvertJsonDateToDateString.
' Deserializing works the other way round: a regex pass through ConvertDateStringToJsonDate comes
' first, so that plain date text can be read by the serializer. The class also computes an
' uppercase-hex MD5 digest of a string and reads the board serial number through WMI.
Imports System.Security.Cryptography
Imports System.Text.RegularExpressions
Imports System.Runtime.Serialization.Json
Imports System.IO
Imports System.Text
Imports System.Management

Public Class JsonHelper

  Public Function JsonSerializer(Of T)(ByVal obj As T) As String
    Dim serializer As New DataContractJsonSerializer(GetType(T))

    Dim ms As MemoryStream = New MemoryStream()
    serializer.WriteObject(ms, obj)
    Dim jsonString As String = Encoding.UTF8.GetString(ms.ToArray())
    ms.Close()

    ' Captures the millisecond count only when a plus offset follows it, so date text without a
    ' "+" offset stays in the serializer's form.
    Dim p As String = "\\/Date\((\d+)\+\d+\)\\/"
    Dim matchEvaluator As New MatchEvaluator(AddressOf ConvertJsonDateToDateString)
    Dim reg As New Regex(p)
    jsonString = reg.Replace(jsonString, matchEvaluator)

    Return jsonString
  End Function

  Public Shared Function JsonDeserialize(Of T)(ByVal jsonString As String) As T
    ' Matches this date shape anywhere in the text, including inside unrelated string values, and
    ' each match is rewritten.
    Dim p As String = "\d{4}-\d{2}-\d{2}\s\d{2}:\d{2}:\d{2}"
    Dim matchEvaluator As New MatchEvaluator(AddressOf ConvertDateStringToJsonDate)
    Dim reg As New Regex(p)
    jsonString = reg.Replace(jsonString, matchEvaluator)

    Dim serializer As New DataContractJsonSerializer(GetType(T))

    Dim ms As MemoryStream = New MemoryStream(Encoding.UTF8.GetBytes(jsonString))
    Return CType(serializer.ReadObject(ms), T)
  End Function
  Private Shared Function ConvertJsonDateToDateString(ByVal m As Match) As String
    Dim result As String = String.Empty
    Dim dt As New DateTime(1970, 1, 1)
    ' Group 1 holds milliseconds since 1970-01-01. For example, 86400000 gives 1970-01-02
    ' 00:00:00. The Unspecified-kind value is then treated as UTC by ToLocalTime.
    dt = dt.AddMilliseconds(Long.Parse(m.Groups(1).Value))
    dt = dt.ToLocalTime()
    result = dt.ToString("yyyy-MM-dd HH:mm:ss")
    Return result
  End Function

  Private Shared Function ConvertDateStringToJsonDate(ByVal m As Match) As String
    Dim result As String = String.Empty
    Dim dt As DateTime = DateTime.Parse(m.Groups(0).Value)
    dt = dt.ToUniversalTime()
    ' The parsed text is converted to UTC before the epoch is subtracted. The suffix written is
    ' always +0800, whatever the local zone.
    Dim ts As TimeSpan = dt - DateTime.Parse("1970-01-01")
    result = String.Format("\/Date({0}+0800)\/", ts.TotalMilliseconds)
    Return result
  End Function

  Public Function CreateMD5(ByVal input As String) As String
    ' Use input string to calculate MD5 hash
    Dim hasher As MD5 = System.Security.Cryptography.MD5.Create()
    ' ASCII encoding turns each non-ASCII character into '?', so strings that differ only in such
    ' characters hash the same.
    Dim inputBytes As Byte() = System.Text.Encoding.ASCII.GetBytes(input)
    Dim hashBytes As Byte() = hasher.ComputeHash(inputBytes)

    ' Convert the byte array to hexadecimal string
    Dim sb As New StringBuilder()
    For i As Integer = 0 To hashBytes.Length - 1
      ' "X2" gives two uppercase hex digits per byte, so the 16-byte digest becomes 32 characters.
      sb.Append(hashBytes(i).ToString("X2"))
    Next
    Return sb.ToString()


  End Function

  Public Function GetMBId() As String

    Dim mos As New ManagementObjectSearcher("SELECT * FROM Win32_BaseBoard")
    Dim moc As ManagementObjectCollection = mos.Get()
    Dim motherBoard As String = ""

    ' If several boards are returned, the last serial wins. If none is returned, the result stays
    ' the empty string.
    For Each mo As ManagementObject In moc
      motherBoard = DirectCast(mo("SerialNumber"), String)
    Next
    Return motherBoard

  End Function

End Class
