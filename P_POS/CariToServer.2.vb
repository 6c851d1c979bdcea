' Pushes the customer and address attached to a locally stored POS receipt up to the server
' database and then points the local receipt at the server's copy. The constructor loads the
' receipt's customer row, and Start does the rest in order: it checks for a deferral, repairs
' missing client GUIDs, uploads the customer rows when needed, fetches the server match and runs
' POS_CARI_UPDATE locally. When the client GUIDs are missing, Start returns False after one repair
' attempt, so the caller is expected to call again later. Deferrals are kept in a shared cache
' keyed by receipt id, so they outlive this instance.
Imports System.Runtime.Caching
Imports Extensions

''' <summary>
''' One instance handles one receipt row. CariId is only set when Start writes a POS_CARI_UPDATE for
''' a differing server record.
''' </summary>
Public Class CariToServer
    Public CariId As Long
    ''' <summary>
    ''' Customer fields read from POS_GECICI or POS_GECICI_IPTAL. Later steps change its values in
    ''' memory so they match what they wrote to the local tables.
    ''' </summary>
    Private ReadOnly _posCari As Utility.Result(Of CariInfo)
    Private ReadOnly _posGeciciId As Long
    Private ReadOnly _iptal As Boolean

    ''' <summary>
    ''' Reads the customer of a normal receipt from POS_GECICI.
    ''' </summary>
    Public Sub New(posGeciciId As Long)
        _posGeciciId = posGeciciId
        _posCari = PosLocalFisCariBilgileriniGetir("POS_GECICI")
    End Sub

    ''' <summary>
    ''' Reads from POS_GECICI_IPTAL instead, and may switch the receipt to the default customer when
    ''' its customer cannot be used locally.
    ''' </summary>
    Public Sub New(posGeciciId As Long, iptal As Boolean)
        _posGeciciId = posGeciciId
        _iptal = iptal
        _posCari = PosLocalFisCariBilgileriniGetir("POS_GECICI_IPTAL")
        IptalFisindeCariLocaldeYoksaVarsayilanCariYap()
    End Sub

    ''' <summary>
    ''' The table name is concatenated into the query, so callers pass only the fixed table names
    ''' above.
    ''' </summary>
    Private Function PosLocalFisCariBilgileriniGetir(tablo As String) As Utility.Result(Of CariInfo)
        Dim resulCariBilgisi = DataDapper.GetResultLocal(Of CariInfo)(
            "SELECT CARI,CARI_ADRES,CARI_CLIENT_ID ,ADRES_CLIENT_ID FROM " & tablo & " WHERE ID = " & _posGeciciId)
        Return resulCariBilgisi
    End Function


    ''' <summary>
    ''' Rewrites both the database row and the in-memory copy, so that Start then takes its early
    ''' default-customer exit.
    ''' </summary>
    Private Sub IptalFisindeCariLocaldeYoksaVarsayilanCariYap()
        If IsNothing(_posCari) OrElse _posCari.Value.CARI = Sabitler.VarsayilanCari Then Exit Sub
        ' A customer of 0, or one with no local CARI row, becomes the default customer with
        ' address 0.
        If _posCari.Value.CARI = 0 OrElse HasCariLocal() = False Then
            Sabitler.DblLocal.SaveRow($"UPDATE POS_GECICI_IPTAL SET CARI = {Sabitler.VarsayilanCari} , CARI_ADRES = 0 WHERE ID = {_posGeciciId}", True)
            _posCari.Value.CARI = Sabitler.VarsayilanCari
            _posCari.Value.CARI_ADRES = 0
        End If


    End Sub

    ''' <summary>
    ''' Checks only whether a local CARI row exists with that ID.
    ''' </summary>
    Private Function HasCariLocal() As Boolean
        Return Sabitler.DblLocal.HasResult("SELECT ID FROM CARI WHERE ID =" & _posCari.Value.CARI).Value
    End Function

    ''' <summary>
    ''' Returns True when the receipt's customer is already synchronized or is the default one.
    ''' Returns False on load errors, an active deferral, missing GUIDs, a failed upload or no
    ''' server match.
    ''' </summary>
    Public Function Start() As Boolean
        Dim basariKontrolu As Boolean


        If IsNothing(_posCari) OrElse _posCari.IsError Then Return False
        ' The default customer never needs uploading.
        If _posCari.Value.CARI = Sabitler.VarsayilanCari Then Return True


        ' While Ertele's cache entry lives, the receipt is skipped without touching either
        ' database.
        If ErtelenmisMi().Value Then Return False


        ' A non-GUID value is blanked here so the emptiness check below treats it the same as a
        ' missing one.
        If Not Utility.Util.IsGuid(_posCari.Value.CARI_CLIENT_ID) Then _posCari.Value.CARI_CLIENT_ID = String.Empty
        If Not Utility.Util.IsGuid(_posCari.Value.ADRES_CLIENT_ID) Then _posCari.Value.ADRES_CLIENT_ID = String.Empty
        If _posCari.Value.CARI_CLIENT_ID.ExEmpty OrElse _posCari.Value.ADRES_CLIENT_ID.ExEmpty Then 'CLIENT_ID LER OLMADIGINDAN
            PosClientIdlerBosOlustur()
            Return False 'SORUNU TESPIT EDIP DUZELTINCE TEKRAR DENENECEK ERTELENDI
        End If

        ' The upload has to succeed before GET_POS_CARI can find the customer by its client GUID.
        If SaveCari() = False Then Return False
        Dim serverCariBilgileri As List(Of CariInfo) =
                DataDapper.GetListServer(Of CariInfo)("EXEC GET_POS_CARI @CARI_CLIENT_ID ='" + _posCari.Value.CARI_CLIENT_ID + "'", False, 120, "SERVER")

        If IsNothing(serverCariBilgileri) OrElse serverCariBilgileri.Count = 0 Then Return False
        ' The local record must have both IDs and both GUIDs. Otherwise nothing is merged and the
        ' problem is only logged.
        If _posCari.Value.IsNotEmpty() Then
            Using serverDataLayer As New ServerDataLayer()
                ' Pulls the first server record's customer back into local data before the loop
                ' compares records.
                serverDataLayer.ServerdanAlCari(serverCariBilgileri(0).CARI)
                AnaFrm.TimmerGonger.Interval = 1
            End Using

            ' Each server record that is filled in either confirms the local one or triggers an ID
            ' update. Records that are not filled in are logged.
            For Each serverCari As CariInfo In serverCariBilgileri

                If serverCari.IsNotEmpty() Then
                    ' An exact match, with GUIDs compared after trimming, means the local row
                    ' already carries the server IDs. Only the high-ID retail rows are then
                    ' removed.
                    If serverCari.IsEquals(_posCari.Value) Then
                        LocalCariPerakendeleriSil()
                        Return True
                    End If



                    ' Sends both the local and the server IDs and GUIDs, so the local procedure
                    ' can remap the receipt and related rows to the server customer.
                    Dim posGeciciGuncelle As String = "POS_CARI_UPDATE
		                 @LOCAL_CARI_ID=" & _posCari.Value.CARI & ",
		                 @LOCAL_CARI_ADRES_ID =" & _posCari.Value.CARI_ADRES & ",
		                 @LOCAL_CARI_CLIENT_ID='" & _posCari.Value.CARI_CLIENT_ID & "',
		                 @LOCAL_CARI_ADRES_CLIENT_ID='" & _posCari.Value.ADRES_CLIENT_ID & "',
		                 @SERVER_CARI_ID =" & serverCari.CARI & ",
		                 @SERVER_CARI_ADRES_ID =" & serverCari.CARI_ADRES & ",
		                 @SERVER_CARI_CLIENT_ID = '" & serverCari.CARI_CLIENT_ID.Replace("'", "''") & "',
		                 @SERVER_CARI_ADRES_CLIENT_ID ='" & serverCari.ADRES_CLIENT_ID.Replace("'", "''") & "'"


                    ' Success is reported if at least one update saved. A later failed record does
                    ' not reset it.
                    If Sabitler.DblLocal.SaveRow(posGeciciGuncelle, True) Then
                        CariId = serverCari.CARI
                        basariKontrolu = True
                    End If
                    Continue For
                End If


                Sabitler.GetLog("CariToServer").WriteError(_posGeciciId & " : SERVER CARI PROBLEMI")
            Next serverCari


        Else
            Sabitler.GetLog("CariToServer").WriteError(_posGeciciId & " : LOCAL CARI PROBLEMI")
        End If


        Return basariKontrolu
    End Function

    ''' <summary>
    ''' Fixes only one missing piece per call. Start then returns False, and the next Start call
    ''' retries with the repaired row.
    ''' </summary>
    Private Sub PosClientIdlerBosOlustur()
        Dim serverCariCilientId = Sabitler.DblServer.Has("SELECT TOP 1 CLIENT_ID FROM CARI  WHERE ID = " & _posCari.Value.CARI)
        ' The server lookup only decides whether the customer is on the server. On error nothing
        ' is changed.
        If serverCariCilientId.IsError Then Exit Sub


        Dim tablo As String = "POS_GECICI"
        If _iptal Then tablo = "POS_GECICI_IPTAL"

        ' With address 0, the first local address of the customer is taken, and the GUIDs are left
        ' for the next pass.
        If _posCari.Value.CARI_ADRES = 0 Then
            PosGecicideAdresYokCaridenAlPosgeciciyeYaz(tablo)
            Exit Sub
        End If

        ' When the customer exists on the server, its GUIDs are treated as the source. Otherwise
        ' they are generated locally.
        If serverCariCilientId.Value Then
            ClientIdleriServerdaOlustur(tablo)
        Else
            ClientIdleriLocaldeOlustur(tablo)
        End If

        Sabitler.GetLog("CariToServer").WriteError(_posGeciciId & " : CLIENT_ID BOSTU")
    End Sub

    ''' <summary>
    ''' The subquery is correlated by the table name, so it picks that customer's first CARI_ADRES
    ''' ID.
    ''' </summary>
    Private Sub PosGecicideAdresYokCaridenAlPosgeciciyeYaz(tablo As String)
        Sabitler.DblLocal.SaveRow($"UPDATE {tablo} SET CARI_ADRES=(SELECT TOP 1 ID FROM CARI_ADRES WHERE CARI={tablo}.CARI) WHERE ID={_posGeciciId}",
                                  True)
        Sabitler.GetLog("CariToServer").WriteError(_posGeciciId & " : CARI ADRESI BOSTU")
    End Sub


    ''' <summary>
    ''' Makes sure the server customer and address both have GUIDs, then copies them into the local
    ''' receipt row.
    ''' </summary>
    Private Sub ClientIdleriServerdaOlustur(tablo As String)
        Dim serverCariCilientId = Sabitler.DblServer.GetClientId("SELECT TOP 1 CLIENT_ID FROM CARI  WHERE ID = " & _posCari.Value.CARI)
        If serverCariCilientId.IsErrorOrNotHas() Then Return
        ' A new GUID is written to the server and recorded in SEQUNCES_DEGISIKLIK. The change log
        ' is skipped if the update fails.
        If serverCariCilientId.IsGuiId() = False Then
            serverCariCilientId.Value = Sabitler.GetGuid()
            If Sabitler.DblServer.SaveRow("UPDATE CARI SET CLIENT_ID ='" + serverCariCilientId.Value + "' WHERE ID=" & _posCari.Value.CARI, True) = False Then Exit Sub
            Sabitler.DblServer.SaveRow(AddSequencesDegisiklik(_posCari.Value.CARI, "CARI"), True)
        End If
        Dim serverCariAdresCilientId = Sabitler.DblServer.GetClientId("SELECT TOP 1 CLIENT_ID FROM CARI_ADRES WHERE CARI = " & _posCari.Value.CARI & " AND " & "ID = " & _posCari.Value.CARI_ADRES)
        ' When the address is not found on the server, the receipt address is reset to 0, so the
        ' next pass takes the address-lookup branch.
        If serverCariAdresCilientId.IsErrorOrNotHas() Then
            Sabitler.DblLocal.SaveRow("UPDATE " + tablo + " SET CARI_ADRES = 0 WHERE ID=" & _posGeciciId, True)
            Exit Sub
        End If
        If serverCariAdresCilientId.IsGuiId() = False Then
            serverCariAdresCilientId.Value = Sabitler.GetGuid()
            If Sabitler.DblServer.SaveRow("UPDATE CARI_ADRES SET CLIENT_ID ='" + serverCariAdresCilientId.Value + "' WHERE CARI = " & _posCari.Value.CARI & " AND " & "ID=" & _posCari.Value.CARI_ADRES, True) = False Then Exit Sub
            Sabitler.DblServer.SaveRow(AddSequencesDegisiklik(_posCari.Value.CARI_ADRES, "CARI_ADRES"), True)
        End If
        ' Written only after both GUIDs are confirmed or created.
        Dim sorgu As String = "UPDATE " + tablo + " SET CARI_CLIENT_ID  = '" + serverCariCilientId.Value + "',ADRES_CLIENT_ID = '" + serverCariAdresCilientId.Value + "' WHERE ID = " & _posGeciciId
        Sabitler.DblLocal.SaveRow(sorgu, True)
    End Sub

    ''' <summary>
    ''' Does the same as the server variant against the local tables, without writing a change log.
    ''' </summary>
    Private Sub ClientIdleriLocaldeOlustur(tablo As String)
        Dim localCariCilentId = Sabitler.DblLocal.GetClientId("SELECT TOP 1 CLIENT_ID FROM CARI  WHERE ID = " & _posCari.Value.CARI)
        If localCariCilentId.IsErrorOrNotHas() Then
            ' A customer that is missing, and not just a failed query, defers the receipt so Start
            ' skips it for the cache period.
            If localCariCilentId.IsError = False AndAlso localCariCilentId.Has = False Then
                Dim mesaj As String = _posCari.Value.CARI & " : CARI LOCALDA/SERVARDA YOKTU ****** ERTELENDI ******"
                Ertele(mesaj)
                Sabitler.GetLog("CariToServer").WriteError(mesaj)
            End If
            Exit Sub
        End If
        ' A new GUID is generated only when the existing value is empty or not a valid GUID.
        If localCariCilentId.IsGuiId() = False Then
            localCariCilentId.Value = Sabitler.GetGuid()
            If Sabitler.DblLocal.SaveRow("UPDATE CARI SET CLIENT_ID ='" + localCariCilentId.Value + "' WHERE ID=" & _posCari.Value.CARI, True) = False Then Exit Sub
        End If
        Dim localCariAdresCilientId = Sabitler.DblLocal.GetClientId("SELECT TOP 1 CLIENT_ID FROM CARI_ADRES WHERE CARI = " & _posCari.Value.CARI & " AND " & "ID = " & _posCari.Value.CARI_ADRES)
        ' A missing local address is logged. A query error exits silently.
        If localCariAdresCilientId.IsErrorOrNotHas() Then
            If localCariAdresCilientId.Has = False Then
                Sabitler.GetLog("CariToServer").WriteError(_posCari.Value.CARI_ADRES & " : CARI_ADRES LOCALDA YOK")
                Exit Sub
            End If
            Exit Sub
        End If
        If localCariAdresCilientId.IsGuiId() = False Then
            localCariAdresCilientId.Value = Sabitler.GetGuid()
            If Sabitler.DblLocal.SaveRow("UPDATE CARI_ADRES SET CLIENT_ID ='" + localCariAdresCilientId.Value + "' WHERE CARI = " & _posCari.Value.CARI & " AND " & "ID = " & _posCari.Value.CARI_ADRES, True) = False Then Exit Sub
        End If
        Dim posGeciciGuncelle As String = "UPDATE " + tablo + " SET CARI_CLIENT_ID  = '" + localCariCilentId.Value + "',ADRES_CLIENT_ID = '" + localCariAdresCilientId.Value + "' WHERE ID = " & _posGeciciId
        Sabitler.DblLocal.SaveRow(posGeciciGuncelle, True)
    End Sub

    ''' <summary>
    ''' Builds the change log insert with operation code 2, the current user and the PC id.
    ''' </summary>
    Private Function AddSequencesDegisiklik(id As Long, tablo As String) As String
        Return $"INSERT INTO SEQUNCES_DEGISIKLIK (SEQUNCES,ISLEM,KULLANICI,KOD_PC,TABLO)VALUES({id},2,{Sabitler.Kullanici},{Sabitler.PcId},'{tablo}')"
    End Function

    ''' <summary>
    ''' Uses the same ID threshold as GetDataValue. Retail rows above it are deleted once the server
    ''' copy is confirmed.
    ''' </summary>
    Private Sub LocalCariPerakendeleriSil()
        Sabitler.DblLocal.SaveRow("DELETE FROM CARI_PERAKENDE WHERE ID > " & 8000000000000000000 & _
                                  " AND CARI=" & _posCari.Value.CARI, True)
    End Sub

    ''' <summary>
    ''' Returns True without uploading when the customer does not need sending.
    ''' </summary>
    Private Function SaveCari() As Boolean
        Dim durum = CariServeralGonderilecekmi()
        If durum.IsError Then Return False
        If durum.ServereGonderilecek Then
            ' Without a CARI row there is nothing to link the other rows to, so the upload is
            ' treated as failed.
            Dim CariValues = GetDataValue("CARI", "ID", durum.ServerdeVar)
            If IsNothing(CariValues) = False AndAlso CariValues.Count > 0 Then

                Dim serverList As New ArrayList
                serverList.AddRange(CariValues)


                ' Address and retail rows are optional additions to the same batch.
                Dim carAdres = GetDataValue("CARI_ADRES", "CARI", durum.ServerdeVar)
                If IsNothing(carAdres) = False AndAlso carAdres.Count > 0 Then serverList.AddRange(carAdres)

                Dim cariPerakende = GetDataValue("CARI_PERAKENDE", "CARI", durum.ServerdeVar)
                If IsNothing(cariPerakende) = False AndAlso cariPerakende.Count > 0 Then serverList.AddRange(cariPerakende)

                Using serverData As New ServerDataLayer()
                    serverData.CariLocalToServer(serverList)


                    If serverData.KayitDurumu.Hatavarmi = False Then CariyiServeraGonderileceklerdenSil()

                    ' The pending flag is cleared only when the server layer reports no error, so
                    ' a failed upload is retried.
                    Return serverData.KayitDurumu.Hatavarmi = False
                End Using

            End If
            Return False
        End If
        Return True
    End Function

    Private Sub CariyiServeraGonderileceklerdenSil()
        Sabitler.DblLocal.SaveRow("DELETE FROM SERVERE_GONCERILECEK_CARI WHERE CARI=" & _posCari.Value.CARI, True)
    End Sub

    ''' <summary>
    ''' Decides whether to send, and whether the server already has the customer, by looking up its
    ''' client GUID.
    ''' </summary>
    Private Function CariServeralGonderilecekmi() As ServerResult
        Dim durum As ServerResult = New ServerResult()
        durum.ServereGonderilecek = Sabitler.DblLocal.HasResult("SELECT ID FROM SERVERE_GONCERILECEK_CARI WHERE CARI=" & _posCari.Value.CARI).Value
        ' A failed server query marks the result as an error, so SaveCari does not upload blindly.
        Dim serverdaVarmi As Utility.ResultBool = Sabitler.DblServer.Has($"SELECT ID FROM CARI WHERE CLIENT_ID='{_posCari.Value.CARI_CLIENT_ID}'")
        If serverdaVarmi.IsError Then
            durum.ServereGonderilecek = False
            durum.ServerdeVar = False
            durum.IsError = True
            Return durum
        End If
        ' A customer that is missing on the server is sent even when it has no pending flag. For
        ' example, with no flag and no server row, the result is send = True and exists = False,
        ' and the IDs then go up as 0.
        If durum.ServereGonderilecek = False AndAlso serverdaVarmi.Value = False Then durum.ServereGonderilecek = True
        durum.ServerdeVar = serverdaVarmi.Value
        Return durum
    End Function

    ''' <summary>
    ''' Turns each local row into a Hashtable of schema columns plus IS and TABLO markers for
    ''' CariLocalToServer. Returns Nothing when the table is missing or an exception occurs, and an
    ''' empty list when there are no rows.
    ''' </summary>
    Private Function GetDataValue(tablo As String, alan As String, cariServerdeVarmi As Boolean) As List(Of Hashtable)
        Try
            Dim columnData As New Hashtable
            Dim sorgu As String = "SELECT * FROM " & tablo & " WHERE " & alan & "=" & _posCari.Value.CARI
            ' Only active addresses are uploaded.
            If tablo = "CARI_ADRES" Then sorgu = "SELECT * FROM " & tablo & " WHERE AKTIF = 1 AND " & alan & "=" & _posCari.Value.CARI

            Using dataTable = Sabitler.DblLocal.GetDataTable(sorgu)
                If dataTable.NotNothing() Then

                    Dim cariKayit As New List(Of Hashtable)
                    For j = 0 To dataTable.Value.Rows.Count - 1
                        columnData = New Hashtable()
                        Dim dataSchema As IList(Of SchemaType) = Schema.GetSchemaLocal(tablo)

                        For i = 0 To dataTable.Value.Columns.Count - 1
                            Dim item As KeyValuePair(Of String, Object) = New KeyValuePair(Of String, Object)(dataTable.Value.Columns(i).ColumnName.ToString(), dataTable.Value.Rows(j)(i))

                            ' Only columns present in the local schema, and not flagged by
                            ' IsVioColumn, are kept.
                            If dataSchema.Any(Function(schemaType) schemaType.COLUMN_NAME = item.Key) AndAlso DataUtil.IsVioColumn(item.Key) = False Then
                                columnData.Add(item.Key, item.Value)
                            End If
                        Next
                        If cariServerdeVarmi = False AndAlso columnData.Contains("ID") Then columnData("ID") = 0 'SERVERDA YOKSA SERVER AUTO INCREMENT OLACAK
                        If Sabitler.Clng_(columnData("ID"), 0) > 8000000000000000000 Then columnData("ID") = 0 'SERVERDA YOKSA SERVER AUTO INCREMENT OLACAK
                        If tablo = "CARI_PERAKENDE" AndAlso columnData.Contains("KARTNO") Then
                            Dim migroKullacinimi = Sabitler.DblServer.Has("SELECT KARTNO FROM CARI_PERAKENDE WHERE KARTNO = '" & columnData("KARTNO").ToString().Replace("'", "''") & "'")
                            ' KARTNO is kept only when the server check succeeded and found no row
                            ' with that card number. A duplicate or a failed check drops it.
                            If migroKullacinimi.IsError = False AndAlso migroKullacinimi.Value Then columnData.Remove("KARTNO") _
                            Else If migroKullacinimi.IsError Then columnData.Remove("KARTNO")
                        End If
                        ' The customer reference is replaced with a marker instead of the local
                        ' ID.
                        If columnData.Contains("CARI") Then columnData("CARI") = "FOREGEN_KEY"
                        columnData.Add("IS", "S")
                        columnData.Add("TABLO", tablo)
                        cariKayit.Add(columnData)
                    Next
                    Return cariKayit
                End If
                Return Nothing
            End Using
        Catch ex As Exception
            Sabitler.GetLog(GetType(CariToServer).ToString()).WriteError("GetDataValue", ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The cache key depends only on the receipt id, so a deferral applies to every instance for
    ''' that receipt.
    ''' </summary>
    Private Function GetKey() As String
        Return "CariToServer / " & _posGeciciId
    End Function

    ''' <summary>
    ''' The entry lives for 60 units of the cache's own lifetime setting.
    ''' </summary>
    Private Sub Ertele(mesaj As String)
        Utility.Cache.Add(GetKey(), mesaj, 60)
    End Sub

    ''' <summary>
    ''' The cached message is returned as ErrorMessage together with Value = True.
    ''' </summary>
    Private Function ErtelenmisMi() As Utility.ResulBoolen
        Dim cacheItem As CacheItem = Utility.Cache.GetCache(GetKey())
        If IsNothing(cacheItem) = False Then
            Dim result = New Utility.ResulBoolen() With {.Value = True}
            result.ErrorMessage = cacheItem.Value.ToString()
            Return result
        Else
            Return New Utility.ResulBoolen() With {.Value = False}
        End If

    End Function


End Class

''' <summary>
''' Customer and address IDs plus their client GUIDs, as read from a receipt or returned by
''' GET_POS_CARI.
''' </summary>
Class CariInfo
    Public CARI As Long
    Public CARI_ADRES As Long
    Public CARI_CLIENT_ID As String = String.Empty
    Public ADRES_CLIENT_ID As String = String.Empty

    ''' <summary>
    ''' A record counts as filled in only when both IDs are positive and both GUIDs are non-empty.
    ''' </summary>
    Public Function IsNotEmpty() As Boolean
        Return CARI > 0 AndAlso CARI_ADRES > 0 AndAlso CARI_CLIENT_ID.ExNotEmpty AndAlso ADRES_CLIENT_ID.ExNotEmpty
    End Function

    Public Function IsEquals(other As CariInfo) As Boolean
        Return CARI = other.CARI AndAlso
               CARI_ADRES = other.CARI_ADRES AndAlso
               CARI_CLIENT_ID.Trim() = other.CARI_CLIENT_ID.Trim() AndAlso
               ADRES_CLIENT_ID.Trim() = other.ADRES_CLIENT_ID.Trim()
    End Function

End Class

''' <summary>
''' The outcome of CariServeralGonderilecekmi. When IsError is set, both flags are False.
''' </summary>
Class ServerResult
    Public ServerdeVar As Boolean
    Public ServereGonderilecek As Boolean
    Public IsError As Boolean

End Class

''' <summary>
''' A client-id lookup result: Has tells whether a row was found, and Value holds the string read.
''' </summary>
Public Class RestulClientId
    Public Has As Boolean
    Public Value As String = String.Empty
    Public IsError As Boolean

    Public Function IsErrorOrNotHas() As Boolean
        Return (IsError OrElse Has = False)
    End Function

    ''' <summary>
    ''' False for an empty value, otherwise the result of the GUID format check.
    ''' </summary>
    Public Function IsGuiId() As Boolean
        If Value.ExEmpty Then Return False
        Return Utility.Util.IsGuid(Value)
    End Function
End Class
