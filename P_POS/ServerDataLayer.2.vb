Imports System.Data.SqlClient
Imports P_POS.Enums
Imports P_POS.Ortak
Imports Utility
Imports Extensions

Partial Public Class ServerDataLayer
    Inherits ServerDataLayerBase
    Implements IDisposable

    ''' <summary>
    ''' Holds the outcome of the latest LocalToServer call. On success its Id is the first row's
    ''' server id; on failure Id is -1, Hatavarmi is True and the exception is kept. Both
    ''' LocalToServer and ServerdanAl replace it with a fresh instance at their start, so callers
    ''' must read it right after the call they care about.
    ''' </summary>
    Public ReadOnly Property KayitDurumu() As KayitDurumu
        Get
            Return _kayitDurumu
        End Get
    End Property

    ''' <summary>
    ''' Pull used on entry. It returns empty at once when HasEszamanlamaAlmaz is set. Otherwise it
    ''' runs SET_POS_CLIENT through SaveRow before anything is fetched, then calls ServerdanAl with
    ''' True so the waiting message shows progress. The string returned is empty on success or an
    ''' error text for the caller to show.
    ''' </summary>
    Public Function ServerdanAlGiris() As String
        If Sabitler.HasEszamanlamaAlmaz Then Return String.Empty
        SaveRow("EXEC SET_POS_CLIENT", True)
        Return ServerdanAl(True)
    End Function

    ''' <summary>
    ''' Same pull as ServerdanAlGiris but without SET_POS_CLIENT and without progress messages, so
    ''' it can run where no waiting message is on screen.
    ''' </summary>
    Public Function ServerdanAlWorker() As String
        If Sabitler.HasEszamanlamaAlmaz Then Return String.Empty
        Return ServerdanAl(False)
    End Function

    ''' <summary>
    ''' Each of these wrappers hands valueArray to LocalToServer with a fixed label and returns
    ''' nothing. The outcome, including the new server id, is read afterwards from KayitDurumu.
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
    ''' Header rows go in valueArray and detail rows in subArray. In subArray a value of FOREGEN_KEY
    ''' becomes the first valueArray row's server id, and FOREGEN_KEY_2 becomes the first subArray
    ''' row's id, so details can point at a header created in the same transaction.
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
    ''' Queues SQL that LocalToServer runs after all rows, inside the same transaction, with
    ''' FOREGEN_KEY_2 and FOREGEN_KEY replaced by ids. The queue is emptied in LocalToServer's
    ''' Finally, so SQL added here runs only if a LocalToServer call follows.
    ''' </summary>
    Public Sub AddLastRunSql(gelen As String)
        _ekSorgular.Add(gelen)
    End Sub


    ''' <summary>
    ''' Queues SQL that ServerToLocal runs first in its transaction, ahead of the row statements.
    ''' ServerdanSilineniLocaldanSil clears the queue before filling it and again after its call, so
    ''' the queue serves a single delete at a time.
    ''' </summary>
    Private Sub AddFirstRunSql(sqlString As String)
        _ekSorgularIlkCalisacak.Add(sqlString)
    End Sub

    ''' <summary>
    ''' Gives the reason pulling must not run, or empty to go on. Reasons are, in order: the server
    ''' setting is LOCAL, there is no central connection, a stop is active for this location, or a
    ''' stop is active for all.
    ''' </summary>
    Private Function ServerdanAlDurdurulmusmu() As String
        If Server = "LOCAL" Then Return Sabitler.SabitText.EsamanlamaConfigYanlis
        If Not HasConnectDatabase() Then Return Sabitler.SabitText.MerkezBaglantisiYok

        ' Picks Lokasyon when positive, else ConLokasyon; for example Lokasyon 0 and ConLokasyon 5
        ' checks location 5. When both are 0 or less the location check is skipped and only the
        ' global stop row below is read.
        Dim lokasyon = If(Sabitler.Lokasyon > 0, Sabitler.Lokasyon, Sabitler.ConLokasyon)
        If lokasyon > 0 Then
            Dim lokasyonNesne = DataDapper.GetValueServer(Of Ortak.PosSonAlinanDto)("SELECT TOP 1 DURDUR As Durdur,SURE As Sure FROM POS_LOKASYON_DURDURULAN WHERE LOKASYON=" & lokasyon, False, 120, "SERVER")
            ' A stop counts only while GetKalanSure is above zero; a missing row or an expired
            ' time lets the check continue to the global row.
            If Not IsNothing(lokasyonNesne) AndAlso lokasyonNesne.GetKalanSure > 0 Then Return Sabitler.SabitText.BilgiAlimiMerkezTarafindanDurdurulmus
        End If

        Dim sonucNesne = DataDapper.GetValueServer(Of Ortak.PosSonAlinanDto)("SELECT TOP 1 DURDUR As Durdur,SURE As Sure FROM POS_SON_ALINAN", False, 120, "SERVER")
        If Not IsNothing(sonucNesne) AndAlso sonucNesne.GetKalanSure > 0 Then Return Sabitler.SabitText.BilgiAlimiMerkezTarafindanDurdurulmus
        Return String.Empty
    End Function


    ''' <summary>
    ''' Main pull. It stops early for an active stop or a zero default customer, then fetches change
    ''' rows after SonAlinan and applies them in the order returned. Each row is raw SQL, an image
    ''' row, a stock merge, or an insert, update or delete by ISLEM. The first error text ends the
    ''' loop and is returned; rows already applied stay applied, as each is saved in its own
    ''' transaction.
    ''' </summary>
    Private Function ServerdanAl(girismi As Boolean) As String
        Dim servertenAlDurdurulmus = ServerdanAlDurdurulmusmu()
        If servertenAlDurdurulmus.ExNotEmpty Then Return servertenAlDurdurulmus

        ' Read before any row is applied, because ServerdanAlEkleGuncelle uses this flag to decide
        ' which ordering columns of STOK_BARKOD and STOK_GRUP are taken from the server.
        Sabitler.LokasyonlarKisayolUrunSiralamasiniAlir = Sabitler.DblLocal.GetBoolean("SELECT LOKASYONLAR_KISAYOL_URUN_SIRALAMASINI_ALIR  FROM FIRMASABITLERI")

        ' Cleared so that after this pull FiyatiDegisenler lists only the price rows EtiketIcinAl
        ' flagged in this run.
        FiyatiDegisenler.Clear()
        _kayitDurumu = New KayitDurumu

        ' With no default customer nothing is fetched, yet the flag read, the clearing of
        ' FiyatiDegisenler and the reset of KayitDurumu above have already happened.
        If Sabitler.VarsayilanCari = 0 Then
            Return String.Empty
        End If

        ' SonAlinan is sent as @ID; it is the marker that SetLocalSonAlinan and ServerToLocal move
        ' forward as rows are applied, so a pull that stops midway resumes from the last applied
        ' change.
        Dim resultQuery = DataDapper.GetListServer(Of ServerdanAlDto)(
            "EXEC SERVERDEN_AL_YENI @ID=" & SonAlinan &
            ",@VARSAYILAN_CARI=" & Sabitler.VarsayilanCari &
            ",@FINAS_ALINACAKMI=" & Sabitler.EszamalamadaFinansDetayAliniyormu, False, 120, "SERVER")

        If IsNothing(resultQuery) OrElse resultQuery.Count = 0 Then Return String.Empty

        ' With girismi, every 25th row updates the waiting message; for example 60 rows show 25/60
        ' and 50/60 and nothing for the last ten.
        Dim toplamKayitSayisi = resultQuery.Count
        Dim tmpKayitSayisi = 0
        Dim mesajDeger = 25


        For Each rowLocal In resultQuery
            If girismi Then
                tmpKayitSayisi += 1
                If tmpKayitSayisi Mod mesajDeger = 0 Then
                    WaitingMessage.BekleyiciMessageSetDescription(CStr(tmpKayitSayisi & "/" & toplamKayitSayisi))
                End If
            End If

            ' A row that carries its own QUERY text is run locally as it is and the marker moves
            ' past it; TABLO and ISLEM are not looked at.
            If rowLocal.QUERY.ExNotEmpty Then
                Sabitler.DblLocal.SaveRow(rowLocal.QUERY, True)
                SetLocalSonAlinan(rowLocal)
                Continue For
            End If


            ' Image rows are keyed by IDX instead of ID, so ServerdanResimAl handles them; an
            ' error text from it ends the whole pull.
            If rowLocal.TABLO = "RESIM" Then
                Dim resim = ServerdanResimAl(rowLocal)
                If resim.ExNotEmpty Then Return resim
                Continue For
            End If


            ' Stock merge rows only repoint local detail lines; they are not copied as table rows.
            If rowLocal.TABLO = "STOK_BIRLESTIRILEN" Then
                BirlestirilenStoklariAl(rowLocal)
                Continue For
            End If




            ' ISLEM 1 inserts only when the ID is not yet local, otherwise the row is skipped and
            ' the marker still moves. ISLEM 2 updates only when the ID exists locally. ISLEM 3
            ' deletes. Any other ISLEM value is passed over and does not move the marker.
            Select Case rowLocal.ISLEM
                Case 1
                    If Not IsFindLocal("SELECT TOP 1 ID FROM " & rowLocal.TABLO & " WHERE ID=" & rowLocal.ID) Then
                        Dim result = ServerdanAlEkleGuncelle(rowLocal)
                        If result.ExNotEmpty Then Return result
                    Else
                        SetLocalSonAlinan(rowLocal)
                    End If
                Case 2
                    If IsFindLocal("SELECT TOP 1 ID FROM " & rowLocal.TABLO & " WHERE ID=" & rowLocal.ID) Then
                        Dim result = ServerdanAlEkleGuncelle(rowLocal)
                        If result.ExNotEmpty Then Return result
                    Else
                        ' IsFindLocal returns False both for no row and for a failed query; the
                        ' flag tells them apart, so a failed lookup stops the pull instead of
                        ' marking the update as done.
                        If _isFindLocalHatali Then Return Sabitler.SabitText.AlinanBilgideHata
                        SetLocalSonAlinan(rowLocal)
                    End If
                Case 3
                    Dim result = ServerdanSilineniLocaldanSil(rowLocal)
                    If result.ExNotEmpty Then Return result
            End Select

        Next

        Return String.Empty
    End Function

    ''' <summary>
    ''' Repoints local POS_GECICI_DETAY lines from the SILINECEK stock to EKLENECEK; for example
    ''' SILINECEK 10 and EKLENECEK 25 turns every STOK=10 line into STOK=25. When the server read
    ''' gives nothing usable it exits without moving the marker.
    ''' </summary>
    Private Sub BirlestirilenStoklariAl(row As ServerdanAlDto)
        Using datatable = GetDataTableServer("SELECT TOP 1 * FROM STOK_BIRLESTIRILEN WHERE ID=" & row.ID)
            If Not datatable.Value.ExNotEmpty Then Exit Sub

            Dim silinecek = datatable.Value.Rows(0).Item("SILINECEK").ToString
            Dim eklenecek = datatable.Value.Rows(0).Item("EKLENECEK").ToString

            Dim updateString = "UPDATE POS_GECICI_DETAY SET STOK =" & eklenecek & " WHERE STOK =" & silinecek
            Sabitler.DblLocal.SaveRow(updateString, True)
            SetLocalSonAlinan(row)
        End Using
    End Sub

    Public Function ServerdanAlCari(id As Long) As String

        Dim resultQuery = DataDapper.GetListServer(Of ServerdanAlDto)("EXEC SERVERDEN_AL_YENI_CARI @ID=" & id & ",@DEGISIKLIK_ID=" & SonAlinan, False, 120, "SERVER")
        If Not IsNothing(resultQuery) AndAlso resultQuery.Count > 0 Then

            For Each rowLocal In resultQuery

                Select Case rowLocal.ISLEM
                    Case 1
                        If Not IsFindLocal("SELECT TOP 1 ID FROM " & rowLocal.TABLO & " WHERE ID=" & rowLocal.ID) Then
                            Dim result = ServerdanAlEkleGuncelle(rowLocal)
                            If result.ExNotEmpty Then Return result
                        End If
                    Case 2
                        If IsFindLocal("SELECT TOP 1 ID FROM " & rowLocal.TABLO & " WHERE ID=" & rowLocal.ID) Then
                            Dim result = ServerdanAlEkleGuncelle(rowLocal)
                            If result.ExNotEmpty Then Return result
                        End If

                End Select

            Next

        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' Change ids of zero or less never touch the marker.
    ''' </summary>
    Private Sub SetLocalSonAlinan(row As ServerdanAlDto)
        If row.DEGISIKLIK_ID <= 0 Then Exit Sub
        Sabitler.DblLocal.SaveRow(GetSonAlinanSql(row.DEGISIKLIK_ID), True)
    End Sub

    ''' <summary>
    ''' The WHERE ID &lt; clause lets the marker only move forward: with a stored ID of 500, change
    ''' 480 leaves it at 500 and change 520 sets it to 520.
    ''' </summary>
    Private Function GetSonAlinanSql(degisiklikId As Long) As String
        Return "UPDATE POS_SON_ALINAN SET ID =" & degisiklikId & " Where ID < " & degisiklikId
    End Function

    ''' <summary>
    ''' Copies one server row into the local table. It reads the row by ID, keeps only columns the
    ''' local schema also has and IsVioColumn does not reject, applies the per-table exclusions,
    ''' then saves through ServerToLocal as insert or update by row.ISLEM. It returns
    ''' MerkezBaglantisiYok when the server read yields Nothing, the save error text on failure,
    ''' else empty.
    ''' </summary>
    Private Function ServerdanAlEkleGuncelle(row As ServerdanAlDto) As String
        Using resultDataTable = GetDataTableServer("SELECT TOP 1 * FROM " & row.TABLO & " WHERE ID=" & row.ID)
            If resultDataTable.NotNothing Then
                Dim ht As New Hashtable
                Dim schemaLocal = Schema.GetSchemaLocal(row.TABLO)
                ' unboundSIRA is never taken; unboundPOS_SIRA is taken only when the flag is set.
                ' A column left out is absent from the UPDATE, so the local value stays as it is.
                If (row.TABLO = "STOK_BARKOD") Then
                    For i = 0 To resultDataTable.Value.Columns.Count - 1
                        Dim fieldName = resultDataTable.Value.Columns(i).ColumnName.ToString()
                        Dim fieldValue = resultDataTable.Value.Rows(0).Item(i)
                        If schemaLocal.Any(Function(schemaType) schemaType.COLUMN_NAME = fieldName) AndAlso Not DataUtil.IsVioColumn(fieldName) Then
                            If Sabitler.LokasyonlarKisayolUrunSiralamasiniAlir Then
                                If Not fieldName.In("unboundSIRA") Then ht.Add(fieldName, fieldValue)
                            Else
                                If Not fieldName.In("unboundSIRA", "unboundPOS_SIRA") Then ht.Add(fieldName, fieldValue)
                            End If
                        End If
                    Next
                ElseIf (row.TABLO = "STOK_GRUP") Then
                    ' STOK_GRUP rows skip the IsVioColumn filter, and SIRA comes from the server
                    ' only when LokasyonlarKisayolUrunSiralamasiniAlir is set.
                    For i = 0 To resultDataTable.Value.Columns.Count - 1
                        Dim fieldName = resultDataTable.Value.Columns(i).ColumnName.ToString()
                        Dim fieldValue = resultDataTable.Value.Rows(0).Item(i)
                        If schemaLocal.Any(Function(schemaType) schemaType.COLUMN_NAME = fieldName) Then
                            If Sabitler.LokasyonlarKisayolUrunSiralamasiniAlir Then
                                ht.Add(fieldName, fieldValue)
                            Else
                                If Not fieldName.In("SIRA") Then ht.Add(fieldName, fieldValue)
                            End If
                        End If
                    Next
                ElseIf (row.TABLO = "STOK_STOK_BIRIM") Then
                    ' unboundSIRA, unboundPOS_SIRA and FK_YAZICI are never taken from the server
                    ' for stock units, so their local values are kept on update.
                    For i = 0 To resultDataTable.Value.Columns.Count - 1
                        Dim fieldName = resultDataTable.Value.Columns(i).ColumnName.ToString()
                        Dim fieldValue = resultDataTable.Value.Rows(0).Item(i)
                        If schemaLocal.Any(Function(schemaType) schemaType.COLUMN_NAME = fieldName) AndAlso Not DataUtil.IsVioColumn(fieldName) Then
                            If Not fieldName.In("unboundSIRA", "unboundPOS_SIRA", "FK_YAZICI") Then ht.Add(fieldName, fieldValue)
                        End If
                    Next
                ElseIf (row.TABLO = "FIRMASABITLERI") Then
                    For i = 0 To resultDataTable.Value.Columns.Count - 1
                        Dim fieldName = resultDataTable.Value.Columns(i).ColumnName.ToString()
                        Dim fieldValue = resultDataTable.Value.Rows(0).Item(i)
                        ' YS_KULLANCI_ADI and YS_SIFRE are never copied. When HasEszamanlama is
                        ' set, the listed columns also stay local; without it every other matching
                        ' column is taken.
                        If schemaLocal.Any(Function(schemaType) schemaType.COLUMN_NAME = fieldName) AndAlso Not DataUtil.IsVioColumn(fieldName) Then
                            If Not fieldName = "YS_KULLANCI_ADI" AndAlso Not fieldName = "YS_SIFRE" Then
                                If Sabitler.HasEszamanlama Then

                                    If Not fieldName.In("ZAMAN", "ISLEM_SIRA_NO", "RE", "RT", "MR", "E_FIS", "CI", "MFT", "PKT", "YEMEK_SEPETI", "GETIR", "XTRENDYOL", "KASA") Then ht.Add(fieldName, fieldValue)
                                Else
                                    ht.Add(fieldName, fieldValue)
                                End If
                            End If
                        End If
                    Next
                ElseIf (row.TABLO = "ISKONTOLAR") Then
                    For i = 0 To resultDataTable.Value.Columns.Count - 1
                        Dim fieldName = resultDataTable.Value.Columns(i).ColumnName.ToString()
                        Dim fieldValue = resultDataTable.Value.Rows(0).Item(i)
                        If schemaLocal.Any(Function(schemaType) schemaType.COLUMN_NAME = fieldName) AndAlso Not DataUtil.IsVioColumn(fieldName) Then
                            ' A column whose name contains TARIH is copied only when not blank; a
                            ' DBNull value gives an empty string, so it is dropped and an update
                            ' keeps the local date.
                            If InStr(fieldName, "TARIH") > 0 Then
                                If Not String.IsNullOrWhiteSpace(resultDataTable.Value.Rows(0).Item(i).ToString) Then
                                    ht.Add(fieldName, fieldValue)

                                End If
                            Else
                                ht.Add(fieldName, fieldValue)
                            End If
                        End If
                    Next
                Else
                    ' Tables without a special rule take every matching column, and only this
                    ' branch calls EtiketIcinAl, so price changes are flagged only for tables that
                    ' reach it.
                    For i = 0 To resultDataTable.Value.Columns.Count - 1
                        Dim fieldName = resultDataTable.Value.Columns(i).ColumnName.ToString()
                        Dim fieldValue = resultDataTable.Value.Rows(0).Item(i)
                        If schemaLocal.Any(Function(schemaType) schemaType.COLUMN_NAME = fieldName) AndAlso Not DataUtil.IsVioColumn(fieldName) Then ht.Add(fieldName, fieldValue)
                    Next
                    EtiketIcinAl(row.TABLO, row.ID, resultDataTable.Value)

                End If
                ' IS and TABLO are control keys that ServerToLocal reads and leaves out of the
                ' column list; S selects insert or update.
                ht.Add("IS", "S")
                ht.Add("TABLO", row.TABLO)

                ' Runs before the save so the local clean-up is not undone by it; SetAdresClient
                ' runs only after a successful save.
                KartKoduKotrol(row.TABLO, ht)


                ' row.ISLEM picks the statement: 1 builds an INSERT and any other value an UPDATE
                ' keyed by ID. The change id is passed so the marker moves in the same
                ' transaction.
                Dim result = ServerToLocal(New ArrayList From {ht}, row.ISLEM, row.DEGISIKLIK_ID)
                If Not result.IsSave Then Return result.ErrorMessage
                SetAdresClient(row.TABLO, ht)
                Return String.Empty
            ElseIf IsNothing(resultDataTable) Then
                Return Sabitler.SabitText.MerkezBaglantisiYok
            End If
        End Using
        Return String.Empty
    End Function

    ''' <summary>
    ''' For CARI_PERAKENDE rows with a non-blank KARTNO, deletes local rows whose ID is above
    ''' 8000000000000000000 and whose CLIENT_ID matches, before the server row is saved.
    ''' </summary>
    Private Sub KartKoduKotrol(tablo As String, value As Hashtable)
        If tablo = "CARI_PERAKENDE" AndAlso value("KARTNO").ToString.Trim.ExNotEmpty Then
            Dim cari = value("CARI").ToString.Trim
            Dim clientId = value("CLIENT_ID").ToString.Trim
            Sabitler.DblLocal.SaveRow("DELETE CARI_PERAKENDE WHERE ID > " & 8000000000000000000L & " And CLIENT_ID ='" & clientId.Replace("'", "''") & "'", True)
        End If
    End Sub

    ''' <summary>
    ''' After a CARI_ADRES save with a non-blank CLIENT_ID and a positive ID, deletes local inactive
    ''' addresses (AKTIF = 0) whose ID is above 8000000000000000000 and that share that CLIENT_ID.
    ''' </summary>
    Private Shared Sub SetAdresClient(tablo As String, value As Hashtable)

        If tablo = "CARI_ADRES" Then
            Dim clientId = value("CLIENT_ID").ToString.Trim
            If clientId.ExNotEmpty Then
                If Sabitler.Clng_(value("ID"), 0L) > 0 Then
                    Sabitler.DblLocal.SaveRow("DELETE CARI_ADRES WHERE AKTIF = 0 AND ID > " & 8000000000000000000L & " AND CLIENT_ID ='" & clientId.Replace("'", "''") & "'", True)

                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' When EszamalamaEtiketId is positive and a STOK_STOK_BIRIM_FIYAT row's STOK_FIYAT_AD equals
    ''' KullaniciFiyatId, its id joins FiyatiDegisenler; for example KullaniciFiyatId 3 with
    ''' STOK_FIYAT_AD 3 adds it, while 4 does not.
    ''' </summary>
    Private Sub EtiketIcinAl(ByRef tablo As String, ByRef id As Long, ByRef okunan As DataTable)
        If tablo = "STOK_STOK_BIRIM_FIYAT" AndAlso Sabitler.EszamalamaEtiketId > 0 Then
            If Sabitler.Clng_(okunan.Rows(0).Item("STOK_FIYAT_AD"), 0L) = Sabitler.KullaniciFiyatId Then
                FiyatiDegisenler.Add(id.ToString)
            End If
        End If
    End Sub

    ''' <summary>
    ''' With TABLO_SIL and ALAN_SIL both set it deletes from TABLO_SIL where ALAN_SIL equals the row
    ''' ID; otherwise it deletes from TABLO by ID. For STOK, CARI and FIS keyed by ID it first
    ''' queues deletes of dependent rows, which ServerToLocal runs in the same transaction before
    ''' the main delete.
    ''' </summary>
    Private Function ServerdanSilineniLocaldanSil(row As ServerdanAlDto) As String
        Dim htSil As New Hashtable

        If row.TABLO_SIL.ExNotEmpty AndAlso row.ALAN_SIL.ExNotEmpty Then
            ' Cleared first so SQL left from an earlier call does not run with this delete.
            _ekSorgularIlkCalisacak.Clear()
            If row.TABLO_SIL = "STOK" AndAlso row.ALAN_SIL = "ID" Then
                ' Barcode and price rows are found through STOK_STOK_BIRIM, so they must be
                ' deleted before the STOK_STOK_BIRIM rows; in the other order the subselect would
                ' find no ids and leave them behind.
                AddFirstRunSql("DELETE FROM STOK_BARKOD WHERE (STOK_STOK_BIRIM In (SELECT ID FROM STOK_STOK_BIRIM WHERE STOK = " & row.ID & "))")
                AddFirstRunSql("DELETE FROM STOK_STOK_BIRIM_FIYAT WHERE (STOK_STOK_BIRIM In (SELECT ID FROM STOK_STOK_BIRIM WHERE STOK = " & row.ID & "))")
                AddFirstRunSql("DELETE FROM STOK_STOK_BIRIM WHERE STOK=" & row.ID)
                AddFirstRunSql("DELETE FROM STOK_ALTERNATIF_STOK WHERE STOK=" & row.ID)
                AddFirstRunSql("DELETE FROM STOK_BIRLIKTE_SATILANLAR WHERE STOK=" & row.ID)
                AddFirstRunSql("DELETE FROM STOK_KART_NOTLARI WHERE STOK=" & row.ID)
                AddFirstRunSql("DELETE FROM RESIM WHERE ID=" & row.ID)
            ElseIf row.TABLO_SIL = "CARI" AndAlso row.ALAN_SIL = "ID" Then
                AddFirstRunSql("DELETE FROM RESIM WHERE ID=" & row.ID)
                AddFirstRunSql("DELETE FROM CARI_DOKUMANLAR WHERE CARI = " & row.ID)
                AddFirstRunSql("DELETE FROM CARI_TEMINATLAR WHERE CARI = " & row.ID)
                AddFirstRunSql("DELETE FROM LOKASYON_NOT_CARI WHERE CARI = " & row.ID)
                AddFirstRunSql("DELETE FROM CARI_BANKA WHERE CARI = " & row.ID)
                AddFirstRunSql("DELETE FROM HATIRLATICI WHERE CARI = " & row.ID)
                ' Phone rows are reached through the customer's CARI_ADRES ids, which the
                ' subselect reads at run time.
                AddFirstRunSql("DELETE FROM CARI_TELEFON WHERE CARI_ADRES IN (SELECT ID FROM CARI_ADRES WHERE CARI = " & row.ID & ")")
            ElseIf row.TABLO_SIL = "FIS" AndAlso row.ALAN_SIL = "ID" Then

                AddFirstRunSql("DELETE FROM FINANS_DETAY WHERE FIS=" & row.ID)
                AddFirstRunSql("DELETE FROM FINANS WHERE FIS=" & row.ID)
            End If
            htSil.Add("ALAN", row.ALAN_SIL)
            htSil.Add("ID", row.ID)
            htSil.Add("IS", "D")
            htSil.Add("TABLO", row.TABLO_SIL)
        Else
            htSil.Add("ALAN", "ID")
            htSil.Add("ID", row.ID)
            htSil.Add("IS", "D")
            htSil.Add("TABLO", row.TABLO)
        End If

        Dim resultSil = ServerToLocal(New ArrayList From {htSil}, row.ISLEM, row.DEGISIKLIK_ID)
        ' Cleared after the call so later inserts and updates through ServerToLocal do not rerun
        ' these deletes.
        _ekSorgularIlkCalisacak.Clear()

        If resultSil.IsSave = False Then
            ' A SqlException numbered 547 is not returned as an error, so the pull goes on; the
            ' rollback has also undone the marker update for this row.
            If resultSil.ErrorKod = 547 Then
            Else
                Return resultSil.ErrorMessage
            End If
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' Image rows keyed by IDX. ISLEM 1 inserts only when the IDX is not local and ISLEM 2 updates
    ''' only when it is, with the same marker and lookup-failure rules as ServerdanAl. All
    ''' non-IsVioColumn columns are copied without a local schema check. ISLEM 3 deletes by IDX.
    ''' </summary>
    Private Function ServerdanResimAl(row As ServerdanAlDto) As String
        Select Case row.ISLEM

            Case 1
                If Not IsFindLocal("SELECT TOP 1 * FROM " & row.TABLO & " WHERE IDX=" & row.ID) Then
                    Using resultDataTable = GetDataTableServer("SELECT TOP 1 * FROM " & row.TABLO & " WHERE IDX=" & row.ID)
                        If resultDataTable.NotNothing Then
                            Dim ht As New Hashtable
                            For i = 0 To resultDataTable.Value.Columns.Count - 1
                                If Not DataUtil.IsVioColumn(resultDataTable.Value.Columns(i).ColumnName.ToString()) Then
                                    ht.Add(resultDataTable.Value.Columns(i).ColumnName, resultDataTable.Value.Rows(0).Item(i))
                                End If
                            Next
                            ht.Add("IS", "S")
                            ht.Add("TABLO", row.TABLO)

                            Dim result = ServerToLocal(New ArrayList From {ht}, row.ISLEM, row.DEGISIKLIK_ID)
                            If Not result.IsSave Then
                                Return result.ErrorMessage
                            End If

                        ElseIf IsNothing(resultDataTable) Then
                            Return Sabitler.SabitText.MerkezBaglantisiYok
                        End If
                    End Using
                Else
                    ' Already present, so no insert; the marker still moves past this change.
                    SetLocalSonAlinan(row)
                End If
            Case 2
                If IsFindLocal("SELECT TOP 1 * FROM " & row.TABLO & " WHERE IDX=" & row.ID) Then
                    Using resultDataTable = GetDataTableServer("SELECT TOP 1 * FROM " & row.TABLO & " WHERE IDX=" & row.ID)
                        If resultDataTable.NotNothing Then
                            Dim ht As New Hashtable
                            For i = 0 To resultDataTable.Value.Columns.Count - 1
                                If Not DataUtil.IsVioColumn(resultDataTable.Value.Columns(i).ColumnName.ToString()) Then ht.Add(resultDataTable.Value.Columns(i).ColumnName, resultDataTable.Value.Rows(0).Item(i))
                            Next
                            ht.Add("IS", "S")
                            ht.Add("TABLO", row.TABLO)
                            Dim result = ServerToLocal(New ArrayList From {ht}, row.ISLEM, row.DEGISIKLIK_ID)

                            If Not result.IsSave Then
                                Return result.ErrorMessage
                            End If
                        ElseIf IsNothing(resultDataTable) Then
                            Return Sabitler.SabitText.MerkezBaglantisiYok

                        End If
                    End Using
                Else
                    ' As in ServerdanAl, a failed lookup stops the pull instead of counting as a
                    ' missing row.
                    If _isFindLocalHatali Then Return Sabitler.SabitText.AlinanBilgideHata
                    SetLocalSonAlinan(row)
                End If

            Case 3
                ' ALAN set to IDX makes ServerToLocal build DELETE FROM RESIM WHERE IDX=@ID.
                Dim resultSil = ServerToLocal(New ArrayList From {New Hashtable From {{"ALAN", "IDX"}, {"ID", row.ID}, {"IS", "D"}, {"TABLO", row.TABLO}}}, row.ISLEM, row.DEGISIKLIK_ID)

                If resultSil.IsSave = False Then
                    Return resultSil.ErrorMessage
                End If

        End Select
        Return String.Empty
    End Function

    ''' <summary>
    ''' Writes hashtable rows to the local database in one transaction: the queued first-run SQL,
    ''' then per row an INSERT when islem is 1, an UPDATE otherwise, or a DELETE for IS D, each
    ''' followed by the marker update when degisiklikId is positive. Any exception rolls back
    ''' everything, is logged, and returns IsSave False with the message; a SqlException also fills
    ''' ErrorKod.
    ''' </summary>
    Private Function ServerToLocal(sqlDizisi As ArrayList, islem As Integer, degisiklikId As Long) As ReturnSaveLocal
        ' Refused before opening a connection when the server setting is LOCAL.
        If Server = "LOCAL" Then Return New ReturnSaveLocal() With {.IsSave = False, .ErrorMessage = Sabitler.SabitText.EsamanlamaConfigYanlis}

        Dim id As Long = 0

        Using ConnectionLocal = New SqlConnection(Sabitler.DblLocal.LocalConnectionStringBuilder.ConnectionString)
            Try
                ConnectionLocal.Open()
                Dim sqlTransaction = ConnectionLocal.BeginTransaction()
                Try
                    For Each sqlString As String In _ekSorgularIlkCalisacak
                        Using sqlCommand = New SqlCommand(sqlString, ConnectionLocal, sqlTransaction)
                            sqlCommand.CommandType = CommandType.Text
                            sqlCommand.ExecuteNonQuery()
                        End Using
                    Next
                    For Each ht As Hashtable In sqlDizisi
                        Dim stQuery As String
                        If ht("IS").ToString = "S" Then
                            If islem = 1 Then
                                ' id keeps this row's ID for the FOREGEN_KEY substitution below.
                                id = Sabitler.Clng_(ht("ID").ToString, 0L)
                                Dim alanlar = "INSERT INTO " & ht("TABLO").ToString & "("
                                Dim sorular = " VALUES ("
                                For Each d As DictionaryEntry In ht
                                    If (d.Key.ToString() <> "IS") And (d.Key.ToString() <> "TABLO") Then
                                        alanlar &= d.Key.ToString() & ","
                                        sorular &= "@" & d.Key.ToString() & ","
                                    End If
                                Next
                                ' Mid drops the trailing comma from both lists, which are built in
                                ' the same loop and so keep the same order; keys ID and AD give
                                ' INSERT INTO T(ID,AD)VALUES (@ID,@AD).
                                stQuery = Mid(alanlar.Trim, 1, alanlar.Trim.Length - 1) & ")" & Mid(sorular.Trim, 1, sorular.Trim.Length - 1) & ")"
                            Else
                                id = Sabitler.Clng_(ht("ID").ToString, 0L)
                                ' RESIM is keyed by IDX, so both ID and IDX are left out of the
                                ' SET list and the WHERE uses IDX; other tables use ID.
                                Dim anahtar As String = If(ht("TABLO").ToString = "RESIM", "IDX", "ID")
                                stQuery = "UPDATE " & ht("TABLO").ToString & " SET "
                                For Each d As DictionaryEntry In ht
                                    If (d.Key.ToString() <> "ID") And (d.Key.ToString() <> anahtar) And (d.Key.ToString() <> "IS") And (d.Key.ToString() <> "TABLO") Then
                                        stQuery &= d.Key.ToString() & "=@" & d.Key.ToString() & ","
                                    End If
                                Next
                                stQuery = Mid(stQuery.Trim, 1, stQuery.Trim.Length - 1) & " WHERE " & anahtar & "=@" & anahtar
                            End If
                        Else
                            ' @ID is bound only through the schema loop below, which adds a
                            ' parameter for each server-schema column that is also a key in ht.
                            stQuery = "DELETE FROM " & ht("TABLO").ToString & " WHERE " & ht("ALAN").ToString & "=@ID"
                        End If
                        Using sqlCommand = New SqlCommand(stQuery, ConnectionLocal, sqlTransaction)
                            sqlCommand.CommandType = CommandType.Text
                            ' Parameters follow the server schema of TABLO: only columns present
                            ' there and in ht get a value, with conversion by the server data
                            ' type.
                            Dim schemas = Schema.GetSchemaServer(ht("TABLO").ToString)
                            For Each schemaType In schemas
                                If ht.ContainsKey(schemaType.COLUMN_NAME) Then
                                    ' Boolean text True or False becomes 1 or 0 for bit columns;
                                    ' other values pass unchanged.
                                    If schemaType.DATA_TYPE = "bit" AndAlso Not IsNothing(ht(schemaType.COLUMN_NAME)) Then
                                        If ht(schemaType.COLUMN_NAME).ToString = True.ToString Then
                                            ht(schemaType.COLUMN_NAME) = 1
                                        ElseIf ht(schemaType.COLUMN_NAME).ToString = False.ToString Then
                                            ht(schemaType.COLUMN_NAME) = 0
                                        End If
                                    End If
                                    Dim fValue As String
                                    If Not IsNothing(ht(schemaType.COLUMN_NAME)) Then
                                        fValue = ht(schemaType.COLUMN_NAME).ToString
                                    Else
                                        fValue = String.Empty
                                    End If

                                    ' FOREGEN_KEY takes the id captured from the latest S row; a
                                    ' row with ID 42 carrying FOREGEN_KEY gets 42.
                                    If fValue = "FOREGEN_KEY" Then
                                        fValue = id.ToString
                                    End If

                                    ' Numeric columns never get non-numeric text: an empty string,
                                    ' as from DBNull, becomes 0 instead of NULL.
                                    If Utility.Util.IsNumericSqlType(schemaType.DATA_TYPE) Then
                                        If Not IsNumeric(fValue) Then fValue = "0"
                                    Else
                                        ' Text longer than a positive numeric COLUM_SIZE is cut
                                        ' and trimmed; size 5 turns ABCDEFG into ABCDE. A size of
                                        ' 0, a negative size or a non-numeric size leaves the text
                                        ' whole, and date or datetime columns are never cut.
                                        If schemaType.DATA_TYPE <> "date" And schemaType.DATA_TYPE <> "datetime" Then
                                            If IsNumeric(schemaType.COLUM_SIZE) AndAlso (fValue.Length > Sabitler.CInt_(schemaType.COLUM_SIZE, 0) And Sabitler.CInt_(schemaType.COLUM_SIZE, 0) > 0) Then
                                                fValue = Mid(fValue.ToString, 1, Sabitler.CInt_(schemaType.COLUM_SIZE, 0)).Trim
                                            End If
                                        End If
                                    End If
                                    DataUtil.AddParameter(ht, sqlCommand, schemaType.COLUMN_NAME, schemaType.DATA_TYPE, fValue)
                                End If
                            Next
                            sqlCommand.ExecuteNonQuery()
                        End Using

                        ' The marker moves inside the same transaction as the data, so both commit
                        ' or roll back together and a failed row is fetched again on the next
                        ' pull.
                        If degisiklikId > 0 Then
                            Using sqlCommand = New SqlCommand(GetSonAlinanSql(degisiklikId), ConnectionLocal, sqlTransaction)
                                sqlCommand.CommandType = CommandType.Text
                                sqlCommand.ExecuteNonQuery()
                            End Using
                        End If

                    Next
                    sqlTransaction.Commit()
                    ' The Finally below still closes the connection after this return.
                    Return New ReturnSaveLocal() With {.IsSave = True}
                Catch sqlEx As SqlException
                    sqlTransaction.Rollback()
                    Sabitler.GetLog(Me.GetType().Name).WriteError("1", sqlEx)
                    Return New ReturnSaveLocal() With {.IsSave = False, .ErrorMessage = Sabitler.SabitText.AlinanBilgideHata & " / " & sqlEx.Message, .ErrorKod = sqlEx.Number}
                Catch ex As Exception
                    sqlTransaction.Rollback()
                    Sabitler.GetLog(Me.GetType().Name).WriteError("2", ex)
                    Return New ReturnSaveLocal() With {.IsSave = False, .ErrorMessage = Sabitler.SabitText.AlinanBilgideHata & " / " & ex.Message}
                Finally
                    ConnectionLocal.Close()
                End Try
            Catch ex As Exception
                ' Reached when opening the connection or starting the transaction fails, before
                ' any row is written.
                Sabitler.GetLog(Me.GetType().Name).WriteError("3", ex)
                Return New ReturnSaveLocal() With {.IsSave = False, .ErrorMessage = Sabitler.SabitText.AlinanBilgideHata & " / " & ex.Message}
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Public entry that saves rows with the given label through LocalToServer; results come from
    ''' KayitDurumu.
    ''' </summary>
    Public Sub Save(sqlDizisi As ArrayList, nerden As String)
        LocalToServer(sqlDizisi, nerden)
    End Sub

    ''' <summary>
    ''' Sends hashtable rows to the server in one transaction: sqlDizisi, then sqlDizisi2, then the
    ''' _ekSorgular queue, which includes one SEQUNCES_DEGISIKLIK entry per row. No value is
    ''' returned; _kayitDurumu carries the first row's id on success, or -1 and the exception on
    ''' failure, when nothing is committed.
    ''' </summary>
    Private Sub LocalToServer(sqlDizisi As ArrayList, nerden As String, Optional sqlDizisi2 As ArrayList = Nothing)
        Dim anaServerId As Long = 0
        Dim ikinciServerId As Long = 0
        _kayitDurumu = New KayitDurumu
        Using connectionServer = New SqlConnection(_connectionStringBuilder.ConnectionString)
            Try
                connectionServer.Open()
                Dim sqlTransaction = connectionServer.BeginTransaction()
                Try

                    Dim ilkmi = True
                    For Each ht As Hashtable In sqlDizisi
                        Dim stQuery As String
                        If ht("IS").ToString = "S" Then
                            ' A row with ID 0 is new and gets an id from GetSequnces, retried
                            ' once; a second 0 throws and rolls the whole transaction back.
                            If Sabitler.Clng_(ht("ID"), 0L) = 0 Then
                                ht("ID") = GetSequnces(ht("TABLO").ToString(), connectionServer, sqlTransaction)
                                If Sabitler.Clng_(ht("ID"), 0L) = 0 Then
                                    ht("ID") = GetSequnces(ht("TABLO").ToString(), connectionServer, sqlTransaction)
                                    If Sabitler.Clng_(ht("ID"), 0L) = 0 Then Throw New Exception("SEQUNCES=0")
                                End If
                                ' The first S row of the list fixes anaServerId whether it is
                                ' inserted or updated; delete rows never set it. It fills
                                ' FOREGEN_KEY in later rows and queued SQL, and becomes
                                ' KayitDurumu.Id.
                                If ilkmi Then
                                    anaServerId = Sabitler.Clng_(ht("ID").ToString, 0L)
                                End If
                                ilkmi = False
                                Dim alanlar = "INSERT INTO " & ht("TABLO").ToString & "("
                                Dim sorular = " VALUES ("

                                For Each d As DictionaryEntry In ht
                                    If (d.Key.ToString() <> "IS") And (d.Key.ToString() <> "TABLO") Then
                                        alanlar &= d.Key.ToString() & ","
                                        sorular &= "@" & d.Key.ToString() & ","
                                    End If
                                Next
                                stQuery = Mid(alanlar.Trim, 1, alanlar.Trim.Length - 1) & ")" & Mid(sorular.Trim, 1, sorular.Trim.Length - 1) & ")"
                                ' The change-log entry is queued, not run here, so it executes
                                ' after every row with the id just assigned; ISLEM 1 marks an
                                ' insert, 2 an update, 3 a delete with TABLO and ALAN.
                                AddLastRunSql("INSERT INTO SEQUNCES_DEGISIKLIK (SEQUNCES,ISLEM,KULLANICI,KOD_PC)VALUES(" & ht("ID").ToString & ",1," & Sabitler.Kullanici & "," & Sabitler.PcId & ")")
                            Else
                                If ilkmi Then
                                    anaServerId = Sabitler.Clng_(ht("ID").ToString, 0L)
                                End If
                                ilkmi = False
                                stQuery = "UPDATE " & ht("TABLO").ToString & " Set "
                                For Each d As DictionaryEntry In ht
                                    If (d.Key.ToString() <> "ID") And (d.Key.ToString() <> "IS") And (d.Key.ToString() <> "TABLO") Then
                                        stQuery &= d.Key.ToString() & "=@" & d.Key.ToString() & ","
                                    End If
                                Next
                                stQuery = Mid(stQuery.Trim, 1, stQuery.Trim.Length - 1) & " WHERE ID=@ID"
                                AddLastRunSql("INSERT INTO SEQUNCES_DEGISIKLIK (SEQUNCES,ISLEM,KULLANICI,KOD_PC)VALUES(" & ht("ID").ToString & ",2," & Sabitler.Kullanici & "," & Sabitler.PcId & ")")
                            End If
                        Else
                            stQuery = "DELETE FROM " & ht("TABLO").ToString & " WHERE " & ht("ALAN").ToString & "=@ID"
                            AddLastRunSql("INSERT INTO SEQUNCES_DEGISIKLIK (SEQUNCES,ISLEM,KULLANICI,KOD_PC,TABLO,ALAN)VALUES(" & ht("ID").ToString & ",3," & Sabitler.Kullanici & "," & Sabitler.PcId & ",'" & ht("TABLO").ToString.Replace("'", "''") & "','" & ht("ALAN").ToString.Replace("'", "''") & "')")
                        End If

                        Using sqlCommand = New SqlCommand(stQuery, connectionServer, sqlTransaction)
                            sqlCommand.CommandType = CommandType.Text
                            Dim schemas = Schema.GetSchemaServer(ht("TABLO").ToString)
                            For Each schemaType In schemas
                                If ht.ContainsKey(schemaType.COLUMN_NAME) Then
                                    If schemaType.DATA_TYPE = "bit" AndAlso Not IsNothing(ht(schemaType.COLUMN_NAME)) Then
                                        If ht(schemaType.COLUMN_NAME).ToString = True.ToString Then
                                            ht(schemaType.COLUMN_NAME) = 1
                                        ElseIf ht(schemaType.COLUMN_NAME).ToString = False.ToString Then
                                            ht(schemaType.COLUMN_NAME) = 0
                                        End If
                                    End If

                                    Dim fValue As String
                                    If Not IsNothing(ht(schemaType.COLUMN_NAME)) Then
                                        fValue = ht(schemaType.COLUMN_NAME).ToString
                                    Else
                                        fValue = String.Empty
                                    End If

                                    ' Detail columns holding FOREGEN_KEY get the first row's
                                    ' server id; if the header was saved as 1001, each such column
                                    ' is written as 1001.
                                    If fValue = "FOREGEN_KEY" Then
                                        fValue = anaServerId.ToString
                                    End If

                                    If Utility.Util.IsNumericSqlType(schemaType.DATA_TYPE) Then
                                        If Not IsNumeric(fValue) Then fValue = "0"
                                    Else
                                        If schemaType.DATA_TYPE <> "date" And schemaType.DATA_TYPE <> "datetime" Then
                                            If IsNumeric(schemaType.COLUM_SIZE) AndAlso (fValue.Length > Sabitler.CInt_(schemaType.COLUM_SIZE, 0) And Sabitler.CInt_(schemaType.COLUM_SIZE, 0) > 0) Then
                                                fValue = Mid(fValue.ToString, 1, Sabitler.CInt_(schemaType.COLUM_SIZE, 0)).Trim
                                            End If
                                        End If
                                    End If
                                    DataUtil.AddParameter(ht, sqlCommand, schemaType.COLUMN_NAME, schemaType.DATA_TYPE, fValue)
                                End If
                            Next
                            sqlCommand.ExecuteNonQuery()
                        End Using
                    Next

                    ' The second list follows the same rules; its first S row fixes
                    ' ikinciServerId, which fills FOREGEN_KEY_2.
                    If Not IsNothing(sqlDizisi2) AndAlso sqlDizisi2.Count > 0 Then
                        Dim ilkmi2 = True
                        For Each ht As Hashtable In sqlDizisi2
                            Dim stQuery As String
                            If ht("IS").ToString = "S" Then
                                If Sabitler.Clng_(ht("ID"), 0L) = 0 Then
                                    ht("ID") = GetSequnces(ht("TABLO").ToString(), connectionServer, sqlTransaction)
                                    If Sabitler.Clng_(ht("ID"), 0L) = 0 Then
                                        ht("ID") = GetSequnces(ht("TABLO").ToString(), connectionServer, sqlTransaction)
                                        If Sabitler.Clng_(ht("ID"), 0L) = 0 Then Throw New Exception("SEQUNCES=0")
                                    End If
                                    If ilkmi2 Then
                                        ikinciServerId = Sabitler.Clng_(ht("ID").ToString, 0L)
                                    End If
                                    ilkmi2 = False
                                    Dim alanlar = "INSERT INTO " & ht("TABLO").ToString & "("
                                    Dim sorular = " VALUES ("
                                    For Each d As DictionaryEntry In ht
                                        If (d.Key.ToString() <> "IS") And (d.Key.ToString() <> "TABLO") Then
                                            alanlar &= d.Key.ToString() & ","
                                            sorular &= "@" & d.Key.ToString() & ","
                                        End If
                                    Next
                                    stQuery = Mid(alanlar.Trim, 1, alanlar.Trim.Length - 1) & ")" & Mid(sorular.Trim, 1, sorular.Trim.Length - 1) & ")"
                                    AddLastRunSql("INSERT INTO SEQUNCES_DEGISIKLIK (SEQUNCES,ISLEM,KULLANICI,KOD_PC)VALUES(" & ht("ID").ToString & ",1," & Sabitler.Kullanici & "," & Sabitler.PcId & ")")
                                Else
                                    If ilkmi2 Then
                                        ikinciServerId = Sabitler.Clng_(ht("ID").ToString, 0L)
                                    End If
                                    ilkmi2 = False
                                    stQuery = "UPDATE " & ht("TABLO").ToString & " SET "
                                    For Each d As DictionaryEntry In ht
                                        If (d.Key.ToString() <> "ID") And (d.Key.ToString() <> "IS") And (d.Key.ToString() <> "TABLO") Then
                                            stQuery &= d.Key.ToString() & "=@" & d.Key.ToString() & ","
                                        End If
                                    Next
                                    stQuery = Mid(stQuery.Trim, 1, stQuery.Trim.Length - 1) & " WHERE ID=@ID"
                                    AddLastRunSql("INSERT INTO SEQUNCES_DEGISIKLIK (SEQUNCES,ISLEM,KULLANICI,KOD_PC)VALUES(" & ht("ID").ToString & ",2," & Sabitler.Kullanici & "," & Sabitler.PcId & ")")
                                End If
                            Else
                                stQuery = "DELETE FROM " & ht("TABLO").ToString & " WHERE " & ht("ALAN").ToString & "=@ID"
                                AddLastRunSql("INSERT INTO SEQUNCES_DEGISIKLIK (SEQUNCES,ISLEM,KULLANICI,KOD_PC,TABLO,ALAN)VALUES(" & ht("ID").ToString & ",3," & Sabitler.Kullanici & "," & Sabitler.PcId & ",'" & ht("TABLO").ToString.Replace("'", "''") & "','" & ht("ALAN").ToString.Replace("'", "''") & "')")
                            End If

                            Using sqlCommand = New SqlCommand(stQuery, connectionServer, sqlTransaction)
                                sqlCommand.CommandType = CommandType.Text
                                Dim schemas = Schema.GetSchemaServer(ht("TABLO").ToString)
                                For Each schemaType In schemas
                                    If ht.ContainsKey(schemaType.COLUMN_NAME) Then
                                        If schemaType.DATA_TYPE = "bit" AndAlso Not IsNothing(ht(schemaType.COLUMN_NAME)) Then
                                            If ht(schemaType.COLUMN_NAME).ToString = True.ToString Then
                                                ht(schemaType.COLUMN_NAME) = 1
                                            ElseIf ht(schemaType.COLUMN_NAME).ToString = False.ToString Then
                                                ht(schemaType.COLUMN_NAME) = 0
                                            End If
                                        End If

                                        Dim fValue As String
                                        If Not IsNothing(ht(schemaType.COLUMN_NAME)) Then
                                            fValue = ht(schemaType.COLUMN_NAME).ToString
                                        Else
                                            fValue = String.Empty
                                        End If

                                        ' Each value is compared whole, so FOREGEN_KEY_2 and
                                        ' FOREGEN_KEY never match each other here.
                                        If fValue = "FOREGEN_KEY_2" Then
                                            fValue = ikinciServerId.ToString
                                        End If

                                        If fValue = "FOREGEN_KEY" Then
                                            fValue = anaServerId.ToString
                                        End If

                                        If Utility.Util.IsNumericSqlType(schemaType.DATA_TYPE) Then
                                            If Not IsNumeric(fValue) Then fValue = "0"
                                        Else
                                            If schemaType.DATA_TYPE <> "date" And schemaType.DATA_TYPE <> "datetime" Then
                                                If IsNumeric(schemaType.COLUM_SIZE) AndAlso (fValue.Length > Sabitler.CInt_(schemaType.COLUM_SIZE, 0) And Sabitler.CInt_(schemaType.COLUM_SIZE, 0) > 0) Then
                                                    fValue = Mid(fValue.ToString, 1, Sabitler.CInt_(schemaType.COLUM_SIZE, 0)).Trim
                                                End If
                                            End If
                                        End If
                                        DataUtil.AddParameter(ht, sqlCommand, schemaType.COLUMN_NAME, schemaType.DATA_TYPE, fValue)
                                    End If
                                Next
                                sqlCommand.ExecuteNonQuery()
                            End Using
                        Next
                    End If


                    For i As Integer = 0 To _ekSorgular.Count - 1
                        ' FOREGEN_KEY_2 must be replaced first; otherwise replacing FOREGEN_KEY
                        ' would turn FOREGEN_KEY_2 into 1001_2 for a header id of 1001.
                        Using sqlCommand = New SqlCommand(_ekSorgular(i).ToString.Replace("FOREGEN_KEY_2", ikinciServerId.ToString).Replace("FOREGEN_KEY", anaServerId.ToString), connectionServer, sqlTransaction)
                            sqlCommand.CommandType = CommandType.Text
                            sqlCommand.ExecuteNonQuery()
                        End Using
                    Next

                    sqlTransaction.Commit()
                    ' Id is set only after a successful commit.
                    _kayitDurumu.Id = anaServerId

                Catch sqlEx As SqlException
                    ' On failure the details are stored and logged before rollback; an error
                    ' during rollback is only logged, so the stored failure stays the one
                    ' reported.
                    _kayitDurumu.Id = -1
                    _kayitDurumu.Hatavarmi = True
                    _kayitDurumu.SqlException = sqlEx
                    _kayitDurumu.Nerden = "LocalToServer"

                    Sabitler.GetLog(Me.GetType().Name).WriteError("1", sqlEx)
                    Try
                        sqlTransaction.Rollback()
                    Catch ex2 As Exception
                        Sabitler.GetLog(Me.GetType().Name).WriteError("2", ex2)
                    End Try
                Catch ex As Exception
                    _kayitDurumu.Id = -1
                    _kayitDurumu.Hatavarmi = True
                    _kayitDurumu.Exception = ex
                    _kayitDurumu.Nerden = "LocalToServer"

                    Sabitler.GetLog(Me.GetType().Name).WriteError("3", ex)
                    Try
                        sqlTransaction.Rollback()
                    Catch ex2 As Exception
                        Sabitler.GetLog(Me.GetType().Name).WriteError("4", ex2)
                    End Try
                Finally
                    connectionServer.Close()
                    ' The queue is emptied whether the commit succeeded or not, so queued SQL
                    ' never carries into the next call made in this way.
                    _ekSorgular.Clear()
                End Try
            Catch ex As Exception
                ' Reached when opening the connection or starting the transaction fails; besides
                ' setting the failure state it shows the MERKEZ_DATAYA_BAGLANTI_YOK message at the
                ' top of the screen.
                _kayitDurumu.Id = -1
                _kayitDurumu.Hatavarmi = True
                _kayitDurumu.Exception = ex
                _kayitDurumu.Nerden = "LocalToServer"

                Sabitler.GetLog(Me.GetType().Name).WriteError("5", ex)
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.SQL_BALANTISORUNU, "MERKEZ_DATAYA_BAGLANTI_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Asks SEQUENS_VER for a new id inside the caller's transaction, passing the table name as a
    ''' parameter and the PC id. Any error is logged under the table name and gives 0, which
    ''' LocalToServer treats as a failed attempt.
    ''' </summary>
    Private Function GetSequnces(tablo As String, connection As SqlConnection, sqlTran As SqlTransaction) As Long
        Try
            Using sqlCommand = New SqlCommand("EXEC SEQUENS_VER @TABLO = @TABLO_DEGER,@KOD_PC =" & Sabitler.PcId, connection, sqlTran)
                sqlCommand.Parameters.AddWithValue("@TABLO_DEGER", tablo)
                Return Sabitler.Clng_(sqlCommand.ExecuteScalar(), 0L)
            End Using
        Catch ex As Exception
            Sabitler.GetLog(Me.GetType().Name).WriteError(tablo, ex)
            Return 0
        End Try
    End Function

#Region "IsFind"
    ''' <summary>
    ''' Set by every IsFindLocal call; True only when that call's query threw, so it must be read
    ''' straight after the call.
    ''' </summary>
    Private _isFindLocalHatali As Boolean

    ''' <summary>
    ''' Runs on its own local connection outside any transaction, with CommandTimeout 0, which in
    ''' ADO.NET means no time limit. It returns whether the reader has any row, and False with the
    ''' flag set on error.
    ''' </summary>
    Private Function IsFindLocal(sql As String) As Boolean
        _isFindLocalHatali = False
        Using ConnectionLocal = New SqlConnection(Sabitler.DblLocal.LocalConnectionStringBuilder.ConnectionString)
            Try
                ConnectionLocal.Open()
                Using sqlCommand = New SqlCommand(sql, ConnectionLocal)
                    sqlCommand.CommandTimeout = 0
                    Using sqlReader = sqlCommand.ExecuteReader()
                        Return sqlReader.HasRows
                    End Using
                End Using
            Catch ex As Exception
                _isFindLocalHatali = True
                Sabitler.GetLog(Me.GetType().Name).WriteError("IsFindLocal", ex)
                Return False
            End Try
        End Using
    End Function
#End Region


#Region "DISPOSE"
    ''' <summary>
    ''' Standard dispose pattern; SuppressFinalize skips finalization once resources are released.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Drops the queues and the save state; after Dispose they are Nothing, so AddLastRunSql,
    ''' AddFirstRunSql and LocalToServer must not be called again. Repeated calls do nothing thanks
    ''' to _disposed.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me._disposed Then
            If disposing Then
                'managed resources
                Me._ekSorgular = Nothing
                Me._ekSorgularIlkCalisacak = Nothing
                Me._kayitDurumu = Nothing
            End If
            Me._disposed = True
        End If
    End Sub
#End Region
End Class
