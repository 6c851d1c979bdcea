Imports System.IO
Imports System.Text

''' <summary>
''' Helper functions shared by Utility and P_POS.
''' </summary>
Public NotInheritable Class Util

    Private Sub New()
    End Sub

    ''' <summary>The first date SQL Server's datetime holds; stands for "no date".</summary>
    Public Shared ReadOnly Property IlkTarih As Date
        Get
            Return New Date(1753, 1, 1)
        End Get
    End Property

    ''' <summary>A path inside the program's own folder.</summary>
    Public Shared Function GetPath(ByVal fileName As String) As String
        Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, fileName)
    End Function

    ''' <summary>Joins the items with the separator: {1, 2, 3} gives "1,2,3".</summary>
    Public Shared Function ListToString(Of T)(ByVal list As List(Of T), Optional ByVal separator As String = ",") As String
        Return String.Join(Of T)(separator, list)
    End Function

    Public Shared Function IsGuid(ByVal value As String) As Boolean
        Dim g As Guid
        Return Not IsNothing(value) AndAlso Guid.TryParse(value.Trim, g)
    End Function

    ''' <summary>Keeps only the digits: "(0212) 555-01 00" gives "02125550100".</summary>
    Public Shared Function TrimRakam(ByVal gelen As String) As String
        If IsNothing(gelen) Then Return String.Empty
        Dim yaz As New StringBuilder
        For Each item As Char In gelen.Trim
            If Char.IsDigit(item) Then yaz.Append(item)
        Next
        Return yaz.ToString
    End Function

    ''' <summary>Keeps the digits, the sign and the decimal separators: " 12,5 TL" gives "12,5".</summary>
    Public Shared Function TrimSayi(ByVal gelen As String) As String
        If IsNothing(gelen) Then Return String.Empty
        Return New String(gelen.Where(Function(c) Char.IsDigit(c) OrElse c = "."c OrElse c = ","c OrElse c = "-"c).ToArray())
    End Function

    ''' <summary>
    ''' Rebuilds a "+" chain keeping only entries that CDec_ reads above zero, e.g. "10+0+5" becomes
    ''' "10+5".
    ''' </summary>
    Public Shared Function IskontoDuzenle(ByVal gelen As String) As String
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
    ''' Chained discounts compound, e.g. "10+20" takes 100 to 90 then 72, giving 28. Input "0"
    ''' returns 0, and any exception also yields 0.
    ''' </summary>
    Public Shared Function IndirimYuzdesi(ByVal gelen As String) As Decimal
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

    ''' <summary>Reads a date and time written in the current culture.</summary>
    Public Shared Function DateTimeParse(ByVal value As String) As DateTime
        Return DateTime.Parse(value)
    End Function

    ''' <summary>Reads a date written in the current culture and drops its time.</summary>
    Public Shared Function DateParse(ByVal value As String) As Date
        Return DateTime.Parse(value).Date
    End Function

    ''' <summary>True for the numeric DATA_TYPE names of INFORMATION_SCHEMA.COLUMNS (lower case).</summary>
    Public Shared Function IsNumericSqlType(ByVal dataType As String) As Boolean
        Select Case dataType
            Case "bigint", "bit", "decimal", "float", "int", "money", "numeric", "real", "smallint", "smallmoney", "tinyint"
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>True when the text is one letter repeated, ignoring case: "Aaa" is, "Ali" is not.</summary>
    Public Shared Function TumHarflerAyni(ByVal value As String) As Boolean
        If String.IsNullOrWhiteSpace(value) Then Return False
        Dim harfler = value.Trim.ToUpper
        Return harfler.All(Function(c) c = harfler(0))
    End Function

    ''' <summary>The last word is the surname, the words before it the name: "Ali Can Yilmaz".</summary>
    Public Shared Function ParseFullName(ByVal fullName As String) As AdSoyadModel
        Dim result As New AdSoyadModel
        If String.IsNullOrWhiteSpace(fullName) Then Return result
        Dim parcalar = fullName.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
        result.LastName = If(parcalar.Length > 1, parcalar.Last, String.Empty)
        result.FirstName = String.Join(" ", parcalar.Take(Math.Max(1, parcalar.Length - 1)))
        Return result
    End Function

End Class

Public Class AdSoyadModel
    Public Property FirstName As String = String.Empty
    Public Property LastName As String = String.Empty

    ''' <summary>Both a name and a surname are present.</summary>
    Public Function IsValid() As Boolean
        Return Not String.IsNullOrWhiteSpace(FirstName) AndAlso Not String.IsNullOrWhiteSpace(LastName)
    End Function
End Class
