' Moves point-of-sale data between the application and a SQL Server database. Save and SaveCari
' write lists of Hashtable rows inside one transaction. They build INSERT, UPDATE or DELETE text
' from each row's keys and bind the values through the column list that Schema.GetSchemaLocal
' returns. Callers queue extra work with AddFirstRunSql, AddSql and AddProcedure before a save;
' these queues are instance state, run around the main rows, and are emptied or trimmed when the
' save ends, with the outcome left in KayitDurumu. The remaining methods load barcode lists and
' images into controls or files, keep a per-PC login table in tempdb, and query, repair or update
' the database through the master database.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Text.RegularExpressions
Imports system.Configuration
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid
Imports Utility
''' <summary>
''' Each instance keeps its own queues and last save result, so statements queued on an instance are
''' run by whichever Save or SaveCari call on that same instance comes next.
''' </summary>
Public Class LocalDataLayer
    Inherits P_POS.LocalDataLayerBase
    Implements IDisposable
    ''' <summary>
    ''' _ekSorgularIlkCalisacak holds SQL text run first inside the save transaction. _ekSorgular
    ''' holds SQL text run after the main rows, with FOREGEN_KEY markers replaced.
    ''' _ekSorgularProcedure holds Hashtables that Save runs last as stored procedures. _hataDurumu
    ''' is replaced at the start of each Save or SaveCari.
    ''' </summary>
    Private _ekSorgular As New ArrayList, _ekSorgularIlkCalisacak As New ArrayList, _ekSorgularProcedure As New ArrayList, _hataDurumu As KayitDurumu
    ''' <summary>
    ''' Set by the first Dispose so that later Dispose calls change nothing.
    ''' </summary>
    Private _disposed As Boolean = False
    ''' <summary>
    ''' Result of the latest Save or SaveCari. On success Id is the key of the first insert or
    ''' update row. On failure Id is -1, Hatavarmi is True, and the exception and caller tag are
    ''' filled in.
    ''' </summary>
    Public ReadOnly Property KayitDurumu() As KayitDurumu
        Get
            Return _hataDurumu
        End Get
    End Property

#Region "Genel Numerator"
    ''' <summary>
    ''' Fills the autocomplete list with names and htbl with barcodes under keys 0, 1, 2 and so on,
    ''' in reader order, so key i in htbl holds the barcode of the i-th name added; for three rows
    ''' the keys are 0 to 2. Both are cleared only when the query returns rows, so an empty result
    ''' or an error leaves their previous content in place. tablo is used only as the log message.
    ''' </summary>
    Public Sub AutoCompleteStringCollectionStokBarkod(ByRef htbl As Hashtable, ByRef hangiKarta As AutoCompleteStringCollection, tablo As String)
        Using connection As New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                connection.Open()
                ' The command text comes from _getAotoComplatePRodecureName, and a CommandTimeout
                ' of 0 lets it run with no time limit.
                Using cmd As New SqlCommand(_getAotoComplatePRodecureName(), connection)
                    cmd.CommandTimeout = 0
                    Using dr As SqlDataReader = cmd.ExecuteReader()
                        If dr.HasRows Then
                            hangiKarta.Clear()
                            htbl.Clear()
                            Dim sayac As Integer = 0

                            While dr.Read()
                                ' Rows must expose BARKOD and AD columns. A missing column throws
                                ' and is logged, and the collections keep the rows read up to that
                                ' point.
                                htbl.Add(sayac, dr("BARKOD").ToString.Trim())
                                hangiKarta.Add(dr("AD").ToString.Trim())
                                sayac = sayac + 1
                            End While
                        End If
                    End Using
                End Using

            Catch ex As SqlException
                Sabitler.GetLog(Me.[GetType]().Name).WriteError(tablo, ex)
            Catch ex As Exception
                Sabitler.GetLog(Me.[GetType]().Name).WriteError(tablo, ex)
            Finally
                connection.Close()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' PosHizliVarsayilanBirim takes precedence over PosRenkBeden: when both are True the
    ''' VARSAYILAN procedure is chosen, and when neither is set the plain POS_BARKOD_AD runs.
    ''' </summary>
    Private Function _getAotoComplatePRodecureName() As String
        Dim sonuc As String = "EXEC POS_BARKOD_AD"
        If (Sabitler.PosHizliVarsayilanBirim) Then
            sonuc = "EXEC POS_BARKOD_AD_VARSAYILAN"
        Else
            If (Sabitler.PosRenkBeden) Then
                sonuc = "EXEC POS_BARKOD_AD_RENK_BEDEN"
            End If
        End If
        Return sonuc
    End Function

    Public Sub Save(sqlDizisi As ArrayList, nerden As String, Optional ByVal sqlDizisi2 As ArrayList = Nothing)

        _hataDurumu = New KayitDurumu()
        ' foregenKey takes the ID of the first insert or update row of sqlDizisi, and foregenKey2
        ' takes the same from sqlDizisi2. Both stay 0 until such a row is seen.
        Dim foregenKey As Long = 0
        Dim foregenKey2 As Long = 0
        Using connection As New SqlConnection(Me._connectionStringBuilder.ConnectionString)
            Try
                connection.Open()
                Using tran = connection.BeginTransaction()
                    Try
                        Dim sor As Boolean = True
                        ' First-run statements execute before any row and inside the same
                        ' transaction, so a later failure rolls them back as well.
                        For Each sorglar As String In _ekSorgularIlkCalisacak
                            Using cmd As New SqlClient.SqlCommand(sorglar, connection, tran)
                                cmd.CommandType = CommandType.Text
                                cmd.ExecuteNonQuery()
                            End Using
                        Next


                        '---------------------------------- 
                        '               Main tablodaki kayitlarin eklenmesi 
                        For Each hatm As Hashtable In sqlDizisi
                            Dim CmdText As String
                            ' Only the exact text S selects insert or update; every other value, a
                            ' lowercase s included, builds a DELETE.
                            If hatm("IS").ToString() = "S" Then
                                ' A missing ID key makes hatm("ID") Nothing, and ToString then
                                ' throws, which rolls the whole save back.
                                If String.IsNullOrWhiteSpace(hatm("ID").ToString()) OrElse hatm("ID").ToString() = "0" Then
                                    'insert 
                                    hatm("ID") = GetSequnces(hatm("TABLO").ToString(), connection, tran)
                                    If (Not IsNumeric(hatm("ID")) OrElse Sabitler.Clng_(hatm("ID"), 0) = 0) Then
                                        hatm("ID") = GetSequnces(hatm("TABLO").ToString(), connection, tran)
                                        If (Not IsNumeric(hatm("ID")) OrElse Sabitler.Clng_(hatm("ID"), 0) = 0) Then
                                            Throw New Exception("SEQUNCES=0")
                                        End If

                                    End If


                                    ' Only the first insert or update row sets foregenKey, because
                                    ' sor turns False afterwards. A delete row leaves sor
                                    ' untouched, so when the list starts with deletes, the first
                                    ' later insert or update supplies the key. Example: a header
                                    ' is inserted with new ID 500, and detail rows holding the
                                    ' text FOREGEN_KEY are saved with 500.
                                    If sor = True Then
                                        foregenKey = Sabitler.Clng_(hatm("ID").ToString(), 0)
                                    End If
                                    sor = False
                                    Dim ek1 As String = "INSERT INTO " + hatm("TABLO").ToString() + "("
                                    Dim ek2 As String = " VALUES ("
                                    ' The column list and the parameter list are built in the same
                                    ' pass over the Hashtable, so they stay aligned even though
                                    ' Hashtable order is not fixed. For keys IS, TABLO, ID and AD
                                    ' the text becomes INSERT INTO table(ID,AD) VALUES (@ID,@AD),
                                    ' in whatever order the keys come. ID is included because it
                                    ' now holds the new sequence.
                                    For Each dor As DictionaryEntry In hatm
                                        If dor.Key.ToString <> "IS" And dor.Key.ToString <> "TABLO" Then
                                            ek1 = ek1 + dor.Key.ToString + ","
                                            ek2 = ek2 + "@" + dor.Key.ToString + ","
                                        End If
                                    Next

                                    ' Mid with the length minus one drops the trailing comma from
                                    ' each list before the closing parenthesis is added.
                                    CmdText = Mid(ek1.Trim, 1, ek1.Trim.Length - 1) + ")" + Mid(ek2.Trim, 1, ek2.Trim.Length - 1) + ")"

                                Else
                                    'UPDATE 
                                    If sor = True Then
                                        foregenKey = Sabitler.Clng_(hatm("ID").ToString(), 0)
                                    End If
                                    sor = False
                                    ' ID is kept out of the SET list and used only in WHERE
                                    ' ID=@ID. Every other key except IS and TABLO is assigned from
                                    ' a parameter of the same name.
                                    CmdText = "UPDATE " + hatm("TABLO").ToString() + " SET "
                                    For Each de1 As DictionaryEntry In hatm
                                        If de1.Key.ToString() <> "ID" And de1.Key.ToString() <> "IS" And de1.Key.ToString() <> "TABLO" Then
                                            CmdText = CmdText + de1.Key.ToString() + "=@" + de1.Key.ToString() + ","
                                        End If
                                    Next
                                    CmdText = Mid(CmdText.Trim(), 1, CmdText.Trim().Length - 1) + " WHERE ID=@ID"
                                End If
                            Else

                                ' Delete rows must carry ALAN naming a column; that column is
                                ' compared with the row's ID value through @ID.
                                CmdText = "DELETE FROM " + hatm("TABLO").ToString() + " WHERE " + hatm("ALAN").ToString() + "=@ID"


                            End If
                            Using cmd As New SqlClient.SqlCommand(CmdText, connection, tran)
                                cmd.CommandType = CommandType.Text
                                ' Parameters are added only for schema columns that also appear as
                                ' keys in the row. Every key used in the command text must
                                ' therefore be a column in the list Schema.GetSchemaLocal returns
                                ' for TABLO; otherwise the command lacks that parameter, and the
                                ' save fails and rolls back.
                                Dim sh As IList(Of SchemaType) = Schema.GetSchemaLocal(hatm("TABLO").ToString())
                                Using sc As IEnumerator(Of SchemaType) = sh.GetEnumerator()
                                    While sc.MoveNext()
                                        If hatm.ContainsKey(sc.Current.COLUMN_NAME) Then
                                            ' Bit values given as the text True or False are
                                            ' rewritten in the row itself to 1 or 0; other values
                                            ' pass through unchanged.
                                            If sc.Current.DATA_TYPE = "bit" AndAlso Not IsNothing(hatm(sc.Current.COLUMN_NAME)) Then
                                                If hatm(sc.Current.COLUMN_NAME).ToString = "True" Then
                                                    hatm(sc.Current.COLUMN_NAME) = 1
                                                Else
                                                    If hatm(sc.Current.COLUMN_NAME).ToString = "False" Then
                                                        hatm(sc.Current.COLUMN_NAME) = 0
                                                    End If
                                                End If
                                            End If
                                            Dim value As String
                                            ' A Nothing value becomes the empty string, which a
                                            ' numeric column then turns into 0.
                                            If Not IsNothing(hatm(sc.Current.COLUMN_NAME)) Then
                                                value = hatm(sc.Current.COLUMN_NAME).ToString
                                            Else
                                                value = String.Empty
                                            End If
                                            ' The text FOREGEN_KEY in any column is replaced with
                                            ' the first row's ID. This links child rows to the
                                            ' header saved earlier in the same call.
                                            If value = "FOREGEN_KEY" Then
                                                value = foregenKey.ToString
                                            End If
                                            ' Numeric columns get 0 for any text that is not
                                            ' numeric, for example an empty string or "abc".
                                            If Utility.Util.IsNumericSqlType(sc.Current.DATA_TYPE) Then
                                                'numeric ise ve içerik numeric degilse contente 0 kismek
                                                If Not IsNumeric(value) Then
                                                    value = "0"
                                                End If
                                            ElseIf sc.Current.DATA_TYPE <> "date" And sc.Current.DATA_TYPE <> "datetime" And IsNumeric(sc.Current.COLUM_SIZE) Then
                                                'stringde content giriyor ise .. sahadaki buyuklukten fazla ise okupurduk
                                                If value.Length > Sabitler.CInt_(sc.Current.COLUM_SIZE, 0) And Sabitler.CInt_(sc.Current.COLUM_SIZE, 0) > 0 Then
                                                    ' For other columns, date and datetime excepted,
                                                    ' text longer than a positive column size is cut and
                                                    ' trimmed: with size 5, "ABCDEFGH" is stored as
                                                    ' "ABCDE". A size of 0 or below leaves the text
                                                    ' whole.
                                                    value = Mid(value.ToString, 1, Sabitler.CInt_(sc.Current.COLUM_SIZE, 0)).Trim
                                                End If
                                            End If
                                            ' DataUtil.AddParameter receives the row, the column
                                            ' name, the column type and the prepared text.
                                            DataUtil.AddParameter(hatm, cmd, sc.Current.COLUMN_NAME, sc.Current.DATA_TYPE, value)
                                        End If

                                    End While
                                End Using
                                ' Each row runs as soon as its parameters are bound, so later rows
                                ' and queued statements see it within the transaction.
                                cmd.ExecuteNonQuery()
                            End Using
                        Next

                        If Not IsNothing(sqlDizisi2) AndAlso sqlDizisi2.Count > 0 Then
                            ' sor is reset so that the first insert or update row of the second
                            ' list supplies foregenKey2, while foregenKey keeps the first list's
                            ' value.
                            sor = True
                            For Each hatm As Hashtable In sqlDizisi2
                                Dim CmdText As String
                                If hatm("IS").ToString() = "S" Then
                                    If String.IsNullOrWhiteSpace(hatm("ID").ToString()) OrElse hatm("ID").ToString() = "0" Then
                                        'insert 
                                        hatm("ID") = GetSequnces(hatm("TABLO").ToString(), connection, tran)
                                        If (Not IsNumeric(hatm("ID")) OrElse Sabitler.Clng_(hatm("ID"), 0) = 0) Then
                                            hatm("ID") = GetSequnces(hatm("TABLO").ToString(), connection, tran)
                                            If (Not IsNumeric(hatm("ID")) OrElse Sabitler.Clng_(hatm("ID"), 0) = 0) Then
                                                Throw New Exception("SEQUNCES=0")
                                            End If

                                        End If


                                        If sor = True Then
                                            foregenKey2 = Sabitler.Clng_(hatm("ID").ToString(), 0)
                                        End If
                                        sor = False
                                        Dim ek1 As String = "INSERT INTO " + hatm("TABLO").ToString() + "("
                                        Dim ek2 As String = " VALUES ("
                                        For Each dor As DictionaryEntry In hatm
                                            If dor.Key.ToString <> "IS" And dor.Key.ToString <> "TABLO" Then
                                                ek1 = ek1 + dor.Key.ToString + ","
                                                ek2 = ek2 + "@" + dor.Key.ToString + ","
                                            End If
                                        Next

                                        CmdText = Mid(ek1.Trim, 1, ek1.Trim.Length - 1) + ")" + Mid(ek2.Trim, 1, ek2.Trim.Length - 1) + ")"

                                    Else
                                        'UPDATE 
                                        If sor = True Then
                                            foregenKey2 = Sabitler.Clng_(hatm("ID").ToString(), 0)
                                        End If
                                        sor = False
                                        CmdText = "UPDATE " + hatm("TABLO").ToString() + " SET "
                                        For Each de1 As DictionaryEntry In hatm
                                            If de1.Key.ToString() <> "ID" And de1.Key.ToString() <> "IS" And de1.Key.ToString() <> "TABLO" Then
                                                CmdText = CmdText + de1.Key.ToString() + "=@" + de1.Key.ToString() + ","
                                            End If
                                        Next
                                        CmdText = Mid(CmdText.Trim(), 1, CmdText.Trim().Length - 1) + " WHERE ID=@ID"
                                    End If
                                Else

                                    CmdText = "DELETE FROM " + hatm("TABLO").ToString() + " WHERE " + hatm("ALAN").ToString() + "=@ID"


                                End If
                                Using cmd As New SqlClient.SqlCommand(CmdText, connection, tran)
                                    cmd.CommandType = CommandType.Text
                                    Dim sh As IList(Of SchemaType) = Schema.GetSchemaLocal(hatm("TABLO").ToString())
                                    Using sc As IEnumerator(Of SchemaType) = sh.GetEnumerator()
                                        While sc.MoveNext()
                                            If hatm.ContainsKey(sc.Current.COLUMN_NAME) Then
                                                If sc.Current.DATA_TYPE = "bit" AndAlso Not IsNothing(hatm(sc.Current.COLUMN_NAME)) Then
                                                    If hatm(sc.Current.COLUMN_NAME).ToString = "True" Then
                                                        hatm(sc.Current.COLUMN_NAME) = 1
                                                    Else
                                                        If hatm(sc.Current.COLUMN_NAME).ToString = "False" Then
                                                            hatm(sc.Current.COLUMN_NAME) = 0
                                                        End If
                                                    End If
                                                End If
                                                Dim value As String
                                                If Not IsNothing(hatm(sc.Current.COLUMN_NAME)) Then
                                                    value = hatm(sc.Current.COLUMN_NAME).ToString
                                                Else
                                                    value = String.Empty
                                                End If
                                                ' A row in the second list may use either marker:
                                                ' FOREGEN_KEY_2 for the second list's first key or
                                                ' FOREGEN_KEY for the first list's.
                                                If value = "FOREGEN_KEY_2" Then
                                                    value = foregenKey2.ToString
                                                End If
                                                If value = "FOREGEN_KEY" Then
                                                    value = foregenKey.ToString
                                                End If
                                                If Utility.Util.IsNumericSqlType(sc.Current.DATA_TYPE) Then
                                                    'numeric ise ve içerik numeric degilse contente 0 kismek
                                                    If Not IsNumeric(value) Then
                                                        value = "0"
                                                    End If
                                                ElseIf sc.Current.DATA_TYPE <> "date" And sc.Current.DATA_TYPE <> "datetime" And IsNumeric(sc.Current.COLUM_SIZE) Then
                                                    'stringde content giriyor ise .. sahadaki buyuklukten fazla ise okupurduk
                                                    If value.Length > Sabitler.CInt_(sc.Current.COLUM_SIZE, 0) And Sabitler.CInt_(sc.Current.COLUM_SIZE, 0) > 0 Then
                                                        value = Mid(value.ToString, 1, Sabitler.CInt_(sc.Current.COLUM_SIZE, 0)).Trim
                                                    End If
                                                End If
                                                DataUtil.AddParameter(hatm, cmd, sc.Current.COLUMN_NAME, sc.Current.DATA_TYPE, value)
                                            End If

                                        End While
                                    End Using
                                    cmd.ExecuteNonQuery()
                                End Using
                            Next
                        End If

                        For Each eksorgular As String In _ekSorgular
                            ' FOREGEN_KEY_2 must be replaced before FOREGEN_KEY because
                            ' FOREGEN_KEY is a prefix of it. With key 500, replacing the short
                            ' marker first would turn FOREGEN_KEY_2 into 500_2.
                            Using cmd As New SqlClient.SqlCommand(eksorgular.Replace("FOREGEN_KEY_2", foregenKey2.ToString).Replace("FOREGEN_KEY", foregenKey.ToString), connection, tran)
                                cmd.CommandType = CommandType.Text
                                cmd.ExecuteNonQuery()
                            End Using
                        Next
                        If Not IsNothing(_ekSorgularProcedure) AndAlso _ekSorgularProcedure.Count > 0 Then
                            For Each hat As Hashtable In _ekSorgularProcedure
                                ' Each Hashtable names its procedure under PROCEDURE, and every
                                ' other key becomes a parameter called @ followed by the key.
                                Using cmd As New SqlClient.SqlCommand(hat("PROCEDURE"), connection, tran)
                                    cmd.CommandType = CommandType.StoredProcedure
                                    For Each de1 As DictionaryEntry In hat
                                        ' DictionaryEntry is a structure, so changing its Value
                                        ' affects only this loop copy. The parameter gets the key
                                        ' while the stored Hashtable keeps the marker text. A
                                        ' Nothing value throws at ToString and rolls the save
                                        ' back.
                                        If de1.Value.ToString() = "FOREGEN_KEY_2" Then
                                            de1.Value = foregenKey2
                                        End If
                                        If de1.Value.ToString() = "FOREGEN_KEY" Then
                                            de1.Value = foregenKey
                                        End If
                                        Select Case de1.Key.ToString
                                            Case "PROCEDURE"

                                            Case Else
                                                ' Keys that contain TARIH anywhere in their name are
                                                ' parsed with Utility.Util.DateTimeParse; all other
                                                ' keys pass their stored value.
                                                If InStr(de1.Key.ToString, "TARIH") > 0 Then
                                                    cmd.Parameters.AddWithValue("@" + de1.Key.ToString, Utility.Util.DateTimeParse(de1.Value.ToString))
                                                Else
                                                    cmd.Parameters.AddWithValue("@" + de1.Key.ToString, de1.Value)
                                                End If
                                        End Select


                                    Next
                                    cmd.ExecuteNonQuery()
                                End Using
                            Next
                        End If

                        ' The commit happens only after the rows, queued SQL and procedures have
                        ' all succeeded. Any exception before it jumps to a catch block that rolls
                        ' back.
                        tran.Commit()
                        ' The reported Id is the first list's key; foregenKey2 is not reported.
                        _hataDurumu.Id = foregenKey
                    Catch ex As SqlException
                        ' SQL errors and other errors fill different fields of the result. The
                        ' numbers 1 to 5 passed to the log show which catch block ran. Nerden gets
                        ' the caller's tag plus -Save, so X becomes X-Save.
                        _hataDurumu.Id = -1
                        _hataDurumu.Hatavarmi = True
                        _hataDurumu.SqlException = ex
                        _hataDurumu.Nerden = nerden + "-Save"

                        ' Attempt to roll back the transaction. 
                        Sabitler.GetLog(Me.[GetType]().Name).WriteError(1.ToString(), ex)

                        Try

                            tran.Rollback()
                        Catch ex2 As Exception
                            ' This catch block will handle any errors that may have occurred 
                            ' on the server that would cause the rollback to fail, such as 
                            ' a closed connection.
                            Sabitler.GetLog(Me.[GetType]().Name).WriteError(2.ToString(), ex2)
                        End Try
                    Catch ex As Exception
                        _hataDurumu.Id = -1
                        _hataDurumu.Hatavarmi = True
                        _hataDurumu.Exception = ex
                        _hataDurumu.Nerden = nerden + "-Save"
                        Sabitler.GetLog(Me.[GetType]().Name).WriteError(3.ToString, ex)
                        Try
                            tran.Rollback()
                        Catch ex2 As Exception
                            Sabitler.GetLog(Me.[GetType]().Name).WriteError(4.ToString, ex2)
                        End Try
                    Finally
                        ' The queues belong to this save alone, so a later save does not run them
                        ' again.
                        _ekSorgularIlkCalisacak.Clear()
                        _ekSorgular.Clear()
                        _ekSorgularProcedure.Clear()
                        connection.Close()
                    End Try
                End Using

            Catch ex As Exception
                ' Reached when the connection cannot be opened or the transaction cannot start.
                ' Besides filling the result, it shows the SQL connection message to the user.
                _hataDurumu.Id = -1
                _hataDurumu.Hatavarmi = True
                _hataDurumu.Exception = ex
                _hataDurumu.Nerden = nerden + "-Save"
                Sabitler.GetLog(Me.[GetType]().Name).WriteError(5.ToString, ex)
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.SQL_BALANTISORUNU, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Uses the same write path as Save, but for one list and with two differences. New IDs come
    ''' from GetSequncesCari, and each row also queues an audit insert into SEQUNCES_DEGISIKLIK that
    ''' runs with the other queued statements after all rows. ISLEM is 1 for insert, 2 for update
    ''' and 3 for delete, and deletes also record TABLO and ALAN. The procedure queue is not run
    ''' here.
    ''' </summary>
    Public Sub SaveCari(sqlDizisi As ArrayList)
        _hataDurumu = New KayitDurumu()
        ' ekSayisi records how many statements were queued before this call. The Finally block can
        ' then remove exactly the audit inserts appended here, while entries queued earlier and
        ' the first-run queue stay for the next save.
        Dim ekSayisi As Integer = _ekSorgular.Count
        Dim foregenKey As Long = 0
        Using connection As New SqlConnection(Me._connectionStringBuilder.ConnectionString)
            Try
                Dim CmdText As String
                connection.Open()
                Dim trans = connection.BeginTransaction()
                Try

                    Dim sor As Boolean = True
                    For Each sorglar As String In _ekSorgularIlkCalisacak
                        Using cmd As New SqlClient.SqlCommand(sorglar, connection, trans)
                            cmd.CommandType = CommandType.Text
                            cmd.ExecuteNonQuery()
                        End Using
                    Next
                    '---------------------------------- 
                    '               Main tablodaki kayitlarin eklenmesi 
                    For Each hat As Hashtable In sqlDizisi
                        If hat("IS").ToString() = "S" Then
                            If String.IsNullOrWhiteSpace(hat("ID").ToString()) OrElse hat("ID").ToString() = "0" Then
                                'insert 
                                hat("ID") = GetSequncesCari(hat("TABLO").ToString(), connection, trans)
                                If (Not IsNumeric(hat("ID")) OrElse Sabitler.Clng_(hat("ID"), 0) = 0) Then
                                    hat("ID") = GetSequncesCari(hat("TABLO").ToString(), connection, trans)
                                    If (Not IsNumeric(hat("ID")) OrElse Sabitler.Clng_(hat("ID"), 0) = 0) Then
                                        Throw New Exception("SEQUNCES=0")
                                    End If

                                End If

                                If sor = True Then
                                    foregenKey = Sabitler.Clng_(hat("ID").ToString(), 0)
                                End If
                                sor = False
                                Dim ek1 As String = "INSERT INTO " + hat("TABLO").ToString() + "("
                                Dim ek2 As String = " VALUES ("
                                For Each dor As DictionaryEntry In hat
                                    If dor.Key.ToString <> "IS" And dor.Key.ToString <> "TABLO" Then
                                        ek1 = ek1 + dor.Key.ToString + ","
                                        ek2 = ek2 + "@" + dor.Key.ToString + ","
                                    End If
                                Next

                                CmdText = Mid(ek1.Trim, 1, ek1.Trim.Length - 1) + ")" + Mid(ek2.Trim, 1, ek2.Trim.Length - 1) + ")"
                                ' The audit insert is queued after the ID is assigned, so it
                                ' carries the new sequence. The user and PC values are read from
                                ' Sabitler at this point.
                                AddSql("INSERT INTO SEQUNCES_DEGISIKLIK (SEQUNCES,ISLEM,KULLANICI,KOD_PC)VALUES(" + hat("ID").ToString() + ",1," & Sabitler.Kullanici & "," & Sabitler.PcId & ")")
                            Else
                                'UPDATE 
                                If sor = True Then
                                    foregenKey = Sabitler.Clng_(hat("ID").ToString(), 0)
                                End If
                                sor = False
                                CmdText = "UPDATE " + hat("TABLO").ToString() + " SET "
                                For Each de1 As DictionaryEntry In hat
                                    If de1.Key.ToString() <> "ID" And de1.Key.ToString() <> "IS" And de1.Key.ToString() <> "TABLO" Then
                                        CmdText = CmdText + de1.Key.ToString() + "=@" + de1.Key.ToString() + ","
                                    End If
                                Next
                                CmdText = Mid(CmdText.Trim(), 1, CmdText.Trim().Length - 1) + " WHERE ID=@ID"
                                AddSql("INSERT INTO SEQUNCES_DEGISIKLIK (SEQUNCES,ISLEM,KULLANICI,KOD_PC)VALUES(" + hat("ID").ToString() + ",2," & Sabitler.Kullanici & "," & Sabitler.PcId & ")")
                            End If
                        Else

                            CmdText = "DELETE FROM " + hat("TABLO").ToString() + " WHERE " + hat("ALAN").ToString() + "=@ID"
                            ' Single quotes in the table and column names are doubled, so a name
                            ' O'X is written as 'O''X' inside the literal.
                            AddSql("INSERT INTO SEQUNCES_DEGISIKLIK (SEQUNCES,ISLEM,KULLANICI,KOD_PC,TABLO,ALAN)VALUES(" + hat("ID").ToString() + ",3," & Sabitler.Kullanici & "," & Sabitler.PcId & ",'" + hat("TABLO").ToString().Replace("'", "''") + "','" + hat("ALAN").ToString().Replace("'", "''") + "')")

                        End If
                        Using cmd As New SqlClient.SqlCommand(CmdText, connection, trans)
                            cmd.CommandType = CommandType.Text
                            Dim sh As IList(Of SchemaType) = Schema.GetSchemaLocal(hat("TABLO").ToString())
                            Using sc As IEnumerator(Of SchemaType) = sh.GetEnumerator()
                                While sc.MoveNext()
                                    If hat.ContainsKey(sc.Current.COLUMN_NAME) Then
                                        If sc.Current.DATA_TYPE = "bit" AndAlso Not IsNothing(hat(sc.Current.COLUMN_NAME)) Then
                                            If hat(sc.Current.COLUMN_NAME).ToString = "True" Then
                                                hat(sc.Current.COLUMN_NAME) = 1
                                            Else
                                                If hat(sc.Current.COLUMN_NAME).ToString = "False" Then
                                                    hat(sc.Current.COLUMN_NAME) = 0
                                                End If
                                            End If
                                        End If
                                        Dim value As String
                                        If Not IsNothing(hat(sc.Current.COLUMN_NAME)) Then
                                            value = hat(sc.Current.COLUMN_NAME).ToString
                                        Else
                                            value = String.Empty
                                        End If
                                        If value = "FOREGEN_KEY" Then
                                            value = foregenKey.ToString
                                        End If
                                        If Utility.Util.IsNumericSqlType(sc.Current.DATA_TYPE) Then
                                            'numeric ise ve içerik numeric degilse contente 0 kismek
                                            If Not IsNumeric(value) Then
                                                value = "0"
                                            End If
                                        ElseIf sc.Current.DATA_TYPE <> "date" And sc.Current.DATA_TYPE <> "datetime" And IsNumeric(sc.Current.COLUM_SIZE) Then
                                            'stringde content giriyor ise .. sahadaki buyuklukten fazla ise okupurduk
                                            If value.Length > Sabitler.CInt_(sc.Current.COLUM_SIZE, 0) And Sabitler.CInt_(sc.Current.COLUM_SIZE, 0) > 0 Then
                                                value = Mid(value.ToString, 1, Sabitler.CInt_(sc.Current.COLUM_SIZE, 0)).Trim
                                            End If
                                        End If
                                        DataUtil.AddParameter(hat, cmd, sc.Current.COLUMN_NAME, sc.Current.DATA_TYPE, value)
                                    End If

                                End While
                            End Using
                            cmd.ExecuteNonQuery()
                        End Using
                    Next
                    ' The loop bound is read after all rows are processed, so it also covers the
                    ' audit inserts appended above. Only FOREGEN_KEY is replaced here, since this
                    ' method has a single list.
                    For i As Integer = 0 To (_ekSorgular.Count - 1)
                        Using cmd As New SqlClient.SqlCommand(_ekSorgular(i).ToString().Replace("FOREGEN_KEY", foregenKey.ToString), connection, trans)
                            cmd.CommandType = CommandType.Text
                            cmd.ExecuteNonQuery()
                        End Using
                    Next
                    trans.Commit()
                    _hataDurumu.Id = foregenKey
                Catch ex As SqlException
                    _hataDurumu.Id = -1
                    _hataDurumu.Hatavarmi = True
                    _hataDurumu.SqlException = ex
                    _hataDurumu.Nerden = "Cari Kayti"

                    ' Attempt to roll back the transaction. 
                    Sabitler.GetLog(Me.[GetType]().Name).WriteError(1.ToString, ex)
                    Try

                        trans.Rollback()
                    Catch ex2 As Exception
                        ' This catch block will handle any errors that may have occurred 
                        ' on the server that would cause the rollback to fail, such as 
                        ' a closed connection.
                        Sabitler.GetLog(Me.[GetType]().Name).WriteError(2.ToString, ex2)
                    End Try
                Catch ex As Exception
                    _hataDurumu.Id = -1
                    _hataDurumu.Hatavarmi = True
                    _hataDurumu.Exception = ex
                    _hataDurumu.Nerden = "Cari Kayti"
                    Sabitler.GetLog(Me.[GetType]().Name).WriteError(3.ToString, ex)

                    Try
                        trans.Rollback()
                    Catch ex2 As Exception
                        Sabitler.GetLog(Me.[GetType]().Name).WriteError(4.ToString, ex2)
                    End Try
                Finally
                    ' The audit inserts this call queued are dropped, so a later save does not run them again.
                    _ekSorgular.RemoveRange(ekSayisi, _ekSorgular.Count - ekSayisi)
                    connection.Close()
                End Try
            Catch ex As Exception
                _hataDurumu.Id = -1
                _hataDurumu.Hatavarmi = True
                _hataDurumu.Exception = ex
                _hataDurumu.Nerden = "Cari Kayti"
                Sabitler.GetLog(Me.[GetType]().Name).WriteError(5.ToString, ex)
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.SQL_BALANTISORUNU, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Chooses where new IDs come from. When Sabitler.HasEszamanlama is True, SaveCari uses the
    ''' same SEQUENS_VER_POS call as Save; otherwise it uses SEQUENS_VER.
    ''' </summary>
    Private Function GetSequncesCari(ByVal tablo As String, connection As SqlConnection, sqlTran As SqlTransaction) As Long
        Dim result As Long
        If Sabitler.HasEszamanlama Then
            result = GetSequnces(tablo, connection, sqlTran)
        Else
            result = GetSequncesId(tablo, connection, sqlTran)
        End If
        Return result
    End Function

    ''' <summary>
    ''' Runs SEQUENS_VER_POS inside the caller's transaction, with the table name as a parameter and
    ''' PcId placed in the text. The scalar result is converted by Sabitler.Clng_ with 0 as the
    ''' fallback. Any exception is logged with the table name and also returns 0, which the save
    ''' methods treat as a failed sequence.
    ''' </summary>
    Private Function GetSequnces(ByVal tablo As String, connection As SqlConnection, sqlTran As SqlTransaction) As Long
        Try
            Using cmd As New SqlCommand("EXEC SEQUENS_VER_POS @TABLO = @TABLO,@KOD_PC =" & Sabitler.PcId, connection, sqlTran)
                cmd.Parameters.AddWithValue("@TABLO", tablo)
                cmd.CommandTimeout = 0
                Return Sabitler.Clng_(cmd.ExecuteScalar, 0)
            End Using
        Catch ex As Exception
            Sabitler.GetLog(Me.[GetType]().Name).WriteError(tablo, ex)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Same as GetSequnces but calls SEQUENS_VER; here too, 0 tells the caller the call failed.
    ''' </summary>
    Private Function GetSequncesId(ByVal tablo As String, connection As SqlConnection, sqlTran As SqlTransaction) As Long
        Try
            Using cmd As New SqlCommand("EXEC SEQUENS_VER @TABLO = @TABLO,@KOD_PC =" & Sabitler.PcId, connection, sqlTran)
                cmd.Parameters.AddWithValue("@TABLO", tablo)
                cmd.CommandTimeout = 0
                Return Sabitler.Clng_(cmd.ExecuteScalar, 0)
            End Using
        Catch ex As Exception
            Sabitler.GetLog(Me.[GetType]().Name).WriteError(tablo, ex)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Queues a Hashtable that Save runs as a stored procedure after the rows and the queued SQL.
    ''' The item must carry a PROCEDURE key, and its other keys become parameters.
    ''' </summary>
    Public Sub AddProcedure(ByVal gelen As Object)
        _ekSorgularProcedure.Add(gelen)
    End Sub

    ''' <summary>
    ''' Queues SQL for the next Save or SaveCari to run after the rows. FOREGEN_KEY is replaced in
    ''' it, and in Save FOREGEN_KEY_2 as well.
    ''' </summary>
    Public Sub AddSql(ByVal gelen As String)
        _ekSorgular.Add(gelen)
    End Sub

    ''' <summary>
    ''' Queues SQL that the next Save or SaveCari runs before any row; no markers are replaced in
    ''' it.
    ''' </summary>
    Public Sub AddFirstRunSql(ByVal sqlString As String)
        _ekSorgularIlkCalisacak.Add(sqlString)
    End Sub

    ''' <summary>
    ''' Loads the RESIM column for ID kartid into the control's background; a sira of 0 drops the
    ''' SIRA filter. With no row, ExecuteScalar gives Nothing and the background is cleared. A
    ''' DBNull value fails the cast and lands in a catch block, which clears both Image and
    ''' BackgroundImage.
    ''' </summary>
    Public Sub PictureToForm(ByVal kartid As Long, ByRef pictureEdit As PictureEdit, Optional ByVal sira As Integer = 0)

        Using connection As New SqlConnection(Me._connectionStringBuilder.ConnectionString)
            Try
                Dim CmdText As String
                If sira = 0 Then
                    CmdText = "SELECT RESIM FROM RESIM  WHERE ID=" & kartid
                Else
                    CmdText = "SELECT RESIM FROM RESIM  WHERE ID=" & kartid & " AND SIRA =" & sira
                End If
                connection.Open()
                Using sqlCmd As New SqlCommand(CmdText, connection)
                    Dim binaryValue As Byte() = DirectCast(sqlCmd.ExecuteScalar(), Byte())
                    If Not IsNothing(binaryValue) Then
                        Using ms As New MemoryStream(binaryValue, 0, binaryValue.Length)
                            ' Writing the buffer over itself moves the position to the end, so it
                            ' is reset to 0 before decoding.
                            ms.Write(binaryValue, 0, binaryValue.Length)
                            ms.Position = 0
                            Using img As Image = Image.FromStream(ms, True)
                                ' The picture is copied into a new Bitmap because an Image made by
                                ' Image.FromStream needs its stream for its whole life. Both the
                                ' stream and the decoded image are disposed when the Using blocks
                                ' end.
                                pictureEdit.BackgroundImage = New Bitmap(img)
                            End Using
                        End Using
                    Else
                        pictureEdit.BackgroundImage = Nothing
                    End If

                End Using
            Catch ex As SqlException
                Sabitler.GetLog(Me.[GetType]().Name).WriteError(ex)
                pictureEdit.Image = Nothing
                pictureEdit.BackgroundImage = Nothing
            Catch ex As Exception
                Sabitler.GetLog(Me.[GetType]().Name).WriteError(ex)
                pictureEdit.Image = Nothing
                pictureEdit.BackgroundImage = Nothing
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Same lookup as PictureToForm but without SIRA; the picture goes to the Image property, and
    ''' errors clear only Image.
    ''' </summary>
    Public Sub PictureToFormKullanici(ByVal kartid As Long, ByRef pictureEdit As PictureEdit)

        Using connection As New SqlConnection(Me._connectionStringBuilder.ConnectionString)
            Try
                Dim CmdText As String
                CmdText = "SELECT RESIM FROM RESIM  WHERE ID=" & kartid
                connection.Open()
                Using sqlCmd As New SqlCommand(CmdText, connection)
                    Dim binaryValue As Byte() = DirectCast(sqlCmd.ExecuteScalar(), Byte())
                    If Not IsNothing(binaryValue) Then
                        Using ms As New MemoryStream(binaryValue, 0, binaryValue.Length)
                            ms.Write(binaryValue, 0, binaryValue.Length)
                            ms.Position = 0
                            Using img As Image = Image.FromStream(ms, True)
                                pictureEdit.Image = New Bitmap(img)
                            End Using
                        End Using
                    Else
                        pictureEdit.Image = Nothing
                    End If

                End Using
            Catch ex As SqlException
                Sabitler.GetLog(Me.[GetType]().Name).WriteError(ex)
                pictureEdit.Image = Nothing
            Catch ex As Exception
                Sabitler.GetLog(Me.[GetType]().Name).WriteError(ex)
                pictureEdit.Image = Nothing
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' merkezi resim sisteminde  resimler klasore kaydoluyor 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ResimReklam()
        ' Rows with a negative ID are written under the startup folder in REKLAM_RESIM, named
        ' REKLAM plus the ID, so ID -3 gives REKLAM-3.jpg and replaces any file of that name. Rows
        ' whose RESIM is not a byte array are skipped. Any error, such as a missing folder, ends
        ' the method with no message or log entry.
        Using connection As New SqlConnection(Me._connectionStringBuilder.ConnectionString)
            Try
                connection.Open()
                Using ds As New SqlDataAdapter("SELECT ID,RESIM FROM RESIM  WHERE ID<0", connection)
                    Using dt As New DataTable
                        ds.Fill(dt)
                        For Each w As DataRow In dt.Rows
                            Dim binaryValue As Byte() = TryCast(w("RESIM"), Byte())
                            If Not IsNothing(binaryValue) Then
                                Using fs As New FileStream(Application.StartupPath + "\REKLAM_RESIM\REKLAM" + w("ID").ToString + ".jpg", FileMode.Create)
                                    fs.Write(binaryValue, 0, binaryValue.Length)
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
    ''' Both screen variants share GetResimStok and differ only in the procedure they pass, each
    ''' given this PC's id.
    ''' </summary>
    Public Sub ResimStokEkran()
        GetResimStok("EXEC POS_RESIM_AL @PC_ID=" & Sabitler.PcId)

    End Sub
    Public Sub ResimStokIkinciEkran()
        GetResimStok("EXEC POS_RESIM_AL_IKINCI_EKRAN @PC_ID=" & Sabitler.PcId)
    End Sub

    ''' <summary>
    ''' Runs only when Sabitler.DblServer.HasConnectServer() is True. Each row needs ID, RESIM and
    ''' IDX; its image goes to URUN_RESIM with the ID as the file name, and IDX is then reported
    ''' through ResimAlindi. Errors end the loop quietly, so rows after a failure are neither saved
    ''' nor reported.
    ''' </summary>
    Private Sub GetResimStok(procedure As String)
        If Sabitler.DblServer.HasConnectServer() = True Then
            Using connection As New SqlConnection(Me._connectionStringBuilder.ConnectionString)
                Try
                    connection.Open()
                    Using ds As New SqlDataAdapter(procedure, connection)
                        Using dt As New DataTable
                            ds.Fill(dt)
                            For Each w As DataRow In dt.Rows
                                Dim binaryValue As Byte() = TryCast(w("RESIM"), Byte())
                                If Not IsNothing(binaryValue) Then
                                    ' Any old file for this ID is deleted first, whichever branch
                                    ' handles the bytes afterwards.
                                    Dim fi As String = Path.Combine(Application.StartupPath, "URUN_RESIM", w("ID").ToString() + ".jpg")
                                    If File.Exists(fi) Then
                                        IO.File.Delete(fi)
                                    End If
                                    If binaryValue.Length > 131072 Then
                                        ' Images up to 131072 bytes are written unchanged. For
                                        ' larger ones, ratio is 131072 divided by the size, as a
                                        ' percentage, plus 10: 262144 bytes gives 50 + 10 = 60,
                                        ' and Sabitler.ResmiKaydet receives 60. At 140000 bytes
                                        ' the percentage is about 93 and the ratio at least 100,
                                        ' so the raw bytes are written, because only ratios below
                                        ' 90 go to ResmiKaydet.
                                        Dim ratio As Integer = Sabitler.CInt_(((131072 / binaryValue.Length * 100)), 0) + 10
                                        If ratio < 90 Then
                                            Sabitler.ResmiKaydet(w, binaryValue, ratio)
                                        Else
                                            Using fs As New FileStream(fi, FileMode.Create)
                                                fs.Write(binaryValue, 0, binaryValue.Length)
                                            End Using
                                        End If
                                    Else
                                        Using fs As New FileStream(fi, FileMode.Create)
                                            fs.Write(binaryValue, 0, binaryValue.Length)
                                        End Using
                                    End If
                                    ' IDX is reported for each row whose RESIM held bytes, once
                                    ' the file step for that row has finished without error.
                                    Me.ResimAlindi(Sabitler.Conv.Clng_(w("IDX"), 0))

                                End If
                                binaryValue = Nothing
                            Next


                        End Using
                    End Using
                Catch ex As Exception
                End Try
            End Using

        End If
    End Sub

    ''' <summary>
    ''' Marks image IDX as fetched by this PC in RESIM_POS_SONALIS. If a row for this PC and IDX
    ''' exists, SON_ALMA_POS is set to the current time as formatted by Sabitler.Tarih_cevir.
    ''' Otherwise a row holding only IDX and PC_ID is inserted.
    ''' </summary>
    Private Sub ResimAlindi(id As Long)

        If Sabitler.DblServer.Has("SELECT IDX FROM RESIM_POS_SONALIS WHERE PC_ID = " & Sabitler.PcId & " AND IDX=" & id).Value = True Then
            Sabitler.DblServer.SaveRow("UPDATE RESIM_POS_SONALIS SET SON_ALMA_POS='" + Sabitler.Tarih_cevir(DateTime.Now) + "' WHERE PC_ID = " & Sabitler.PcId & " AND IDX=" & id, True)
        Else
            Sabitler.DblServer.SaveRow("INSERT INTO RESIM_POS_SONALIS(IDX,PC_ID) VALUES (" & id & "," & Sabitler.PcId & ")", False)
        End If
    End Sub

    ''' <summary>
    ''' siparisi fisi yazdirmada kullanacagimiz dataTable
    ''' </summary>
    ''' <param name="tableName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DataTableOrnegiOlustur(ByVal tableName As String) As DataTable
        ' Builds an empty DataTable whose columns follow INFORMATION_SCHEMA for tableName. int,
        ' bigint, bit, decimal and date get matching .NET types; every other type, datetime
        ' included, becomes String. When resultDataTable.NotNothing is False, the table comes back
        ' with no columns.
        Dim dataTable As New DataTable
        Using resultDataTable = GetDataTable("SELECT COLUMN_NAME,DATA_TYPE FROM INFORMATION_SCHEMA.COLUMNS  WHERE TABLE_NAME ='" & tableName & "'")
            If resultDataTable.NotNothing Then
                For i = 0 To resultDataTable.Value.Rows.Count - 1
                    Dim dr As DataRow = resultDataTable.Value.Rows(i)
                    Select Case dr("DATA_TYPE").ToString
                        Case "int"
                            dataTable.Columns.Add(dr("COLUMN_NAME").ToString, GetType(Integer))
                        Case "bigint"
                            dataTable.Columns.Add(dr("COLUMN_NAME").ToString, GetType(Long))
                        Case "bit"
                            dataTable.Columns.Add(dr("COLUMN_NAME").ToString, GetType(Boolean))
                        Case "decimal"
                            dataTable.Columns.Add(dr("COLUMN_NAME").ToString, GetType(Decimal))
                        Case "date"
                            dataTable.Columns.Add(dr("COLUMN_NAME").ToString, GetType(System.DateTime))
                        Case Else
                            dataTable.Columns.Add(dr("COLUMN_NAME").ToString, GetType(String))

                    End Select
                Next
            End If
        End Using
        Return dataTable
    End Function

    ''' <summary>
    ''' Copies every row of dataTable into tableName with SqlBulkCopy, mapping each column to the
    ''' destination column of the same name, so every DataTable column must exist in the
    ''' destination. Rows are sent in batches of 5000 with no timeout, so 12000 rows take three
    ''' batches. Any error returns False without logging; True means WriteToServer completed.
    ''' </summary>
    Public Function DataTableToData(ByVal dataTable As DataTable, ByRef tableName As String) As Boolean
        Try
            Using connection As New SqlConnection(Me._connectionStringBuilder.ConnectionString)

                connection.Open()
                Using bulkCopy As New SqlBulkCopy(connection)
                    bulkCopy.BulkCopyTimeout = 0
                    bulkCopy.BatchSize = 5000
                    bulkCopy.DestinationTableName = tableName

                    For Each dc In dataTable.Columns
                        bulkCopy.ColumnMappings.Add(dc.ToString, dc.ToString)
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
    ''' Registers this PC in the systemp table in tempdb and returns whether it may log in. A PC
    ''' already listed gets True at once; otherwise it is added only while fewer than
    ''' Sabitler.Kackullanici PCs are listed. Example: with Kackullanici 3 and PCs 1 and 2 listed,
    ''' PC 7 is inserted and gets True, and a fourth PC then finds 3 rows and gets False.
    ''' </summary>
    Public Function Giris() As Boolean
        Dim tablovar As Boolean
        ' Because the table lives in tempdb, SQL Server drops it when the server restarts, and
        ' every registration goes with it.
        Using Connection As New SqlConnection(GetConStrTemp())
            Try
                Connection.Open()
                Using cmd As New SqlCommand("SELECT TABLE_NAME FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME='systemp'", Connection)
                    cmd.CommandTimeout = 0
                    cmd.CommandType = CommandType.Text

                    Try
                        Dim Da As New SqlDataAdapter(cmd)
                        Dim Dt As New DataTable
                        Da.Fill(Dt)
                        If Dt.Rows.Count > 0 Then
                            tablovar = True
                        Else
                            tablovar = False
                        End If

                    Catch ex As Exception
                        tablovar = False
                    End Try
                End Using

                If tablovar = False Then
                    ' A failed CREATE still sets tablovar True, so the lookups below run either
                    ' way. If the table still does not exist they throw, and the outer catch shows
                    ' the connection message and returns False.
                    Dim sqlstring = "CREATE TABLE [dbo].[systemp]([ID] [int] IDENTITY(1,1) NOT NULL,[ID_NUMBER] [bigint] NULL,CONSTRAINT [PK_T] PRIMARY KEY CLUSTERED ([ID] ASC )WITH (PAD_INDEX = OFF, STATISTICS_NORECOMPUTE = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON) ON [PRIMARY] ) ON [PRIMARY]"
                    Try
                        Using cmd As New SqlCommand(sqlstring, Connection)
                            cmd.ExecuteNonQuery()
                        End Using
                        tablovar = True
                    Catch ex As Exception
                        tablovar = True
                    End Try
                End If

                If tablovar = True Then
                    ' A PC that is already listed gets in without counting, so logging in again
                    ' does not take a second slot.
                    Using cmd As New SqlCommand("SELECT ID FROM systemp WHERE ID_NUMBER =" & Sabitler.PcId, Connection)
                        Dim Da As New SqlDataAdapter(cmd)
                        Dim Dt As New DataTable
                        Da.Fill(Dt)
                        If Dt.Rows.Count > 0 Then
                            Return True
                        End If
                    End Using

                    Using cmd As New SqlCommand("SELECT ID FROM systemp", Connection)
                        Dim Da As New SqlDataAdapter(cmd)
                        Dim Dt As New DataTable
                        Da.Fill(Dt)
                        ' The limit is checked against all rows, none of which belongs to this PC,
                        ' since it was not found above.
                        If Dt.Rows.Count >= Sabitler.Kackullanici Then
                            Return False
                        Else
                            tablovar = True
                        End If
                    End Using

                End If

                If tablovar = True Then
                    ' The insert decides the result: success returns True, and a failed insert
                    ' returns False.
                    Dim Sqlstring = "INSERT INTO systemp (ID_NUMBER) VALUES(" & Sabitler.PcId & ")"
                    Try
                        Using cmd As New SqlCommand(Sqlstring, Connection)
                            cmd.ExecuteNonQuery()
                        End Using
                        Return True
                    Catch ex As Exception
                        Return False
                    End Try
                End If

            Catch ex As Exception
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.SQL_BALANTISORUNU, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                Return False
            End Try
            Return False
        End Using
    End Function

    ''' <summary>
    ''' Returns the connection string with the catalog switched to tempdb, so Initial
    ''' Catalog=MyDb;User ID=u becomes Initial Catalog=tempdb;User ID=u. The text after the first
    ''' Catalog= up to the next semicolon is taken as the name. The string must contain Catalog=, or
    ''' Depart(1) is out of range.
    ''' </summary>
    Private Function GetConStrTemp() As String
        Dim strCon As String = _connectionStringBuilder.ConnectionString
        Dim Depart As String() = Split(strCon, "Catalog=")
        Dim Dept(0) As String
        Dept = Depart(1).Split(";")
        strCon = strCon.Replace("Catalog=" + Dept(0).ToString, "Catalog=tempdb")
        Return strCon
    End Function

    ''' <summary>
    ''' Removes this PC's row and any row with ID_NUMBER 0 from systemp in tempdb. SQL error number
    ''' 208 returns True and any other SQL error returns False; errors of other kinds are not caught
    ''' here.
    ''' </summary>
    Public Function Cikis() As Boolean
        Using Connection As New SqlConnection(GetConStrTemp())
            Try
                Connection.Open()
                Using Cmd As New SqlCommand("DELETE FROM systemp WHERE ID_NUMBER=0 OR ID_NUMBER =" & Sabitler.PcId, Connection)
                    Cmd.CommandTimeout = 0
                    Cmd.ExecuteNonQuery()
                End Using
                Return True
            Catch sqlex As Data.SqlClient.SqlException
                If sqlex.Number = 208 Then
                    Return True
                Else
                    Return False
                End If
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Asks master whether the database named in the connection string reports state_desc ONLINE.
    ''' The connection is never opened here because SqlDataAdapter.Fill opens and closes it itself.
    ''' Errors, an unreachable server included, return False.
    ''' </summary>
    Public Function IsOnlineDatabase() As Boolean
        Try
            Dim databaseInfo = GetConStrMaster()
            Using Connection As New SqlConnection(databaseInfo.ConStr)
                Dim sqlstring = "SELECT state_desc FROM sys.databases WHERE name = @name"
                Using cmd As New SqlCommand(sqlstring, Connection)
                    cmd.Parameters.AddWithValue("@name", databaseInfo.Name)
                    cmd.CommandTimeout = 0
                    Dim Da As New SqlDataAdapter(cmd)
                    Dim Dt As New DataTable
                    Da.Fill(Dt)
                    If Not IsNothing(Dt) AndAlso Dt.Rows.Count > 0 Then
                        If (Dt.Rows(0)(0).ToString = "ONLINE") Then
                            Return True
                        Else
                            Return False
                        End If
                    End If
                End Using
            End Using
        Catch ex As Exception
            Return False
        End Try
        ' When sys.databases has no row for the name, the database is not online either.
        Return False
    End Function
    ''' <summary>
    ''' sysDatabases dan master bagliyor MASTER database i tablodaki database i buluyor ismini CATALOG da yerine koyup o database icerisindeki tablolar kullaniliyor
    ''' </summary>
    ''' <returns></returns>
    Private Function GetConStrMaster() As DatabaseInfo
        ' Works like GetConStrTemp but targets master. It also returns the trimmed database name
        ' used by the sys.databases lookups and by ExecuteSqlString.
        Dim strCon As String = _connectionStringBuilder.ConnectionString
        Dim Depart As String() = Split(strCon, "Catalog=")
        Dim Dept(0) As String
        Dept = Depart(1).Split(";")
        Dim sonuc As New DatabaseInfo
        sonuc.Name = Dept(0).Trim
        sonuc.ConStr = strCon.Replace("Catalog=" + Dept(0).ToString.Trim, "Catalog=master")
        Return sonuc
    End Function

    ''' <summary>
    ''' Same query shape as IsOnlineDatabase, but it returns True only when user_access_desc is
    ''' MULTI_USER, so a database left in SINGLE_USER mode gives False.
    ''' </summary>
    Public Function IsMultiUserDatabase() As Boolean
        Try
            Dim databaseInfo = GetConStrMaster()
            Using Connection As New SqlConnection(databaseInfo.ConStr)
                Dim sqlstring = "SELECT user_access_desc FROM sys.databases WHERE name = @name"
                Using cmd As New SqlCommand(sqlstring, Connection)
                    cmd.Parameters.AddWithValue("@name", databaseInfo.Name)
                    cmd.CommandTimeout = 0
                    Dim Da As New SqlDataAdapter(cmd)
                    Dim Dt As New DataTable
                    Da.Fill(Dt)
                    If Not IsNothing(Dt) AndAlso Dt.Rows.Count > 0 Then
                        If (Dt.Rows(0)(0).ToString = "MULTI_USER") Then
                            Return True
                        Else
                            Return False
                        End If
                    End If
                End Using
            End Using
        Catch ex As Exception
            Return False
        End Try
        ' As with the online check, a missing row ends here and gives False.
        Return False
    End Function

    ''' <summary>
    ''' True when sys.databases has any row for the name, whatever its state. A failure shows the
    ''' connection message and returns False.
    ''' </summary>
    Public Function IsFindDatabase() As Boolean
        Dim databaseInfo = GetConStrMaster()
        Using Connection As New SqlConnection(databaseInfo.ConStr)
            Try
                Dim sqlstring = "SELECT state_desc DatabaseStatus_sysDatabase FROM sys.databases WHERE name = @name"
                Using cmd As New SqlCommand(sqlstring, Connection)
                    cmd.Parameters.AddWithValue("@name", databaseInfo.Name)
                    cmd.CommandTimeout = 0
                    Dim Da As New SqlDataAdapter(cmd)
                    Dim Dt As New DataTable
                    Da.Fill(Dt)
                    If Not IsNothing(Dt) AndAlso Dt.Rows.Count > 0 Then
                        Return True
                    Else
                        Return False
                    End If
                End Using
            Catch ex As Exception
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.SQL_BALANTISORUNU, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                Return False
            End Try
        End Using
    End Function

    ''' <summary>
    ''' With multiUser False the full sequence runs in order: reset status, emergency mode, a check,
    ''' single-user mode, a repair that may lose data, and then multi-user mode again. With
    ''' multiUser True only the final SET MULTI_USER runs.
    ''' </summary>
    Public Sub RepairDatabase(Optional ByVal multiUser As Boolean = False)
        Dim sqlstring As New ArrayList
        If Not multiUser Then
            sqlstring.Add("EXEC SP_RESETSTATUS 'XX-XX-XX'")
            sqlstring.Add("ALTER DATABASE XX-XX-XX Set EMERGENCY")
            sqlstring.Add("DBCC CHECKDB('XX-XX-XX',NOINDEX)")
            sqlstring.Add("ALTER DATABASE XX-XX-XX SET SINGLE_USER WITH ROLLBACK IMMEDIATE")
            sqlstring.Add("DBCC CHECKDB('XX-XX-XX', REPAIR_ALLOW_DATA_LOSS)")
        End If

        sqlstring.Add("ALTER DATABASE XX-XX-XX SET MULTI_USER")

        ExecuteSqlString(sqlstring)
    End Sub


    ''' <summary>
    ''' Runs each statement in list order against master on one open connection, without timeout,
    ''' after replacing every XX-XX-XX in it with the database name.
    ''' </summary>
    Private Sub ExecuteSqlString(k As ArrayList)
        Dim databaseInfo = GetConStrMaster()
        Using Connection As New SqlConnection(databaseInfo.ConStr)
            Try
                WaitingMessage.BekleyiciMessageOpen()
                WaitingMessage.BekleyiciMessageSetDescription(Sabitler.Dil.Cevir("DATA_ONARILIYOR", False))
                Connection.Open()
                Dim sayac As Integer = 0
                For Each s As String In k
                    Dim SqlString = s.ToString.Replace("XX-XX-XX", databaseInfo.Name)
                    Using cmd As New SqlCommand(SqlString, Connection)
                        cmd.CommandTimeout = 0
                        cmd.ExecuteNonQuery()
                    End Using
                    ' The message changes once the third statement has finished: sayac is 0, 1 and
                    ' 2 after the first three statements, so the check passes from the third one
                    ' on.
                    If sayac >= 2 Then
                        WaitingMessage.BekleyiciMessageSetDescription(Sabitler.Dil.Cevir("CIHAZINIZIN_ELEKTIRIGINI_KESMEYIN", False))
                    End If
                    sayac = sayac + 1
                Next
            Catch ex As SqlException
                Sabitler.GetLog(Me.[GetType]().Name).WriteError(ex)
                ' After a SQL error the database is set back to MULTI_USER if the connection is
                ' still open, so a failed repair does not leave it in single-user mode. Exceptions
                ' other than SqlException are not caught here, though the Finally block still
                ' closes the waiting message.
                If Connection.State = ConnectionState.Open Then
                    Try
                        Using cmd As New SqlCommand("ALTER DATABASE " + databaseInfo.Name + " SET MULTI_USER", Connection)
                            cmd.CommandTimeout = 0
                            cmd.ExecuteNonQuery()
                        End Using
                    Catch ex2 As SqlException
                        Sabitler.GetLog(Me.[GetType]().Name).WriteError(ex2)
                    End Try
                End If
            Finally
                WaitingMessage.BekleyiciMessageClose()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' scripty okuyor altindeki kodlar ile var ise scriptlerin içine bakiyor yok ise kendi databasine master datapase gidiyor execute etmek için 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LocalDataGuncelle()
        ' Runs only on the server, and only when scriptt.txt exists in the startup folder. The
        ' file is deleted in the Finally block whatever the outcome, so its scripts run once.
        If Sabitler.IsServer = True AndAlso File.Exists(Application.StartupPath + "/scriptt.txt") Then
            Try
                Sabitler.BekleyiciMesaj = Sabitler.Dil.Cevir("DATA_GUNCELLENIYOR", False)
                WaitingMessage.BekleyiciMessageOpen()

                ' The text is split at lines holding only GO, in any letter case; Multiline makes
                ' ^ and $ match at every line. For A, GO and B on three lines the parts are A and
                ' B. Blank parts are skipped, and scriptSayisi counts down the parts left and is
                ' shown as the message.
                Dim sections As String() = Regex.Split(File.ReadAllText(Application.StartupPath + "/scriptt.txt"), "^\s*GO\s*$", RegexOptions.IgnoreCase Or RegexOptions.Multiline)
                Dim scriptSayisi As Integer = sections.Count()
                For Each sql As String In sections
                    scriptSayisi = scriptSayisi - 1
                    If Not String.IsNullOrWhiteSpace(sql) Then
                        Try
                            ' A failing part is ignored and the next part still runs, so one bad
                            ' statement does not stop the rest of the script.
                            SaveRow(sql, False)
                        Catch ex As Exception
                        Finally
                            WaitingMessage.BekleyiciMessageSetDescription(scriptSayisi.ToString)
                        End Try
                    End If
                Next
            Catch ex As Exception
            Finally
                ' DoEvents lets the form process pending window messages before the waiting
                ' message closes.
                Application.DoEvents()
                WaitingMessage.BekleyiciMessageClose()
                File.Delete(Application.StartupPath + "/scriptt.txt")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Follows the standard dispose pattern: releases the queues and the result, then tells the
    ''' runtime that no finalization is needed.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' After disposal the queue fields and _hataDurumu are Nothing, so the Add methods and the
    ''' saves must not be called again, and KayitDurumu returns Nothing. _disposed makes repeated
    ''' calls do nothing.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not _disposed Then
            If disposing Then
                _ekSorgular = Nothing
                _ekSorgularProcedure = Nothing
                _ekSorgularIlkCalisacak = Nothing
                _hataDurumu = Nothing
            End If
            _disposed = True
        End If
    End Sub
#End Region
End Class
