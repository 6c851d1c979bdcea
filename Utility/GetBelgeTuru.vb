' Maps a FIS row's FIS_BASIM_TIPI value to an Enumlar.EbelgeTuru, finding the row either by ID or
' by E_FATURA_GIDIS_KODU. Both lookups hand the number to Tur, which holds the single mapping.
Imports System.Data.SqlClient
Imports Dapper

Public Class GetBelgeTuru


    Public Shared Function GetBelgeTuru(id As Long) As Enumlar.EbelgeTuru
        Dim basimTipi As Integer = DataLayer.GetInstance.GetInt($"SELECT ISNULL(FIS_BASIM_TIPI,0),ID FROM FIS WHERE ISNULL(FIS_BASIM_TIPI,0) > 0 AND ID ={id}").Value
        Return Tur(basimTipi)
    End Function

    ''' <summary>
    ''' The same for the receipt whose sent document has this UUID (FIS.E_FATURA_GIDIS_KODU).
    ''' </summary>
    Public Shared Function GetBelgeTuru(uid As String) As Enumlar.EbelgeTuru
        Using con As New SqlConnection(ConnectionString)
            ' When no row matches, FirstOrDefault gives 0, and Tur maps 0 to FATURA.
            Dim basimTipi = con.Query(Of Integer)("SELECT ISNULL(FIS_BASIM_TIPI,0) FROM FIS WHERE ISNULL(FIS_BASIM_TIPI,0) > 0 AND E_FATURA_GIDIS_KODU = @UID", New With {.UID = uid}).FirstOrDefault()
            Return Tur(basimTipi)
        End Using
    End Function

    ''' <summary>
    ''' 3 and 9 give FATURA, the In lists give ARSIV or IRSALIYE, and 13 gives MUSTAHSIL. Any other
    ''' value, 0 included, falls through to FATURA.
    ''' </summary>
    Private Shared Function Tur(basimTipi As Integer) As Enumlar.EbelgeTuru
        If (basimTipi = 3) Then
            Return Enumlar.EbelgeTuru.FATURA
        ElseIf basimTipi = 9 Then
            Return Enumlar.EbelgeTuru.FATURA
        ElseIf (basimTipi.In(4, 5, 6)) Then
            Return Enumlar.EbelgeTuru.ARSIV
        ElseIf (basimTipi.In(10, 11)) Then
            Return Enumlar.EbelgeTuru.IRSALIYE
        ElseIf basimTipi = 13 Then
            Return Enumlar.EbelgeTuru.MUSTAHSIL
        Else
            Return Enumlar.EbelgeTuru.FATURA
        End If
    End Function
End Class
