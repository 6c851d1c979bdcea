Imports Utility
Imports Extensions

Public Class CariToServer
    ''' <summary>
    ''' Assigned only inside Start, when POS_CARI_UPDATE succeeds for a server row; otherwise it
    ''' keeps its default of 0, including when Start returns True through the default-customer or
    ''' exact-match paths.
    ''' </summary>
    Public CariId As Long
    ''' <summary>
    ''' Loaded once in the constructor and never reloaded; later steps change Value in memory
    ''' (blanking non-GUID client IDs, switching to the default customer), so IDs written to the
    ''' receipt row only reach Start through a new instance.
    ''' </summary>
    Private ReadOnly _posCari As Result(Of CariInfo)
    Private ReadOnly _posGeciciId As Long
    Private ReadOnly _iptal As Boolean
    ''' <summary>
    ''' Normal receipts read from POS_GECICI; _iptal stays False, so PosClientIdlerBosOlustur also
    ''' writes back to POS_GECICI.
    ''' </summary>
    Public Sub New(ByVal posGeciciId As Long)
        _posGeciciId = posGeciciId
        _posCari = PosLocalFisCariBilgileriniGetir("POS_GECICI")
    End Sub


    ''' <summary>
    ''' Reads from POS_GECICI_IPTAL whatever iptal holds, then applies the default-customer fallback
    ''' at once, before Start can run.
    ''' </summary>
    Public Sub New(ByVal posGeciciId As Long, ByVal iptal As Boolean)
        _posGeciciId = posGeciciId
        _iptal = iptal
        _posCari = PosLocalFisCariBilgileriniGetir("POS_GECICI_IPTAL")
        IptalFisindeCariLocaldeYoksaVarsayilanCariYap()
    End Sub

    ''' <summary>
    ''' The table name and receipt ID are concatenated into the query; only the four CariInfo
    ''' columns are read.
    ''' </summary>
    Private Function PosLocalFisCariBilgileriniGetir(ByVal tablo As String) As Result(Of CariInfo)
        Return DataDapper.GetResultLocal(Of CariInfo)("SELECT CARI,CARI_ADRES,CARI_CLIENT_ID ,ADRES_CLIENT_ID FROM " & tablo & " WHERE ID = " & _posGeciciId)
    End Function

    ''' <summary>
    ''' A cancelled receipt whose customer is not already VarsayilanCari is switched to it when CARI
    ''' is 0 or absent from the local CARI table. Example: CARI=42 with no local row 42 gives
    ''' CARI=VarsayilanCari, CARI_ADRES=0 both in the table and in memory.
    ''' </summary>
    Private Sub IptalFisindeCariLocaldeYoksaVarsayilanCariYap()
        If Not IsNothing(_posCari) AndAlso _posCari.Value.CARI <> VarsayilanCari Then
            If _posCari.Value.CARI = 0 OrElse Not HasCariLocal() Then
                DblLocal.SaveRow("UPDATE POS_GECICI_IPTAL SET CARI = " & VarsayilanCari & " , CARI_ADRES = 0 WHERE ID = " & _posGeciciId, True)
                ' Updating the in-memory copy too lets Start's VarsayilanCari check return True
                ' without reloading the row.
                _posCari.Value.CARI = VarsayilanCari
                _posCari.Value.CARI_ADRES = 0
            End If
        End If
    End Sub

    Private Function HasCariLocal() As Boolean
        Return DblLocal.HasResult("SELECT ID FROM CARI WHERE ID =" & _posCari.Value.CARI).Value
    End Function

    ''' <summary>
    ''' Steps run in a fixed order: validate the load, accept the default customer, stop while
    ''' deferred, clear invalid client IDs, create missing IDs, push pending local changes, look the
    ''' customer up on the server, pull it back, then link local to server. True means either an
    ''' exact server match or at least one successful POS_CARI_UPDATE.
    ''' </summary>
    Public Function Start() As Boolean
        If IsNothing(_posCari) OrElse _posCari.IsError Then
            Return False
        End If

        ' The default customer is never synchronised; it counts as success.
        If _posCari.Value.CARI = VarsayilanCari Then
            Return True
        End If

        ' Ertele puts a cache entry under this receipt's key; until it is gone every Start returns
        ' False without touching either database.
        If ErtelenmisMi().Value Then
            Return False
        End If

        ' Non-GUID values are blanked so the empty check below treats them the same as missing
        ' ones.
        If Not Util.IsGuid(_posCari.Value.CARI_CLIENT_ID) Then
            _posCari.Value.CARI_CLIENT_ID = String.Empty
        End If
        If Not Util.IsGuid(_posCari.Value.ADRES_CLIENT_ID) Then
            _posCari.Value.ADRES_CLIENT_ID = String.Empty
        End If

        ' When either ID is missing, PosClientIdlerBosOlustur writes IDs or an address to the
        ' receipt row and this run returns False; a later instance picks those values up.
        If _posCari.Value.CARI_CLIENT_ID.ExEmpty OrElse _posCari.Value.ADRES_CLIENT_ID.ExEmpty Then
            PosClientIdlerBosOlustur()
            Return False
        End If

        ' Pending local changes must reach the server before GET_POS_CARI, or the lookup by client
        ' ID can find nothing.
        If Not SaveCari() Then
            Return False
        End If

        ' Looked up by the customer's client ID with a 120 timeout; several rows may come back and
        ' each is handled in the loop below.
        Dim posCariServer = DataDapper.GetListServer(Of CariInfo)("EXEC GET_POS_CARI @CARI_CLIENT_ID ='" & _posCari.Value.CARI_CLIENT_ID & "'", False, 120, "SERVER")
        If IsNothing(posCariServer) OrElse posCariServer.Count = 0 Then
            Return False
        End If

        Dim basarili As Boolean
        ' Only a fully populated local record leads to the first server row's customer being
        ' pulled into the local store before the rows are compared.
        If _posCari.Value.IsNotEmpty Then
            Using dataLayer As New ServerDataLayer
                dataLayer.ServerdanAlCari(posCariServer.Item(0).CARI)
                'CARI ADRES VE PERAKENDE SERVERDAN CEKILSIN
                AnaFrm.TimmerGonger.Interval = 1
            End Using
        Else
            GetLog("CariToServer").WriteError(_posGeciciId & " : LOCAL CARI PROBLEMI")
            Return False
        End If

        ' The first server row equal to the local record ends the loop with True; each differing
        ' valid row runs its own POS_CARI_UPDATE, so the last successful one decides CariId.
        For Each serverCari In posCariServer
            If serverCari.IsNotEmpty Then
                ' Numeric IDs must match exactly; client IDs are compared after trimming.
                If serverCari.IsEquals(_posCari.Value) Then
                    LocalCariPerakendeleriSil()
                    Return True
                Else
                    ' Both the local and server IDs are passed so the procedure gets the
                    ' local-to-server pairing.
                    Dim strUpdate As String = "POS_CARI_UPDATE
		                 @LOCAL_CARI_ID=" & _posCari.Value.CARI & ",
		                 @LOCAL_CARI_ADRES_ID =" & _posCari.Value.CARI_ADRES & ",
		                 @LOCAL_CARI_CLIENT_ID='" & _posCari.Value.CARI_CLIENT_ID & "',
		                 @LOCAL_CARI_ADRES_CLIENT_ID='" & _posCari.Value.ADRES_CLIENT_ID & "',
		                 @SERVER_CARI_ID =" & serverCari.CARI & ",
		                 @SERVER_CARI_ADRES_ID =" & serverCari.CARI_ADRES & ",
		                 @SERVER_CARI_CLIENT_ID = '" & serverCari.CARI_CLIENT_ID & "',
		                 @SERVER_CARI_ADRES_CLIENT_ID ='" & serverCari.ADRES_CLIENT_ID & "'"
                    Dim sonuc = DblLocal.SaveRow(strUpdate, True)
                    If sonuc Then
                        CariId = serverCari.CARI
                        basarili = True
                    End If
                End If
            Else
                GetLog("CariToServer").WriteError(_posGeciciId & " : SERVER CARI PROBLEMI")
            End If
        Next
        ' False when no server row matched and every update failed or was skipped.
        Return basarili
    End Function

    ''' <summary>
    ''' A server query error aborts with nothing written. A receipt without an address only has its
    ''' address filled in this pass; otherwise IDs are created on the server when the customer
    ''' exists there, else locally. The final log line is written even if the chosen path exited
    ''' early.
    ''' </summary>
    Private Sub PosClientIdlerBosOlustur()
        Dim islem As ResultBool
        islem = DblServer.Has("SELECT TOP 1 CLIENT_ID FROM CARI  WHERE ID = " & _posCari.Value.CARI)
        If islem.IsError Then Exit Sub

        Dim tablo As String = "POS_GECICI"
        If _iptal Then tablo = "POS_GECICI_IPTAL"
        If _posCari.Value.CARI_ADRES = 0 Then
            PosGecicideAdresYokCaridenAlPosgeciciyeYaz(tablo)
            Exit Sub
        End If


        If islem.Value Then 'serverda var
            ClientIdleriServerdaOlustur(tablo)
        Else
            ClientIdleriLocaldeOlustur(tablo)
        End If
        GetLog("CariToServer").WriteError(_posGeciciId & " : CLIENT_ID BOSTU")
    End Sub

    Private Sub PosGecicideAdresYokCaridenAlPosgeciciyeYaz(ByVal tablo As String)
        ' The correlated subquery takes the first CARI_ADRES row the local database returns for
        ' the receipt's own customer; client IDs are left for the next run.
        DblLocal.SaveRow("UPDATE " & tablo & " SET CARI_ADRES=(SELECT TOP 1 ID FROM CARI_ADRES WHERE CARI=" & tablo & ".CARI) WHERE ID=" & _posGeciciId, True)
        GetLog("CariToServer").WriteError(_posGeciciId & " : CARI ADRESI BOSTU")
    End Sub

    ''' <summary>
    ''' The server's client IDs win: a missing one is replaced by a new GUID on the server and a
    ''' SEQUNCES_DEGISIKLIK row is added, then both IDs are copied into the receipt row.
    ''' </summary>
    Private Sub ClientIdleriServerdaOlustur(ByVal tablo As String)
        Dim sonucCari = DblServer.GetClientId("SELECT TOP 1 CLIENT_ID FROM CARI  WHERE ID = " & _posCari.Value.CARI)
        If sonucCari.IsErrorOrNotHas Then Exit Sub

        If Not sonucCari.IsGuiId Then
            sonucCari.Value = GetGuid()
            ' If the GUID cannot be saved the receipt is left untouched; the change row is
            ' inserted only after a successful update.
            If Not DblServer.SaveRow("UPDATE CARI SET CLIENT_ID ='" & sonucCari.Value & "' WHERE ID=" & _posCari.Value.CARI, True) Then Exit Sub
            DblServer.SaveRow(AddSequencesDegisiklik(_posCari.Value.CARI, "CARI"), True)
        End If

        Dim sonucAdres = DblServer.GetClientId("SELECT TOP 1 CLIENT_ID FROM CARI_ADRES WHERE CARI = " & _posCari.Value.CARI & " AND ID = " & _posCari.Value.CARI_ADRES)
        ' Without a matching server address, the receipt's address goes to 0, so the next run
        ' takes the address-fill path at the top of PosClientIdlerBosOlustur.
        If sonucAdres.IsErrorOrNotHas Then
            DblLocal.SaveRow("UPDATE " & tablo & " SET CARI_ADRES = 0 WHERE ID=" & _posGeciciId, True)
            Exit Sub
        End If
        If Not sonucAdres.IsGuiId Then
            sonucAdres.Value = GetGuid()
            If Not DblServer.SaveRow("UPDATE CARI_ADRES SET CLIENT_ID ='" & sonucAdres.Value & "' WHERE CARI = " & _posCari.Value.CARI & " AND ID=" & _posCari.Value.CARI_ADRES, True) Then Exit Sub
            DblServer.SaveRow(AddSequencesDegisiklik(_posCari.Value.CARI_ADRES, "CARI_ADRES"), True)
        End If

        Dim update As String
        update = "UPDATE " & tablo & " SET CARI_CLIENT_ID  = '" & sonucCari.Value & "',ADRES_CLIENT_ID = '" & sonucAdres.Value & "' WHERE ID = " & _posGeciciId
        DblLocal.SaveRow(update, True)
    End Sub

    ''' <summary>
    ''' Same pattern as the server path, but against the local tables and without
    ''' SEQUNCES_DEGISIKLIK rows. A customer missing locally as well defers the receipt; a query
    ''' error just exits, so the next Start retries.
    ''' </summary>
    Private Sub ClientIdleriLocaldeOlustur(ByVal tablo As String)
        Dim sonucCari = DblLocal.GetClientId("SELECT TOP 1 CLIENT_ID FROM CARI  WHERE ID = " & _posCari.Value.CARI)
        If sonucCari.IsErrorOrNotHas Then
            If Not sonucCari.Has Then
                Dim mesaj As String = _posCari.Value.CARI & " : CARI LOCALDA/SERVARDA YOKTU ****** ERTELENDI ******"
                Ertele(mesaj)
                GetLog("CariToServer").WriteError(mesaj)
            End If
            Exit Sub
        End If


        If Not sonucCari.IsGuiId Then
            sonucCari.Value = GetGuid()
            If Not DblLocal.SaveRow("UPDATE CARI SET CLIENT_ID ='" & sonucCari.Value & "' WHERE ID=" & _posCari.Value.CARI, True) Then Exit Sub
        End If

        Dim sonucAdres = DblLocal.GetClientId("SELECT TOP 1 CLIENT_ID FROM CARI_ADRES WHERE CARI = " & _posCari.Value.CARI & " AND ID = " & _posCari.Value.CARI_ADRES)
        ' A missing local address is only logged; the receipt's address is not reset here, unlike
        ' the server path.
        If sonucAdres.IsErrorOrNotHas Then
            If Not sonucAdres.Has Then
                GetLog("CariToServer").WriteError(_posCari.Value.CARI_ADRES & " : CARI_ADRES LOCALDA YOK")
            End If
            Exit Sub
        End If

        If Not sonucAdres.IsGuiId Then
            sonucAdres.Value = GetGuid()
            If Not DblLocal.SaveRow("UPDATE CARI_ADRES SET CLIENT_ID ='" & sonucAdres.Value & "' WHERE CARI = " & _posCari.Value.CARI & " AND ID = " & _posCari.Value.CARI_ADRES, True) Then Exit Sub
        End If

        Dim update = "UPDATE " & tablo & " SET CARI_CLIENT_ID  = '" & sonucCari.Value & "',ADRES_CLIENT_ID = '" & sonucAdres.Value & "' WHERE ID = " & _posGeciciId
        DblLocal.SaveRow(update, True)

    End Sub

    ''' <summary>
    ''' Only builds the SQL, with ISLEM fixed at 2 and the current Kullanici and PcId; the caller
    ''' executes it.
    ''' </summary>
    Private Function AddSequencesDegisiklik(ByVal id As Long, ByVal tablo As String) As String
        Dim strQuery = "INSERT INTO SEQUNCES_DEGISIKLIK (SEQUNCES,ISLEM,KULLANICI,KOD_PC,TABLO)" &
            "VALUES(" & id & ",2," & Kullanici & "," & PcId & ",'" & tablo & "')"
        Return strQuery
    End Function

    ''' <summary>
    ''' Removes this customer's local CARI_PERAKENDE rows whose ID exceeds 8000000000000000000, the
    ''' same threshold above which GetDataValue zeroes IDs before sending.
    ''' </summary>
    Private Sub LocalCariPerakendeleriSil()
        DblLocal.SaveRow("DELETE FROM CARI_PERAKENDE WHERE ID > " & 8000000000000000000 & " AND CARI=" & _posCari.Value.CARI, True)
    End Sub

    ''' <summary>
    ''' When sending is needed, the CARI rows (required), active CARI_ADRES rows and CARI_PERAKENDE
    ''' rows form one list for CariLocalToServer. The pending entry is deleted only if saving
    ''' reports no error. When nothing needs sending the result is True.
    ''' </summary>
    Private Function SaveCari() As Boolean
        Dim sonuc = CariServeralGonderilecekmi()
        If sonuc.IsError Then Return False
        If sonuc.ServereGonderilecek Then
            ' ServerdeVar decides whether GetDataValue keeps local IDs or zeroes them.
            Dim dataValue = GetDataValue("CARI", "ID", sonuc.ServerdeVar)
            If IsNothing(dataValue) OrElse dataValue.Count <= 0 Then
                Return False
            End If

            Dim aList As New ArrayList
            aList.AddRange(dataValue)

            Dim cariAdresDv = GetDataValue("CARI_ADRES", "CARI", sonuc.ServerdeVar)
            If Not IsNothing(cariAdresDv) AndAlso cariAdresDv.Count > 0 Then
                aList.AddRange(cariAdresDv)
            End If

            Dim cariPerakendeDv = GetDataValue("CARI_PERAKENDE", "CARI", sonuc.ServerdeVar)
            If Not IsNothing(cariPerakendeDv) AndAlso cariPerakendeDv.Count > 0 Then
                aList.AddRange(cariPerakendeDv)
            End If

            Using dataLayer As New ServerDataLayer
                dataLayer.CariLocalToServer(aList)
                If Not dataLayer.KayitDurumu.Hatavarmi Then
                    CariyiServeraGonderileceklerdenSil()
                End If
                Return Not dataLayer.KayitDurumu.Hatavarmi
            End Using
        End If
        Return True
    End Function

    Private Sub CariyiServeraGonderileceklerdenSil()
        DblLocal.SaveRow("DELETE FROM SERVERE_GONCERILECEK_CARI WHERE CARI=" & _posCari.Value.CARI, True)
    End Sub

    ''' <summary>
    ''' Sending is needed when a pending row exists locally or the client ID is absent on the
    ''' server. Example: no pending row and no server match give ServereGonderilecek=True,
    ''' ServerdeVar=False. A server query error gives IsError=True.
    ''' </summary>
    Private Function CariServeralGonderilecekmi() As ServerResult
        Dim sonuc As New ServerResult
        sonuc.ServereGonderilecek = DblLocal.HasResult("SELECT ID FROM SERVERE_GONCERILECEK_CARI WHERE CARI=" & _posCari.Value.CARI).Value
        Dim serverdevarmi As ResultBool = DblServer.Has("SELECT ID FROM CARI WHERE CLIENT_ID='" & _posCari.Value.CARI_CLIENT_ID & "'")
        If serverdevarmi.IsError Then
            sonuc.ServereGonderilecek = False
            sonuc.ServerdeVar = False
            sonuc.IsError = True
            Return sonuc
        End If

        If Not sonuc.ServereGonderilecek AndAlso Not serverdevarmi.Value Then
            sonuc.ServereGonderilecek = True
        End If

        sonuc.ServerdeVar = serverdevarmi.Value
        Return sonuc
    End Function

    ''' <summary>
    ''' Each local row becomes a Hashtable of only those columns that the local schema lists and
    ''' IsVioColumn rejects. CARI_ADRES is limited to AKTIF = 1. A missing result or any exception
    ''' gives Nothing; zero rows give an empty list.
    ''' </summary>
    Private Function GetDataValue(ByVal tablo As String, ByVal alan As String, ByVal cariServerdeVarmi As Boolean) As List(Of Hashtable)
        Dim query As String
        Try
            query = "SELECT * FROM " & tablo & " WHERE " & alan & "=" & _posCari.Value.CARI
            If tablo = "CARI_ADRES" Then
                query = "SELECT * FROM " & tablo & " WHERE AKTIF = 1 AND " & alan & "=" & _posCari.Value.CARI
            End If


            Using result As ResultDataTable = DblLocal.GetDataTable(query)
                If result.NotNothing Then
                    Dim Hashtables As New List(Of Hashtable)
                    For Row As Integer = 0 To result.Value.Rows.Count - 1
                        Dim Hashtable As Hashtable = New Hashtable
                        ' The schema is fetched again for every row.
                        Dim tabloSchema As IList(Of SchemaType) = Schema.GetSchemaLocal(tablo)
                        For Col As Integer = 0 To result.Value.Columns.Count - 1
                            'tablodaki alan serverda varsa - sadece aldigim tabloun alanlarlarinidaldan POSte istenmeyen bir alan geldiyse onu almasin
                            Dim colName As String = result.Value.Columns.Item(Col).ColumnName

                            Dim degerLocal = result.Value.Rows(Row)(Col)

                            If tabloSchema.Any(Function(schemaType) schemaType.COLUMN_NAME = colName) AndAlso Not DataUtil.IsVioColumn(colName) Then Hashtable.Add(colName, degerLocal)

                        Next
                        ' A customer unknown to the server is sent with ID 0 in every row, e.g. ID
                        ' 15 becomes 0.
                        If Not cariServerdeVarmi AndAlso Hashtable.Contains("ID") Then
                            Hashtable.Item("ID") = 0
                        End If
                        ' IDs above the threshold are zeroed even when the server already has the
                        ' customer; a missing or unconvertible ID counts as 0 and is kept.
                        If Clng_(Hashtable.Item("ID"), 0) > 8000000000000000000 Then Hashtable.Item("ID") = 0

                        'cari kartino serverda varsa gonderme local baskasinakapmis olabilir
                        If tablo = "CARI_PERAKENDE" Then
                            ' KARTNO is sent only when the server confirms no row has that card
                            ' number; a match or a failed check both drop it.
                            If Hashtable.Contains("KARTNO") Then
                                Dim islemServer As ResultBool = DblServer.Has("SELECT KARTNO FROM CARI_PERAKENDE WHERE KARTNO = '" & Hashtable.Item("KARTNO").ToString.Replace("'", "''") & "'")
                                If Not islemServer.IsError AndAlso islemServer.Value Then
                                    Hashtable.Remove("KARTNO")
                                ElseIf islemServer.IsError Then
                                    Hashtable.Remove("KARTNO")
                                End If
                            End If
                        End If

                        ' Every row's CARI value is replaced by the literal FOREGEN_KEY, so the
                        ' local customer ID is not sent in these rows.
                        If Hashtable.Contains("CARI") Then Hashtable.Item("CARI") = "FOREGEN_KEY"

                        ' Every row is tagged with IS = S and its source table before being added
                        ' to the list.
                        Hashtable.Add("IS", "S")
                        Hashtable.Add("TABLO", tablo)

                        Hashtables.Add(Hashtable)
                    Next
                    Return Hashtables
                End If
                Return Nothing
            End Using

        Catch ex As Exception
            GetLog(GetType(CariToServer).ToString).WriteError("GetDataValue", ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The key contains the receipt ID, so a deferral blocks only this receipt and not other
    ''' receipts of the same customer.
    ''' </summary>
    Private Function GetKey() As String
        Return "CariToServer / " & _posGeciciId
    End Function

    Private Sub Ertele(ByVal mesaj As String)
        ' The message is stored under the receipt key with 60 as the Cache.Add lifetime argument.
        Cache.Add(GetKey(), mesaj, 60)
    End Sub

    ''' <summary>
    ''' Returns True with the stored message while a cache entry exists, otherwise False.
    ''' </summary>
    Private Function ErtelenmisMi() As ResulBoolen
        Dim item = Cache.GetCache(GetKey)
        If Not IsNothing(item) Then
            Dim deger As New ResulBoolen
            deger.Value = True
            deger.ErrorMessage = item.Value.ToString
            Return deger
        End If
        Return New ResulBoolen With {.Value = False}
    End Function

End Class

Class CariInfo
    Public CARI As Long
    Public CARI_ADRES As Long
    Public CARI_CLIENT_ID As String = String.Empty
    Public ADRES_CLIENT_ID As String = String.Empty

    Public Function IsNotEmpty() As Boolean
        ' All four fields are required, so a record with CARI_ADRES = 0 or a blank client ID never
        ' counts as populated.
        Return CARI > 0 AndAlso CARI_ADRES > 0 AndAlso CARI_CLIENT_ID.ExNotEmpty AndAlso ADRES_CLIENT_ID.ExNotEmpty
    End Function

    Public Function IsEquals(ByVal other As CariInfo) As Boolean
        Return CARI = other.CARI AndAlso
            CARI_ADRES = other.CARI_ADRES AndAlso
            CARI_CLIENT_ID.Trim = other.CARI_CLIENT_ID.Trim AndAlso
            ADRES_CLIENT_ID.Trim = other.ADRES_CLIENT_ID.Trim
    End Function

End Class


Class ServerResult
    Public ServerdeVar As Boolean
    Public ServereGonderilecek As Boolean
    Public IsError As Boolean
End Class

Public Class RestulClientId
    Public Has As Boolean
    Public Value As String = String.Empty
    Public IsError As Boolean

    ''' <summary>
    ''' True for a failed query or a query that found no row.
    ''' </summary>
    Public Function IsErrorOrNotHas() As Boolean
        Return IsError OrElse Not Has
    End Function

    ''' <summary>
    ''' An empty value is rejected before Util.IsGuid is called.
    ''' </summary>
    Public Function IsGuiId() As Boolean
        If Value.ExEmpty Then Return False
        Return Util.IsGuid(Value)
    End Function
End Class
