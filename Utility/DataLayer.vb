Imports System.Data.SqlClient
Imports Dapper

''' <summary>
''' Utility's access to the SQL Server database named by Start.SetConfig. Every call opens its own
''' connection. Failures are written to the log file and come back as IsError / ErrorMessage.
''' </summary>
Public Class DataLayer

    Private Shared ReadOnly Lazy As New Lazy(Of DataLayer)(Function() New DataLayer())
    Public Shared ReadOnly Property GetInstance As DataLayer
        Get
            Return Lazy.Value
        End Get
    End Property

    Private Sub New()
    End Sub

    Private Function Baglanti() As SqlConnection
        Return New SqlConnection(ConnectionString)
    End Function

    Public Function IsConnetDatabase() As ResultBool
        Dim result As New ResultBool
        Try
            Using con = Baglanti()
                con.Open()
                result.Value = True
            End Using
        Catch ex As Exception
            LogFile.GetInstance.Log(ex, "DataLayer.IsConnetDatabase")
            result.ErrorMessage = ex.Message
        End Try
        Return result
    End Function

    Public Function GetDataTable(ByVal sql As String) As ResultDataTable
        Dim result As New ResultDataTable
        Try
            Using con = Baglanti()
                Using cmd As New SqlCommand(sql, con) With {.CommandTimeout = 0}
                    Using adp As New SqlDataAdapter(cmd)
                        Dim dt As New DataTable
                        adp.Fill(dt)
                        result.Value = dt
                    End Using
                End Using
            End Using
        Catch ex As Exception
            LogFile.GetInstance.Log(ex, sql)
            result.IsError = True
            result.ErrorMessage = ex.Message
        End Try
        Return result
    End Function

    ''' <summary>First column of the first row, or defaultValue when there is no row or it is NULL.</summary>
    Private Function GetScalar(Of T)(ByVal sql As String, ByVal defaultValue As T, ByVal sonSatir As Boolean) As Result(Of T)
        Dim result As New Result(Of T) With {.Value = defaultValue}
        Using dt = GetDataTable(sql)
            If dt.IsError Then
                result.IsError = True
                result.ErrorMessage = dt.ErrorMessage
            ElseIf dt.NotNothing Then
                Dim deger = dt.Value.Rows(If(sonSatir, dt.Value.Rows.Count - 1, 0))(0)
                If Not IsDBNull(deger) Then result.Value = CType(deger, T)
            End If
        End Using
        Return result
    End Function

    Public Function GetInt(ByVal sql As String) As Result(Of Integer)
        Return GetScalar(sql, 0, False)
    End Function

    Public Function GetLong(ByRef sql As String) As Result(Of Long)
        Return GetScalar(sql, 0L, False)
    End Function

    Public Function GetString(ByVal sql As String) As Result(Of String)
        Return GetScalar(sql, String.Empty, False)
    End Function

    ''' <summary>First column of the last row.</summary>
    Public Function GetStringLastRow(ByVal sql As String) As Result(Of String)
        Return GetScalar(sql, String.Empty, True)
    End Function

    Public Function GetBoolen(ByVal sql As String) As ResulBoolen
        Dim r = GetScalar(sql, False, False)
        Return New ResulBoolen With {.Value = r.Value, .IsError = r.IsError, .ErrorMessage = r.ErrorMessage}
    End Function

    Public Function SaveRow(ByVal sql As String, Optional ByVal hatayaz As Boolean = True) As Boolean
        Try
            Using con = Baglanti()
                con.Open()
                Using cmd As New SqlCommand(sql, con) With {.CommandTimeout = 0}
                    cmd.ExecuteNonQuery()
                End Using
            End Using
            Return True
        Catch ex As Exception
            If hatayaz Then LogFile.GetInstance.Log(ex, sql)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rows mapped to T by column name (or column 0 for simple types). With hasCache the list is kept
    ''' under sql &amp; keyPrefix for durationMunite minutes. An error gives an empty list.
    ''' </summary>
    Public Function GetList(Of T)(ByVal sql As String, Optional ByVal hasCache As Boolean = False, Optional ByVal durationMunite As Integer = 120, Optional ByVal keyPrefix As String = "LOCAL") As List(Of T)
        If hasCache Then
            Dim c = Cache.GetCache(sql & keyPrefix)
            If Not IsNothing(c) AndAlso TypeOf c.Value Is List(Of T) Then Return CType(c.Value, List(Of T))
        End If
        Try
            Using con = Baglanti()
                Dim liste = con.Query(Of T)(sql, commandTimeout:=0).ToList()
                If hasCache Then Cache.Add(sql & keyPrefix, liste, durationMunite)
                Return liste
            End Using
        Catch ex As Exception
            LogFile.GetInstance.Log(ex, sql)
            Return New List(Of T)
        End Try
    End Function

    ''' <summary>The first value of the query as T (default of T on no row or error), cached like GetList.</summary>
    Public Function GetValue(Of T)(ByVal sql As String, Optional ByVal hasCache As Boolean = False, Optional ByVal durationMunite As Integer = 120, Optional ByVal keyPrefix As String = "LOCAL") As T
        Dim liste = GetList(Of T)(sql, hasCache, durationMunite, keyPrefix)
        Return If(liste.Count > 0, liste(0), Nothing)
    End Function

End Class
