' Parses scanned text that starts with "010" and a 13-digit product code. When that code passes
' the EAN-13 check digit test, the instance is marked IsTarim and up to four following fields are
' read by their two-digit prefixes: 10 for Lot, 11 for UretimTarihi, 17 for SonKullanimTarihi and
' 21 for Seri. The constructor consumes the text from the front, cutting each prefix and value off
' before the next pass. Errors are swallowed, so fields read before an error stay set and later
' ones keep their defaults.
Imports Utility.Sabitler

Public Class TarimBarkodu
    Implements IDisposable

    Public Barkod As String
    Public Seri As String
    Public Lot As String
    Public UretimTarihi As Date
    Public SonKullanimTarihi As Date
    Public IsTarim As Boolean

#Region "Dispose"

    Private _disposed As Boolean = False

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Resets the public fields to their defaults; _disposed makes repeated calls do nothing
    ''' further.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not _disposed Then
            If disposing Then
                
                Barkod = Nothing   
                Seri = Nothing   
                Lot = Nothing   
                UretimTarihi = Nothing
                SonKullanimTarihi = Nothing
                IsTarim = Nothing
            End If

        End If
        _disposed = True
    End Sub

#End Region


    Public Sub New(ByVal okunan As String, Optional ByVal pcPoc As Boolean = False)
        ' Any runtime error, such as a substring past the end or an invalid date, jumps to the
        ' next statement instead of throwing, so a bad field leaves its property unset while
        ' parsing continues.
        On Error Resume Next
        ' Given the "010" start, "01" and "10" are already present, so only "21" adds a
        ' requirement.
        If okunan.StartsWith("010") AndAlso okunan.Contains("01") AndAlso okunan.Contains("10") AndAlso okunan.Contains("21") Then
            Dim _kalan As String = Util.TrimRakam(okunan)
            ' Mid is 1-based: characters 4 to 16 are the 13 digits after "010".
            Dim _barkod As String = Mid(_kalan, 4, 13)
            If IsChecksumEan13(_barkod) Then
                Me.IsTarim = True
                Barkod = _barkod
                ' Replace removes every occurrence of this prefix plus code, not only the first.
                _kalan = _kalan.Replace("010" & _barkod, "")

                ' With pcPoc set, only Barkod and IsTarim are filled.
                If pcPoc = False Then
                    ' At most four fields are read; an unknown prefix leaves the text unchanged,
                    ' so the remaining passes see the same prefix and read nothing.
                    For i As Integer = 1 To 4
                        If _kalan.IsEmpty Then Exit For
                        _barkod = Mid(_kalan, 1, 2)

                        Select Case _barkod
                            Case "10"
                                ' The lot has no fixed length and ends at the earliest later "11",
                                ' "17" or "21", even one inside the lot digits. A position of 0
                                ' (absent) or 1 (the start) becomes 1500 so it never wins, and if
                                ' all three are 1500 the rest of the text is taken. Example:
                                ' "10ABC17..." finds "17" at 6, so Lot is "10ABC", the text
                                ' restarts at "17", and dropping the prefix gives "ABC".
                                Dim lotIndex As Integer = InStr(_kalan, "11")
                                Dim sonkulIndex As Integer = InStr(_kalan, "17")
                                Dim seriIndex As Integer = InStr(_kalan, "21")
                                If lotIndex = 0 OrElse lotIndex = 1 Then lotIndex = 1500
                                If sonkulIndex = 0 OrElse sonkulIndex = 1 Then sonkulIndex = 1500
                                If seriIndex = 0 OrElse seriIndex = 1 Then seriIndex = 1500

                                Dim IndexList As New List(Of Int32) From {lotIndex, sonkulIndex, seriIndex}
                                IndexList.Sort()

                                Lot = Mid(_kalan, 1, IndexList.Item(0) - 1)
                                _kalan = Mid(_kalan, Lot.Length + 1)


                                ' Drops the two-digit prefix and keeps at most 22 characters.
                                Lot = Mid(Lot, 3, 22)
                            Case "11"
                                ' Reads the six digits after the prefix as day, month and a
                                ' two-digit year taken in the 2000s, then cuts the eight consumed
                                ' characters.
                                Dim gun As Integer = _kalan.Substring(2, 2).ToInteger(0)
                                Dim ay As Integer = _kalan.Substring(4, 2).ToInteger(0)
                                Dim yil As Integer = ("20" & _kalan.Substring(6, 2)).ToInteger(0)

                                UretimTarihi = New Date(yil, ay, gun)
                                _kalan = Mid(_kalan, 9, 1000)
                            Case "17"
                                Dim gun As Integer = _kalan.Substring(2, 2).ToInteger(0)
                                Dim ay As Integer = _kalan.Substring(4, 2).ToInteger(0)
                                Dim yil As Integer = ("20" & _kalan.Substring(6, 2)).ToInteger(0)
                                SonKullanimTarihi = New Date(yil, ay, gun)
                                ' After the expiry field, the rest of the text is
                                ' kept.
                                _kalan = Mid(_kalan, 9)
                            ' The serial ends at the earliest later "10", "11" or "17", with the
                            ' same 1500 rule as the lot.
                            Case "21"

                                Dim lotIndex As Integer = InStr(_kalan, "10")
                                Dim sonkulIndex As Integer = InStr(_kalan, "11")
                                Dim seriIndex As Integer = InStr(_kalan, "17")
                                If lotIndex = 0 OrElse lotIndex = 1 Then lotIndex = 1500
                                If sonkulIndex = 0 OrElse sonkulIndex = 1 Then sonkulIndex = 1500
                                If seriIndex = 0 OrElse seriIndex = 1 Then seriIndex = 1500

                                Dim IndexList As New List(Of Int32) From {lotIndex, sonkulIndex, seriIndex}
                                IndexList.Sort()

                                Seri = Mid(_kalan, 1, IndexList.Item(0) - 1)
                                _kalan = Mid(_kalan, Seri.Length + 1)

                                Seri = Mid(Seri, 3, 22)
                        End Select
                    Next

                End If
            End If
        End If
        ' Clears any error left by On Error Resume Next so it does not reach the caller's Err
        ' object.
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Returns False for text shorter than 13 characters or with non-digit data, because the
    ''' Substring calls or parsing fail into the catch, or TryParse fails.
    ''' </summary>
    Private Function IsChecksumEan13(eanBarcode As String) As Boolean
        Try
            Dim checksumEan As String = eanBarcode.Substring(12, 1)
            eanBarcode = eanBarcode.Substring(0, 12)
            If eanBarcode.Length <> 12 Then Return False

            Dim eanSum = 0L

            'EAN-13 checksum hesaplama.
            'number*1 + number*3 + number*1+ number*3 ....
            Dim odd As Long = 1L
            Dim even As Long = 3L
            Dim oddState As Boolean = False
            Dim weightedSum As Long

            Dim dummy As Long = 0L
            If Long.TryParse(eanBarcode, dummy) Then
                ' Walks the first 12 digits from right to left, starting with weight 3 and
                ' alternating with 1, then takes the sum modulo 10.
                For Each c As Char In eanBarcode.Reverse()
                    Dim i As String = c
                    If oddState Then
                        weightedSum += Long.Parse(i) * odd
                    Else
                        weightedSum += Long.Parse(i) * even
                    End If
                    oddState = Not oddState
                Next
                eanSum = weightedSum Mod 10
            Else
                Return False
            End If

            ' The check digit is 10 minus that remainder, or 0 when the remainder is 0. Example: a
            ' weighted sum of 87 leaves 7, giving a check digit of 3.
            Dim calc As String
            If eanSum <> 0 Then
                dummy = 10L - eanSum
                calc = dummy.ToString()
            Else
                calc = "0"
            End If

            If checksumEan.Trim() = calc.Trim() Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
