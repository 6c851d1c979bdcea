Partial Public Class DataServer
    Inherits DataServerBase
    Implements IDisposable

    ''' <summary>
    ''' Statements queued by Ek_sorgual. LocalToServer runs them after every row command of both
    ''' lists, inside the same server transaction. Before each one runs, the FOREGEN_KEY_2 and
    ''' FOREGEN_KEY placeholders are replaced by the captured IDs.
    ''' </summary>
    Dim _ekSorgular As New ArrayList
    ''' <summary>
    ''' Statements queued by AddFirstRunSql. ServerToLocal runs them at the start of its local
    ''' transaction, before the row command. ServerdanSilineniLocaldanSil clears the list before it
    ''' fills it and clears it again after the save, so queued deletes never carry over into a later
    ''' save.
    ''' </summary>
    Dim _ekSorgularIlkCalisacak As New ArrayList
    ''' <summary>
    ''' Outcome of the last LocalToServer call. ServerdanAl also replaces it with a fresh
    ''' KayitDurumu. Callers read it through the KayitDurumu property because LocalToServer returns
    ''' nothing.
    ''' </summary>
    Dim _hataDurumu As KayitDurumu
    ''' <summary>
    ''' IDs of STOK_STOK_BIRIM_FIYAT rows saved during the current ServerdanAl run whose
    ''' STOK_FIYAT_AD matches Sabitler.KullaniciFiyatId. The list is emptied at the start of every
    ''' ServerdanAl call, so after the call it holds only that run's IDs.
    ''' </summary>
    Public FiyatiDegisenler As New List(Of String)

    ''' <summary>
    ''' Read this after LocalToServer. On success Id holds the first saved row's ID. On failure Id
    ''' is -1, Hatavarmi is True, and SqlException or Exception holds the cause.
    ''' </summary>
    Public ReadOnly Property KayitDurumu() As KayitDurumu
        Get
            Return _hataDurumu
        End Get
    End Property

    ''' <summary>
    ''' Queues a statement for the next ServerToLocal call. It runs before the row command in the
    ''' same transaction, so it commits or rolls back together with the row.
    ''' </summary>
    Public Sub AddFirstRunSql(ByVal sqlString As String)
        _ekSorgularIlkCalisacak.Add(sqlString)
    End Sub

    ''' <summary>
    ''' This method shadows Visual Basic's IsNumeric inside the class. That is why the value checks
    ''' below call Microsoft.VisualBasic.IsNumeric explicitly. It takes a SQL type name and reports
    ''' whether ServerToLocal and LocalToServer should force the value to a number. The match is
    ''' case sensitive: "int" gives True, "nvarchar" gives False, "INT" gives False.
    ''' </summary>
    Public Function IsNumeric(ByVal gelentip As String) As Boolean
        Select Case gelentip
            Case "int", "real", "bigint", "decimal", "money", "tinyint", "smallint", "smallInt", "float", "bit"
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Queues a statement for LocalToServer to run after all row commands, in the same transaction.
    ''' The insert, update and delete branches use it to queue one SEQUNCES_DEGISIKLIK log line per
    ''' written row.
    ''' </summary>
    Public Sub Ek_sorgual(ByVal gelen As String)
        _ekSorgular.Add(gelen)
    End Sub

    ''' <summary>
    ''' Reports True when the first three characters are exactly "VIO" (Mid is 1-based and case
    ''' sensitive). Columns named this way are left out when server rows are copied. For example,
    ''' "VIO_TUTAR" gives True, while "vio_x" and "AVIO" give False.
    ''' </summary>
    Private Function Vio(ByVal gelen As String) As Boolean
        If Mid(gelen, 1, 3) = "VIO" Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns an empty string when a pull may go on, otherwise the message to show. The checks run
    ''' in order: the Server setting, then the connection, then the pause window read from
    ''' POS_SON_ALINAN. The pull is blocked while fewer than SURE minutes have passed since DURDUR.
    ''' </summary>
    Private Function ServerdanAlDevamMi() As String
        If Server = "LOCAL" Then
            Return Sabitler.SabitText.EsamanlamaConfigYanlis
        End If
        If IsConnetDatabase() = False Then Return Sabitler.SabitText.MerkezBaglantisiYok
        Dim tarih As Date = GetDate("SELECT TOP 1 DURDUR FROM POS_SON_ALINAN")
        Dim sure As Integer = GetInt("SELECT TOP 1 SURE FROM POS_SON_ALINAN")
        ' A SURE of zero means no interval was set, so 480 minutes (8 hours) is used.
        If sure = 0 Then sure = 8 * 60
        ' Worked example with DURDUR at 10:00 and SURE at 0 (so 480 minutes). At 15:00 the
        ' difference is 300 minutes, which is below 480, so the pull is refused. At 18:00 it is
        ' 480, which is not below 480, so the pull goes on.
        If DateDiff(DateInterval.Minute, tarih, Date.Now) < sure Then
            Return Sabitler.SabitText.BilgiAlimiMerkezTarafindanDurdurulmus
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' Pulls pending changes from the central database into the local one, one change row at a
    ''' time, in the order SERVERDEN_AL_YENI returns them. A row either carries ready SQL in QUERY
    ''' or names a table, ID and ISLEM for replication. The first failing row ends the call and
    ''' returns its message, and later rows are not handled in that call. An empty return means
    ''' success or nothing to do. When girismi is True, progress is written to the splash screen.
    ''' </summary>
    Public Function ServerdanAl(Optional ByVal girismi As Boolean = False) As String
        ' The list is cleared before any early return. A refused or failed pull therefore never
        ' leaves IDs from an earlier run behind.
        FiyatiDegisenler.Clear()
        Dim kontrol As String = ServerdanAlDevamMi()
        ' A non-empty result from ServerdanAlDevamMi stops the pull before _hataDurumu is reset or
        ' anything is read from the server.
        If kontrol.NotEmpty Then Return kontrol
        _hataDurumu = New KayitDurumu()
        SonAlinanYoksaYaz()
        ' With no default account configured the pull ends here. It reports success even though
        ' nothing was fetched.
        If Sabitler.VarsayilanCari = 0 Then Return String.Empty
        Dim ht As New Hashtable
        ' SonAlinan is passed as ID, the local position that the stored procedure works from.
        ' VARSAYILAN_CARI and FINAS_ALINACAKMI shape what it returns.
        ht.Add("ID", SonAlinan)
        ht.Add("VARSAYILAN_CARI", Sabitler.VarsayilanCari)
        ht.Add("FINAS_ALINACAKMI", Sabitler.EszamalamadaFinansDetayAliniyormu)
        Using dt As DataTable = GetDataTableServer("SERVERDEN_AL_YENI", ht)
            ' A Nothing result or an empty table skips the loop, and the call returns an empty
            ' string.
            If IsNothing(dt) = False AndAlso dt.Rows.Count > 0 Then
                Dim toplam As Integer = dt.Rows.Count
                Dim sayac As Integer = 0
                ' Throttles splash updates. With 1234 rows, fark is 1234 \ 500 = 2, so the text
                ' changes on rows 2, 4 and so on up to 1234. Below 500 rows integer division gives
                ' 0, and forcing it to 1 avoids Mod by zero and updates on every row.
                Dim fark As Integer = toplam \ 500
                If fark = 0 Then fark = 1
                For Each row As DataRow In dt.Rows
                    If girismi Then
                        sayac = sayac + 1
                        If sayac Mod fark = 0 Then SplashScreenManagerr.SetDescriptionSplashScreen(sayac.ToString & "/" & toplam.ToString)
                    End If
                    ' When the server supplies a ready statement in QUERY, it is run locally as
                    ' is. After that, only the stored position is moved to this row's
                    ' DEGISIKLIK_ID.
                    Dim _qUpdate As String = row("QUERY").ToString.Trim
                    If _qUpdate.NotEmpty Then
                        SaveRowLocal(_qUpdate)
                        ' This position update is a separate SaveRowLocal call, not part of the
                        ' statement's own execution.
                        SetLocalPosSonAlinan(row)
                    Else
                        Dim id As String = row("ID").ToString
                        Dim tablo As String = row("TABLO").ToString.Trim
                        ' RESIM rows are keyed by IDX rather than ID, so they go to
                        ' ServerdanResimAl instead of the ID-based handlers.
                        If tablo <> "RESIM" Then
                            ' An ISLEM value other than 1, 2 or 3 matches no case. Such a row is
                            ' skipped and the position is not moved for it.
                            Dim islemTipi As Integer = CInt_(row("ISLEM"), 0)
                            Select Case islemTipi
                                Case 1 'insert
                                    ' An insert is applied only when the ID is not yet local. If
                                    ' the row already exists, only the position is moved, so the
                                    ' change is not replayed.
                                    If Not IsFindLocal("SELECT TOP 1 * FROM " & tablo & " WHERE ID=" & id) Then
                                        Dim hata As String = ServerdanAlEkleGuncelle(row, tablo, id)
                                        If hata.NotEmpty Then Return hata
                                    Else
                                        SetLocalPosSonAlinan(row)
                                    End If
                                Case 2 'update
                                    ' An update is applied only to a row that exists locally. A
                                    ' missing local row is not created. The position is moved past
                                    ' the change instead.
                                    If IsFindLocal("SELECT TOP 1 * FROM " & tablo & " WHERE ID=" & id) Then
                                        Dim hata As String = ServerdanAlEkleGuncelle(row, tablo, id)
                                        If hata.NotEmpty Then Return hata
                                    Else
                                        SetLocalPosSonAlinan(row)
                                    End If
                                Case 3 'delete
                                    ' Deletes are attempted whether or not the row exists locally.
                                    ' A delete that matches nothing still succeeds and moves the
                                    ' position inside ServerToLocal.
                                    Dim hata As String = ServerdanSilineniLocaldanSil(row, tablo, id)
                                    If hata.NotEmpty Then Return hata
                            End Select
                        Else
                            Dim hata As String = ServerdanResimAl(row, tablo, id)
                            If hata.NotEmpty Then Return hata
                        End If
                    End If
                Next
            End If
        End Using
        Return String.Empty
    End Function
    ''' <summary>
    ''' Stores a change row's DEGISIKLIK_ID as the local position. A value that converts to 0 or
    ''' less writes nothing. Skipped rows use this method, while saved rows update the position
    ''' inside ServerToLocal's transaction.
    ''' </summary>
    Private Sub SetLocalPosSonAlinan(ByVal row As DataRow)
        Dim dID As Long = Sabitler.Clng_(row("DEGISIKLIK_ID"), 0)
        If dID > 0 Then SaveRowLocal("UPDATE POS_SON_ALINAN SET ID =" & dID)
    End Sub
    ''' <summary>
    ''' Fetches the current server copy of tablo's row by ID. It keeps only columns that also exist
    ''' in the local table, excluding VIO columns and per-table exceptions. ServerToLocal then
    ''' inserts or updates it according to the row's ISLEM. A Nothing result returns
    ''' MerkezBaglantisiYok. A row no longer on the server gives an empty result: nothing is saved
    ''' and the position is not moved here.
    ''' </summary>
    Private Function ServerdanAlEkleGuncelle(ByVal row As DataRow, ByVal tablo As String, ByVal id As String) As String
        Dim dt As DataTable = GetDataTableServer("SELECT TOP 1 * FROM " & tablo & " WHERE ID=" & id, "ServerdenResimDegil")
        If IsNothing(dt) = False AndAlso dt.Rows.Count > 0 Then
            Dim hsXYNEW As New Hashtable
            Dim arrS As New ArrayList
            ' Sabitler.Sehemalar caches local column lists by table name. A list is cached only
            ' when it is non-empty, so a failed schema lookup is tried again on the next row for
            ' that table. With an empty list, no server column passes the filters below.
            If Sabitler.Sehemalar.Contains(tablo) Then
                arrS = TryCast(Sabitler.Sehemalar(tablo), ArrayList)
            Else
                FillDataSehemaLocal(tablo, arrS)
                If arrS.Count > 0 Then Sabitler.Sehemalar.Add(tablo, arrS)
            End If

            ' For STOK_BARKOD the unboundSIRA column is never copied, even when the local table
            ' has it.
            If tablo = "STOK_BARKOD" Then
                For i As Integer = 0 To dt.Columns.Count - 1
                    Dim _columnName As String = dt.Columns(i).ColumnName
                    Dim obje As Object = dt.Rows(0).Item(i)
                    If arrS.Contains(_columnName) AndAlso Not Vio(_columnName) AndAlso _columnName <> "unboundSIRA" Then
                        hsXYNEW.Add(_columnName, obje)
                    End If
                Next
            ElseIf tablo = "FIRMASABITLERI" Then
                For i As Integer = 0 To dt.Columns.Count - 1
                    Dim _columnName As String = dt.Columns(i).ColumnName
                    Dim obje As Object = dt.Rows(0).Item(i)
                    If arrS.Contains(_columnName) AndAlso Not Vio(_columnName) AndAlso _columnName <> "YS_KULLANCI_ADI" AndAlso _columnName <> "YS_SIFRE" Then
                        hsXYNEW.Add(_columnName, obje)
                    End If
                Next
            ElseIf tablo = "ISKONTOLAR" Then
                For i As Integer = 0 To dt.Columns.Count - 1
                    Dim _columnName As String = dt.Columns(i).ColumnName
                    Dim obje As Object = dt.Rows(0).Item(i)
                    If arrS.Contains(_columnName) AndAlso Not Vio(_columnName) Then
                        If InStr(_columnName, "TARIH") > 0 Then
                            If Not String.IsNullOrWhiteSpace(dt.Rows(0).Item(i).ToString) Then
                                hsXYNEW.Add(_columnName, obje)
                            End If
                        Else
                            hsXYNEW.Add(_columnName, obje)
                        End If
                    End If
                Next
            Else
                ' For every other table, every server column that exists locally and is not a VIO
                ' column is copied.
                For i As Integer = 0 To dt.Columns.Count - 1
                    Dim _columnName As String = dt.Columns(i).ColumnName
                    Dim obje As Object = dt.Rows(0).Item(i)
                    If arrS.Contains(_columnName) AndAlso Not Vio(_columnName) Then
                        hsXYNEW.Add(_columnName, obje)
                    End If
                Next
                ' Price-change tracking is called only from this general branch. EtiketIcinAl
                ' itself reacts only to STOK_STOK_BIRIM_FIYAT.
                EtiketIcinAl(tablo, id, dt)
            End If

            ' ServerToLocal reads IS ("S" means save; any other value means delete) and TABLO to
            ' build the statement. Both keys are kept out of the column and value lists.
            hsXYNEW.Add("IS", "S")
            hsXYNEW.Add("TABLO", tablo)
            ' ISLEM chooses INSERT (1) or UPDATE (anything else) in ServerToLocal. DEGISIKLIK_ID
            ' becomes the new position in the same transaction as the write.
            Dim kayitSonucu As ReturnSaveLocal = ServerToLocal(New ArrayList From {hsXYNEW}, CInt_(row("ISLEM").ToString, 0), CLng_(row("DEGISIKLIK_ID").ToString, 0))
            If kayitSonucu.IsSave = False Then
                Return kayitSonucu.ErrorMessage
            End If
        Else
            If IsNothing(dt) Then
                Return Sabitler.SabitText.MerkezBaglantisiYok
            End If
        End If
        Return String.Empty
    End Function
    ''' <summary>
    ''' Adds id to FiyatiDegisenler when three conditions hold: the table is STOK_STOK_BIRIM_FIYAT,
    ''' a label setting (EszamalamaEtiketId) is above zero, and the fetched row's STOK_FIYAT_AD
    ''' equals Sabitler.KullaniciFiyatId. For example, with KullaniciFiyatId 3, a fetched row with
    ''' STOK_FIYAT_AD 3 is recorded and one with 2 is not. The ByRef arguments are only read.
    ''' </summary>
    Private Sub EtiketIcinAl(ByRef tablo As String, ByRef id As String, ByRef okunan As DataTable)
        If tablo = "STOK_STOK_BIRIM_FIYAT" AndAlso Sabitler.EszamalamaEtiketId > 0 Then
            If CLng_(okunan.Rows(0).Item("STOK_FIYAT_AD"), 0) = Sabitler.KullaniciFiyatId Then
                FiyatiDegisenler.Add(id)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Applies a server-side delete locally. When the change row names TABLO_SIL and ALAN_SIL,
    ''' those give the table and column for the delete. For STOK, CARI and FIS by ID, dependent rows
    ''' are queued for deletion first. Otherwise the row is deleted from tablo by ID. SQL error 547
    ''' is swallowed: the local transaction has rolled back, so the position is not moved, but the
    ''' pull goes on.
    ''' </summary>
    Private Function ServerdanSilineniLocaldanSil(ByVal row As DataRow, ByVal tablo As String, ByVal id As String) As String
        Dim hs As New Hashtable
        If String.IsNullOrWhiteSpace(row("TABLO_SIL").ToString) = False AndAlso String.IsNullOrWhiteSpace(row("ALAN_SIL").ToString) = False Then
            ' Clears queued statements before adding new ones, so only this delete's dependents
            ' run in the coming transaction.
            _ekSorgularIlkCalisacak.Clear()
            If row("TABLO_SIL").ToString.Trim = "STOK" AndAlso row("ALAN_SIL").ToString.Trim = "ID" Then
                ' Order matters here. Barcodes and prices are found through a subquery on
                ' STOK_STOK_BIRIM, so they must be deleted before STOK_STOK_BIRIM itself, or the
                ' subquery would match nothing.
                AddFirstRunSql("DELETE FROM STOK_BARKOD WHERE (STOK_STOK_BIRIM In (SELECT ID FROM STOK_STOK_BIRIM WHERE STOK = " & id & "))")
                AddFirstRunSql("DELETE FROM STOK_STOK_BIRIM_FIYAT WHERE (STOK_STOK_BIRIM In (SELECT ID FROM STOK_STOK_BIRIM WHERE STOK = " & id & "))")
                AddFirstRunSql("DELETE FROM STOK_STOK_BIRIM WHERE STOK=" & id)
                AddFirstRunSql("DELETE FROM STOK_ALTERNATIF_STOK WHERE STOK=" & id)
                AddFirstRunSql("DELETE FROM STOK_BIRLIKTE_SATILANLAR WHERE STOK=" & id)
                AddFirstRunSql("DELETE FROM STOK_KART_NOTLARI WHERE STOK=" & id)
                AddFirstRunSql("DELETE FROM RESIM WHERE ID=" & id)
            ElseIf row("TABLO_SIL").ToString.Trim = "CARI" AndAlso row("ALAN_SIL").ToString.Trim = "ID" Then
                AddFirstRunSql("DELETE FROM RESIM WHERE ID=" & id)
                AddFirstRunSql("DELETE FROM CARI_DOKUMANLAR WHERE CARI = " & id)
                AddFirstRunSql("DELETE FROM CARI_TEMINATLAR WHERE CARI = " & id)
                AddFirstRunSql("DELETE FROM LOKASYON_NOT_CARI WHERE CARI = " & id)
                AddFirstRunSql("DELETE FROM CARI_BANKA WHERE CARI = " & id)
                AddFirstRunSql("DELETE FROM HATIRLATICI WHERE CARI = " & id)
                ' Phones are reached through CARI_ADRES, whose rows are not deleted by this list.
                AddFirstRunSql("DELETE FROM CARI_TELEFON WHERE CARI_ADRES IN (SELECT ID FROM CARI_ADRES WHERE CARI = " & id & ")")
            ElseIf row("TABLO_SIL").ToString.Trim = "FIS" AndAlso row("ALAN_SIL").ToString.Trim = "ID" Then
                AddFirstRunSql("DELETE FROM FINANS_DETAY WHERE FIS=" & id)
                AddFirstRunSql("DELETE FROM FINANS WHERE FIS=" & id)
            End If
            ' ALAN becomes the WHERE column of the DELETE. The ID value is bound to @ID through
            ' the schema loop in ServerToLocal.
            hs.Add("ALAN", row("ALAN_SIL").ToString)
            hs.Add("ID", id)
            hs.Add("IS", "D")
            hs.Add("TABLO", row("TABLO_SIL").ToString)
        Else
            ' Without TABLO_SIL and ALAN_SIL, the delete targets the change row's own table by its
            ' ID column.
            hs.Add("ALAN", "ID")
            hs.Add("ID", id)
            hs.Add("IS", "D")
            hs.Add("TABLO", tablo)
        End If

        Dim kayitSonucu As ReturnSaveLocal = ServerToLocal(New ArrayList From {hs}, CInt_(row("ISLEM").ToString, 0), CLng_(row("DEGISIKLIK_ID").ToString, 0))
        ' Cleared again after the save, so these deletes never run ahead of a later, unrelated
        ' ServerToLocal call.
        _ekSorgularIlkCalisacak.Clear()
        ' Error 547 (a SQL Server constraint conflict) is not reported as a failure. Every other
        ' failed save returns its message and stops ServerdanAl.
        If kayitSonucu.IsSave = False AndAlso kayitSonucu.ErrorKod <> 547 Then
            Return kayitSonucu.ErrorMessage
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' Handles RESIM changes with the same insert, update and delete rules as other tables, but
    ''' keyed by IDX. Every server column except VIO ones is copied, with no check against the local
    ''' column list. A Nothing fetch returns MerkezBaglantisiYok. A missing server row saves
    ''' nothing.
    ''' </summary>
    Private Function ServerdanResimAl(ByVal row As DataRow, ByVal tablo As String, ByVal id As String) As String
        Dim islemTipi As Integer = CInt_(row("ISLEM"), 0)
        Select Case islemTipi
            Case 1 'insert
                ' Insert only when no local row has this IDX. Otherwise only the position is
                ' moved.
                If Not IsFindLocal("SELECT TOP 1 * FROM " & tablo & " WHERE IDX=" & id) Then
                    Dim dtResim As DataTable = GetDataTableServer("SELECT TOP 1 * FROM " & tablo & " WHERE IDX=" & id, "ServerdenAlResim")
                    If IsNothing(dtResim) = False AndAlso dtResim.Rows.Count > 0 Then
                        Dim hsXYNEW As New Hashtable
                        For i As Integer = 0 To dtResim.Columns.Count - 1
                            If Not Vio(dtResim.Columns(i).ColumnName) Then
                                hsXYNEW.Add(dtResim.Columns(i).ColumnName, dtResim.Rows(0).Item(i))
                            End If
                        Next
                        hsXYNEW.Add("IS", "S")
                        hsXYNEW.Add("TABLO", tablo)
                        Dim kayitSonucu As ReturnSaveLocal = ServerToLocal(New ArrayList From {hsXYNEW}, CInt_(row("ISLEM").ToString, 0), CLng_(row("DEGISIKLIK_ID").ToString, 0))
                        If kayitSonucu.IsSave = False Then
                            Return kayitSonucu.ErrorMessage
                        End If
                    Else
                        If IsNothing(dtResim) Then
                            Return Sabitler.SabitText.MerkezBaglantisiYok
                        End If
                    End If
                Else
                    SetLocalPosSonAlinan(row)
                End If
            Case 2 'update
                ' Update only when the IDX exists locally. A missing image is not created, and the
                ' position is moved past it.
                If IsFindLocal("SELECT TOP 1 * FROM " & tablo & " WHERE IDX=" & id) Then
                    Dim dtResim As DataTable = GetDataTableServer("SELECT TOP 1 * FROM " & tablo & " WHERE IDX=" & id, "ServerdenAlResim")
                    If IsNothing(dtResim) = False AndAlso dtResim.Rows.Count > 0 Then
                        Dim hsXYNEW As New Hashtable
                        For i As Integer = 0 To dtResim.Columns.Count - 1
                            If Not Vio(dtResim.Columns(i).ColumnName) Then
                                hsXYNEW.Add(dtResim.Columns(i).ColumnName, dtResim.Rows(0).Item(i))
                            End If
                        Next
                        hsXYNEW.Add("IS", "S")
                        hsXYNEW.Add("TABLO", tablo)
                        Dim kayitSonucu As ReturnSaveLocal = ServerToLocal(New ArrayList From {hsXYNEW}, CInt_(row("ISLEM").ToString, 0), CLng_(row("DEGISIKLIK_ID").ToString, 0))
                        If kayitSonucu.IsSave = False Then
                            Return kayitSonucu.ErrorMessage
                        End If
                    Else
                        If IsNothing(dtResim) Then
                            Return Sabitler.SabitText.MerkezBaglantisiYok
                        End If
                    End If
                Else
                    SetLocalPosSonAlinan(row)
                End If
            Case 3 'delete
                ' The delete goes through ServerToLocal with ALAN set to IDX, giving DELETE FROM
                ' RESIM WHERE IDX=@ID.
                Dim kayitSonucu As ReturnSaveLocal = ServerToLocal(New ArrayList From {New Hashtable From {{"ALAN", "IDX"}, {"ID", id}, {"IS", "D"}, {"TABLO", tablo}}}, CInt_(row("ISLEM").ToString, 0), CLng_(row("DEGISIKLIK_ID").ToString, 0))
                If kayitSonucu.IsSave = False Then
                    Return kayitSonucu.ErrorMessage
                End If
        End Select
        Return String.Empty
    End Function

    ''' <summary>
    ''' Appends the local table's column names, trimmed, to arr, found by TABLE_NAME in
    ''' INFORMATION_SCHEMA.COLUMNS. Errors are logged and not rethrown. The caller then sees
    ''' whatever was added before the failure, usually nothing.
    ''' </summary>
    Public Sub FillDataSehemaLocal(ByVal tablo As String, ByRef arr As ArrayList)
        Using conLocal As New SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString)
            Dim Sql As String = "SELECT COLUMN_NAME FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = @TABLO"
            Try
                Using da As New SqlClient.SqlDataAdapter(Sql, conLocal)
                    da.SelectCommand.Parameters.AddWithValue("@TABLO", tablo)
                    Using dt As New DataTable
                        da.Fill(dt)
                        For Each r As DataRow In dt.Rows
                            arr.Add(r.Item(0).ToString.Trim)
                        Next
                    End Using
                End Using
            Catch ex As SqlClient.SqlException
                Sabitler.GetLog(GetType(DataServer).ToString()).WriteError(Sql, ex)
            Catch ex As Exception
                Sabitler.GetLog(GetType(DataServer).ToString()).WriteError(Sql, ex)
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Writes server changes into the local database in one transaction. Queued first-run
    ''' statements run first. Each hashtable then becomes a parameterised INSERT, UPDATE or DELETE,
    ''' followed by setting POS_SON_ALINAN ID to degisiklikId. Either everything commits, or
    ''' everything, including the first-run deletes and the position, rolls back. The caller gets
    ''' the message, plus the SQL error number for SqlException.
    ''' </summary>
    Public Function ServerToLocal(ByVal sqlDizisi As ArrayList, ByVal islem As Integer, ByVal degisiklikId As Long) As ReturnSaveLocal
        ' When Server is "LOCAL" there is nothing to copy from, so the save is refused with
        ' EsamanlamaConfigYanlis.
        If Server = "LOCAL" Then
            Return New ReturnSaveLocal With {.IsSave = False, .ErrorMessage = Sabitler.SabitText.EsamanlamaConfigYanlis}
        End If
        Dim ForeGenKey As Long = 0
        Using conLocal As New SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("LOCAL").ConnectionString)
            Try
                conLocal.Open()
                Dim myTransaction As SqlClient.SqlTransaction = conLocal.BeginTransaction()
                Try
                    For Each s As String In _ekSorgularIlkCalisacak
                        Using com As New SqlClient.SqlCommand(s, conLocal, myTransaction)
                            com.CommandType = CommandType.Text
                            com.ExecuteNonQuery()
                        End Using
                    Next
                    For Each hs As Hashtable In sqlDizisi
                        Dim _query As String
                        If hs("IS").ToString = "S" Then
                            If islem = 1 Then
                                ' ForeGenKey takes the current hashtable's ID. A value of exactly
                                ' "FOREGEN_KEY" in this row is replaced by it.
                                ForeGenKey = CLng_(hs("ID").ToString, 0)
                                Dim _columns As String = "INSERT INTO " & hs("TABLO").ToString & "("
                                Dim _values As String = " VALUES ("
                                Dim de As DictionaryEntry
                                ' Hashtable order is not fixed, but the column and parameter lists
                                ' are built in the same loop, so they stay aligned.
                                For Each de In hs
                                    If de.Key.ToString <> "IS" And de.Key.ToString <> "TABLO" Then
                                        _columns &= de.Key.ToString & ","
                                        _values &= "@" & de.Key.ToString & ","
                                    End If
                                Next
                                ' Trim, then drop the last character, removes each trailing comma.
                                ' For example, "INSERT INTO T(ID,AD," and " VALUES (@ID,@AD,"
                                ' become "INSERT INTO T(ID,AD)VALUES (@ID,@AD)".
                                _query = Mid(_columns.Trim, 1, _columns.Trim.Length - 1) & ")" & Mid(_values.Trim, 1, _values.Trim.Length - 1) & ")"
                            Else
                                ' Any islem other than 1 builds an UPDATE keyed on ID, even for
                                ' the value 2 sent by update rows.
                                ForeGenKey = CLng_(hs("ID").ToString, 0)
                                _query = "UPDATE " & hs("TABLO").ToString & " SET "
                                For Each de As DictionaryEntry In hs
                                    If de.Key.ToString <> "ID" And de.Key.ToString <> "IS" And de.Key.ToString <> "TABLO" Then
                                        _query &= de.Key.ToString & "=@" & de.Key.ToString & ","
                                    End If
                                Next
                                ' For example, with keys ID, AD, FIYAT, IS and TABLO this builds
                                ' "UPDATE T SET AD=@AD,FIYAT=@FIYAT WHERE ID=@ID". ID stays out of
                                ' the SET list but is still bound below for the WHERE clause.
                                _query = Mid(_query.Trim, 1, _query.Trim.Length - 1) & " WHERE ID=@ID"
                            End If
                        Else
                            ' Deletes match the column named in ALAN, bound to @ID.
                            _query = "DELETE FROM " & hs("TABLO").ToString & " WHERE " & hs("ALAN").ToString & "=@ID"
                        End If
                        Using com As New SqlClient.SqlCommand(_query, conLocal, myTransaction)
                            com.CommandType = CommandType.Text
                            ' Schema.KimNerde maps a table name to a 1-based position in
                            ' Schema.KimIcerik, which holds the column metadata fetched once
                            ' through INFORMATION_SCHEMA_VER. A result of 0 means not yet cached.
                            ' The first table stored gets index 1 and is read back as
                            ' KimIcerik(0).
                            Dim index As Integer = CInt_(Schema.KimNerde(hs("TABLO").ToString), 0)
                            Dim tb As DataTable
                            If index = 0 Then
                                tb = GetDataTableServer("EXEC INFORMATION_SCHEMA_VER @TABLO='" & hs("TABLO").ToString & "'")
                                index = Schema.KimNerde.Count + 1
                                Schema.KimNerde.Add(hs("TABLO").ToString, index)
                                Schema.KimIcerik.Add(tb)
                            Else
                                tb = DirectCast(Schema.KimIcerik(index - 1), DataTable)
                            End If
                            ' A parameter is added only for a metadata column that is also a key
                            ' in the hashtable. Extra keys such as IS, TABLO or ALAN become
                            ' parameters only if the table really has such a column.
                            For Each row As DataRow In tb.Rows
                                Dim COLUMN_NAME As String = row("COLUMN_NAME").ToString
                                Dim COLUM_SIZE As Integer = CInt_(row("COLUM_SIZE").ToString, 0)
                                Dim DATA_TYPE As String = row("DATA_TYPE").ToString
                                If hs.ContainsKey(COLUMN_NAME) Then
                                    ' "True" and "False" strings are rewritten to 1 and 0 in the
                                    ' hashtable itself, so the numeric check below does not turn a
                                    ' True into "0".
                                    If DATA_TYPE = "bit" AndAlso Not IsNothing(hs(COLUMN_NAME)) Then
                                        If hs(COLUMN_NAME).ToString = "True" Then
                                            hs(COLUMN_NAME) = 1
                                        ElseIf hs(COLUMN_NAME).ToString = "False" Then
                                            hs(COLUMN_NAME) = 0
                                        End If
                                    End If
                                    Dim Veri As String
                                    If IsNothing(hs(COLUMN_NAME)) = False Then
                                        Veri = hs(COLUMN_NAME).ToString
                                    Else
                                        Veri = String.Empty
                                    End If
                                    ' A cell holding exactly "FOREGEN_KEY" is replaced by the
                                    ' current hashtable's ID.
                                    If Veri = "FOREGEN_KEY" Then
                                        Veri = ForeGenKey.ToString
                                    End If
                                    ' For numeric SQL types, text that is not a number, including
                                    ' the empty text from Nothing or DBNull, becomes "0". So ""
                                    ' gives 0 and "abc" gives 0, while "12.5" is kept.
                                    If IsNumeric(DATA_TYPE) Then
                                        If Microsoft.VisualBasic.IsNumeric(Veri) = False Then
                                            Veri = "0"
                                        End If
                                    ElseIf DATA_TYPE <> "date" And DATA_TYPE <> "datetime" Then
                                        If Microsoft.VisualBasic.IsNumeric(COLUM_SIZE) Then
                                            If Veri.Length > CInt_(COLUM_SIZE, 0) And CInt_(COLUM_SIZE, 0) > 0 Then
                                                Veri = Mid(Veri.ToString, 1, CInt_(COLUM_SIZE, 0)).Trim
                                            End If
                                        End If
                                    End If
                                    Select Case DATA_TYPE
                                        Case "date"
                                            ' Blank dates become the current time. This path has
                                            ' no IsDate fallback, so unreadable date text makes
                                            ' Date.Parse throw and the whole transaction roll
                                            ' back.
                                            If String.IsNullOrWhiteSpace(Veri) Then Veri = Now.ToString
                                            com.Parameters.AddWithValue("@" & COLUMN_NAME, Date.Parse(Veri.Trim()))
                                        Case "datetime"
                                            If String.IsNullOrWhiteSpace(Veri) Then Veri = Now.ToString
                                            com.Parameters.AddWithValue("@" & COLUMN_NAME, Date.Parse(Veri.Trim()))
                                        Case "decimal", "money"
                                            com.Parameters.AddWithValue("@" & COLUMN_NAME, Decimal.Parse(Veri.Trim()))
                                        Case "float"
                                            com.Parameters.AddWithValue("@" & COLUMN_NAME, Double.Parse(Veri.Trim()))
                                        Case "real"
                                            com.Parameters.AddWithValue("@" & COLUMN_NAME, Single.Parse(Veri.Trim()))
                                        Case "bigint"
                                            ' Commas are removed before integer parsing, so
                                            ' "1,234" is stored as 1234. Decimal, float and real
                                            ' values are parsed with the current culture.
                                            com.Parameters.AddWithValue("@" & COLUMN_NAME, Long.Parse(Veri.Trim().Replace(",", "")))
                                        Case "int"
                                            com.Parameters.AddWithValue("@" & COLUMN_NAME, Integer.Parse(Veri.Trim().Replace(",", "")))
                                        Case "smallint"
                                            com.Parameters.AddWithValue("@" & COLUMN_NAME, Short.Parse(Veri.Trim().Replace(",", "")))
                                        Case "tinyint"
                                            ' tinyint text is parsed without removing commas, and
                                            ' anything outside 0 to 255 throws.
                                            com.Parameters.AddWithValue("@" & COLUMN_NAME, Byte.Parse(Veri.Trim()))
                                        Case "bit"
                                            ' Bit values above 1 are capped to "1". The value is
                                            ' bound as text.
                                            If CInt_(Veri, 0) > 1 Then Veri = "1"
                                            com.Parameters.AddWithValue("@" & COLUMN_NAME, Veri.Trim())
                                        Case "image"
                                            ' Binary columns bind the original hashtable value
                                            ' cast to a byte array, not the text in Veri.
                                            Dim param As New SqlClient.SqlParameter("@" & COLUMN_NAME, SqlDbType.Binary)
                                            Dim record() As Byte = CType(hs(COLUMN_NAME), [Byte]())
                                            param.Value = record
                                            com.Parameters.Add(param)
                                        Case Else
                                            com.Parameters.AddWithValue("@" & COLUMN_NAME, Veri.Trim)
                                    End Select
                                End If
                            Next
                            com.ExecuteNonQuery()
                        End Using
                        ' The position is written after every hashtable, inside the transaction,
                        ' so it commits only together with the rows.
                        Using com As New SqlClient.SqlCommand("UPDATE POS_SON_ALINAN SET ID =" & degisiklikId, conLocal, myTransaction)
                            com.CommandType = CommandType.Text
                            com.ExecuteNonQuery()
                        End Using
                    Next
                    ' Commit happens only after every statement succeeds. Any exception before
                    ' this point rolls back the first-run statements, the row writes and the
                    ' position together.
                    myTransaction.Commit()
                    Return New ReturnSaveLocal With {.IsSave = True}
                Catch ex As SqlClient.SqlException
                    myTransaction.Rollback()
                    Sabitler.GetLog(GetType(DataServer).ToString()).WriteError("1", ex)
                    ' ErrorKod carries the SQL Server error number, which
                    ' ServerdanSilineniLocaldanSil checks for 547.
                    Return New ReturnSaveLocal With {.IsSave = False, .ErrorMessage = Sabitler.SabitText.AlinanBilgideHata & " / " & ex.Message, .ErrorKod = ex.Number}
                Catch ex As Exception
                    myTransaction.Rollback()
                    Sabitler.GetLog(GetType(DataServer).ToString()).WriteError("2", ex)
                    Return New ReturnSaveLocal With {.IsSave = False, .ErrorMessage = Sabitler.SabitText.AlinanBilgideHata & " / " & ex.Message}
                Finally
                    conLocal.Close()
                End Try
            Catch ex As Exception
                Sabitler.GetLog(GetType(DataServer).ToString()).WriteError("3", ex)
                Return New ReturnSaveLocal With {.IsSave = False, .ErrorMessage = Sabitler.SabitText.AlinanBilgideHata & " / " & ex.Message}
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Writes local changes to the central database in one transaction and reports the outcome
    ''' through _hataDurumu. In both lists, "S" rows with ID 0 get a new ID from GetSequnces and are
    ''' inserted. Other "S" rows are updated, and the rest are deleted. The first "S" row's ID in
    ''' sqlDizisi becomes ForeGenKey and in sqlDizisi2 becomes ForeGenKey2, so later rows can point
    ''' to it through placeholders. Queued log statements run last.
    ''' </summary>
    Public Sub LocalToServer(ByVal sqlDizisi As ArrayList, ByVal nerden As String, Optional ByVal sqlDizisi2 As ArrayList = Nothing)
        Dim ForeGenKey As Long = 0
        Dim ForeGenKey2 As Long = 0
        ' A fresh status object per call means a failure from an earlier call is not reported
        ' again.
        _hataDurumu = New KayitDurumu
        Using conServer As New SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings(Server).ConnectionString)
            Try
                conServer.Open()
                Dim myTransaction As SqlClient.SqlTransaction = conServer.BeginTransaction()
                Try
                    Dim ilk As Boolean = True
                    For Each hs As Hashtable In sqlDizisi
                        Dim _query As String
                        If hs("IS").ToString = "S" Then
                            ' A missing or zero ID marks a new row. One retry is made when the
                            ' sequence returns 0, and a second 0 aborts the whole batch.
                            ' GetSequnces uses its own connection, outside this transaction, so a
                            ' rollback does not take back an ID it already issued.
                            If CLng_(hs("ID"), 0) = 0 Then
                                hs("ID") = GetSequnces(hs("TABLO").ToString)
                                If CLng_(hs("ID"), 0) = 0 Then
                                    hs("ID") = GetSequnces(hs("TABLO").ToString)
                                    If CLng_(hs("ID"), 0) = 0 Then
                                        Throw New Exception("SEQUNCES=0")
                                    End If
                                End If
                                ' Only the first "S" row of the list sets ForeGenKey, whether it
                                ' is inserted or updated. Delete rows do not consume the first-row
                                ' flag.
                                If ilk Then
                                    ForeGenKey = CLng_(hs("ID").ToString, 0)
                                End If
                                ilk = False
                                Dim _columns As String = "INSERT INTO " & hs("TABLO").ToString & "("
                                Dim _values As String = " VALUES ("
                                Dim de As DictionaryEntry
                                For Each de In hs
                                    If de.Key.ToString <> "IS" And de.Key.ToString <> "TABLO" Then
                                        _columns &= de.Key.ToString & ","
                                        _values &= "@" & de.Key.ToString & ","
                                    End If
                                Next
                                _query = Mid(_columns.Trim, 1, _columns.Trim.Length - 1) & ")" & Mid(_values.Trim, 1, _values.Trim.Length - 1) & ")"
                                ' The ISLEM 1 log line is queued rather than run now. It executes
                                ' after all rows, in the same transaction, so it rolls back with
                                ' them.
                                Ek_sorgual("INSERT INTO SEQUNCES_DEGISIKLIK (SEQUNCES,ISLEM,KULLANICI,KOD_PC)VALUES(" & hs("ID").ToString & ",1," & Sabitler.Kullanici & "," & Sabitler.PcId & ")")

                            Else
                                If ilk Then
                                    ForeGenKey = CLng_(hs("ID").ToString, 0)
                                End If
                                ilk = False
                                _query = "UPDATE " & hs("TABLO").ToString & " Set "
                                For Each de As DictionaryEntry In hs
                                    If de.Key.ToString <> "ID" And de.Key.ToString <> "IS" And de.Key.ToString <> "TABLO" Then
                                        _query &= de.Key.ToString & "=@" & de.Key.ToString & ","
                                    End If
                                Next
                                _query = Mid(_query.Trim, 1, _query.Trim.Length - 1) & " WHERE ID=@ID"
                                Ek_sorgual("INSERT INTO SEQUNCES_DEGISIKLIK (SEQUNCES,ISLEM,KULLANICI,KOD_PC)VALUES(" & hs("ID").ToString & ",2," & Sabitler.Kullanici & "," & Sabitler.PcId & ")")
                            End If
                        Else
                            _query = "DELETE FROM " & hs("TABLO").ToString & " WHERE " & hs("ALAN").ToString & "=@ID"

                            ' Delete log lines also record the table and column, since there is no
                            ' row left on the server to describe them.
                            Ek_sorgual("INSERT INTO SEQUNCES_DEGISIKLIK (SEQUNCES,ISLEM,KULLANICI,KOD_PC,TABLO,ALAN)VALUES(" & hs("ID").ToString & ",3," & Sabitler.Kullanici & "," & Sabitler.PcId & ",'" & hs("TABLO").ToString & "','" & hs("ALAN").ToString & "')")
                        End If

                        Using com As New SqlClient.SqlCommand(_query, conServer, myTransaction)
                            com.CommandType = CommandType.Text
                            ' This uses the same schema cache as ServerToLocal. When this path
                            ' fills it, CHARACTER_MAXIMUM_LENGTH is returned as COLUM_SIZE with
                            ' NULL mapped to 0, so non-character columns skip the length cut.
                            ' Reassigning _query does not change the command, which has already
                            ' taken its text.
                            Dim index As Integer = CInt_(Schema.KimNerde(hs("TABLO").ToString), 0)
                            Dim tb As DataTable
                            If index = 0 Then
                                _query = "SELECT COLUMN_NAME,ISNULL(CHARACTER_MAXIMUM_LENGTH,0) AS COLUM_SIZE ,DATA_TYPE FROM INFORMATION_SCHEMA.COLUMNS  WHERE TABLE_NAME ='" & hs("TABLO").ToString & "'"
                                tb = GetDataTableServer(_query)
                                index = Schema.KimNerde.Count + 1
                                Schema.KimNerde.Add(hs("TABLO").ToString, index)
                                Schema.KimIcerik.Add(tb)
                            Else
                                tb = DirectCast(Schema.KimIcerik(index - 1), DataTable)
                            End If

                            For Each row As DataRow In tb.Rows
                                Dim COLUMN_NAME As String = row("COLUMN_NAME").ToString
                                Dim COLUM_SIZE As Integer = CInt_(row("COLUM_SIZE").ToString, 0)
                                Dim DATA_TYPE As String = row("DATA_TYPE").ToString
                                If hs.ContainsKey(COLUMN_NAME) Then
                                    If DATA_TYPE = "bit" AndAlso Not IsNothing(hs(COLUMN_NAME)) Then
                                        If hs(COLUMN_NAME).ToString = "True" Then
                                            hs(COLUMN_NAME) = 1
                                        ElseIf hs(COLUMN_NAME).ToString = "False" Then
                                            hs(COLUMN_NAME) = 0
                                        End If
                                    End If
                                    Dim Veri As String
                                    If IsNothing(hs(COLUMN_NAME)) = False Then
                                        Veri = hs(COLUMN_NAME).ToString
                                    Else
                                        Veri = String.Empty
                                    End If
                                    ' The placeholder points to the first saved row of sqlDizisi.
                                    ' This lets a child row in the same list carry its parent's
                                    ' new ID.
                                    If Veri = "FOREGEN_KEY" Then
                                        Veri = ForeGenKey.ToString
                                    End If
                                    If IsNumeric(DATA_TYPE) Then
                                        If Microsoft.VisualBasic.IsNumeric(Veri) = False Then
                                            Veri = "0"
                                        End If
                                    ElseIf DATA_TYPE <> "date" And DATA_TYPE <> "datetime" Then
                                        If Microsoft.VisualBasic.IsNumeric(COLUM_SIZE) Then
                                            If Veri.Length > CInt_(COLUM_SIZE, 0) And CInt_(COLUM_SIZE, 0) > 0 Then
                                                Veri = Mid(Veri.ToString, 1, CInt_(COLUM_SIZE, 0)).Trim
                                            End If
                                        End If
                                    End If
                                    Select Case DATA_TYPE
                                        Case "date"
                                            ' Unlike the local path, a date that is blank or
                                            ' unreadable here is replaced with the current time
                                            ' instead of throwing. datetime values get only the
                                            ' blank check.
                                            If String.IsNullOrWhiteSpace(Veri) OrElse IsDate(Veri) = False Then Veri = Now.ToString
                                            com.Parameters.AddWithValue("@" & COLUMN_NAME, Date.Parse(Veri.Trim()))
                                        Case "datetime"
                                            If String.IsNullOrWhiteSpace(Veri) Then Veri = Now.ToString
                                            com.Parameters.AddWithValue("@" & COLUMN_NAME, Date.Parse(Veri.Trim()))
                                        Case "decimal", "money"
                                            com.Parameters.AddWithValue("@" & COLUMN_NAME, Decimal.Parse(Veri.Trim()))
                                        Case "float"
                                            com.Parameters.AddWithValue("@" & COLUMN_NAME, Double.Parse(Veri.Trim()))
                                        Case "real"
                                            com.Parameters.AddWithValue("@" & COLUMN_NAME, Single.Parse(Veri.Trim()))
                                        Case "bigint"
                                            com.Parameters.AddWithValue("@" & COLUMN_NAME, Long.Parse(Veri.Trim().Replace(",", "")))
                                        Case "int"
                                            com.Parameters.AddWithValue("@" & COLUMN_NAME, Integer.Parse(Veri.Trim().Replace(",", "")))
                                        Case "smallint"
                                            com.Parameters.AddWithValue("@" & COLUMN_NAME, Short.Parse(Veri.Trim().Replace(",", "")))
                                        Case "tinyint"
                                            com.Parameters.AddWithValue("@" & COLUMN_NAME, Byte.Parse(Veri.Trim()))
                                        Case "bit"
                                            If CInt_(Veri, 0) > 1 Then Veri = "1"
                                            com.Parameters.AddWithValue("@" & COLUMN_NAME, Veri.Trim())
                                        Case "image"
                                            Dim param As New SqlClient.SqlParameter("@" & COLUMN_NAME, SqlDbType.Binary)
                                            Dim record() As Byte = CType(hs(COLUMN_NAME), [Byte]())
                                            param.Value = record
                                            com.Parameters.Add(param)
                                        Case Else
                                            com.Parameters.AddWithValue("@" & COLUMN_NAME, Veri.Trim)
                                    End Select
                                End If
                            Next
                            com.ExecuteNonQuery()
                        End Using
                    Next

                    ' The second list runs after the first. By then ForeGenKey is fixed, so its
                    ' rows can use either placeholder.
                    If Not IsNothing(sqlDizisi2) AndAlso sqlDizisi2.Count > 0 Then
                        Dim ilk2 As Boolean = True
                        For Each hs As Hashtable In sqlDizisi2
                            Dim _query As String
                            If hs("IS").ToString = "S" Then
                                If CLng_(hs("ID"), 0) = 0 Then
                                    hs("ID") = GetSequnces(hs("TABLO").ToString)
                                    If CLng_(hs("ID"), 0) = 0 Then
                                        hs("ID") = GetSequnces(hs("TABLO").ToString)
                                        If CLng_(hs("ID"), 0) = 0 Then
                                            Throw New Exception("SEQUNCES=0")
                                        End If
                                    End If
                                    If ilk2 Then
                                        ForeGenKey2 = CLng_(hs("ID").ToString, 0)
                                    End If
                                    ilk2 = False
                                    Dim _columns As String = "INSERT INTO " & hs("TABLO").ToString & "("
                                    Dim _values As String = " VALUES ("
                                    Dim de As DictionaryEntry
                                    For Each de In hs
                                        If de.Key.ToString <> "IS" And de.Key.ToString <> "TABLO" Then
                                            _columns &= de.Key.ToString & ","
                                            _values &= "@" & de.Key.ToString & ","
                                        End If
                                    Next
                                    _query = Mid(_columns.Trim, 1, _columns.Trim.Length - 1) & ")" & Mid(_values.Trim, 1, _values.Trim.Length - 1) & ")"
                                    Ek_sorgual("INSERT INTO SEQUNCES_DEGISIKLIK (SEQUNCES,ISLEM,KULLANICI,KOD_PC)VALUES(" & hs("ID").ToString & ",1," & Sabitler.Kullanici & "," & Sabitler.PcId & ")")

                                Else
                                    If ilk2 Then
                                        ForeGenKey2 = CLng_(hs("ID").ToString, 0)
                                    End If
                                    ilk2 = False
                                    _query = "UPDATE " & hs("TABLO").ToString & " SET "
                                    For Each de As DictionaryEntry In hs
                                        If de.Key.ToString <> "ID" And de.Key.ToString <> "IS" And de.Key.ToString <> "TABLO" Then
                                            _query &= de.Key.ToString & "=@" & de.Key.ToString & ","
                                        End If
                                    Next
                                    _query = Mid(_query.Trim, 1, _query.Trim.Length - 1) & " WHERE ID=@ID"
                                    Ek_sorgual("INSERT INTO SEQUNCES_DEGISIKLIK (SEQUNCES,ISLEM,KULLANICI,KOD_PC)VALUES(" & hs("ID").ToString & ",2," & Sabitler.Kullanici & "," & Sabitler.PcId & ")")
                                End If
                            Else
                                _query = "DELETE FROM " & hs("TABLO").ToString & " WHERE " & hs("ALAN").ToString & "=@ID"
                                Ek_sorgual("INSERT INTO SEQUNCES_DEGISIKLIK (SEQUNCES,ISLEM,KULLANICI,KOD_PC,TABLO,ALAN)VALUES(" & hs("ID").ToString & ",3," & Sabitler.Kullanici & "," & Sabitler.PcId & ",'" & hs("TABLO").ToString & "','" & hs("ALAN").ToString & "')")
                            End If
                            Using com As New SqlClient.SqlCommand(_query, conServer, myTransaction)
                                com.CommandType = CommandType.Text
                                Dim index As Integer = CInt_(Schema.KimNerde(hs("TABLO").ToString), 0)
                                Dim tb As DataTable
                                If index = 0 Then
                                    tb = GetDataTableServer("EXEC INFORMATION_SCHEMA_VER @TABLO='" & hs("TABLO").ToString & "'")
                                    index = Schema.KimNerde.Count + 1
                                    Schema.KimNerde.Add(hs("TABLO").ToString, index)
                                    Schema.KimIcerik.Add(tb)
                                Else
                                    tb = DirectCast(Schema.KimIcerik(index - 1), DataTable)
                                End If
                                For Each row As DataRow In tb.Rows
                                    Dim COLUMN_NAME As String = row("COLUMN_NAME").ToString
                                    Dim COLUM_SIZE As Integer = CInt_(row("COLUM_SIZE").ToString, 0)
                                    Dim DATA_TYPE As String = row("DATA_TYPE").ToString
                                    If hs.ContainsKey(COLUMN_NAME) Then
                                        If DATA_TYPE = "bit" AndAlso Not IsNothing(hs(COLUMN_NAME)) Then
                                            If hs(COLUMN_NAME).ToString = "True" Then
                                                hs(COLUMN_NAME) = 1
                                            ElseIf hs(COLUMN_NAME).ToString = "False" Then
                                                hs(COLUMN_NAME) = 0
                                            End If
                                        End If
                                        Dim Veri As String
                                        If IsNothing(hs(COLUMN_NAME)) = False Then
                                            Veri = hs(COLUMN_NAME).ToString
                                        Else
                                            Veri = String.Empty
                                        End If
                                        ' Both checks are exact matches. FOREGEN_KEY_2 gives the
                                        ' second list's first ID and FOREGEN_KEY gives the first
                                        ' list's.
                                        If Veri = "FOREGEN_KEY_2" Then
                                            Veri = ForeGenKey2.ToString
                                        End If
                                        If Veri = "FOREGEN_KEY" Then
                                            Veri = ForeGenKey.ToString
                                        End If
                                        If IsNumeric(DATA_TYPE) Then
                                            If Microsoft.VisualBasic.IsNumeric(Veri) = False Then
                                                Veri = "0"
                                            End If
                                        ElseIf DATA_TYPE <> "date" And DATA_TYPE <> "datetime" Then
                                            If Microsoft.VisualBasic.IsNumeric(COLUM_SIZE) Then
                                                If Veri.Length > CInt_(COLUM_SIZE, 0) And CInt_(COLUM_SIZE, 0) > 0 Then
                                                    Veri = Mid(Veri.ToString, 1, CInt_(COLUM_SIZE, 0)).Trim
                                                End If
                                            End If
                                        End If
                                        Select Case DATA_TYPE
                                            Case "date"
                                                If String.IsNullOrWhiteSpace(Veri) OrElse IsDate(Veri) = False Then Veri = Now.ToString
                                                com.Parameters.AddWithValue("@" & COLUMN_NAME, Date.Parse(Veri.Trim()))
                                            Case "datetime"
                                                If String.IsNullOrWhiteSpace(Veri) Then Veri = Now.ToString
                                                com.Parameters.AddWithValue("@" & COLUMN_NAME, Date.Parse(Veri.Trim()))
                                            Case "decimal", "money"
                                                com.Parameters.AddWithValue("@" & COLUMN_NAME, Decimal.Parse(Veri.Trim()))
                                            Case "float"
                                                com.Parameters.AddWithValue("@" & COLUMN_NAME, Double.Parse(Veri.Trim()))
                                            Case "real"
                                                com.Parameters.AddWithValue("@" & COLUMN_NAME, Single.Parse(Veri.Trim()))
                                            Case "bigint"
                                                com.Parameters.AddWithValue("@" & COLUMN_NAME, Long.Parse(Veri.Trim().Replace(",", "")))
                                            Case "int"
                                                com.Parameters.AddWithValue("@" & COLUMN_NAME, Integer.Parse(Veri.Trim().Replace(",", "")))
                                            Case "smallint"
                                                com.Parameters.AddWithValue("@" & COLUMN_NAME, Short.Parse(Veri.Trim().Replace(",", "")))
                                            Case "tinyint"
                                                com.Parameters.AddWithValue("@" & COLUMN_NAME, Byte.Parse(Veri.Trim()))
                                            Case "bit"
                                                If CInt_(Veri, 0) > 1 Then Veri = "1"
                                                com.Parameters.AddWithValue("@" & COLUMN_NAME, Veri.Trim())
                                            Case "image"
                                                Dim param As New SqlClient.SqlParameter("@" & COLUMN_NAME, SqlDbType.Binary)
                                                Dim record() As Byte = CType(hs(COLUMN_NAME), [Byte]())
                                                param.Value = record
                                                com.Parameters.Add(param)
                                            Case Else
                                                com.Parameters.AddWithValue("@" & COLUMN_NAME, Veri.Trim)
                                        End Select
                                    End If
                                Next
                                com.ExecuteNonQuery()
                            End Using
                        Next
                    End If
                    ' The queued statements get their placeholders by text replacement.
                    ' FOREGEN_KEY_2 must be replaced first: with ForeGenKey 10 and ForeGenKey2 77,
                    ' "FOREGEN_KEY_2" becomes "77", while replacing FOREGEN_KEY first would give
                    ' "10_2".
                    For i As Integer = 0 To _ekSorgular.Count - 1
                        Using com As New SqlClient.SqlCommand(_ekSorgular(i).ToString.Replace("FOREGEN_KEY_2", ForeGenKey2.ToString).Replace("FOREGEN_KEY", ForeGenKey.ToString), conServer, myTransaction)
                            com.CommandType = CommandType.Text
                            com.ExecuteNonQuery()
                        End Using
                    Next
                    myTransaction.Commit()
                    ' On success Id is ForeGenKey. It stays 0 when no "S" row was written.
                    _hataDurumu.Id = ForeGenKey
                Catch ex As SqlClient.SqlException
                    _hataDurumu.Id = -1
                    _hataDurumu.Hatavarmi = True
                    _hataDurumu.SqlException = ex
                    _hataDurumu.Nerden = "LocalToServer"
                    Sabitler.GetLog(GetType(DataServer).ToString()).WriteError("1", ex)
                    Try
                        ' Rollback is wrapped in its own Try, so a failing rollback is only logged
                        ' and the original failure stays recorded in _hataDurumu.
                        myTransaction.Rollback()
                    Catch ex1 As Exception
                        Sabitler.GetLog(GetType(DataServer).ToString()).WriteError("2", ex1)
                    End Try
                Catch ex As Exception
                    _hataDurumu.Id = -1
                    _hataDurumu.Hatavarmi = True
                    _hataDurumu.Exception = ex
                    _hataDurumu.Nerden = "LocalToServer"
                    Sabitler.GetLog(GetType(DataServer).ToString()).WriteError("3", ex)
                    Try
                        myTransaction.Rollback()
                    Catch ex1 As Exception
                        Sabitler.GetLog(GetType(DataServer).ToString()).WriteError("4", ex1)
                    End Try
                Finally
                    conServer.Close()
                End Try
            Catch ex As Exception
                _hataDurumu.Id = -1
                _hataDurumu.Hatavarmi = True
                _hataDurumu.Exception = ex
                _hataDurumu.Nerden = "LocalToServer"
                Sabitler.GetLog(GetType(DataServer).ToString()).WriteError("5", ex)
                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.SqlBalantisorunu, "MERKEZ_DATAYA_BAGLANTI_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte, "")
            End Try

        End Using
    End Sub
    ''' <summary>
    ''' Gets the next ID for tablo from the SEQUENS_VER procedure on its own server connection,
    ''' passing this PC's id. Any failure is logged and returns 0, which LocalToServer treats as no
    ''' number and retries once.
    ''' </summary>
    Public Function GetSequnces(ByVal tablo As String) As Long
        Using conServer As New SqlClient.SqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings(Server).ConnectionString)
            Try
                conServer.Open()
                Using com As New SqlClient.SqlCommand("EXEC SEQUENS_VER @TABLO = @TABLO,@KOD_PC = @KOD_PC", conServer)
                    com.Parameters.AddWithValue("@TABLO", tablo)
                    com.Parameters.AddWithValue("@KOD_PC", Sabitler.PcId)
                    Dim Output As Object = com.ExecuteScalar
                    Return Sabitler.Clng_(Output, 0)
                End Using
            Catch ex As SqlClient.SqlException
                Sabitler.GetLog(GetType(DataServer).ToString()).WriteError(tablo, ex)
                Return 0
            Catch ex As Exception
                Sabitler.GetLog(GetType(DataServer).ToString()).WriteError(tablo, ex)
                Return 0
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Public entry of the dispose pattern. It releases the field references and suppresses
    ''' finalization.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Guards against repeated disposal, so a second Dispose call does nothing.
    ''' </summary>
    Private _disposed As Boolean = False

    ''' <summary>
    ''' Sets the queue lists and status to Nothing. After disposal, AddFirstRunSql, Ek_sorgual and
    ''' the save methods would hit Nothing references.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not _disposed Then
            If disposing Then
                _ekSorgular = Nothing
                _ekSorgularIlkCalisacak = Nothing
                _hataDurumu = Nothing
            End If
            _disposed = True
        End If
    End Sub
End Class
