Imports System.IO
Imports System.Text.RegularExpressions
Imports DevExpress.XtraEditors
Imports P_POS.Mesajci
Imports P_POS.Schema
Imports System.Data.SqlClient

Partial Public Class LocalDataLayer
    Inherits LocalDataLayerBase
    Implements IDisposable
#Region "Veri"
    ''' <summary>
    ''' Text statements that run after all rows of Save or SaveCari, inside the same transaction. In
    ''' each one, the text FOREGEN_KEY_2 and FOREGEN_KEY is replaced with the saved ids before it
    ''' runs. Save empties the list when it ends, so each queued statement runs with one save only.
    ''' SaveCari also appends its own audit inserts to this list and removes them again when it
    ''' ends; the entries queued by callers stay for the next save.
    ''' </summary>
    Private _ekSorgular As New ArrayList
    ''' <summary>
    ''' Text statements that run before any row, inside the transaction. They get no FOREGEN_KEY
    ''' replacement because no id exists yet at that point. Filled by AddFirstRunSql.
    ''' </summary>
    Private _ekSorgularIlkCalisacak As New ArrayList()
    ''' <summary>
    ''' Hashtables queued by AddProcedure. Save runs each one as a stored procedure after the text
    ''' statements. Each must hold a PROCEDURE key with the procedure name, and every other key
    ''' becomes a parameter. SaveCari never reads this list.
    ''' </summary>
    Private _ekSorgularProcedure As New ArrayList()
    ''' <summary>
    ''' Result of the latest Save or SaveCari. It is replaced with a new KayitDurumu at the start of
    ''' each call, so it only ever describes the most recent save.
    ''' </summary>
    Private _hataDurumu As KayitDurumu

#End Region

#Region "Properties"

    ''' <summary>
    ''' Callers read this right after Save or SaveCari. On success, Id holds the first saved row's
    ''' id. On failure, Id is -1, Hatavarmi is set and the exception is stored.
    ''' </summary>
    Public ReadOnly Property KayitDurumu() As KayitDurumu
        Get
            Return _hataDurumu
        End Get
    End Property

    ''' <summary>
    ''' Largest number of image IDX values marked in one statement by ResimlerAlindi; longer lists
    ''' are split into chunks of this size.
    ''' </summary>
    Private Const ResimIsaretParcaBoyutu As Integer = 500

#End Region

    ''' <summary>
    ''' Fills two lookups from the barcode/name procedure. htbl maps a zero-based row number to the
    ''' trimmed BARKOD, and hangiKarta receives the trimmed AD values in the same order, so htbl key
    ''' n belongs to the (n+1)th name added. When the procedure returns no rows, both collections
    ''' are left untouched; otherwise both are cleared before refilling. Errors are only logged,
    ''' with tablo as the log label.
    ''' </summary>
    Public Sub AutoCompleteStringCollectionStokBarkod(ByRef htbl As Hashtable, ByRef hangiKarta As AutoCompleteStringCollection, tablo As String)
        Using lConnection = New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                lConnection.Open()
                ' CommandTimeout 0 lets the query run with no time limit; the command text is an
                ' EXEC statement run as plain text.
                Using lSqlCommand = New SqlCommand(_getAotoComplatePRodecureName(), lConnection)
                    lSqlCommand.CommandTimeout = 0
                    Using lDataReader = lSqlCommand.ExecuteReader()
                        ' Exit Try skips the clearing below, so an empty result keeps whatever the
                        ' collections held before; the Finally still closes the connection.
                        If Not lDataReader.HasRows Then Exit Try
                        hangiKarta.Clear()
                        htbl.Clear()
                        Dim tSayi = 0
                        While (lDataReader.Read())
                            ' Keying htbl by the running counter keeps keys unique even when the
                            ' same barcode appears on two rows.
                            htbl.Add(tSayi, lDataReader("BARKOD").ToString().Trim)
                            hangiKarta.Add(lDataReader("AD").ToString().Trim)
                            tSayi += 1
                        End While
                    End Using
                End Using
            Catch sx As SqlException
                Sabitler.GetLog(Me.GetType.Name).WriteError(tablo, sx)
            Catch ex As Exception
                Sabitler.GetLog(Me.GetType.Name).WriteError(tablo, ex)
            Finally
                lConnection.Close()
            End Try
        End Using

    End Sub

    ''' <summary>
    ''' Picks which barcode/name procedure to run from two settings. PosHizliVarsayilanBirim is
    ''' tested first, so when both it and PosRenkBeden are True the VARSAYILAN procedure wins. With
    ''' both False, plain POS_BARKOD_AD runs.
    ''' </summary>
    Private Function _getAotoComplatePRodecureName() As String
        Dim lReturn As String = "EXEC POS_BARKOD_AD"
        If Sabitler.PosHizliVarsayilanBirim = True Then Return "EXEC POS_BARKOD_AD_VARSAYILAN"
        If Sabitler.PosRenkBeden = True Then Return "EXEC POS_BARKOD_AD_RENK_BEDEN"
        Return lReturn
    End Function

    ''' <summary>
    ''' Saves one or two lists of row hashtables in a single transaction. Each row carries IS,
    ''' TABLO, ID, ALAN for deletes, and column values. The order inside the transaction is:
    ''' first-run queue, sqlDizisi, sqlDizisi2, the text queue, then queued procedures. Any
    ''' exception rolls back all of it. The outcome is left in KayitDurumu rather than returned, and
    ''' nerden only labels a failure.
    ''' </summary>
    Public Sub Save(sqlDizisi As ArrayList, nerden As String, Optional sqlDizisi2 As ArrayList = Nothing)
        _hataDurumu = New KayitDurumu
        ' lId takes the ID of the first insert or update row of sqlDizisi, and lId2 that of
        ' sqlDizisi2. Both replace FOREGEN_KEY markers in later rows and queued statements, and
        ' both stay 0 when their list has no such row.
        Dim lId As New Int64
        Dim lId2 As New Int64
        Using lConnection = New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                lConnection.Open()

                ' A transaction in a Using block that was neither committed nor rolled back is
                ' rolled back when it is disposed.
                Using lSqlTransaction = lConnection.BeginTransaction()
                    Try
                        Dim lIlkSorgu = ""

                        ' These run before any id is fetched, so they cannot use FOREGEN_KEY.
                        For Each lIlkSorgu In _ekSorgularIlkCalisacak
                            Using lSqlCommand = New SqlCommand(lIlkSorgu, lConnection, lSqlTransaction)
                                lSqlCommand.CommandType = CommandType.Text
                                lSqlCommand.ExecuteNonQuery()
                            End Using
                        Next


                        Dim lIlkKayit As Boolean = True
                        ' lIlkKayit is cleared only by insert or update rows, so when the list
                        ' starts with deletes, lId comes from the first non-delete row. A row
                        ' missing IS, TABLO or ID fails on ToString and rolls back the whole save.
                        For Each row As Hashtable In sqlDizisi
                            Dim lSql As String
                            ' Only an IS value of exactly "S" (case-sensitive) saves a row; any
                            ' other value, including "s", makes the row a delete.
                            If row.Item("IS").ToString = "S" Then
                                ' An empty or "0" ID means a new row, whose id is fetched through
                                ' GetSequnces on this same connection and transaction. Any other
                                ' ID means an update of that row.
                                If String.IsNullOrWhiteSpace(row.Item("ID").ToString) OrElse row.Item("ID").ToString = "0" Then
                                    'SEQUENCE=======================
                                    row.Item("ID") = Me.GetSequnces(row.Item("TABLO").ToString, lConnection, lSqlTransaction)
                                    'Daha önce Sequence e kaydedilmişse tekrar ver
                                    If Not IsNumeric(row.Item("ID")) OrElse Sabitler.Clng_(row.Item("ID")) = 0 Then
                                        ' GetSequnces returns 0 when its call fails, so one more
                                        ' attempt is made. A second 0 or non-numeric result
                                        ' throws, which rolls back everything already written.
                                        row.Item("ID") = Me.GetSequnces(row.Item("TABLO").ToString, lConnection, lSqlTransaction)
                                        If Not IsNumeric(row.Item("ID")) OrElse Sabitler.Clng_(row.Item("ID")) = 0 Then
                                            Throw New Exception("SEQUNCES=0")
                                        End If
                                    End If
                                    'SEQUENCE================================================================
                                    If lIlkKayit Then lId = Sabitler.Clng_(row.Item("ID").ToString)
                                    lIlkKayit = False
                                    Dim sql1, sql2 As String
                                    ' Every key except IS and TABLO becomes a column, including
                                    ' ID, so the new id is written explicitly. Both lists are
                                    ' built in the same loop, so column and parameter positions
                                    ' always line up even though Hashtable order is unspecified.
                                    sql1 = "INSERT INTO " & row.Item("TABLO").ToString & "("
                                    sql2 = " VALUES ("
                                    For Each kd As DictionaryEntry In row

                                        If kd.Key.ToString <> "IS" And kd.Key.ToString <> "TABLO" Then
                                            sql1 = sql1 & kd.Key.ToString & ","
                                            sql2 = sql2 & "@" & kd.Key.ToString & ","
                                        End If
                                    Next
                                    ' Mid drops the trailing comma of each list. Example: keys ID
                                    ' and AD on table T give "INSERT INTO T(ID,AD," and " VALUES
                                    ' (@ID,@AD,", which become "INSERT INTO T(ID,AD)VALUES
                                    ' (@ID,@AD)".
                                    lSql = Mid(sql1.Trim, 1, sql1.Trim.Length - 1) & ")" & Mid(sql2.Trim, 1, sql2.Trim.Length - 1) & ")"

                                Else
                                    ' An existing ID also sets lId when it is the first row, so
                                    ' later rows can point at an updated parent through
                                    ' FOREGEN_KEY just as with a new one.
                                    If lIlkKayit Then lId = Sabitler.Clng_(row.Item("ID").ToString)
                                    lIlkKayit = False
                                    ' ID is left out of SET and used only in WHERE, so an update
                                    ' never changes the key. Example: keys ID, IS, TABLO and AD on
                                    ' table T give "UPDATE T SET AD=@AD WHERE ID=@ID".
                                    lSql = "UPDATE " & row.Item("TABLO").ToString & " SET "
                                    For Each kd As DictionaryEntry In row
                                        If kd.Key.ToString <> "ID" And kd.Key.ToString <> "IS" And kd.Key.ToString <> "TABLO" Then
                                            lSql = lSql & kd.Key.ToString & "=@" & kd.Key.ToString & ","
                                        End If
                                    Next

                                    lSql = Mid(lSql.Trim, 1, lSql.Trim.Length - 1) & " WHERE ID=@ID"

                                End If
                            Else
                                ' Deletes match the column named by ALAN against the row's ID
                                ' value, so one delete row may remove several rows at once.
                                lSql = "DELETE FROM " & row.Item("TABLO").ToString & " WHERE " & row.Item("ALAN").ToString & "=@ID"
                            End If
                            Using lSqlCommand = New SqlCommand(lSql, lConnection, lSqlTransaction)
                                lSqlCommand.CommandType = CommandType.Text
                                ' Parameters are created only for columns that both exist in the
                                ' schema from Schema.GetSchemaLocal and appear as row keys. Every
                                ' key used in the statement text must therefore be a real column
                                ' of TABLO.
                                Dim lsch As IList(Of SchemaType) = Schema.GetSchemaLocal(row.Item("TABLO").ToString)
                                For Each sch As SchemaType In lsch
                                    If row.ContainsKey(sch.COLUMN_NAME) Then
                                        ' Boolean values are rewritten as 1 or 0 in the caller's
                                        ' own hashtable, so the caller sees the converted values
                                        ' after the save.
                                        If sch.DATA_TYPE = "bit" AndAlso Not IsNothing(row.Item(sch.COLUMN_NAME)) Then
                                            If row.Item(sch.COLUMN_NAME).ToString = "True" Then
                                                row.Item(sch.COLUMN_NAME) = 1
                                            ElseIf row.Item(sch.COLUMN_NAME).ToString = "False" Then
                                                row.Item(sch.COLUMN_NAME) = 0
                                            End If
                                        End If

                                        Dim lVal As String
                                        ' A key present with a Nothing value is sent as an empty
                                        ' string, which the numeric rule below turns into "0".
                                        If Not IsNothing(row.Item(sch.COLUMN_NAME)) Then
                                            lVal = row.Item(sch.COLUMN_NAME).ToString
                                        Else
                                            lVal = String.Empty
                                        End If

                                        ' Only a value exactly equal to FOREGEN_KEY is replaced,
                                        ' so a row can point at the id of an earlier row in this
                                        ' list. Rows that come before that id was set receive 0.
                                        If lVal = "FOREGEN_KEY" Then lVal = lId.ToString
                                        'control schema 
                                        If Utility.Util.IsNumericSqlType(sch.DATA_TYPE) Then
                                            ' Numeric columns never receive text: any non-numeric
                                            ' value, including an empty one, is sent as "0".
                                            If Not IsNumeric(lVal) Then lVal = "0"
                                        Else
                                            ' Text columns are cut to their declared size and
                                            ' trimmed; date and datetime are never cut. Example:
                                            ' size 10 and value "ABCDEFGHIJKLM" sends
                                            ' "ABCDEFGHIJ". A size of zero or less leaves the
                                            ' value whole.
                                            If sch.DATA_TYPE <> "date" And sch.DATA_TYPE <> "datetime" And IsNumeric(sch.COLUM_SIZE) Then
                                                If lVal.Length > Sabitler.CInt_(sch.COLUM_SIZE) And Sabitler.CInt_(sch.COLUM_SIZE) > 0 Then
                                                    lVal = Mid(lVal.ToString, 1, Sabitler.CInt_(sch.COLUM_SIZE)).Trim()
                                                End If
                                            End If
                                        End If
                                        DataUtil.AddParameter(row, lSqlCommand, sch.COLUMN_NAME, sch.DATA_TYPE, lVal)
                                    End If
                                Next
                                lSqlCommand.ExecuteNonQuery()
                            End Using
                        Next
                        ' The second list follows the same rules but keeps its own first id in
                        ' lId2. Its values can reference either list through FOREGEN_KEY_2 or
                        ' FOREGEN_KEY.
                        If Not IsNothing(sqlDizisi2) Then
                            If sqlDizisi2.Count > 0 Then
                                Dim lIlkKayit2 As Boolean = True
                                For Each row As Hashtable In sqlDizisi2
                                    Dim lSql As String
                                    If row.Item("IS").ToString = "S" Then
                                        If String.IsNullOrWhiteSpace(row.Item("ID").ToString) OrElse row.Item("ID").ToString = "0" Then
                                            'SEQUENCE=======================
                                            row.Item("ID") = Me.GetSequnces(row.Item("TABLO").ToString, lConnection, lSqlTransaction)
                                            'Daha önce Sequence e kaydedilmişse tekrar ver
                                            If Not IsNumeric(row.Item("ID")) OrElse Sabitler.Clng_(row.Item("ID")) = 0 Then
                                                row.Item("ID") = Me.GetSequnces(row.Item("TABLO").ToString, lConnection, lSqlTransaction)
                                                If Not IsNumeric(row.Item("ID")) OrElse Sabitler.Clng_(row.Item("ID")) = 0 Then
                                                    Throw New Exception("SEQUNCES=0")
                                                End If
                                            End If
                                            'SEQUENCE================================================================
                                            If lIlkKayit2 Then lId2 = Sabitler.Clng_(row.Item("ID").ToString)
                                            lIlkKayit2 = False
                                            Dim sql1, sql2 As String
                                            sql1 = "INSERT INTO " & row.Item("TABLO").ToString & "("
                                            sql2 = " VALUES ("
                                            For Each kd As DictionaryEntry In row

                                                If kd.Key.ToString <> "IS" And kd.Key.ToString <> "TABLO" Then
                                                    sql1 = sql1 & kd.Key.ToString & ","
                                                    sql2 = sql2 & "@" & kd.Key.ToString & ","
                                                End If
                                            Next
                                            lSql = Mid(sql1.Trim, 1, sql1.Trim.Length - 1) & ")" & Mid(sql2.Trim, 1, sql2.Trim.Length - 1) & ")"

                                        Else
                                            If lIlkKayit2 Then lId2 = Sabitler.Clng_(row.Item("ID").ToString)
                                            lIlkKayit2 = False
                                            lSql = "UPDATE " & row.Item("TABLO").ToString & " SET "
                                            For Each kd As DictionaryEntry In row
                                                If kd.Key.ToString <> "ID" And kd.Key.ToString <> "IS" And kd.Key.ToString <> "TABLO" Then
                                                    lSql = lSql & kd.Key.ToString & "=@" & kd.Key.ToString & ","
                                                End If
                                            Next

                                            lSql = Mid(lSql.Trim, 1, lSql.Trim.Length - 1) & " WHERE ID=@ID"

                                        End If
                                    Else
                                        lSql = "DELETE FROM " & row.Item("TABLO").ToString & " WHERE " & row.Item("ALAN").ToString & "=@ID"
                                    End If
                                    Using lSqlCommand = New SqlCommand(lSql, lConnection, lSqlTransaction)
                                        lSqlCommand.CommandType = CommandType.Text
                                        Dim lsch As IList(Of SchemaType) = Schema.GetSchemaLocal(row.Item("TABLO").ToString)
                                        For Each sch As SchemaType In lsch
                                            If row.ContainsKey(sch.COLUMN_NAME) Then
                                                If sch.DATA_TYPE = "bit" AndAlso Not IsNothing(row.Item(sch.COLUMN_NAME)) Then
                                                    If row.Item(sch.COLUMN_NAME).ToString = "True" Then
                                                        row.Item(sch.COLUMN_NAME) = 1
                                                    ElseIf row.Item(sch.COLUMN_NAME).ToString = "False" Then
                                                        row.Item(sch.COLUMN_NAME) = 0
                                                    End If
                                                End If

                                                Dim lVal As String
                                                If Not IsNothing(row.Item(sch.COLUMN_NAME)) Then
                                                    lVal = row.Item(sch.COLUMN_NAME).ToString
                                                Else
                                                    lVal = String.Empty
                                                End If

                                                ' Both markers are checked against the whole value,
                                                ' so their order here does not matter; a value equal
                                                ' to FOREGEN_KEY_2 becomes lId2.
                                                If lVal = "FOREGEN_KEY_2" Then lVal = lId2.ToString
                                                If lVal = "FOREGEN_KEY" Then lVal = lId.ToString
                                                'control schema 
                                                If Utility.Util.IsNumericSqlType(sch.DATA_TYPE) Then
                                                    If Not IsNumeric(lVal) Then lVal = "0"
                                                Else
                                                    If sch.DATA_TYPE <> "date" And sch.DATA_TYPE <> "datetime" And IsNumeric(sch.COLUM_SIZE) Then
                                                        If lVal.Length > Sabitler.CInt_(sch.COLUM_SIZE) And Sabitler.CInt_(sch.COLUM_SIZE) > 0 Then
                                                            lVal = Mid(lVal.ToString, 1, Sabitler.CInt_(sch.COLUM_SIZE)).Trim()
                                                        End If
                                                    End If
                                                End If
                                                DataUtil.AddParameter(row, lSqlCommand, sch.COLUMN_NAME, sch.DATA_TYPE, lVal)
                                            End If
                                        Next
                                        lSqlCommand.ExecuteNonQuery()
                                    End Using
                                Next

                            End If
                        End If
                        Dim lekSorgu As String

                        ' FOREGEN_KEY_2 must be replaced before FOREGEN_KEY because the shorter
                        ' marker is a prefix of the longer one. Example with lId 42 and lId2 7:
                        ' "WHERE A=FOREGEN_KEY_2" becomes "WHERE A=7". Replacing the shorter
                        ' marker first would produce "WHERE A=42_2".
                        For Each lekSorgu In _ekSorgular
                            Using lSqlCommand = New SqlCommand(lekSorgu.Replace("FOREGEN_KEY_2", lId2.ToString).Replace("FOREGEN_KEY", lId.ToString), lConnection, lSqlTransaction)
                                lSqlCommand.CommandType = CommandType.Text
                                lSqlCommand.ExecuteNonQuery()
                            End Using
                        Next

                        ' Each queued item must be a Hashtable, or the loop throws and the save
                        ' rolls back.
                        If Not IsNothing(_ekSorgularProcedure) Then
                            If _ekSorgularProcedure.Count > 0 Then

                                For Each ht As Hashtable In _ekSorgularProcedure
                                    ' The PROCEDURE entry supplies the command text; with
                                    ' CommandType.StoredProcedure the parameters are bound by
                                    ' name.
                                    Using lSqlCommand = New SqlCommand(ht.Item("PROCEDURE"), lConnection, lSqlTransaction)
                                        lSqlCommand.CommandType = CommandType.StoredProcedure
                                        ' kd is a copy of the entry, so assigning Value changes
                                        ' only what is sent as the parameter. The queued hashtable
                                        ' keeps its marker.
                                        For Each kd As DictionaryEntry In ht
                                            If kd.Value.ToString = "FOREGEN_KEY_2" Then
                                                kd.Value = lId2
                                            End If
                                            If kd.Value.ToString = "FOREGEN_KEY" Then
                                                kd.Value = lId
                                            End If
                                            Select Case kd.Key.ToString
                                                Case "PROCEDURE"
                                                    ' Continue For skips the PROCEDURE key so the name
                                                    ' is not sent as a parameter.
                                                    Continue For
                                                Case Else
                                                    ' Keys containing TARIH (case-sensitive, binary
                                                    ' compare) are converted with
                                                    ' Utility.Util.DateTimeParse before being sent.
                                                    ' Other values go in as they are, and AddWithValue
                                                    ' infers the SQL type from the .NET value.
                                                    If InStr(kd.Key.ToString, "TARIH", CompareMethod.Binary) > 0 Then
                                                        lSqlCommand.Parameters.AddWithValue("@" & kd.Key.ToString, Utility.Util.DateTimeParse(kd.Value.ToString))
                                                    Else
                                                        lSqlCommand.Parameters.AddWithValue("@" & kd.Key.ToString, kd.Value)
                                                    End If
                                            End Select
                                        Next
                                        lSqlCommand.ExecuteNonQuery()
                                    End Using
                                Next
                            End If
                        End If

                        ' The id is published only after Commit, so a failed save never exposes an
                        ' id that was rolled back.
                        lSqlTransaction.Commit()
                        _hataDurumu.Id = lId
                    Catch sx As SqlException
                        ' A SqlException is stored apart from other exceptions so callers can
                        ' inspect the SQL error. The numbers 1 to 5 passed to WriteError show
                        ' which catch logged.
                        _hataDurumu.Id = -1
                        _hataDurumu.Hatavarmi = True
                        _hataDurumu.SqlException = sx
                        _hataDurumu.Nerden = nerden & "-Save"

                        Sabitler.GetLog(Me.GetType.Name).WriteError(1.ToString, sx)

                        Try
                            ' Rollback sits in its own Try because it can fail on a broken
                            ' connection, and that failure must not replace the error already
                            ' stored.
                            lSqlTransaction.Rollback()
                        Catch ex As Exception
                            Sabitler.GetLog(Me.GetType.Name).WriteError(2.ToString, ex)
                        End Try
                    Catch ex As Exception
                        _hataDurumu.Id = -1
                        _hataDurumu.Hatavarmi = True
                        _hataDurumu.Exception = ex
                        _hataDurumu.Nerden = nerden & "-Save"
                        Sabitler.GetLog(Me.GetType.Name).WriteError(3.ToString, ex)

                        Try
                            lSqlTransaction.Rollback()
                        Catch exp As Exception
                            Sabitler.GetLog(Me.GetType.Name).WriteError(4.ToString, exp)
                        End Try
                    Finally
                        ' What was queued belongs to this save alone, committed or rolled back,
                        ' so a later save on this instance does not run it again.
                        _ekSorgularIlkCalisacak.Clear()
                        _ekSorgular.Clear()
                        _ekSorgularProcedure.Clear()
                        lConnection.Close()
                    End Try
                End Using
            Catch ex As Exception
                ' Reached when the connection cannot be opened or the transaction cannot begin.
                ' Only this path shows the user the connection-problem message.
                _hataDurumu.Id = -1
                _hataDurumu.Hatavarmi = True
                _hataDurumu.Exception = ex
                _hataDurumu.Nerden = nerden & "-Save"
                Sabitler.GetLog(Me.GetType.Name).WriteError(5.ToString, ex)
                Sabitler.Msg.ShowMessage(MesajTuru.SQL_BALANTISORUNU)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Saves one list like Save, but takes ids from GetSequncesCari. For every row it queues an
    ''' audit insert into SEQUNCES_DEGISIKLIK with ISLEM 1 for insert, 2 for update and 3 for
    ''' delete, plus the user and PC. These go through AddSql, so they run after all rows in the
    ''' same transaction. There is no second list and no FOREGEN_KEY_2, and queued procedures are
    ''' not run.
    ''' </summary>
    Public Sub SaveCari(sqlDizisi As ArrayList)
        _hataDurumu = New KayitDurumu
        Dim lEkSayisi As Integer = _ekSorgular.Count
        Dim lId As New Int64
        Using lConnection = New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                lConnection.Open()

                ' The transaction is not in a Using block here. It ends through Commit or the
                ' Rollback in the catch blocks, and the connection closes in Finally.
                Dim lSqlTransaction As SqlTransaction = lConnection.BeginTransaction()
                Try
                    Dim lIlkSorgu = ""

                    For Each lIlkSorgu In _ekSorgularIlkCalisacak
                        Using lSqlCommand = New SqlCommand(lIlkSorgu, lConnection, lSqlTransaction)
                            lSqlCommand.CommandType = CommandType.Text
                            lSqlCommand.ExecuteNonQuery()
                        End Using
                    Next


                    Dim lIlkKayit As Boolean = True
                    For Each row As Hashtable In sqlDizisi
                        Dim lSql As String
                        If row.Item("IS").ToString = "S" Then
                            If String.IsNullOrWhiteSpace(row.Item("ID").ToString) OrElse row.Item("ID").ToString = "0" Then
                                'SEQUENCE=======================
                                row.Item("ID") = Me.GetSequncesCari(row.Item("TABLO").ToString, lConnection, lSqlTransaction)
                                'Daha önce Sequence e kaydedilmişse tekrar ver
                                If Not IsNumeric(row.Item("ID")) OrElse Sabitler.Clng_(row.Item("ID")) = 0 Then
                                    row.Item("ID") = Me.GetSequncesCari(row.Item("TABLO").ToString, lConnection, lSqlTransaction)
                                    If Not IsNumeric(row.Item("ID")) OrElse Sabitler.Clng_(row.Item("ID")) = 0 Then
                                        Throw New Exception("SEQUNCES=0")
                                    End If
                                End If
                                'SEQUENCE================================================================
                                If lIlkKayit Then lId = Sabitler.Clng_(row.Item("ID").ToString)
                                lIlkKayit = False
                                Dim sql1, sql2 As String
                                sql1 = "INSERT INTO " & row.Item("TABLO").ToString & "("
                                sql2 = " VALUES ("
                                For Each kd As DictionaryEntry In row

                                    If kd.Key.ToString <> "IS" And kd.Key.ToString <> "TABLO" Then
                                        sql1 = sql1 & kd.Key.ToString & ","
                                        sql2 = sql2 & "@" & kd.Key.ToString & ","
                                    End If
                                Next
                                lSql = Mid(sql1.Trim, 1, sql1.Trim.Length - 1) & ")" & Mid(sql2.Trim, 1, sql2.Trim.Length - 1) & ")"

                                ' Queued after the new id is assigned, so the audit row records
                                ' the final id. It executes only once the row loop finishes, in
                                ' the loop below.
                                AddSql("INSERT INTO SEQUNCES_DEGISIKLIK (SEQUNCES,ISLEM,KULLANICI,KOD_PC)VALUES(" & row.Item("ID").ToString & ",1," & Sabitler.Kullanici & "," & Sabitler.PcId & ")")

                            Else
                                If lIlkKayit Then lId = Sabitler.Clng_(row.Item("ID").ToString)
                                lIlkKayit = False
                                lSql = "UPDATE " & row.Item("TABLO").ToString & " SET "
                                For Each kd As DictionaryEntry In row
                                    If kd.Key.ToString <> "ID" And kd.Key.ToString <> "IS" And kd.Key.ToString <> "TABLO" Then
                                        lSql = lSql & kd.Key.ToString & "=@" & kd.Key.ToString & ","
                                    End If
                                Next

                                lSql = Mid(lSql.Trim, 1, lSql.Trim.Length - 1) & " WHERE ID=@ID"
                                AddSql("INSERT INTO SEQUNCES_DEGISIKLIK (SEQUNCES,ISLEM,KULLANICI,KOD_PC)VALUES(" & row.Item("ID").ToString & ",2," & Sabitler.Kullanici & "," & Sabitler.PcId & ")")

                            End If
                        Else
                            lSql = "DELETE FROM " & row.Item("TABLO").ToString & " WHERE " & row.Item("ALAN").ToString & "=@ID"
                            ' Delete audits also store TABLO and ALAN, with single quotes doubled
                            ' so that names containing a quote stay valid literals.
                            AddSql("INSERT INTO SEQUNCES_DEGISIKLIK (SEQUNCES,ISLEM,KULLANICI,KOD_PC,TABLO,ALAN)VALUES(" & row.Item("ID").ToString & ",3," & Sabitler.Kullanici & "," & Sabitler.PcId & ",'" & row.Item("TABLO").ToString.Replace("'", "''") & "','" & row.Item("ALAN").ToString.Replace("'", "''") & "')")
                        End If
                        Using lSqlCommand = New SqlCommand(lSql, lConnection, lSqlTransaction)
                            lSqlCommand.CommandType = CommandType.Text
                            Dim lsch As IList(Of SchemaType) = Schema.GetSchemaLocal(row.Item("TABLO").ToString)
                            For Each sch As SchemaType In lsch
                                If row.ContainsKey(sch.COLUMN_NAME) Then
                                    If sch.DATA_TYPE = "bit" AndAlso Not IsNothing(row.Item(sch.COLUMN_NAME)) Then
                                        If row.Item(sch.COLUMN_NAME).ToString = "True" Then
                                            row.Item(sch.COLUMN_NAME) = 1
                                        ElseIf row.Item(sch.COLUMN_NAME).ToString = "False" Then
                                            row.Item(sch.COLUMN_NAME) = 0
                                        End If
                                    End If

                                    Dim lVal As String
                                    If Not IsNothing(row.Item(sch.COLUMN_NAME)) Then
                                        lVal = row.Item(sch.COLUMN_NAME).ToString
                                    Else
                                        lVal = String.Empty
                                    End If

                                    If lVal = "FOREGEN_KEY" Then lVal = lId.ToString
                                    'control schema 
                                    If Utility.Util.IsNumericSqlType(sch.DATA_TYPE) Then
                                        If Not IsNumeric(lVal) Then lVal = "0"
                                    Else
                                        If sch.DATA_TYPE <> "date" And sch.DATA_TYPE <> "datetime" And IsNumeric(sch.COLUM_SIZE) Then
                                            If lVal.Length > Sabitler.CInt_(sch.COLUM_SIZE) And Sabitler.CInt_(sch.COLUM_SIZE) > 0 Then
                                                lVal = Mid(lVal.ToString, 1, Sabitler.CInt_(sch.COLUM_SIZE)).Trim()
                                            End If
                                        End If
                                    End If
                                    DataUtil.AddParameter(row, lSqlCommand, sch.COLUMN_NAME, sch.DATA_TYPE, lVal)

                                End If
                            Next
                            lSqlCommand.ExecuteNonQuery()
                        End Using
                    Next

                    ' The upper bound is read once when the loop starts, and by then it covers
                    ' every audit insert queued by the rows above. Only FOREGEN_KEY is replaced
                    ' here.
                    For i = 0 To _ekSorgular.Count - 1
                        Using lSqlCommand = New SqlCommand(_ekSorgular(i).ToString.Replace("FOREGEN_KEY", lId.ToString), lConnection, lSqlTransaction)
                            lSqlCommand.CommandType = CommandType.Text
                            lSqlCommand.ExecuteNonQuery()
                        End Using
                    Next
                    lSqlTransaction.Commit()
                    _hataDurumu.Id = lId
                Catch sx As SqlException
                    _hataDurumu.Id = -1
                    _hataDurumu.Hatavarmi = True
                    _hataDurumu.SqlException = sx
                    ' Nerden is fixed here, unlike Save, which prefixes the caller's label.
                    _hataDurumu.Nerden = "Cari Kayti"
                    Sabitler.GetLog(Me.GetType.Name).WriteError(1.ToString, sx)

                    Try
                        lSqlTransaction.Rollback()
                    Catch ex As Exception
                        Sabitler.GetLog(Me.GetType.Name).WriteError(2.ToString, ex)
                    End Try
                Catch ex As Exception
                    _hataDurumu.Id = -1
                    _hataDurumu.Hatavarmi = True
                    _hataDurumu.Exception = ex
                    _hataDurumu.Nerden = "Cari Kayti"
                    Sabitler.GetLog(Me.GetType.Name).WriteError(3.ToString, ex)

                    Try
                        lSqlTransaction.Rollback()
                    Catch exp As Exception
                        Sabitler.GetLog(Me.GetType.Name).WriteError(4.ToString, exp)
                    End Try
                Finally
                    _ekSorgular.RemoveRange(lEkSayisi, _ekSorgular.Count - lEkSayisi)
                    lConnection.Close()
                End Try
            Catch ex As Exception
                _hataDurumu.Id = -1
                _hataDurumu.Hatavarmi = True
                _hataDurumu.Exception = ex
                _hataDurumu.Nerden = "Cari Kayti"
                Sabitler.GetLog(Me.GetType.Name).WriteError(5.ToString, ex)
                Sabitler.Msg.ShowMessage(MesajTuru.SQL_BALANTISORUNU)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Chooses the id source for SaveCari. With HasEszamanlama set it uses the same procedure as
    ''' Save; otherwise it calls SEQUENS_VER through GetSequncesId.
    ''' </summary>
    Private Function GetSequncesCari(tablo As String, connection As SqlConnection, sqlTran As SqlTransaction) As Int64
        If Sabitler.HasEszamanlama Then
            Return GetSequnces(tablo, connection, sqlTran)
        Else
            Return GetSequncesId(tablo, connection, sqlTran)
        End If
    End Function

    ''' <summary>
    ''' Runs SEQUENS_VER_POS on the caller's connection and transaction, which SqlClient requires
    ''' once a transaction is open on that connection. The table name goes in as a parameter, and
    ''' the PC id is appended to the text. Any failure is logged and yields 0 (Nothing for Int64).
    ''' Save treats that as a failed allocation and retries once.
    ''' </summary>
    Private Function GetSequnces(tablo As String, connection As SqlConnection, sqlTran As SqlTransaction) As Int64
        Try
            Using lSqlCommand = New SqlCommand("EXEC SEQUENS_VER_POS @TABLO = @TABLO,@KOD_PC =" & Sabitler.PcId, connection, sqlTran)
                lSqlCommand.CommandTimeout = 0
                lSqlCommand.Parameters.AddWithValue("@TABLO", tablo)
                Dim sc = lSqlCommand.ExecuteScalar()
                Return Sabitler.Clng_(sc)
            End Using
        Catch ex As Exception
            Sabitler.GetLog(Me.GetType.Name).WriteError(tablo, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same as GetSequnces but calls SEQUENS_VER. It also returns 0 on failure, which SaveCari
    ''' retries once.
    ''' </summary>
    Private Function GetSequncesId(tablo As String, connection As SqlConnection, sqlTran As SqlTransaction) As Int64
        Try
            Using lSqlCommand = New SqlCommand("EXEC SEQUENS_VER @TABLO = @TABLO,@KOD_PC =" & Sabitler.PcId, connection, sqlTran)
                lSqlCommand.CommandTimeout = 0
                lSqlCommand.Parameters.AddWithValue("@TABLO", tablo)
                Dim sc = lSqlCommand.ExecuteScalar()
                Return Sabitler.Clng_(sc)
            End Using
        Catch ex As Exception
            Sabitler.GetLog(Me.GetType.Name).WriteError(tablo, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Queues a Hashtable for the next Save; see _ekSorgularProcedure for its required keys.
    ''' </summary>
    Public Sub AddProcedure(gelen As Object)
        _ekSorgularProcedure.Add(gelen)
    End Sub

    ''' <summary>
    ''' Queues text SQL to run after the rows of the next Save or SaveCari; FOREGEN_KEY markers in
    ''' it are replaced with the saved id.
    ''' </summary>
    Public Sub AddSql(gelen As String)
        _ekSorgular.Add(gelen)
    End Sub

    ''' <summary>
    ''' Queues text SQL to run before any row of the next save, inside the same transaction.
    ''' </summary>
    Public Sub AddFirstRunSql(sqlString As String)
        _ekSorgularIlkCalisacak.Add(sqlString)
    End Sub

    ''' <summary>
    ''' Loads an image from RESIM into the control's background. sira 0 means no SIRA filter, so
    ''' ExecuteScalar returns the RESIM of the first matching row; any other sira selects that
    ''' position. No matching row clears the background image.
    ''' </summary>
    Public Sub PictureToForm(kartid As Long, ByRef pictureEdit As PictureEdit, Optional sira As Integer = 0)
        Using conn = New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                Dim strSQL As String
                If sira = 0 Then
                    strSQL = "SELECT RESIM FROM RESIM  WHERE ID=" & kartid
                Else
                    strSQL = "SELECT RESIM FROM RESIM  WHERE ID=" & kartid & " AND SIRA =" & sira
                End If
                conn.Open()

                Using sqlCmd = New SqlCommand(strSQL, conn)
                    ' ExecuteScalar returns Nothing when no row matches, and DirectCast passes
                    ' that through. A NULL RESIM comes back as DBNull, fails the cast and lands in
                    ' the catch.
                    Dim recordObject = DirectCast(sqlCmd.ExecuteScalar(), Byte())
                    If Not IsNothing(recordObject) Then
                        Using memoryStream = New MemoryStream(recordObject, 0, recordObject.Length)
                            memoryStream.Write(recordObject, 0, recordObject.Length)
                            memoryStream.Position = 0
                            Using img As Image = Image.FromStream(memoryStream, True)
                                pictureEdit.BackgroundImage = New Bitmap(img)
                            End Using
                        End Using
                    Else
                        pictureEdit.BackgroundImage = Nothing
                    End If
                End Using

            Catch sx As SqlException
                ' On failure the error is logged and the control's Image and background image are cleared.
                Sabitler.GetLog(Me.GetType.Name).WriteError(sx)
                pictureEdit.Image = Nothing
                pictureEdit.BackgroundImage = Nothing
            Catch ex As Exception
                Sabitler.GetLog(Me.GetType.Name).WriteError(ex)
                pictureEdit.Image = Nothing
                pictureEdit.BackgroundImage = Nothing
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Same lookup as PictureToForm without a SIRA filter, but the picture goes into the control's
    ''' Image rather than its background. Missing rows and failures clear Image.
    ''' </summary>
    Public Sub PictureToFormKullanici(kartid As Long, ByRef pictureEdit As PictureEdit)
        Using conn = New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                Dim strSQL As String
                strSQL = "SELECT RESIM FROM RESIM  WHERE ID=" & kartid

                conn.Open()

                Using sqlCmd = New SqlCommand(strSQL, conn)
                    Dim recordObject = DirectCast(sqlCmd.ExecuteScalar(), Byte())
                    If Not IsNothing(recordObject) Then
                        Using memoryStream = New MemoryStream(recordObject, 0, recordObject.Length)
                            memoryStream.Write(recordObject, 0, recordObject.Length)
                            memoryStream.Position = 0
                            Using img As Image = Image.FromStream(memoryStream, True)
                                pictureEdit.Image = New Bitmap(img)
                            End Using
                        End Using
                    Else
                        pictureEdit.Image = Nothing
                    End If
                End Using

            Catch sx As SqlException
                Sabitler.GetLog(Me.GetType.Name).WriteError(sx)
                pictureEdit.Image = Nothing
            Catch ex As Exception
                Sabitler.GetLog(Me.GetType.Name).WriteError(ex)
                pictureEdit.Image = Nothing
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Writes every RESIM row with a negative ID to the REKLAM_RESIM folder under the startup path,
    ''' named REKLAM plus the ID, so ID -3 becomes REKLAM-3.jpg. FileMode.Create overwrites existing
    ''' files. Every error is swallowed: a failure stops the export at that row with no message, and
    ''' files already written stay.
    ''' </summary>
    Public Sub ResimReklam()
        Using lConn = New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                lConn.Open()
                Using da As New SqlDataAdapter("SELECT ID,RESIM FROM RESIM  WHERE ID<0", lConn)
                    Using dt As New DataTable()
                        da.Fill(dt)
                        For Each row As DataRow In dt.Rows
                            Dim data As Byte() = TryCast(row("RESIM"), Byte())
                            If Not IsNothing(data) Then
                                Using stream As New FileStream(Application.StartupPath & "\REKLAM_RESIM\REKLAM" & row("ID").ToString & ".jpg", FileMode.Create)
                                    stream.Write(data, 0, data.Length)
                                End Using
                            End If
                        Next
                    End Using
                End Using
            Catch ex As Exception
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Downloads the product images for this PC's main screen.
    ''' </summary>
    Public Sub ResimStokEkran()
        GetResimStok("EXEC POS_RESIM_AL @PC_ID=" & Sabitler.PcId)
    End Sub

    ''' <summary>
    ''' Same as ResimStokEkran, using the procedure for the second screen.
    ''' </summary>
    Public Sub ResimStokIkinciEkran()
        GetResimStok("EXEC POS_RESIM_AL_IKINCI_EKRAN @PC_ID=" & Sabitler.PcId)
    End Sub

    ''' <summary>
    ''' Runs the given procedure and writes each returned image to URUN_RESIM under the startup path
    ''' as ID.jpg. It collects the IDX of every row whose image was handled; rows with NULL RESIM
    ''' are skipped and not marked. Errors are swallowed, yet ResimlerAlindi still runs afterwards,
    ''' so images written before a failure are still marked as received.
    ''' </summary>
    Private Sub GetResimStok(procedure As String)
        Dim idxler As New List(Of Long)
        Using lConn = New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                lConn.Open()
                Using da As New SqlDataAdapter(procedure, lConn)
                    Using dt As New DataTable()
                        da.Fill(dt)
                        For Each row As DataRow In dt.Rows
                            Dim data As Byte() = TryCast(row("RESIM"), Byte())
                            If Not IsNothing(data) Then
                                Dim dosyaYolu As String = IO.Path.Combine(Application.StartupPath, "URUN_RESIM", row("ID").ToString & ".jpg")
                                ' The old file is removed first so a stale copy never remains when
                                ' ResmiKaydet handles the data instead of the direct write below.
                                If IO.File.Exists(dosyaYolu) Then IO.File.Delete(dosyaYolu)

                                ' Data over 128 KB (131072 bytes) gets a value sqr from the size
                                ' ratio. Example: 262144 bytes gives (131072 / 262144) × 100 = 50,
                                ' plus 10 = 60. That is below 90, so Sabitler.ResmiKaydet receives
                                ' the row, the data and 60. Sizes up to about 160 KB give 90 or
                                ' more and are written unchanged, like small images.
                                If data.Length > 128 * 1024 Then
                                    Dim sqr As Int32 = Sabitler.CInt_(((128 * 1024) / data.Length) * 100) + 10
                                    If sqr < 90 Then
                                        Sabitler.ResmiKaydet(row, data, sqr)
                                    Else
                                        Using stream As New FileStream(dosyaYolu, FileMode.Create)
                                            stream.Write(data, 0, data.Length)
                                        End Using
                                    End If
                                Else
                                    Using stream As New FileStream(dosyaYolu, FileMode.Create)
                                        stream.Write(data, 0, data.Length)
                                    End Using
                                End If
                                ' Reached only after the file step succeeded, so an image whose
                                ' write throws is never marked.
                                idxler.Add(Sabitler.Conv.Clng_(row("IDX"), 0))
                            End If
                            data = Nothing
                        Next
                    End Using
                End Using
            Catch ex As Exception
            End Try
        End Using
        ResimlerAlindi(idxler)
    End Sub

    ''' <summary>
    ''' Marks the collected images as received for this PC. Duplicate IDX values are removed first,
    ''' and the rest go out in chunks of ResimIsaretParcaBoyutu. Example: 1234 distinct values give
    ''' i = 0, 500 and 1000, so chunks of 500, 500 and 234, each saved through
    ''' Sabitler.DblLocal.SaveRow.
    ''' </summary>
    Private Sub ResimlerAlindi(idxler As List(Of Long))
        If idxler.Count = 0 Then Exit Sub

        Dim distinctIdxler As List(Of Long) = idxler.Distinct().ToList()

        For i As Integer = 0 To distinctIdxler.Count - 1 Step ResimIsaretParcaBoyutu
            Sabitler.DblLocal.SaveRow(ResimSonAlisSql(distinctIdxler.Skip(i).Take(ResimIsaretParcaBoyutu)), True)
        Next
    End Sub

    ''' <summary>
    ''' Builds an update-then-insert batch for RESIM_POS_SONALIS. Existing rows for this PC and the
    ''' given IDX values get SON_ALMA_POS set to GETDATE(). IDX values with no row for this PC are
    ''' inserted from a VALUES list filtered by NOT EXISTS. Example: IDX 5 and 9 give "IDX IN (5,9)"
    ''' and "VALUES (5),(9)". idxler is enumerated twice, so it must yield the same values both
    ''' times.
    ''' </summary>
    Private Shared Function ResimSonAlisSql(idxler As IEnumerable(Of Long)) As String
        Dim toplu As String = String.Join(",", idxler)
        Dim values As String = String.Join(",", idxler.Select(Function(idx) "(" & idx & ")"))

        Return "UPDATE RESIM_POS_SONALIS SET SON_ALMA_POS = GETDATE() WHERE PC_ID = " & Sabitler.PcId & " AND IDX IN (" & toplu & "); INSERT INTO RESIM_POS_SONALIS (IDX, PC_ID, SON_ALMA_POS) SELECT V.IDX, " & Sabitler.PcId & ", GETDATE() FROM (VALUES " & values & ") AS V(IDX) WHERE NOT EXISTS (SELECT 1 FROM RESIM_POS_SONALIS S WHERE S.PC_ID = " & Sabitler.PcId & " AND S.IDX = V.IDX);"
    End Function

    ''' <summary>
    ''' Returns an empty DataTable whose columns copy the given table's column names from
    ''' INFORMATION_SCHEMA.COLUMNS, ready to fill and pass to DataTableToData. Only int, bigint,
    ''' bit, decimal and date get matching .NET types; every other SQL type, including datetime,
    ''' becomes String. An unknown table name gives a table with no columns. Single quotes in the
    ''' name are doubled.
    ''' </summary>
    Public Function DataTableOrnegiOlustur(tableName As String) As DataTable

        Dim lReturn As New DataTable
        Using gelenDeger = GetDataTable("SELECT COLUMN_NAME,DATA_TYPE FROM INFORMATION_SCHEMA.COLUMNS  WHERE TABLE_NAME ='" & Replace(tableName, "'", "''") & "'")

            If gelenDeger.NotNothing Then
                For i = 0 To gelenDeger.Value.Rows.Count - 1
                    Dim dr As DataRow = gelenDeger.Value.Rows(i)

                    Select Case dr("DATA_TYPE").ToString
                        Case "int"
                            lReturn.Columns.Add(dr("COLUMN_NAME").ToString, GetType(Int32))
                        Case "bigint"
                            lReturn.Columns.Add(dr("COLUMN_NAME").ToString, GetType(Int64))
                        Case "bit"
                            lReturn.Columns.Add(dr("COLUMN_NAME").ToString, GetType(Boolean))
                        Case "decimal"
                            lReturn.Columns.Add(dr("COLUMN_NAME").ToString, GetType(Decimal))
                        Case "date"
                            lReturn.Columns.Add(dr("COLUMN_NAME").ToString, GetType(DateTime))
                        Case Else
                            lReturn.Columns.Add(dr("COLUMN_NAME").ToString, GetType(String))
                    End Select
                Next
            End If
        End Using
        Return lReturn
    End Function

    ''' <summary>
    ''' Bulk-loads dataTable into tableName, mapping each column to the destination column of the
    ''' same name, so every column name must exist in the target. Rows go in batches of 5000 with no
    ''' timeout. Any exception is swallowed and reported only as False.
    ''' </summary>
    Public Function DataTableToData(dataTable As DataTable, ByRef tableName As String) As Boolean
        Dim lReturn As Boolean
        Try
            Using conn = New SqlConnection(_connectionStringBuilder.ConnectionString)
                conn.Open()

                Using bckp = New SqlBulkCopy(conn)
                    bckp.BulkCopyTimeout = 0
                    bckp.BatchSize = 5000
                    bckp.DestinationTableName = tableName
                    For Each colm In dataTable.Columns
                        bckp.ColumnMappings.Add(colm.ToString, colm.ToString)
                    Next
                    bckp.WriteToServer(dataTable)
                    lReturn = True
                End Using
            End Using
        Catch ex As Exception
            lReturn = False
        End Try
        Return lReturn
    End Function

    ''' <summary>
    ''' Claims a licence seat for this PC in the systemp table of tempdb, which SQL Server rebuilds
    ''' on restart, so all seats are released when the service restarts. Returns True when this PC
    ''' already holds a seat or a free seat was taken. Returns False when seats are full, the insert
    ''' fails or the connection fails; the last also shows a message. The Integer results 1 and 0
    ''' convert to True and False.
    ''' </summary>
    Public Function Giris() As Boolean
        Using gtConn = New SqlConnection(GetConStrTemp())
            Try
                Dim isTableExist As Boolean
                Dim isTableExistSql As String

                gtConn.Open()

                Dim qry As String

                'temp de eger o tablo yoksa olustur
                Using sc = New SqlCommand("SELECT TABLE_NAME FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME='systemp'", gtConn)
                    sc.CommandTimeout = 0
                    sc.CommandType = CommandType.Text
                    Try

                        Dim da As New SqlDataAdapter(sc)
                        Dim dt As New DataTable

                        da.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            isTableExist = True

                        Else
                            isTableExist = False
                        End If
                    Catch ex As Exception
                        isTableExist = False
                    End Try

                End Using

                ' The create is attempted only when the lookup found no table. Even if it fails,
                ' the code continues as if the table exists, and the SELECT below decides; an
                ' error there goes to the outer catch.
                If Not isTableExist Then
                    isTableExistSql = "CREATE TABLE [dbo].[systemp]([ID] [int] IDENTITY(1,1) NOT NULL,[ID_NUMBER] [bigint] NULL,CONSTRAINT [PK_T] PRIMARY KEY CLUSTERED ([ID] ASC )WITH (PAD_INDEX = OFF, STATISTICS_NORECOMPUTE = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON) ON [PRIMARY] ) ON [PRIMARY]"
                    Try
                        Using sqlCommand = New SqlCommand(isTableExistSql, gtConn)
                            sqlCommand.ExecuteNonQuery()
                        End Using
                        isTableExist = True
                    Catch ex As Exception
                        isTableExist = True
                    End Try
                End If

                If isTableExist Then
                    'ID_NUMBER kolonuna o pc ye ait deger varmı
                    Using sc = New SqlCommand("SELECT ID FROM systemp WHERE ID_NUMBER =" & Sabitler.PcId, gtConn)

                        Dim da As New SqlDataAdapter(sc)
                        Dim dt As New DataTable

                        da.Fill(dt)

                        ' A PC already listed keeps its seat without being counted, so repeated
                        ' logins never use extra seats.
                        If dt.Rows.Count > 0 Then
                            'da varmıs lisans sayınız asmıyor
                            Return 1
                        End If
                    End Using

                    'yoksa max lisans sayısına ulsastımı
                    Dim syac As Int32
                    Using sc = New SqlCommand("SELECT ID FROM systemp", gtConn)
                        Dim da As New SqlDataAdapter(sc)
                        Dim dt As New DataTable

                        da.Fill(dt)
                        syac = dt.Rows.Count
                        ' Every row counts as one seat. Example: with Kackullanici 3 and PCs 11,
                        ' 12 and 13 listed, PC 14 is refused (3 >= 3), while PC 12 was already
                        ' accepted by the check above.
                        If syac >= Sabitler.Kackullanici Then
                            Return 0
                        End If
                        isTableExist = True
                    End Using
                End If
                If isTableExist Then
                    ' Registering PcId is what holds the seat until Cikis deletes it.
                    qry = "INSERT INTO systemp (ID_NUMBER) VALUES(" & Sabitler.PcId & ")"
                    Try
                        Using sqlCommand = New SqlCommand(qry, gtConn)
                            sqlCommand.ExecuteNonQuery()
                        End Using
                        Return 1
                    Catch ex As Exception
                        Return 0
                    End Try

                End If

            Catch ex As Exception
                Sabitler.Msg.ShowMessage(MesajTuru.SQL_BALANTISORUNU)
                Return 0
            End Try
        End Using
        Return 0
    End Function

    ''' <summary>
    ''' Points the connection string at tempdb by replacing the value after Catalog=. Example: "Data
    ''' Source=.;Initial Catalog=POS;Integrated Security=True" becomes the same string with "Initial
    ''' Catalog=tempdb". The string must contain Catalog=, otherwise pstr(1) throws.
    ''' </summary>
    Private Function GetConStrTemp() As String
        Dim lReturn = _connectionStringBuilder.ConnectionString

        Dim pstr() As String = Split(lReturn, "Catalog=")
        Dim fstr As String = pstr(1)
        Dim strr() As String = fstr.Split(";"c)
        lReturn = lReturn.Replace("Catalog=" + strr(0).ToString(), "Catalog=tempdb")
        Return lReturn
    End Function

    ''' <summary>
    ''' Releases this PC's seat in tempdb's systemp and also removes rows whose ID_NUMBER is 0.
    ''' Returns True on success and False on any SQL error other than the one handled below.
    ''' </summary>
    Public Function Cikis() As Boolean

        ' GetConStrTemp runs outside the Try, so a connection string without Catalog= throws to
        ' the caller.
        Using gtConn = New SqlConnection(GetConStrTemp())

            Dim sql As String
            Try
                gtConn.Open()

                sql = "DELETE FROM systemp WHERE ID_NUMBER=0 OR ID_NUMBER =" & Sabitler.PcId

                Using sqlCommand = New SqlCommand(sql, gtConn)
                    sqlCommand.CommandTimeout = 0
                    sqlCommand.ExecuteNonQuery()
                End Using
                Return 1
            Catch ex As SqlException

                ' 208 is SQL Server's invalid-object-name error, raised when systemp was never
                ' created; no seat can be held then, so this counts as success.
                If ex.Number = 208 Then
                    Return 1
                Else
                    Return 0
                End If
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Reports whether the configured database is ONLINE by asking master.sys.databases, so it can
    ''' answer even when the database itself cannot be opened. Any other state, or any exception,
    ''' gives False.
    ''' </summary>
    Public Function IsOnlineDatabase() As Boolean
        Try
            Dim sql As String

            Dim dbInfo = GetConStrMaster()

            ' The connection is never opened here; SqlDataAdapter.Fill opens a closed connection
            ' for the query and closes it afterwards.
            Using gtConn = New SqlConnection(dbInfo.ConStr)
                sql = "SELECT state_desc FROM sys.databases WHERE name = @NAME"
                Using sc = New SqlCommand(sql, gtConn)
                    sc.CommandTimeout = 0
                    sc.Parameters.AddWithValue("@NAME", dbInfo.Name)

                    Dim da As New SqlDataAdapter(sc)
                    Dim dt As New DataTable

                    da.Fill(dt)

                    If Not IsNothing(dt) Then
                        If dt.Rows.Count > 0 Then
                            If dt.Rows(0).Item(0).ToString() = "ONLINE" Then
                                Return True
                            Else
                                Return False
                            End If
                        End If
                    End If
                End Using
            End Using
        Catch ex As Exception
            Return False
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Splits the connection string at Catalog= to get the trimmed database name and builds a copy
    ''' that points at master. Example: "Initial Catalog=POS;..." gives Name "POS" and a ConStr
    ''' containing "Catalog=master". Throws when the string has no Catalog=.
    ''' </summary>
    Private Function GetConStrMaster() As DatabaseInfo

        Dim retCon As String = _connectionStringBuilder.ConnectionString
        Dim pstr() As String = Split(retCon, "Catalog=")
        Dim fstr As String = pstr(1)
        Dim strr() As String = fstr.Split(";"c)

        Dim gelen As New DatabaseInfo

        gelen.Name = strr(0).Trim()
        gelen.ConStr = retCon.Replace("Catalog=" + strr(0).ToString().Trim(), "Catalog=master")
        Return gelen
    End Function

    ''' <summary>
    ''' Asks master.sys.databases whether the configured database allows MULTI_USER access.
    ''' SINGLE_USER, RESTRICTED_USER or any exception give False. RepairDatabase with multiUser True
    ''' restores MULTI_USER.
    ''' </summary>
    Public Function IsMultiUserDatabase() As Boolean
        Try
            Dim sql As String

            Dim dbInfo = GetConStrMaster()

            Using gtConn = New SqlConnection(dbInfo.ConStr)
                sql = "SELECT user_access_desc FROM sys.databases WHERE name = @NAME"
                Using sc = New SqlCommand(sql, gtConn)
                    sc.CommandTimeout = 0
                    sc.Parameters.AddWithValue("@NAME", dbInfo.Name)

                    Dim da As New SqlDataAdapter(sc)
                    Dim dt As New DataTable

                    da.Fill(dt)

                    If Not IsNothing(dt) Then
                        If dt.Rows.Count > 0 Then
                            If dt.Rows(0).Item(0).ToString() = "MULTI_USER" Then
                                Return True
                            Else
                                Return False
                            End If
                        End If
                    End If
                End Using
            End Using
        Catch ex As Exception
            Return False
        End Try
        Return False
    End Function

    ''' <summary>
    ''' True when master.sys.databases has a row for the configured database name, whatever its
    ''' state. A connection or query error shows the connection message and gives False.
    ''' </summary>
    Public Function IsFindDatabase() As Boolean

        Dim dbInfo = GetConStrMaster()

        Dim addQuery = "SELECT state_desc DatabaseStatus_sysDatabase FROM sys.databases WHERE name = @NAME"
        Using vtConnection = New SqlConnection(dbInfo.ConStr)
            Try
                Using sc = New SqlCommand(addQuery, vtConnection)
                    sc.CommandTimeout = 0
                    sc.Parameters.AddWithValue("@NAME", dbInfo.Name)

                    Dim da As New SqlDataAdapter(sc)
                    Dim dt As New DataTable

                    da.Fill(dt)

                    If Not IsNothing(dt) Then
                        If dt.Rows.Count > 0 Then
                            Return True
                        Else
                            Return False
                        End If
                    End If
                End Using
            Catch ex As Exception
                Sabitler.Msg.ShowMessage(MesajTuru.SQL_BALANTISORUNU)
                Return False
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Repairs the configured database through a master connection. Without multiUser the steps
    ''' are: reset status, switch to EMERGENCY, check without indexes, force SINGLE_USER (rolling
    ''' back other sessions at once), then CHECKDB with REPAIR_ALLOW_DATA_LOSS, which SQL Server
    ''' accepts only in single-user mode. The final MULTI_USER step always runs, so multiUser True
    ''' only restores normal access.
    ''' </summary>
    Public Sub RepairDatabase(Optional multiUser As Boolean = False)
        Dim lBytes As New ArrayList

        If Not multiUser Then
            lBytes.Add("EXEC SP_RESETSTATUS 'XX-XX-XX'")
            lBytes.Add("ALTER DATABASE XX-XX-XX Set EMERGENCY")
            lBytes.Add("DBCC CHECKDB('XX-XX-XX',NOINDEX)")

            ' The order of this list is the order of execution: single-user mode must come after
            ' the read-only check and before the repair.
            lBytes.Add("ALTER DATABASE XX-XX-XX SET SINGLE_USER WITH ROLLBACK IMMEDIATE")
            lBytes.Add("DBCC CHECKDB('XX-XX-XX', REPAIR_ALLOW_DATA_LOSS)")
        End If
        lBytes.Add("ALTER DATABASE XX-XX-XX SET MULTI_USER")

        ExecuteSqlString(lBytes)
    End Sub

    ''' <summary>
    ''' Runs each statement in order on a master connection with no timeout, after replacing
    ''' XX-XX-XX with the database name, while a waiting message is shown. A SqlException stops at
    ''' the failing statement; later statements do not run, the error is only logged and
    ''' MULTI_USER access is restored.
    ''' </summary>
    Private Sub ExecuteSqlString(k As ArrayList)
        Dim sql As String

        Dim dbInfo = GetConStrMaster()

        Using gtConn As New SqlConnection(dbInfo.ConStr)
            Try
                WaitingMessage.BekleyiciMessageOpen()
                WaitingMessage.BekleyiciMessageSetDescription(Sabitler.Dil.Cevir("DATA_ONARILIYOR"))

                ' Open connection.
                gtConn.Open()

                Dim i As Integer = 0
                For Each lIlkSorgu As String In k
                    sql = lIlkSorgu.ToString().Replace("XX-XX-XX", dbInfo.Name)
                    Using sc = New SqlCommand(sql, gtConn)
                        sc.CommandTimeout = 0
                        sc.ExecuteNonQuery()
                    End Using
                    ' i counts finished statements from 0, so the warning replaces the text once
                    ' the third statement has completed. In the full repair list that is after the
                    ' CHECKDB without indexes; a multiUser run has one statement and never shows
                    ' it.
                    If i >= 2 Then
                        WaitingMessage.BekleyiciMessageSetDescription(Sabitler.Dil.Cevir("CIHAZINIZIN_ELEKTIRIGINI_KESMEYIN"))
                    End If
                    i = i + 1 'ilk işlemlerdensonra cihazdan elektrik kesme yazısı çıkacak
                Next

                WaitingMessage.BekleyiciMessageClose()
            Catch ex As SqlException
                WaitingMessage.BekleyiciMessageClose()
                Sabitler.GetLog(Me.GetType.Name).WriteError(ex)
                ' A failed step must not leave the database in single-user mode.
                If gtConn.State = ConnectionState.Open Then
                    Try
                        Using sc = New SqlCommand("ALTER DATABASE " & dbInfo.Name & " SET MULTI_USER", gtConn)
                            sc.CommandTimeout = 0
                            sc.ExecuteNonQuery()
                        End Using
                    Catch ex2 As SqlException
                        Sabitler.GetLog(Me.GetType.Name).WriteError(ex2)
                    End Try
                End If
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' On the server PC only, runs the pending update script scriptt.txt from the startup folder.
    ''' The text is split at lines holding only GO, and each non-blank batch goes through SaveRow on
    ''' its own, so one failing batch does not stop the rest. The file is deleted in Finally, so it
    ''' never runs twice, even when batches or the read fail.
    ''' </summary>
    Public Sub LocalDataGuncelle()
        If Sabitler.IsServer Then
            If File.Exists(Application.StartupPath & "/scriptt.txt") Then
                Try
                    Sabitler.BekleyiciMesaj = Sabitler.Dil.Cevir("DATA_GUNCELLENIYOR")
                    WaitingMessage.BekleyiciMessageOpen()
                    Dim str As String = File.ReadAllText(Application.StartupPath & "/scriptt.txt")
                    ' Multiline and IgnoreCase make ^ and $ match at line breaks and accept go or
                    ' Go. Example: "CREATE ...\nGO\nALTER ..." splits into two batches, while a
                    ' line such as "GOTO x" is not a split point.
                    Dim strList As String() = Regex.Split(str, "^\s*GO\s*$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)

                    ' i counts down from the number of pieces and is shown after each batch as the
                    ' number still to go. Example: 5 pieces display 4, 3, 2, 1, 0. Blank pieces
                    ' are skipped without updating the text.
                    Dim i As Int32 = strList.Count
                    For Each s As String In strList
                        i = i - 1
                        If String.IsNullOrWhiteSpace(s) Then Continue For
                        Try
                            SaveRow(s, False)
                        Catch
                        Finally
                            WaitingMessage.BekleyiciMessageSetDescription(i.ToString)
                        End Try
                    Next

                Catch ex As Exception
                Finally
                    WaitingMessage.BekleyiciMessageClose()
                    ' DoEvents lets the screen repaint after the waiting message closes, before the file is deleted.
                    Application.DoEvents()
                    File.Delete(Application.StartupPath & "/scriptt.txt")
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Drops the queued statements and the last result, so the instance must not be used for saving
    ''' after Dispose. _disposed makes any later call return at once.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If _disposed Then
            Return
        End If

        If disposing Then
            ' Veri(Property) gibi managed objeleri
            ' serbest bırak.

            _ekSorgular = Nothing
            _ekSorgularProcedure = Nothing
            _ekSorgularIlkCalisacak = Nothing
            _hataDurumu = Nothing
        End If

        _disposed = True
    End Sub

    ''' <summary>
    ''' Public entry of the dispose pattern: it runs the managed cleanup once and tells the GC that
    ''' no finalization is needed for this object.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        ' Bu satır garanti kuruyor ve ayrıca Dispose() her çağrıldığında 
        ' finaliser çalıştırılmıyor. 
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Set by Dispose(Boolean) so that repeated Dispose calls do nothing.
    ''' </summary>
    Private _disposed As Boolean = False

End Class
