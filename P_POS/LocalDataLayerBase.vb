Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.IO
Imports System.Runtime.Caching
Imports System.Threading
Imports System.Timers
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid
Imports DevExpress.XtraTreeList
Imports Extensions
Imports P_POS.DXSample
''' <summary>
''' Wraps all access to the local SQL Server database named by the LOCAL connection string. Every
''' call opens its own short-lived connection, runs either raw SQL text or a stored procedure, and
''' turns the reply into a scalar, flag, row, table, dataset, list or hashtable. Most errors are
''' caught inside each method, logged under LocalDataLayerBase and turned into an empty, zero or
''' Nothing result or an IsError flag, so callers check results instead of catching. The
''' stored-procedure overloads share one parameter rule: each Hashtable key becomes an @-prefixed
''' parameter, and keys containing TARIH are parsed as dates first. UI helpers bind returned tables
''' to DevExpress lookup editors and grids, optionally on a BackgroundWorker with results kept in
''' Utility.Cache, while other methods gather occupied and reserved tables, read exchange rates and
''' back up and zip the database.
''' </summary>
Public Class LocalDataLayerBase
    ''' <summary>
    ''' Built once in the constructor and only read afterwards. Every method creates a fresh
    ''' SqlConnection from its ConnectionString, so no connection or transaction is shared between
    ''' calls.
    ''' </summary>
    Protected ReadOnly _connectionStringBuilder As SqlConnectionStringBuilder


    ''' <summary>
    ''' Reads the LOCAL entry from the application config; if that entry is missing,
    ''' ConnectionStrings("LOCAL") is Nothing and construction throws. ConnectTimeout 5 makes Open
    ''' give up after five seconds instead of the SqlClient default of fifteen.
    ''' </summary>
    Public Sub New()
        _connectionStringBuilder = New SqlConnectionStringBuilder(System.Configuration.ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString) With {
           .ConnectTimeout = 5
       }


    End Sub

    ''' <summary>
    ''' Returns the builder instance held in the field, so a change a caller makes through it
    ''' affects every later connection of this object. SetBackup reads DataSource and InitialCatalog
    ''' through this property on Sabitler.DblLocal.
    ''' </summary>
    Public ReadOnly Property LocalConnectionStringBuilder() As System.Data.SqlClient.SqlConnectionStringBuilder

        Get
            Return _connectionStringBuilder
        End Get
    End Property
    ''' <summary>
    ''' Reachability probe: it opens a connection and runs SELECT 1 with a five-second command
    ''' timeout, so a dead server is reported within the connect and command timeouts rather than
    ''' hanging. Any exception, including a bad login or a missing database, yields False and is not
    ''' logged.
    ''' </summary>
    Public Function HasConnetDatabase() As Boolean
        Using connection = New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                connection.Open()
                Using lcm As New SqlCommand("SELECT 1", connection)
                    lcm.CommandTimeout = 5
                    ' The scalar is discarded. Reaching the Return is the success signal.
                    lcm.ExecuteScalar()
                End Using

                Return True
            Catch ex As Exception
                Return False
            End Try
        End Using

    End Function

    ''' <summary>
    ''' Returns the first column of the first row as text. The result is String.Empty when the query
    ''' yields no rows, when that value is DBNull (DBNull.ToString gives an empty string) or when
    ''' anything fails, and these cases cannot be told apart; the public overload below adds a flag
    ''' that separates failure from an empty value.
    ''' </summary>
    Private Function GetText(sql As String) As String
        Dim Result As String = String.Empty
        Using connection = New SqlConnection(_connectionStringBuilder.ConnectionString)

            Try
                connection.Open()
                Using lcm As New SqlCommand(sql, connection)
                    ' A CommandTimeout of 0 means no limit, so a slow query waits as long as it
                    ' takes. Unlike HasConnetDatabase, the command has no timeout.
                    lcm.CommandTimeout = 0
                    Using oku As SqlDataReader = lcm.ExecuteReader
                        While oku.Read
                            Result = oku.Item(0).ToString
                            ' Stops after the first row, so any further rows are never read.
                            Exit While
                        End While

                    End Using
                End Using
                Return Result

            Catch ex As SqlException
                Sabitler.GetLog("LocalDataLayerBase").WriteError(sql, ex)
                Return String.Empty
            Catch ex As Exception
                Sabitler.GetLog("LocalDataLayerBase").WriteError(sql, ex)
                Return String.Empty
            End Try
        End Using

    End Function
    ''' <summary>
    ''' Works like the private overload but also reports through hataVar. It is False after a
    ''' successful execution, even when there are no rows, and True when an exception was logged.
    ''' Example: a query with no rows gives (String.Empty, False), and a syntax error gives
    ''' (String.Empty, True).
    ''' </summary>
    Public Function GetText(sql As String, ByRef hataVar As Boolean) As String
        Dim Result As String = String.Empty
        Using connection = New SqlConnection(_connectionStringBuilder.ConnectionString)

            Try
                connection.Open()
                Using lcm As New SqlCommand(sql, connection)
                    lcm.CommandTimeout = 0
                    Using oku As SqlDataReader = lcm.ExecuteReader
                        While oku.Read
                            Result = oku.Item(0).ToString
                            Exit While
                        End While

                    End Using
                End Using
                hataVar = False
                Return Result

            Catch ex As SqlException
                Sabitler.GetLog("LocalDataLayerBase").WriteError(sql, ex)
                hataVar = True
                Return String.Empty
            Catch ex As Exception
                Sabitler.GetLog("LocalDataLayerBase").WriteError(sql, ex)
                hataVar = True
                Return String.Empty
            End Try
        End Using

    End Function
    ''' <summary>
    ''' Runs a stored procedure and, unlike GetText, keeps reading until the last row, so the text
    ''' returned is column 0 of the last row. Example: rows 'A', 'B', 'C' return 'C'. No rows, a
    ''' DBNull value or any failure return String.Empty.
    ''' </summary>
    Public Function GetStringProcedure(ByVal procedure As String, ByVal [where] As Hashtable) As String
        Dim Result As String = String.Empty
        Using connection = New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                connection.Open()
                Using cmd As New SqlCommand(procedure, connection) With {.CommandTimeout = 0, .CommandType = System.Data.CommandType.StoredProcedure}
                    If Not IsNothing([where]) Then
                        For Each item As DictionaryEntry In [where]
                            ' This is the parameter rule every stored-procedure method in the
                            ' class repeats. A key containing TARIH (a case-sensitive match under
                            ' the default Option Compare Binary) has its value's string form
                            ' parsed by Utility.Util.DateTimeParse, and other values are passed as
                            ' they are, with AddWithValue inferring the SQL type from the .NET
                            ' value. Keys are given without the @, which is prepended here.
                            If InStr(item.Key.ToString(), "TARIH") > 0 Then
                                cmd.Parameters.AddWithValue("@" & item.Key.ToString(), Utility.Util.DateTimeParse(item.Value.ToString()))
                            Else
                                cmd.Parameters.AddWithValue("@" & item.Key.ToString(), item.Value)
                            End If

                        Next
                    End If
                    Using oku As SqlDataReader = cmd.ExecuteReader
                        While oku.Read
                            Result = oku.Item(0).ToString
                        End While

                    End Using
                End Using
                Return Result
            Catch ex As SqlException
                Sabitler.GetLog("LocalDataLayerBase").WriteError(procedure, ex)
                Return String.Empty
            Catch ex As Exception
                Sabitler.GetLog("LocalDataLayerBase").WriteError(procedure, ex)
                Return String.Empty
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Rebuilds dolumasalar.Liste from scratch as a dictionary keyed by table Id, filled from
    ''' POS_MASALAR_KOTROL, and then merges the reserved tables into RezerveMasalar. KisiSayisi and
    ''' Tutar are only added to and never reset here, and RezerveMasalar is not cleared. The caller
    ''' therefore has to pass a fresh or zeroed DoluMasalar, or the totals and reservations carry
    ''' over from earlier calls.
    ''' </summary>
    Public Sub GetDoluMasalar(dolumasalar As DoluMasalar)
        Try
            dolumasalar.Liste = New Dictionary(Of Long, DoluMasa)

            ' The procedure call is built as text. Lokasyon and the Mars value go in unquoted, and
            ' single quotes in the waiter barcode are doubled so the barcode stays one string
            ' literal. MarsVar is converted through Sabitler.Conv.CInt_ with 0 as the fallback
            ' argument.
            Dim SQL = "EXEC POS_MASALAR_KOTROL @LOKASYON=" & Sabitler.Lokasyon & ", @GARSONIYE_BARKODU='" & Replace(Sabitler.GarsoniyeBarkodu, "'", "''") & "',@MARS=" & Sabitler.Conv.CInt_(Sabitler.MarsVar, 0)
            Dim items = DataDapper.GetList(Of DoluMasa)(SQL)
            If Not IsNothing(items) AndAlso items.Count > 0 Then
                For Each item In items
                    ' When Ids repeat, the first row wins and is counted once. Later duplicates
                    ' neither replace it nor add to KisiSayisi or Tutar.
                    If Not dolumasalar.Liste.ContainsKey(item.Id) Then
                        dolumasalar.Liste.Add(item.Id, item)
                        dolumasalar.KisiSayisi += item.KisiSayisi
                        dolumasalar.Tutar += item.Tutar
                    End If
                Next
            End If
            Dim REZERVASYON_PERIYOT = DataDapper.GetValue(Of Integer)("SELECT TOP 1 REZERVASYON_PERIYOT FROM FIRMASABITLERI", True, 120, "LOCAL")
            ' A period of 0 from the settings query falls back to 30, which is passed to
            ' POS_REZERVE_MASALAR as @PERIYOT.
            If REZERVASYON_PERIYOT = 0 Then
                REZERVASYON_PERIYOT = 30
            End If
            Dim where As New Hashtable
            where.Add("PERIYOT", REZERVASYON_PERIYOT)
            ' SetHashtableData adds a column 0 → column 1 entry for each reserved-table row and
            ' skips keys already present. It also logs and swallows its own errors, so a failure
            ' there leaves Liste filled but RezerveMasalar as it was.
            SetHashtableData("POS_REZERVE_MASALAR", where, dolumasalar.RezerveMasalar)
        Catch ex As Exception
            ' Any failure is logged and swallowed. The caller keeps whatever was filled before the
            ' failing step, which may be an empty Liste.
            Sabitler.GetLog("LocalDataLayerBase").WriteError("GetDoluMasalar", ex)
        End Try
    End Sub
    ''' <summary>
    ''' From here on, thin typed wrappers read one value through GetText or GetStringProcedure and
    ''' convert it with a Sabitler helper, passing the fallback shown (False, 0D, 0R, 0L, 0). A
    ''' failed query therefore looks the same as a genuine zero unless a hataVar overload is used.
    ''' </summary>
    Public Function GetString(ByVal sql As String) As String
        Return GetText(sql)
    End Function
    Public Function GetString(ByVal procedure As String, ByVal [where] As Hashtable) As String
        Return GetStringProcedure(procedure, where)
    End Function

    Public Function GetBoolean(sql As String) As Boolean
        Return Sabitler.CBool_(GetText(sql), False)
    End Function

    ''' <summary>
    ''' Passes no fallback, so what an empty string becomes is left to Sabitler.CDate_.
    ''' </summary>
    Public Function GetDate(ByVal sql As String) As DateTime
        Return Sabitler.CDate_(GetText(sql))
    End Function

    Public Function GetDecimal(ByVal sql As String) As Decimal
        Return Sabitler.CDec_(GetText(sql), 0D)
    End Function
    Public Function GetDecimal(ByVal procedure As String, ByVal [where] As Hashtable) As Decimal
        Return Sabitler.CDec_(GetStringProcedure(procedure, where), 0D)
    End Function
    Public Function GetDouble(sql As String) As Double
        Return Sabitler.CDbl_(GetText(sql), 0R)
    End Function
    ''' <summary>
    ''' GetId and GetLong behave identically for the same arguments.
    ''' </summary>
    Public Function GetId(ByVal sql As String) As Long
        Return Sabitler.Clng_(GetText(sql), 0L)
    End Function
    Public Function GetId(sql As String, ByRef hataVar As Boolean) As Long
        Return Sabitler.Clng_(GetText(sql, hataVar), 0L)
    End Function
    Public Function GetInt(ByVal sql As String) As Integer
        Return Sabitler.CInt_(GetText(sql), 0)
    End Function
    Public Function GetInt(ByVal procedure As String, ByVal [where] As Hashtable) As Integer
        Return Sabitler.CInt_(GetStringProcedure(procedure, where), 0)
    End Function
    Public Function GetLong(ByVal sql As String) As Long
        Return Sabitler.Clng_(GetText(sql), 0L)
    End Function
    Public Function GetLong(ByVal sql As String, ByRef hataVar As Boolean) As Long
        Return Sabitler.Clng_(GetText(sql, hataVar), 0L)
    End Function
    Public Function GetLong(ByVal procedure As String, ByVal [where] As Hashtable) As Long
        Return Sabitler.Clng_(GetStringProcedure(procedure, where), 0L)
    End Function
    ''' <summary>
    ''' Reports through HasRows whether the query returned at least one row, without fetching any
    ''' row. On failure Value stays at its default and IsError is set, so callers can tell "no rows"
    ''' from "error". A call with only sql binds to this overload, because VB prefers the candidate
    ''' that needs no omitted optional arguments.
    ''' </summary>
    Public Function HasResult(sql As String) As Utility.ResulBoolen
        Dim result As Utility.ResulBoolen = New Utility.ResulBoolen()
        Using connection = New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                connection.Open()

                Using sorgu As New SqlCommand(sql, connection)
                    sorgu.CommandTimeout = 0
                    Using oku As SqlDataReader = sorgu.ExecuteReader
                        result.Value = oku.HasRows
                    End Using
                End Using
            Catch ex As Exception
                Sabitler.GetLog("LocalDataLayerBase").WriteError("HasResult / " & sql, ex)
                result.IsError = True
            End Try
        End Using
        Return result
    End Function
    ''' <summary>
    ''' Cached variant, reached only when at least one optional argument is passed. The cache key is
    ''' sql followed by keyPrefix, e.g. "SELECT 1 FROM X" and "LOCAL" give "SELECT 1 FROM XLOCAL",
    ''' so the same text under another prefix gets its own entry. A hit returns the stored flag
    ''' without touching the database. A miss queries, stores HasRows through Utility.Cache.Add with
    ''' durationMunite (120 by default) and returns it.
    ''' </summary>
    Public Function HasResult(sql As String, Optional hasCache As Boolean = False, Optional durationMunite As Integer = 120, Optional keyPrefix As String = "LOCAL") As Utility.ResulBoolen
        Dim result As Utility.ResulBoolen = New Utility.ResulBoolen()
        Try


            If hasCache Then

                Dim cache = Utility.Cache.GetCache(sql & keyPrefix)
                If Not IsNothing(cache) AndAlso Not IsNothing(cache.Value) Then
                    result.Value = CBool(cache.Value)
                    Return result
                End If

            End If
            Using connection = New SqlConnection(_connectionStringBuilder.ConnectionString)
                connection.Open()

                Using cmd As New SqlCommand(sql, connection)
                    cmd.CommandTimeout = 0
                    Using oku As SqlDataReader = cmd.ExecuteReader
                        Dim rows = oku.HasRows
                        ' When hasCache is set, a False result is cached as well as True. Errors
                        ' jump to the Catch before this point, so they are never cached.
                        If Not IsNothing(rows) AndAlso hasCache Then
                            Utility.Cache.Add(sql & keyPrefix, rows, durationMunite)
                        End If
                        result.Value = rows
                        Return result
                    End Using
                End Using
            End Using


        Catch ex As Exception
            Sabitler.GetLog("LocalDataLayerBase").WriteError("HasResult / " & sql, ex)
            result.IsError = True
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Follows the same cache contract and key format as the cached HasResult, so an entry written
    ''' by one is read by the other. It returns a plain Boolean, which means an error and "no rows"
    ''' both come back as False; errors are logged, not cached.
    ''' </summary>
    Public Function Has(sql As String, Optional hasCache As Boolean = False, Optional durationMunite As Integer = 120, Optional keyPrefix As String = "LOCAL") As Boolean
        Try

            If hasCache Then

                Dim cache = Utility.Cache.GetCache(sql & keyPrefix)
                If Not IsNothing(cache) AndAlso Not IsNothing(cache.Value) Then
                    Return CBool(cache.Value)
                End If

            End If
            Using connection = New SqlConnection(_connectionStringBuilder.ConnectionString)
                connection.Open()

                Using cmd As New SqlCommand(sql, connection)
                    cmd.CommandTimeout = 0
                    Using oku As SqlDataReader = cmd.ExecuteReader
                        Dim rows = oku.HasRows
                        If Not IsNothing(rows) AndAlso hasCache Then
                            Utility.Cache.Add(sql & keyPrefix, rows, durationMunite)
                        End If
                        Return rows
                    End Using
                End Using
            End Using


        Catch ex As Exception
            Sabitler.GetLog("LocalDataLayerBase").WriteError("Has / " & sql, ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies columns 0 and 1 of the first row into the ByRef arguments. When there are no rows or
    ''' an error occurs they keep whatever the caller passed in, so callers should initialise them.
    ''' The query must return at least two columns; otherwise reading column 1 throws and the method
    ''' returns False.
    ''' </summary>
    Public Function Has(sql As String, ByRef outValue1 As String, ByRef outValue2 As String) As Boolean
        Using connection = New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                connection.Open()
                Using sorgu As New SqlCommand(sql, connection)
                    sorgu.CommandTimeout = 0
                    Using oku As SqlDataReader = sorgu.ExecuteReader
                        While oku.Read()
                            outValue1 = oku.Item(0).ToString()
                            outValue2 = oku.Item(1).ToString()
                            Exit While
                        End While
                        ' HasRows describes the whole result, not the rows left after Read, so it
                        ' stays True after the first row was consumed.
                        Return oku.HasRows
                    End Using
                End Using
            Catch ex As Exception
                Sabitler.GetLog("LocalDataLayerBase").WriteError("Has / " & sql, ex)
                Return False
            End Try
        End Using
    End Function
    ''' <summary>
    ''' Adds a third column, converted with Sabitler.CBool_ and the fallback False, so the query
    ''' needs at least three columns.
    ''' </summary>
    Public Function Has(sql As String, ByRef outValue1 As String, ByRef outValue2 As String, ByRef deger3 As Boolean) As Boolean
        Using connection = New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                connection.Open()
                Using sorgu As New SqlCommand(sql, connection)
                    sorgu.CommandTimeout = 0
                    Using oku As SqlDataReader = sorgu.ExecuteReader
                        While oku.Read()
                            outValue1 = oku.Item(0).ToString()
                            outValue2 = oku.Item(1).ToString()
                            deger3 = Sabitler.CBool_(oku.Item(2).ToString(), False)
                            Exit While
                        End While
                        Return oku.HasRows
                    End Using
                End Using
            Catch ex As Exception
                Sabitler.GetLog("LocalDataLayerBase").WriteError("Has / " & sql, ex)
                Return False
            End Try
        End Using
    End Function
    ''' <summary>
    ''' Stored-procedure form, using the shared TARIH rule. It is True when the first result set of
    ''' the procedure has rows, and False on no rows or on a logged error.
    ''' </summary>
    Public Function Has(procedure As String, Optional [where] As Hashtable = Nothing) As Boolean
        Using connection = New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                connection.Open()

                Using cmd As New SqlCommand(procedure, connection) With {.CommandTimeout = 0, .CommandType = CommandType.StoredProcedure}
                    If Not IsNothing([where]) Then
                        For Each item As DictionaryEntry In [where]
                            If InStr(item.Key.ToString(), "TARIH") > 0 Then
                                cmd.Parameters.AddWithValue("@" & item.Key.ToString(), Utility.Util.DateTimeParse(item.Value.ToString()))
                            Else
                                cmd.Parameters.AddWithValue("@" & item.Key.ToString(), item.Value)
                            End If
                        Next
                    End If
                    Using oku As SqlDataReader = cmd.ExecuteReader
                        Return oku.HasRows
                    End Using
                End Using
            Catch ex As Exception
                Sabitler.GetLog("LocalDataLayerBase").WriteError("Has / " & procedure, ex)
                Return False
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Asks SEQUENS_VER_POS for the next number for the given table and this PC (Sabitler.PcId). It
    ''' runs on its own connection, so it is not part of any SqlTransaction the caller has open on
    ''' another connection. tablo is inserted unquoted into the EXEC text, and failure returns 0.
    ''' </summary>
    Public Function GetSequncesNotSqlTransaction(tablo As String) As Long
        Using connection = New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                connection.Open()

                Using lcm As New SqlCommand("EXEC SEQUENS_VER_POS @TABLO = " & tablo & ",@KOD_PC =" & Sabitler.PcId, connection)
                    lcm.CommandTimeout = 0
                    Return Sabitler.Clng_(lcm.ExecuteScalar(), 0L)
                End Using


            Catch ex As Exception
                Sabitler.GetLog("LocalDataLayerBase").WriteError(tablo, ex)
                Return 0
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Executes a non-query and reports only whether it threw. The rows-affected count is ignored,
    ''' so an UPDATE that matches nothing still returns True. Passing False for hatayaz skips the
    ''' log entry; the return value is False either way.
    ''' </summary>
    Public Function SaveRow(sql As String, Optional hatayaz As Boolean = True) As Boolean
        Using connection = New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                connection.Open()
                Using sorgu As New SqlCommand(sql, connection)
                    sorgu.CommandTimeout = 0
                    sorgu.ExecuteNonQuery()
                End Using
                Return True
            Catch ex As SqlException
                If hatayaz = True Then
                    Sabitler.GetLog("LocalDataLayerBase").WriteError(sql, ex)
                End If

                Return False
            Catch ex As Exception
                If hatayaz = True Then
                    Sabitler.GetLog("LocalDataLayerBase").WriteError(sql, ex)
                End If

                Return False
            End Try
        End Using
    End Function
    ''' <summary>
    ''' connection.Open runs outside the Try, so an unreachable server throws to the caller instead
    ''' of returning False as the text overload does. Failures after opening are logged and return
    ''' False.
    ''' </summary>
    Public Function SaveRow(ByVal procedure As String, ByVal [where] As Hashtable) As Boolean
        Using connection = New SqlConnection(_connectionStringBuilder.ConnectionString)
            connection.Open()

            Using cmd As New SqlCommand(procedure, connection)
                Try
                    cmd.CommandTimeout = 0
                    cmd.CommandType = CommandType.StoredProcedure
                    If Not IsNothing([where]) Then
                        For Each item As DictionaryEntry In [where]
                            If InStr(item.Key.ToString(), "TARIH") > 0 Then
                                cmd.Parameters.AddWithValue("@" & item.Key.ToString(), Utility.Util.DateTimeParse(item.Value.ToString()))
                            Else
                                cmd.Parameters.AddWithValue("@" & item.Key.ToString(), item.Value)
                            End If
                        Next
                    End If
                    cmd.ExecuteNonQuery()
                    Return True
                Catch ex As SqlException
                    Sabitler.GetLog("LocalDataLayerBase").WriteError(procedure, ex)
                    Return False
                Catch ex As Exception
                    Sabitler.GetLog("LocalDataLayerBase").WriteError(procedure, ex)
                    Return False
                End Try
            End Using
        End Using
    End Function

    ''' <summary>
    ''' SqlDataAdapter.Fill opens and closes the connection itself, which is why no Open call is
    ''' needed. The method returns the first row, or Nothing when there are no rows or an error
    ''' occurred.
    ''' </summary>
    Public Function GetRow(sql As String) As DataRow
        Using connection = New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                Using sorgu As New SqlCommand(sql, connection)
                    sorgu.CommandTimeout = 0
                    Using adp As New SqlDataAdapter(sorgu)
                        Using Dt As New DataTable
                            adp.Fill(Dt)
                            If Dt.Rows.Count > 0 Then
                                Return Dt.Rows(0)
                            Else
                                Return Nothing
                            End If
                        End Using
                    End Using
                End Using

            Catch ex As SqlException
                Sabitler.GetLog("LocalDataLayerBase").WriteError(sql, ex)
                Return Nothing
            Catch ex As Exception
                Sabitler.GetLog("LocalDataLayerBase").WriteError(sql, ex)
                Return Nothing
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Always returns a ResultDataTable. On error Value is left unset and IsError plus ErrorMessage
    ''' carry the exception message. An empty result is a table with columns and zero rows, not an
    ''' error.
    ''' </summary>
    Public Function GetDataTable(sql As String) As Utility.ResultDataTable
        Dim result As Utility.ResultDataTable = New Utility.ResultDataTable()
        Using connection = New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                Using sorgu As New SqlCommand(sql, connection)
                    sorgu.CommandTimeout = 0
                    Using adp As New SqlDataAdapter(sorgu)
                        Using Dt As New DataTable
                            adp.Fill(Dt)
                            result.Value = Dt
                        End Using

                    End Using
                End Using

            Catch ex As SqlException
                Sabitler.GetLog("LocalDataLayerBase").WriteError(sql, ex)
                result.ErrorMessage = ex.Message
                result.IsError = True
            Catch ex As Exception
                Sabitler.GetLog("LocalDataLayerBase").WriteError(sql, ex)
                result.ErrorMessage = ex.Message
                result.IsError = True
            End Try
        End Using
        Return result
    End Function

    ''' <summary>
    ''' Procedure form, using the shared TARIH rule. GetDataTable(x) with a single String argument
    ''' binds to the text overload above, because VB prefers the candidate that omits no optional
    ''' argument, so reaching this one takes an explicit where (even Nothing).
    ''' </summary>
    Public Function GetDataTable(procedure As String, Optional [where] As Hashtable = Nothing) As Utility.ResultDataTable
        Dim result As Utility.ResultDataTable = New Utility.ResultDataTable()
        Using connection = New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                Using cmd As New SqlCommand(procedure, connection) With {.CommandTimeout = 0, .CommandType = System.Data.CommandType.StoredProcedure}
                    If Not IsNothing([where]) Then
                        For Each item As DictionaryEntry In [where]
                            If InStr(item.Key.ToString(), "TARIH") > 0 Then
                                cmd.Parameters.AddWithValue("@" & item.Key.ToString(), Utility.Util.DateTimeParse(item.Value.ToString()))
                            Else
                                cmd.Parameters.AddWithValue("@" & item.Key.ToString(), item.Value)
                            End If
                        Next
                    End If

                    Using adp As New SqlDataAdapter(cmd)
                        Using Dt As New DataTable
                            adp.Fill(Dt)
                            result.Value = Dt
                        End Using
                    End Using
                End Using

            Catch ex As SqlException
                Sabitler.GetLog("LocalDataLayerBase").WriteError(procedure, ex)
                result.ErrorMessage = ex.Message
                result.IsError = True
            Catch ex As Exception
                Sabitler.GetLog("LocalDataLayerBase").WriteError(procedure, ex)
                result.ErrorMessage = ex.Message
                result.IsError = True
            End Try
        End Using
        Return result
    End Function
    ''' <summary>
    ''' Returns the rate used to convert dovizId. An id of 0, or one equal to Sabitler.DovizAdId,
    ''' gives 1 without a query. A kurSecimId of 0 is replaced by Sabitler.DovizKurSecimiId, and
    ''' DovizSecim turns the id into a column. Example: dovizId 5 with kurSecimId 3 runs SELECT
    ''' EFEKTIF_ALIS FROM DOVIZ_KUR_SON WHERE DOVIZ_AD = 5.
    ''' </summary>
    Public Function GetKur(ByVal dovizId As Long, Optional kurSecimId As Long = 0) As Decimal
        If dovizId = 0 OrElse dovizId = Sabitler.DovizAdId Then
            Return 1
        End If
        If kurSecimId = 0 Then
            kurSecimId = Sabitler.DovizKurSecimiId
        End If

        Dim result = DataDapper.GetResultLocal(Of Decimal)("SELECT " & DovizSecim(kurSecimId) & " FROM DOVIZ_KUR_SON  WHERE DOVIZ_AD = " & dovizId)
        ' A query error returns 1 without a message. A stored rate of 0 shows
        ' LUTFEN_KURLARI_GUNCELEYINIZ and also returns 1, so the result is never 0.
        If (result.IsError) Then

            Return 1.0
        Else
            If result.Value = 0.0 Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "LUTFEN_KURLARI_GUNCELEYINIZ")
                Return 1.0

            Else
                Return result.Value
            End If

        End If
    End Function
    ''' <summary>
    ''' Any id outside 1–4, including 0 or a negative number, falls back to SATIS. GetKur's SELECT
    ''' therefore always names one of these four fixed literals and never caller text.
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
    ''' Fills a DataSet from every result set the procedure returns. No CommandTimeout is set, so
    ''' the SqlCommand default of 30 seconds applies instead of the unlimited 0 used elsewhere. The
    ''' DataSet name, its Namespace and its first table all take tablename, or the procedure name
    ''' when it is blank, and SqlDataAdapter names later tables tablename1, tablename2 and so on.
    ''' </summary>
    Public Function GetDataset(procedure As String, [where] As Hashtable, Optional tablename As String = "") As DataSet
        Using connection = New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                Using cmd As New SqlCommand(procedure, connection) With {.CommandType = CommandType.StoredProcedure}
                    If Not IsNothing([where]) Then
                        For Each item As DictionaryEntry In [where]
                            If InStr(item.Key.ToString(), "TARIH") > 0 Then
                                cmd.Parameters.AddWithValue("@" & item.Key.ToString(), Utility.Util.DateTimeParse(item.Value.ToString()))
                            Else
                                cmd.Parameters.AddWithValue("@" & item.Key.ToString(), item.Value)
                            End If
                        Next
                    End If

                    If String.IsNullOrWhiteSpace(tablename) Then
                        tablename = procedure
                    End If
                    Using adp As New SqlDataAdapter(cmd)
                        Using DtSet As New DataSet(tablename)
                            adp.Fill(DtSet, tablename)
                            DtSet.Namespace = tablename
                            ' Links later tables to the first one. Each result set that has a
                            ' FOREGEN_KEY column and at least one row gets relation DRi from table
                            ' 0's FOREGEN_KEY to its own. Example: of three result sets, if only
                            ' the third has the column, one relation, DR2, is created. If table 0
                            ' lacks the column, Col1 is Nothing, so every attempt throws into the
                            ' empty Catch. A relation whose child values have no parent match is
                            ' also skipped silently.
                            If DtSet.Tables.Count > 1 Then
                                Dim Col1 = DtSet.Tables(0).Columns("FOREGEN_KEY")

                                For i As Integer = 1 To DtSet.Tables.Count - 1
                                    If Not DtSet.Tables(i).Columns.Contains("FOREGEN_KEY") Then
                                        Continue For
                                    End If

                                    If DtSet.Tables(i).Rows.Count > 0 Then
                                        Try
                                            Dim Col2 = DtSet.Tables(i).Columns("FOREGEN_KEY")
                                            Dim dat = New DataRelation("DR" & i, Col1, Col2)
                                            DtSet.Relations.Add(dat)
                                        Catch ex As Exception

                                        End Try
                                    End If
                                Next


                            End If
                            Return DtSet
                        End Using
                    End Using
                End Using
            Catch ex As SqlException
                Sabitler.GetLog("LocalDataLayerBase").WriteError(procedure, ex)
                Return Nothing
            Catch ex As Exception
                Sabitler.GetLog("LocalDataLayerBase").WriteError(procedure, ex)
                Return Nothing
            End Try
        End Using
    End Function


    ''' <summary>
    ''' Appends column 0 of every row to arr without clearing it first, so repeated calls
    ''' accumulate. Values stay raw objects, DBNull included. Errors are logged and leave whatever
    ''' was appended before the failure.
    ''' </summary>
    Public Sub SetControlData(ByRef arr As ArrayList, procedure As String, [where] As Hashtable)
        Using connection = New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                connection.Open()
                Using cmd As New SqlCommand(procedure, connection) With {.CommandTimeout = 0, .CommandType = System.Data.CommandType.StoredProcedure}
                    If Not IsNothing([where]) Then
                        For Each item As DictionaryEntry In [where]
                            If InStr(item.Key.ToString(), "TARIH") > 0 Then
                                cmd.Parameters.AddWithValue("@" & item.Key.ToString(), Utility.Util.DateTimeParse(item.Value.ToString()))
                            Else
                                cmd.Parameters.AddWithValue("@" & item.Key.ToString(), item.Value)
                            End If
                        Next
                    End If
                    Using oku As SqlDataReader = cmd.ExecuteReader
                        While oku.Read
                            arr.Add(oku.Item(0))
                        End While
                    End Using
                End Using
            Catch ex As SqlException
                Sabitler.GetLog("LocalDataLayerBase").WriteError(procedure, ex)
            Catch ex As Exception
                Sabitler.GetLog("LocalDataLayerBase").WriteError(procedure, ex)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Appends column 0 of each row as trimmed text. liste is not cleared first, unlike in
    ''' SetLongToList.
    ''' </summary>
    Public Sub SetControlData(ByVal sql As String, ByRef liste As List(Of String))
        Using connection = New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                connection.Open()

                Using lcm As New SqlCommand(sql, connection)
                    lcm.CommandTimeout = 0
                    Using oku As SqlDataReader = lcm.ExecuteReader
                        While oku.Read
                            liste.Add(oku.Item(0).ToString.Trim)
                        End While

                    End Using
                End Using

            Catch ex As SqlException
                Sabitler.GetLog("LocalDataLayerBase").WriteError(sql, ex)
            Catch ex As Exception
                Sabitler.GetLog("LocalDataLayerBase").WriteError(sql, ex)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Clears liste before querying, so after a failure the caller gets an empty or partly filled
    ''' list, not the old contents. Each value goes through Sabitler.Clng_ with 0 as the fallback.
    ''' </summary>
    Public Sub SetLongToList(ByVal sql As String, ByRef liste As List(Of Long))
        Using connection = New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                liste.Clear()
                connection.Open()
                Using lcm As New SqlCommand(sql, connection)
                    lcm.CommandTimeout = 0
                    Using oku As SqlDataReader = lcm.ExecuteReader
                        While oku.Read
                            liste.Add(Sabitler.Clng_(oku.Item(0), 0L))
                        End While

                    End Using
                End Using

            Catch ex As SqlException
                Sabitler.GetLog("LocalDataLayerBase").WriteError(sql, ex)
            Catch ex As Exception
                Sabitler.GetLog("LocalDataLayerBase").WriteError(sql, ex)
            End Try
        End Using
    End Sub




    ''' <summary>
    ''' Binds a LookUpEdit to a query that must return columns named ID and AD: ID becomes the
    ''' stored value and AD the shown text. If the query fails, DataSource becomes Nothing and the
    ''' editor shows no items.
    ''' </summary>
    Public Sub SetControlData(ByVal sql As String, ByRef nesne As LookUpEdit, Optional varsayilan As Long = 0, Optional ilkDegeriSec As Boolean = False)
        nesne.Properties.DataSource = Nothing
        nesne.Properties.Columns.Clear()
        nesne.Properties.DataSource = GetDataTable(sql).Value
        nesne.Properties.DisplayMember = "AD"
        nesne.Properties.ValueMember = "ID"


        ' Both popup columns are declared on field AD. The first is hidden with width 0, the
        ' second is visible at width 200, and only the second gets a translated caption below.
        nesne.Properties.Columns.AddRange(New LookUpColumnInfo() {
            New LookUpColumnInfo("AD", "ID", 0, DevExpress.Utils.FormatType.Numeric, "", False, DevExpress.Utils.HorzAlignment.Far),
            New LookUpColumnInfo("AD", "ID", 200, DevExpress.Utils.FormatType.None, "", True, DevExpress.Utils.HorzAlignment.[Near])
        })
        ' An OnlyInPopup mode set beforehand is kept, and any other mode becomes AutoComplete.
        If nesne.Properties.SearchMode <> SearchMode.OnlyInPopup Then
            nesne.Properties.SearchMode = SearchMode.AutoComplete
        End If

        nesne.Properties.NullText = Sabitler.Dil.Cevir("seciniz", False)
        nesne.Properties.Columns(1).Caption = Sabitler.Dil.Cevir(nesne.Properties.Columns(1).FieldName, False)
        ' varsayilan takes priority over ilkDegeriSec. ilkDegeriSec takes column 0 of row 0, which
        ' is the ID only when the query lists ID first, and it needs at least one row because
        ' Rows(0) on an empty or missing table throws to the caller.
        If varsayilan <> 0 Then
            nesne.EditValue = varsayilan


        ElseIf ilkDegeriSec Then
            nesne.EditValue = CType(nesne.Properties.DataSource, DataTable).Rows(0)(0)
        End If

    End Sub
    ''' <summary>
    ''' Does the same binding as the SQL overload of SetControlData, but for a table already loaded,
    ''' such as the one Bck_RunWorkerCompleted supplies. The null text comes from
    ''' Sabitler.SabitText.Seciniz instead of a translation lookup, and there is no first-row
    ''' option.
    ''' </summary>
    Public Sub SetLookUpEditData(ByVal dt As DataTable, ByRef nesne As LookUpEdit, Optional varsayilan As Long = 0)


        nesne.Properties.DataSource = Nothing
        nesne.Properties.Columns.Clear()
        nesne.Properties.DataSource = dt
        nesne.Properties.DisplayMember = "AD"
        nesne.Properties.ValueMember = "ID"
        nesne.Properties.Columns.AddRange(New LookUpColumnInfo() {
             New LookUpColumnInfo("AD", "ID", 0, DevExpress.Utils.FormatType.Numeric, "", False, DevExpress.Utils.HorzAlignment.Far),
             New LookUpColumnInfo("AD", "ID", 200, DevExpress.Utils.FormatType.None, "", True, DevExpress.Utils.HorzAlignment.[Near])
         })

        If nesne.Properties.SearchMode <> SearchMode.OnlyInPopup Then
            nesne.Properties.SearchMode = SearchMode.AutoComplete
        End If

        nesne.Properties.NullText = Sabitler.SabitText.Seciniz
        nesne.Properties.Columns(1).Caption = Sabitler.Dil.Cevir(nesne.Properties.Columns(1).FieldName, False)
        If varsayilan <> 0 Then
            nesne.EditValue = varsayilan
        End If

    End Sub
    ''' <summary>
    ''' Binds a SearchLookUpEdit to a preloaded table with ID and AD as value and display members,
    ''' filtering with Contains. PopulateViewColumns creates one grid column per table column;
    ''' column 0 is then hidden and column 1 gets a translated caption, so the table should list ID
    ''' first and the display column second. Any exception, such as a table with fewer than two
    ''' columns, is swallowed without logging.
    ''' </summary>
    Public Sub SetSearchLookUpEditData(ByVal dt As DataTable, ByRef nesne As SearchLookUpEdit, Optional varsayilan As Long = 0)
        Try


            nesne.Properties.DataSource = Nothing
            nesne.Properties.View.Columns.Clear()
            nesne.Properties.DataSource = dt
            nesne.Properties.DisplayMember = "AD"
            nesne.Properties.ValueMember = "ID"

            nesne.Properties.NullText = Sabitler.SabitText.Seciniz
            nesne.Properties.PopupFilterMode = PopupFilterMode.Contains
            nesne.Properties.PopulateViewColumns()

            nesne.Properties.View.Columns(0).Visible = False
            nesne.Properties.View.Columns(1).Caption = Sabitler.Dil.Cevir(nesne.Properties.View.Columns(1).FieldName, False)
            If varsayilan <> 0 Then
                nesne.EditValue = varsayilan

            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Unlike SetSearchLookUpEditData, this overload does not reset DataSource or clear the view
    ''' columns before binding. It translates every column caption and hides column 0 plus any
    ''' column whose name ends in _IDG. Example: columns ID, AD, GRUP_IDG and FIYAT leave AD and
    ''' FIYAT visible. Exceptions are not caught here.
    ''' </summary>
    Public Sub SetControlData(ByVal sql As String, ByRef nesne As SearchLookUpEdit, Optional varsayilan As Long = 0)

        nesne.Properties.DataSource = GetDataTable(sql).Value
        nesne.Properties.DisplayMember = "AD"
        nesne.Properties.ValueMember = "ID"

        nesne.Properties.NullText = Sabitler.SabitText.Seciniz
        nesne.Properties.PopupFilterMode = PopupFilterMode.Contains
        nesne.Properties.PopulateViewColumns()
        Dim kolonsay As Integer = nesne.Properties.View.Columns.Count - 1
        For i As Integer = 0 To kolonsay
            nesne.Properties.View.Columns(i).Caption = Sabitler.Dil.Cevir(nesne.Properties.View.Columns(i).FieldName, False)
            If i = 0 Then
                nesne.Properties.View.Columns(i).Visible = False
            End If
            If Right(nesne.Properties.View.Columns(i).FieldName, 4) = "_IDG" Then
                nesne.Properties.View.Columns(i).Visible = False
            End If
        Next
        If varsayilan <> 0 Then
            nesne.EditValue = varsayilan

        End If
    End Sub

    ''' <summary>
    ''' Binds a TreeListLookUpEdit to a query returning ID, AD and USTID. A new TreeList with
    ''' ParentFieldName USTID replaces any earlier one on every call, so rows nest under the row
    ''' whose key matches their USTID.
    ''' </summary>
    Public Sub SetTreeListLookUpEditData(ByVal sql As String, ByRef nesne As TreeListLookUpEdit, Optional varsayilan As Long = 0, Optional ilkDegeriSec As Boolean = False)


        Dim treel As TreeList = New TreeList

        nesne.Properties.DataSource = GetDataTable(sql).Value
        nesne.Properties.DisplayMember = "AD"
        nesne.Properties.ValueMember = "ID"

        nesne.Properties.NullText = Sabitler.SabitText.Seciniz


        nesne.Properties.TreeList = treel


        treel.ParentFieldName = "USTID"

        nesne.Properties.TreeList.Columns("AD").Caption = Sabitler.Dil.Cevir(nesne.Properties.TreeList.Columns("AD").FieldName, False)
        If varsayilan <> 0 Then
            nesne.EditValue = varsayilan
        ElseIf ilkDegeriSec Then
            ' ilkDegeriSec sets a value only when the tree has nodes. It then uses column 0 of the
            ' first table row, so ID should be the first column.
            If treel.Nodes.Count > 0 Then
                nesne.EditValue = CType(nesne.Properties.DataSource, DataTable).Rows(0)(0)

            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs a procedure with the shared TARIH rule and adds column 0 → column 1 for each row to
    ''' hastable, which is not cleared. Existing keys keep their old value, and within the result
    ''' the first row for a key wins. A failure during the query is logged and leaves hastable
    ''' unchanged.
    ''' </summary>
    Public Sub SetHashtableData(ByVal procedure As String, ByVal [where] As Hashtable, ByRef hastable As Hashtable)
        Using connection = New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try

                Using cmd As New SqlCommand(procedure, connection)
                    cmd.CommandTimeout = 0
                    cmd.CommandType = CommandType.StoredProcedure
                    If Not IsNothing([where]) Then
                        For Each item As DictionaryEntry In [where]
                            If InStr(item.Key.ToString(), "TARIH") > 0 Then
                                cmd.Parameters.AddWithValue("@" & item.Key.ToString(), Utility.Util.DateTimeParse(item.Value.ToString()))
                            Else
                                cmd.Parameters.AddWithValue("@" & item.Key.ToString(), item.Value)
                            End If
                        Next
                    End If

                    Using adp As New SqlDataAdapter(cmd)
                        Using Dt As New DataTable
                            adp.Fill(Dt)

                            For Each row As DataRow In Dt.Rows
                                If Not hastable.Contains(row(0)) Then
                                    hastable.Add(row(0), row(1))
                                End If

                            Next

                        End Using

                    End Using
                End Using
            Catch ex As SqlException
                Sabitler.GetLog("LocalDataLayerBase").WriteError(procedure, ex)

            Catch ex As Exception
                Sabitler.GetLog("LocalDataLayerBase").WriteError(procedure, ex)

            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Text-query counterpart of SetHashtableData, except that hastable is cleared first, so it
    ''' ends up holding only this query's pairs, with the first value per key. The Clear runs after
    ''' Open, so if the connection cannot be opened the old contents remain; a failure during
    ''' reading leaves the table empty or partly filled.
    ''' </summary>
    Public Sub SetHastable(ByVal sql As String, ByRef hastable As Hashtable)
        Using connection = New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                connection.Open()

                Using lcm As New SqlCommand(sql, connection)
                    lcm.CommandTimeout = 0
                    hastable.Clear()
                    Using oku As SqlDataReader = lcm.ExecuteReader
                        While oku.Read
                            If Not hastable.Contains(oku.Item(0)) Then
                                hastable.Add(oku.Item(0), oku.Item(1))
                            End If

                        End While

                    End Using
                End Using

            Catch ex As SqlException
                Sabitler.GetLog("LocalDataLayerBase").WriteError(sql, ex)
            Catch ex As Exception
                Sabitler.GetLog("LocalDataLayerBase").WriteError(sql, ex)
            End Try
        End Using
    End Sub


    ''' <summary>
    ''' Builds a comma-separated list of bracketed names from column 0 of every row, the form a
    ''' T-SQL PIVOT IN clause takes. Each value is trimmed, so rows 'A' and ' B ' give [A],[B]. No
    ''' rows or any failure return an empty string.
    ''' </summary>
    Public Function PivotDegerver(sql As String) As String
        Using connection = New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                Dim sonuc As String = String.Empty
                Using sorgu As New SqlCommand(sql, connection)
                    sorgu.CommandTimeout = 0
                    Using adp As New SqlDataAdapter(sorgu)
                        Using Dt As New DataTable
                            adp.Fill(Dt)

                            If Not IsNothing(Dt) AndAlso Dt.Rows.Count > 0 Then
                                For i As Integer = 0 To Dt.Rows.Count - 1
                                    If i = 0 Then
                                        sonuc = "[" & Dt.Rows(i)(0).ToString.Trim & "]"
                                    Else
                                        sonuc = sonuc & ",[" & Dt.Rows(i)(0).ToString.Trim & "]"
                                    End If
                                Next
                            End If
                        End Using
                    End Using
                End Using
                Return sonuc
            Catch ex As SqlException
                Sabitler.GetLog("LocalDataLayerBase").WriteError(sql, ex)

                Return ""
            Catch ex As Exception
                Sabitler.GetLog("LocalDataLayerBase").WriteError(sql, ex)
                Return ""

            End Try
        End Using
    End Function



    ''' <summary>
    ''' Backs up the catalog named in Sabitler.DblLocal's connection string to d:\yedek when a D:
    ''' drive exists, and to c:\yedek otherwise. It then zips the backup folder and deletes it,
    ''' leaving one .zip per run. Only Sabitler.IsServer() triggers the backup, although the yedek
    ''' folder is created either way. It connects to Master with integrated security, as the current
    ''' Windows user, not with the LOCAL credentials.
    ''' </summary>
    Public Sub SetBackup()

        Dim path As String
        If My.Computer.FileSystem.DirectoryExists("d:\") Then
            path = "d:\yedek"
            If Not My.Computer.FileSystem.DirectoryExists(path) Then
                My.Computer.FileSystem.CreateDirectory(path)
            End If
        Else
            path = "c:\yedek"
            If Not My.Computer.FileSystem.DirectoryExists(path) Then
                My.Computer.FileSystem.CreateDirectory(path)
            End If
        End If

        If Sabitler.IsServer() Then
            Try
                WaitingMessage.BekleyiciMessageOpen(Sabitler.Dil.Cevir("YEDEK_ALINIYOR", False))
                ' The folder and file name are the catalog name followed by Date.Now as text in
                ' the current culture, with spaces, dots, commas, colons and both slashes removed.
                ' Only digits and any letters of the culture's format, such as AM/PM, remain,
                ' which gives each run its own name.
                Dim dbname = Sabitler.DblLocal.LocalConnectionStringBuilder.InitialCatalog & Date.Now.ToString.Replace(" ", "").Replace(".", "").Replace(",", "").Replace(":", "").Replace("\", "").Replace("/", "").Trim
                If Not My.Computer.FileSystem.DirectoryExists(path & "\" & dbname) Then
                    My.Computer.FileSystem.CreateDirectory(path & "\" & dbname)
                End If
                ' From here on, path is the .bak file and dbname is the folder holding it. The
                ' folder, not the file, is what gets zipped and then deleted.
                Dim folder As String = path
                path = path & "\" & dbname & "\" & dbname & ".bak"
                dbname = folder & "\" & dbname
                ' Lets the waiting message paint before the backup command, which runs on this
                ' thread with no timeout.
                Application.DoEvents()
                Using connection = New SqlConnection("Data Source=" & Trim(Sabitler.DblLocal.LocalConnectionStringBuilder.DataSource) & ";Database=Master;integrated security=SSPI;")

                    connection.Open()
                    Using lcm As New SqlCommand((("backup database " & Sabitler.DblLocal.LocalConnectionStringBuilder.InitialCatalog) + " to disk='" & path & "'"), connection)
                        lcm.CommandTimeout = 0
                        lcm.ExecuteNonQuery()
                    End Using
                End Using
                ' BACKUP DATABASE writes the file from the SQL Server service, so the .bak lands
                ' on the server's disks. Zipping and closing the message happen only when that
                ' file is visible at this path from this machine.
                If My.Computer.FileSystem.FileExists(path) Then
                    WaitingMessage.BekleyiciMessageSetDescription(Sabitler.Dil.Cevir("YEDEK_SIKISTIRILIYOR", False))
                    ' ZipFile.CreateFromDirectory writes a .zip next to the folder and throws if
                    ' that zip already exists; the Catch then reports the backup as failed.
                    IO.Compression.ZipFile.CreateFromDirectory(dbname, dbname & ".zip")
                    My.Computer.FileSystem.DeleteDirectory(dbname, Microsoft.VisualBasic.FileIO.DeleteDirectoryOption.DeleteAllContents)
                    WaitingMessage.BekleyiciMessageSetDescription(Sabitler.Dil.Cevir("YEDEK_ALINDI", False))
                    WaitingMessage.BekleyiciMessageClose()

                End If
            Catch ex As Exception
                ' On any failure the failure text stays up for 15 seconds, with the calling thread
                ' blocked, before the message closes.
                WaitingMessage.BekleyiciMessageSetDescription(Sabitler.Dil.Cevir("YEDEK_ALINAMADI", False))
                Thread.Sleep(15000)
                WaitingMessage.BekleyiciMessageClose()

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Returns column 0 of the first result set, each value converted to T with CType. A conversion
    ''' failure, or a query that returns no result set, is logged and returns the items converted so
    ''' far. sql is ByRef but is never changed here.
    ''' </summary>
    Public Function FillList(Of T)(ByRef sql As String) As List(Of T)
        Dim liste As New List(Of T)
        Using connection = New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try

                Using da As SqlDataAdapter = New SqlDataAdapter(sql, connection)
                    Using ds As DataSet = New DataSet
                        da.Fill(ds)

                        If Not IsNothing(ds) Then
                            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                                liste.Add(CType(ds.Tables(0).Rows(i)(0), T))
                            Next i
                        End If

                    End Using
                End Using

            Catch ex As SqlException
                Sabitler.GetLog("LocalDataLayerBase").WriteError(sql, ex)
            Catch ex As Exception
                Sabitler.GetLog("LocalDataLayerBase").WriteError(sql, ex)
            End Try
        End Using

        Return liste
    End Function

    ''' <summary>
    ''' Starts a BackgroundWorker that loads parameter.Sql away from the calling thread, then binds
    ''' the result to parameter.Nesne in Bck_RunWorkerCompleted. Call it from the UI thread:
    ''' BackgroundWorker raises RunWorkerCompleted on the SynchronizationContext captured at
    ''' RunWorkerAsync, and that is what lets the completion handler touch controls. The method
    ''' returns immediately, and the control is filled later.
    ''' </summary>
    Public Sub FillWithCache(parameter As WorkerParameter)
        Try
            Dim bck As BackgroundWorker = New BackgroundWorker()
            AddHandler bck.DoWork, AddressOf Bck_DoWork
            AddHandler bck.RunWorkerCompleted, AddressOf Bck_RunWorkerCompleted
            bck.RunWorkerAsync(parameter)

        Catch ex As Exception
            Sabitler.GetLog("LocalDataLayerBase").WriteError(parameter.Sql, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on a worker thread and hands the same WorkerParameter back through e.Result with Table
    ''' filled. It queries through Sabitler.DblLocal, not this instance. With SetCache, the cache
    ''' key is the bare Sql text, unlike Has and HasResult, which append a prefix. Both a hit and a
    ''' miss hand back a copy of the table, so the bound control never holds the DataTable that was
    ''' cached.
    ''' </summary>
    Private Sub Bck_DoWork(sender As Object, e As DoWorkEventArgs)
        Try

            Dim p As WorkerParameter = CType(e.Argument, WorkerParameter)

            If Not p.SetCache Then
                p.Table = Sabitler.DblLocal.GetDataTable(p.Sql)

            Else

                Dim cacheItem = Utility.Cache.GetCache(p.Sql)
                If Not IsNothing(cacheItem) AndAlso Not IsNothing(cacheItem.Value) Then
                    Dim resultvalue = TryCast(cacheItem.Value, Utility.ResultDataTable)
                    p.Table = New Utility.ResultDataTable With {
                        .ErrorMessage = resultvalue.ErrorMessage,
                        .IsError = resultvalue.IsError,
                        .Value = resultvalue.Value.Copy
                    }
                Else

                    Dim table = Sabitler.DblLocal.GetDataTable(p.Sql)
                    ' Only successful results are cached, for 120, so a later hit always has a
                    ' table to copy.
                    If p.SetCache AndAlso Not table.IsError Then
                        Utility.Cache.Add(p.Sql, table, 120)
                    End If

                    p.Table = New Utility.ResultDataTable With {
                        .ErrorMessage = table.ErrorMessage,
                        .IsError = table.IsError,
                        .Value = If(Not IsNothing(table.Value), table.Value.Copy, Nothing)
                    }

                End If

            End If


            e.Result = p

        Catch ex As Exception
            ' If anything throws, e.Result stays Nothing and the completion handler does nothing,
            ' so the control keeps its previous data.
            Sabitler.GetLog("LocalDataLayerBase").WriteError("Bck_DoWork", ex)
        End Try

    End Sub
    ''' <summary>
    ''' Dispatches on NesneTuru to the matching binder. Nesne must be of the type NesneTuru names;
    ''' otherwise TryCast yields Nothing and the bind fails into the Catch. Calback runs only after
    ''' binding and is skipped on errors, although SetSearchLookUpEditData swallows its own
    ''' exceptions, so Calback still follows a failed search-editor bind. With no table, a non-empty
    ''' ErrorMessage is shown through Sabitler.Msg with the SQL_BALANTISORUNU type.
    ''' </summary>
    Private Sub Bck_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs)
        Try

            If Not IsNothing(e.Result) Then
                Dim p = CType(e.Result, WorkerParameter)
                If p.Table.NotNothing AndAlso Not IsNothing(p.Table.Value) Then
                    Select Case p.NesneTuru
                        Case NesneTipi.SearchLookUpEdit
                            SetSearchLookUpEditData(p.Table.Value, TryCast(p.Nesne, SearchLookUpEdit))
                        Case NesneTipi.LookUpEdit
                            SetLookUpEditData(p.Table.Value, TryCast(p.Nesne, LookUpEdit))
                        Case NesneTipi.Grid
                            TryCast(p.Nesne, MyGridControl).DataSource = p.Table.Value

                    End Select


                    If Not IsNothing(p.Calback) Then
                        p.Calback.Invoke()
                    End If
                Else
                    If p.Table.ErrorMessage.ExNotEmpty Then
                        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.SQL_BALANTISORUNU, p.Table.ErrorMessage)
                    End If
                End If

            End If
        Catch ex As Exception
            Sabitler.GetLog("LocalDataLayerBase").WriteError("Bck_RunWorkerCompleted", ex)
        End Try


    End Sub
    ''' <summary>
    ''' Runs queryParameter.Sql as a stored procedure when Where is set and as text when it is
    ''' Nothing, so an empty Hashtable still means a procedure call with no parameters.
    ''' queryParameter.ToString serves as both the cache key and the log text. Reading the cache
    ''' needs both SetCache and GetCache, while SetCache alone skips the read but refreshes the
    ''' entry, forcing a reload. A hit is returned without the Copy that Bck_DoWork makes.
    ''' </summary>
    Public Function GetDataTableWithCache(queryParameter As QueryParameter) As Utility.ResultDataTable

        If queryParameter.SetCache AndAlso queryParameter.GetCache Then
            Dim cache = Utility.Cache.GetCache(queryParameter.ToString)
            If Not IsNothing(cache) AndAlso Not IsNothing(cache.Value) Then
                Return TryCast(cache.Value, Utility.ResultDataTable)

            End If
        End If

        Dim result As Utility.ResultDataTable = New Utility.ResultDataTable()
        Using connection = New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                Using cmd As New SqlCommand(queryParameter.Sql, connection)
                    cmd.CommandTimeout = 0
                    If Not IsNothing(queryParameter.Where) Then
                        cmd.CommandType = CommandType.StoredProcedure
                        For Each item As DictionaryEntry In queryParameter.Where
                            If InStr(item.Key.ToString(), "TARIH") > 0 Then
                                cmd.Parameters.AddWithValue("@" & item.Key.ToString(), Utility.Util.DateTimeParse(item.Value.ToString()))
                            Else
                                cmd.Parameters.AddWithValue("@" & item.Key.ToString(), item.Value)
                            End If
                        Next
                    Else
                        cmd.CommandType = CommandType.Text
                    End If

                    Using adp As New SqlDataAdapter(cmd)
                        Using Dt As New DataTable
                            adp.Fill(Dt)
                            result.Value = Dt
                            ' Reached only after a successful Fill, so errors are never cached.
                            ' The entry lives for 120.
                            If queryParameter.SetCache Then
                                Utility.Cache.Add(queryParameter.ToString, result, 120)


                            End If


                        End Using

                    End Using
                End Using

            Catch ex As SqlException
                Sabitler.GetLog("LocalDataLayerBase").WriteError(queryParameter.ToString, ex)
                result.ErrorMessage = ex.Message
                result.IsError = True
            Catch ex As Exception
                Sabitler.GetLog("LocalDataLayerBase").WriteError(queryParameter.ToString, ex)
                result.ErrorMessage = ex.Message
                result.IsError = True
            End Try
        End Using
        Return result
    End Function

    ''' <summary>
    ''' Reads column 0 of the first row as text into Value and sets Has from HasRows. When there are
    ''' no rows, Has is False and Value is never assigned. Failures set IsError without logging,
    ''' unlike most of the class.
    ''' </summary>
    Function GetClientId(sql As String) As RestulClientId
        Dim result = New RestulClientId
        Using connection = New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                connection.Open()
                Using sorgu As New SqlCommand(sql, connection)
                    sorgu.CommandTimeout = 0
                    Using oku As SqlDataReader = sorgu.ExecuteReader
                        result.Has = oku.HasRows
                        While oku.Read
                            result.Value = oku.Item(0).ToString()
                            Exit While
                        End While

                    End Using
                End Using
            Catch ex As Exception
                result.IsError = True
            End Try
        End Using
        Return result
    End Function

End Class
