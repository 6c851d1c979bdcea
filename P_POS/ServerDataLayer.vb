Imports P_POS.Ortak
Imports System.Data.SqlClient
Imports Utility
Imports Extensions

''' <summary>
''' Head-office sync runs in two directions. Pulling goes from ServerdanAl to a dispatch on each
''' change row, then to ServerdanAlEkleGuncelle, ServerdanResimAl or ServerdanSilineniLocaldanSil,
''' and each change ends in its own local transaction in ServerToLocal. Pushing goes from the public
''' *LocalToServer wrappers to LocalToServer, which turns Hashtable rows into parameterised INSERT,
''' UPDATE or DELETE statements in one server transaction.
''' </summary>
Public Class ServerDataLayer
    Inherits ServerDataLayerBase
    Implements IDisposable

    ''' <summary>
    ''' Statements run inside LocalToServer's transaction after all rows are written. Before each
    ''' one runs, FOREGEN_KEY_2 and FOREGEN_KEY in its text are replaced with the first row IDs.
    ''' Entries come from AddLastRunSql and from the change-log inserts LocalToServer queues itself.
    ''' </summary>
    Private _ekSorgular As New ArrayList

    ''' <summary>
    ''' Statements that ServerToLocal runs at the start of its transaction, before the row
    ''' statement, so child rows are gone before the parent delete. ServerdanSilineniLocaldanSil
    ''' fills this list and clears it before and after each delete.
    ''' </summary>
    Private _ekSorgularIlkCalisacak As New ArrayList
    ''' <summary>
    ''' Replaced with a new instance at the start of every ServerdanAl and LocalToServer call, so it
    ''' only describes the most recent call.
    ''' </summary>
    Private _kayitDurumu As KayitDurumu

    ''' <summary>
    ''' After a push, callers read Id (the first saved row's ID, or -1) and Hatavarmi from here,
    ''' because LocalToServer catches its own exceptions instead of rethrowing them.
    ''' </summary>
    Public ReadOnly Property KayitDurumu As KayitDurumu
        Get
            Return _kayitDurumu
        End Get
    End Property

    ''' <summary>
    ''' Row IDs of STOK_STOK_BIRIM_FIYAT records pulled in the current ServerdanAl run whose price
    ''' name is the user's or the default one. EtiketIcinAl fills it and ServerdanAl clears it at
    ''' the start of each run.
    ''' </summary>
    Public FiyatiDegisenler As New List(Of String)

    ''' <summary>
    ''' Sync at login: when pulling is enabled, runs SET_POS_CLIENT through SaveRow first, then
    ''' pulls with progress messages switched on. Returns an empty string on success or when pulling
    ''' is disabled, otherwise an error text.
    ''' </summary>
    Public Function ServerdanAlGiris() As String
        If Sabitler.HasEszamanlamaAlmaz Then Return String.Empty
        ' SET_POS_CLIENT runs before the pause check in ServerdanAl, so it still runs when head
        ' office has paused syncing.
        SaveRow("EXEC SET_POS_CLIENT", True)
        Return ServerdanAl(True)
    End Function

    ''' <summary>
    ''' Background variant: skips SET_POS_CLIENT and the waiting-message progress, otherwise the
    ''' same pull as at login.
    ''' </summary>
    Public Function ServerdanAlWorker() As String
        If Sabitler.HasEszamanlamaAlmaz Then Return String.Empty
        Return ServerdanAl(False)
    End Function

    ''' <summary>
    ''' Each wrapper only fixes the nerden label passed to LocalToServer. The rows, their
    ''' IS/TABLO/ID keys and the transaction handling are the same for all of them.
    ''' </summary>
    Public Sub CariLocalToServer(valueArray As ArrayList)
        LocalToServer(valueArray, "CARI_TO_SERVER")
    End Sub

    Public Sub FinansLocalToServer(valueArray As ArrayList)
        LocalToServer(valueArray, "FINAS_KAPAT")
    End Sub

    Public Sub CekmeceLocalToServer(valueArray As ArrayList)
        LocalToServer(valueArray, "FIS_POS_CEKMECE")
    End Sub
    Public Sub PcKotrolLocalToServer(valueArray As ArrayList)
        LocalToServer(valueArray, "PC_KAYDET")
    End Sub
    Public Sub MasalarLocalToServer(valueArray As ArrayList)
        LocalToServer(valueArray, "MASAKAYIT")
    End Sub

    ''' <summary>
    ''' Header rows go in valueArray and detail rows in subArray. Any detail value that is exactly
    ''' FOREGEN_KEY is replaced by the ID of the first header row, so new details can point at a
    ''' header whose ID is assigned inside the same transaction.
    ''' </summary>
    Public Sub FisLocalToServer(valueArray As ArrayList, subArray As ArrayList)
        LocalToServer(valueArray, "FIS", subArray)
    End Sub

    Public Sub IkramFisLocalToServer(valueArray As ArrayList, subArray As ArrayList)
        LocalToServer(valueArray, "IKRAM", subArray)
    End Sub

    Public Sub GiderPusulasiFisLocalToServer(valueArray As ArrayList, subArray As ArrayList)
        LocalToServer(valueArray, "GIDER_PUSULASI", subArray)
    End Sub

    Public Sub IptalFisLocalToServer(valueArray As ArrayList)
        LocalToServer(valueArray, "FIS_POS_IPTAL")
    End Sub

    ''' <summary>
    ''' Queues a statement for the next LocalToServer call. It may contain FOREGEN_KEY or
    ''' FOREGEN_KEY_2, which are swapped for the first row IDs before it runs.
    ''' </summary>
    Public Sub AddLastRunSql(gelen As String)
        _ekSorgular.Add(gelen)
    End Sub

    ''' <summary>
    ''' Only ServerdanSilineniLocaldanSil uses this, and only between its own Clear calls, so
    ''' entries never leak into later rows.
    ''' </summary>
    Private Sub AddFirstRunSql(sqlString As String)
        _ekSorgularIlkCalisacak.Add(sqlString)
    End Sub

    ''' <summary>
    '''Geriye donen hata verir 
    ''' </summary>
    ''' <returns>Gelen Hata Mesaji</returns>
    Private Function ServerdanAlDurdurulmusmu() As String
        ' The checks run in this order: wrong configuration, then no head-office connection, then
        ' a pause for this location, then a global pause. The first one that applies decides the
        ' message.
        If Server = "LOCAL" Then Return SabitText.EsamanlamaConfigYanlis
        If Not HasConnectDatabase() Then Return SabitText.MerkezBaglantisiYok
        ' The location set in Sabitler.Lokasyon wins. ConLokasyon is used only when Lokasyon is
        ' zero or negative, and the location check is skipped when both are.
        Dim lok As Long = If(Sabitler.Lokasyon > 0, Sabitler.Lokasyon, Sabitler.ConLokasyon)
        If lok > 0 Then
            ' A pause counts only while GetKalanSure is above zero. An expired pause row, or no
            ' row at all, lets the pull go on.
            Dim lokasyonKontrol As Ortak.PosSonAlinanDto = DataDapper.GetValueServer(Of Ortak.PosSonAlinanDto)("SELECT TOP 1 DURDUR As Durdur,SURE As Sure FROM POS_LOKASYON_DURDURULAN WHERE LOKASYON=" & lok)
            If Not IsNothing(lokasyonKontrol) AndAlso lokasyonKontrol.GetKalanSure > 0 Then Return SabitText.BilgiAlimiMerkezTarafindanDurdurulmus
        End If
        ' The global pause in POS_SON_ALINAN is checked even when the location has no pause of its
        ' own.
        Dim kontrol As Ortak.PosSonAlinanDto = DataDapper.GetValueServer(Of Ortak.PosSonAlinanDto)("SELECT TOP 1 DURDUR As Durdur,SURE As Sure FROM POS_SON_ALINAN")
        If Not IsNothing(kontrol) AndAlso kontrol.GetKalanSure > 0 Then Return SabitText.BilgiAlimiMerkezTarafindanDurdurulmus
        Return String.Empty
    End Function

    Private Function ServerdanAl(girismi As Boolean) As String
        ' A non-empty message means the pull is blocked. It returns before any local state,
        ' including FiyatiDegisenler and KayitDurumu, is reset.
        Dim durdurmaMesaji As String = ServerdanAlDurdurulmusmu()
        If durdurmaMesaji.ExNotEmpty Then Return durdurmaMesaji
        ' This flag is read before the loop because ServerdanAlEkleGuncelle uses it to decide
        ' whether STOK_BARKOD and STOK_GRUP ordering columns are copied.
        Sabitler.LokasyonlarKisayolUrunSiralamasiniAlir = Sabitler.DblLocal.GetBoolean("SELECT LOKASYONLAR_KISAYOL_URUN_SIRALAMASINI_ALIR  FROM FIRMASABITLERI")
        FiyatiDegisenler.Clear()
        _kayitDurumu = New KayitDurumu
        ' With no default customer set, the run returns success without fetching anything, after
        ' FiyatiDegisenler and KayitDurumu have already been reset.
        If Sabitler.VarsayilanCari = 0 Then Return String.Empty
        ' SonAlinan is the stored change cursor. The server returns the changes after it, and each
        ' row carries TABLO, ID, ISLEM, DEGISIKLIK_ID and optionally a ready-made QUERY.
        Dim list As List(Of ServerdanAlDto) = DataDapper.GetListServer(Of ServerdanAlDto)("EXEC SERVERDEN_AL_YENI @ID=" & Me.SonAlinan & ",@VARSAYILAN_CARI=" & Sabitler.VarsayilanCari & ",@FINAS_ALINACAKMI=" & Sabitler.EszamalamadaFinansDetayAliniyormu)
        If Not IsNothing(list) AndAlso list.Count > 0 Then
            Dim tocount As Int32 = list.Count
            Dim sayac As Int32 = 0
            ' Progress is only shown at login and only on every 25th row. For example, 60 rows
            ' show "25/60" and then "50/60"; the last 10 rows produce no update.
            Dim miloranmi As Int32 = 25
            For Each row As ServerdanAlDto In list
                If girismi Then
                    sayac += 1
                    If sayac Mod miloranmi = 0 Then
                        WaitingMessage.BekleyiciMessageSetDescription(sayac.ToString & "/" & tocount.ToString)
                    End If
                End If
                ' A row with its own QUERY runs that SQL directly on the local database and then
                ' advances the cursor. It goes through no table dispatch and no transaction.
                If row.QUERY.ExNotEmpty Then
                    Sabitler.DblLocal.SaveRow(row.QUERY)
                    SetLocalSonAlinan(row)
                Else
                    ' Images are keyed by IDX rather than ID, so they have their own handler. A
                    ' failed image stops the whole pull at that row.
                    If row.TABLO = "RESIM" Then
                        Dim resimsonuc As String = ServerdanResimAl(row)
                        If resimsonuc.ExNotEmpty Then Return resimsonuc
                    ElseIf row.TABLO = "STOK_BIRLESTIRILEN" Then
                        BirlestirilenStoklariAl(row)
                    Else
                        ' ISLEM 1 inserts, 2 updates, 3 deletes. Any other value is ignored and
                        ' does not move the cursor.
                        Select Case row.ISLEM
                            Case 1 'insert do
                                ' An insert for an ID that already exists locally is not applied;
                                ' only the cursor moves past it. This keeps a pull that is
                                ' replayed after a partial failure from failing on duplicates.
                                If Not IsFindLocal("SELECT TOP 1 ID FROM " & row.TABLO & " WHERE ID=" & row.ID) Then
                                    Dim sonuc As String = ServerdanAlEkleGuncelle(row)
                                    ' Returning here ends the pull. Rows already handled stay
                                    ' committed, because every row was saved in its own
                                    ' transaction.
                                    If sonuc.ExNotEmpty Then Return sonuc
                                Else
                                    SetLocalSonAlinan(row)
                                End If
                            Case 2 'update
                                ' An update for a row that is missing locally is skipped and the
                                ' cursor moves on. The row is not inserted instead.
                                If IsFindLocal("SELECT TOP 1 ID FROM " & row.TABLO & " WHERE ID=" & row.ID) Then
                                    Dim sonuc As String = ServerdanAlEkleGuncelle(row)
                                    If sonuc.ExNotEmpty Then Return sonuc
                                Else
                                    If _isFindLocalHatali Then Return SabitText.AlinanBilgideHata
                                    SetLocalSonAlinan(row)
                                End If
                            Case 3 'DELETE
                                ' Deletes are applied whether or not the row exists locally.
                                ' ServerdanSilineniLocaldanSil treats result code 547 as success.
                                Dim sonuc As String = ServerdanSilineniLocaldanSil(row)
                                If sonuc.ExNotEmpty Then Return sonuc

                        End Select
                    End If
                End If
            Next
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' Stock merge: the STOK_BIRLESTIRILEN record on head office gives the removed stock
    ''' (SILINECEK) and the stock that replaces it (EKLENECEK). Local POS_GECICI_DETAY lines are
    ''' moved from the first to the second.
    ''' </summary>
    Private Sub BirlestirilenStoklariAl(row As ServerdanAlDto)
        Using kontrol_ As Utility.ResultDataTable = GetDataTableServer("SELECT TOP 1 * FROM STOK_BIRLESTIRILEN WHERE ID=" & row.ID)
            ' When head office returns no row, nothing is updated and the cursor stays where it
            ' is.
            If kontrol_.Value.ExNotEmpty Then
                Dim SILINECEK As String = kontrol_.Value.Rows.Item(0)("SILINECEK").ToString
                Dim EKLENECEK As String = kontrol_.Value.Rows.Item(0)("EKLENECEK").ToString
                ' For example, SILINECEK 17 and EKLENECEK 42 produce "UPDATE POS_GECICI_DETAY SET
                ' STOK =42 WHERE STOK =17".
                Dim sqlstring As String = "UPDATE POS_GECICI_DETAY SET STOK =" & EKLENECEK & " WHERE STOK =" & SILINECEK
                Sabitler.DblLocal.SaveRow(sqlstring)
                SetLocalSonAlinan(row)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Pulls the pending changes for one customer id, starting from the current cursor. It skips
    ''' the pause check and the ServerdanAl state reset, and it handles only inserts and updates.
    ''' </summary>
    Public Function ServerdanAlCari(id As Long) As String
        Dim list As List(Of ServerdanAlDto) = DataDapper.GetListServer(Of ServerdanAlDto)("EXEC SERVERDEN_AL_YENI_CARI @ID=" & id & ",@DEGISIKLIK_ID=" & SonAlinan())
        If Not IsNothing(list) AndAlso list.Count > 0 Then
            For Each row As ServerdanAlDto In list
                ' Skipped inserts and updates do not advance the cursor here, unlike in
                ' ServerdanAl. ISLEM 3 rows are ignored.
                Select Case row.ISLEM
                    Case 1 'insert do
                        If Not IsFindLocal("SELECT TOP 1 ID FROM " & row.TABLO & " WHERE ID=" & row.ID) Then
                            Dim sonuc As String = ServerdanAlEkleGuncelle(row)
                            If sonuc.ExNotEmpty Then Return sonuc
                        End If
                    Case 2 'update
                        If IsFindLocal("SELECT TOP 1 ID FROM " & row.TABLO & " WHERE ID=" & row.ID) Then
                            Dim sonuc As String = ServerdanAlEkleGuncelle(row)
                            If sonuc.ExNotEmpty Then Return sonuc
                        End If
                End Select
            Next
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' A DEGISIKLIK_ID of zero or less leaves the cursor unchanged. Unlike the update inside
    ''' ServerToLocal, this one runs outside any transaction.
    ''' </summary>
    Private Sub SetLocalSonAlinan(row As ServerdanAlDto)
        If row.DEGISIKLIK_ID > 0 Then
            Sabitler.DblLocal.SaveRow(GetSonAlinanSql(row.DEGISIKLIK_ID))
        End If
    End Sub
    Private Function GetSonAlinanSql(degisiklikId As Long) As String
        ' The WHERE ID < clause means the cursor can only move forward. With a stored 120, change
        ' 118 leaves it at 120 and change 130 sets it to 130.
        Return "UPDATE POS_SON_ALINAN SET ID =" & degisiklikId & " Where ID < " & degisiklikId
    End Function

    ''' <summary>
    ''' Reads the changed row from head office and keeps only the columns that exist in the local
    ''' table and are not Vio columns. Some tables drop extra columns. The result is a one-row
    ''' Hashtable that ServerToLocal inserts or updates according to row.ISLEM.
    ''' </summary>
    Private Function ServerdanAlEkleGuncelle(row As ServerdanAlDto) As String
        ' ID is assumed to be the key of every table that reaches this method. RESIM rows never
        ' reach it, because they are keyed by IDX.
        Using sqLRow As ResultDataTable = GetDataTableServer("SELECT TOP 1 * FROM " & row.TABLO & " WHERE ID=" & row.ID)
            If sqLRow.NotNothing Then
                Dim value As New Hashtable
                ' Columns that are missing from the local schema are dropped, so a column added on
                ' head office only is ignored until it also exists locally.
                Dim localSchema As IList(Of SchemaType) = Schema.GetSchemaLocal(row.TABLO)
                ' unboundSIRA is never copied for barcodes. unboundPOS_SIRA is copied only when
                ' shortcut ordering follows the head-office locations; otherwise the local order
                ' is kept.
                If row.TABLO = "STOK_BARKOD" Then
                    For i As Int32 = 0 To sqLRow.Value.Columns.Count - 1
                        Dim kolonAdi As String = sqLRow.Value.Columns.Item(i).ColumnName.ToString
                        Dim kolonDegeri = sqLRow.Value.Rows(0).Item(i)
                        If localSchema.Any(Function(schemaType) schemaType.COLUMN_NAME = kolonAdi) AndAlso Not DataUtil.IsVioColumn(kolonAdi) Then
                            If Sabitler.LokasyonlarKisayolUrunSiralamasiniAlir Then
                                If Not kolonAdi.In("unboundSIRA") Then
                                    value.Add(kolonAdi, kolonDegeri)
                                End If
                            Else
                                If Not kolonAdi.In("unboundSIRA", "unboundPOS_SIRA") Then
                                    value.Add(kolonAdi, kolonDegeri)
                                End If
                            End If

                        End If
                    Next
                ElseIf row.TABLO = "STOK_GRUP" Then
                    ' Product groups skip the Vio-column filter. SIRA is copied only when the
                    ' LokasyonlarKisayolUrunSiralamasiniAlir flag is on.
                    For i As Int32 = 0 To sqLRow.Value.Columns.Count - 1
                        Dim kolonAdi As String = sqLRow.Value.Columns.Item(i).ColumnName.ToString
                        Dim kolonDegeri = sqLRow.Value.Rows(0).Item(i)
                        If localSchema.Any(Function(schemaType) schemaType.COLUMN_NAME = kolonAdi) Then
                            If Sabitler.LokasyonlarKisayolUrunSiralamasiniAlir Then
                                value.Add(kolonAdi, kolonDegeri)
                            Else
                                If Not kolonAdi.In("SIRA") Then
                                    value.Add(kolonAdi, kolonDegeri)
                                End If
                            End If

                        End If
                    Next
                ElseIf row.TABLO = "STOK_STOK_BIRIM" Then
                    ' For stock units the ordering columns and FK_YAZICI are never copied, so the
                    ' local values stay on update and the columns are left out of new inserts.
                    For i As Int32 = 0 To sqLRow.Value.Columns.Count - 1
                        Dim kolonAdi As String = sqLRow.Value.Columns.Item(i).ColumnName.ToString
                        Dim kolonDegeri = sqLRow.Value.Rows(0).Item(i)
                        If localSchema.Any(Function(schemaType) schemaType.COLUMN_NAME = kolonAdi) AndAlso Not DataUtil.IsVioColumn(kolonAdi) Then
                            If Not kolonAdi.In("unboundSIRA", "unboundPOS_SIRA", "FK_YAZICI") Then
                                value.Add(kolonAdi, kolonDegeri)
                            End If

                        End If
                    Next
                ElseIf row.TABLO = "FIRMASABITLERI" Then
                    ' YS_KULLANCI_ADI and YS_SIFRE are never copied. When HasEszamanlama is on,
                    ' the listed columns are also left out of company settings, so each branch
                    ' keeps its own values for them.
                    For i As Int32 = 0 To sqLRow.Value.Columns.Count - 1
                        Dim kolonAdi As String = sqLRow.Value.Columns.Item(i).ColumnName.ToString
                        Dim kolonDegeri = sqLRow.Value.Rows(0).Item(i)
                        If localSchema.Any(Function(schemaType) schemaType.COLUMN_NAME = kolonAdi) AndAlso Not DataUtil.IsVioColumn(kolonAdi) AndAlso kolonAdi <> "YS_KULLANCI_ADI" AndAlso kolonAdi <> "YS_SIFRE" Then
                            If Sabitler.HasEszamanlama Then
                                If Not kolonAdi.In("DOVIZ_AD", "ZAMAN", "ISLEM_SIRA_NO", "RE", "RT", "MR", "E_FIS", "CI", "MFT", "PKT", "YEMEK_SEPETI", "GETIR", "XTRENDYOL", "KASA", "YEMEK_SEPETI_OTOMATIK_PARK", "GETIR_OTOMATIK_PARK", "XTRENDYOL_OTOMATIK_PARK", "MIGROS_OTOMATIK_PARK") Then
                                    value.Add(kolonAdi, kolonDegeri)
                                End If
                            Else
                                value.Add(kolonAdi, kolonDegeri)
                            End If

                        End If
                    Next
                ElseIf row.TABLO = "ISKONTOLAR" Then
                    ' Columns whose name contains TARIH are copied only when they are not blank;
                    ' DBNull also prints as blank. A null head-office date then leaves the local
                    ' date unchanged on update and leaves the column out of the insert.
                    For i As Int32 = 0 To sqLRow.Value.Columns.Count - 1
                        Dim kolonAdi As String = sqLRow.Value.Columns.Item(i).ColumnName.ToString
                        Dim kolonDegeri = sqLRow.Value.Rows(0).Item(i)
                        If localSchema.Any(Function(schemaType) schemaType.COLUMN_NAME = kolonAdi) AndAlso Not DataUtil.IsVioColumn(kolonAdi) Then
                            If InStr(kolonAdi, "TARIH") > 0 Then 'Boyle birsey yazmamalari lazımdı 
                                If Not String.IsNullOrWhiteSpace(sqLRow.Value.Rows(0).Item(i).ToString) Then
                                    value.Add(kolonAdi, kolonDegeri)
                                End If
                            Else
                                value.Add(kolonAdi, kolonDegeri)
                            End If
                        End If
                    Next
                Else
                    ' All other tables copy every matching non-Vio column. Only this branch
                    ' records price changes for labels.
                    For i As Int32 = 0 To sqLRow.Value.Columns.Count - 1
                        Dim kolonAdi As String = sqLRow.Value.Columns.Item(i).ColumnName.ToString
                        Dim kolonDegeri = sqLRow.Value.Rows(0).Item(i)
                        If localSchema.Any(Function(schemaType) schemaType.COLUMN_NAME = kolonAdi) AndAlso Not DataUtil.IsVioColumn(kolonAdi) Then
                            value.Add(kolonAdi, kolonDegeri)
                        End If
                    Next
                    EtiketIcinAl(row.TABLO, row.ID, sqLRow.Value)
                End If
                ' IS "S" marks a save, and TABLO names the target table. ServerToLocal leaves both
                ' keys out of the column list.
                value.Add("IS", "S")
                value.Add("TABLO", row.TABLO)
                ' Runs before the save, so stale local retail-card rows for the same client are
                ' already gone when the new row is written.
                KartKoduKotrol(row.TABLO, value)
                Dim tempArray As New ArrayList
                tempArray.Add(value)
                ' row.ISLEM chooses between INSERT (1) and UPDATE (anything else). Passing
                ' DEGISIKLIK_ID lets the cursor move inside the same transaction.
                Dim res As ReturnSaveLocal = ServerToLocal(tempArray, row.ISLEM, row.DEGISIKLIK_ID)
                If Not res.IsSave Then Return res.ErrorMessage
                ' Runs only after a successful save. A failed save returns first.
                SetAdresClient(row.TABLO, value)
            Else
                ' No result object means head office could not be reached. A result with no usable
                ' row falls through to an empty return, so nothing is saved and the cursor is not
                ' moved.
                If IsNothing(sqLRow) Then Return SabitText.MerkezBaglantisiYok
            End If
        End Using
        Return String.Empty
    End Function

    ''' <summary>
    ''' Only CARI_PERAKENDE rows with a non-empty KARTNO trigger this, and the value must contain
    ''' KARTNO, CARI and CLIENT_ID or ToString fails on Nothing.
    ''' </summary>
    Private Sub KartKoduKotrol(tablo As String, value As Hashtable)
        If tablo = "CARI_PERAKENDE" Then
            Dim kartno As String = value("KARTNO").ToString.Trim
            If kartno.ExNotEmpty Then
                Dim cari As String = value("CARI").ToString.Trim
                Dim clientId As String = value("CLIENT_ID").ToString.Trim
                ' Deletes only local rows above the fixed ID threshold that have the same
                ' CLIENT_ID. Single quotes are doubled to keep the string literal intact.
                Sabitler.DblLocal.SaveRow("DELETE CARI_PERAKENDE WHERE ID > " & 8000000000000000000 & " And CLIENT_ID ='" & clientId.Replace("'", "''") & "'")
            End If
        End If
    End Sub

    ''' <summary>
    ''' After a CARI_ADRES row with a CLIENT_ID and a positive ID is saved, local inactive addresses
    ''' above the fixed ID threshold that belong to the same client are removed.
    ''' </summary>
    Private Shared Sub SetAdresClient(tablo As String, value As Hashtable)
        If tablo = "CARI_ADRES" Then
            Dim clientId As String = value("CLIENT_ID").ToString.Trim
            If clientId.ExNotEmpty Then
                Dim ID As Int64 = Clng_(value("ID"))

                If ID > 0 Then
                    ' AKTIF = 0 keeps active addresses above the threshold. Only inactive ones are
                    ' deleted.
                    Sabitler.DblLocal.SaveRow("DELETE CARI_ADRES WHERE AKTIF = 0 AND ID > " & 8000000000000000000 & " AND CLIENT_ID ='" & clientId.Replace("'", "''") & "'")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The arguments are passed ByRef but never assigned. The method only reads them to decide
    ''' whether the row ID goes into FiyatiDegisenler.
    ''' </summary>
    Private Sub EtiketIcinAl(ByRef tablo As String, ByRef id As Int64, ByRef okunan As DataTable)
        If Sabitler.EszamalamaEtiketId > 0 And tablo = "STOK_STOK_BIRIM_FIYAT" Then
            Dim fiyatAdId As Int64 = Clng_(okunan.Rows.Item(0)("STOK_FIYAT_AD"))
            ' Only the user's price and the default price count, and only when label sync
            ' (EszamalamaEtiketId) is on. Changes to other price names are not recorded.
            If fiyatAdId.In(Sabitler.KullaniciFiyatId, Sabitler.VarsayilanFiyatId) Then
                FiyatiDegisenler.Add(id.ToString)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies a head-office delete to the local database. When TABLO_SIL and ALAN_SIL are both
    ''' set, the delete goes to that table and column, with child cleanup for STOK and CARI first.
    ''' Otherwise the row's own table is deleted by ID.
    ''' </summary>
    Private Function ServerdanSilineniLocaldanSil(row As ServerdanAlDto) As String
        Dim value As New Hashtable
        ' Both fields must be non-empty. If only one is set, the fallback branch deletes from
        ' row.TABLO by ID.
        If row.TABLO_SIL.ExNotEmpty AndAlso row.ALAN_SIL.ExNotEmpty Then
            _ekSorgularIlkCalisacak.Clear()
            ' Barcodes and unit prices are removed before the units, because they find their rows
            ' through STOK_STOK_BIRIM. Deleting the units first would leave the subqueries empty.
            If row.TABLO_SIL = "STOK" AndAlso row.ALAN_SIL = "ID" Then
                AddFirstRunSql("DELETE FROM STOK_BARKOD WHERE (STOK_STOK_BIRIM In (SELECT ID FROM STOK_STOK_BIRIM WHERE STOK = " & row.ID & "))")
                AddFirstRunSql("DELETE FROM STOK_STOK_BIRIM_FIYAT WHERE (STOK_STOK_BIRIM In (SELECT ID FROM STOK_STOK_BIRIM WHERE STOK = " & row.ID & "))")
                AddFirstRunSql("DELETE FROM STOK_STOK_BIRIM WHERE STOK=" & row.ID)
                AddFirstRunSql("DELETE FROM STOK_ALTERNATIF_STOK WHERE STOK=" & row.ID)
                AddFirstRunSql("DELETE FROM STOK_BIRLIKTE_SATILANLAR WHERE STOK=" & row.ID)
                AddFirstRunSql("DELETE FROM STOK_KART_NOTLARI WHERE STOK=" & row.ID)
                AddFirstRunSql("DELETE FROM RESIM WHERE ID=" & row.ID)
            ElseIf row.TABLO_SIL = "CARI" AndAlso row.ALAN_SIL = "ID" Then
                ' The customer's image, documents, guarantees, notes, bank records, reminders and
                ' the phones tied to its addresses are deleted first. The addresses themselves are
                ' not deleted here.
                AddFirstRunSql("DELETE FROM RESIM WHERE ID=" & row.ID)
                AddFirstRunSql("DELETE FROM CARI_DOKUMANLAR WHERE CARI = " & row.ID)
                AddFirstRunSql("DELETE FROM CARI_TEMINATLAR WHERE CARI = " & row.ID)
                AddFirstRunSql("DELETE FROM LOKASYON_NOT_CARI WHERE CARI = " & row.ID)
                AddFirstRunSql("DELETE FROM CARI_BANKA WHERE CARI = " & row.ID)
                AddFirstRunSql("DELETE FROM HATIRLATICI WHERE CARI = " & row.ID)
                AddFirstRunSql("DELETE FROM CARI_TELEFON WHERE CARI_ADRES IN (SELECT ID FROM CARI_ADRES WHERE CARI = " & row.ID & ")")
            ElseIf row.TABLO_SIL = "FIS" AndAlso row.ALAN_SIL = "ID" Then
                AddFirstRunSql("DELETE FROM FINANS_DETAY WHERE FIS=" & row.ID)
                AddFirstRunSql("DELETE FROM FINANS WHERE FIS=" & row.ID) 'Fise bagli finans silinmiyor buyuk patlaması
            End If
            ' ALAN becomes the WHERE column in ServerToLocal's DELETE, compared with @ID, which is
            ' bound from ID.
            value.Add("ALAN", row.ALAN_SIL)
            value.Add("ID", row.ID)
            value.Add("IS", "D")
            value.Add("TABLO", row.TABLO_SIL)
        Else

            ' Without a target table and column, the delete falls back to the row's own table
            ' matched by ID.
            value.Add("ALAN", "ID")
            value.Add("ID", row.ID)
            value.Add("IS", "D")
            value.Add("TABLO", row.TABLO)
        End If
        ' The pre-delete statements and this delete run in one transaction, so a failure rolls
        ' back the child cleanup as well.
        Dim tempArray As New ArrayList
        tempArray.Add(value)
        Dim res As ReturnSaveLocal = ServerToLocal(tempArray, row.ISLEM, row.DEGISIKLIK_ID)
        ' Cleared right after use so the next change row does not run these deletes again.
        _ekSorgularIlkCalisacak.Clear()
        ' An ErrorKod of 547 is treated like success, so the pull goes on. Any other failure stops
        ' it and returns the message.
        If Not res.IsSave AndAlso res.ErrorKod <> 547 Then Return res.ErrorMessage
        Return String.Empty
    End Function

    ''' <summary>
    ''' Images are looked up by IDX on both sides. Every non-Vio column is copied without checking
    ''' the local schema.
    ''' </summary>
    Private Function ServerdanResimAl(row As ServerdanAlDto) As String
        Select Case row.ISLEM
            Case 1 'insert do
                ' As for other tables, an image insert that is already present locally only moves
                ' the cursor, and an update for a missing image only moves the cursor.
                If Not IsFindLocal("SELECT TOP 1 * FROM " & row.TABLO & " WHERE IDX=" & row.ID) Then
                    Using sqLRow As ResultDataTable = GetDataTableServer("SELECT TOP 1 * FROM " & row.TABLO & " WHERE IDX=" & row.ID)
                        If sqLRow.NotNothing Then
                            Dim value As New Hashtable
                            For i As Int32 = 0 To sqLRow.Value.Columns.Count - 1
                                If Not DataUtil.IsVioColumn(sqLRow.Value.Columns.Item(i).ColumnName.ToString) Then
                                    value.Add(sqLRow.Value.Columns.Item(i).ColumnName, sqLRow.Value.Rows(0).Item(i))
                                End If
                            Next
                            ' Same markers as for other tables. ServerToLocal turns ISLEM 1 into
                            ' INSERT and 2 into UPDATE ... WHERE IDX=@IDX.
                            value.Add("IS", "S")
                            value.Add("TABLO", row.TABLO)
                            Dim tempArray As New ArrayList
                            tempArray.Add(value)
                            Dim res As ReturnSaveLocal = ServerToLocal(tempArray, row.ISLEM, row.DEGISIKLIK_ID)
                            If Not res.IsSave Then Return res.ErrorMessage
                        Else
                            If IsNothing(sqLRow) Then Return SabitText.MerkezBaglantisiYok
                        End If
                    End Using
                Else
                    SetLocalSonAlinan(row)
                End If

            Case 2 'update
                If IsFindLocal("SELECT TOP 1 * FROM " & row.TABLO & " WHERE IDX=" & row.ID) Then
                    Using sqLRow As ResultDataTable = GetDataTableServer("SELECT TOP 1 * FROM " & row.TABLO & " WHERE IDX=" & row.ID)
                        If sqLRow.NotNothing Then
                            Dim value As New Hashtable
                            For i As Int32 = 0 To sqLRow.Value.Columns.Count - 1
                                If Not DataUtil.IsVioColumn(sqLRow.Value.Columns.Item(i).ColumnName.ToString) Then
                                    value.Add(sqLRow.Value.Columns.Item(i).ColumnName, sqLRow.Value.Rows(0).Item(i))
                                End If
                            Next
                            value.Add("IS", "S")
                            value.Add("TABLO", row.TABLO)
                            Dim tempArray As New ArrayList
                            tempArray.Add(value)
                            Dim res As ReturnSaveLocal = ServerToLocal(tempArray, row.ISLEM, row.DEGISIKLIK_ID)
                            If Not res.IsSave Then Return res.ErrorMessage
                        Else
                            If IsNothing(sqLRow) Then Return SabitText.MerkezBaglantisiYok
                        End If
                    End Using
                Else
                    If _isFindLocalHatali Then Return SabitText.AlinanBilgideHata
                    SetLocalSonAlinan(row)
                End If
            ' The image delete uses ALAN "IDX", so ServerToLocal builds DELETE FROM RESIM WHERE
            ' IDX=@ID.
            Case 3 'DELETE
                Dim tempArray As New ArrayList
                Dim value As New Hashtable
                value.Add("ALAN", "IDX")
                value.Add("ID", row.ID)
                value.Add("IS", "D")
                value.Add("TABLO", row.TABLO)
                tempArray.Add(value)
                Dim res As ReturnSaveLocal = ServerToLocal(tempArray, row.ISLEM, row.DEGISIKLIK_ID)
                If Not res.IsSave Then Return res.ErrorMessage
        End Select

        Return String.Empty
    End Function

    ''' <summary>
    ''' Writes the given rows to the local database in one transaction. First come the queued
    ''' pre-statements, then one statement per Hashtable with parameters typed from the head-office
    ''' schema, then the cursor update. If any step fails, everything rolls back.
    ''' </summary>
    Private Function ServerToLocal(sqlDizisi As ArrayList, islem As Int32, degisiklikId As Int64) As ReturnSaveLocal
        ' A LOCAL server setting means sync is misconfigured, so nothing is written.
        If Server = "LOCAL" Then Return New ReturnSaveLocal With {.IsSave = False, .ErrorMessage = Sabitler.SabitText.EsamanlamaConfigYanlis}
        Dim id As Int64 = 0
        Using connection = New SqlConnection(Sabitler.DblLocal.LocalConnectionStringBuilder.ConnectionString)
            Try
                connection.Open()
                Dim sqlTran As SqlTransaction = connection.BeginTransaction()
                Try
                    ' Pre-statements run first, so children are removed before the parent row's
                    ' DELETE inside the same transaction.
                    For Each sql As String In _ekSorgularIlkCalisacak
                        Using sqlCommand As New SqlCommand(sql, connection, sqlTran)
                            sqlCommand.CommandType = CommandType.Text
                            sqlCommand.ExecuteNonQuery()
                        End Using
                    Next
                    ' Each Hashtable needs IS ("S" to save, anything else to delete), TABLO and
                    ' ID. Deletes also need ALAN.
                    For Each hash As Hashtable In sqlDizisi
                        Dim sql As String
                        If hash.Item("IS").ToString = "S" Then
                            ' islem 1 builds an INSERT; any other value with IS "S" builds an
                            ' UPDATE.
                            If islem = 1 Then
                                id = Clng_(hash.Item("ID").ToString)
                                Dim sqlPart1 As String = "INSERT INTO " & hash.Item("TABLO").ToString & "("
                                Dim sqlPart2 As String = " VALUES ("
                                For Each item In hash
                                    Dim newItem As DictionaryEntry = DirectCast(item, DictionaryEntry)
                                    If newItem.Key.ToString <> "IS" And newItem.Key.ToString <> "TABLO" Then
                                        sqlPart1 += newItem.Key.ToString & ","
                                        sqlPart2 += "@" & newItem.Key.ToString & ","
                                    End If

                                Next
                                ' Both lists come from the same Hashtable enumeration, so column
                                ' order and parameter order match. Mid drops the trailing comma.
                                ' Keys ID and AD give "INSERT INTO T(ID,AD) VALUES (@ID,@AD)".
                                sql = Mid(sqlPart1.Trim, 1, sqlPart1.Trim.Length - 1) + ")" + Mid(sqlPart2.Trim, 1, sqlPart2.Trim.Length - 1) + ")"
                            Else
                                id = Clng_(hash.Item("ID").ToString)
                                Dim anahtar As String = If(hash.Item("TABLO").ToString = "RESIM", "IDX", "ID")
                                sql = "UPDATE " & hash.Item("TABLO").ToString & " SET "
                                For Each item In hash
                                    Dim newItem As DictionaryEntry = DirectCast(item, DictionaryEntry)
                                    If newItem.Key.ToString <> "ID" And newItem.Key.ToString <> anahtar And newItem.Key.ToString <> "IS" And newItem.Key.ToString <> "TABLO" Then
                                        sql += newItem.Key.ToString & "=@" & newItem.Key.ToString & ","
                                    End If
                                Next
                                ' ID and the key column (IDX for images, ID otherwise) are left out
                                ' of SET and the key is used only in the WHERE clause, so neither
                                ' is ever changed.
                                sql = Mid(sql.Trim, 1, sql.Trim.Length - 1) + " WHERE " & anahtar & "=@" & anahtar
                            End If
                        Else
                            sql = "DELETE FROM " & hash.Item("TABLO").ToString & " WHERE " & hash.Item("ALAN").ToString & "=@ID"
                        End If
                        Using sqlCommand As New SqlCommand(sql, connection, sqlTran)
                            sqlCommand.CommandType = CommandType.Text
                            ' Parameters come from the head-office schema. A column is bound only
                            ' if it is also a key in the Hashtable, so every key used in the SQL
                            ' must exist in that schema or the command fails for lack of a
                            ' parameter.
                            Dim schemaList As IList(Of SchemaType) = Schema.GetSchemaServer(hash.Item("TABLO").ToString)
                            For Each itemm As SchemaType In schemaList
                                If hash.ContainsKey(itemm.COLUMN_NAME) Then
                                    ' Boolean text is turned into 1 or 0 before binding. Other
                                    ' values in bit columns are left unchanged.
                                    If itemm.DATA_TYPE = "bit" AndAlso Not IsNothing(hash.Item(itemm.COLUMN_NAME)) Then
                                        If hash.Item(itemm.COLUMN_NAME).ToString = "True" Then
                                            hash(itemm.COLUMN_NAME) = 1
                                        ElseIf hash.Item(itemm.COLUMN_NAME).ToString = "False" Then
                                            hash(itemm.COLUMN_NAME) = 0
                                        End If
                                    End If
                                    Dim value As String
                                    If Not IsNothing(hash.Item(itemm.COLUMN_NAME)) Then
                                        value = hash.Item(itemm.COLUMN_NAME).ToString
                                    Else
                                        value = String.Empty
                                    End If
                                    ' A value of exactly FOREGEN_KEY becomes this row's own ID.
                                    If value = "FOREGEN_KEY" Then
                                        value = id.ToString
                                    End If
                                    ' Non-numeric text in a numeric column is sent as 0. A NULL
                                    ' from head office turns into an empty string and is therefore
                                    ' stored as 0, not NULL.
                                    If Util.IsNumericSqlType(itemm.DATA_TYPE) Then
                                        If Not IsNumeric(value) Then
                                            value = "0"
                                        End If
                                    Else
                                        ' Text is cut to the column size. With a size of 10, a
                                        ' 15-character value keeps its first 10 characters,
                                        ' trimmed. A size of zero or less, as for max columns,
                                        ' disables the cut.
                                        If itemm.DATA_TYPE <> "date" And itemm.DATA_TYPE <> "datetime" Then
                                            If IsNumeric(itemm.COLUM_SIZE) Then
                                                If value.Length > CInt_(itemm.COLUM_SIZE) And CInt_(itemm.COLUM_SIZE) > 0 Then
                                                    value = Mid(value, 1, CInt_(itemm.COLUM_SIZE)).Trim
                                                End If
                                            End If
                                        End If
                                    End If
                                    DataUtil.AddParameter(hash, sqlCommand, itemm.COLUMN_NAME, itemm.DATA_TYPE, value)
                                End If
                            Next
                            sqlCommand.ExecuteNonQuery()
                        End Using
                        ' The cursor moves inside the same transaction as the data, so a rollback
                        ' also leaves the cursor where it was, and the change is fetched again
                        ' next time.
                        If degisiklikId > 0 Then
                            Using sqlCommand As New SqlCommand(GetSonAlinanSql(degisiklikId), connection, sqlTran)
                                sqlCommand.CommandType = CommandType.Text
                                sqlCommand.ExecuteNonQuery()
                            End Using
                        End If
                    Next
                    sqlTran.Commit()
                    Return New ReturnSaveLocal With {.IsSave = True}
                Catch ex As SqlException
                    sqlTran.Rollback()
                    GetLog(Me.GetType.Name).WriteError(1.ToString, ex)
                    Return New ReturnSaveLocal With {.IsSave = False, .ErrorMessage = SabitText.AlinanBilgideHata & " / " & ex.Message, .ErrorKod = ex.Number}
                Catch ex As Exception
                    sqlTran.Rollback()
                    GetLog(Me.GetType.Name).WriteError(2.ToString, ex)
                    Return New ReturnSaveLocal With {.IsSave = False, .ErrorMessage = SabitText.AlinanBilgideHata & " / " & ex.Message}
                Finally
                    ' The connection is closed in every case here, and the Using block disposes it
                    ' as well.
                    connection.Close()
                End Try
            Catch ex As Exception
                ' Reached when Open or BeginTransaction fails, before there is any transaction to
                ' roll back.
                GetLog(Me.GetType.Name).WriteError(3.ToString, ex)
                Return New ReturnSaveLocal With {.IsSave = False, .ErrorMessage = SabitText.AlinanBilgideHata & " / " & ex.Message}
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Generic push, with the nerden label supplied by the caller.
    ''' </summary>
    Public Sub Save(sqlDizisi As ArrayList, nerden As String)
        LocalToServer(sqlDizisi, nerden)
    End Sub
    ''' <summary>
    ''' Same push, but to the connection string the caller gives. An empty string falls back to this
    ''' instance's own connection.
    ''' </summary>
    Public Sub SaveFrnscMerkez(sqlDizisi As ArrayList, nerden As String, Optional connectionString As String = "") 'Verilen connectionStringe kaydeder
        LocalToServer(sqlDizisi, nerden, , connectionString)
    End Sub

    ''' <summary>
    ''' Writes local records to head office in one transaction: every row of sqlDizisi, then every
    ''' row of sqlDizisi2, then the queued statements. Nothing is thrown to the caller; the outcome
    ''' goes into KayitDurumu, with Id being the first row's ID on success and -1 on failure.
    ''' </summary>
    Private Sub LocalToServer(sqlDizisi As ArrayList, nerden As String, Optional sqlDizisi2 As ArrayList = Nothing, Optional connectionString As String = "")
        ' IdKeeper holds the first row of sqlDizisi and IdKeeper2 the first row of sqlDizisi2.
        ' They fill the FOREGEN_KEY and FOREGEN_KEY_2 placeholders.
        Dim IdKeeper As Long = 0
        Dim IdKeeper2 As Long = 0
        ' Reset first, so a failure in this call never shows an ID from an earlier push.
        _kayitDurumu = New KayitDurumu
        ' An empty or missing connection string means this instance's own head-office connection
        ' is used.
        If connectionString.ExEmpty Then
            connectionString = Me._connectionStringBuilder.ConnectionString
        End If
        Using connection = New SqlConnection(connectionString)
            Try
                connection.Open()
                Dim sqlTran As SqlTransaction = connection.BeginTransaction()
                Try
                    ' True only until the first row is handled. Only that row's ID, whether new or
                    ' existing, becomes IdKeeper.
                    Dim IsInsertID As Boolean = True
                    For Each hash As Hashtable In sqlDizisi
                        Dim sql As String
                        If hash.Item("IS").ToString = "S" Then
                            ' An ID of 0 marks a new row. Its ID is taken from SEQUENS_VER inside
                            ' this transaction, with one retry, and a second zero throws so the
                            ' whole push rolls back.
                            If Clng_(hash.Item("ID")) = 0 Then
                                hash("ID") = GetSequnces(hash.Item("TABLO").ToString, connection, sqlTran)
                                If Clng_(hash("ID")) = 0 Then 'ikinci bir kez daha dene
                                    hash("ID") = GetSequnces(hash.Item("TABLO").ToString, connection, sqlTran)
                                    If Clng_(hash("ID")) = 0 Then
                                        Throw New Exception("SEQUNCES=0")
                                    End If
                                End If
                                ' For example, a header with ID 0 gets 5001 from the sequence, so
                                ' IdKeeper is 5001. Detail rows and queued statements that say
                                ' FOREGEN_KEY then receive 5001.
                                If IsInsertID Then
                                    IdKeeper = Clng_(hash("ID").ToString)
                                End If
                                IsInsertID = False
                                Dim sqlPart1 As String = "INSERT INTO " & hash.Item("TABLO").ToString & "("
                                Dim sqlPart2 As String = " VALUES ("
                                For Each item In hash
                                    Dim newItem As DictionaryEntry = DirectCast(item, DictionaryEntry)
                                    If newItem.Key.ToString <> "IS" And newItem.Key.ToString <> "TABLO" Then
                                        sqlPart1 += newItem.Key.ToString & ","
                                        sqlPart2 += "@" & newItem.Key.ToString & ","
                                    End If
                                Next
                                sql = Mid(sqlPart1.Trim, 1, sqlPart1.Trim.Length - 1) + ")" + Mid(sqlPart2.Trim, 1, sqlPart2.Trim.Length - 1) + ")"
                                ' Every insert, update or delete queues a SEQUNCES_DEGISIKLIK
                                ' entry with ISLEM 1, 2 or 3. These run with the other queued
                                ' statements after all rows, in the same transaction.
                                AddLastRunSql("INSERT INTO SEQUNCES_DEGISIKLIK (SEQUNCES,ISLEM,KULLANICI,KOD_PC)VALUES(" & hash.Item("ID").ToString & ",1," & Sabitler.Kullanici & "," & Sabitler.PcId & ")")
                            Else
                                If IsInsertID Then
                                    IdKeeper = Clng_(hash("ID").ToString)
                                End If
                                IsInsertID = False
                                sql = "UPDATE " & hash.Item("TABLO").ToString & " Set "
                                For Each item In hash
                                    Dim newItem As DictionaryEntry = DirectCast(item, DictionaryEntry)
                                    If newItem.Key.ToString <> "ID" And newItem.Key.ToString <> "IS" And newItem.Key.ToString <> "TABLO" Then
                                        sql += newItem.Key.ToString & "=@" & newItem.Key.ToString & ","
                                    End If
                                Next
                                sql = Mid(sql.Trim, 1, sql.Trim.Length - 1) + " WHERE ID=@ID"
                                AddLastRunSql("INSERT INTO SEQUNCES_DEGISIKLIK (SEQUNCES,ISLEM,KULLANICI,KOD_PC)VALUES(" & hash.Item("ID").ToString & ",2," & Sabitler.Kullanici & "," & Sabitler.PcId & ")")
                            End If
                        Else
                            ' Deletes match the ALAN column against @ID and log TABLO and ALAN as
                            ' well. This matches the TABLO_SIL and ALAN_SIL fields the pull side
                            ' reads.
                            sql = "DELETE FROM " & hash.Item("TABLO").ToString & " WHERE " & hash.Item("ALAN").ToString & "=@ID"
                            AddLastRunSql("INSERT INTO SEQUNCES_DEGISIKLIK (SEQUNCES,ISLEM,KULLANICI,KOD_PC,TABLO,ALAN)VALUES(" & hash.Item("ID").ToString & ",3," & Sabitler.Kullanici & "," & Sabitler.PcId & ",'" & hash.Item("TABLO").ToString & "','" & hash.Item("ALAN").ToString & "')")
                        End If
                        ' Value handling follows ServerToLocal: booleans become bits, non-numeric
                        ' text in numeric columns becomes 0, and text is cut to the column size.
                        ' Here FOREGEN_KEY means IdKeeper, not the row's own ID.
                        Using sqlCommand As New SqlCommand(sql, connection, sqlTran)
                            sqlCommand.CommandType = CommandType.Text
                            Dim schemaList As IList(Of SchemaType) = Schema.GetSchemaServer(hash.Item("TABLO").ToString)
                            For Each itemm As SchemaType In schemaList
                                If hash.ContainsKey(itemm.COLUMN_NAME) Then
                                    If itemm.DATA_TYPE = "bit" AndAlso Not IsNothing(hash.Item(itemm.COLUMN_NAME)) Then
                                        If hash.Item(itemm.COLUMN_NAME).ToString = "True" Then
                                            hash(itemm.COLUMN_NAME) = 1
                                        ElseIf hash.Item(itemm.COLUMN_NAME).ToString = "False" Then
                                            hash(itemm.COLUMN_NAME) = 0
                                        End If
                                    End If
                                    Dim value As String
                                    If Not IsNothing(hash.Item(itemm.COLUMN_NAME)) Then
                                        value = hash.Item(itemm.COLUMN_NAME).ToString
                                    Else
                                        value = String.Empty
                                    End If
                                    If value = "FOREGEN_KEY" Then
                                        value = IdKeeper.ToString
                                    End If
                                    If Util.IsNumericSqlType(itemm.DATA_TYPE) Then
                                        If Not IsNumeric(value) Then
                                            value = "0"
                                        End If
                                    Else
                                        If itemm.DATA_TYPE <> "date" And itemm.DATA_TYPE <> "datetime" Then
                                            If IsNumeric(itemm.COLUM_SIZE) Then
                                                If value.Length > CInt_(itemm.COLUM_SIZE) And CInt_(itemm.COLUM_SIZE) > 0 Then
                                                    value = Mid(value, 1, CInt_(itemm.COLUM_SIZE)).Trim
                                                End If
                                            End If
                                        End If
                                    End If
                                    DataUtil.AddParameter(hash, sqlCommand, itemm.COLUMN_NAME, itemm.DATA_TYPE, value)
                                End If
                            Next
                            sqlCommand.ExecuteNonQuery()
                        End Using
                    Next
                    ' Detail rows are optional. A null or empty list skips straight to the queued
                    ' statements.
                    If Not IsNothing(sqlDizisi2) Then
                        If sqlDizisi2.Count > 0 Then
                            ' Separate flag for the second list, so IdKeeper2 is the first detail
                            ' row's ID.
                            Dim IsInsertID2 As Boolean = True
                            For Each hash As Hashtable In sqlDizisi2
                                Dim sql2 As String
                                If hash.Item("IS").ToString = "S" Then
                                    If Clng_(hash.Item("ID")) = 0 Then
                                        hash("ID") = GetSequnces(hash.Item("TABLO").ToString, connection, sqlTran)
                                        If Clng_(hash("ID")) = 0 Then 'ikinci bir kez daha dene
                                            hash("ID") = GetSequnces(hash.Item("TABLO").ToString, connection, sqlTran)
                                            If Clng_(hash("ID")) = 0 Then
                                                Throw New Exception("SEQUNCES=0")
                                            End If
                                        End If
                                        If IsInsertID2 Then
                                            IdKeeper2 = Clng_(hash("ID").ToString)
                                        End If
                                        IsInsertID2 = False
                                        Dim sqlPart1_2 As String = "INSERT INTO " & hash.Item("TABLO").ToString & "("
                                        Dim sqlPart2_2 As String = " VALUES ("
                                        For Each item In hash
                                            Dim newItem As DictionaryEntry = DirectCast(item, DictionaryEntry)
                                            If newItem.Key.ToString <> "IS" And newItem.Key.ToString <> "TABLO" Then
                                                sqlPart1_2 += newItem.Key.ToString & ","
                                                sqlPart2_2 += "@" & newItem.Key.ToString & ","
                                            End If
                                        Next
                                        sql2 = Mid(sqlPart1_2.Trim, 1, sqlPart1_2.Trim.Length - 1) + ")" + Mid(sqlPart2_2.Trim, 1, sqlPart2_2.Trim.Length - 1) + ")"
                                        AddLastRunSql("INSERT INTO SEQUNCES_DEGISIKLIK (SEQUNCES,ISLEM,KULLANICI,KOD_PC)VALUES(" & hash.Item("ID").ToString & ",1," & Sabitler.Kullanici & "," & Sabitler.PcId & ")")
                                    Else
                                        If IsInsertID2 Then
                                            IdKeeper2 = Clng_(hash("ID").ToString)
                                        End If
                                        IsInsertID2 = False
                                        sql2 = "UPDATE " & hash.Item("TABLO").ToString & " SET "
                                        For Each item In hash
                                            Dim newItem As DictionaryEntry = DirectCast(item, DictionaryEntry)
                                            If newItem.Key.ToString <> "ID" And newItem.Key.ToString <> "IS" And newItem.Key.ToString <> "TABLO" Then
                                                sql2 += newItem.Key.ToString & "=@" & newItem.Key.ToString & ","
                                            End If
                                        Next
                                        sql2 = Mid(sql2.Trim, 1, sql2.Trim.Length - 1) + " WHERE ID=@ID"
                                        AddLastRunSql("INSERT INTO SEQUNCES_DEGISIKLIK (SEQUNCES,ISLEM,KULLANICI,KOD_PC)VALUES(" & hash.Item("ID").ToString & ",2," & Sabitler.Kullanici & "," & Sabitler.PcId & ")")
                                    End If
                                Else
                                    sql2 = "DELETE FROM " & hash.Item("TABLO").ToString & " WHERE " & hash.Item("ALAN").ToString & "=@ID"
                                    AddLastRunSql("INSERT INTO SEQUNCES_DEGISIKLIK (SEQUNCES,ISLEM,KULLANICI,KOD_PC,TABLO,ALAN)VALUES(" & hash.Item("ID").ToString & ",3," & Sabitler.Kullanici & "," & Sabitler.PcId & ",'" & hash.Item("TABLO").ToString & "','" & hash.Item("ALAN").ToString & "')")
                                End If
                                Using sqlCommand2 As New SqlCommand(sql2, connection, sqlTran)
                                    sqlCommand2.CommandType = CommandType.Text
                                    Dim schemaList As IList(Of SchemaType) = Schema.GetSchemaServer(hash.Item("TABLO").ToString)
                                    For Each itemm As SchemaType In schemaList
                                        If hash.ContainsKey(itemm.COLUMN_NAME) Then
                                            If itemm.DATA_TYPE = "bit" AndAlso Not IsNothing(hash.Item(itemm.COLUMN_NAME)) Then
                                                If hash.Item(itemm.COLUMN_NAME).ToString = "True" Then
                                                    hash(itemm.COLUMN_NAME) = 1
                                                ElseIf hash.Item(itemm.COLUMN_NAME).ToString = "False" Then
                                                    hash(itemm.COLUMN_NAME) = 0
                                                End If
                                            End If
                                            Dim value As String
                                            If Not IsNothing(hash.Item(itemm.COLUMN_NAME)) Then
                                                value = hash.Item(itemm.COLUMN_NAME).ToString
                                            Else
                                                value = String.Empty
                                            End If
                                            ' Whole values only: FOREGEN_KEY_2 gives the first
                                            ' detail ID and FOREGEN_KEY the first header ID.
                                            If value = "FOREGEN_KEY_2" Then
                                                value = IdKeeper2.ToString
                                            End If
                                            If value = "FOREGEN_KEY" Then
                                                value = IdKeeper.ToString
                                            End If
                                            If Util.IsNumericSqlType(itemm.DATA_TYPE) Then
                                                If Not IsNumeric(value) Then
                                                    value = "0"
                                                End If
                                            Else
                                                If itemm.DATA_TYPE <> "date" And itemm.DATA_TYPE <> "datetime" Then
                                                    If IsNumeric(itemm.COLUM_SIZE) Then
                                                        If value.Length > CInt_(itemm.COLUM_SIZE) And CInt_(itemm.COLUM_SIZE) > 0 Then
                                                            value = Mid(value, 1, CInt_(itemm.COLUM_SIZE)).Trim
                                                        End If
                                                    End If
                                                End If
                                            End If
                                            DataUtil.AddParameter(hash, sqlCommand2, itemm.COLUMN_NAME, itemm.DATA_TYPE, value)
                                        End If
                                    Next
                                    sqlCommand2.ExecuteNonQuery()
                                End Using
                            Next
                        End If
                    End If
                    ' These run last, so they can use the IDs assigned above and write their
                    ' change-log entries in the same transaction as the rows.
                    For i As Int32 = 0 To _ekSorgular.Count - 1
                        ' FOREGEN_KEY_2 must be replaced first, because FOREGEN_KEY is its prefix.
                        ' With IdKeeper 5001, doing FOREGEN_KEY first would turn FOREGEN_KEY_2
                        ' into "5001_2".
                        Using sqlCommand As New SqlCommand(_ekSorgular.Item(i).ToString.Replace("FOREGEN_KEY_2", IdKeeper2.ToString).Replace("FOREGEN_KEY", IdKeeper.ToString), connection, sqlTran)
                            sqlCommand.CommandType = CommandType.Text
                            sqlCommand.ExecuteNonQuery()
                        End Using
                    Next i
                    sqlTran.Commit()
                    ' Set only after the commit succeeds. Callers compare Id with -1 or check
                    ' Hatavarmi.
                    _kayitDurumu.Id = IdKeeper
                Catch ex As SqlException
                    ' The SQL error is stored in KayitDurumu for the caller, and the transaction
                    ' is rolled back.
                    _kayitDurumu.Id = -1
                    _kayitDurumu.Hatavarmi = True
                    _kayitDurumu.SqlException = ex
                    _kayitDurumu.Nerden = "LocalToServer"
                    GetLog(Me.GetType.Name).WriteError(1.ToString, ex)
                    ' The rollback has its own Try, so a failed rollback is logged and not thrown
                    ' over the original error.
                    Try
                        sqlTran.Rollback()
                    Catch ex2 As Exception
                        GetLog(Me.GetType.Name).WriteError(2.ToString, ex2)
                    End Try
                Catch ex As Exception
                    _kayitDurumu.Id = -1
                    _kayitDurumu.Hatavarmi = True
                    _kayitDurumu.Exception = ex
                    _kayitDurumu.Nerden = "LocalToServer"
                    GetLog(Me.GetType.Name).WriteError(3.ToString, ex)
                    Try
                        sqlTran.Rollback()
                    Catch ex2 As Exception
                        GetLog(Me.GetType.Name).WriteError(4.ToString, ex2)
                    End Try
                Finally
                    connection.Close()
                    _ekSorgular.Clear()
                End Try
            Catch ex As Exception
                ' Open or BeginTransaction failed. The failure is recorded and the user is also
                ' shown a no-connection message.
                _kayitDurumu.Id = -1
                _kayitDurumu.Hatavarmi = True
                _kayitDurumu.Exception = ex
                _kayitDurumu.Nerden = "LocalToServer"
                GetLog(Me.GetType.Name).WriteError(5.ToString, ex)
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.SQL_BALANTISORUNU, "MERKEZ_DATAYA_BAGLANTI_YOK")
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Sunucudan set edilmesi için çağrılan method
    ''' </summary>
    Private Function GetSequnces(tablo As String, connection As SqlConnection, sqlTran As SqlTransaction) As Int64

        ' Gets the next ID for a table from SEQUENS_VER on the caller's connection and
        ' transaction. Any error is logged under the table name and returns 0, which LocalToServer
        ' retries once before giving up.
        Try
            Using sqlCommand As New SqlCommand("EXEC SEQUENS_VER @TABLO = @TABLO,@KOD_PC = @KOD_PC", connection, sqlTran)
                sqlCommand.Parameters.AddWithValue("@TABLO", tablo)
                sqlCommand.Parameters.AddWithValue("@KOD_PC", Sabitler.PcId)
                Return Clng_(sqlCommand.ExecuteScalar)
            End Using
        Catch ex As Exception
            GetLog(Me.GetType.Name).WriteError(tablo, ex)
            Return 0
        End Try
    End Function

    Private _isFindLocalHatali As Boolean

    ''' <summary>
    ''' Returns True when the query gives back at least one row. It uses its own short-lived local
    ''' connection and no transaction.
    ''' </summary>
    Private Function IsFindLocal(sql As String) As Boolean
        _isFindLocalHatali = False
        Using connection = New SqlConnection(Sabitler.DblLocal.LocalConnectionStringBuilder.ConnectionString)
            Try
                connection.Open()
                Using sqlCommand As New SqlCommand(sql, connection)
                    ' A timeout of 0 lets the lookup run with no time limit.
                    sqlCommand.CommandTimeout = 0
                    Using dr As SqlDataReader = sqlCommand.ExecuteReader
                        Return dr.HasRows
                    End Using
                End Using
            Catch ex As Exception
                ' Any error counts as "not found" and is flagged. For an insert that leads to an
                ' insert attempt; for an update the pull stops without moving the cursor.
                _isFindLocalHatali = True
                GetLog(Me.GetType.Name).WriteError("IsFindLocal", ex)
                Return False
            End Try
        End Using
    End Function

#Region "IDisposable Support"
    ''' <summary>
    ''' Becomes True after the first Dispose call, so a second call does nothing more.
    ''' </summary>
    Dim _disposed As Boolean = False
    ''' <summary>
    ''' Standard dispose pattern. The class holds no unmanaged resources, so only the references are
    ''' dropped.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me._disposed Then
            If disposing Then 'Managed Resource 
                ' After Dispose, AddLastRunSql and any push or delete that uses these lists will
                ' throw on Nothing, so the instance must not be reused.
                _ekSorgular = Nothing
                _ekSorgularIlkCalisacak = Nothing
                _kayitDurumu = Nothing
            End If
        End If
        Me._disposed = True
    End Sub
#End Region
End Class
