' Wraps ADO.NET access to one SQL Server database chosen at construction from the SERVER or LOCAL
' connection string. Every query method opens its own connection per call and disposes it, so
' instances hold no open connection between calls. Failures are caught, logged through GetLog, and
' returned as error flags, empty strings, False or Nothing instead of being thrown. The exception
' is the parameterised SaveRow, where a failure to open the connection is not caught.
' _connetDataStatus is shared between HasConnectServer, which sets it from a live probe, and
' HasConnectDatabase, which can short-circuit on it. Stored-procedure overloads bind each
' Hashtable entry as an @-prefixed parameter.
Imports System.Data.SqlClient
Imports Utility.Util
Imports Utility

Public Class ServerDataLayerBase

    ''' <summary>
    ''' Holds the key of the connection-string entry in use, either "SERVER" or "LOCAL"; the
    ''' constructor may switch it to "LOCAL" before the builder is created.
    ''' </summary>
    Private _Server As String = "SERVER"
    Protected ReadOnly _connectionStringBuilder As SqlConnectionStringBuilder

    ''' <summary>
    ''' Last known reachability of the server, written by HasConnectServer and the ConnetDataStatus
    ''' setter; it starts True so the first HasConnectDatabase call probes.
    ''' </summary>
    Private _connetDataStatus As Boolean = True

    Public ReadOnly Property Server As String
        Get
            Return _Server
        End Get
    End Property

    Public ReadOnly Property ServerConnectionStringBuilder As SqlConnectionStringBuilder
        Get
            Return _connectionStringBuilder
        End Get
    End Property

    Public Sub New()
        ' Without HasEszamanlama the server entry is never read and everything goes to LOCAL.
        If HasEszamanlama Then

            Dim serverString As String = String.Empty
            Dim localString As String = String.Empty
            Try
                ' Spaces are stripped only so the two strings can be compared below; the builder
                ' later reads the untouched entry.
                serverString = System.Configuration.ConfigurationManager.ConnectionStrings("SERVER").ConnectionString.Replace(" ", "")
                localString = System.Configuration.ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString.Replace(" ", "")
            Catch ex As Exception
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, SabitText.ServerStringAlinamadiVeyaTanimsiz, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "")
            End Try

            ' An empty SERVER string, including after a failed read above, falls back to LOCAL. A
            ' SERVER string equal to LOCAL also falls back, and the user is warned.
            If serverString.Equals(String.Empty) Then
                _Server = "LOCAL"
            ElseIf serverString.Equals(localString) Then
                _Server = "LOCAL"
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, SabitText.EszamanlamavarServerVeLocalStringlerAyni, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "")
            End If
        Else
            _Server = "LOCAL"
        End If
        ' The key chosen above selects the config entry; a five-second connect timeout makes
        ' probes and queries fail fast when the database is unreachable.
        _connectionStringBuilder = New SqlConnectionStringBuilder(System.Configuration.ConfigurationManager.ConnectionStrings(Server).ConnectionString)
        _connectionStringBuilder.ConnectTimeout = 5
    End Sub

    ''' <summary>
    ''' Lets callers mark the server down or up without probing, which controls whether
    ''' HasConnectDatabase probes.
    ''' </summary>
    Public WriteOnly Property ConnetDataStatus As Boolean
        Set(ByVal value As Boolean)
            _connetDataStatus = value
        End Set
    End Property

    ''' <summary>
    ''' For LOCAL it always probes. For SERVER, once the status is False it returns False without
    ''' probing until something sets it True again, for example through ConnetDataStatus.
    ''' </summary>
    Public Function HasConnectDatabase() As Boolean
        If Server = "LOCAL" Then
            Return HasConnectServer()
        End If
        If Not _connetDataStatus Then Return _connetDataStatus
        Return HasConnectServer()
    End Function

    Public Function HasConnectServer() As Boolean
        ' Opens a connection and runs SELECT 1 with a five-second command timeout; any exception
        ' counts as unreachable and is recorded in the shared status.
        Using sqlConnection As SqlConnection = New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                sqlConnection.Open()
                Using sqlCommand As SqlCommand = New SqlCommand("SELECT 1", sqlConnection)
                    sqlCommand.CommandTimeout = 5
                    sqlCommand.ExecuteScalar()
                End Using
                _connetDataStatus = True
            Catch ex As Exception
                _connetDataStatus = False
            End Try
        End Using
        Return _connetDataStatus
    End Function

    ''' <summary>
    ''' Runs a stored procedure and returns its first result set; on failure the result carries
    ''' IsError and the message instead of a table.
    ''' </summary>
    Public Function GetDataTableServer(ByVal procedure As String, Optional ByVal prmt As Hashtable = Nothing) As ResultDataTable
        Dim result = New ResultDataTable()
        Using conn As SqlConnection = New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                Using sqlComm As SqlCommand = New SqlCommand(procedure, conn)

                    sqlComm.CommandType = CommandType.StoredProcedure

                    If Not IsNothing(prmt) Then
                        Dim e As IDictionaryEnumerator = prmt.GetEnumerator()
                        While e.MoveNext()
                            Dim pair As DictionaryEntry = e.Current

                            ' Any key containing "TARIH" anywhere, e.g. "BAS_TARIH", has its value
                            ' converted through DateTimeParse from its string form; all other
                            ' values are bound as they are.
                            If InStr(pair.Key.ToString, "TARIH") > 0 Then
                                sqlComm.Parameters.AddWithValue("@" & pair.Key.ToString, DateTimeParse(pair.Value.ToString))
                            Else
                                sqlComm.Parameters.AddWithValue("@" & pair.Key.ToString, pair.Value)
                            End If
                        End While
                    End If

                    Using sqlAdapt As SqlDataAdapter = New SqlDataAdapter(sqlComm)
                        Using tbl As DataTable = New DataTable()
                            ' Fill opens and closes the connection itself, so no explicit Open is
                            ' needed here.
                            sqlAdapt.Fill(tbl)
                            result.Value = tbl
                        End Using
                    End Using

                End Using

            Catch ex As SqlException
                GetLog(Me.GetType().Name).WriteError(procedure, ex)
                result.IsError = True
                result.ErrorMessage = ex.Message

            Catch ex As Exception
                GetLog(Me.GetType().Name).WriteError(procedure, ex)
                result.IsError = True
                result.ErrorMessage = ex.Message
            End Try
        End Using

        Return result
    End Function

    ''' <summary>
    ''' Same as GetDataTable but uses the command's default timeout, so long queries can fail here
    ''' where GetDataTable would keep waiting.
    ''' </summary>
    Public Function GetDataTableServer(ByVal sql As String) As ResultDataTable

        Dim result = New ResultDataTable()
        Using conn As SqlConnection = New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                Using sqlComm As SqlCommand = New SqlCommand(sql, conn)
                    Using sqlAdapt As SqlDataAdapter = New SqlDataAdapter(sqlComm)
                        Using tbl As DataTable = New DataTable()
                            sqlAdapt.Fill(tbl)
                            result.Value = tbl
                        End Using
                    End Using
                End Using

            Catch ex As SqlException
                GetLog(Me.GetType().Name).WriteError(sql, ex)
                result.IsError = True
                result.ErrorMessage = ex.Message

            Catch ex As Exception
                GetLog(Me.GetType().Name).WriteError(sql, ex)
                result.IsError = True
                result.ErrorMessage = ex.Message
            End Try
        End Using

        Return result

    End Function

    ''' <summary>
    ''' Fills a DataSet with the result under the table name "RaporVerisii"; any failure is logged
    ''' and Nothing is returned.
    ''' </summary>
    Public Function GetDatasetServer(ByVal sql As String) As DataSet
        Using conn As SqlConnection = New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                Using sqlComm As SqlCommand = New SqlCommand(sql, conn)
                    Using sqlAdapt As SqlDataAdapter = New SqlDataAdapter(sqlComm)
                        Using Ds As DataSet = New DataSet()
                            sqlAdapt.Fill(Ds, "RaporVerisii")
                            Return Ds
                        End Using
                    End Using
                End Using

            Catch ex As SqlException
                GetLog(Me.GetType().Name).WriteError(sql, ex)
                Return Nothing

            Catch ex As Exception
                GetLog(Me.GetType().Name).WriteError(sql, ex)
                Return Nothing
            End Try
        End Using

    End Function

    ''' <summary>
    ''' Value is True when the query returns at least one row; row contents are ignored. A timeout
    ''' of 0 lets the query run without limit.
    ''' </summary>
    Public Function Has(ByVal sql As String) As ResultBool
        Dim result = New ResultBool()
        Using conn As SqlConnection = New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                conn.Open()
                Using cmp As SqlCommand = New SqlCommand(sql, conn)
                    cmp.CommandTimeout = 0
                    Using reader = cmp.ExecuteReader()
                        result.Value = reader.HasRows
                    End Using
                End Using

            Catch ex As Exception
                result.ErrorMessage = ex.Message ' IsError reads ErrorMessage
            End Try

        End Using
        Return result
    End Function

    ''' <summary>
    ''' hataYaz only silences logging of non-SQL exceptions; SqlExceptions are always logged. True
    ''' means the command ran, whatever the number of affected rows.
    ''' </summary>
    Public Function SaveRow(ByVal sql As String, Optional ByVal hataYaz As Boolean = True) As Boolean
        Using conn As SqlConnection = New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                conn.Open()
                Using cmp As SqlCommand = New SqlCommand(sql, conn)
                    cmp.ExecuteNonQuery()
                End Using
                Return True

            Catch ex As SqlException
                GetLog(Me.GetType().Name).WriteError(sql, ex)
                Return False

            Catch ex As Exception
                If hataYaz Then GetLog(Me.GetType().Name).WriteError(sql, ex)
                Return False
            End Try
        End Using

    End Function

    Public Function SaveRow(ByVal procedure As String, ByVal prmt As Hashtable) As Boolean
        Using conn As SqlConnection = New SqlConnection(_connectionStringBuilder.ConnectionString)
            ' Open sits outside the Try, so a connection failure surfaces to the caller as an
            ' exception instead of False.
            conn.Open()

            Using sqlComm As SqlCommand = New SqlCommand(procedure, conn)
                Try

                    sqlComm.CommandType = CommandType.StoredProcedure

                    If Not IsNothing(prmt) Then
                        Dim e As IDictionaryEnumerator = prmt.GetEnumerator()
                        While e.MoveNext()
                            Dim pair As DictionaryEntry = e.Current
                            If InStr(pair.Key.ToString, "TARIH") > 0 Then
                                sqlComm.Parameters.AddWithValue("@" & pair.Key.ToString, DateTimeParse(pair.Value.ToString))
                            Else
                                sqlComm.Parameters.AddWithValue("@" & pair.Key.ToString, pair.Value)
                            End If
                        End While
                    End If

                    sqlComm.ExecuteNonQuery()

                    Return True

                Catch ex As SqlException
                    GetLog(Me.GetType().Name).WriteError(procedure, ex)
                    Return False

                Catch ex As Exception
                    GetLog(Me.GetType().Name).WriteError(procedure, ex)
                    Return False
                End Try
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Reads the stored ID from the LOCAL database through DataDapper and DblLocal, whatever Server
    ''' this instance uses. When no ID is found (0), it seeds the table with 1 and returns 1. If
    ''' that insert fails, the 0 is returned.
    ''' </summary>
    Public Function SonAlinan() As Long
        Dim id As Long = DataDapper.GetValue(Of Long)("SELECT TOP 1 ID FROM POS_SON_ALINAN", False, 120, "LOCAL")

        If IsNothing(id) OrElse id = 0 Then
            If DblLocal.SaveRow("INSERT INTO POS_SON_ALINAN (ID) VALUES (1)") Then
                Return 1
            End If
        End If
        Return id
    End Function

    ''' <summary>
    ''' Returns the first column of the first row as text. Empty text results from no rows, a NULL
    ''' value or any error, so callers cannot tell these cases apart.
    ''' </summary>
    Public Function GetString(ByVal sql As String) As String
        Dim sonuc As String = String.Empty

        Using conn As SqlConnection = New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                conn.Open()
                Using sqlComm As SqlCommand = New SqlCommand(sql, conn)
                    sqlComm.CommandTimeout = 0
                    Using reader = sqlComm.ExecuteReader()
                        While reader.Read()
                            sonuc = reader(0).ToString
                            Exit While
                        End While
                    End Using
                End Using

                Return sonuc
            Catch ex As SqlException
                GetLog(Me.GetType().Name).WriteError(sql, ex)
                Return String.Empty

            Catch ex As Exception
                GetLog(Me.GetType().Name).WriteError(sql, ex)
                Return String.Empty
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Has reflects whether any row came back, and Value is the first column of the first row.
    ''' Errors set IsError without logging.
    ''' </summary>
    Public Function GetClientId(ByVal sql As String) As RestulClientId
        Dim sonuc As New RestulClientId

        Using conn As SqlConnection = New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                conn.Open()
                Using sqlComm As SqlCommand = New SqlCommand(sql, conn)
                    sqlComm.CommandTimeout = 0
                    Using reader = sqlComm.ExecuteReader()
                        sonuc.Has = reader.HasRows
                        While reader.Read()
                            sonuc.Value = reader(0).ToString
                            Exit While
                        End While
                    End Using
                End Using

            Catch ex As Exception
                sonuc.IsError = True
            End Try
        End Using
        Return sonuc
    End Function

    Public Function GetString(ByVal procedure As String, ByVal prmt As Hashtable) As String
        Dim sonuc As String = String.Empty

        Using conn As SqlConnection = New SqlConnection(_connectionStringBuilder.ConnectionString)

            Try
                conn.Open()

                Using sqlComm As SqlCommand = New SqlCommand(procedure, conn) With {
                        .CommandTimeout = 0,
                        .CommandType = CommandType.StoredProcedure
                    }

                    If Not IsNothing(prmt) Then
                        Dim e As IDictionaryEnumerator = prmt.GetEnumerator()

                        While e.MoveNext()
                            Dim pair As DictionaryEntry = e.Current

                            If InStr(pair.Key.ToString, "TARIH") > 0 Then
                                sqlComm.Parameters.AddWithValue("@" & pair.Key.ToString, DateTimeParse(pair.Value.ToString))
                            Else
                                sqlComm.Parameters.AddWithValue("@" & pair.Key.ToString, pair.Value)
                            End If

                        End While
                    End If

                    ' Unlike the SQL overload, this loop reads every row, so the value returned
                    ' comes from the last row's first column.
                    Using reader = sqlComm.ExecuteReader()
                        While reader.Read()
                            sonuc = reader(0).ToString
                        End While
                    End Using
                End Using

                Return sonuc

            Catch ex As SqlException
                GetLog(Me.GetType().Name).WriteError(procedure, prmt, ex)
                Return String.Empty

            Catch ex As Exception
                GetLog(Me.GetType().Name).WriteError(procedure, prmt, ex)
                Return String.Empty
            End Try
        End Using

    End Function

    ''' <summary>
    ''' The value comes from the last row read. With no rows, Value keeps its default and IsError
    ''' stays unset.
    ''' </summary>
    Public Function GetLongResult(ByVal procedure As String, ByVal prmt As Hashtable) As ResulLong
        Dim result = New ResulLong()

        Using conn As SqlConnection = New SqlConnection(_connectionStringBuilder.ConnectionString)

            Try
                conn.Open()

                Using sqlComm As SqlCommand = New SqlCommand(procedure, conn) With {
                        .CommandTimeout = 0,
                        .CommandType = CommandType.StoredProcedure
                    }

                    If Not IsNothing(prmt) Then
                        Dim e As IDictionaryEnumerator = prmt.GetEnumerator()

                        While e.MoveNext()
                            Dim pair As DictionaryEntry = e.Current

                            If InStr(pair.Key.ToString, "TARIH") > 0 Then
                                sqlComm.Parameters.AddWithValue("@" & pair.Key.ToString, DateTimeParse(pair.Value.ToString))
                            Else
                                sqlComm.Parameters.AddWithValue("@" & pair.Key.ToString, pair.Value)
                            End If

                        End While
                    End If

                    Using reader = sqlComm.ExecuteReader()
                        While reader.Read()
                            result.Value = Clng_(reader(0))
                        End While
                    End Using
                End Using


            Catch ex As Exception
                GetLog(Me.GetType().Name).WriteError(procedure, ex)
                result.IsError = True
                result.ErrorMessage = ex.Message

            End Try
        End Using
        Return result

    End Function

    ''' <summary>
    ''' The timeout of 0 removes the command time limit; errors set ErrorMessage and IsError and
    ''' leave Value unset.
    ''' </summary>
    Public Function GetDataTable(ByVal sql As String) As ResultDataTable
        Dim result = New ResultDataTable()

        Using conn As SqlConnection = New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                Using sqlComm As SqlCommand = New SqlCommand(sql, conn)
                    sqlComm.CommandTimeout = 0
                    Using sqlAdapt As SqlDataAdapter = New SqlDataAdapter(sqlComm)
                        Using tbl As DataTable = New DataTable()
                            sqlAdapt.Fill(tbl)
                            result.Value = tbl
                        End Using
                    End Using
                End Using

            Catch ex As SqlException
                GetLog(Me.GetType().Name).WriteError(sql, ex)
                result.ErrorMessage = ex.Message
                result.IsError = True

            Catch ex As Exception
                GetLog(Me.GetType().Name).WriteError(sql, ex)
                result.ErrorMessage = ex.Message
                result.IsError = True
            End Try
        End Using

        Return result
    End Function

    Public Function Degerver(ByVal sql As String) As String
        Return GetString(sql)
    End Function

    Public Function Degerver(ByVal procedure As String, Optional ByVal prmt As Hashtable = Nothing) As String
        Return GetString(procedure, prmt)
    End Function

    ''' <summary>
    ''' These helpers convert GetString's text with the utility converters, so no row, NULL and a
    ''' failed query all yield whatever the converter gives for empty text.
    ''' </summary>
    Public Function GetDecimal(ByVal sql As String) As Decimal
        Return CDec_(GetString(sql))
    End Function

    Public Function GetDouble(ByVal sql As String) As Double
        Return CDbl_(GetString(sql))
    End Function

    Public Function GetInt(ByVal sql As String) As Integer
        Return CInt_(GetString(sql))
    End Function
    Public Function GetLong(ByVal sql As String) As Long
        Return Clng_(GetString(sql))
    End Function
    Public Function GetLong(ByVal procedure As String, ByVal prmt As Hashtable) As Long
        Return Clng_(GetString(procedure, prmt))
    End Function

    Public Function GetDecimalProcedure(ByVal procedure As String, ByVal prmt As Hashtable) As Decimal
        Return CDec_(GetString(procedure, prmt))
    End Function

    Public Function GetSatirNo() As Long
        ' Each call advances the SATIR_NO sequence on the selected database, so a value read and
        ' not used is skipped.
        Return Clng_(GetString("SELECT NEXT VALUE FOR SATIR_NO"))
    End Function
    Public Function GetDate(ByVal sql As String) As DateTime
        Return CDate_(GetString(sql))
    End Function

    Public Function EBelgeGonderilmeMis(id As Long) As Boolean
        ' True when the procedure returns any row for this ID; an error leaves Value unset and is
        ' not logged.
        Return Has("EXEC POS_E_BELGE_GONDERILMEMIS @ID=" & id).Value
    End Function


End Class
