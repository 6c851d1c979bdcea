Imports Extensions.Extensions

''' <summary>
''' Holds the four series prefixes; each Verify method checks one of them.
''' </summary>
Public Class EBelgeSeriNolar
    Public Efatura As String
    Public Earsiv As String
    Public Eirsaliye As String
    Public Adisyon As String

    Public Function VerifyEfaturaPrefix() As Boolean
        Return Verify(Efatura)
    End Function

    Public Function VerifyAdisyonPrefix() As Boolean
        Return Verify(Adisyon)
    End Function

    Public Function VerifyEarsivPrefix() As Boolean
        Return Verify(Earsiv)
    End Function

    Public Function VerifyEirsaliyePrefix() As Boolean
        Return Verify(Eirsaliye)
    End Function

    ''' <summary>
    ''' An empty value or one not exactly 7 characters long fails. Characters 4 to 7 must be numeric
    ''' and equal the current year, so a prefix made last year fails once the year changes.
    ''' </summary>
    Private Function Verify(value As String) As Boolean
        If value.ExEmpty Then Return False
        If value.ToString.Length <> 7 Then Return False 'ilk 3 karakter ABC,sonraki 4 hane YIL
        Dim yearText = Mid(value.ToString, 4, 4) 'Year
        If Not IsNumeric(yearText) Then Return False
        If CInt(yearText) <> Date.Now.Year Then Return False
        Return True
    End Function
End Class
