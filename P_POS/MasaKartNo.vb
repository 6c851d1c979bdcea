Imports System.Data.SqlClient
Imports Dapper

''' <summary>
''' Finds the table whose card number was read at the barcode field of the sale screen, through
''' the same PosMasaAraKartNo procedure that the tables screen searches with.
''' </summary>
Public Class MasaKartNo
    Private Shared ReadOnly Lazy As New Lazy(Of MasaKartNo)(Function() New MasaKartNo)
    Public Shared ReadOnly Property GetInstance() As MasaKartNo
        Get
            Return Lazy.Value
        End Get
    End Property
    Private Sub New()
    End Sub

    ''' <summary>
    ''' The table with this card number, or Nothing (also for texts shorter than 5 characters,
    ''' which the tables screen does not search either).
    ''' </summary>
    Public Function Has(kartNo As String) As MasaInfo
        If String.IsNullOrWhiteSpace(kartNo) OrElse kartNo.Trim.Length < 5 Then Return Nothing
        Try
            Using con As New SqlConnection(Sabitler.DblLocal.LocalConnectionStringBuilder.ConnectionString)
                Return con.Query(Of MasaInfo)("EXEC PosMasaAraKartNo @KART_NO=@KART_NO", New With {.KART_NO = kartNo.Trim}).FirstOrDefault()
            End Using
        Catch ex As Exception
            Sabitler.GetLog("MasaKartNo").WriteError(ex)
            Return Nothing
        End Try
    End Function
End Class
