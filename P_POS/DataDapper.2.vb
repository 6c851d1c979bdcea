Imports System
Imports System.Linq
Imports System.Data.SqlClient
Imports Dapper
Imports Utility
Imports Extensions
Imports System.Runtime.Caching
''' <summary>
''' Runs a raw SQL string through Dapper against either the local or the server connection. Errors
''' are caught and logged together with the SQL text. On error, the list and value methods return
''' Nothing, while the Result methods return an error flag and message.
''' </summary>
Public Class DataDapper

    ''' <summary>
    ''' The cache key is the SQL text followed by keyPrefix, so the same query under "LOCAL" and
    ''' "SERVER" is cached separately. On a hit, TryCast returns Nothing if the cached object is not
    ''' a List(Of T).
    ''' </summary>
    Public Shared Function GetList(Of T)(ByVal sql As String, Optional hasCache As Boolean = False, Optional durationMunite As Integer = 120, Optional keyPrefix As String = "LOCAL", Optional listeBossadaCahele As Boolean = False) As List(Of T)
        Try
            If hasCache Then
                Dim item As CacheItem = Cache.GetCache(sql & keyPrefix)
                If Not IsNothing(item) AndAlso Not IsNothing(item.Value) Then
                    Return TryCast(item.Value, List(Of T))
                End If
            End If
            Using conn As New SqlConnection(Sabitler.DblLocal.LocalConnectionStringBuilder.ConnectionString)
                Dim list As List(Of T) = conn.Query(Of T)(sql).ToList()

                If hasCache AndAlso Not IsNothing(list) Then
                    ' An empty list is cached only when listeBossadaCahele is True. Otherwise the
                    ' next call hits the database again.
                    If list.Count > 0 OrElse listeBossadaCahele Then
                        Cache.Add(sql & keyPrefix, list, durationMunite)
                    End If
                End If
                Return list
            End Using
        Catch ex As Exception
            GetLog("DataDapper").WriteError(sql, ex)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Has no cache. A call that passes only the SQL binds to this overload, because Visual Basic
    ''' prefers a candidate that needs no optional arguments.
    ''' </summary>
    Public Shared Function GetList(Of T)(ByVal sql As String) As List(Of T)
        Try
            Using conn As New SqlConnection(Sabitler.DblLocal.LocalConnectionStringBuilder.ConnectionString)
                Return conn.Query(Of T)(sql).ToList()
            End Using
        Catch ex As Exception
            GetLog("DataDapper").WriteError(sql, ex)
            Return Nothing
        End Try
    End Function
    Public Shared Function GetValue(Of T)(ByVal sql As String, Optional hasCache As Boolean = False, Optional durationMunite As Integer = 120, Optional keyPrefix As String = "LOCAL") As T

        Try
            If hasCache Then
                Dim item As CacheItem = Cache.GetCache(sql & keyPrefix)
                If Not IsNothing(item) AndAlso Not IsNothing(item.Value) Then
                    Return CType(item.Value, T)
                End If
            End If
            Using conn As New SqlConnection(Sabitler.DblLocal.LocalConnectionStringBuilder.ConnectionString)
                ' FirstOrDefault returns the first row or the default of T when there are no rows,
                ' so 0 rows gives 0 for Integer and Nothing for String.
                Dim value As T = conn.Query(Of T)(sql).FirstOrDefault()
                Dim isString As Boolean = GetType(T).Name = "String"

                ' IsNothing is False for boxed value types, so a 0 or False result is cached. A
                ' string is cached only when ExNotEmpty accepts it.
                If hasCache AndAlso Not IsNothing(value) Then
                    If Not isString OrElse value.ExNotEmpty Then
                        Cache.Add(sql & keyPrefix, value, durationMunite)
                    End If
                End If

                Return value
            End Using
        Catch ex As Exception
            GetLog("DataDapper").WriteError(sql, ex)
            ' In a generic method, Nothing means the default of T, so an Integer query that fails
            ' returns 0, the same as a real zero.
            Return Nothing
        End Try
    End Function
    Public Shared Function GetListServer(Of T)(ByVal sql As String, Optional hasCache As Boolean = False, Optional durationMunite As Integer = 120, Optional keyPrefix As String = "SERVER") As List(Of T)
        Try
            If hasCache Then
                Dim item As CacheItem = Cache.GetCache(sql & keyPrefix)
                If Not IsNothing(item) AndAlso Not IsNothing(item.Value) Then
                    Return TryCast(item.Value, List(Of T))
                End If
            End If
            Using conn As New SqlConnection(Sabitler.DblServer.ServerConnectionStringBuilder.ConnectionString)
                Dim list As List(Of T) = conn.Query(Of T)(sql).ToList()

                ' Unlike GetList, there is no option here to cache empty lists, so an empty result
                ' is never cached.
                If hasCache AndAlso Not IsNothing(list) AndAlso list.Count > 0 Then
                    Cache.Add(sql & keyPrefix, list, durationMunite)
                End If

                Return list
            End Using
        Catch ex As Exception
            GetLog("DataDapper").WriteError(sql, ex)
            Return Nothing
        End Try
    End Function
    Public Shared Function GetValueServer(Of T)(ByVal sql As String, Optional hasCache As Boolean = False, Optional durationMunite As Integer = 120, Optional keyPrefix As String = "SERVER") As T

        Try
            If hasCache Then
                Dim item As CacheItem = Cache.GetCache(sql & keyPrefix)
                If Not IsNothing(item) AndAlso Not IsNothing(item.Value) Then
                    Return CType(item.Value, T)
                End If
            End If
            Using conn As New SqlConnection(Sabitler.DblServer.ServerConnectionStringBuilder.ConnectionString)
                Dim value As T = conn.Query(Of T)(sql).FirstOrDefault()

                ' There is no string check here, unlike GetValue, so an empty string result is
                ' cached too.
                If hasCache AndAlso Not IsNothing(value) Then
                    Cache.Add(sql & keyPrefix, value, durationMunite)
                End If
                Return value
            End Using
        Catch ex As Exception
            GetLog("DataDapper").WriteError(sql, ex)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Not cached. Wrapping the value lets callers tell a failed query (IsError) apart from a
    ''' successful one that returned the default of T.
    ''' </summary>
    Public Shared Function GetResultServer(Of T)(ByVal sql As String) As Result(Of T)

        Try
            Using conn As New SqlConnection(Sabitler.DblServer.ServerConnectionStringBuilder.ConnectionString)
                Dim value As T = conn.Query(Of T)(sql).FirstOrDefault()
                Return New Result(Of T)() With {
                    .Value = value
                }
            End Using
        Catch ex As Exception
            GetLog("DataDapper").WriteError(sql, ex)
            Return New Result(Of T)() With {
                .IsError = True,
                .ErrorMessage = ex.Message
            }
        End Try
    End Function
    ''' <summary>
    ''' Works like GetResultServer, but uses the local connection string.
    ''' </summary>
    Public Shared Function GetResultLocal(Of T)(ByVal sql As String) As Result(Of T)
        Try
            Using conn As New SqlConnection(Sabitler.DblLocal.LocalConnectionStringBuilder.ConnectionString)
                Dim value As T = conn.Query(Of T)(sql).FirstOrDefault()
                Return New Result(Of T)() With {
                    .Value = value
                }
            End Using
        Catch ex As Exception
            GetLog("DataDapper").WriteError(sql, ex)
            Return New Result(Of T)() With {
                .IsError = True,
                .ErrorMessage = ex.Message
            }
        End Try
    End Function
End Class
