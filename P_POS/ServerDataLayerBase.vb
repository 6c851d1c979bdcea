Imports System.Data.SqlClient
Imports Extensions.Extensions
Imports Utility

Public Class ServerDataLayerBase
    ''' <summary>
    ''' Defaults to "SERVER". The constructor overwrites the backing field _Server with "LOCAL" when
    ''' Sabitler.HasEszamanlama is False or the central string can't be used. The chosen value is
    ''' then used as the connection-string key.
    ''' </summary>
    Public ReadOnly Property Server As String = "SERVER"
    Protected ReadOnly _connectionStringBuilder As SqlConnectionStringBuilder
    ''' <summary>
    ''' Holds the last known reachability of the database and starts as True. HasConnectServer
    ''' overwrites it on every probe, and ConnetDataStatus lets callers force it. Its value decides
    ''' whether HasConnectDatabase probes at all.
    ''' </summary>
    Private _connetDataStatus As Boolean = True

    ''' <summary>
    ''' Returns the same builder instance held in the field, so a change made through it affects
    ''' every later connection this object opens.
    ''' </summary>
    Public ReadOnly Property ServerConnectionStringBuilder As SqlConnectionStringBuilder
        Get
            Return _connectionStringBuilder
        End Get
    End Property

    ''' <summary>
    ''' The SERVER and LOCAL strings are compared only when Sabitler.HasEszamanlama is True;
    ''' otherwise the instance always targets LOCAL.
    ''' </summary>
    Public Sub New()
        If Sabitler.HasEszamanlama Then
            Dim serverDbString As String = String.Empty, localDbString As String = String.Empty
            Try
                ' Spaces are stripped from both strings so the equality test below ignores spacing
                ' differences. If either lookup throws, the strings stay empty and an error
                ' message is shown.
                serverDbString = System.Configuration.ConfigurationManager.ConnectionStrings("SERVER").ConnectionString.Replace(" ", "")
                localDbString = System.Configuration.ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString.Replace(" ", "")
            Catch ex As Exception
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, Sabitler.SabitText.ServerStringAlinamadiVeyaTanimsiz)
            End Try

            ' An empty central string falls back to LOCAL, including one left empty by a failed
            ' lookup.
            If serverDbString.Equals(String.Empty) Then
                _Server = "LOCAL"

            ' Identical strings mean both entries point at the same database, so LOCAL is used and
            ' the user is warned.
            ElseIf serverDbString.Equals(localDbString) Then
                _Server = "LOCAL"
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, Sabitler.SabitText.EszamanlamavarServerVeLocalStringlerAyni)
            End If
        Else
            _Server = "LOCAL"
        End If

        ' Server is used as the configuration key here, so it picks the SERVER or LOCAL entry. The
        ' 5-second connect timeout makes an unreachable server fail quickly in the probes and
        ' queries below.
        _connectionStringBuilder = New System.Data.SqlClient.SqlConnectionStringBuilder(System.Configuration.ConfigurationManager.ConnectionStrings(Server).ConnectionString) With {.ConnectTimeout = 5}
    End Sub

    ''' <summary>
    ''' This property is write-only. Setting it to True makes HasConnectDatabase probe the server
    ''' again; setting it to False makes it report no connection without probing.
    ''' </summary>
    Public WriteOnly Property ConnetDataStatus As Boolean
        Set(ByVal value As Boolean)
            _connetDataStatus = value
        End Set
    End Property

    ''' <summary>
    ''' LOCAL is always probed. For SERVER, a stored False short-circuits: once a probe fails or a
    ''' caller sets ConnetDataStatus to False, every call returns False without touching the network
    ''' until the status is set back to True.
    ''' </summary>
    Public Function HasConnectDatabase() As Boolean
        If Server = "LOCAL" Then Return HasConnectServer()
        If Not _connetDataStatus Then Return _connetDataStatus
        Return HasConnectServer()
    End Function

    ''' <summary>
    ''' Opens a connection and runs SELECT 1 with a 5-second command timeout. Any exception, from
    ''' opening or from executing, records False; otherwise True is recorded. The stored value is
    ''' returned.
    ''' </summary>
    Public Function HasConnectServer() As Boolean
        Using cns As New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                cns.Open()
                Using cmd As New SqlCommand("SELECT 1", cns)
                    cmd.CommandTimeout = 5
                    cmd.ExecuteScalar()
                End Using

                _connetDataStatus = True
            Catch ex As Exception
                _connetDataStatus = False
            End Try
        End Using

        Return _connetDataStatus
    End Function

    ''' <summary>
    ''' Runs a stored procedure and returns its first result set. Each Hashtable key becomes a
    ''' parameter with "@" prepended, so keys are given without it. Order doesn't matter because
    ''' parameters are bound by name.
    ''' </summary>
    Public Function GetDataTableServer(procedure As String, Optional prmt As Hashtable = Nothing) As ResultDataTable
        Dim rslt As New ResultDataTable

        Using cnn As New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                Using cmd As New SqlCommand(procedure, cnn)
                    cmd.CommandType = CommandType.StoredProcedure
                    If Not IsNothing(prmt) Then
                        For Each de As DictionaryEntry In prmt
                            ' Keys containing "TARIH" have their value converted with
                            ' Util.DateTimeParse from its string form, so dates can be passed as
                            ' text. Other values are bound unchanged; for example, key "ID" with
                            ' value 5 becomes @ID = 5.
                            If InStr(de.Key.ToString(), "TARIH") > 0 Then
                                cmd.Parameters.AddWithValue("@" & de.Key.ToString(), Util.DateTimeParse(de.Value.ToString()))
                            Else
                                cmd.Parameters.AddWithValue("@" & de.Key.ToString(), de.Value)
                            End If
                        Next
                    End If

                    ' The connection is not opened explicitly because SqlDataAdapter.Fill opens a
                    ' closed connection and closes it again afterwards.
                    Using da As New SqlDataAdapter(cmd)
                        Using dt As New DataTable()
                            da.Fill(dt)
                            rslt.Value = dt
                        End Using
                    End Using
                End Using
            Catch sqlExc As SqlException
                ' On failure the error is logged under the procedure name and IsError and
                ' ErrorMessage are set. Value is left unassigned, so callers must check IsError
                ' before using it.
                Sabitler.GetLog(Me.GetType.Name).WriteError(procedure, sqlExc)
                rslt.IsError = True
                rslt.ErrorMessage = sqlExc.Message
            Catch ex As Exception
                Sabitler.GetLog(Me.GetType.Name).WriteError(procedure, ex)
                rslt.IsError = True
                rslt.ErrorMessage = ex.Message
            End Try
        End Using

        Return rslt
    End Function

    ''' <summary>
    ''' Runs ad hoc SQL text with SqlCommand's default 30-second timeout, unlike GetDataTable, which
    ''' sets no limit. Errors are handled the same way as in the procedure overload.
    ''' </summary>
    Public Function GetDataTableServer(sql As String) As ResultDataTable
        Dim rslt As New ResultDataTable

        Using cnn As New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                Using cmd As New SqlCommand(sql, cnn)
                    Using da As New SqlDataAdapter(cmd)
                        Using dt As New DataTable()
                            da.Fill(dt)
                            rslt.Value = dt
                        End Using
                    End Using
                End Using
            Catch sqlExp As SqlException
                Sabitler.GetLog(Me.GetType.Name).WriteError(sql, sqlExp)
                rslt.IsError = True
                rslt.ErrorMessage = sqlExp.Message
            Catch ex As Exception
                Sabitler.GetLog(Me.GetType.Name).WriteError(sql, ex)
                rslt.IsError = True
                rslt.ErrorMessage = ex.Message
            End Try
        End Using

        Return rslt
    End Function

    ''' <summary>
    ''' Fills a DataSet from ad hoc SQL. On any error it logs the error and returns Nothing, so
    ''' callers must test for Nothing rather than for an error flag.
    ''' </summary>
    Public Function GetDatasetServer(sql As String) As DataSet
        Using cnn As New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                Using cmd As New SqlCommand(sql, cnn)
                    Using da As New SqlDataAdapter(cmd)
                        Using ds As New DataSet()
                            da.Fill(ds, "RaporVerisii") 'dataset ismi bilinmek zorunda
                            Return ds
                        End Using
                    End Using
                End Using
            Catch sqlExp As SqlException
                Sabitler.GetLog(Me.GetType.Name).WriteError(sql, sqlExp)
                Return Nothing
            Catch ex As Exception
                Sabitler.GetLog(Me.GetType.Name).WriteError(sql, ex)
                Return Nothing
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Value is True when the query returns at least one row. CommandTimeout 0 lets the query run
    ''' with no time limit. Errors are not logged; only IsError is set, and Value keeps its default.
    ''' </summary>
    Public Function Has(sql As String) As ResultBool
        Dim rslt As New ResultBool
        Using cns As New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                cns.Open()
                Using cmd As New SqlCommand(sql, cns)
                    cmd.CommandTimeout = 0
                    Using dr As SqlDataReader = cmd.ExecuteReader()
                        rslt.Value = dr.HasRows
                    End Using
                End Using
            Catch ex As Exception
                rslt.IsError = True
            End Try
        End Using
        Return rslt
    End Function

    ''' <summary>
    ''' Executes a non-query and returns True on success. Passing hataYaz = False suppresses logging
    ''' only for non-SQL exceptions; a SqlException is always logged.
    ''' </summary>
    Public Function SaveRow(sql As String, Optional hataYaz As Boolean = True) As Boolean

        Using cns As New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                cns.Open()
                Using cmd As New SqlCommand(sql, cns)
                    cmd.ExecuteNonQuery()
                End Using
                Return True
            Catch sqlExc As SqlException
                Sabitler.GetLog(Me.GetType.Name).WriteError(sql, sqlExc)
                Return False
            Catch ex As Exception
                If hataYaz Then
                    Sabitler.GetLog(Me.GetType.Name).WriteError(sql, ex)
                End If
                Return False
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Binds parameters the same way as GetDataTableServer. The connection is opened outside the
    ''' Try, so a failure to open is thrown to the caller instead of returning False.
    ''' </summary>
    Public Function SaveRow(procedure As String, prmt As Hashtable) As Boolean
        Using cns As New SqlConnection(_connectionStringBuilder.ConnectionString)
            cns.Open()
            Using cmd As New SqlCommand(procedure, cns)
                Try
                    cmd.CommandType = CommandType.StoredProcedure
                    If Not IsNothing(prmt) Then
                        For Each de As DictionaryEntry In prmt
                            If InStr(de.Key.ToString(), "TARIH") > 0 Then
                                cmd.Parameters.AddWithValue("@" & de.Key.ToString(), Util.DateTimeParse(de.Value.ToString()))
                            Else
                                cmd.Parameters.AddWithValue("@" & de.Key.ToString(), de.Value)
                            End If
                        Next
                    End If
                    cmd.ExecuteNonQuery()
                    Return True
                Catch sqlExc As SqlException
                    Sabitler.GetLog(Me.GetType.Name).WriteError(procedure, sqlExc)
                    Return False
                Catch ex As Exception
                    Sabitler.GetLog(Me.GetType.Name).WriteError(procedure, ex)
                    Return False
                End Try
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Reads the stored ID from POS_SON_ALINAN in the LOCAL database through DataDapper with a
    ''' 120-second limit, whichever database this instance targets.
    ''' </summary>
    Public Function SonAlinan() As Long
        Dim alinan As Long = DataDapper.GetValue(Of Long)("SELECT TOP 1 ID FROM POS_SON_ALINAN", False, 120, "LOCAL")
        ' A result of 0 seeds the table with ID 1 through Sabitler.DblLocal and returns 1. If that
        ' insert fails, 0 is returned.
        If IsNothing(alinan) OrElse alinan = 0 Then
            If Sabitler.DblLocal.SaveRow("INSERT INTO POS_SON_ALINAN (ID) VALUES (1)") Then Return 1
        End If

        Return alinan
    End Function

    ''' <summary>
    ''' Returns the first column of the first row as text and stops reading after it. No rows, a
    ''' NULL value (DBNull converts to an empty string) and any logged error all give String.Empty,
    ''' so the callers below can't tell them apart.
    ''' </summary>
    Public Function GetString(sql As String) As String
        Dim rtrn As String = String.Empty
        Using cns As New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                cns.Open()
                Using cmd As New SqlCommand(sql, cns)
                    cmd.CommandTimeout = 0
                    Using dr As SqlDataReader = cmd.ExecuteReader()
                        While dr.Read()
                            rtrn = dr(0).ToString()
                            Exit While
                        End While
                    End Using
                End Using

                Return rtrn
            Catch sqlExc As SqlException
                Sabitler.GetLog(Me.GetType.Name).WriteError(sql, sqlExc)
                Return String.Empty
            Catch ex As Exception
                Sabitler.GetLog(Me.GetType.Name).WriteError(sql, ex)
                Return String.Empty
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Has reports whether any row came back, and Value holds the first column of the first row.
    ''' Errors are not logged; only IsError is set.
    ''' </summary>
    Public Function GetClientId(sql As String) As RestulClientId
        Dim rslt As New RestulClientId
        Using cnn As New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                cnn.Open()
                Using cmd As New SqlCommand(sql, cnn)
                    cmd.CommandTimeout = 0
                    Using dr As SqlDataReader = cmd.ExecuteReader()
                        rslt.Has = dr.HasRows
                        While dr.Read()
                            rslt.Value = dr(0).ToString()
                            Exit While
                        End While
                    End Using
                End Using
            Catch ex As Exception
                rslt.IsError = True
            End Try
        End Using

        Return rslt
    End Function

    ''' <summary>
    ''' Unlike the SQL overload, this loop doesn't stop after the first row, so the first column of
    ''' the last row is returned. Errors are logged together with the parameter table.
    ''' </summary>
    Public Function GetString(procedure As String, prmt As HashTable) As String
        Dim rtrn As String = String.Empty
        Using cns As New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                cns.Open()
                Using cmd As New SqlCommand(procedure, cns) With {.CommandTimeout = 0, .CommandType = CommandType.StoredProcedure}
                    If Not IsNothing(prmt) Then
                        For Each de As DictionaryEntry In prmt
                            If InStr(de.Key.ToString(), "TARIH") > 0 Then
                                cmd.Parameters.AddWithValue("@" & de.Key.ToString(), Util.DateTimeParse(de.Value.ToString()))
                            Else
                                cmd.Parameters.AddWithValue("@" & de.Key.ToString(), de.Value)
                            End If
                        Next
                    End If
                    Using dr As SqlDataReader = cmd.ExecuteReader()
                        While dr.Read()
                            rtrn = (dr(0).ToString())
                        End While
                    End Using
                End Using

                Return rtrn
            Catch sqlExc As SqlException
                Sabitler.GetLog(Me.GetType.Name).WriteError(procedure, prmt, sqlExc)
                Return String.Empty
            Catch ex As Exception
                Sabitler.GetLog(Me.GetType.Name).WriteError(procedure, prmt, ex)
                Return String.Empty
            End Try
        End Using

    End Function
    ''' <summary>
    ''' As in the string version, the last row read wins. Clng_ is given 0 as its second argument.
    ''' Any failure is logged and sets IsError and ErrorMessage.
    ''' </summary>
    Public Function GetLongResult(procedure As String, prmt As HashTable) As ResulLong
        Dim rslt As New ResulLong
        Using cns As New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                cns.Open()
                Using cmd As New SqlCommand(procedure, cns) With {.CommandTimeout = 0, .CommandType = CommandType.StoredProcedure}
                    If Not IsNothing(prmt) Then
                        For Each de As DictionaryEntry In prmt
                            If InStr(de.Key.ToString(), "TARIH") > 0 Then
                                cmd.Parameters.AddWithValue("@" & de.Key.ToString(), Util.DateTimeParse(de.Value.ToString()))
                            Else
                                cmd.Parameters.AddWithValue("@" & de.Key.ToString(), de.Value)
                            End If
                        Next
                    End If
                    Using dr As SqlDataReader = cmd.ExecuteReader()
                        While dr.Read()
                            rslt.Value = Clng_(dr(0), 0)
                        End While
                    End Using
                End Using
            Catch ex As Exception
                Sabitler.GetLog(Me.GetType.Name).WriteError(procedure, ex)
                rslt.IsError = True
                rslt.ErrorMessage = ex.Message
            End Try
        End Using
        Return rslt
    End Function

    ''' <summary>
    ''' Same as GetDataTableServer(sql), except that CommandTimeout 0 removes the time limit, so
    ''' long-running queries are not cancelled.
    ''' </summary>
    Public Function GetDataTable(sql As String) As ResultDataTable
        Dim rslt As New ResultDataTable
        Using cnn As New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                Using cmd As New SqlCommand(sql, cnn) With {.CommandTimeout = 0}
                    Using da As New SqlDataAdapter(cmd)
                        Using dt As New DataTable()
                            da.Fill(dt)
                            rslt.Value = dt
                        End Using
                    End Using
                End Using
            Catch sqlExp As SqlException
                Sabitler.GetLog(Me.GetType.Name).WriteError(sql, sqlExp)
                rslt.ErrorMessage = sqlExp.Message
                rslt.IsError = True
            Catch ex As Exception
                Sabitler.GetLog(Me.GetType.Name).WriteError(sql, ex)
                rslt.ErrorMessage = ex.Message
                rslt.IsError = True
            End Try
        End Using

        Return rslt
    End Function

    ''' <summary>
    ''' Alias of GetString(sql); it adds no behaviour.
    ''' </summary>
    Public Function Degerver(sql As String) As String
        Return GetString(sql)
    End Function

    Public Function Degerver(procedure As String, Optional prmt As Hashtable = Nothing) As String
        Return GetString(procedure, prmt)
    End Function

    ''' <summary>
    ''' These helpers pass the text from GetString to the extension converters, so an error, no rows
    ''' and NULL all reach the converter as an empty string.
    ''' </summary>
    Public Function GetDecimal(sql As String) As Decimal
        Return CDec_(GetString(sql))
    End Function

    Public Function GetDouble(sql As String) As Double
        Return CDbl_(GetString(sql))
    End Function

    Public Function GetInt(sql As String) As Integer
        Return CInt_(GetString(sql))
    End Function

    Public Function GetLong(sql As String) As Long
        Return Clng_(GetString(sql))
    End Function

    Public Function GetLong(procedure As String, prmt As Hashtable) As Long
        Return Clng_(GetString(procedure, prmt))
    End Function

    Public Function GetDecimalProcedure(procedure As String, prmt As Hashtable) As Decimal
        Return CDec_(GetString(procedure, prmt))
    End Function

    ''' <summary>
    ''' Each call consumes the next number from the SATIR_NO sequence in the target database, even
    ''' if the caller discards it.
    ''' </summary>
    Public Function GetSatirNo() As Long
        Return Clng_(GetString("SELECT NEXT VALUE FOR SATIR_NO"))
    End Function

    Public Function GetDate(sql As String) As Date
        Return CDate_(GetString(sql))
    End Function

    ''' <summary>
    ''' Appends the numeric id directly to the EXEC text and returns True when the procedure yields
    ''' any row.
    ''' </summary>
    Public Function EBelgeGonderilmeMis(id As Long) As Boolean
        Return Has("EXEC POS_E_BELGE_GONDERILMEMIS @ID=" & id).Value
    End Function

End Class
