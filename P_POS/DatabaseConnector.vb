' Holds shared database settings and builds SQL Server connections from them. getConnection picks
' a DatabaseInfo by connection type, either by matching CurrentDatabase's name in CarSaleDatabases
' or through DBOperations, and returns a new connection from its ConStr.
Imports System.Reflection
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors

Public Module DatabaseConnector
    Public CurrentDatabase As DatabaseInfo
    Public GeneralBranchCode As String
    Public CarSaleDatabases As New List(Of DatabaseInfo)
    Public Enum ConnectionType
        HeadQuarter = 0
        Store = 1
        Postgres = 2
    End Enum

    Private Property cn As SqlConnection
    Public Function getConnection(cnType As ConnectionType) As SqlConnection
        Dim _currentDatabase As DatabaseInfo
        If _currentDatabase Is Nothing Then

            Select Case cnType
                Case ConnectionType.Store
                    ' CurrentDatabase must be set before this call; if no entry in
                    ' CarSaleDatabases has the same name, the result is Nothing.
                    _currentDatabase = CarSaleDatabases.FirstOrDefault(Function(x) x.Name = CurrentDatabase.Name)
                Case ConnectionType.HeadQuarter
                    _currentDatabase = DBOperations.getConnectedDatabase
            End Select
        Else
            _currentDatabase = CurrentDatabase
        End If

        ' Postgres has no Select case, so it always reaches this throw.
        If _currentDatabase Is Nothing Then
            Throw New InvalidOperationException("No SQL Server database is configured for connection type " & cnType.ToString() & ".")
        End If
        Return New SqlConnection(_currentDatabase.ConStr)
    End Function


End Module
