Imports System.Data.SqlClient
Imports Dapper
Imports System.Runtime.Caching
imports Extensions
imports  Utility

''' <summary>
''' Runs raw SQL text through Dapper against either the local connection (Sabitler.DblLocal) or the
''' server connection (Sabitler.DblServer). Each call opens and disposes its own SqlConnection.
''' Errors are written to the "DataDapper" log together with the SQL text and are never rethrown.
''' </summary>
Public Class DataDapper
    ''' <summary>
    ''' The cache key is the SQL text followed by keyPrefix, so the same query cached by this method
    ''' ("LOCAL") and by GetListServer ("SERVER") gets separate entries. An empty result is cached
    ''' only when listeBossadaCahele is True. On any failure the method returns Nothing, so callers
    ''' must check for it before using the list.
    ''' </summary>
    Public Shared Function GetList(Of T)(sql As String, Optional hasCache As Boolean = False, Optional durationMunite As Integer = 120, Optional keyPrefix As String = "LOCAL", Optional listeBossadaCahele As Boolean = False) As List(Of T)
        Try
            If hasCache Then
                Dim c As CacheItem = Utility.Cache.GetCache(sql & keyPrefix)
                ' A cached entry of another type under the same key makes TryCast give Nothing,
                ' and that Nothing is returned without querying the database.
                If Not IsNothing(c) AndAlso Not IsNothing(c.Value) Then Return TryCast(c.Value, List(Of T))
            End If
            Using Connection As New SqlConnection(Sabitler.DblLocal.LocalConnectionStringBuilder.ConnectionString)
                Dim lstT As List(Of T) = Connection.Query(Of T)(sql).ToList()
                ' Example: a query that returns 0 rows with listeBossadaCahele False is not
                ' cached, so every later call goes back to the database until rows exist.
                If hasCache AndAlso Not IsNothing(lstT) AndAlso (lstT.Count > 0 OrElse listeBossadaCahele) Then Utility.Cache.Add(sql & keyPrefix, lstT, durationMunite)
                Return lstT
            End Using
        Catch ex As Exception
            Sabitler.GetLog("DataDapper").WriteError(sql, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Uncached variant. A call that passes only the SQL text binds to this overload, because
    ''' Visual Basic prefers a candidate that needs no optional parameters filled in.
    ''' </summary>
    Public Shared Function GetList(Of T)(sql As String) As List(Of T)
        Try
            Using Connection As New SqlConnection(Sabitler.DblLocal.LocalConnectionStringBuilder.ConnectionString)
                Dim lstT As List(Of T) = Connection.Query(Of T)(sql).ToList()
                Return lstT
            End Using
        Catch ex As Exception
            Sabitler.GetLog("DataDapper").WriteError(sql, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the first column of the first row mapped to T, or T's default value when there are
    ''' no rows. IsNothing is False for a boxed value type, so a numeric 0 result is still cached. A
    ''' string result is cached only when it passes ExNotEmpty.
    ''' </summary>
    Public Shared Function GetValue(Of T)(sql As String, Optional hasCache As Boolean = False, Optional durationMunite As Integer = 120, Optional keyPrefix As String = "LOCAL") As T
        Try
            If hasCache Then
                Dim c As CacheItem = Utility.Cache.GetCache(sql & keyPrefix)
                ' CType throws if the key holds a value of another type. The Catch below then logs
                ' the error and returns the default value.
                If Not IsNothing(c) AndAlso Not IsNothing(c.Value) Then Return CType(c.Value, T)
            End If
            Using Connection As New SqlConnection(Sabitler.DblLocal.LocalConnectionStringBuilder.ConnectionString)
                Dim value As T = Connection.Query(Of T)(sql).FirstOrDefault()
                Dim type As String = GetType(T).Name
                ' Compares only the simple type name, so a T of System.String matches "String".
                Dim IsStringInstance = type = "String"
                If hasCache AndAlso Not IsNothing(value) AndAlso (Not IsStringInstance OrElse value.ExNotEmpty()) Then Utility.Cache.Add(sql & keyPrefix, value, durationMunite)
                Return value
            End Using
        Catch ex As Exception
            Sabitler.GetLog("DataDapper").WriteError(sql, ex)
            ' In a generic function, Nothing is T's default value, so a failed numeric query
            ' returns 0 and cannot be told apart from a real 0 result.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Unlike the local GetList, there is no flag to cache an empty list, so an empty server result
    ''' is always queried again.
    ''' </summary>
    Public Shared Function GetListServer(Of T)(sql As String, Optional hasCache As Boolean = False, Optional durationMunite As Integer = 120, Optional keyPrefix As String = "SERVER") As List(Of T)
        Try
            If hasCache Then
                Dim c As CacheItem = Utility.Cache.GetCache(sql & keyPrefix)
                If Not IsNothing(c) AndAlso Not IsNothing(c.Value) Then Return TryCast(c.Value, List(Of T))
            End If
            Using Connection As New SqlConnection(Sabitler.DblServer.ServerConnectionStringBuilder.ConnectionString)
                Dim lstT As List(Of T) = Connection.Query(Of T)(sql).ToList()
                If hasCache AndAlso Not IsNothing(lstT) AndAlso lstT.Count > 0 Then Utility.Cache.Add(sql & keyPrefix, lstT, durationMunite)
                Return lstT
            End Using
        Catch ex As Exception
            Sabitler.GetLog("DataDapper").WriteError(sql, ex)
            Return Nothing
        End Try
    End Function

    Public Shared Function GetValueServer(Of T)(sql As String, Optional hasCache As Boolean = False, Optional durationMunite As Integer = 120, Optional keyPrefix As String = "SERVER") As T
        Try
            If hasCache Then
                Dim c As CacheItem = Utility.Cache.GetCache(sql & keyPrefix)
                If Not IsNothing(c) AndAlso Not IsNothing(c.Value) Then Return CType(c.Value, T)
            End If
            Using Connection As New SqlConnection(Sabitler.DblServer.ServerConnectionStringBuilder.ConnectionString)
                Dim value As T = Connection.Query(Of T)(sql).FirstOrDefault()
                ' No string check is made here, so an empty string result from the server is
                ' cached as well.
                If hasCache AndAlso Not IsNothing(value) Then Utility.Cache.Add(sql & keyPrefix, value, durationMunite)
                Return value
            End Using
        Catch ex As Exception
            Sabitler.GetLog("DataDapper").WriteError(sql, ex)
            Return CType(Nothing, T)
        End Try
    End Function

    ''' <summary>
    ''' Wraps the first value in a Result so callers can tell a failure (IsError with the exception
    ''' message) from a legitimate default value. It never uses the cache.
    ''' </summary>
    Public Shared Function GetResultServer(Of T)(sql As String) As Result(Of T)
        Try
            Using Connection As New SqlConnection(Sabitler.DblServer.ServerConnectionStringBuilder.ConnectionString)
                Dim value As T = Connection.Query(Of T)(sql).FirstOrDefault()
                Return New Utility.Result(Of T) With {
                    .Value = value
                }
            End Using
        Catch ex As Exception
            Sabitler.GetLog("DataDapper").WriteError(sql, ex)
            Return New Utility.Result(Of T) With {
                    .IsError = True,
                    .ErrorMessage = ex.Message
                }

        End Try
    End Function
    ''' <summary>
    ''' Local-connection counterpart of GetResultServer, with the same error wrapping and no cache.
    ''' </summary>
    Public Shared Function GetResultLocal(Of T)(sql As String) As Utility.Result(Of T)
        Try
            Using Connection As New SqlConnection(Sabitler.DblLocal.LocalConnectionStringBuilder.ConnectionString)
                Dim value As T = Connection.Query(Of T)(sql).FirstOrDefault()
                Return New Utility.Result(Of T) With {
                .Value = value
            }
            End Using
        Catch ex As Exception
            Sabitler.GetLog("DataDapper").WriteError(sql, ex)
            Return New Utility.Result(Of T) With {
                    .IsError = True,
                    .ErrorMessage = ex.Message
                }

        End Try
    End Function

End Class
