' Wraps a SQL Server database named by the "LOCAL" connection string in typed query helpers,
' stored-procedure callers and DevExpress lookup binders. Most methods open a fresh SqlConnection
' from the one shared builder, run text or a stored procedure, and on error log through GetLog and
' return a default, Nothing or an error flag instead of throwing. Stored-procedure parameters come
' from a Hashtable whose keys get an "@" prefix, with keys containing "TARIH" parsed as dates
' first. The scalar getters all go through GetText or GetStringProcedure and convert that string.
' FillWithCache hands a WorkerParameter to a BackgroundWorker, whose DoWork loads or reuses a
' cached table and whose completion handler binds it to the target control.
Imports System.Data.SqlClient
Imports Utility
Imports System.Runtime.Caching
Imports Dapper
Imports P_POS.DXSample

Public Class LocalDataLayerBase
    ''' <summary>
    ''' Built once in the constructor and never replaced, so every query of an instance targets the
    ''' same server and database; derived classes can read it and adjust its properties but cannot
    ''' swap it.
    ''' </summary>
    Protected ReadOnly _connectionStringBuilder As SqlConnectionStringBuilder

    Sub New()
        ' Requires a "LOCAL" entry in the application config, because ConnectionStrings("LOCAL")
        ' returns Nothing for an unknown name and reading .ConnectionString then throws during
        ' construction. ConnectTimeout = 5 overrides any timeout in the configured string, so an
        ' unreachable server fails an Open after about five seconds instead of the default
        ' fifteen.
        _connectionStringBuilder = New SqlConnectionStringBuilder(
                                                Configuration.ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString
                                                ) With {
                                                    .ConnectTimeout = 5
                                                }
    End Sub

    ''' <summary>
    ''' Returns the live builder object itself, so any change a caller makes to it alters the
    ''' connection string used by every later call on this instance.
    ''' </summary>
    Public ReadOnly Property LocalConnectionStringBuilder As SqlConnectionStringBuilder
        Get
            Return _connectionStringBuilder
        End Get
    End Property

    ''' <summary>
    ''' Reachability probe: opening and running SELECT 1 within the five-second connect and command
    ''' limits returns True; any exception on the way, from a bad login to a timeout, is turned into
    ''' False without logging.
    ''' </summary>
    Public Function HasConnetDatabase() As Boolean
        Using connection As New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                connection.Open()
                Using cmd As New SqlCommand("SELECT 1", connection)
                    cmd.CommandTimeout = 5
                    ' The scalar value is thrown away; only the fact that the round trip completed
                    ' matters.
                    cmd.ExecuteScalar()
                End Using
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Returns the first column of the first row as text. An empty result set, a NULL value and a
    ''' failed query all come back as String.Empty, so callers of this overload cannot tell them
    ''' apart; the public overload with hataVar reports the failure case separately.
    ''' </summary>
    Private Function GetText(sql As String) As String
        Dim cevap As String = String.Empty
        Using connection As New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                connection.Open()
                Using command As New SqlCommand(sql, connection)
                    ' A CommandTimeout of 0 lets the command wait with no limit, so a blocked or
                    ' long query holds the calling thread until the server answers.
                    command.CommandTimeout = 0
                    Using reader As SqlDataReader = command.ExecuteReader()
                        While reader.Read()
                            ' A NULL column arrives as DBNull.Value, whose ToString is an empty
                            ' string, so NULL and '' both yield String.Empty.
                            cevap = reader.Item(0).ToString
                            ' Leaves the loop after the first row, so extra rows are never read.
                            Exit While
                        End While
                    End Using
                End Using
                Return cevap
            Catch ex As SqlException
                GetLog("LocalDataLayerBase").WriteError(sql, ex)
                Return String.Empty
            Catch ex As Exception
                GetLog("LocalDataLayerBase").WriteError(sql, ex)
                Return String.Empty
            End Try
        End Using
    End Function
    ''' <summary>
    ''' Same lookup as the private GetText, but sets hataVar to False on success and True whenever
    ''' an exception was caught, letting a caller distinguish "no row or empty value" from "query
    ''' failed" even though both return String.Empty.
    ''' </summary>
    Public Function GetText(sql As String, ByRef hataVar As Boolean) As String
        Dim cevap As String = String.Empty
        Using connection As New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                connection.Open()
                Using command As New SqlCommand(sql, connection)
                    command.CommandTimeout = 0
                    Using reader As SqlDataReader = command.ExecuteReader()
                        While reader.Read()
                            cevap = reader.Item(0).ToString
                            Exit While
                        End While
                    End Using
                End Using
                hataVar = False
                Return cevap
            Catch ex As SqlException
                GetLog("LocalDataLayerBase").WriteError(sql, ex)
                hataVar = True
                Return String.Empty
            Catch ex As Exception
                GetLog("LocalDataLayerBase").WriteError(sql, ex)
                hataVar = True
                Return String.Empty
            End Try
        End Using
    End Function
    ''' <summary>
    ''' Runs a stored procedure and returns the first column as text. Unlike GetText, the read loop
    ''' has no Exit While, so every row is visited and the value of the last row wins: rows "A" then
    ''' "B" return "B". No rows, NULL and errors all return String.Empty.
    ''' </summary>
    Public Function GetStringProcedure(procedure As String, where As Hashtable) As String
        Dim cevap As String = String.Empty
        Using connection As New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                connection.Open()
                Using command As New SqlCommand(procedure, connection) With {
                                   .CommandTimeout = 0,
                                   .CommandType = CommandType.StoredProcedure
                               }
                    ' A Nothing table sends no parameters. Each key becomes "@" & key; a key such
                    ' as "BAS_TARIH" contains "TARIH", so its value is turned to text and passed
                    ' through Util.DateTimeParse, while others go to AddWithValue unchanged and
                    ' get an SQL type inferred from their .NET type. Parameters bind by name, so
                    ' Hashtable enumeration order does not matter.
                    If Not IsNothing(where) Then
                        For Each fld As DictionaryEntry In where
                            If InStr(fld.Key.ToString, "TARIH") > 0 Then
                                command.Parameters.AddWithValue("@" & fld.Key.ToString, Util.DateTimeParse(fld.Value.ToString))
                            Else
                                command.Parameters.AddWithValue("@" & fld.Key.ToString, fld.Value)
                            End If
                        Next
                    End If
                    Using reader As SqlDataReader = command.ExecuteReader()
                        While reader.Read()
                            cevap = reader.Item(0).ToString
                        End While
                    End Using
                End Using
                Return cevap
            Catch ex As SqlException
                GetLog("LocalDataLayerBase").WriteError(procedure, ex)
                Return String.Empty
            Catch ex As Exception
                GetLog("LocalDataLayerBase").WriteError(procedure, ex)
                Return String.Empty
            End Try
        End Using
    End Function
    ''' <summary>
    ''' Fills the passed DoluMasalar from POS_MASALAR_KOTROL and then loads its reservations. Liste
    ''' is replaced with a new dictionary, but KisiSayisi and Tutar are only added to, so the totals
    ''' build on whatever the object held before the call. Any exception is logged and stops the
    ''' remaining steps.
    ''' </summary>
    Public Sub GetDoluMasalar(dolumasalar As DoluMasalar)
        Try
            dolumasalar.Liste = New Dictionary(Of Long, DoluMasa)
            Dim liste As List(Of DoluMasa)
            Using connection As New SqlConnection(_connectionStringBuilder.ConnectionString)
                ' Dapper maps the anonymous object's properties to the @LOKASYON,
                ' @GARSONIYE_BARKODU and @MARS parameters by name, opens the closed connection for
                ' the query itself, and maps result columns onto DoluMasa properties by name.
                liste = connection.Query(Of DoluMasa)("EXEC POS_MASALAR_KOTROL @LOKASYON=@LOKASYON, @GARSONIYE_BARKODU=@GARSONIYE_BARKODU, @MARS=@MARS",
                                                      New With {.LOKASYON = Lokasyon, .GARSONIYE_BARKODU = GarsoniyeBarkodu, .MARS = Conv.CInt_(MarsVar, 0)}).AsList()
            End Using
            If Not IsNothing(liste) AndAlso liste.Count > 0 Then
                For Each item As DoluMasa In liste
                    ' Rows are keyed by Id; a repeated Id keeps its first row, and only that row
                    ' adds to the person count and amount totals.
                    If Not dolumasalar.Liste.ContainsKey(item.Id) Then
                        dolumasalar.Liste.Add(item.Id, item)
                        dolumasalar.KisiSayisi += item.KisiSayisi
                        dolumasalar.Tutar += item.Tutar
                    End If
                Next
            End If
            Dim periyot As Integer = DataLayer.GetInstance.GetValue(Of Integer)("SELECT TOP 1 REZERVASYON_PERIYOT FROM FIRMASABITLERI", True, 120, "LOCAL")
            ' A reservation period of 0 is replaced with 30 before it is sent to
            ' POS_REZERVE_MASALAR as PERIYOT.
            If periyot = 0 Then
                periyot = 30
            End If
            ' SetHashtableData adds to RezerveMasalar without clearing it, so keys already present
            ' keep their old values.
            SetHashtableData("POS_REZERVE_MASALAR", New Hashtable From {{"PERIYOT", periyot}}, dolumasalar.RezerveMasalar)
        Catch ex As Exception
            GetLog("LocalDataLayerBase").WriteError("GetDoluMasalar", ex)
        End Try
    End Sub
    Public Function GetString(sql As String) As String
        ' The typed getters below all run through GetText or GetStringProcedure, so a failure
        ' reaches the converter as an empty string; the result then depends on the Utility
        ' converter and the second argument passed to it (0 or False).
        GetString = GetText(sql)
    End Function
    Public Function GetString(procedure As String, where As Hashtable) As String
        GetString = GetStringProcedure(procedure, where)
    End Function
    Public Function GetBoolean(sql As String) As Boolean
        GetBoolean = CBool_(GetText(sql), False)
    End Function
    Public Function GetDate(sql As String) As Date
        ' Unlike its neighbours, CDate_ is called here without a second argument.
        GetDate = CDate_(GetText(sql))
    End Function
    Public Function GetDecimal(sql As String) As Decimal
        GetDecimal = (CDec_((GetText(sql)), 0))
    End Function
    Public Function GetDecimal(procedure As String, where As Hashtable) As Decimal
        GetDecimal = (CDec_(GetStringProcedure(procedure, where), 0))
    End Function
    Public Function GetDouble(sql As String) As Double
        GetDouble = (CDbl_((GetText(sql)), 0))
    End Function
    Public Function GetId(sql As String) As Long
        GetId = (Clng_(GetText(sql), 0))
    End Function
    Public Function GetId(sql As String, ByRef hataVar As Boolean) As Long
        ' The hataVar overloads of GetId and GetLong pass the flag straight to GetText, so it
        ' reports query failure, not whether the text converted to a number.
        GetId = (Clng_(GetText(sql, hataVar), 0))
    End Function
    Public Function GetInt(sql As String) As Integer
        GetInt = (CInt_(GetText(sql), 0))
    End Function
    Public Function GetInt(procedure As String, where As Hashtable) As Integer
        GetInt = (CInt_(GetStringProcedure(procedure, where), 0))
    End Function
    Public Function GetLong(sql As String) As Long
        GetLong = Clng_(GetText(sql), 0)
    End Function
    Public Function GetLong(sql As String, ByRef hataVar As Boolean) As Long
        GetLong = (Clng_(GetText(sql, hataVar), 0))
    End Function
    Public Function GetLong(procedure As String, where As Hashtable) As Long
        GetLong = (Clng_(GetStringProcedure(procedure, where), 0))
    End Function
    ''' <summary>
    ''' Reports whether the query returned any rows without reading them. On an exception IsError is
    ''' set and Value keeps its default. A call with only the sql argument binds here, because VB
    ''' prefers the overload that needs no omitted optional parameters.
    ''' </summary>
    Public Function HasResult(sql As String) As ResulBoolen
        Dim deger As New ResulBoolen
        Using connection As New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                connection.Open()
                Using command As New SqlCommand(sql, connection)
                    command.CommandTimeout = 0
                    Using reader As SqlDataReader = command.ExecuteReader()
                        deger.Value = reader.HasRows
                    End Using
                End Using
            Catch ex As Exception
                GetLog("LocalDataLayerBase").WriteError("HasResult / " & sql, ex)
                deger.IsError = True
            End Try
        End Using
        Return deger
    End Function
    ''' <summary>
    ''' Cached variant: the key is sql &amp; keyPrefix, so "SELECT 1 FROM T" with the default prefix
    ''' is stored as "SELECT 1 FROM TLOCAL". Both True and False answers are cached for
    ''' durationMunite, and a hit returns without touching the database. The key format matches the
    ''' cached Has, so both methods read each other's entries.
    ''' </summary>
    Public Function HasResult(sql As String, Optional hasCache As Boolean = False, Optional durationMunite As Integer = 120, Optional keyPrefix As String = "LOCAL") As ResulBoolen
        Dim result As New ResulBoolen
        Try
            If hasCache Then
                Dim item As CacheItem = GetCache(sql & keyPrefix)
                If Not IsNothing(item) AndAlso Not IsNothing(item.Value) Then
                    result.Value = CBool(item.Value)
                    Return result
                End If
            End If

            Using connection As New SqlConnection(_connectionStringBuilder.ConnectionString)
                connection.Open()
                Using command As New SqlCommand(sql, connection)
                    command.CommandTimeout = 0
                    Using reader As SqlDataReader = command.ExecuteReader()
                        Dim hasRow As Boolean = reader.HasRows
                        If Not IsNothing(hasRow) Then
                            If hasCache Then
                                Cache.Add(sql & keyPrefix, hasRow, durationMunite)
                            End If
                        End If
                        result.Value = hasRow
                        ' Returning here disposes reader, command and connection on the way out;
                        ' the Return after the Try is reached only when an exception was caught.
                        Return result
                    End Using
                End Using
            End Using
        Catch ex As Exception
            GetLog("LocalDataLayerBase").WriteError("HasResult / " & sql, ex)
            result.IsError = True
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Same cache key and caching rule as the cached HasResult, but it returns a plain Boolean: an
    ''' error gives False, exactly like an empty result, so use HasResult when failure must be seen.
    ''' </summary>
    Public Function Has(sql As String, Optional hasCache As Boolean = False, Optional durationMunite As Integer = 120, Optional keyPrefix As String = "LOCAL") As Boolean
        Try
            If hasCache Then
                Dim item As CacheItem = GetCache(sql & keyPrefix)
                If Not IsNothing(item) AndAlso Not IsNothing(item.Value) Then
                    Return CBool(item.Value)
                End If
            End If

            Using connection As New SqlConnection(_connectionStringBuilder.ConnectionString)
                connection.Open()
                Using command As New SqlCommand(sql, connection)
                    command.CommandTimeout = 0
                    Using reader As SqlDataReader = command.ExecuteReader()
                        Dim hasRow As Boolean = reader.HasRows
                        If Not IsNothing(hasRow) Then
                            If hasCache Then
                                Cache.Add(sql & keyPrefix, hasRow, durationMunite)
                            End If
                        End If
                        Return hasRow
                    End Using
                End Using
            End Using
        Catch ex As Exception
            GetLog("LocalDataLayerBase").WriteError("Has / " & sql, ex)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Copies columns 0 and 1 of the first row into the ByRef strings and reports whether rows
    ''' existed. With no rows, the out values keep whatever the caller passed in. The query must
    ''' return at least two columns; otherwise the index access throws, is logged, and False is
    ''' returned.
    ''' </summary>
    Public Function Has(sql As String, ByRef outValue1 As String, ByRef outValue2 As String) As Boolean
        Using connection As New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                connection.Open()
                Using command As New SqlCommand(sql, connection)
                    command.CommandTimeout = 0
                    Using reader As SqlDataReader = command.ExecuteReader()
                        While reader.Read()
                            outValue1 = reader.Item(0).ToString
                            outValue2 = reader.Item(1).ToString
                            Exit While
                        End While
                        Return reader.HasRows
                    End Using
                End Using
            Catch ex As Exception
                GetLog("LocalDataLayerBase").WriteError("Has / " & sql, ex)
                Return False
            End Try
        End Using
    End Function
    ''' <summary>
    ''' Same as the two-value form plus a third column converted by CBool_ with False as its second
    ''' argument, so the query must return at least three columns.
    ''' </summary>
    Public Function Has(sql As String, ByRef outValue1 As String, ByRef outValue2 As String, ByRef deger3 As Boolean) As Boolean
        Using connection As New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                connection.Open()
                Using command As New SqlCommand(sql, connection)
                    command.CommandTimeout = 0
                    Using reader As SqlDataReader = command.ExecuteReader()
                        While reader.Read()
                            outValue1 = reader.Item(0).ToString
                            outValue2 = reader.Item(1).ToString
                            deger3 = CBool_(reader.Item(2).ToString, False)
                            Exit While
                        End While
                        Return reader.HasRows
                    End Using
                End Using
            Catch ex As Exception
                GetLog("LocalDataLayerBase").WriteError("Has / " & sql, ex)
                Return False
            End Try
        End Using
    End Function
    ''' <summary>
    ''' Stored-procedure form of Has: True only if the procedure's first result set has rows.
    ''' Parameters follow the same "@" and "TARIH" rules as the other procedure helpers, and any
    ''' exception gives False.
    ''' </summary>
    Public Function Has(procedure As String, Optional where As Hashtable = Nothing) As Boolean
        Using connection As New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                connection.Open()
                Using command As New SqlCommand(procedure, connection) With {
                                   .CommandTimeout = 0,
                                   .CommandType = CommandType.StoredProcedure
                    }
                    If Not IsNothing(where) Then
                        For Each fld As DictionaryEntry In where
                            If InStr(fld.Key.ToString, "TARIH") > 0 Then
                                command.Parameters.AddWithValue("@" & fld.Key.ToString, Util.DateTimeParse(fld.Value.ToString))
                            Else
                                command.Parameters.AddWithValue("@" & fld.Key.ToString, fld.Value)
                            End If
                        Next
                    End If
                    Using reader As SqlDataReader = command.ExecuteReader()
                        Return reader.HasRows
                    End Using
                End Using
            Catch ex As Exception
                GetLog("LocalDataLayerBase").WriteError("Has / " & procedure, ex)
                Return False
            End Try
        End Using
    End Function

    Public Function GetSequncesNotSqlTransaction(tablo As String) As Int64
        Using connection As New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                connection.Open()
                ' tablo and PcId are spliced into the EXEC text without quoting, so tablo must
                ' already be a valid T-SQL literal for the @TABLO argument. The first column of
                ' the first row is converted with Clng_, and any failure returns 0.
                Using command As New SqlCommand("EXEC SEQUENS_VER_POS @TABLO = " & tablo & ",@KOD_PC =" & PcId, connection)
                    command.CommandTimeout = 0
                    Return Clng_(command.ExecuteScalar, 0)
                End Using
            Catch ex As Exception
                GetLog("LocalDataLayerBase").WriteError(tablo, ex)
                Return 0
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Runs a non-query and returns True whenever it completes, whatever the affected row count, so
    ''' an UPDATE that matches nothing still returns True. hatayaz = False only stops logging; the
    ''' result is still False on error.
    ''' </summary>
    Public Function SaveRow(sql As String, Optional hatayaz As Boolean = True) As Boolean
        Using connection As New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                connection.Open()
                Using command As New SqlCommand(sql, connection)
                    command.CommandTimeout = 0
                    command.ExecuteNonQuery()
                End Using
                Return True
            Catch ex As SqlException
                If hatayaz = True Then
                    GetLog("LocalDataLayerBase").WriteError(sql, ex)
                End If
                Return False
            Catch ex As Exception
                If hatayaz = True Then
                    GetLog("LocalDataLayerBase").WriteError(sql, ex)
                End If
                Return False
            End Try
        End Using
    End Function
    ''' <summary>
    ''' Here connection.Open sits outside the Try, so a connection failure propagates to the caller
    ''' instead of returning False; only errors while building parameters or executing are logged
    ''' and mapped to False.
    ''' </summary>
    Public Function SaveRow(procedure As String, where As Hashtable) As Boolean
        Using connection As New SqlConnection(_connectionStringBuilder.ConnectionString)
            connection.Open()
            Using command As New SqlCommand(procedure, connection)
                Try
                    command.CommandTimeout = 0
                    command.CommandType = CommandType.StoredProcedure
                    If Not IsNothing(where) Then
                        For Each fld As DictionaryEntry In where
                            If InStr(fld.Key.ToString, "TARIH") > 0 Then
                                command.Parameters.AddWithValue("@" & fld.Key.ToString, Util.DateTimeParse(fld.Value.ToString))
                            Else
                                command.Parameters.AddWithValue("@" & fld.Key.ToString, fld.Value)
                            End If
                        Next
                    End If
                    command.ExecuteNonQuery()
                    Return True
                Catch ex As SqlException
                    GetLog("LocalDataLayerBase").WriteError(procedure, ex)
                    Return False
                Catch ex As Exception
                    GetLog("LocalDataLayerBase").WriteError(procedure, ex)
                    Return False
                End Try
            End Using
        End Using
    End Function
    ''' <summary>
    ''' The adapter opens and closes the connection itself. Returns the first row, or Nothing both
    ''' when there are no rows and when the query fails, so Nothing alone does not say which
    ''' happened.
    ''' </summary>
    Public Function GetRow(sql As String) As DataRow
        Using connection As New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                Using command As New SqlCommand(sql, connection)
                    command.CommandTimeout = 0
                    Using adapter As New SqlDataAdapter(command)
                        Using dt As New DataTable
                            adapter.Fill(dt)
                            If dt.Rows.Count > 0 Then
                                Return dt.Rows(0)
                            Else
                                Return Nothing
                            End If
                        End Using
                    End Using
                End Using
            Catch ex As SqlException
                GetLog("LocalDataLayerBase").WriteError(sql, ex)
                Return Nothing
            Catch ex As Exception
                GetLog("LocalDataLayerBase").WriteError(sql, ex)
                Return Nothing
            End Try
        End Using
    End Function
    ''' <summary>
    ''' Text query into a ResultDataTable. On failure Value is left unset and ErrorMessage carries
    ''' the exception message with IsError True. A one-argument call binds to this overload rather
    ''' than the procedure one, so running a procedure needs the where argument, even as Nothing.
    ''' </summary>
    Public Function GetDataTable(sql As String) As ResultDataTable
        Dim result As New ResultDataTable
        Using connection As New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                Using command As New SqlCommand(sql, connection)
                    command.CommandTimeout = 0
                    Using adapter As New SqlDataAdapter(command)
                        Using dt As New DataTable
                            adapter.Fill(dt)
                            result.Value = dt
                        End Using
                    End Using
                End Using
            Catch ex As SqlException
                GetLog("LocalDataLayerBase").WriteError(sql, ex)
                result.ErrorMessage = ex.Message
                result.IsError = True
            Catch ex As Exception
                GetLog("LocalDataLayerBase").WriteError(sql, ex)
                result.ErrorMessage = ex.Message
                result.IsError = True
            End Try
        End Using
        Return result
    End Function
    ''' <summary>
    ''' Always uses CommandType.StoredProcedure, even when where is Nothing and no parameters are
    ''' added.
    ''' </summary>
    Public Function GetDataTable(procedure As String, Optional where As Hashtable = Nothing) As ResultDataTable
        Dim result As New ResultDataTable
        Using connection As New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                Using command As New SqlCommand(procedure, connection) With {
                                   .CommandTimeout = 0,
                                   .CommandType = CommandType.StoredProcedure
                               }
                    If Not IsNothing(where) Then
                        For Each fld As DictionaryEntry In where
                            If InStr(fld.Key.ToString, "TARIH") > 0 Then
                                command.Parameters.AddWithValue("@" & fld.Key.ToString, Util.DateTimeParse(fld.Value.ToString))
                            Else
                                command.Parameters.AddWithValue("@" & fld.Key.ToString, fld.Value)
                            End If
                        Next
                    End If

                    Using adapter As New SqlDataAdapter(command)
                        Using dt As New DataTable
                            adapter.Fill(dt)
                            result.Value = dt
                        End Using
                    End Using
                End Using
            Catch ex As SqlException
                GetLog("LocalDataLayerBase").WriteError(procedure, ex)
                result.ErrorMessage = ex.Message
                result.IsError = True
            Catch ex As Exception
                GetLog("LocalDataLayerBase").WriteError(procedure, ex)
                result.ErrorMessage = ex.Message
                result.IsError = True
            End Try
        End Using
        Return result
    End Function
    Public Function GetKur(dovizId As Long, Optional kurSecimId As Long = 0) As Decimal
        ' A dovizId of 0 or equal to DovizAdId returns a rate of 1 without any query.
        If dovizId = 0 OrElse dovizId = DovizAdId Then
            Return 1
        End If
        ' kurSecimId 0 means "use DovizKurSecimiId"; for example dovizId 5 with kurSecimId 3 runs
        ' SELECT EFEKTIF_ALIS FROM DOVIZ_KUR_SON WHERE DOVIZ_AD = 5.
        If kurSecimId = 0 Then
            kurSecimId = DovizKurSecimiId
        End If
        Dim sonuc = DataDapper.GetResultLocal(Of Decimal)("SELECT " & DovizSecim(kurSecimId) & " FROM DOVIZ_KUR_SON  WHERE DOVIZ_AD = " & dovizId)
        ' A failed lookup and a stored rate of 0 both fall back to 1; only the zero case shows the
        ' message asking for rates to be updated.
        If sonuc.IsError Then
            Return 1
        End If
        If sonuc.Value = 0 Then
            Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "LUTFEN_KURLARI_GUNCELEYINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            Return 1
        End If
        Return sonuc.Value
    End Function
    ''' <summary>
    ''' Turns the selection number into a column name from a fixed set: 1 ALIS, 2 SATIS, 3
    ''' EFEKTIF_ALIS, 4 EFEKTIF_SATIS, and any other value, including 0, SATIS. Only these names
    ''' ever reach the SQL text.
    ''' </summary>
    Private Function DovizSecim(gelen As Long) As String
        Select Case gelen
            Case 1
                Return "ALIS"
            Case 2
                Return "SATIS"
            Case 3
                Return "EFEKTIF_ALIS"
            Case 4
                Return "EFEKTIF_SATIS"
            Case Else
                Return "SATIS"
        End Select
    End Function
    ''' <summary>
    ''' Loads every result set of a procedure into one DataSet. No CommandTimeout is set here, so
    ''' the SqlCommand default of 30 seconds applies, unlike the unlimited timeout elsewhere. A
    ''' blank tablename falls back to the procedure name. Errors are logged and return Nothing.
    ''' </summary>
    Public Function GetDataset(procedure As String, where As Hashtable, Optional tablename As String = "") As DataSet
        Using connection As New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                Using command As New SqlCommand(procedure, connection) With {
                                   .CommandType = CommandType.StoredProcedure
                               }
                    If Not IsNothing(where) Then
                        For Each fld As DictionaryEntry In where
                            If InStr(fld.Key.ToString, "TARIH") > 0 Then
                                command.Parameters.AddWithValue("@" & fld.Key.ToString, Util.DateTimeParse(fld.Value.ToString))
                            Else
                                command.Parameters.AddWithValue("@" & fld.Key.ToString, fld.Value)
                            End If
                        Next
                    End If
                    If String.IsNullOrWhiteSpace(tablename) Then tablename = procedure
                    Using adapter As New SqlDataAdapter(command)
                        Using ds As New DataSet(tablename)
                            ' Fill names the first result table tablename and later ones
                            ' tablename1, tablename2 and so on, which is why later tables are
                            ' reached by index.
                            adapter.Fill(ds, tablename)
                            ds.Namespace = tablename
                            If ds.Tables.Count > 1 Then
                                ' If the first table has no FOREGEN_KEY column, r is Nothing and
                                ' every DataRelation constructor below throws into the empty
                                ' Catch, so no relations are added.
                                Dim r As DataColumn = ds.Tables(0).Columns("FOREGEN_KEY")
                                ' Each later table that has FOREGEN_KEY and at least one row gets
                                ' a relation from table 0's FOREGEN_KEY; with three result sets
                                ' the relations are DR1 and DR2.
                                For i As Integer = 1 To ds.Tables.Count - 1
                                    If ds.Tables(i).Columns.Contains("FOREGEN_KEY") AndAlso ds.Tables(i).Rows.Count > 0 Then
                                        Try
                                            Dim k As DataColumn = ds.Tables(i).Columns("FOREGEN_KEY")
                                            ' DataRelation oluştur
                                            Dim relrel As New DataRelation("DR" & i, r, k)
                                            ' Adding the relation also creates a unique constraint
                                            ' on the parent column and a foreign-key constraint on
                                            ' the child, so duplicate parent values or child
                                            ' values with no parent make it throw; the empty Catch
                                            ' then skips just that relation.
                                            ds.Relations.Add(relrel)
                                        Catch ex As Exception

                                        End Try
                                    End If
                                Next
                            End If
                            Return ds
                        End Using
                    End Using
                End Using
            Catch ex As SqlException
                GetLog("LocalDataLayerBase").WriteError(procedure, ex)
                Return Nothing
            Catch ex As Exception
                GetLog("LocalDataLayerBase").WriteError(procedure, ex)
                Return Nothing
            End Try
        End Using
    End Function
    ''' <summary>
    ''' Appends the raw first-column value of every row, uncast, to arr without clearing it first.
    ''' On an error, rows read before the failure stay in the list.
    ''' </summary>
    Public Sub SetControlData(ByRef arr As ArrayList, procedure As String, where As Hashtable)
        Using connection As New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                connection.Open()
                Using command As New SqlCommand(procedure, connection) With {
                                   .CommandTimeout = 0,
                                   .CommandType = CommandType.StoredProcedure
                               }
                    If Not IsNothing(where) Then
                        For Each fld As DictionaryEntry In where
                            If InStr(fld.Key.ToString, "TARIH") > 0 Then
                                command.Parameters.AddWithValue("@" & fld.Key.ToString, Util.DateTimeParse(fld.Value.ToString))
                            Else
                                command.Parameters.AddWithValue("@" & fld.Key.ToString, fld.Value)
                            End If
                        Next
                    End If

                    Using dr As SqlDataReader = command.ExecuteReader
                        Do While dr.Read()
                            arr.Add(dr(0))
                        Loop
                    End Using

                End Using
            Catch ex As SqlException
                GetLog("LocalDataLayerBase").WriteError(procedure, ex)
            Catch ex As Exception
                GetLog("LocalDataLayerBase").WriteError(procedure, ex)
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Appends each first-column value as trimmed text; the list is not cleared, so repeated calls
    ''' accumulate.
    ''' </summary>
    Public Sub SetControlData(sql As String, ByRef liste As List(Of String))
        Using connection As New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                connection.Open()
                Using command As New SqlCommand(sql, connection)
                    command.CommandTimeout = 0
                    Using reader As SqlDataReader = command.ExecuteReader()
                        Do While reader.Read()
                            liste.Add(reader.Item(0).ToString.Trim)
                        Loop
                    End Using
                End Using
            Catch ex As SqlException
                GetLog("LocalDataLayerBase").WriteError(sql, ex)
            Catch ex As Exception
                GetLog("LocalDataLayerBase").WriteError(sql, ex)
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Clears the list first and then adds each first-column value through Clng_ with 0 as its
    ''' second argument. A failure after the clear leaves only the rows read so far.
    ''' </summary>
    Public Sub SetLongToList(sql As String, ByRef liste As List(Of Long))
        Using connection As New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                liste.Clear()
                connection.Open()
                Using command As New SqlCommand(sql, connection)
                    command.CommandTimeout = 0
                    Using reader As SqlDataReader = command.ExecuteReader
                        Do While reader.Read()
                            liste.Add(Clng_(reader.Item(0), 0))
                        Loop
                    End Using
                End Using
            Catch ex As SqlException
                GetLog("LocalDataLayerBase").WriteError(sql, ex)
            Catch ex As Exception
                GetLog("LocalDataLayerBase").WriteError(sql, ex)
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Binds a LookUpEdit to a query that must return ID and AD columns. A failed query gives a
    ''' Nothing DataSource and an empty list. Nothing here catches exceptions, so with ilkDegeriSec
    ''' True and varsayilan 0 an empty or failed result makes Rows(0) throw to the caller.
    ''' </summary>
    Public Sub SetControlData(sql As String, ByRef nesne As DevExpress.XtraEditors.LookUpEdit, Optional varsayilan As Long = 0, Optional ilkDegeriSec As Boolean = False)
        nesne.Properties.DataSource = Nothing
        nesne.Properties.Columns.Clear()
        nesne.Properties.DataSource = GetDataTable(sql).Value
        nesne.Properties.DisplayMember = "AD"
        nesne.Properties.ValueMember = "ID"
        ' Both column infos are bound to AD: the first has width 0 and visible False, the second
        ' is 200 wide and visible. The visible one is Columns(1), whose caption is translated
        ' below.
        nesne.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("AD", "ID", 0, DevExpress.Utils.FormatType.Numeric, "", False, DevExpress.Utils.HorzAlignment.Far),
                                                                                                 New DevExpress.XtraEditors.Controls.LookUpColumnInfo("AD", "ID", 200, DevExpress.Utils.FormatType.None, "", True, DevExpress.Utils.HorzAlignment.Near)})
        ' Any search mode other than OnlyInPopup is forced to AutoComplete; OnlyInPopup is the one
        ' setting a caller can keep.
        If nesne.Properties.SearchMode <> DevExpress.XtraEditors.Controls.SearchMode.OnlyInPopup Then
            nesne.Properties.SearchMode = DevExpress.XtraEditors.Controls.SearchMode.AutoComplete
        End If
        nesne.Properties.NullText = Dil.Cevir("seciniz", False)
        nesne.Properties.Columns(1).Caption = Dil.Cevir(nesne.Properties.Columns(1).FieldName, False)
        ' A non-zero varsayilan wins; otherwise ilkDegeriSec selects the first column of the first
        ' row, which the ID/AD layout makes the ID.
        If varsayilan <> 0 Then
            nesne.EditValue = varsayilan
        Else
            If ilkDegeriSec Then
                nesne.EditValue = TryCast(nesne.Properties.DataSource, System.Data.DataTable).Rows(0).Item(0)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same binding as the query-based LookUpEdit method but on a table already in hand, with
    ''' SabitText.Seciniz as the empty text and no first-row selection. Used by the background
    ''' completion handler.
    ''' </summary>
    Public Sub SetLookUpEditData(dt As DataTable, ByRef nesne As DevExpress.XtraEditors.LookUpEdit, Optional varsayilan As Long = 0)
        nesne.Properties.DataSource = Nothing
        nesne.Properties.Columns.Clear()
        nesne.Properties.DataSource = dt
        nesne.Properties.DisplayMember = "AD"
        nesne.Properties.ValueMember = "ID"
        nesne.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo("AD", "ID", 0, DevExpress.Utils.FormatType.Numeric, "", False, DevExpress.Utils.HorzAlignment.Far),
                                                                                                 New DevExpress.XtraEditors.Controls.LookUpColumnInfo("AD", "ID", 200, DevExpress.Utils.FormatType.None, "", True, DevExpress.Utils.HorzAlignment.Near)})
        If nesne.Properties.SearchMode <> DevExpress.XtraEditors.Controls.SearchMode.OnlyInPopup Then
            nesne.Properties.SearchMode = DevExpress.XtraEditors.Controls.SearchMode.AutoComplete
        End If
        nesne.Properties.NullText = SabitText.Seciniz
        nesne.Properties.Columns(1).Caption = Dil.Cevir(nesne.Properties.Columns(1).FieldName, False)
        If varsayilan <> 0 Then
            nesne.EditValue = varsayilan
        End If
    End Sub
    ''' <summary>
    ''' Binds a SearchLookUpEdit to a table already loaded. PopulateViewColumns builds grid columns
    ''' from the table, then column 0 (the ID) is hidden and column 1 gets a translated caption, so
    ''' the table needs at least two columns. Any exception is swallowed without logging, which can
    ''' leave the control half configured.
    ''' </summary>
    Public Sub SetSearchLookUpEditData(dt As DataTable, ByRef nesne As DevExpress.XtraEditors.SearchLookUpEdit, Optional varsayilan As Long = 0)
        Try
            nesne.Properties.DataSource = Nothing
            nesne.Properties.View.Columns.Clear()
            nesne.Properties.DataSource = dt
            nesne.Properties.DisplayMember = "AD"
            nesne.Properties.ValueMember = "ID"
            nesne.Properties.NullText = SabitText.Seciniz
            nesne.Properties.PopupFilterMode = DevExpress.XtraEditors.PopupFilterMode.Contains
            nesne.Properties.PopulateViewColumns()
            nesne.Properties.View.Columns(0).Visible = False
            nesne.Properties.View.Columns(1).Caption = Dil.Cevir(nesne.Properties.View.Columns(1).FieldName, False)
            If varsayilan <> 0 Then
                nesne.EditValue = varsayilan
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Query-based SearchLookUpEdit binding. Every generated column gets a caption translated from
    ''' its field name; column 0 and any column ending in "_IDG" are hidden. For columns ID, AD,
    ''' GRUP_IDG, KOD only AD and KOD stay visible.
    ''' </summary>
    Public Sub SetControlData(sql As String, ByRef nesne As DevExpress.XtraEditors.SearchLookUpEdit, Optional varsayilan As Long = 0)
        nesne.Properties.DataSource = GetDataTable(sql).Value
        nesne.Properties.DisplayMember = "AD"
        nesne.Properties.ValueMember = "ID"
        nesne.Properties.NullText = SabitText.Seciniz
        nesne.Properties.PopupFilterMode = DevExpress.XtraEditors.PopupFilterMode.Contains
        nesne.Properties.PopulateViewColumns()

        For kol As Integer = 0 To nesne.Properties.View.Columns.Count - 1
            nesne.Properties.View.Columns(kol).Caption = Dil.Cevir(nesne.Properties.View.Columns(kol).FieldName, False)
            If kol = 0 Then
                nesne.Properties.View.Columns(kol).Visible = False
            End If
            If Right(nesne.Properties.View.Columns(kol).FieldName, 4) = "_IDG" Then
                nesne.Properties.View.Columns(kol).Visible = False
            End If
        Next
        If varsayilan <> 0 Then
            nesne.EditValue = varsayilan
        End If
    End Sub
    ''' <summary>
    ''' Gives the TreeListLookUpEdit a new TreeList whose hierarchy comes from the USTID parent
    ''' column, with ID as value and AD as display text. The first-row preselection happens only
    ''' when ilkDegeriSec is True, varsayilan is 0 and the tree has at least one node.
    ''' </summary>
    Public Sub SetTreeListLookUpEditData(sql As String, ByRef nesne As DevExpress.XtraEditors.TreeListLookUpEdit, Optional varsayilan As Long = 0, Optional ilkDegeriSec As Boolean = False)
        Dim tl As New DevExpress.XtraTreeList.TreeList
        With nesne
            nesne.Properties.DataSource = GetDataTable(sql).Value
            nesne.Properties.DisplayMember = "AD"
            nesne.Properties.ValueMember = "ID"
            nesne.Properties.NullText = SabitText.Seciniz
            .Properties.TreeList = tl
            tl.ParentFieldName = "USTID"
            .Properties.TreeList.Columns("AD").Caption = Dil.Cevir(.Properties.TreeList.Columns("AD").FieldName, False)
            If varsayilan <> 0 Then
                .EditValue = varsayilan
            Else
                If ilkDegeriSec AndAlso tl.Nodes.Count > 0 Then
                    .EditValue = TryCast(.Properties.DataSource, System.Data.DataTable).Rows(0).Item(0)
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Runs a procedure and adds column 0 as key and column 1 as value for each row. The Hashtable
    ''' is not cleared, keys already present keep their old value, and within one result the first
    ''' row for a key wins.
    ''' </summary>
    Public Sub SetHashtableData(procedure As String, where As Hashtable, ByRef hastable As Hashtable)
        Using connection As New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                Using command As New SqlCommand(procedure, connection) With {
                                       .CommandTimeout = 0,
                                       .CommandType = CommandType.StoredProcedure
                    }
                    If Not IsNothing(where) Then
                        For Each fld As DictionaryEntry In where
                            If InStr(fld.Key.ToString, "TARIH") > 0 Then
                                command.Parameters.AddWithValue("@" & fld.Key.ToString, Util.DateTimeParse(fld.Value.ToString))
                            Else
                                command.Parameters.AddWithValue("@" & fld.Key.ToString, fld.Value)
                            End If
                        Next
                    End If
                    Using adapter As New SqlDataAdapter(command)
                        Using dt As New DataTable
                            adapter.Fill(dt)
                            For Each row As DataRow In dt.Rows
                                If Not hastable.Contains(row(0)) Then
                                    hastable.Add(row(0), row(1))
                                End If
                            Next
                        End Using
                    End Using
                End Using
            Catch ex As SqlException
                GetLog("LocalDataLayerBase").WriteError(procedure, ex)
            Catch ex As Exception
                GetLog("LocalDataLayerBase").WriteError(procedure, ex)
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Unlike SetHashtableData, this clears the table first. The clear runs after Open but before
    ''' ExecuteReader, so a failed Open keeps the old contents while a failed query leaves the table
    ''' empty.
    ''' </summary>
    Public Sub SetHastable(sql As String, ByRef hastable As Hashtable)
        Using connection As New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                connection.Open()
                Using command As New SqlCommand(sql, connection)
                    command.CommandTimeout = 0
                    hastable.Clear()
                    Using dr As SqlDataReader = command.ExecuteReader
                        While dr.Read
                            If Not hastable.Contains(dr(0)) Then
                                hastable.Add(dr(0), dr(1))
                            End If
                        End While
                    End Using
                End Using
            Catch ex As SqlException
                GetLog("LocalDataLayerBase").WriteError(sql, ex)
            Catch ex As Exception
                GetLog("LocalDataLayerBase").WriteError(sql, ex)
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Joins the trimmed first-column values into a bracketed, comma-separated list suited to a
    ''' T-SQL PIVOT IN clause: rows "A " and "B" give "[A],[B]". No rows or an error give an empty
    ''' string.
    ''' </summary>
    Public Function PivotDegerver(sql As String) As String
        Using connection As New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                Dim PivotDeger As String = String.Empty
                Using command As New SqlCommand(sql, connection)
                    command.CommandTimeout = 0
                    Using adapter As New SqlDataAdapter(command)
                        Using dt As New DataTable
                            adapter.Fill(dt)
                            If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
                                For i As Integer = 0 To dt.Rows.Count - 1
                                    If i = 0 Then
                                        PivotDeger = "[" & dt.Rows(i).Item(0).ToString.Trim & "]"
                                    Else
                                        PivotDeger += ",[" & dt.Rows(i).Item(0).ToString.Trim & "]"
                                    End If
                                Next
                            End If
                        End Using
                    End Using
                End Using
                Return PivotDeger
            Catch ex As SqlException
                GetLog("LocalDataLayerBase").WriteError(sql, ex)
                Return ""
            Catch ex As Exception
                GetLog("LocalDataLayerBase").WriteError(sql, ex)
                Return ""
            End Try
        End Using
    End Function
    Public Sub SetBackup()
        Dim Yol As String
        ' The backup folder is d:\yedek when a D: drive exists, otherwise c:\yedek, and it is
        ' created if missing.
        If My.Computer.FileSystem.DirectoryExists("d:\") Then
            Yol = "d:\yedek"
            If Not My.Computer.FileSystem.DirectoryExists(Yol) Then
                My.Computer.FileSystem.CreateDirectory(Yol)
            End If
        Else
            Yol = "c:\yedek"
            If Not My.Computer.FileSystem.DirectoryExists(Yol) Then
                My.Computer.FileSystem.CreateDirectory(Yol)
            End If
        End If
        If IsServer() Then
            Try
                WaitingMessage.BekleyiciMessageOpen(Dil.Cevir("YEDEK_ALINIYOR", False))
                ' The backup name is the database name followed by the current date-time text with
                ' spaces, dots, commas, colons and both slash kinds removed, so it can serve as a
                ' folder and file name; its exact digits depend on the current culture's date
                ' format.
                Dim YedekAdi As String = DblLocal.LocalConnectionStringBuilder.InitialCatalog & Date.Now.ToString.Replace(" ", "").Replace(".", "").Replace(",", "").Replace(":", "").Replace("\", "").Replace("/", "").Trim
                If Not My.Computer.FileSystem.DirectoryExists(Yol & "\" & YedekAdi) Then
                    My.Computer.FileSystem.CreateDirectory(Yol & "\" & YedekAdi)
                End If
                ' Order matters: Yol becomes the full .bak path inside the new folder, and
                ' YedekAdi becomes that folder's path, which is later zipped and deleted.
                Dim YolY As String = Yol
                Yol = Yol & "\" & YedekAdi & "\" & YedekAdi & ".bak"
                YedekAdi = YolY & "\" & YedekAdi
                ' Lets the waiting message repaint before the blocking backup command starts on
                ' this thread.
                Application.DoEvents()
                ' Connects to master on the same data source with Windows authentication, so the
                ' backup runs under the process's Windows account rather than the LOCAL login.
                Using connection As New SqlConnection("Data Source=" & Trim(DblLocal.LocalConnectionStringBuilder.DataSource) & ";Database=Master;integrated security=SSPI;")
                    connection.Open()
                    ' BACKUP writes the path as seen by the SQL Server service, while the
                    ' FileExists check below looks on this machine, so compression and cleanup
                    ' happen only when both refer to the same disk.
                    Using command As New SqlCommand("backup database " & DblLocal.LocalConnectionStringBuilder.InitialCatalog & " to disk='" & Yol & "'", connection)
                        command.CommandTimeout = 0
                        command.ExecuteNonQuery()
                    End Using
                End Using
                If My.Computer.FileSystem.FileExists(Yol) Then
                    WaitingMessage.BekleyiciMessageSetDescription(Dil.Cevir("YEDEK_SIKISTIRILIYOR", False))
                    ' The zip is created beside the folder as folder-name.zip, and only after that
                    ' is the folder with its .bak deleted.
                    System.IO.Compression.ZipFile.CreateFromDirectory(YedekAdi, YedekAdi & ".zip")
                    My.Computer.FileSystem.DeleteDirectory(YedekAdi, FileIO.DeleteDirectoryOption.DeleteAllContents)
                    WaitingMessage.BekleyiciMessageSetDescription(Dil.Cevir("YEDEK_ALINDI", False))
                    WaitingMessage.BekleyiciMessageClose()
                End If
            Catch ex As Exception
                ' On failure the message stays up for 15 seconds, blocking the calling thread for
                ' that time.
                WaitingMessage.BekleyiciMessageSetDescription(Dil.Cevir("YEDEK_ALINAMADI", False))
                Threading.Thread.Sleep(15000)
                WaitingMessage.BekleyiciMessageClose()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Casts the first column of each row of the first result set to T. A NULL value, a failed cast
    ''' or a query with no result set throws into the Catch, which logs and returns the rows
    ''' collected so far. The adapter uses the default 30-second command timeout.
    ''' </summary>
    Public Function FillList(Of T)(ByRef sql As String) As List(Of T)
        Dim liste As New List(Of T)
        Using Connection As New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                Using adp As New SqlDataAdapter(sql, Connection)
                    Using ds As New DataSet()
                        adp.Fill(ds)
                        If Not IsNothing(ds) Then
                            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                                liste.Add(CType(ds.Tables(0).Rows(i).Item(0), T))
                            Next
                        End If
                    End Using
                End Using
            Catch ex As SqlException
                GetLog("LocalDataLayerBase").WriteError(sql, ex)
            Catch ex As Exception
                GetLog("LocalDataLayerBase").WriteError(sql, ex)
            End Try
        End Using
        Return liste
    End Function
    ''' <summary>
    ''' Starts a BackgroundWorker for the parameter; DoWork loads the table off the calling thread,
    ''' and the completion handler binds it. Calling this from the UI thread makes the completion
    ''' handler, which touches controls, run on that thread.
    ''' </summary>
    Public Sub FillWithCache(parameter As WorkerParameter)
        Try
            Dim bck2 As New System.ComponentModel.BackgroundWorker
            AddHandler bck2.DoWork, AddressOf Bck_DoWork
            AddHandler bck2.RunWorkerCompleted, AddressOf Bck_RunWorkerCompleted
            bck2.RunWorkerAsync(parameter)
        Catch ex As Exception
            GetLog("LocalDataLayerBase").WriteError(parameter.Sql, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Runs on a worker thread and queries through DblLocal. The cache key is the SQL text alone,
    ''' with no prefix. Results are cached for 120, including error results, and the control always
    ''' gets a Copy of the DataTable, so edits to the bound table do not change the cached one.
    ''' </summary>
    Private Sub Bck_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs)
        Try
            Dim parameter As WorkerParameter = CType(e.Argument, WorkerParameter)
            If Not parameter.SetCache Then
                parameter.Table = DblLocal.GetDataTable(parameter.Sql)
            Else
                Dim cacI As CacheItem = GetCache(parameter.Sql)
                If Not IsNothing(cacI) AndAlso Not IsNothing(cacI.Value) Then
                    Dim stmp As ResultDataTable = TryCast(cacI.Value, ResultDataTable)
                    ' If the cached entry has a Nothing Value, Copy throws; the Catch logs it and
                    ' e.Result stays unset, so the completion handler does nothing.
                    parameter.Table = New ResultDataTable() _
                                            With {
                                                .ErrorMessage = stmp.ErrorMessage,
                                                .IsError = stmp.IsError,
                                                .Value = stmp.Value.Copy()
                                            }
                Else
                    Dim result As ResultDataTable = DblLocal.GetDataTable(parameter.Sql)
                    If parameter.SetCache Then
                        Cache.Add(parameter.Sql, result, 120)
                    End If
                    parameter.Table = New ResultDataTable() _
                                            With {
                                                .ErrorMessage = result.ErrorMessage,
                                                .IsError = result.IsError,
                                                .Value = If(IsNothing(result.Value), Nothing, result.Value.Copy())
                                            }
                End If
            End If
            ' Set only when every step succeeded; the completion handler treats a missing result
            ' as "nothing to bind".
            e.Result = parameter
        Catch ex As Exception
            GetLog("LocalDataLayerBase").WriteError("Bck_DoWork", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Binds the loaded table according to NesneTuru: SearchLookUpEdit and LookUpEdit go through
    ''' their Set...Data helpers, while Grid gets the table as DataSource directly. Calback runs
    ''' only after a table was bound; with no table, a non-empty ErrorMessage is shown as a
    ''' connection problem instead.
    ''' </summary>
    Private Sub Bck_RunWorkerCompleted(sender As System.Object, e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Try
            If Not IsNothing(e.Result) Then
                Dim parameter As WorkerParameter = CType(e.Result, WorkerParameter)
                If parameter.Table.NotNothing AndAlso Not IsNothing(parameter.Table.Value) Then
                    Select Case parameter.NesneTuru
                        Case NesneTipi.SearchLookUpEdit
                            SetSearchLookUpEditData(parameter.Table.Value, TryCast(parameter.Nesne, DevExpress.XtraEditors.SearchLookUpEdit))
                        Case NesneTipi.LookUpEdit
                            SetLookUpEditData(parameter.Table.Value, TryCast(parameter.Nesne, DevExpress.XtraEditors.LookUpEdit))
                        Case NesneTipi.Grid
                            TryCast(parameter.Nesne, MyGridControl).DataSource = parameter.Table.Value
                    End Select
                    If Not IsNothing(parameter.Calback) Then
                        parameter.Calback.Invoke()
                    End If
                Else
                    If parameter.Table.ErrorMessage.ExNotEmpty Then
                        Msg.ShowMessage(Mesajci.MesajTuru.SQL_BALANTISORUNU, parameter.Table.ErrorMessage, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                    End If
                End If
            End If
        Catch ex As Exception
            GetLog("LocalDataLayerBase").WriteError("Bck_RunWorkerCompleted", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Returns a cached result only when both SetCache and GetCache are set, keyed by
    ''' queryParameter.ToString. A hit returns the cached object itself, not a copy, so callers
    ''' share one DataTable. A non-Nothing Where makes Sql a stored procedure, otherwise it runs as
    ''' text. Only successful loads are cached.
    ''' </summary>
    Public Function GetDataTableWithCache(queryParameter As QueryParameter) As ResultDataTable
        If queryParameter.SetCache AndAlso queryParameter.GetCache Then
            Dim cacI As CacheItem = GetCache(queryParameter.ToString)
            If Not IsNothing(cacI) AndAlso Not IsNothing(cacI.Value) Then
                Return TryCast(cacI.Value, ResultDataTable)
            End If
        End If
        Dim result As New ResultDataTable()
        Using Connection As New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                Using command As New SqlCommand(queryParameter.Sql, Connection)
                    command.CommandTimeout = 0
                    If Not IsNothing(queryParameter.Where) Then
                        command.CommandType = CommandType.StoredProcedure
                        For Each fld As DictionaryEntry In queryParameter.Where
                            If InStr(fld.Key.ToString, "TARIH") > 0 Then
                                command.Parameters.AddWithValue("@" & fld.Key.ToString, Util.DateTimeParse(fld.Value.ToString))
                            Else
                                command.Parameters.AddWithValue("@" & fld.Key.ToString, fld.Value)
                            End If
                        Next
                    Else
                        command.CommandType = CommandType.Text
                    End If

                    Using adapter As New SqlDataAdapter(command)
                        Using dt As New DataTable
                            adapter.Fill(dt)
                            result.Value = dt
                            If queryParameter.SetCache Then
                                Cache.Add(queryParameter.ToString, result, 120)
                            End If
                        End Using
                    End Using
                End Using
            Catch ex As SqlException
                GetLog("LocalDataLayerBase").WriteError(queryParameter.ToString, ex)
                result.ErrorMessage = ex.Message
                result.IsError = True
            Catch ex As Exception
                GetLog("LocalDataLayerBase").WriteError(queryParameter.ToString, ex)
                result.ErrorMessage = ex.Message
                result.IsError = True
            End Try
        End Using
        Return result
    End Function

    ''' <summary>
    ''' Has mirrors HasRows, and Value takes the first column of the first row as text. Unlike the
    ''' other helpers, an exception here only sets IsError and is not logged.
    ''' </summary>
    Public Function GetClientId(sql As String) As RestulClientId
        Dim Deger As New RestulClientId
        Using connection As New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                connection.Open()
                Using command As New SqlCommand(sql, connection)
                    command.CommandTimeout = 0
                    Using reader As SqlDataReader = command.ExecuteReader()
                        Deger.Has = reader.HasRows
                        While reader.Read()
                            Deger.Value = reader.Item(0).ToString
                            Exit While
                        End While
                    End Using
                End Using
            Catch ex As Exception
                Deger.IsError = True
            End Try
        End Using
        Return Deger
    End Function
End Class
