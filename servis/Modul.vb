Imports DevExpress.XtraEditors
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Net.Sockets
Module Modul
    ' DataLayer.BolgeselSayi reads numbers in the separator the machine's culture writes them with.
    Public DecimalSeparator As Char = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
    Public DecimalGrupSeparator As Char
    Public Const EXE_VERSIYONU As Int32 = 481
    ''' <summary>
    ''' Returns True only when the network is up and the host named by the PingAdresi app setting
    ''' answers a ping; a failed ping or a missing setting gives False.
    ''' </summary>
    Function IsConnectionNet() As Boolean
        Try
            If My.Computer.Network.IsAvailable Then

                Return My.Computer.Network.Ping(System.Configuration.ConfigurationManager.AppSettings("PingAdresi"))
            End If
            Return False
        Catch
            ' Any exception from the availability check or the ping ends here as False, so callers
            ' never see an error, only "no connection".
            Return False
        End Try
    End Function
End Module
