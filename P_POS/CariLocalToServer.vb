' Synchronizes one POS record's customer with the server database and writes the resulting server
' IDs back to the local database. The constructor reads the customer and address references from
' POS_GECICI, or from POS_GECICI_IPTAL when iptal is True, and resolves them to local ID/CLIENT_ID
' pairs. One of Start, StartFinans or StartIptal must then be called. Each returns True for
' Sabitler.VarsayilanCari without syncing, and otherwise runs CariToServer. CariToServer finds the
' customer on the server by ID or CLIENT_ID, uploads the marked local rows through
' ServerDataLayer, and records the mapping through CariIdSetLocalData.
Imports System.Data.SqlClient
Imports System.ServiceModel
Imports Newtonsoft.Json

Public Class CariLocalToServer

    ''' <summary>
    ''' Set by CariToServer once the customer is found on the server; Nothing until then.
    ''' </summary>
    Dim _serverCari As IdClientId
    ReadOnly _posGecici As Long
    ''' <summary>
    ''' Holds the POS row's raw customer and address IDs plus their resolved local pairs; Nothing
    ''' when the POS row is missing.
    ''' </summary>
    ReadOnly _localCari As LocalCari

    Public ReadOnly Property Cari As IdClientId
        Get
            Return _serverCari
        End Get
    End Property

    Public Sub New(posgecici As Long, iptal As Boolean)
        _posGecici = posgecici
        If (Not iptal) Then
            ' Only the raw IDs come from the POS row; LocalCari.Cari and CariAdres are filled by
            ' the lookups below.
            _localCari = DataDapper.GetValue(Of LocalCari)("SELECT CARI AS PosCari , CARI_ADRES As PosAdres FROM POS_GECICI WHERE ID=" & _posGecici)

            If (Not IsNothing(_localCari)) Then
                _localCari.Cari = DataDapper.GetValue(Of IdClientId)("SELECT ID As Id , CLIENT_ID As ClientId FROM CARI WHERE ID=" & _localCari.PosCari)

                ' The address is resolved only for a customer that exists locally and is not
                ' Sabitler.VarsayilanCari; otherwise CariAdres stays Nothing. Start and
                ' StartFinans return before reaching it in those cases.
                If (Not IsNothing(_localCari.Cari) AndAlso _localCari.Cari.Id <> Sabitler.VarsayilanCari) Then


                    If (_localCari.PosAdres > 0) Then
                        _localCari.CariAdres = DataDapper.GetValue(Of IdClientId)("SELECT ID As Id , CLIENT_ID As ClientId FROM CARI_ADRES WHERE ID=" & _localCari.PosAdres)
                    Else
                        ' A PosAdres of 0 or less means no address, so an empty pair with Id 0 is
                        ' used. Later code can then still read CariAdres.Id and ClientId.
                        _localCari.CariAdres = New IdClientId With {.Id = 0, .ClientId = ""}
                    End If

                End If
            End If
        Else
            ' Cancelled rows are read without an address column, so CariAdres is always the empty
            ' pair with Id 0 here.
            _localCari = DataDapper.GetValue(Of LocalCari)("SELECT CARI AS PosCari FROM POS_GECICI_IPTAL WHERE ID=" & _posGecici)
            If (Not IsNothing(_localCari)) Then
                _localCari.Cari = DataDapper.GetValue(Of IdClientId)("SELECT ID As Id , CLIENT_ID As ClientId FROM CARI WHERE ID=" & _localCari.PosCari)
                _localCari.CariAdres = New IdClientId With {.Id = 0, .ClientId = ""}
            End If
        End If
    End Sub

#Region "START"

    Public Function Start() As Boolean
        Try

            If (IsNothing(_localCari) OrElse IsNothing(_localCari.Cari)) Then
                Return False
            End If

            ' Ids of 0 or less never go to the server, and Sabitler.VarsayilanCari counts as
            ' success without any sync.
            If (_localCari.Cari.Id <= 0) Then
                Return False
            End If

            If (_localCari.Cari.Id = Sabitler.VarsayilanCari) Then
                Return True
            End If
            Return CariToServer(False)
        Catch ex As Exception
            Sabitler.GetLog(GetType(CariLocalToServer).ToString()).WriteError("Start", ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same checks as Start, but CariToServer(True) skips the server address lookup and passes the
    ''' local address pair unchanged.
    ''' </summary>
    Public Function StartFinans() As Boolean
        Try
            If (IsNothing(_localCari) OrElse IsNothing(_localCari.Cari)) Then
                Return False
            End If

            If (_localCari.Cari.Id <= 0) Then
                Return False
            End If

            If (_localCari.Cari.Id = Sabitler.VarsayilanCari) Then
                Return True
            End If

            Return CariToServer(True)
        Catch ex As Exception
            Sabitler.GetLog(GetType(CariLocalToServer).ToString()).WriteError("Start Finans", ex)
            Return False
        End Try
    End Function

    Public Function StartIptal() As Boolean
        Try
            If (IsNothing(_localCari) OrElse IsNothing(_localCari.Cari)) Then
                Return False
            End If

            ' Checks PosCari, the ID stored on the cancelled POS row, rather than the ID read back
            ' from CARI. The CARI lookup must still have succeeded.
            If (_localCari.PosCari <= 0) Then
                Return False
            End If

            If (_localCari.PosCari = Sabitler.VarsayilanCari) Then
                Return True
            End If

            Return CariToServer(False)
        Catch ex As Exception
            Sabitler.GetLog(GetType(CariLocalToServer).ToString()).WriteError("Start Iptal", ex)
            Return False
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Returns False on a server query error, a failed upload, or an empty CARI read. Returns True
    ''' when nothing is marked for upload.
    ''' </summary>
    Private Function CariToServer(finansIslemi As Boolean) As Boolean
        Dim serverResult = DataDapper.GetResultServer(Of IdClientId)("SELECT ID As Id , CLIENT_ID As ClientId  FROM CARI WHERE ID=" & _localCari.Cari.Id)
        If (serverResult.IsError) Then
            Return False
        Else
            ' Not found by ID, so the customer is matched on the server by its CLIENT_ID instead.
            If (serverResult.IsNullValue) Then
                serverResult = DataDapper.GetResultServer(Of IdClientId)("SELECT ID As Id , CLIENT_ID As ClientId  FROM CARI WHERE ISNULL(CLIENT_ID,'')='" & SqlMetin(_localCari.Cari.ClientId) & "'")
                If (serverResult.IsError) Then
                    Return False
                Else
                    If (Not serverResult.IsNullValue) Then
                        _serverCari = serverResult.Value

                        ' A CLIENT_ID match with a positive Id only remaps the local IDs, with no
                        ' upload. Any other result falls through to the upload check below.
                        If (_serverCari.Id > 0) Then

                            If (Not finansIslemi) Then
                                Dim serverAdres = _localCari.CariAdres
                                ' When ExEmpty holds for the local address CLIENT_ID, the server
                                ' address is looked up by that CLIENT_ID with '~' removed.
                                ' Otherwise the local pair is passed on.
                                If (_localCari.CariAdres.ClientId.ExEmpty) Then
                                    serverAdres = DataDapper.GetValueServer(Of IdClientId)("SELECT ID As Id , CLIENT_ID As ClientId  FROM CARI_ADRES WHERE ISNULL(CLIENT_ID,'') ='" & _localCari.CariAdres.ClientId.Replace("~", "").Replace("'", "''") & "'")
                                End If

                                Return CariIdSetLocalData(_serverCari, serverAdres)

                            End If
                            Return CariIdSetLocalData(_serverCari, _localCari.CariAdres)
                        End If
                    End If
                End If
            Else
                _serverCari = serverResult.Value
            End If


            ' Uploads only when the customer is marked in SERVERE_GONCERILECEK_CARI. Unmarked
            ' customers reach the final Return True with _serverCari as found.
            If (Sabitler.DblLocal.Has("SELECT ID FROM SERVERE_GONCERILECEK_CARI WHERE CARI=" & _localCari.Cari.Id, False)) Then


                ' The flag tells GetDataValue whether the customer was found on the server; when
                ' it is False, row IDs are zeroed before upload. A missing CARI row gives False,
                ' while empty address or retail lists are simply left out.
                Dim cariList = GetDataValue("CARI", "ID", Not serverResult.IsNullValue)

                If (Not IsNothing(cariList) AndAlso cariList.Count > 0) Then

                    Dim list As New ArrayList
                    list.AddRange(cariList)

                    Dim cariAdresList = GetDataValue("CARI_ADRES", "CARI", Not serverResult.IsNullValue)

                    If (Not IsNothing(cariAdresList) AndAlso cariAdresList.Count > 0) Then
                        list.AddRange(cariAdresList)
                    End If

                    Dim cariPeraketList = GetDataValue("CARI_PERAKENDE", "CARI", Not serverResult.IsNullValue)
                    If (Not IsNothing(cariPeraketList) AndAlso cariPeraketList.Count > 0) Then
                        list.AddRange(cariPeraketList)
                    End If


                    Using server As New ServerDataLayer
                        server.CariLocalToServer(list)

                        If (Not server.KayitDurumu.Hatavarmi) Then
                            ' The marker and the local CARI_PERAKENDE rows whose CLIENT_ID ends in
                            ' '~' are deleted only after a successful upload. After a failure the
                            ' marker stays, so the next call uploads again.
                            Sabitler.DblLocal.SaveRow("DELETE FROM SERVERE_GONCERILECEK_CARI WHERE CARI =" & _localCari.Cari.Id, True)
                            Sabitler.DblLocal.SaveRow("DELETE FROM CARI_PERAKENDE  WHERE CARI = " & _localCari.Cari.Id & " AND  CLIENT_ID LIKE '%~'", True)

                            If (serverResult.IsNullValue) Then

                                ' The customer was not on the server before the upload, so its new
                                ' server ID is read back by CLIENT_ID and mapped locally.
                                _serverCari = DataDapper.GetValueServer(Of IdClientId)("SELECT ID As Id , CLIENT_ID As ClientId  FROM CARI WHERE ISNULL(CLIENT_ID,'') ='" & SqlMetin(_localCari.Cari.ClientId) & "'")
                                If (Not IsNothing(_serverCari)) Then

                                    If (Not finansIslemi) Then

                                        Dim serverAdres = _localCari.CariAdres
                                        If (_localCari.CariAdres.ClientId.ExEmpty) Then
                                            serverAdres = DataDapper.GetValueServer(Of IdClientId)("SELECT ID As Id , CLIENT_ID As ClientId  FROM CARI_ADRES WHERE ISNULL(CLIENT_ID,'') ='" & _localCari.CariAdres.ClientId.Replace("~", "").Replace("'", "''") & "'")
                                        End If

                                        Return CariIdSetLocalData(_serverCari, serverAdres)

                                    End If
                                    Return CariIdSetLocalData(_serverCari, _localCari.CariAdres)

                                End If

                            Else
                                _serverCari = serverResult.Value
                                Return True
                            End If
                        End If
                        ' Reached on an upload error, giving False. Also reached when the
                        ' read-back finds no customer, giving True without a local update.
                        Return Not server.KayitDurumu.Hatavarmi
                    End Using
                Else
                    Return False
                End If
            End If
        End If

        Return True

    End Function


#Region "CARI ID SET LOCAL DATA"

    ''' <summary>
    ''' Returns False without saving when the server customer is missing or has Id 0 or less. Both
    ''' the server and local IDs go to POS_CARI_UPDATE; an address missing on the server goes as 0.
    ''' </summary>
    Private Function CariIdSetLocalData(serverCari As IdClientId, serverCariAdres As IdClientId) As Boolean

        If Not IsNothing(serverCari) AndAlso serverCari.Id > 0 Then
            Return Sabitler.DblLocal.SaveRow("EXEC POS_CARI_UPDATE @POS_CECICI=" & _posGecici & ",
	                                           @SERVER_CARI_ID=" & serverCari.Id & ",
						                       @SERVER_ADRES_ID=" & If(serverCariAdres?.Id, 0) & " ,
						                       @LOCAL_CARI_ID=" & _localCari.Cari.Id & ",
						                       @LOCAL_CARI_ADRES_ID=" & _localCari.CariAdres.Id & ", 
						                       @LOCAL_CARI_CLIENT='" & SqlMetin(_localCari.Cari.ClientId) & "',
						                       @LOCAL_CARI_ADRES_CLIENT='" & _localCari.CariAdres.ClientId.Replace("~", "").Replace("'", "''") & "'", True)

        End If
        Return False
    End Function
#End Region

    ''' <summary>
    ''' Doubles single quotes for a SQL literal, so a'b becomes a''b; Nothing becomes an empty
    ''' string.
    ''' </summary>
    Private Shared Function SqlMetin(deger As String) As String
        If IsNothing(deger) Then
            Return ""
        End If
        Return deger.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Builds one Hashtable per local row of tablo whose alan column equals the local customer ID,
    ''' in the form passed to ServerDataLayer.CariLocalToServer. Returns an empty list when no rows
    ''' match, and Nothing when the read fails or throws.
    ''' </summary>
    Private Function GetDataValue(tablo As String, alan As String, cariServerdeVarmi As Boolean) As List(Of Hashtable)
        Try
            Using dt = Sabitler.DblLocal.GetDataTable("SELECT * FROM " & tablo & " WHERE " & alan & "=" & _localCari.Cari.Id)
                If dt.NotNothing Then
                    Dim hataList As New List(Of Hashtable)
                    For i = 0 To dt.Value.Rows.Count - 1
                        Dim data As New Hashtable()

                        Dim schemaListesi = Schema.GetSchemaLocal(tablo)
                        For c = 0 To dt.Value.Columns.Count - 1
                            Dim column = dt.Value.Columns(c).ColumnName
                            Dim cellValue = dt.Value.Rows(i)(c)

                            ' Copies only columns listed in the local schema that
                            ' DataUtil.IsVioColumn does not report.
                            If schemaListesi.Any(Function(schemaType) schemaType.COLUMN_NAME = column) Then
                                If (Not DataUtil.IsVioColumn(column)) Then
                                    data.Add(column, cellValue)
                                End If

                            End If

                        Next

                        If (Not cariServerdeVarmi) Then
                            If data.Contains("ID") Then
                                data("ID") = 0
                            End If
                        End If

                        If (data.Contains("CARI")) Then
                            ' The customer link is sent as the text FOREGEN_KEY instead of the
                            ' local customer ID.
                            data("CARI") = "FOREGEN_KEY"
                        End If

                        If (data.Contains("CLIENT_ID")) Then
                            ' Client IDs are sent without '~', the same stripped form used in the
                            ' CLIENT_ID lookups in CariToServer.
                            data("CLIENT_ID") = data("CLIENT_ID").ToString().Replace("~", "")
                        End If

                        ' Each row is tagged with IS = S and with its source table name in TABLO.
                        data.Add("IS", "S")
                        data.Add("TABLO", tablo)

                        hataList.Add(data)
                    Next
                    Return hataList
                End If

                Return Nothing
            End Using
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
End Class
