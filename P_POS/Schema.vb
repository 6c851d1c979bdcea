' Fetches a table's column schema from the local or the server database by running
' INFORMATION_SCHEMA_VER, and holds the shared cache that pairs table names with their column
' tables.
Imports System.Collections.Generic
Imports System.Threading.Tasks
Imports Extensions

Module Schema
    ' Schema cache of DataServer and DataLayer: table name -> 1-based position of its column list in KimIcerik
    Public KimNerde As New Hashtable
    Public KimIcerik As New List(Of DataTable)

    Function GetSchemaLocal(ByVal tableName As String) As IList(Of SchemaType)

        ' The name is inlined in the SQL with single quotes doubled, so a'b is sent as 'a''b'.
        Dim task = DataDapper.GetList(Of SchemaType)("EXEC INFORMATION_SCHEMA_VER @TABLO='" & Replace(tableName, "'", "''") & "'", True, 600, "LOCAL", False)

        ' A missing or empty result throws, so a returned list always holds at least one column.
        If IsNothing(task) OrElse task.Count = 0 Then
            Throw New Exception(tableName + " 'icin localde scheme bulunamadi")
        End If

        Return task
    End Function

    Function GetSchemaServer(ByVal tableName As String) As IList(Of SchemaType)

        Dim task = DataDapper.GetListServer(Of SchemaType)("EXEC INFORMATION_SCHEMA_VER @TABLO='" & Replace(tableName, "'", "''") & "'", True, 600, "SERVER")

        ' Same rule as the local lookup, applied to the server result.
        If IsNothing(task) OrElse task.Count = 0 Then
            Throw New Exception(tableName + " 'icin servarda schema bulunamadi")
        End If

        Return task
    End Function
End Module
