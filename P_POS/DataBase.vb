' Gives the rest of the program one class for reaching the SQL Server database named by the LOCAL
' connection string. It covers scalar reads, existence checks, writes, tables and datasets, the
' filling of DevExpress lookup editors, lists and hashtables, and a disk backup of the database.
' Each method opens its own connection inside a Using block, runs a single command and disposes
' everything before returning, so calls share no connection or state. Stored-procedure methods
' build their parameters with the same loop: each Hashtable key becomes an @-prefixed parameter,
' and values whose key contains TARIH are parsed into DateTime. The typed getters pass through
' GetText or GetStringProcedure and then a Sabitler conversion, most of them with a fallback
' value. Most failures are written to the Sabitler log and answered with an empty string, zero,
' False or Nothing instead of being thrown.
Imports System.Configuration
Imports System.IO

''' <summary>
''' Holds no fields. Every method reads the LOCAL connection string from the application
''' configuration at call time, so separate instances behave alike.
''' </summary>
Public Class DataBase

    ''' <summary>
    ''' Runs the full connection probe of IsConnetDatabase on every read, so each access can wait on
    ''' the five-second connect timeout when the server is unreachable.
    ''' </summary>
    Public ReadOnly Property NotIsConnetDatabase As Boolean
        Get
            Return Not IsConnetDatabase()
        End Get
    End Property

    ''' <summary>
    ''' Answers whether the server can run a query, not only accept a connection: it opens a
    ''' connection and reads the single row of SELECT 1. Failures while opening or querying give
    ''' False without logging. A missing or malformed LOCAL entry is read before the Try, so it
    ''' throws to the caller.
    ''' </summary>
    Public Function IsConnetDatabase() As Boolean
        ' Copies the configured settings but forces a five-second connect timeout so the probe
        ' answers quickly; the other methods keep the configured timeout.
        Dim connectionSettings = New SqlClient.SqlConnectionStringBuilder(System.Configuration.ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString) With {.ConnectTimeout = 5}
        Using connection As New SqlClient.SqlConnection(connectionSettings.ToString())
            Try
                connection.Open()
                Using command = New SqlClient.SqlCommand("SELECT 1", connection)
                    command.CommandTimeout = 5
                    Using reader = command.ExecuteReader()
                        reader.Read()
                    End Using
                End Using
                ' Reaching this point without an exception is the only test of success; the value
                ' of the row is never examined.
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Returns the first column of the first row as text. No rows and a NULL value (DBNull gives an
    ''' empty string) both give String.Empty. Any failure also gives String.Empty after the error is
    ''' logged with the SQL text, so callers can't tell these cases apart; the hataVar overload
    ''' reports failure separately.
    ''' </summary>
    Private Function GetText(sql As String) As String
        Dim deger As String = String.Empty
        Using dbBaglan As New SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString)
            Try
                dbBaglan.Open()
                Using SqlCmd As New SqlClient.SqlCommand(sql, dbBaglan)
                    ' Zero removes the command timeout, so a slow query blocks the caller until it
                    ' finishes; the same setting recurs throughout the class.
                    SqlCmd.CommandTimeout = 0
                    Using dr = SqlCmd.ExecuteReader()
                        While dr.Read
                            deger = dr.Item(0).ToString
                            ' Leaves after the first row, unlike GetTextSonsatir, which keeps
                            ' reading.
                            Exit While
                        End While
                    End Using
                End Using
                Return deger
            Catch ex As SqlClient.SqlException
                Sabitler.GetLog(GetType(DataBase).ToString).WriteError(sql, ex)
                Return String.Empty
            Catch ex As Exception
                Sabitler.GetLog(GetType(DataBase).ToString).WriteError(sql, ex)
                Return String.Empty
            End Try
        End Using
    End Function
    ''' <summary>
    ''' Same as GetText except that it reads every row and keeps the first column of the last one.
    ''' Example: rows 5, 7 and 9 give "9". No rows, or a logged failure, give String.Empty.
    ''' </summary>
    Public Function GetTextSonsatir(sql As String) As String
        Dim deger As String = String.Empty
        Using dbBaglan As New SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString)
            Try
                dbBaglan.Open()
                Using SqlCmd As New SqlClient.SqlCommand(sql, dbBaglan)
                    SqlCmd.CommandTimeout = 0
                    Using dr = SqlCmd.ExecuteReader()
                        While dr.Read
                            deger = dr.Item(0).ToString
                        End While
                    End Using
                End Using
                Return deger
            Catch ex As SqlClient.SqlException
                Sabitler.GetLog(GetType(DataBase).ToString).WriteError(sql, ex)
                Return String.Empty
            Catch ex As Exception
                Sabitler.GetLog(GetType(DataBase).ToString).WriteError(sql, ex)
                Return String.Empty
            End Try
        End Using
    End Function
    ''' <summary>
    ''' Same single-value read as GetText, but hataVar is set on both paths: False after a
    ''' successful read and True after a logged exception. An empty result with hataVar False
    ''' therefore means no row or a NULL value, not an error.
    ''' </summary>
    Public Function GetText(sql As String, ByRef hataVar As Boolean) As String
        Dim deger As String = String.Empty
        Using dbBaglan As New SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString)
            Try
                dbBaglan.Open()
                Using SqlCmd As New SqlClient.SqlCommand(sql, dbBaglan)
                    SqlCmd.CommandTimeout = 0
                    Using dr = SqlCmd.ExecuteReader()
                        While dr.Read
                            deger = dr.Item(0).ToString
                            Exit While
                        End While
                    End Using
                End Using
                hataVar = False
                Return deger
            Catch ex As SqlClient.SqlException
                Sabitler.GetLog(GetType(DataBase).ToString).WriteError(sql, ex)
                hataVar = True
                Return String.Empty
            Catch ex As Exception
                Sabitler.GetLog(GetType(DataBase).ToString).WriteError(sql, ex)
                hataVar = True
                Return String.Empty
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Runs a stored procedure and, like GetTextSonsatir, returns the first column of the last row
    ''' it reads as text. Passing Nothing for prmt means no parameters. Parameters are bound by
    ''' name, so the Hashtable's enumeration order doesn't matter.
    ''' </summary>
    Public Function GetStringProcedure(procedure As String, ByVal prmt As Hashtable) As String
        Dim deger As String = String.Empty
        Using dbBaglan As New SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString)
            Try
                dbBaglan.Open()
                Using SqlCmd As New SqlClient.SqlCommand(procedure, dbBaglan) With {.CommandTimeout = 0, .CommandType = CommandType.StoredProcedure}
                    If IsNothing(prmt) = False Then
                        Dim hashEnum As IDictionaryEnumerator = prmt.GetEnumerator()
                        While hashEnum.MoveNext()
                            Dim entry As DictionaryEntry = DirectCast(hashEnum.Current, DictionaryEntry)
                            ' InStr with a binary compare is case-sensitive, so only keys
                            ' containing upper-case TARIH go through DateTime.Parse. For example,
                            ' "BAS_TARIH" becomes @BAS_TARIH holding a DateTime, while a key
                            ' "tarih" passes its raw value. A TARIH value that DateTime.Parse
                            ' rejects throws before execution and ends in the general Catch.
                            If InStr(entry.Key.ToString(), "TARIH", CompareMethod.Binary) > 0 Then
                                SqlCmd.Parameters.AddWithValue("@" + entry.Key.ToString(), DateTime.Parse(entry.Value.ToString()))
                            Else
                                SqlCmd.Parameters.AddWithValue("@" + entry.Key.ToString(), entry.Value)
                            End If
                        End While
                    End If
                    Using dr = SqlCmd.ExecuteReader()
                        While dr.Read
                            deger = dr.Item(0).ToString
                        End While
                    End Using
                End Using
                Return deger
            Catch ex As SqlClient.SqlException
                Sabitler.GetLog(GetType(DataBase).ToString).WriteError(procedure, ex)
                Return String.Empty
            Catch ex As Exception
                Sabitler.GetLog(GetType(DataBase).ToString).WriteError(procedure, ex)
                Return String.Empty
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Public alias for the private GetText: the first column of the first row as text.
    ''' </summary>
    Public Function GetString(sql As String) As String
        Return GetText(sql)
    End Function

    ''' <summary>
    ''' Unlike the text overload, returns a Decimal: the last-row text from GetStringProcedure
    ''' passed to Sabitler.CDec_ with 0D as the fallback argument.
    ''' </summary>
    Public Function GetString(procedure As String, ByVal prmt As Hashtable) As Decimal
        Return Sabitler.CDec_(GetStringProcedure(procedure, prmt), 0D)
    End Function

    ''' <summary>
    ''' Typed wrappers over GetText or GetStringProcedure. Each hands the text result to a Sabitler
    ''' conversion with the fallback shown (False, 0D, 0.0R, 0L or 0); GetDate passes no fallback.
    ''' </summary>
    Public Function GetBoolean(sql As String) As Boolean
        Return Sabitler.CBool_(GetText(sql), False)
    End Function
    Public Function GetBoolean(procedure As String, ByVal prmt As Hashtable) As Boolean
        Return Sabitler.CBool_(GetStringProcedure(procedure, prmt), False)
    End Function
    Public Function GetDate(sql As String) As DateTime
        Return Sabitler.CDate_(GetText(sql))
    End Function
    Public Function GetDecimal(sql As String) As Decimal
        Return Sabitler.CDec_(GetText(sql), 0D)
    End Function
    Public Function GetDouble(sql As String) As Double
        Return Sabitler.CDbl_(GetText(sql), 0.0R)
    End Function
    ''' <summary>
    ''' Same conversion as GetLong(sql), with a 0L fallback.
    ''' </summary>
    Public Function GetId(sql As String) As Long
        Return Sabitler.Clng_(GetText(sql), 0L)
    End Function
    ''' <summary>
    ''' hataVar comes from the error-reporting GetText overload, so callers can tell a logged
    ''' failure from a genuine empty or zero result.
    ''' </summary>
    Public Function GetId(sql As String, ByRef hataVar As Boolean) As Long
        Return Sabitler.Clng_(GetText(sql, hataVar), 0L)
    End Function

    Public Function GetInt(sql As String) As Integer
        Return Sabitler.CInt_(GetText(sql), 0)
    End Function
    Public Function GetInt(procedure As String, ByVal prmt As Hashtable) As Integer
        Return Sabitler.CInt_(GetStringProcedure(procedure, prmt), 0)
    End Function
    Public Function GetLong(sql As String) As Long
        Return Sabitler.Clng_(GetText(sql), 0L)
    End Function
    Public Function GetLong(sql As String, ByRef hataVar As Boolean) As Long
        Return Sabitler.Clng_(GetText(sql, hataVar), 0L)
    End Function
    Public Function GetLong(procedure As String, ByVal prmt As Hashtable) As Long
        Return Sabitler.Clng_(GetStringProcedure(procedure, prmt), 0L)
    End Function

    ''' <summary>
    ''' True when the query returns at least one row. Exceptions, including connection failures,
    ''' give False and are not logged, so False doesn't separate an empty result from an error; the
    ''' kontrol overload does. Returning inside the Using blocks still disposes the reader and the
    ''' connection.
    ''' </summary>
    Public Function IsFind(sql As String) As Boolean
        Using dbBaglan As New SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString)
            Try
                dbBaglan.Open()
                Using SqlCmd As New SqlClient.SqlCommand(sql, dbBaglan)
                    SqlCmd.CommandTimeout = 0
                    Using dr = SqlCmd.ExecuteReader()
                        Return dr.HasRows
                    End Using
                End Using
            Catch ex As Exception
                Return False
            End Try
        End Using
    End Function
    ''' <summary>
    ''' Also copies the first two columns of the first row into deger and deger2. Both are left
    ''' untouched when there is no row or an error occurs, so callers should preset them. A query
    ''' with fewer than two columns throws on Item(1) and yields False even when rows exist.
    ''' </summary>
    Public Function IsFind(sql As String, ByRef deger As String, ByRef deger2 As String) As Boolean
        Using dbBaglan As New SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString)
            Try
                dbBaglan.Open()
                Using SqlCmd As New SqlClient.SqlCommand(sql, dbBaglan)
                    SqlCmd.CommandTimeout = 0
                    Using dr = SqlCmd.ExecuteReader()
                        While dr.Read
                            deger = dr.Item(0).ToString
                            deger2 = dr.Item(1).ToString
                            Exit While
                        End While

                        ' HasRows stays valid after the loop, so the result reflects whether any
                        ' row came back.
                        Return dr.HasRows
                    End Using
                End Using
            Catch ex As Exception
                Return False
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Works like the two-value overload, plus a third column converted with Sabitler.CBool_
    ''' (fallback False) into deger3, so the query needs at least three columns.
    ''' </summary>
    Public Function IsFind(sql As String, ByRef deger As String, ByRef deger2 As String, ByRef deger3 As Boolean) As Boolean
        Using dbBaglan As New SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString)
            Try
                dbBaglan.Open()
                Using SqlCmd As New SqlClient.SqlCommand(sql, dbBaglan)
                    SqlCmd.CommandTimeout = 0
                    Using dr = SqlCmd.ExecuteReader()
                        While dr.Read
                            deger = dr.Item(0).ToString
                            deger2 = dr.Item(1).ToString
                            deger3 = Sabitler.CBool_(dr.Item(2).ToString, False)
                            Exit While
                        End While

                        Return dr.HasRows
                    End Using
                End Using
            Catch ex As Exception
                Return False
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Stored-procedure version of the row check, using the same TARIH parameter loop as
    ''' GetStringProcedure. A call with a single string argument resolves to the text-SQL
    ''' IsFind(sql), because Visual Basic prefers the overload that needs no omitted optional
    ''' parameter; pass a Hashtable to reach this one.
    ''' </summary>
    Public Function IsFind(procedure As String, Optional ByVal where As Hashtable = Nothing) As Boolean
        Using dbBaglan As New SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString)
            Try
                dbBaglan.Open()
                Using SqlCmd As New SqlClient.SqlCommand(procedure, dbBaglan) With {.CommandTimeout = 0, .CommandType = CommandType.StoredProcedure}
                    If IsNothing(where) = False Then
                        Dim hashEnum As IDictionaryEnumerator = where.GetEnumerator()
                        While hashEnum.MoveNext()
                            Dim entry As DictionaryEntry = DirectCast(hashEnum.Current, DictionaryEntry)
                            If InStr(entry.Key.ToString(), "TARIH", CompareMethod.Binary) > 0 Then
                                SqlCmd.Parameters.AddWithValue("@" + entry.Key.ToString(), DateTime.Parse(entry.Value.ToString()))
                            Else
                                SqlCmd.Parameters.AddWithValue("@" + entry.Key.ToString(), entry.Value)
                            End If
                        End While
                    End If
                    Using dr = SqlCmd.ExecuteReader()
                        Return dr.HasRows
                    End Using
                End Using

            Catch ex As Exception
                Return False
            End Try
        End Using

    End Function
    ''' <summary>
    ''' Tri-state variant: kontrol is 1 when rows exist, 0 when none and -1 when an exception
    ''' occurred. The return value is True only in the first case.
    ''' </summary>
    Public Function IsFind(sql As String, ByRef kontrol As Integer) As Boolean
        Using dbBaglan As New SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString)
            Try
                dbBaglan.Open()
                Using SqlCmd As New SqlClient.SqlCommand(sql, dbBaglan)
                    SqlCmd.CommandTimeout = 0
                    Using dr = SqlCmd.ExecuteReader()
                        If dr.HasRows Then
                            kontrol = 1
                            Return True
                        Else
                            kontrol = 0
                            Return False
                        End If
                    End Using
                End Using
            Catch ex As Exception
                kontrol = -1
                Return False
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Calls SEQUENS_VER_POS with the table text and Sabitler.PcId, then returns the scalar it
    ''' selects, converted to Long. tablo is inserted into the command text unchanged, so it must
    ''' already be in a form the EXEC statement accepts. A failure is logged with the table text
    ''' rather than the SQL and gives 0.
    ''' </summary>
    Public Function GetSequnces(tablo As String) As Long
        Using dbBaglan As New SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString)
            Try
                dbBaglan.Open()
                ' Example: tablo "STOK" with PcId 3 gives the text EXEC SEQUENS_VER_POS @TABLO =
                ' STOK,@KOD_PC =3.
                Using SqlCmd As New SqlClient.SqlCommand("EXEC SEQUENS_VER_POS @TABLO = " + tablo + ",@KOD_PC =" + CStr(Sabitler.PcId), dbBaglan)
                    SqlCmd.CommandTimeout = 0
                    Return Sabitler.Clng_(SqlCmd.ExecuteScalar(), 0L)
                End Using
            Catch sqlEx As SqlClient.SqlException
                Sabitler.GetLog(GetType(DataBase).ToString).WriteError(tablo, sqlEx)
                Return 0
            Catch ex As Exception
                Sabitler.GetLog(GetType(DataBase).ToString).WriteError(tablo, ex)
                Return 0
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Executes a text command for its side effects and reports success as True. Zero affected rows
    ''' still counts as success; only an exception gives False. Passing hatayaz = False keeps the
    ''' failure out of the log.
    ''' </summary>
    Public Function SaveRow(sql As String, Optional ByVal hatayaz As Boolean = True) As Boolean
        Using dbBaglan As New SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString)
            Try
                dbBaglan.Open()
                Using sqlCmd As New SqlClient.SqlCommand(sql, dbBaglan)
                    sqlCmd.CommandTimeout = 0
                    sqlCmd.ExecuteNonQuery()
                End Using
                Return True
            Catch ex As SqlClient.SqlException
                If hatayaz = True Then
                    Sabitler.GetLog(GetType(DataBase).ToString).WriteError(sql, ex)
                End If

                Return False
            Catch ex As Exception
                If hatayaz = True Then
                    Sabitler.GetLog(GetType(DataBase).ToString).WriteError(sql, ex)
                End If
                Return False
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Stored-procedure write with the same parameter loop as GetStringProcedure. Here Open runs
    ''' before the Try, so a connection failure propagates to the caller instead of returning False.
    ''' Errors from parameter building or execution are logged and give False.
    ''' </summary>
    Public Function SaveRow(procedure As String, prmt As Hashtable) As Boolean
        Using dbBaglan As New SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString)
            dbBaglan.Open()
            Using SqlCmd As New SqlClient.SqlCommand(procedure, dbBaglan)
                Try
                    SqlCmd.CommandTimeout = 0
                    SqlCmd.CommandType = CommandType.StoredProcedure
                    If IsNothing(prmt) = False Then
                        Dim hashEnum As IDictionaryEnumerator = prmt.GetEnumerator()
                        While hashEnum.MoveNext()
                            Dim entry As DictionaryEntry = DirectCast(hashEnum.Current, DictionaryEntry)
                            If InStr(entry.Key.ToString(), "TARIH", CompareMethod.Binary) > 0 Then
                                SqlCmd.Parameters.AddWithValue("@" + entry.Key.ToString(), DateTime.Parse(entry.Value.ToString()))
                            Else
                                SqlCmd.Parameters.AddWithValue("@" + entry.Key.ToString(), entry.Value)
                            End If
                        End While
                    End If
                    SqlCmd.ExecuteNonQuery()
                    Return True
                Catch ex As SqlClient.SqlException
                    Sabitler.GetLog(GetType(DataBase).ToString).WriteError(procedure, ex)
                    Return False
                Catch ex As Exception
                    Sabitler.GetLog(GetType(DataBase).ToString).WriteError(procedure, ex)
                    Return False
                End Try
            End Using
        End Using
    End Function


    ''' <summary>
    ''' Fills a DataTable from a text query. No Open call is needed because SqlDataAdapter.Fill
    ''' opens a closed connection and closes it again. A logged failure returns Nothing, while a
    ''' query that matches no row returns an empty table with the result's columns, so callers must
    ''' check for Nothing before use.
    ''' </summary>
    Public Function GetDataTable(sql As String) As DataTable
        Using dbBaglan As New SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString)
            Try
                Using SqlCmd As New SqlClient.SqlCommand(sql, dbBaglan)
                    SqlCmd.CommandTimeout = 0
                    Using da As New SqlClient.SqlDataAdapter(SqlCmd)
                        Using dt As New DataTable
                            da.Fill(dt)
                            Return dt
                        End Using

                    End Using
                End Using

            Catch ex As SqlClient.SqlException
                Sabitler.GetLog(GetType(DataBase).ToString).WriteError(sql, ex)
                Return Nothing
            Catch ex As Exception
                Sabitler.GetLog(GetType(DataBase).ToString).WriteError(sql, ex)
                Return Nothing
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Returns the first row of the result, or Nothing both when no row matches and after a logged
    ''' failure. The row stays attached to its table, so its columns can be read by name.
    ''' </summary>
    Public Function GetRow(sql As String) As DataRow
        Using dbBaglan As New SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString)
            Try
                Using SqlCmd As New SqlClient.SqlCommand(sql, dbBaglan)
                    SqlCmd.CommandTimeout = 0
                    Using da As New SqlClient.SqlDataAdapter(SqlCmd)
                        Using dt As New DataTable
                            da.Fill(dt)
                            If dt.Rows.Count > 0 Then
                                Return dt.Rows(0)
                            Else
                                Return Nothing
                            End If

                        End Using

                    End Using
                End Using
            Catch ex As SqlClient.SqlException
                Sabitler.GetLog(GetType(DataBase).ToString).WriteError(sql, ex)
                Return Nothing
            Catch ex As Exception
                Sabitler.GetLog(GetType(DataBase).ToString).WriteError(sql, ex)
                Return Nothing
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Returns a stored-procedure table with one Decimal column appended per name in ekStunlar,
    ''' each holding DBNull in every row until the caller fills it. Example: ekStunlar "TOPLAM" adds
    ''' an empty TOPLAM column after the procedure's own columns. A name that already exists in the
    ''' result throws, is logged, and makes the method return Nothing. A two-argument call resolves
    ''' to the next overload, because Visual Basic prefers a match that doesn't expand the
    ''' ParamArray.
    ''' </summary>
    Public Function GetDataTable(procedure As String, prmt As Hashtable, ParamArray ekStunlar As String()) As DataTable
        Using dbBaglan As New SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString)
            Try
                Using SqlCmd As New SqlClient.SqlCommand(procedure, dbBaglan)
                    SqlCmd.CommandTimeout = 0
                    SqlCmd.CommandType = CommandType.StoredProcedure
                    If IsNothing(prmt) = False Then
                        Dim hashEnum As IDictionaryEnumerator = prmt.GetEnumerator()
                        While hashEnum.MoveNext()
                            Dim entry As DictionaryEntry = DirectCast(hashEnum.Current, DictionaryEntry)
                            If InStr(entry.Key.ToString(), "TARIH", CompareMethod.Binary) > 0 Then
                                SqlCmd.Parameters.AddWithValue("@" + entry.Key.ToString(), DateTime.Parse(entry.Value.ToString()))
                            Else
                                SqlCmd.Parameters.AddWithValue("@" + entry.Key.ToString(), entry.Value)
                            End If
                        End While
                    End If
                    Using da As New SqlClient.SqlDataAdapter(SqlCmd)
                        Using dt As New DataTable
                            da.Fill(dt)

                            For Each ekStun In ekStunlar
                                dt.Columns.Add(ekStun, GetType(Decimal))
                            Next

                            Return dt
                        End Using

                    End Using
                End Using
            Catch ex As SqlClient.SqlException
                Sabitler.GetLog(GetType(DataBase).ToString).WriteError(procedure, ex)
                Return Nothing
            Catch ex As Exception
                Sabitler.GetLog(GetType(DataBase).ToString).WriteError(procedure, ex)
                Return Nothing
            End Try
        End Using
    End Function
    ''' <summary>
    ''' Returns a stored-procedure table built with the shared TARIH parameter loop; prmt may be
    ''' Nothing. A call with only a string resolves to the text-SQL GetDataTable(sql), so pass a
    ''' parameter table to reach this overload.
    ''' </summary>
    Public Function GetDataTable(procedure As String, Optional prmt As Hashtable = Nothing) As DataTable
        Using dbBaglan As New SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString)
            Try
                Using SqlCmd As New SqlClient.SqlCommand(procedure, dbBaglan)
                    SqlCmd.CommandTimeout = 0
                    SqlCmd.CommandType = CommandType.StoredProcedure
                    If IsNothing(prmt) = False Then
                        Dim hashEnum As IDictionaryEnumerator = prmt.GetEnumerator()
                        While hashEnum.MoveNext()
                            Dim entry As DictionaryEntry = DirectCast(hashEnum.Current, DictionaryEntry)
                            If InStr(entry.Key.ToString(), "TARIH", CompareMethod.Binary) > 0 Then
                                SqlCmd.Parameters.AddWithValue("@" + entry.Key.ToString(), DateTime.Parse(entry.Value.ToString()))
                            Else
                                SqlCmd.Parameters.AddWithValue("@" + entry.Key.ToString(), entry.Value)
                            End If
                        End While
                    End If
                    Using da As New SqlClient.SqlDataAdapter(SqlCmd)
                        Using dt As New DataTable
                            da.Fill(dt)

                            Return dt
                        End Using

                    End Using
                End Using
            Catch ex As SqlClient.SqlException
                Sabitler.GetLog(GetType(DataBase).ToString).WriteError(procedure, ex)
                Return Nothing
            Catch ex As Exception
                Sabitler.GetLog(GetType(DataBase).ToString).WriteError(procedure, ex)
                Return Nothing
            End Try
        End Using
    End Function


    ''' <summary>
    ''' Returns the exchange rate for currency doviz by reading one column of DOVIZ_KUR_SON, chosen
    ''' by the rate-selection value. The currency equal to Sabitler.DovizAdId, and 0, are answered
    ''' with 1 without a query. A selection of 0 is replaced by Sabitler.DovizKurSecimiId. A rate of
    ''' 0 shows the LUTFEN_KURLARI_GUNCELEYINIZ message through Sabitler.Msg and returns 1, so the
    ''' method never returns 0.
    ''' </summary>
    Public Function GetKur(doviz As Long, Optional ByVal dovizKurSecimiIdg As Long = 0) As Decimal
        If doviz = Sabitler.DovizAdId Then Return 1
        If doviz = 0 Then Return 1

        Try
            If dovizKurSecimiIdg = 0 Then
                dovizKurSecimiIdg = Sabitler.DovizKurSecimiId
            End If
            ' Example: doviz 3 with selection 4 builds SELECT EFEKTIF_SATIS FROM DOVIZ_KUR_SON
            ' WHERE (DOVIZ_AD = 3).
            Dim kur As Decimal = Sabitler.CDec_(GetDecimal("SELECT " & DovizSecim(dovizKurSecimiIdg) &
                                               " FROM DOVIZ_KUR_SON" &
                                               "  WHERE (DOVIZ_AD = " & doviz & ")"), 0D)
            If kur = 0 Then
                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "LUTFEN_KURLARI_GUNCELEYINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                Return 1
            End If
            Return kur
        Catch ex As SqlClient.SqlException
            Return 1
        End Try
    End Function
    ''' <summary>
    ''' Values outside 1 to 4, such as 7, fall back to SATIS, so the generated SELECT names one of
    ''' only four columns.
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
    ''' Runs a stored procedure that may return several result sets and loads them all into one
    ''' DataSet. Unlike the other procedure methods, no CommandTimeout is set, so the SqlCommand
    ''' default of 30 seconds applies. Tables are named from tablename, or from the procedure name
    ''' when tablename is empty, and are then linked to the first table through FOREGEN_KEY columns.
    ''' A logged failure returns Nothing.
    ''' </summary>
    Public Function GetDataset(procedure As String, prmt As Hashtable, Optional ByVal tablename As String = "") As DataSet
        Using dbBaglan As New SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString)
            Try
                Using SqlCmd As New SqlClient.SqlCommand(procedure, dbBaglan)
                    SqlCmd.CommandType = CommandType.StoredProcedure
                    If IsNothing(prmt) = False Then
                        Dim hashEnum As IDictionaryEnumerator = prmt.GetEnumerator()
                        While hashEnum.MoveNext()
                            Dim entry As DictionaryEntry = DirectCast(hashEnum.Current, DictionaryEntry)
                            If InStr(entry.Key.ToString(), "TARIH", CompareMethod.Binary) > 0 Then
                                SqlCmd.Parameters.AddWithValue("@" + entry.Key.ToString(), DateTime.Parse(entry.Value.ToString()))
                            Else
                                SqlCmd.Parameters.AddWithValue("@" + entry.Key.ToString(), entry.Value)
                            End If
                        End While

                    End If
                    If tablename = "" Then tablename = procedure
                    Using da As New SqlClient.SqlDataAdapter(SqlCmd)

                        Using ds As New DataSet(tablename)

                            ' Fill names the first result set tablename and the following ones
                            ' tablename1, tablename2 and so on. Example: a procedure RAPOR
                            ' returning three sets gives tables RAPOR, RAPOR1 and RAPOR2, and the
                            ' loop below can add relations DR1 and DR2.
                            da.Fill(ds, tablename)
                            ds.Namespace = tablename


                            If ds.Tables.Count > 1 Then
                                ' The parent column comes from table 0 and is Nothing when that
                                ' table lacks FOREGEN_KEY. The DataRelation constructor then
                                ' throws for each child, and the inner Catch skips it.
                                Dim colParent As DataColumn = ds.Tables(0).Columns("FOREGEN_KEY")
                                For i = 1 To ds.Tables.Count - 1
                                    ' Only child tables that have the key column and at least one
                                    ' row are linked. A relation that can't be created, for
                                    ' example because values break the constraints the relation
                                    ' adds, is dropped silently so the remaining tables still
                                    ' load.
                                    If ds.Tables(i).Columns.Contains("FOREGEN_KEY") AndAlso ds.Tables(i).Rows.Count > 0 Then
                                        Try
                                            Dim colChild As DataColumn = ds.Tables(i).Columns("FOREGEN_KEY")
                                            Dim nRelation As New DataRelation("DR" & i, colParent, colChild)
                                            ds.Relations.Add(nRelation)
                                        Catch ex As Exception ' çocuk tabloya o anda münasebet kurmadan devam et
                                        End Try
                                    Else
                                        ' çocuk tabloya o anda münasebet kurmadan devam et
                                    End If

                                Next
                            End If
                            Return ds
                        End Using


                    End Using
                End Using
            Catch ex As SqlClient.SqlException
                Sabitler.GetLog(GetType(DataBase).ToString).WriteError(procedure, ex)
                Return Nothing
            Catch ex As Exception
                Sabitler.GetLog(GetType(DataBase).ToString).WriteError(procedure, ex)
                Return Nothing
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Appends the first column of each row, as the raw object, to arr using the shared parameter
    ''' loop. The list is not cleared first, so repeated calls accumulate. On failure the error is
    ''' logged and any items added before it stay in arr.
    ''' </summary>
    Public Sub SetControlData(ByRef arr As ArrayList, procedure As String, ByVal prmt As Hashtable)
        Using dbBaglan As New SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString)
            Try
                dbBaglan.Open()
                Using SqlCmd As New SqlClient.SqlCommand(procedure, dbBaglan) With {.CommandTimeout = 0, .CommandType = CommandType.StoredProcedure}
                    If IsNothing(prmt) = False Then
                        Dim hashEnum As IDictionaryEnumerator = prmt.GetEnumerator()
                        While hashEnum.MoveNext()
                            Dim entry As DictionaryEntry = DirectCast(hashEnum.Current, DictionaryEntry)
                            If InStr(entry.Key.ToString(), "TARIH", CompareMethod.Binary) > 0 Then
                                SqlCmd.Parameters.AddWithValue("@" + entry.Key.ToString(), DateTime.Parse(entry.Value.ToString()))
                            Else
                                SqlCmd.Parameters.AddWithValue("@" + entry.Key.ToString(), entry.Value)
                            End If
                        End While
                    End If
                    Using dr = SqlCmd.ExecuteReader()
                        While dr.Read
                            arr.Add(dr.Item(0))
                        End While
                    End Using
                End Using
            Catch ex As SqlClient.SqlException
                Sabitler.GetLog(GetType(DataBase).ToString).WriteError(procedure, ex)
            Catch ex As Exception
                Sabitler.GetLog(GetType(DataBase).ToString).WriteError(procedure, ex)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Text-query variant that appends each first-column value as trimmed text, with NULL becoming
    ''' an empty string. It also appends without clearing.
    ''' </summary>
    Public Sub SetControlData(sql As String, ByRef arr As ArrayList)
        Using dbBaglan As New SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString)
            Try
                dbBaglan.Open()
                Using sqlCmd As New SqlClient.SqlCommand(sql, dbBaglan)
                    sqlCmd.CommandTimeout = 0
                    Using dr = sqlCmd.ExecuteReader()
                        While dr.Read
                            arr.Add(dr.Item(0).ToString.Trim)
                        End While
                    End Using
                End Using
            Catch ex As SqlClient.SqlException
                Sabitler.GetLog(GetType(DataBase).ToString).WriteError(sql, ex)
            Catch ex As Exception
                Sabitler.GetLog(GetType(DataBase).ToString).WriteError(sql, ex)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Appends each first-column value converted by Sabitler.Clng_ with 0L as the fallback, giving
    ''' one entry per row; existing entries are kept.
    ''' </summary>
    Public Sub SetLongToList(sql As String, ByRef arr As List(Of Long))
        Using dbBaglan As New SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString)
            Try
                dbBaglan.Open()
                Using sqlCmd As New SqlClient.SqlCommand(sql, dbBaglan)
                    sqlCmd.CommandTimeout = 0
                    Using dr = sqlCmd.ExecuteReader()
                        While dr.Read
                            arr.Add(Sabitler.Clng_(dr.Item(0), 0L))
                        End While
                    End Using
                End Using
            Catch ex As SqlClient.SqlException
                Sabitler.GetLog(GetType(DataBase).ToString).WriteError(sql, ex)
            Catch ex As Exception
                Sabitler.GetLog(GetType(DataBase).ToString).WriteError(sql, ex)
            End Try
        End Using
    End Sub


    ''' <summary>
    ''' Binds a LookUpEdit to a query returning ID and AD columns: AD is displayed and ID is the
    ''' edit value. The data source and columns are reset first so a reused editor doesn't keep
    ''' stale columns. The search mode becomes AutoFilter unless the editor already uses
    ''' AutoComplete. A non-zero varsayilan becomes the edit value; otherwise ilkDegeriSec selects
    ''' the first column of the first row, which is the ID only when the query lists ID first.
    ''' </summary>
    Public Sub SetControlData(sql As String, ByRef nesne As DevExpress.XtraEditors.LookUpEdit, Optional ByVal varsayilan As Long = 0, Optional ByVal ilkDegeriSec As Boolean = False)
        nesne.Properties.DataSource = Nothing
        nesne.Properties.Columns.Clear()
        ' GetDataTable returns Nothing on failure, which leaves the editor with no data source;
        ' the first-row check below guards against that.
        nesne.Properties.DataSource = GetDataTable(sql)
        nesne.Properties.DisplayMember = "AD"
        nesne.Properties.ValueMember = "ID"
        nesne.Properties.Columns.AddRange({
                                          New DevExpress.XtraEditors.Controls.LookUpColumnInfo("AD", "ID", 0, DevExpress.Utils.FormatType.Numeric, "", False, DevExpress.Utils.HorzAlignment.Far),
                                          New DevExpress.XtraEditors.Controls.LookUpColumnInfo("AD", "ID", 200, DevExpress.Utils.FormatType.None, "", True, DevExpress.Utils.HorzAlignment.Near)
                                          })
        If nesne.Properties.SearchMode <> DevExpress.XtraEditors.Controls.SearchMode.AutoComplete Then nesne.Properties.SearchMode = DevExpress.XtraEditors.Controls.SearchMode.AutoFilter
        nesne.Properties.NullText = Sabitler.Dil.Cevir("seciniz", False)
        nesne.Properties.Columns(1).Caption = Sabitler.Dil.Cevir(nesne.Properties.Columns(1).FieldName, False)
        If varsayilan <> 0 Then
            nesne.EditValue = varsayilan
        Else
            If ilkDegeriSec AndAlso nesne.Properties.DataSource IsNot Nothing AndAlso CType(nesne.Properties.DataSource, DataTable).Rows.Count > 0 Then
                nesne.EditValue = CType(nesne.Properties.DataSource, DataTable).Rows(0)(0)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same binding as the SQL overload of SetControlData, but for a table the caller already
    ''' holds. It uses Sabitler.SabitText.Seciniz as the empty text and has no first-row option. dt
    ''' must contain ID and AD columns.
    ''' </summary>
    Public Sub SetLookUpEditData(dt As DataTable, ByRef nesne As DevExpress.XtraEditors.LookUpEdit, Optional ByVal varsayilan As Long = 0)
        nesne.Properties.DataSource = Nothing
        nesne.Properties.Columns.Clear()
        nesne.Properties.DataSource = dt
        nesne.Properties.DisplayMember = "AD"
        nesne.Properties.ValueMember = "ID"
        nesne.Properties.Columns.AddRange({
                                          New DevExpress.XtraEditors.Controls.LookUpColumnInfo("AD", "ID", 0, DevExpress.Utils.FormatType.Numeric, "", False, DevExpress.Utils.HorzAlignment.Far),
                                          New DevExpress.XtraEditors.Controls.LookUpColumnInfo("AD", "ID", 200, DevExpress.Utils.FormatType.None, "", True, DevExpress.Utils.HorzAlignment.Near)
                                          })
        If nesne.Properties.SearchMode <> DevExpress.XtraEditors.Controls.SearchMode.AutoComplete Then nesne.Properties.SearchMode = DevExpress.XtraEditors.Controls.SearchMode.AutoFilter
        nesne.Properties.NullText = Sabitler.SabitText.Seciniz
        nesne.Properties.Columns(1).Caption = Sabitler.Dil.Cevir(nesne.Properties.Columns(1).FieldName, False)
        If varsayilan <> 0 Then
            nesne.EditValue = varsayilan
        End If

    End Sub

    ''' <summary>
    ''' Binds a SearchLookUpEdit to dt and lets PopulateViewColumns build the popup grid from dt's
    ''' columns. Column 0 is hidden and column 1's caption is translated, so dt needs at least two
    ''' columns, with the one to hide first. A narrower table makes the index access throw to the
    ''' caller.
    ''' </summary>
    Public Sub SetSearchLookUpEditData(dt As DataTable, ByRef nesne As DevExpress.XtraEditors.SearchLookUpEdit, Optional ByVal varsayilan As Long = 0)
        nesne.Properties.DataSource = Nothing
        nesne.Properties.View.Columns.Clear()
        nesne.Properties.DataSource = dt
        nesne.Properties.DisplayMember = "AD"
        nesne.Properties.ValueMember = "ID"

        nesne.Properties.NullText = Sabitler.SabitText.Seciniz
        nesne.Properties.PopupFilterMode = DevExpress.XtraEditors.PopupFilterMode.Contains
        nesne.Properties.PopulateViewColumns()
        nesne.Properties.View.Columns(0).Visible = False
        nesne.Properties.View.Columns(1).Caption = Sabitler.Dil.Cevir(nesne.Properties.View.Columns(1).FieldName, False)
        If varsayilan <> 0 Then
            nesne.EditValue = varsayilan
        End If

    End Sub
    ''' <summary>
    ''' SQL variant that, unlike SetSearchLookUpEditData, translates every column caption and hides
    ''' column 0 plus every column whose name ends in _IDG. Example: columns ID, AD and GRUP_IDG
    ''' leave only AD visible.
    ''' </summary>
    Public Sub SetControlData(sql As String, ByRef nesne As DevExpress.XtraEditors.SearchLookUpEdit, Optional ByVal varsayilan As Long = 0)
        nesne.Properties.DataSource = GetDataTable(sql)
        nesne.Properties.DisplayMember = "AD"
        nesne.Properties.ValueMember = "ID"

        nesne.Properties.NullText = Sabitler.SabitText.Seciniz
        nesne.Properties.PopupFilterMode = DevExpress.XtraEditors.PopupFilterMode.Contains
        nesne.Properties.PopulateViewColumns()

        For i = 0 To nesne.Properties.View.Columns.Count - 1
            nesne.Properties.View.Columns(i).Caption = Sabitler.Dil.Cevir(nesne.Properties.View.Columns(i).FieldName, False)
            If i = 0 Then nesne.Properties.View.Columns(i).Visible = False
            If Right(nesne.Properties.View.Columns(i).FieldName, 4) = "_IDG" Then
                nesne.Properties.View.Columns(i).Visible = False
            End If
        Next

        If varsayilan <> 0 Then
            nesne.EditValue = varsayilan
        End If
    End Sub

    ''' <summary>
    ''' Binds a TreeListLookUpEdit to a query and builds a fresh TreeList on each call. AD is
    ''' displayed, ID is the value, and the hierarchy comes from the USTID parent column. A non-zero
    ''' varsayilan becomes the edit value. Otherwise, when ilkDegeriSec is set and the tree has
    ''' nodes, the first column of the table's first row is chosen.
    ''' </summary>
    Public Sub SetTreeListLookUpEditData(sql As String, ByRef nesne As DevExpress.XtraEditors.TreeListLookUpEdit, Optional ByVal varsayilan As Long = 0, Optional ByVal ilkDegeriSec As Boolean = False)
        Dim treeliste As New DevExpress.XtraTreeList.TreeList
        nesne = nesne
        nesne.Properties.DataSource = GetDataTable(sql)
        nesne.Properties.DisplayMember = "AD"
        nesne.Properties.ValueMember = "ID"
        nesne.Properties.NullText = Sabitler.SabitText.Seciniz

        nesne.Properties.TreeList = treeliste

        treeliste.ParentFieldName = "USTID"
        nesne.Properties.TreeList.Columns("AD").Caption = Sabitler.Dil.Cevir(nesne.Properties.TreeList.Columns("AD").FieldName, False)
        If varsayilan <> 0 Then
            nesne.EditValue = varsayilan
        Else
            If ilkDegeriSec AndAlso treeliste.Nodes.Count > 0 Then
                nesne.EditValue = CType(nesne.Properties.DataSource, DataTable).Rows(0)(0)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Runs a stored procedure and merges its rows into htbl, mapping the first column to the
    ''' second. htbl is not cleared, and keys already present, whether from earlier calls or earlier
    ''' rows, keep their value. Example: htbl holding 5 -&gt; A with rows (5, B) and (6, C) ends
    ''' with 5 -&gt; A and 6 -&gt; C. Failures are logged and leave whatever was merged before them.
    ''' </summary>
    Public Sub SetHashtableData(procedure As String, where As Hashtable, ByRef htbl As Hashtable)


        Using dbBaglan As New SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString)
            Try
                Using sqlCmd As New SqlClient.SqlCommand(procedure, dbBaglan)
                    sqlCmd.CommandTimeout = 0
                    sqlCmd.CommandType = CommandType.StoredProcedure
                    If IsNothing(where) = False Then
                        Dim hashEnum As IDictionaryEnumerator = where.GetEnumerator()
                        While hashEnum.MoveNext()
                            Dim entry As DictionaryEntry = DirectCast(hashEnum.Current, DictionaryEntry)
                            If InStr(entry.Key.ToString(), "TARIH", CompareMethod.Binary) > 0 Then
                                sqlCmd.Parameters.AddWithValue("@" + entry.Key.ToString(), DateTime.Parse(entry.Value.ToString()))
                            Else
                                sqlCmd.Parameters.AddWithValue("@" + entry.Key.ToString(), entry.Value)
                            End If
                        End While
                    End If
                    Using da As New SqlClient.SqlDataAdapter(sqlCmd)
                        Using dt As New DataTable
                            da.Fill(dt)
                            For Each row As DataRow In dt.Rows
                                If htbl.Contains(row(0)) = False Then
                                    htbl.Add(row(0), row(1))
                                End If

                            Next
                        End Using
                    End Using

                End Using
            Catch sqlEx As SqlClient.SqlException
                Sabitler.GetLog(GetType(DataBase).ToString).WriteError(procedure, sqlEx)
            Catch ex As Exception
                Sabitler.GetLog(GetType(DataBase).ToString).WriteError(procedure, ex)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Text-query version that empties htbl before reading, so the result reflects this query only;
    ''' for a duplicate key the first occurrence wins.
    ''' </summary>
    Public Sub SetHastable(sql As String, ByRef htbl As Hashtable)
        Using dbBaglan As New SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString)
            Try
                dbBaglan.Open()
                Using SqlCmd As New SqlClient.SqlCommand(sql, dbBaglan)
                    SqlCmd.CommandTimeout = 0
                    ' Clearing happens after the connection opens: a connection failure leaves
                    ' htbl as it was, whereas a failing query leaves it empty or partly filled.
                    htbl.Clear()
                    Using dr = SqlCmd.ExecuteReader()
                        While dr.Read
                            If htbl.Contains(dr.Item(0)) = False Then
                                htbl.Add(dr.Item(0), dr.Item(1))
                            End If
                        End While
                    End Using
                End Using
            Catch ex As SqlClient.SqlException
                Sabitler.GetLog(GetType(DataBase).ToString).WriteError(sql, ex)
            Catch ex As Exception
                Sabitler.GetLog(GetType(DataBase).ToString).WriteError(sql, ex)
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Needs ID, MX, AQ, SYBENO and TAKSIT_SAYISI columns and is keyed by the raw ID value. A
    ''' duplicate ID or a missing column throws and is logged, leaving only the rows read before it.
    ''' </summary>
    Public Sub SetHastablePosBilgi(sql As String, ByRef htbl As Hashtable)
        Using dbBaglan As New SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString)
            Try
                dbBaglan.Open()
                Using SqlCmd As New SqlClient.SqlCommand(sql, dbBaglan)
                    SqlCmd.CommandTimeout = 0
                    htbl.Clear()
                    Using dr = SqlCmd.ExecuteReader()
                        While dr.Read
                            ' Each field is converted with Sabitler.CInt_ and fallback 0, but the
                            ' key used at Add is the unconverted ID value, so lookups must use the
                            ' type the database returns.
                            Dim kayit As New PosBilgi With {
                                .Id = Sabitler.CInt_(dr("ID"), 0),
                                .Mx = Sabitler.CInt_(dr("MX"), 0),
                                .Aq = Sabitler.CInt_(dr("AQ"), 0),
                                .Sybeno = Sabitler.CInt_(dr("SYBENO"), 0),
                                .TaksitSayisi = Sabitler.CInt_(dr("TAKSIT_SAYISI"), 0)
}
                            htbl.Add(dr("ID"), kayit)
                        End While
                    End Using
                End Using
            Catch ex As SqlClient.SqlException
                Sabitler.GetLog(GetType(DataBase).ToString).WriteError(sql, ex)
            Catch ex As Exception
                Sabitler.GetLog(GetType(DataBase).ToString).WriteError(sql, ex)
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Keys htbl by the raw AQ column, with each value an AdId built from AD and ID. Add throws on
    ''' a repeated AQ value; the error is logged, and htbl, cleared first, keeps the rows read
    ''' before it.
    ''' </summary>
    Public Sub SetHastablePosId(sql As String, ByRef htbl As Hashtable)
        Using dbBaglan As New SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString)
            Try
                dbBaglan.Open()
                Using SqlCmd As New SqlClient.SqlCommand(sql, dbBaglan)
                    SqlCmd.CommandTimeout = 0
                    htbl.Clear()
                    Using dr = SqlCmd.ExecuteReader()
                        While dr.Read
                            Dim kayit As New AdId With {
                                .Ad = dr("AD").ToString,
                                .Id = Sabitler.Clng_(dr("ID"), 0L)
                            }
                            htbl.Add(dr("AQ"), kayit)
                        End While
                    End Using
                End Using
            Catch ex As SqlClient.SqlException
                Sabitler.GetLog(GetType(DataBase).ToString).WriteError(sql, ex)
            Catch ex As Exception
                Sabitler.GetLog(GetType(DataBase).ToString).WriteError(sql, ex)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Joins the trimmed first-column values into a bracketed, comma-separated list. Example: rows
    ''' "A " and "B" give "[A],[B]", the shape of a PIVOT column list in T-SQL. No rows, or a logged
    ''' failure, give an empty string.
    ''' </summary>
    Public Function PivotDegerver(sql As String) As String
        Using dbBaglan As New SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString)
            Try
                ' Assigning to the function name sets the return value, which the Catch blocks
                ' reset to an empty string.
                PivotDegerver = ""
                Using SqlCmd As New SqlClient.SqlCommand(sql, dbBaglan)
                    SqlCmd.CommandTimeout = 0
                    Using da As New SqlClient.SqlDataAdapter(SqlCmd)
                        Using dt As New DataTable
                            da.Fill(dt)
                            If IsNothing(dt) = False AndAlso dt.Rows.Count > 0 Then
                                For i = 0 To dt.Rows.Count - 1
                                    If i = 0 Then
                                        PivotDegerver = "[" + dt.Rows(i)(0).ToString.Trim + "]"
                                    Else
                                        PivotDegerver = PivotDegerver + ",[" + dt.Rows(i)(0).ToString.Trim + "]"
                                    End If
                                Next

                            End If
                        End Using

                    End Using
                End Using
            Catch ex As SqlClient.SqlException
                Sabitler.GetLog(GetType(DataBase).ToString).WriteError(sql, ex)
                PivotDegerver = ""
            Catch ex As Exception
                Sabitler.GetLog(GetType(DataBase).ToString).WriteError(sql, ex)
                PivotDegerver = ""
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Tells whether the LOCAL server runs on this computer. The host part of the data source,
    ''' before any instance name, must equal the machine name or be "."; other forms such as
    ''' localhost or an IP address give False, as does a missing LOCAL entry.
    ''' </summary>
    Public Function IsServer() As Boolean
        For Each setting As System.Configuration.ConnectionStringSettings In System.Configuration.ConfigurationManager.ConnectionStrings
            If setting.Name = "LOCAL" Then
                Dim conn As String = setting.ToString()
                Dim connectionSettings = New SqlClient.SqlConnectionStringBuilder(conn)
                ' Appending a backslash makes Split return at least two parts, so index 0 is the
                ' host even without an instance. Example: POSPC\SQLEXPRESS gives POSPC, and POSPC
                ' alone also gives POSPC.
                Dim configServer As String() = Split(connectionSettings.DataSource + "\", "\")

                If (configServer(0).Trim <> System.Windows.Forms.SystemInformation.ComputerName.ToString() AndAlso configServer(0).Trim <> ".") Then Exit For
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Backs up the LOCAL database to a zip file under d:\yedek, or under c:\yedek when no D: drive
    ''' exists, showing progress on a splash screen. The backup runs only when the data source host
    ''' equals this computer's name; unlike IsServer, "." is not accepted. Each backup gets its own
    ''' folder named after the database and the current time; the folder is zipped beside itself and
    ''' then deleted.
    ''' </summary>
    Public Sub SetBackup()
        Dim yedekYeri As String

        If My.Computer.FileSystem.DirectoryExists("d:\") Then
            yedekYeri = "d:\yedek"
            If My.Computer.FileSystem.DirectoryExists(yedekYeri) = False Then
                My.Computer.FileSystem.CreateDirectory(yedekYeri)
            End If

        Else
            yedekYeri = "c:\yedek"
            If My.Computer.FileSystem.DirectoryExists(yedekYeri) = False Then
                My.Computer.FileSystem.CreateDirectory(yedekYeri)
            End If

        End If

        For Each setting As System.Configuration.ConnectionStringSettings In System.Configuration.ConfigurationManager.ConnectionStrings
            If setting.Name = "LOCAL" Then
                Dim conn As String = setting.ToString()
                Dim connectionSettings = New SqlClient.SqlConnectionStringBuilder(conn)
                Dim configServer As String() = Split(connectionSettings.DataSource + "\", "\")
                If System.Windows.Forms.SystemInformation.ComputerName.ToString() = configServer(0) Then
                    Try
                        SplashScreenManagerr.OpenSplashScreen(Sabitler.Dil.Cevir("YEDEK_ALINIYOR", False))
                        ' The folder name is the database name followed by the current time as
                        ' text with spaces, dots, commas, colons and slashes removed. The result
                        ' depends on the culture's time format and changes each second, so
                        ' separate runs get separate folders.
                        Dim projeAd As String = connectionSettings.InitialCatalog & Date.Now.ToString.Replace(" ", "").Replace(".", "").Replace(",", "").Replace(":", "").Replace("\", "").Replace("/", "").Trim
                        If My.Computer.FileSystem.DirectoryExists(yedekYeri + "\" + projeAd) = False Then
                            My.Computer.FileSystem.CreateDirectory(yedekYeri + "\" + projeAd)
                        End If

                        Dim filePath As String = yedekYeri + "\" + projeAd + "\" + projeAd + ".bak"

                        Dim dosya As String = yedekYeri + "\" + projeAd

                        ' From here on yedekYeri holds the .bak path rather than the folder root;
                        ' the BACKUP statement and the existence check below use it.
                        yedekYeri = filePath

                        Application.DoEvents()
                        ' BACKUP DATABASE writes the file on the server's own disk, which is why
                        ' the method runs only when the server is this computer: the path it then
                        ' zips must be local. The connection uses Windows authentication against
                        ' master, independent of the credentials in LOCAL.
                        Using dbCon As New SqlClient.SqlConnection("Data Source=" + Trim(connectionSettings.DataSource) + ";Database=Master;integrated security=SSPI;")
                            dbCon.Open()
                            Using sqlCmd As New SqlClient.SqlCommand("backup database " + connectionSettings.InitialCatalog + " to disk='" + yedekYeri + "'", dbCon)
                                sqlCmd.CommandTimeout = 0
                                sqlCmd.ExecuteNonQuery()
                            End Using
                        End Using

                        ' The zip is made from the whole dated folder and written as folder.zip
                        ' next to it; the folder is deleted only after the archive is created.
                        If My.Computer.FileSystem.FileExists(yedekYeri) = True Then
                            SplashScreenManagerr.SetDescriptionSplashScreen(Sabitler.Dil.Cevir("YEDEK_SIKISTIRILIYOR", False))
                            System.IO.Compression.ZipFile.CreateFromDirectory(dosya, dosya + ".zip")
                            My.Computer.FileSystem.DeleteDirectory(dosya, FileIO.DeleteDirectoryOption.DeleteAllContents)

                            SplashScreenManagerr.SetDescriptionSplashScreen(Sabitler.Dil.Cevir("YEDEK_ALINDI", False))
                            SplashScreenManagerr.CloseSplashScreen()
                        End If

                    Catch ex As Exception
                        ' On any failure the failure text stays on the splash screen for 15
                        ' seconds, blocking the calling thread, before the screen closes.
                        SplashScreenManagerr.SetDescriptionSplashScreen(Sabitler.Dil.Cevir("YEDEK_ALINAMADI", False))
                        Threading.Thread.Sleep(15000)
                        SplashScreenManagerr.CloseSplashScreen()
                    End Try
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Reads the first column of the first result table into a List(Of T), adding each value as T.
    ''' Fill opens the connection itself. After a logged failure, including a value that can't be
    ''' converted, the returned list keeps the items added before it, and the method never returns
    ''' Nothing.
    ''' </summary>
    Public Function FillList(Of T)(ByRef sql As String) As List(Of T)
        Dim myList As List(Of T) = New List(Of T)
        Using dbBaglan As New SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString)
            Try
                Using da As New SqlClient.SqlDataAdapter(sql, dbBaglan)
                    Using ds As New DataSet
                        da.Fill(ds)
                        If IsNothing(ds) = False Then
                            ' A query that returns no result set makes Tables(0) throw, which is
                            ' logged and yields an empty list.
                            For i = 0 To ds.Tables(0).Rows.Count - 1
                                myList.Add(ds.Tables(0).Rows(i)(0))
                            Next
                        End If
                    End Using
                End Using

            Catch ex As SqlClient.SqlException
                Sabitler.GetLog(GetType(DataBase).ToString).WriteError(sql, ex)
            Catch ex As Exception
                Sabitler.GetLog(GetType(DataBase).ToString).WriteError(sql, ex)
            End Try
        End Using
        Return myList
    End Function
    ''' <summary>
    ''' Builds a dictionary from the first column: each value becomes a key of type T mapped to its
    ''' own text. Example: rows 7, 7 and 9 give 7 -&gt; "7" and 9 -&gt; "9", since repeated keys are
    ''' skipped. Failures are logged, and the entries added so far are returned.
    ''' </summary>
    Public Function GetDictionary(Of T)(ByRef sql As String) As Dictionary(Of T, String)
        Dim myList As New Dictionary(Of T, String)
        Using dbBaglan As New SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString)
            Try
                Using da As New SqlClient.SqlDataAdapter(sql, dbBaglan)
                    Using ds As New DataSet
                        da.Fill(ds)
                        If IsNothing(ds) = False Then
                            For i = 0 To ds.Tables(0).Rows.Count - 1
                                If myList.ContainsKey(ds.Tables(0).Rows(i)(0)) = False Then
                                    myList.Add(ds.Tables(0).Rows(i)(0), ds.Tables(0).Rows(i)(0).ToString)
                                End If
                            Next
                        End If
                    End Using
                End Using

            Catch ex As SqlClient.SqlException
                Sabitler.GetLog(GetType(DataBase).ToString).WriteError(sql, ex)
            Catch ex As Exception
                Sabitler.GetLog(GetType(DataBase).ToString).WriteError(sql, ex)
            End Try
        End Using
        Return myList
    End Function
End Class
