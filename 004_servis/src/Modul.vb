Imports DevExpress.XtraEditors
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Net.Sockets
Module Modul
    Public DecimalSeparator As Char
    Public DecimalGrupSeparator As Char
    Public Const EXE_VERSIYONU As Int32 = 481
    Function IsConnectionNet() As Boolean
        Try
            If My.Computer.Network.IsAvailable Then

                Return My.Computer.Network.Ping("8.8.8.8")
            End If
            Return False
        Catch
            Return False
        End Try
    End Function
End Module
