' Reads and writes the SQL Server database named by the LOCAL connection string for the
' point-of-sale program. Save is the central path: it turns hashtables of column values into
' parameterized INSERT, UPDATE or DELETE statements and runs them in one transaction, together
' with SQL and stored procedure calls queued beforehand through AddFirsrRunSql, AddSql and
' AddProcedure. Save clears those queues when its transaction finishes, and callers read the
' outcome from KayitDurumu afterwards. Other members fill autocomplete lists, move images between
' the database, form controls and disk, bulk-import DataTables, keep a per-machine seat table in
' tempdb, and check or repair the database state through master.
Imports P_POS
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports Devexpress.cip
Imports System.Configuration
Imports System.IO

Namespace Global.QUALALIA

''' <summary>
''' The three queues are instance state, so SQL queued on one instance is run only by Save on that
''' same instance. Every method opens and closes its own connection, so no connection outlives a
''' call.
''' </summary>
Public Class DataLayer
    Inherits DataBase
    Implements IDisposable

    ''' <summary>
    ''' SQL text run after the rows of both lists, inside the same transaction. FOREGEN_KEY_2 and
    ''' FOREGEN_KEY in the text are replaced with the generated keys. Filled by AddSql.
    ''' </summary>
    Private _ekSorgular As ArrayList = New ArrayList
    ''' <summary>
    ''' SQL text run before any row is written, inside the same transaction. No key markers are
    ''' replaced here, because no key exists yet. Filled by AddFirsrRunSql.
    ''' </summary>
    Private _ekSorgularIlkCalisacak As ArrayList = New ArrayList
    ''' <summary>
    ''' Hashtables that become stored procedure calls, run last before commit. The PROCEDURE entry
    ''' names the procedure and every other entry becomes a parameter. Filled by AddProcedure.
    ''' </summary>
    Private _ekSorgularProcedure As ArrayList = New ArrayList
    ''' <summary>
    ''' Result of the latest Save. It is replaced with a new object at the start of each Save, so it
    ''' never mixes two calls.
    ''' </summary>
    Private _hataDurumu As KayitDurumu
    Private _disposed As Boolean = False

    Public Sub New()

    End Sub


    ''' <summary>
    ''' Read after Save. On success Id holds the first saved row's key. On failure Id is -1,
    ''' Hatavarmi is True, and the exception and Nerden are filled in.
    ''' </summary>
    ReadOnly Property KayitDurumu() As KayitDurumu
        Get
            Return _hataDurumu
        End Get
    End Property

    ''' <summary>
    ''' Runs scriptt.txt from the startup folder batch by batch, and only on the server machine. The
    ''' file is deleted afterwards even when batches failed, so a later call finds no file and runs
    ''' nothing.
    ''' </summary>
    Public Sub Dranotro900DataGuncelle()
        If (IsServer()) Then
            If (File.Exists(Application.StartupPath & "/scriptt.txt")) Then
                Try
                    BekleyiciMesaj = Dil.Cevir("DATA_GUNCELLENIYOR", False)
                    SplashScreenManagerr.OpenSplashScreen()
                    ' Splits on lines holding only GO, in any case and with surrounding
                    ' whitespace, because GO is a batch separator of client tools and not a T-SQL
                    ' statement. For example, a script of A, then a GO line, then B gives the
                    ' batches A and B.
                    Dim splitt As String() = Regex.Split(File.ReadAllText(Application.StartupPath & "/scriptt.txt"), "^\s*GO\s*$", Text.RegularExpressions.RegexOptions.Multiline Or Text.RegularExpressions.RegexOptions.IgnoreCase)
                    Dim boyutu As Integer = splitt.Count
                    For Each text As String In splitt
                        ' boyutu counts down the batches still left and is shown on the splash as
                        ' progress. With three parts it shows 2, 1, 0.
                        boyutu -= 1
                        If Not String.IsNullOrWhiteSpace(text) Then
                            Try
                                Try
                                    ' A failing batch is ignored and the next one still runs. The
                                    ' splash count is updated in Finally either way.
                                    SaveRow(text, False)
                                Catch ex As Exception
                                End Try
                            Finally
                                SplashScreenManagerr.SetDescriptionSplashScreen((boyutu).ToString())
                            End Try
                        End If
                    Next
                Catch ex As Exception

                Finally
                    Application.DoEvents()
                    System.IO.File.Delete(Application.StartupPath & "/scriptt.txt")
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills hangiKarta with trimmed product names and htbl with barcodes keyed by the same row
    ''' index, so htbl(i) is the barcode of the i-th name added. Both collections are cleared first,
    ''' so after an error they are empty or only partly filled. tablo is used only as the log label.
    ''' </summary>
    Sub AutoCompleteStringCollection(ByRef htbl As Hashtable, ByRef hangiKarta As AutoCompleteStringCollection, tablo As String)
        Using conSql As New SqlConnection(ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString)
            Try
                hangiKarta.Clear()
                htbl.Clear()
                ' Picks the procedure. When both flags are set, the default-unit variant wins over
                ' the colour/size variant.
                Dim sqlcommand = "POS_BARKOD_AD"
                If PosHizliVarsayilanBirim = True Then
                    sqlcommand = "POS_BARKOD_AD_VARSAYILAN"
                ElseIf PosRenkBeden = True Then
                    sqlcommand = "POS_BARKOD_AD_RENK_BEDEN"
                End If
                ' A bare procedure name as command text runs that procedure, since it is the first
                ' statement of the batch. Fill opens and closes the connection itself.
                Using adap As New SqlDataAdapter(sqlcommand, conSql)
                    Using Dtbl = New DataTable
                        adap.Fill(Dtbl)
                        For i As Integer = 0 To Dtbl.Rows.Count - 1
                            htbl.Add(i, Dtbl.Rows(i)("BARKOD"))
                            hangiKarta.Add(Dtbl.Rows(i)("AD").ToString.Trim)
                        Next
                    End Using
                End Using
            Catch ext As SqlException
                GetLog(GetType(DataLayer).ToString).WriteError(tablo, ext)
            Catch ex As Exception
                GetLog(GetType(DataLayer).ToString).WriteError(tablo, ex)
            Finally
                conSql.Close()
            End Try
        End Using
    End Sub

#Region "Ana Save Fonksiyonu"
    ''' <summary>
    ''' Each hashtable in sqlDizisi and sqlDizisi2 describes one row. IS equal to S means save and
    ''' any other value means delete. TABLO names the table and ID holds the key. For deletes, ALAN
    ''' names the column compared with the ID. Every other key is a column name mapped to its value.
    ''' sqlDizisi runs before sqlDizisi2.
    ''' </summary>
    Sub Save(sqlDizisi As ArrayList, nerden As String, Optional sqlDizisi2 As ArrayList = Nothing)
        _hataDurumu = New KayitDurumu
        ' forgenKey is the ID of the first saved row of sqlDizisi, and forgenKey2 that of
        ' sqlDizisi2. Later rows, queued SQL and procedures refer to them through the values
        ' FOREGEN_KEY and FOREGEN_KEY_2.
        Dim forgenKey As Long = 0
        Dim forgenKey2 As Long = 0
        Using conSql As New SqlConnection(ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString)
            Try
                conSql.Open()
                ' One transaction covers every statement that follows, so a failure at any step
                ' rolls all of them back.
                Dim trs As SqlTransaction = conSql.BeginTransaction
                Try
                    ' Queued first-run SQL runs before any row and without marker replacement.
                    For Each sarr As String In _ekSorgularIlkCalisacak
                        Using sql As New SqlCommand(sarr, conSql, trs)
                            sql.CommandType = CommandType.Text
                            sql.ExecuteNonQuery()
                        End Using
                    Next
                    Dim ilkMi As Boolean = True
                    Dim olusanSql As String
                    Dim data As DataTable
                    For Each hsh As Hashtable In sqlDizisi
                        If (hsh.Item("IS").ToString = "S") Then
                            ' An empty or 0 ID means insert, and a key is asked from GetSequnces
                            ' up to twice before giving up. A non-empty, non-zero ID means update.
                            ' A hashtable without an ID entry throws here and rolls back the whole
                            ' save.
                            If String.IsNullOrWhiteSpace(hsh.Item("ID").ToString) OrElse hsh.Item("ID").ToString = "0" Then
                                hsh.Item("ID") = GetSequnces(hsh.Item("TABLO").ToString)
                                If Not IsNumeric(hsh.Item("ID")) OrElse Clng_(hsh.Item("ID"), 0) = 0 Then
                                    hsh.Item("ID") = GetSequnces(hsh.Item("TABLO").ToString)
                                    If Not IsNumeric(hsh.Item("ID")) OrElse Clng_(hsh.Item("ID"), 0) = 0 Then
                                        Throw New Exception("SEQUNCES=0")
                                    End If
                                End If
                                ' Only the first save row sets forgenKey. A delete row before it
                                ' does not count, because ilkMi stays True for deletes.
                                If ilkMi Then
                                    forgenKey = Clng_(hsh.Item("ID").ToString, 0)
                                End If
                                ilkMi = False
                                Dim INSERT_SQL As String = "INSERT INTO " & hsh.Item("TABLO").ToString & "("
                                Dim values As String = " VALUES ("
                                ' Column names and placeholders come from every key except IS and
                                ' TABLO, so ID is part of the insert. Hashtable order is
                                ' unspecified, but both lists are built in the same pass, so each
                                ' name lines up with its placeholder.
                                For Each dsEntry As DictionaryEntry In hsh
                                    If (dsEntry.Key.ToString <> "IS" And dsEntry.Key.ToString <> "TABLO") Then
                                        INSERT_SQL &= dsEntry.Key.ToString & ","
                                        values &= "@" & dsEntry.Key.ToString & ","
                                    End If
                                Next
                                ' Drops the trailing comma from each list. For example, TABLO T
                                ' with ID and AD gives INSERT INTO T(ID,AD) VALUES (@ID,@AD), with
                                ' the pairs in hashtable order.
                                olusanSql = Mid(INSERT_SQL.Trim, 1, INSERT_SQL.Trim.Length - 1) & ")" & Mid(values.Trim, 1, values.Trim.Length - 1) & ")"
                            Else
                                If ilkMi Then
                                    forgenKey = Clng_(hsh.Item("ID").ToString, 0)
                                End If
                                ilkMi = False
                                Dim guncelleSql As String = "UPDATE " & hsh.Item("TABLO").ToString & " SET "
                                For Each dsEntry As DictionaryEntry In hsh
                                    ' ID is left out of SET and used only in WHERE.
                                    If (dsEntry.Key.ToString <> "ID" And dsEntry.Key.ToString <> "IS" And dsEntry.Key.ToString <> "TABLO") Then
                                        guncelleSql &= dsEntry.Key.ToString & "=@" & dsEntry.Key.ToString & ","
                                    End If
                                Next
                                ' For keys ID, AD and FIYAT this gives UPDATE T SET
                                ' AD=@AD,FIYAT=@FIYAT WHERE ID=@ID.
                                olusanSql = Mid(guncelleSql.Trim, 1, guncelleSql.Trim.Length - 1) & " WHERE ID=@ID"
                            End If
                        Else
                            ' Delete compares the ALAN column, not necessarily ID, with the row's
                            ' ID value. This lets one entry remove every child row that refers to
                            ' a parent.
                            olusanSql = "DELETE FROM " & hsh.Item("TABLO").ToString & " WHERE " & hsh.Item("ALAN").ToString & "=@ID"
                        End If
                        Using sql As New SqlCommand(olusanSql, conSql, trs)
                            sql.CommandType = CommandType.Text
                            ' Column metadata is cached per table in Schema. KimNerde maps a table
                            ' name to a 1-based slot, and KimIcerik holds that table's DataTable
                            ' at slot minus 1. A result of 0 is treated as not yet cached.
                            Dim kim As Integer = CInt_(Schema.KimNerde(hsh.Item("TABLO").ToString), 0)
                            If (kim = 0) Then
                                ' The metadata is fetched once and then reused by later saves
                                ' through the cache.
                                data = GetDataTable("EXEC INFORMATION_SCHEMA_VER @TABLO='" & hsh.Item("TABLO").ToString & "'")
                                If IsNothing(data) Then
                                    Throw New Exception("COLUMNS=NOTHING")
                                End If
                                ' The new slot is the list length plus 1, so it points to the item
                                ' that the next line adds.
                                kim = Schema.KimNerde.Count + 1
                                Schema.KimNerde.Add(hsh.Item("TABLO").ToString, kim)
                                Schema.KimIcerik.Add(data)
                            Else
                                data = Schema.KimIcerik.Item(kim - 1)
                            End If
                            Dim colonName As String
                            Dim colonSize As Integer
                            Dim colonType As String
                            Dim deger As String
                            ' Parameters are built from the table's columns, not from the
                            ' hashtable. So every key other than IS and TABLO must be a real
                            ' column, or its placeholder gets no parameter and the command fails.
                            ' Columns missing from the hashtable are simply left out.
                            For Each dataRow As DataRow In data.Rows
                                colonName = dataRow("COLUMN_NAME").ToString
                                colonSize = CInt_(dataRow("COLUM_SIZE").ToString, 0)
                                colonType = dataRow("DATA_TYPE").ToString
                                If hsh.ContainsKey(colonName) Then
                                    ' True and False are turned into 1 and 0. The change is
                                    ' written back into the caller's hashtable.
                                    If colonType = "bit" AndAlso Not IsNothing(hsh.Item(colonName)) Then
                                        If hsh.Item(colonName).ToString = "True" Then
                                            hsh.Item(colonName) = 1
                                        ElseIf hsh.Item(colonName).ToString = "False" Then
                                            hsh.Item(colonName) = 0
                                        End If
                                    End If
                                    If Not IsNothing(hsh.Item(colonName)) Then
                                        deger = hsh.Item(colonName).ToString
                                    Else
                                        deger = String.Empty
                                    End If
                                    ' The FOREGEN_KEY value is swapped for the first saved row's
                                    ' ID. This lets detail rows point to a header saved earlier in
                                    ' the same call.
                                    If deger = "FOREGEN_KEY" Then
                                        deger = forgenKey.ToString
                                    End If
                                    ' Non-numeric text in a numeric column becomes 0; an empty
                                    ' value, for example, becomes 0. Other non-date text is cut to
                                    ' the column size; for example, ABCDEF in a size-4 column
                                    ' becomes ABCD.
                                    If IsNumericType(colonType) Then
                                        If Not IsNumeric(deger) Then
                                            deger = "0"
                                        End If
                                    ElseIf colonType <> "date" And colonType <> "datetime" And IsNumeric(colonSize) Then
                                        ' A size of 0 or less skips truncation.
                                        If deger.Length > CInt_(colonSize, 0) And CInt_(colonSize, 0) > 0 Then
                                            deger = Mid(deger, 1, CInt_(colonSize, 0)).Trim
                                        End If
                                    End If
                                    Select Case colonType
                                        Case "date"
                                            ' An empty date becomes the current time. It is
                                            ' written out and parsed back with the current
                                            ' culture.
                                            If String.IsNullOrWhiteSpace(deger) Then
                                                deger = Now.ToString
                                            End If
                                            sql.Parameters.AddWithValue("@" & colonName, DateTime.Parse(deger.Trim))
                                        Case "datetime"
                                            If String.IsNullOrWhiteSpace(deger) Then
                                                deger = Now.ToString
                                            End If
                                            sql.Parameters.AddWithValue("@" & colonName, DateTime.Parse(deger.Trim))
                                        Case "decimal"
                                            ' Decimal and Double parsing use the current culture,
                                            ' so the decimal separator in the value must match the
                                            ' machine's settings.
                                            sql.Parameters.AddWithValue("@" & colonName, (Decimal.Parse(deger.Trim)))
                                        Case "float", "real", "money"
                                            sql.Parameters.AddWithValue("@" & colonName, Double.Parse(deger.Trim))
                                        Case "bigint"
                                            ' Commas are removed before integer parsing, so 1,250
                                            ' becomes 1250. A value outside the type's range
                                            ' throws and rolls back the save.
                                            sql.Parameters.AddWithValue("@" & colonName, (Long.Parse(deger.Trim.Replace(",", ""))))
                                        Case "int"
                                            sql.Parameters.AddWithValue("@" & colonName, (Integer.Parse(deger.Trim.Replace(",", ""))))
                                        Case "smallint"
                                            sql.Parameters.AddWithValue("@" & colonName, (Short.Parse(deger.Trim.Replace(",", ""))))
                                        Case "tinyint"
                                            ' tinyint gets no comma removal, so text must already
                                            ' be a plain 0 to 255 number.
                                            sql.Parameters.AddWithValue("@" & colonName, (Byte.Parse(deger.Trim)))
                                        Case "bit"
                                            ' Bit values above 1 become 1, and the value is sent
                                            ' as text.
                                            If CInt_(deger, 0) > 1 Then
                                                deger = "1"
                                            End If
                                            sql.Parameters.AddWithValue("@" & colonName, deger.Trim)
                                        ' Image columns take the raw byte array from the hashtable
                                        ' and skip the text handling above. Any other value type
                                        ' fails the cast.
                                        Case "image"
                                            Dim imgparam As New SqlParameter("@" & colonName, SqlDbType.Binary)
                                            Dim imgData As Byte() = CType(hsh.Item(colonName), Byte())
                                            imgparam.Value = imgData
                                            sql.Parameters.Add(imgparam)
                                        Case Else
                                            sql.Parameters.AddWithValue("@" & colonName, deger.Trim)
                                    End Select
                                End If
                            Next
                            sql.ExecuteNonQuery()
                        End Using
                    Next
                    ' The second list goes through the same steps. Its rows may use both
                    ' FOREGEN_KEY and FOREGEN_KEY_2, where FOREGEN_KEY_2 is the first saved row of
                    ' this list.
                    If Not IsNothing(sqlDizisi2) AndAlso sqlDizisi2.Count > 0 Then
                        Dim ilkMi2 As Boolean = True
                        Dim sql2 As String = String.Empty
                        For Each hsh As Hashtable In sqlDizisi2
                            If (hsh.Item("IS").ToString = "S") Then
                                If String.IsNullOrWhiteSpace(hsh.Item("ID").ToString) OrElse hsh.Item("ID").ToString = "0" Then
                                    hsh.Item("ID") = GetSequnces(hsh.Item("TABLO").ToString)
                                    If Not IsNumeric(hsh.Item("ID")) OrElse Clng_(hsh.Item("ID"), 0) = 0 Then
                                        hsh.Item("ID") = GetSequnces(hsh.Item("TABLO").ToString)
                                        If Not IsNumeric(hsh.Item("ID")) OrElse Clng_(hsh.Item("ID"), 0) = 0 Then
                                            Throw New Exception("SEQUNCES=0")
                                        End If
                                    End If
                                    If ilkMi2 Then
                                        forgenKey2 = Clng_(hsh.Item("ID").ToString, 0)
                                    End If
                                    ilkMi2 = False
                                    Dim INSERT_SQL As String = "INSERT INTO " & hsh.Item("TABLO").ToString & "("
                                    Dim values As String = " VALUES ("
                                    For Each dsEntry As DictionaryEntry In hsh
                                        If (dsEntry.Key.ToString <> "IS" And dsEntry.Key.ToString <> "TABLO") Then
                                            INSERT_SQL &= dsEntry.Key.ToString & ","
                                            values &= "@" & dsEntry.Key.ToString & ","
                                        End If
                                    Next
                                    sql2 = Mid(INSERT_SQL.Trim, 1, INSERT_SQL.Trim.Length - 1) & ")" & Mid(values.Trim, 1, values.Trim.Length - 1) & ")"
                                Else
                                    If ilkMi2 Then
                                        forgenKey2 = Clng_(hsh.Item("ID").ToString, 0)
                                    End If
                                    ilkMi2 = False
                                    Dim guncelleSql As String = "UPDATE " & hsh.Item("TABLO").ToString & " SET "
                                    For Each dsEntry As DictionaryEntry In hsh
                                        If (dsEntry.Key.ToString <> "ID" And dsEntry.Key.ToString <> "IS" And dsEntry.Key.ToString <> "TABLO") Then
                                            guncelleSql &= dsEntry.Key.ToString & "=@" & dsEntry.Key.ToString & ","
                                        End If
                                    Next
                                    sql2 = Mid(guncelleSql.Trim, 1, guncelleSql.Trim.Length - 1) & " WHERE ID=@ID"
                                End If
                            Else
                                sql2 = "DELETE FROM " & hsh.Item("TABLO").ToString & " WHERE " & hsh.Item("ALAN").ToString & "=@ID"
                            End If
                            Using sql As New SqlCommand(sql2, conSql, trs)
                                sql.CommandType = CommandType.Text
                                Dim kim As Integer = CInt_(Schema.KimNerde(hsh.Item("TABLO").ToString), 0)
                                If (kim = 0) Then
                                    data = GetDataTable("EXEC INFORMATION_SCHEMA_VER @TABLO='" & hsh.Item("TABLO").ToString & "'")
                                    If IsNothing(data) Then
                                        Throw New Exception("COLUMNS=NOTHING")
                                    End If
                                    kim = Schema.KimNerde.Count + 1
                                    Schema.KimNerde.Add(hsh.Item("TABLO").ToString, kim)
                                    Schema.KimIcerik.Add(data)
                                Else
                                    data = Schema.KimIcerik.Item(kim - 1)
                                End If
                                Dim colonName As String
                                Dim colonSize As Integer
                                Dim colonType As String
                                Dim deger As String
                                For Each dataRow As DataRow In data.Rows
                                    colonName = dataRow("COLUMN_NAME").ToString
                                    colonSize = CInt_(dataRow("COLUM_SIZE").ToString, 0)
                                    colonType = dataRow("DATA_TYPE").ToString
                                    If hsh.ContainsKey(colonName) Then
                                        If colonType = "bit" AndAlso Not IsNothing(hsh.Item(colonName)) Then
                                            If hsh.Item(colonName).ToString = "True" Then
                                                hsh.Item(colonName) = 1
                                            ElseIf hsh.Item(colonName).ToString = "False" Then
                                                hsh.Item(colonName) = 0
                                            End If
                                        End If
                                        If Not IsNothing(hsh.Item(colonName)) Then
                                            deger = hsh.Item(colonName).ToString
                                        Else
                                            deger = String.Empty
                                        End If
                                        If deger = "FOREGEN_KEY_2" Then
                                            deger = forgenKey2.ToString
                                        End If
                                        If deger = "FOREGEN_KEY" Then
                                            deger = forgenKey.ToString
                                        End If
                                        If IsNumericType(colonType) Then
                                            If Not IsNumeric(deger) Then
                                                deger = "0"
                                            End If
                                        ElseIf colonType <> "date" And colonType <> "datetime" And IsNumeric(colonSize) Then
                                            If deger.Length > CInt_(colonSize, 0) And CInt_(colonSize, 0) > 0 Then
                                                deger = Mid(deger, 1, CInt_(colonSize, 0)).Trim
                                            End If
                                        End If
                                        Select Case colonType
                                            Case "date"
                                                If String.IsNullOrWhiteSpace(deger) Then
                                                    deger = Now.ToString
                                                End If
                                                sql.Parameters.AddWithValue("@" & colonName, DateTime.Parse(deger.Trim))
                                            Case "datetime"
                                                If String.IsNullOrWhiteSpace(deger) Then
                                                    deger = Now.ToString
                                                End If
                                                sql.Parameters.AddWithValue("@" & colonName, DateTime.Parse(deger.Trim))
                                            Case "decimal"
                                                sql.Parameters.AddWithValue("@" & colonName, (Decimal.Parse(deger.Trim)))
                                            Case "float", "real", "money"
                                                sql.Parameters.AddWithValue("@" & colonName, Double.Parse(deger.Trim))
                                            Case "bigint"
                                                sql.Parameters.AddWithValue("@" & colonName, (Long.Parse(deger.Trim.Replace(",", ""))))
                                            Case "int"
                                                sql.Parameters.AddWithValue("@" & colonName, (Integer.Parse(deger.Trim.Replace(",", ""))))
                                            Case "smallint"
                                                sql.Parameters.AddWithValue("@" & colonName, (Short.Parse(deger.Trim.Replace(",", ""))))
                                            Case "tinyint"
                                                sql.Parameters.AddWithValue("@" & colonName, (Byte.Parse(deger.Trim)))
                                            Case "bit"
                                                If CInt_(deger, 0) > 1 Then
                                                    deger = "1"
                                                End If
                                                sql.Parameters.AddWithValue("@" & colonName, deger.Trim)
                                            Case "image"
                                                Dim imgparam As New SqlParameter("@" & colonName, SqlDbType.Binary)
                                                Dim imgData As Byte() = CType(hsh.Item(colonName), Byte())
                                                imgparam.Value = imgData
                                                sql.Parameters.Add(imgparam)
                                            Case Else
                                                sql.Parameters.AddWithValue("@" & colonName, deger.Trim)
                                        End Select
                                    End If
                                Next
                                sql.ExecuteNonQuery()
                            End Using
                        Next
                    End If
                    For Each textt As String In _ekSorgular
                        ' FOREGEN_KEY_2 is replaced before FOREGEN_KEY because the second marker
                        ' is a prefix of the first. With keys 7 and 9, the order used turns
                        ' FOREGEN_KEY_2 into 9. The reverse order would give 7_2.
                        Using sql As New SqlCommand(textt.Replace("FOREGEN_KEY_2", forgenKey2.ToString).Replace("FOREGEN_KEY", forgenKey.ToString), conSql, trs)
                            sql.CommandType = CommandType.Text
                            sql.ExecuteNonQuery()
                        End Using
                    Next
                    If Not IsNothing(_ekSorgularProcedure) AndAlso _ekSorgularProcedure.Count > 0 Then
                        ' Each hashtable becomes one stored procedure call. Every entry except
                        ' PROCEDURE becomes a parameter named @ followed by its key.
                        For Each sararrayList As Hashtable In _ekSorgularProcedure
                            Using sql As New SqlCommand(CStr(sararrayList.Item("PROCEDURE")), conSql, trs)
                                sql.CommandType = CommandType.StoredProcedure
                                For Each dsEntry As DictionaryEntry In sararrayList
                                    If dsEntry.Value.ToString = "FOREGEN_KEY_2" Then
                                        ' Assigning to dsEntry changes only the loop copy of the
                                        ' entry, which the parameter below reads. The hashtable
                                        ' itself keeps the marker text.
                                        dsEntry.Value = forgenKey2
                                    End If
                                    If dsEntry.Value.ToString = "FOREGEN_KEY" Then
                                        dsEntry.Value = forgenKey
                                    End If
                                    Select Case dsEntry.Key.ToString
                                        Case "PROCEDURE"
                                        Case Else
                                            ' Keys containing TARIH are parsed as dates with the
                                            ' current culture. Other values are passed as they
                                            ' are.
                                            If InStr(dsEntry.Key.ToString, "TARIH") > 0 Then
                                                sql.Parameters.AddWithValue("@" & dsEntry.Key.ToString, DateTime.Parse(dsEntry.Value.ToString))
                                            Else
                                                sql.Parameters.AddWithValue("@" & dsEntry.Key.ToString, dsEntry.Value)
                                            End If
                                    End Select
                                Next
                                sql.ExecuteNonQuery()
                            End Using
                        Next
                    End If
                    ' Commit comes only after every queued step. Id becomes the first saved row's
                    ' key, or 0 when sqlDizisi has no save row.
                    trs.Commit()
                    Me._hataDurumu.Id = forgenKey
                Catch exs As SqlException
                    Me._hataDurumu.Id = -1
                    Me._hataDurumu.Hatavarmi = True
                    Me._hataDurumu.SqlException = exs
                    Me._hataDurumu.Nerden = "Save"
                    ' The numeric log labels 1 to 5 tell which catch block wrote the entry.
                    GetLog(GetType(DataLayer).ToString).WriteError(1.ToString, exs)
                    Try
                        ' A failing rollback is only logged, so the recorded save error stays the
                        ' one reported.
                        trs.Rollback()
                    Catch ex As Exception
                        GetLog(GetType(DataLayer).ToString).WriteError(2.ToString, ex)
                    End Try
                Catch ex As Exception
                    Me._hataDurumu.Id = -1
                    Me._hataDurumu.Hatavarmi = True
                    Me._hataDurumu.Exception = ex
                    Me._hataDurumu.Nerden = "Save"
                    GetLog(GetType(DataLayer).ToString).WriteError(3.ToString, ex)
                    Try
                        trs.Rollback()
                    Catch exs As Exception
                        GetLog(GetType(DataLayer).ToString).WriteError(4.ToString, exs)
                    End Try
                Finally
                    ' The queues belong to this save alone, so a later save does not run them again.
                    _ekSorgularIlkCalisacak.Clear()
                    _ekSorgular.Clear()
                    _ekSorgularProcedure.Clear()
                    conSql.Close()
                End Try
            Catch ex As Exception
                ' Reached when the connection cannot open or BeginTransaction fails. The user gets
                ' a connection-problem message, and queued SQL stays queued because the inner
                ' Finally was not reached.
                Me._hataDurumu.Id = -1
                Me._hataDurumu.Hatavarmi = True
                Me._hataDurumu.Exception = ex
                Me._hataDurumu.Nerden = "Save"
                GetLog(GetType(DataLayer).ToString).WriteError(5.ToString, ex)
                Msg.Mesajiver(Mesajci.MesajTuru.SqlBalantisorunu, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte, "")
            End Try
        End Using
    End Sub
#End Region

#Region "Yardımcı Fonksiyonlar"
    ''' <summary>
    ''' bit counts as numeric here, so a non-numeric bit value becomes 0 in Save.
    ''' </summary>
    Function IsNumericType(gelentip As String) As Boolean
        Select Case gelentip
            Case "decimal", "float", "real", "money", "bigint", "int", "smallint", "tinyint", "bit"
                Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' gelen must be a Hashtable with a PROCEDURE entry, since Save casts each item to Hashtable
    ''' and reads that key.
    ''' </summary>
    Sub AddProcedure(gelen As Object)
        _ekSorgularProcedure.Add(gelen)
    End Sub

    ''' <summary>
    ''' The text may contain FOREGEN_KEY or FOREGEN_KEY_2. These are replaced with the keys
    ''' generated by the next Save on this instance.
    ''' </summary>
    Sub AddSql(gelen As String)
        _ekSorgular.Add(gelen)
    End Sub

    ''' <summary>
    ''' Runs at the start of the next Save, before any keys exist, so markers in this text are not
    ''' replaced.
    ''' </summary>
    Sub AddFirsrRunSql(sqlString As String)
        _ekSorgularIlkCalisacak.Add(sqlString)
    End Sub

    ''' <summary>
    ''' Returns True when the server part of the LOCAL data source, before any instance name, equals
    ''' this computer's name. For example, data source PC1\SQLEXPRESS on machine PC1 gives True,
    ''' while a data source of . gives False. Without a LOCAL entry the result is False.
    ''' </summary>
    Public Function AnaMakinaMi() As Boolean
        For Each item As ConnectionStringSettings In ConfigurationManager.ConnectionStrings
            If item.Name = "LOCAL" Then
                Dim connStr = item.ToString
                Dim sqlstr As New SqlConnectionStringBuilder(connStr)
                Dim dizi As String()
                ' dizi(0) is the host part. For a data source without an instance name, it is the
                ' whole data source.
                dizi = Split(sqlstr.DataSource & "\", "\")
                Dim kayit As String = SystemInformation.ComputerName.ToString
                If kayit = dizi(0) Then
                    Return True
                Else
                    Return False
                End If
            End If
        Next
        Return False
    End Function
#End Region

#Region "Resmi Formdan DataSet'e Atar"
    ''' <summary>
    ''' Loads the RESIM column of the RESIM row with the given ID, also matching SIRA when sira is
    ''' not 0, into the editor. No row, a NULL value or any error leaves the editor without an
    ''' image.
    ''' </summary>
    Sub PictureToForm(kartid As Long, ByRef pictureEdit As DevExpress.XtraEditors.PictureEdit, Optional sira As Integer = 0)
        Using conSql As New SqlConnection(ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString)
            Try
                Dim sqltext As String
                If sira = 0 Then
                    sqltext = "SELECT RESIM FROM RESIM  WHERE ID=" & kartid
                Else
                    sqltext = "SELECT RESIM FROM RESIM  WHERE ID=" & kartid & " AND SIRA =" & sira
                End If
                conSql.Open()
                Using sql As New SqlCommand(sqltext, conSql)
                    ' ExecuteScalar returns Nothing when no row matches, which the check below
                    ' handles.
                    Dim img() As Byte = sql.ExecuteScalar
                    If Not img Is Nothing Then
                        Using ms As New System.IO.MemoryStream(img, 0, img.Length)
                            ms.Write(img, 0, img.Length)
                            ms.Position = 0
                            ' The image is copied into a new Bitmap because an image from
                            ' Image.FromStream needs its stream to stay open. The copy stays valid
                            ' after the stream is closed.
                            Using kaynak As System.Drawing.Image = System.Drawing.Image.FromStream(ms, True)
                                pictureEdit.Image = New System.Drawing.Bitmap(kaynak)
                            End Using
                        End Using
                    Else
                        pictureEdit.Image = Nothing
                    End If
                End Using
            Catch ex As SqlException
                GetLog(GetType(DataLayer).ToString).WriteError(ex)
                pictureEdit.Image = Nothing
            Catch ex As Exception
                GetLog(GetType(DataLayer).ToString).WriteError(ex)
                pictureEdit.Image = Nothing
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Rows with a negative ID are written as REKLAM&lt;ID&gt;.jpg; for example, ID -3 gives
    ''' REKLAM-3.jpg. The REKLAM_RESIM folder must already exist. Bytes are written as stored, a
    ''' NULL image gets no file, and any error stops the remaining rows without notice.
    ''' </summary>
    Sub PicttureToDisk()
        Using conSql As New SqlConnection(ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString)
            Try
                Dim dataimage As Byte() = Nothing
                conSql.Open()
                Using adap As New SqlDataAdapter("SELECT ID,RESIM FROM RESIM  WHERE ID<0", conSql)
                    Using Dtbl = New DataTable
                        adap.Fill(Dtbl)
                        For Each dr As DataRow In Dtbl.Rows
                            dataimage = TryCast(dr("RESIM"), Byte())
                            If IsNothing(dataimage) Then Continue For
                            Using jpgDosya As New FileStream(Application.StartupPath & "\REKLAM_RESIM\REKLAM" & dr("ID").ToString & ".jpg", FileMode.Create)
                                jpgDosya.Write(dataimage, 0, dataimage.Length)
                            End Using
                        Next
                    End Using
                End Using
            Catch ex As Exception
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Rebuilds the URUN_RESIM folder from scratch and writes each image returned by POS_RESIM_AL
    ''' as ID.jpg. Because the folder is emptied first, images no longer returned by the procedure
    ''' disappear.
    ''' </summary>
    Sub PictureToDiskStok()
        If Not My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\URUN_RESIM") Then
            My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\URUN_RESIM")
        Else
            My.Computer.FileSystem.DeleteDirectory(Application.StartupPath & "\URUN_RESIM", FileIO.DeleteDirectoryOption.DeleteAllContents)
            Application.DoEvents()
            My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\URUN_RESIM")
        End If
        Using ConStr As New SqlConnection(ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString)
            Try
                Dim dataimage As Byte() = Nothing
                ConStr.Open()
                Using adap As New SqlDataAdapter("POS_RESIM_AL", ConStr)
                    Using Dtbl = New DataTable
                        adap.Fill(Dtbl)
                        For Each dr As DataRow In Dtbl.Rows
                            dataimage = TryCast(dr("RESIM"), Byte())
                            If Not IsNothing(dataimage) Then
                                ' Images over 131072 bytes get a quality from the size ratio plus
                                ' 10. For example, 262144 bytes gives 50 plus 10, so 60, and the
                                ' image is passed to ResmiKaydet with that quality. 150000 bytes
                                ' gives about 87 plus 10, not below 90, so the bytes are written
                                ' unchanged. Only images above roughly 160 KB are passed on.
                                If dataimage.Length > 131072 Then
                                    Dim kalite As Integer = CInt_((131072 / dataimage.Length * 100), 0) + 10
                                    If (kalite < 90) Then
                                        ResmiKaydet(dr, dataimage, kalite)
                                    Else
                                        Using jpgDosya As New FileStream(Application.StartupPath & "\URUN_RESIM\" & dr("ID").ToString & ".jpg", FileMode.Create)
                                            jpgDosya.Write(dataimage, 0, dataimage.Length)
                                        End Using
                                    End If
                                Else
                                    Using jpgDosya As New FileStream(Application.StartupPath & "\URUN_RESIM\" & dr("ID").ToString & ".jpg", FileMode.Create)
                                        jpgDosya.Write(dataimage, 0, dataimage.Length)
                                    End Using
                                End If
                            End If
                            dataimage = Nothing
                        Next
                    End Using
                End Using
            Catch ex As Exception
            End Try
        End Using
    End Sub
#End Region

#Region "Import/Export"
    ''' <summary>
    ''' Builds an empty DataTable whose columns match the named table. int, bigint, bit, decimal and
    ''' date get typed columns. Every other type, datetime included, becomes String. An unknown
    ''' table name gives a table with no columns.
    ''' </summary>
    Function DataTableOrnegiOlustur(tableName As String) As DataTable
        Dim dt As New DataTable
        ' Single quotes in the name are doubled so it fits inside the SQL literal.
        Dim tableTyp As DataTable = GetDataTable("SELECT COLUMN_NAME,DATA_TYPE FROM INFORMATION_SCHEMA.COLUMNS  WHERE TABLE_NAME ='" & Replace(tableName, "'", "''") & "'")
        For i As Integer = 0 To tableTyp.Rows.Count - 1
            Dim row As DataRow = tableTyp.Rows(i)
            Select Case row("DATA_TYPE").ToString
                Case "int"
                    dt.Columns.Add(row("COLUMN_NAME").ToString, GetType(Integer))
                Case "bigint"
                    dt.Columns.Add(row("COLUMN_NAME").ToString, GetType(Long))
                Case "bit"
                    dt.Columns.Add(row("COLUMN_NAME").ToString, GetType(Boolean))
                Case "decimal"
                    dt.Columns.Add(row("COLUMN_NAME").ToString, GetType(Decimal))
                Case "date"
                    dt.Columns.Add(row("COLUMN_NAME").ToString, GetType(DateTime))
                Case Else
                    dt.Columns.Add(row("COLUMN_NAME").ToString, GetType(String))
            End Select
        Next
        Return dt
    End Function

    ''' <summary>
    ''' Bulk-copies every row into tableName, mapping each DataTable column to the destination
    ''' column of the same name. Any error returns False with nothing logged. tableName is not
    ''' changed despite ByRef.
    ''' </summary>
    Function DataTableToData(dataTable As DataTable, ByRef tableName As String) As Boolean
        Try
            Using conSql As New SqlConnection(ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString)
                conSql.Open()
                Using bulkCopy As New SqlBulkCopy(conSql)
                    bulkCopy.BulkCopyTimeout = 0 '0=Sürenin olmadığı etkin bir şekilde sunmuş olduk
                    bulkCopy.BatchSize = 5000 '5000 er olarak gündermesini sağladık
                    bulkCopy.DestinationTableName = tableName
                    For Each column As Object In dataTable.Columns()
                        bulkCopy.ColumnMappings.Add(column.ToString(), column.ToString())
                    Next
                    bulkCopy.WriteToServer(dataTable)
                    Return True
                End Using
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "Multi User"
    ''' <summary>
    ''' Claims a user seat for this machine in the tempdb table systemp. Returns True when PcId
    ''' already has a row, or when a new row is added while fewer than Kackullanici rows exist.
    ''' Returns False when the seats are full or anything fails.
    ''' </summary>
    Public Function Giris() As Boolean
        ' Uses tempdb, which SQL Server recreates on every restart, so all seats are freed when
        ' the server restarts.
        Dim conSql As New SqlConnection(GetConStrTemp)
        Try
            Dim sqlString As String
            Dim tabloVar As Boolean
            conSql.Open()
            Using comm As New SqlCommand("SELECT TABLE_NAME FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME='systemp'", conSql)
                comm.CommandTimeout = 0
                comm.CommandType = CommandType.Text
                Try
                    Dim adap1 As New SqlDataAdapter(comm)
                    Dim Dtbl As New DataTable
                    adap1.Fill(Dtbl)
                    If Dtbl.Rows.Count > 0 Then
                        tabloVar = True
                    Else
                        tabloVar = False
                    End If
                Catch
                    tabloVar = False
                End Try
            End Using
            ' The table is created when missing. A failed create, for example because another
            ' client created it a moment earlier, is still treated as an existing table.
            If Not tabloVar Then
                sqlString = "CREATE TABLE [dbo].[systemp](" &
                                "[ID] [int] IDENTITY(1,1) NOT NULL," &
                                "[ID_NUMBER] [bigint] NULL," &
                                "CONSTRAINT [PK_T] PRIMARY KEY CLUSTERED " &
                                "([ID] ASC " &
                ")WITH (PAD_INDEX = OFF, STATISTICS_NORECOMPUTE = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON) ON [PRIMARY] " &
                ") ON [PRIMARY]"
                Try
                    Using commSql As New SqlCommand(sqlString, conSql)
                        commSql.ExecuteNonQuery()
                    End Using
                    tabloVar = True
                Catch
                    tabloVar = True
                End Try
            End If
            If tabloVar Then
                ' A machine that already holds a seat is let in without taking another one.
                Using commSql As New SqlCommand("SELECT ID FROM systemp WHERE ID_NUMBER =" & PcId, conSql)
                    Dim adap1 As New SqlDataAdapter(commSql)
                    Dim Dtbl As New DataTable
                    adap1.Fill(Dtbl)
                    If Dtbl.Rows.Count > 0 Then
                        Return True
                    End If
                End Using

                Using commSql As New SqlCommand("SELECT ID FROM systemp", conSql)
                    Dim adap2 As New SqlDataAdapter(commSql)
                    Dim Dtbl2 As New DataTable
                    adap2.Fill(Dtbl2)
                    ' For example, with Kackullanici 3 and three rows from other machines, the
                    ' login is refused.
                    If Dtbl2.Rows.Count >= Kackullanici Then
                        Return False
                    End If
                    tabloVar = True
                End Using
            End If
            If tabloVar Then
                sqlString = "INSERT INTO systemp (ID_NUMBER) VALUES(" & PcId & ")"
                Try
                    Using commSql As New SqlCommand(sqlString, conSql)
                        commSql.ExecuteNonQuery()
                    End Using
                    Return True
                Catch
                    Return False
                End Try
            End If
        Catch ex As Exception
            Msg.Mesajiver(Mesajci.MesajTuru.SqlBalantisorunu, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte, "")
            Return False
        Finally
            conSql?.Dispose()
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Swaps the Catalog value of the LOCAL connection string for tempdb. For example, Initial
    ''' Catalog=X becomes Initial Catalog=tempdb. The string must contain Catalog=, or dizi(1)
    ''' throws.
    ''' </summary>
    Private Function GetConStrTemp() As String
        Dim sqlstr As String
        sqlstr = ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString
        Dim dizi() As String = Split(sqlstr, "Catalog=")
        Dim disizi As String() = dizi(1).Split(";"c)
        sqlstr = sqlstr.Replace("Catalog=" & disizi(0), "Catalog=tempdb")
        Return sqlstr
    End Function

    ''' <summary>
    ''' Frees this machine's seat and also removes rows whose ID_NUMBER is 0. SQL error 208, invalid
    ''' object name, means systemp does not exist, and that counts as success. Other SQL errors
    ''' return False.
    ''' </summary>
    Public Function Cikis() As Boolean
        Using con As New SqlConnection(GetConStrTemp)
            Try
                con.Open()
                Using cmd1 As New SqlCommand("DELETE FROM systemp WHERE ID_NUMBER=0 OR ID_NUMBER =" & PcId, con)
                    cmd1.CommandTimeout = 0
                    cmd1.ExecuteNonQuery()
                End Using
                Return True
            Catch ext As SqlException
                If ext.Number = 208 Then
                    Return True
                Else
                    Return False
                End If
            End Try
        End Using

    End Function
#End Region

#Region "Database Kontroller"
    ''' <summary>
    ''' Asks master for the state of the LOCAL catalog. Returns True for ONLINE and also when
    ''' sys.databases has no row for that name. Any other state or error returns False.
    ''' </summary>
    Public Function IsOnlineDatabase() As Boolean
        Dim dizi2 As String()
        Try
            Dim sqlLimit As String
            Dim Sqlstr As String = GetConStrMaster(dizi2)
            Dim sqlCon As New SqlConnection(Sqlstr)
            Try
                sqlLimit = "SELECT state_desc FROM sys.databases WHERE name = '" & dizi2(0).ToString & "'"
                Using sql As New SqlCommand(sqlLimit, sqlCon)
                    sql.CommandTimeout = 0
                    Dim sdp As New SqlDataAdapter(sql)
                    Dim dtp As New DataTable
                    sdp.Fill(dtp)
                    If Not IsNothing(dtp) AndAlso dtp.Rows.Count > 0 Then
                        If dtp.Rows(0)(0).ToString = "ONLINE" Then
                            Return True
                        Else
                            Return False
                        End If
                    End If
                End Using
            Finally
                sqlCon?.Dispose()
            End Try

        Catch
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Returns the LOCAL connection string pointed at master. Through dizi2 it hands back the split
    ''' tail, whose first item is the original catalog name; callers use dizi2(0) as the database
    ''' name.
    ''' </summary>
    Private Function GetConStrMaster(ByRef dizi2 As String()) As String
        Dim sqlstr As String
        sqlstr = ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString
        Dim dizi() As String = Split(sqlstr, "Catalog=")
        dizi2 = dizi(1).Split(";"c)
        sqlstr = sqlstr.Replace("Catalog=" & dizi2(0).ToString, "Catalog=master")
        Return sqlstr
    End Function

    ''' <summary>
    ''' Returns True for MULTI_USER and also when the database is not listed. SINGLE_USER,
    ''' RESTRICTED_USER and errors give False.
    ''' </summary>
    Public Function IsMultiUserDatabase() As Boolean
        Dim dizi2 As String()
        Try
            Dim sqlLimit As String
            Dim Sqlstr As String = GetConStrMaster(dizi2)
            Dim sqlCon As New SqlConnection(Sqlstr)
            Try
                sqlLimit = "SELECT user_access_desc FROM sys.databases WHERE name = '" & dizi2(0).ToString & "'"
                Using sql As New SqlCommand(sqlLimit, sqlCon)
                    sql.CommandTimeout = 0
                    Dim sdp As New SqlDataAdapter(sql)
                    Dim dtp As New DataTable
                    sdp.Fill(dtp)
                    If Not IsNothing(dtp) AndAlso dtp.Rows.Count > 0 Then
                        If dtp.Rows(0)(0).ToString = "MULTI_USER" Then
                            Return True
                        Else
                            Return False
                        End If
                    End If
                End Using
            Finally
                sqlCon?.Dispose()
            End Try
        Catch
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Returns True when master lists the catalog, whatever its state. A query failure shows the
    ''' connection message and returns False. Errors while building the connection string happen
    ''' before the Try and reach the caller.
    ''' </summary>
    Public Function IsFindDatabase() As Boolean
        Dim dizi2 As String()
        Dim sqlLimit As String
        Dim Sqlstr As String = GetConStrMaster(dizi2)
        Dim sqlCon As New SqlConnection(Sqlstr)
        Try
            sqlLimit = "SELECT state_desc DatabaseStatus_sysDatabase FROM sys.databases WHERE name = '" & dizi2(0).ToString & "'"
            Using sql As New SqlCommand(sqlLimit, sqlCon)
                sql.CommandTimeout = 0
                Dim sdp As New SqlDataAdapter(sql)
                Dim dtp As New DataTable
                sdp.Fill(dtp)
                If Not IsNothing(dtp) AndAlso dtp.Rows.Count > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        Catch ex As Exception
            Msg.Mesajiver(Mesajci.MesajTuru.SqlBalantisorunu, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte, "")
            Return False
        Finally
            sqlCon?.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' With multiUser False, runs the full repair sequence: reset the status, switch to EMERGENCY,
    ''' check, go single-user, repair allowing data loss, then return to multi-user. With True, only
    ''' the final multi-user step runs.
    ''' </summary>
    Public Sub RepairDatabase(Optional ByVal multiUser As Boolean = False)
        Dim sqlString As New ArrayList
        If Not multiUser Then
            ' XX-XX-XX is replaced with the catalog name in ExecuteSqlString.
            sqlString.Add("EXEC SP_RESETSTATUS 'XX-XX-XX'")
            sqlString.Add("ALTER DATABASE XX-XX-XX Set EMERGENCY")
            sqlString.Add("DBCC CHECKDB('XX-XX-XX',NOINDEX)")
            sqlString.Add("ALTER DATABASE XX-XX-XX SET SINGLE_USER WITH ROLLBACK IMMEDIATE")
            ' REPAIR_ALLOW_DATA_LOSS requires single-user mode, hence the step before it.
            sqlString.Add("DBCC CHECKDB('XX-XX-XX', REPAIR_ALLOW_DATA_LOSS)")
        End If
        sqlString.Add("ALTER DATABASE XX-XX-XX SET MULTI_USER")
        ExecuteSqlString(sqlString)
    End Sub
    ''' <summary>
    ''' Runs each command on master in list order with no timeout, while a splash screen is shown.
    ''' </summary>
    Private Sub ExecuteSqlString(k As ArrayList)
        Dim dizi2 As String()
        Dim Sqlstr As String = GetConStrMaster(dizi2)
        Dim sqlCon As New SqlConnection(Sqlstr)
        Try
            Dim sonuc As String
            SplashScreenManagerr.OpenSplashScreen()
            SplashScreenManagerr.SetDescriptionSplashScreen(Dil.Cevir("DATA_ONARILIYOR", False))
            sqlCon.Open()
            Dim komutSayisi As Integer = 0
            For Each text As String In k
                sonuc = text.ToString.Replace("XX-XX-XX", dizi2(0).ToString)
                Using sqlcomm As New SqlCommand(sonuc, sqlCon)
                    sqlcomm.CommandTimeout = 0
                    sqlcomm.ExecuteNonQuery()
                End Using
                ' After the third command, the check in repair mode, the splash switches to the
                ' power warning for the remaining steps. A SqlException stops the remaining
                ' commands and is logged; the caller checks the database state again afterwards.
                If komutSayisi >= 2 Then
                    SplashScreenManagerr.SetDescriptionSplashScreen(Dil.Cevir("CIHAZINIZIN_ELEKTIRIGINI_KESMEYIN", False))
                End If
                komutSayisi = komutSayisi + 1
            Next
        Catch exs As SqlException
            GetLog(GetType(DataLayer).ToString).WriteError(exs)
        Finally
            SplashScreenManagerr.CloseSplashScreen()
            sqlCon?.Dispose()
        End Try
    End Sub
#End Region

#Region "Dispose"
    ''' <summary>
    ''' Dispose closes no connections, because every method opens and closes its own.
    ''' </summary>
    Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)

        ' Bu kısımda garbage collector uyarılır. Bundan dolayı finalizer çağrılmayacak
        GC.SuppressFinalize(Me)
    End Sub
    ' Bu eleman birçok defa çağrılabilir
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Eğer disposed=true ise bu kısım bir daha çalışmayacak
        If Not Me._disposed Then
            If disposing Then
                ' Burada Managed entity’lerin tüm free operasyonları yapılacak
                _ekSorgular = Nothing
                _ekSorgularProcedure = Nothing
                _ekSorgularIlkCalisacak = Nothing
                'hataDurumu.sqlException & hataDurumu.Exception manage entity
                _hataDurumu = Nothing
            End If
            Me._disposed = True
        End If

    End Sub
#End Region

End Class
End Namespace
