Imports System.Globalization
Imports System.Text

Partial Public Class CastConvert
    ''' <summary>
    ''' The one shared instance, created by the first GetInstance call.
    ''' </summary>
    Private Shared _instance As CastConvert
    Private Shared ReadOnly Lock As New Object()

    Private Sub New()
    End Sub
    ''' <summary>
    ''' These come from tr-TR, not the machine's culture, so they stay the comma and the dot
    ''' whatever culture the program runs under.
    ''' </summary>
    ReadOnly DecimalSeparator As String = CultureInfo.GetCultureInfo("tr-TR").NumberFormat.NumberDecimalSeparator
    ReadOnly DateSeparator As String = CultureInfo.GetCultureInfo("tr-TR").DateTimeFormat.DateSeparator

    Public Shared ReadOnly Property GetInstance As CastConvert
        Get
            ' Every call takes the lock, so two threads cannot each create an instance.
            SyncLock Lock
                If IsNothing(_instance) Then
                    _instance = New CastConvert()
                End If
                Return _instance
            End SyncLock
        End Get
    End Property

    ''' <summary>
    ''' Returns ClearText's result untrimmed, unless it is empty or only white space, when rval
    ''' comes back.
    ''' </summary>
    Public Function CEposta_(ByVal data As Object, ByVal rval As String) As String
        Dim ret As String = ClearText(data.ToString)
        If ret.Trim.Length = 0 Then
            Return rval
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Builds an 11-digit number starting with 0. Non-digits are skipped, and a 0 is appended only
    ''' once tel holds more than its starting 0, so leading zeros drop out. For "0555 111 22 33",
    ''' the digits 5551112233 follow the starting 0 and give "05551112233". Fewer than 11 gives
    ''' rval, or "0" when rval is empty.
    ''' </summary>
    Public Function CostumeStringTelefon(deger As String, rval As String) As String
        Dim tel As String = "0"
        deger = deger.Trim

        ' Empty input becomes "0" here, which adds nothing to tel and so ends in rval.
        Dim sw As String = CastConvert.GetInstance.CString_(deger, "0")
        For a As Integer = 1 To sw.Length
            If (Integer.TryParse(Microsoft.VisualBasic.Mid(sw, a, 1), 0) AndAlso Microsoft.VisualBasic.Mid(sw, a, 1) <> "0") OrElse
                (Microsoft.VisualBasic.Mid(sw, a, 1) = "0" AndAlso tel <> "0") Then
                tel &= Microsoft.VisualBasic.Mid(sw, a, 1)
            End If
            If tel.Length = 11 Then
                Exit For
            End If
        Next
        If tel.Length <> 11 Then
            Return CString_(rval, "0")
        End If

        Return tel
    End Function

    ''' <summary>
    ''' Falls back to a fixed number when the input does not give 11 digits.
    ''' </summary>
    Public Function CostumeStringTelefon(deger As String) As String
        Return CostumeStringTelefon(deger, "02125550100")
    End Function

    ''' <summary>
    ''' Integer.TryParse in the current culture allows surrounding white space and a sign.
    ''' Fractions, group separators, Boolean text and values beyond Int32's range give rval.
    ''' </summary>
    Public Function CInt_(ByVal data As Object, Optional ByVal rval As Integer = 0) As Integer
        If data Is Nothing Then
            Return rval
        ElseIf data Is DBNull.Value Then
            Return rval
        End If

        Dim ret As Integer

        If Integer.TryParse(data.ToString, ret) Then
            Return ret
        Else
            Return rval
        End If

    End Function

    ''' <summary>
    ''' The same rules as CInt_, over the Int64 range.
    ''' </summary>
    Public Function CLong_(ByVal data As Object, ByVal rval As Int64) As Int64
        If data Is Nothing Then
            Return rval
        ElseIf data Is DBNull.Value Then
            Return rval
        End If

        Dim ret As Int64

        If Int64.TryParse(data.ToString, ret) Then
            Return ret
        Else
            Return rval
        End If
    End Function

    ''' <summary>
    ''' Anything IsNumeric accepts goes through VB's late-bound conversion to Double, so numeric
    ''' text is read in the current culture.
    ''' </summary>
    Public Function cPrice_(ByVal data As Object, ByVal rval As Single) As Double
        If data Is Nothing Then
            Return rval
        End If
        If data Is DBNull.Value Then
            Return rval
        End If

        If IsNumeric(data) Then
            Return data
        Else
            Return rval
        End If
    End Function

    ''' <summary>
    ''' No conversion is done: only a value that already is a DataRow comes back.
    ''' </summary>
    Public Function CRow_(ByVal data As Object, ByVal rval As DataRow) As DataRow
        If data Is Nothing Then
            Return rval
        ElseIf data Is DBNull.Value Then
            Return rval
        End If

        If TypeOf data Is DataRow Then
            Return data
        Else
            Return rval
        End If
    End Function

    Public Function cTable_(ByVal data As Object, ByVal rval As DataTable) As DataTable
        If data Is Nothing Then
            Return rval
        ElseIf data Is DBNull.Value Then
            Return rval
        End If

        If TypeOf data Is DataTable Then
            Return data
        Else
            Return rval
        End If
    End Function

    ''' <summary>
    ''' White space is not trimmed, so " " comes back as it is.
    ''' </summary>
    Public Function CString_(ByVal data As Object, ByVal rval As String) As String

        If data Is Nothing Then
            Return rval
        End If
        If data Is DBNull.Value OrElse String.IsNullOrEmpty(data.ToString) Then
            Return rval
        End If

        Return data.ToString

    End Function

    ''' <summary>
    ''' Only whole numbers from 0 to 255 parse; "256", "-1" and "1.5" give rval.
    ''' </summary>
    Public Function CByte_(ByVal data As Object, ByVal rval As Byte) As Byte
        If data Is Nothing Then
            Return rval
        ElseIf data Is DBNull.Value Then
            Return rval
        End If

        Dim ret As Byte

        If Byte.TryParse(data.ToString, ret) Then
            Return ret
        Else
            Return rval
        End If

    End Function

    ''' <summary>
    ''' A Date passed in is reparsed from its own ToString. With no rval, a failure gives
    ''' Date.MinValue, which CDateToString rejects.
    ''' </summary>
    Public Function CDate_(ByVal data As Object, Optional ByVal rval As Date = Nothing) As Date
        If data Is Nothing Then
            Return rval
        ElseIf data Is DBNull.Value Then
            Return rval
        End If

        Dim ret As Date

        If Date.TryParse(data.ToString, ret) Then
            Return ret
        Else
            Return rval
        End If

    End Function

    ''' <summary>
    ''' Conversion is VB's CDate, and any exception it raises gives rval.
    ''' </summary>
    Public Function CDateNull_(ByVal data As Object, ByVal rval As Date) As Date
        If data Is Nothing Then
            Return rval
        ElseIf data Is DBNull.Value Then
            Return rval
        End If

        Try
            Return CDate(data.ToString)
        Catch ex As Exception
            Return rval
        End Try
    End Function

    ''' <summary>
    ''' The fields are not zero-padded: day 5 of month 3 gives "5.3." followed by the year.
    ''' </summary>
    Public Function NowToString(ByVal rval As String) As String
        Return Now.Day & DateSeparator & Now.Month & DateSeparator & Now.Year
    End Function

    Public Function NowToStringSQL(ByVal rval As String) As String
        Return Now.Year & DateSeparator & Now.Month & DateSeparator & Now.Day
    End Function

    ''' <summary>
    ''' Date.MinValue, which CDate_ gives on failure when no rval is passed, throws in DEBUG builds.
    ''' Other builds return today's date instead.
    ''' </summary>
    Public Function CDateToString(ByVal rDate As Date, ByVal rval As String) As String
        Dim ret As String = rDate.Day & DateSeparator & rDate.Month & DateSeparator & rDate.Year

        If rDate = Date.MinValue Then
#If DEBUG Then
            Throw New UtilityException("CDateToString ye zaman gitmiş : " & rDate.ToString)
#Else
            Return Now.Day & "." & Now.Month & "." & Now.Year
#End If
        End If

        Return ret
    End Function

    Public Function CDateToString_(ByVal s As String) As String
        Return CDateToString_(s, ".")
    End Function

    ''' <summary>
    ''' Every k becomes Y k A k Z unless that sequence is already present, so a second call changes
    ''' nothing. With k ".", "1.2" gives "1Y.A.Z2".
    ''' </summary>
    Public Function CDateToString_(ByVal s As String, ByVal k As String) As String
        If Not s.Contains("Y" & k & "A" & k & "Z") Then
            s = s.Replace(k, "Y" & k & "A" & k & "Z")
        End If
        Return s.Trim
    End Function

    ''' <summary>
    ''' After stripping, 10 characters get a leading 0 and 11 are kept. Twelve starting "90" or 13
    ''' starting "090" keep their last 11, so "905551112233" gives "05551112233". Other lengths,
    ''' including empty input (turned into "0"), give the fallback. Twelve or 13 characters without
    ''' those prefixes come back unchanged.
    ''' </summary>
    Public Function CTString_TelToGsm(gsm As String) As String
        If gsm Is Nothing Then
            Return "5550000000"
        End If

        gsm = gsm.Trim
        gsm = Replace(gsm, "+", "")
        gsm = Replace(gsm, "-", "")
        gsm = Replace(gsm, " ", "")
        gsm = Replace(gsm, "(", "")
        gsm = Replace(gsm, ")", "")

        Dim sw As String = CastConvert.GetInstance.CString_(gsm, "0")
        sw = sw.Trim

        Select Case sw.Length
            Case 10
                sw = "0" & sw
            Case 11
                'dogru
            Case 12
                If Microsoft.VisualBasic.Left(sw, 2) = "90" Then
                    sw = Microsoft.VisualBasic.Right(sw, 11)
                End If
            Case 13
                If Microsoft.VisualBasic.Left(sw, 3) = "090" Then
                    sw = Microsoft.VisualBasic.Right(sw, 11)
                End If
            Case Else
                Return "5550000000"
        End Select

        Return sw
    End Function

    ''' <summary>
    ''' Hours and minutes are two-digit, so a time of 9:5 gives "09:05". Text CDate cannot read
    ''' raises its exception.
    ''' </summary>
    Public Function CTString_HoursMinutes(inputDate As String) As String
        If inputDate.IsEmpty Then
            Return String.Empty
        End If
        Dim x As Date = CDate(inputDate)
        Return x.Hour.ToString("00") & ":" & x.Minute.ToString("00")
    End Function

    Public Function CTString_duzelt(ByVal s As String) As String
        If s Is Nothing Then
            Return ""
        End If
        s = s.Trim()
        s = Replace(s, "%ğ", "ğ")
        s = Replace(s, "%Ğ", "Ğ")
        s = Replace(s, "%I", "I")
        s = Replace(s, "%ı", "ı")
        s = Replace(s, "%Ü", "Ü")
        s = Replace(s, "%ü", "ü")
        s = Replace(s, "%Ş", "Ş")
        s = Replace(s, "%ş", "ş")
        s = Replace(s, "%Ç", "Ç")
        s = Replace(s, "%ç", "ç")
        s = Replace(s, "%Ö", "Ö")
        s = Replace(s, "%ö", "ö")

        ' ð, Ð, ý, Ý, þ and Þ are where ğ, Ğ, ı, İ, ş and Ş appear when Windows-1254 text is read
        ' as Windows-1252.
        s = Replace(s, "ð", "ğ")
        s = Replace(s, "Ð", "Ğ")
        s = Replace(s, "ý", "ı")
        s = Replace(s, "I", "I")
        s = Replace(s, "Ý", "İ")
        s = Replace(s, "þ", "ş")
        s = Replace(s, "Þ", "Ş")

        Dim s2 As String
        s2 = ""
        For a As Integer = 0 To s.Length - 1
            If Microsoft.VisualBasic.AscW(Microsoft.VisualBasic.Mid(s, a + 1, 1)) <= 65533 Then
                s2 = s2 & Microsoft.VisualBasic.Mid(s, a + 1, 1)
            End If
        Next

        Dim result, character As String

        result = ""
        Dim seg As Integer
        ' Tabs become spaces and single quotes are dropped, so a'b, a tab and c give "ab c".
        For a As Integer = 1 To s2.Length
            character = Microsoft.VisualBasic.Mid(s2, a, 1)
            seg = 0
            If (character = Chr(9)) Then
                result = result & " "
                seg = 1
            End If
            If seg = 0 Then
                If (character <> "'") Then result = result & character
            End If
        Next

        Return result
    End Function

    ''' <summary>
    ''' Always trims. Only builds with the com constant also remove semicolons, commas and dots,
    ''' turning "1.234,5" into "12345".
    ''' </summary>
    Public Function CTString_vecrgulSil(s As String) As String
        If s Is Nothing Then
            Return ""
        End If
        s = s.Trim()
        ''Remove Separator
#If com Then
        s = Replace(s, ";", "")
        s = Replace(s, ",", "")
        s = Replace(s, ".", "")
#End If

        Return s
    End Function

    ''' <summary>
    ''' One trailing comma is cut, which also trims the text, before CTString_vecrgulSil. Without
    ''' com, " 12,5, " gives "12,5"; with com it gives "125".
    ''' </summary>
    Public Function CTString_vecrgulDegistir(s As String) As String
        If s Is Nothing Then
            Return ""
        End If

        If Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Trim(s), 1) = "," Then
            s = Microsoft.VisualBasic.Left(Microsoft.VisualBasic.Trim(s), Microsoft.VisualBasic.Trim(s).Length - 1)
        End If

        s = CTString_vecrgulSil(s)

        s = Replace(s, ",", DecimalSeparator)

        Return s
    End Function

    ''' <summary>
    ''' Only when no comma remains does every dot become DecimalSeparator, so "12.5" gives "12,5".
    ''' Text that still holds a comma is returned as it is.
    ''' </summary>
    Public Function CTString_vecrgulDegistirCleanDot(s As String) As String
        If s Is Nothing Then
            Return ""
        End If

        If Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Trim(s), 1) = "," Then
            s = Microsoft.VisualBasic.Left(Microsoft.VisualBasic.Trim(s), Microsoft.VisualBasic.Trim(s).Length - 1)
        End If
        'Return olan String için bir ondalık karakteri olur. Ayrıca . olursa kontrol edilmesi lazım
        If s.Contains(",") = False Then
            If s.Contains(".") = True Then
                Dim sona As Integer = s.Length - Microsoft.VisualBasic.InStr(1, Microsoft.VisualBasic.StrReverse(s), ".") + 1
                'Şuan virgül kullanılmış
                s = Replace(s, ".", DecimalSeparator)
            End If
        End If

        Return s
    End Function
    ''Fiyat Girerken Kullanılır
    Public Function NumberFormatComma(ByVal s As String) As String
        If s Is Nothing Then
            Return ""
        End If
        s = NumberFormatPoint(s)

        s = Replace(s, ".", ",")

        Return s
    End Function
    ''Değer eksikse 0 eklenir noktalı sayı formatına çevirmeye yarar 10 birim 10 point 00  formatına çevirir olması gerekeninden ileri için 0 Eglenir.
    ''Normalde sayı dizisi 00.00 şeklinde bulunur en az 3 hanelidir.
    Public Function NumberFormatPoint(ByVal s As String) As String
        If s Is Nothing Then
            s = 0
        Else
            s = s.Trim()
        End If
        Return CDecimal_(s, 0).ToString("#0.00", CultureInfo.GetCultureInfo("en-US"))
    End Function

    ''' <summary>
    ''' The two-character sequence "ã¶" also becomes "o"; dotted lower-case i passes unchanged.
    ''' </summary>
    Public Function deIhtirakli(s As String) As String
        If s Is Nothing Then
            Return ""
        End If
        s = Replace(s, "ı", "i")
        s = Replace(s, "ü", "u")
        s = Replace(s, "Ü", "U")
        s = Replace(s, "İ", "I")
        s = Replace(s, "Ö", "O")
        s = Replace(s, "ã¶", "o")
        s = Replace(s, "ö", "o")
        s = Replace(s, "ç", "c")
        s = Replace(s, "Ç", "C")
        s = Replace(s, "ş", "s")
        s = Replace(s, "Ş", "S")
        s = Replace(s, "ğ", "g")
        s = Replace(s, "Ğ", "G")
        'ğ Ğ ý Ý þ Þ
        Return s
    End Function

    ''' <summary>
    ''' In CDecimal_ a comma always acts as the decimal point, whatever the culture.
    ''' </summary>
    Private Const decimalStringSeparator As String = ","

    ''' <summary>
    ''' Only Nothing and DBNull give rval: text without digits gives 0. With ROUND_SHOP set,
    ''' RoundShop alone decides, and non-numeric input gives 0 there too.
    ''' </summary>
    Public Function CDecimal_(ByVal data As Object, ByVal rval As Double) As Double
        If data Is Nothing Then
            Return rval
        End If
        If data Is DBNull.Value Then
            Return rval
        End If

        If ROUND_SHOP Then
            Return RoundShop(data)
        End If

        ' Values that are neither Double nor String become their text through CType and are
        ' scanned like text.
        If TypeOf data Is Double Then
            Return data
        End If

        Dim dataText = CType(data, String)
        Dim Stringim As StringBuilder = New StringBuilder()
        Dim separatorCount As Integer = 0
        ' With no comma, a single dot is the decimal point; otherwise dots group thousands and are dropped.
        Dim noktaOndalik = Not dataText.Contains(decimalStringSeparator) AndAlso dataText.IndexOf(".") = dataText.LastIndexOf(".")

        ' Each comma, or the dot when noktaOndalik holds, becomes "."; digits are copied; a minus
        ' is kept only in first place; all else drops. "1.234,56" gives "1234.56" and "-3,5" gives
        ' "-3.5".
        For count As Integer = 0 To dataText.Length - 1
            If (dataText(count) = decimalStringSeparator OrElse (noktaOndalik AndAlso dataText(count) = ".")) Then
                Stringim.Append(".")
                separatorCount = separatorCount + 1
            ElseIf dataText(count) = "-" AndAlso Stringim.Length = 0 Then
                Stringim.Append("-")
            Else
                If ((AscW(dataText(count)) >= 48) AndAlso (AscW(dataText(count)) <= 57)) Then
                    Stringim.Append(dataText(count))
                End If
            End If

            ' Stops after the second separator is appended, so "1,2,3" builds "1.2." and Val reads
            ' 1.2.
            If (separatorCount > 1) Then
                Exit For
            End If
        Next count

        If (Stringim.ToString = "") Then
            Stringim.Append("0")
        End If

        ' Val always reads "." as the decimal point, whatever the culture, which is why every
        ' separator became a dot.
        Return Val(Stringim.ToString)

    End Function
End Class
