' Wraps SQL Server access for a database chosen by the connection-string name passed as firma, and
' fills DevExpress lookup editors from query results. Each method opens its own SqlConnection for
' the call and disposes it. Readers return a DataTable, or the first cell converted to Decimal,
' Long or Boolean, and turn most failures into Nothing, 0 or False. Save runs a list of Hashtable
' row descriptions in one transaction, builds INSERT, UPDATE or DELETE text, and fills parameters
' using column metadata cached in SCHEMA.KimNerde and SCHEMA.KimIcerik. Save reports its outcome
' only through HataDurumu, so callers read that field after the call.
Imports System.Data.SqlClient
Imports System.Configuration
Imports System.Linq.Expressions
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils

Public Class DataLayer
    ''' <summary>
    ''' Outcome of the last Save on this instance: the first inserted or updated row's ID as text
    ''' after a commit, or "E" after any failure.
    ''' </summary>
    Public HataDurumu As String = ""
    ''' <summary>
    ''' Copies every row of dataTable into tableName, mapping each source column to a destination
    ''' column of the same name, so the target needs matching column names. Timeout 0 removes the
    ''' time limit, and rows are sent in batches of 5000. Any exception, including an unknown firma
    ''' name, yields False.
    ''' </summary>
    Public Function BulkInsertDataTable(tableName As String, dataTable As DataTable, firma As String) As Boolean
        Try

            Using con As New SqlConnection(ConfigurationManager.ConnectionStrings(firma).ConnectionString())
                con.Open()

                Using bulkCopy As SqlBulkCopy = New SqlBulkCopy(con)
                    bulkCopy.BulkCopyTimeout = 0
                    bulkCopy.BatchSize = 5000
                    bulkCopy.DestinationTableName = tableName

                    For Each column As Object In dataTable.Columns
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
    ''' <summary>
    ''' Returns the first column of the first row as Decimal, or 0 when there are no rows, the cell
    ''' is not numeric, or the query fails, so a real 0 looks the same as a failure. The connection
    ''' is created outside the Try, so an unknown firma name throws to the caller instead of
    ''' returning 0.
    ''' </summary>
    Public Function GetDecimal(sql As String, firma As String) As Decimal
        Using baglanti As New SqlConnection(ConfigurationManager.ConnectionStrings(firma).ConnectionString())
            Try
                baglanti.Open()
                Using cmd As New SqlCommand(sql, baglanti)
                    ' A CommandTimeout of 0 means the query may run without any time limit.
                    cmd.CommandTimeout = 0
                    Dim adapter As New SqlDataAdapter(cmd)
                    Dim table As New DataTable()
                    adapter.Fill(table)
                    If Not IsNothing(table) Then
                        If table.Rows.Count > 0 Then
                            ' A NULL cell arrives as DBNull, which IsNumeric rejects, so NULL
                            ' reads as 0.
                            If IsNumeric(table.Rows(0)(0)) Then
                                Return CType(table.Rows(0)(0), Decimal)
                            Else
                                Return 0
                            End If
                        Else
                            Return 0
                        End If
                    Else
                        Return 0
                    End If
                End Using
            Catch ex As SqlException
                Return 0
            Catch ex As Exception
                Return 0
            End Try
        End Using
    End Function
    ''' <summary>
    ''' True only when the first cell of the first row converts to True, for example a bit value of
    ''' 1. No rows or any error gives False, and a NULL cell makes CType throw, which the general
    ''' Catch also turns into False.
    ''' </summary>
    Public Function GetBoolen(sql As String, firma As String) As Boolean
        Using baglanti As New SqlConnection(ConfigurationManager.ConnectionStrings(firma).ConnectionString())
            Try
                baglanti.Open()
                Using cmd As New SqlCommand(sql, baglanti)
                    cmd.CommandTimeout = 0
                    Using ad As New SqlDataAdapter(cmd)
                        Using tbl As New DataTable()
                            ad.Fill(tbl)
                            If Not IsNothing(tbl) Then
                                If tbl.Rows.Count > 0 Then
                                    If CType(tbl.Rows(0)(0), Boolean) = True Then
                                        Return CType(tbl.Rows(0)(0), Boolean) = True
                                    Else
                                        Return False
                                    End If
                                Else
                                    Return False
                                End If
                            Else
                                Return False
                            End If
                        End Using
                    End Using
                End Using
            Catch ex As SqlException
                Return False
            Catch ex As Exception
                Return False
            End Try
        End Using
    End Function
    ''' <summary>
    ''' Runs free SQL text and returns every row of its first result set. Any exception yields
    ''' Nothing, so callers must test for it, as Save does before using the column metadata.
    ''' </summary>
    Public Function GetDataTable(sql As String, firma As String) As DataTable
        Using baglanti As New SqlConnection(ConfigurationManager.ConnectionStrings(firma).ConnectionString())
            Try
                baglanti.Open()
                Using cmd As New SqlCommand(sql, baglanti)
                    cmd.CommandTimeout = 0
                    Dim adapter As New SqlDataAdapter(cmd)
                    Dim table As New DataTable()
                    adapter.Fill(table)
                    Return table
                End Using
            Catch ex As Exception
                Return Nothing
            End Try
        End Using
    End Function
    ''' <summary>
    ''' Calls the stored procedure named by procedure with one parameter per Hashtable entry, named
    ''' by the key with an @ prefix. Hashtable order is arbitrary, but AddWithValue binds by name,
    ''' so order does not matter.
    ''' </summary>
    Public Function GetDataTable(procedure As String, prmt As Hashtable, firma As String) As DataTable
        Using baglanti As New SqlConnection(ConfigurationManager.ConnectionStrings(firma).ConnectionString())
            Try
                baglanti.Open()
                Using cmd As New SqlCommand(procedure, baglanti)
                    cmd.CommandTimeout = 0
                    cmd.CommandType = CommandType.StoredProcedure
                    If Not IsNothing(prmt) Then
                        For Each de As DictionaryEntry In prmt
                            ' Keys containing TARIH anywhere (InStr is 1-based, so a result above
                            ' 0 means found) have their values parsed as DateTime in the current
                            ' culture. An unparsable value throws and the method returns Nothing.
                            If InStr(de.Key.ToString, "TARIH") > 0 Then
                                cmd.Parameters.AddWithValue("@" & de.Key.ToString, DateTime.Parse(de.Value.ToString))
                            Else
                                cmd.Parameters.AddWithValue("@" & de.Key.ToString, de.Value)
                            End If

                        Next
                    End If
                    Dim adapter As New SqlDataAdapter(cmd)
                    Dim table As New DataTable()
                    adapter.Fill(table)
                    adapter.Dispose()
                    Return table
                End Using
            Catch ex As SqlException
                Return Nothing
            Catch ex As Exception
                Return Nothing
            End Try
        End Using
    End Function
    ''' <summary>
    ''' True means the statement ran without an exception, not that any row changed, because the
    ''' affected-row count is discarded.
    ''' </summary>
    Public Function SaveRow(sql As String, firma As String) As Boolean
        Using baglanti As New SqlConnection(ConfigurationManager.ConnectionStrings(firma).ConnectionString())
            Try
                baglanti.Open()
                Using cmd As New SqlCommand(sql, baglanti)
                    cmd.CommandTimeout = 0
                    cmd.ExecuteNonQuery()
                    Return True
                End Using
            Catch ex As Exception
                Return False
            End Try
        End Using
    End Function
    ''' <summary>
    ''' Reads only the first column of the first row through a data reader; the loop returns on its
    ''' first pass. Save uses it to draw new keys from the ID sequence, and 0 stands for no rows,
    ''' non-numeric data or an error.
    ''' </summary>
    Public Function GetLong(sql As String, firma As String) As Long
        Using baglanti As New SqlConnection(ConfigurationManager.ConnectionStrings(firma).ConnectionString())
            Try
                baglanti.Open()
                Dim dr As SqlDataReader
                Using sqc As New SqlCommand(sql, baglanti)
                    sqc.CommandTimeout = 0
                    dr = sqc.ExecuteReader
                    If dr.HasRows Then
                        Do While dr.Read
                            If IsNumeric(dr(0).ToString) Then
                                Return CType(dr(0).ToString, Long)
                            Else
                                Return 0
                            End If
                        Loop
                    Else
                        Return 0
                    End If
                End Using
            Catch ex As Exception
                Return 0
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Each element of sqlDizisi is a Hashtable for one row: IS set to S means insert or update and
    ''' any other value means delete, TABLO names the table, ID holds the key, ALAN names the key
    ''' column for deletes, and every other key is a column name. All statements share one
    ''' transaction, so a single failure rolls back the whole list.
    ''' </summary>
    Public Sub Save(sqlDizisi As ArrayList, nerden As String, firma As String)
        ' Holds the ID of the first insert or update entry in the list, which later entries can
        ' reference through the FOREGEN_KEY marker.
        Dim ID As Long = 0
        Dim ht As New Hashtable
        Using baglanti As New SqlConnection(ConfigurationManager.ConnectionStrings(firma).ConnectionString())
            Try
                baglanti.Open()
                Dim transaction As SqlTransaction = baglanti.BeginTransaction()

                Try
                    Dim ilk As Boolean = True
                    For i As Integer = 0 To sqlDizisi.Count - 1
                        Dim sqlmetni As String = ""
                        ht = sqlDizisi(i)
                        If ht("IS").ToString = "S" Then 'ekleme ve güncelleme
                            ' An empty or "0" ID marks a new row. Every S entry needs an ID key,
                            ' because ToString on a missing value throws and aborts the batch.
                            If ht("ID").ToString = "" Or ht("ID").ToString = "0" Then
                                'yeni kayıt demektir. insert into SQLKOMUT haline getirilecek
                                ht("ID") = GetLong("SELECT NEXT VALUE FOR ID", firma)
                                ' GetLong returns 0 on any failure, so 0 is treated as a sequence
                                ' error and ends the whole batch.
                                If Not IsNumeric(ht("ID")) OrElse CType(ht("ID"), Long) = 0 Then
                                    Throw New Exception("SEQUNCES=0")
                                End If
                                If ilk = True Then
                                    ID = CType(ht("ID").ToString, Long)
                                End If
                                ilk = False
                                ' Columns and placeholders come from every key except IS and
                                ' TABLO, with ID included, and both lists are built in the same
                                ' pass so they stay aligned. For example {IS=S, TABLO=STOK, ID=7,
                                ' AD=x} gives INSERT INTO STOK(ID,AD) VALUES (@ID,@AD), with the
                                ' order set by the Hashtable.
                                Dim sqlinsert As String = "INSERT INTO " & ht("TABLO").ToString & "("
                                Dim sqlvalues As String = " VALUES ("
                                For Each de As DictionaryEntry In ht
                                    If de.Key.ToString <> "IS" And de.Key.ToString <> "TABLO" Then
                                        sqlinsert += de.Key.ToString & ","
                                        sqlvalues += "@" & de.Key.ToString & ","
                                    End If
                                Next
                                ' Mid drops the trailing comma from each list before the brackets
                                ' are closed.
                                sqlmetni = Mid(sqlinsert, 1, sqlinsert.Length - 1) & ")" & Mid(sqlvalues, 1, sqlvalues.Length - 1) & ")"
                            Else
                                If ilk = True Then
                                    ID = CType(ht("ID").ToString, Long)
                                End If
                                ilk = False
                                ' Sets every key other than ID, IS and TABLO, and finds the row
                                ' with WHERE ID=@ID, so updated tables need a key column named ID.
                                Dim sqlupdate As String = "UPDATE " & ht("TABLO").ToString & " SET "
                                For Each de As DictionaryEntry In ht
                                    If de.Key.ToString <> "ID" And de.Key.ToString <> "IS" And de.Key.ToString <> "TABLO" Then
                                        sqlupdate += de.Key.ToString & "=@" & de.Key.ToString & ","
                                    End If
                                Next
                                sqlmetni = Mid(sqlupdate, 1, sqlupdate.Length - 1) & " WHERE ID=@ID"
                            End If
                        Else 'silme
                            ' Matches the column named by ALAN against the ID value. With ALAN
                            ' naming a child table's parent column, one entry deletes every child
                            ' of that parent.
                            sqlmetni = "DELETE FROM " & ht("TABLO").ToString & " WHERE " & ht("ALAN").ToString & "=@ID"
                        End If

                        Dim cmd As New SqlCommand(sqlmetni, baglanti, transaction)
                        cmd.CommandType = CommandType.Text
                        ' KimNerde maps a table name to a 1-based position in KimIcerik. A result
                        ' of 0 counts as not cached, so column metadata is fetched once per table
                        ' name and reused afterwards.
                        Dim number As Integer = SCHEMA.KimNerde.Item(ht("TABLO").ToString)
                        Dim kolon_adi, val, tip As String
                        Dim kolonbyt As Integer
                        Dim dtkolonlar As DataTable
                        If number = 0 Then
                            ' Fetches each column's name, its maximum character length (0 for
                            ' types without one, -1 for max types) and its type name. Quotes in
                            ' the table name are doubled so the name stays inside the literal.
                            sqlmetni = "SELECT COLUMN_NAME,ISNULL(CHARACTER_MAXIMUM_LENGTH,0) AS COLUM_SIZE ,DATA_TYPE FROM INFORMATION_SCHEMA.COLUMNS  WHERE TABLE_NAME ='" & ht("TABLO").ToString.Replace("'", "''") & "'"
                            dtkolonlar = GetDataTable(sqlmetni, firma)
                            If IsNothing(dtkolonlar) Then
                                Throw New Exception("COLUMNS=NOTHING")
                            End If
                            ' Count+1 equals the position the DataTable takes when appended to
                            ' KimIcerik, as long as both collections grow together.
                            number = SCHEMA.KimNerde.Count + 1
                            SCHEMA.KimNerde.Add(ht("TABLO").ToString, number)
                            SCHEMA.KimIcerik.Add(dtkolonlar)
                        Else
                            ' Subtracting 1 turns the 1-based position into KimIcerik's 0-based
                            ' index.
                            dtkolonlar = SCHEMA.KimIcerik(number - 1)
                        End If
                        ' Parameters are added only for table columns that appear as keys in ht.
                        ' Matching is case-sensitive, and a key with no matching column leaves an
                        ' undeclared @ name in the SQL text, so the statement fails and the batch
                        ' rolls back.
                        For va As Integer = 0 To dtkolonlar.Rows.Count - 1
                            kolon_adi = dtkolonlar.Rows(va)("COLUMN_NAME").ToString
                            kolonbyt = CType(dtkolonlar.Rows(va)("COLUM_SIZE").ToString, Integer)
                            tip = dtkolonlar.Rows(va)("DATA_TYPE").ToString
                            If ht.ContainsKey(kolon_adi) Then
                                ' For bit columns, the text True or False becomes 1 or 0 before
                                ' the numeric handling below.
                                If tip = "bit" Then
                                    If ht(kolon_adi).ToString = "True" Then
                                        ht(kolon_adi) = 1
                                    ElseIf ht(kolon_adi).ToString = "False" Then
                                        ht(kolon_adi) = 0
                                    End If
                                End If
                                If Not IsNothing(ht(kolon_adi)) Then
                                    val = ht(kolon_adi).ToString
                                Else
                                    val = ""
                                End If
                                ' The FOREGEN_KEY marker becomes the first saved row's ID, so
                                ' detail rows can point at a header created earlier in the same
                                ' batch. If no insert or update has run yet, the marker becomes 0.
                                If val = "FOREGEN_KEY" Then
                                    val = ID.ToString
                                End If
                                ' For numeric columns, non-numeric text becomes 0 and BolgeselSayi
                                ' rewrites the separators. The value is still sent as a string for
                                ' SQL Server to convert.
                                If TypeIsNumeric(tip) Then
                                    If Not IsNumeric(val) Then
                                        val = "0"
                                    End If
                                    val = BolgeselSayi(val)
                                ElseIf (tip <> "date" And tip <> "datetime") And (IsNumeric(kolonbyt)) Then
                                    If val.Length > kolonbyt And kolonbyt > 0 Then
                                        val = Mid(val, 1, kolonbyt).Trim
                                    End If
                                End If
                                ' An empty date becomes the current time, and the text is parsed
                                ' in the current culture.
                                If tip = "date" Or tip = "datetime" Then
                                    If val.Trim = "" Then
                                        val = Now.ToString
                                    End If
                                    cmd.Parameters.AddWithValue("@" & kolon_adi, DateTime.Parse(val.Trim))
                                Else
                                    cmd.Parameters.AddWithValue("@" & kolon_adi, val.Trim)
                                End If
                            End If
                        Next
                        cmd.ExecuteNonQuery()
                    Next
                    ' Only a committed batch reports an ID, and a batch made only of deletes
                    ' reports 0.
                    transaction.Commit()
                    HataDurumu = ID.ToString
                Catch ex As SqlException
                    HataDurumu = "E"
                    'Veriler geri alınıyor.
                    Try
                        ' A failed rollback, for example on a broken connection, is ignored so
                        ' that HataDurumu stays E.
                        transaction.Rollback()
                    Catch ex2 As Exception
                    End Try
                Catch ex As Exception
                    HataDurumu = "E"
                    'Veriler geri alınıyor.
                    Try
                        ' Handles every non-SQL error, such as a bad conversion or a sequence
                        ' failure, the same way: status E and a rollback.
                        transaction.Rollback()
                    Catch ex2 As Exception
                    End Try
                Finally
                    baglanti.Close()
                End Try
            Catch ex As Exception
                ' Covers failures in opening the connection or beginning the transaction.
                HataDurumu = "E"
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Only these nine type names, matched exactly as INFORMATION_SCHEMA reports them, count as
    ''' numeric. Save treats any other type as text or a date.
    ''' </summary>
    Public Function TypeIsNumeric(gelentip As String) As Boolean
        Select Case gelentip
            Case "bigint" : Return True
            Case "bit" : Return True
            Case "decimal" : Return True
            Case "float" : Return True
            Case "int" : Return True
            Case "money" : Return True
            Case "real" : Return True
            Case "smallint" : Return True
            Case "tinyint" : Return True
            Case Else : Return False
        End Select
    End Function
    ''' <summary>
    ''' With "." as the separator, commas are taken as thousands marks and removed, so 1,234.5
    ''' becomes 1234.5. With "," dots are removed and the comma becomes a dot, so 1.234,5 becomes
    ''' 1234.5. Any other separator leaves the text unchanged.
    ''' </summary>
    Public Function BolgeselSayi(ByVal gelenSayi As String) As String

        If Modul.DecimalSeparator = "." Then
            gelenSayi = gelenSayi.Replace(",", "")
        ElseIf Modul.DecimalSeparator = "," Then
            gelenSayi = gelenSayi.Replace(".", "").Replace(",", ".")
        End If

        Return gelenSayi
    End Function
    ''' <summary>
    ''' Binds the query result to the editor, which needs columns named AD and ID: it shows AD,
    ''' stores ID, and selects the first row's first column. Any error, including an empty result
    ''' where Rows(0) throws, is swallowed, leaving the editor partly set up.
    ''' </summary>
    Public Sub Doldur(ByVal sql As String, ByRef nesne As LookUpEdit, firma As String)
        Try
            nesne.Properties.DataSource = Nothing
            nesne.Properties.Columns.Clear()
            nesne.Properties.DataSource = GetDataTable(sql, firma)
            nesne.Properties.DisplayMember = "AD"
            nesne.Properties.ValueMember = "ID"
            ' Adds two lookup columns, both bound to AD: a hidden one of width 0, and a visible
            ' 200-pixel one with the caption ID.
            nesne.Properties.Columns.AddRange(New LookUpColumnInfo() {New LookUpColumnInfo("AD", "ID", 0, DevExpress.Utils.FormatType.Numeric, "", False, HorzAlignment.Far), New LookUpColumnInfo("AD", "ID", 200, DevExpress.Utils.FormatType.None, "", True, HorzAlignment.Near)})
            ' An existing OnlyInPopup search mode is kept, and any other mode becomes
            ' AutoComplete.
            If nesne.Properties.SearchMode <> DevExpress.XtraEditors.Controls.SearchMode.OnlyInPopup Then
                nesne.Properties.SearchMode = DevExpress.XtraEditors.Controls.SearchMode.AutoComplete
            End If
            nesne.EditValue = nesne.Properties.DataSource.Rows(0).Item(0)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' The same binding for a tree lookup: a new TreeList is attached and builds its hierarchy from
    ''' USTID as the parent field, so the query must return ID, AD and USTID. Errors are swallowed
    ''' in the same way.
    ''' </summary>
    Public Sub Doldur(ByVal sql As String, ByRef nesne As TreeListLookUpEdit, firma As String)
        Try
            Dim TreeList As New TreeList
            Dim nesne_ As TreeListLookUpEdit
            nesne_ = nesne
            nesne_.Properties.DataSource = GetDataTable(sql, firma)
            nesne_.Properties.DisplayMember = "AD"
            nesne_.Properties.ValueMember = "ID"
            nesne_.Properties.TreeList = TreeList
            TreeList.ParentFieldName = "USTID"
            nesne_.EditValue = nesne_.Properties.DataSource.Rows(0).Item(0)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Runs komut against tempdb on the same server. The Catalog= value is cut out of the
    ''' connection string and replaced with tempdb, and each XX-XX-XX in the command becomes the
    ''' original database name. For example, Initial Catalog=STOK gives tmp(0) = STOK.
    ''' </summary>
    Public Function KomutCalistirOnlar(ByVal komut As String, firma As String) As Boolean
        Dim cnt As String = ConfigurationManager.ConnectionStrings(firma).ConnectionString
        ' A connection string without Catalog= makes the index (1) throw outside the Try, so the
        ' error reaches the caller. Only a SqlException is turned into False.
        Dim tmp() As String = Split(cnt, "Catalog=")(1).Split(";"c)
        cnt = cnt.Replace("Catalog=" & tmp(0), "Catalog=tempdb")
        Using baglanti As New SqlConnection(cnt)
            Try
                baglanti.Open()
                Dim cmt As String = komut.Replace("XX-XX-XX", tmp(0))
                Using cmd As New SqlCommand(cmt, baglanti)
                    cmd.CommandTimeout = 0
                    cmd.ExecuteNonQuery()
                End Using
                Return True
            Catch ex As SqlException
                Return False
            End Try
        End Using
    End Function
End Class
