' Sends sales documents to an e-document integrator through the shared HttpSuper client and reads
' their statuses back into the local database. Each public send or query first checks the cached
' _hasConnection flag and runs TestConnection when it is false. A send then builds XML through
' CreateXml, blocks on the asynchronous HTTP call and maps the reply into an EbelgeDonus. Erteleme
' records the success or fatal outcome of each document, and SendFatura and SendArsiv return a
' result it already holds before doing anything else. Status polling splits entries by document
' type, skips UUIDs held in Cache, and writes each mapped code to POS_GECICI_EGONDER and
' POS_GECICI. General exceptions caught in the send and status methods re-run TestConnection, so
' the flag follows the real link state.
Imports System.Threading.Tasks
Imports EFaturaUtil
Imports Extensions
Imports log4net
Imports Utility
Imports Utility.Enumlar
Imports System.Collections.Generic

Public Class Super
    Implements IEfatura

#Region "fields"

    ''' <summary>
    ''' Holds the single instance. It is created lazily from the sender passed to the first
    ''' GetInstance call.
    ''' </summary>
    Private Shared Lazy As Lazy(Of Super)

    ''' <summary>
    ''' Sender settings passed to every HttpSuper call and to CreateXml. They are fixed for the life
    ''' of the instance.
    ''' </summary>
    Private ReadOnly _gonderici As GondericiInfo
    ''' <summary>
    ''' Cached link state shared by all methods. It starts False, so the first call of any public
    ''' method runs TestConnection. It stays True until a caught general exception makes
    ''' TestConnection run again and find the link down.
    ''' </summary>
    Private _hasConnection As Boolean = False

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Once Lazy exists, the gonderici argument of later calls is ignored. Every caller gets the
    ''' instance built with the sender from the first call.
    ''' </summary>
    Public Shared Function GetInstance(gonderici As GondericiInfo) As IEfatura
        If IsNothing(Lazy) Then
            Lazy = New Lazy(Of Super)(Function() New Super(gonderici))
        End If
        Return Lazy.Value
    End Function

    Private Sub New(gonderici As GondericiInfo)
        _gonderici = gonderici
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' The link counts as up only when the archive test call returns a non-empty string that
    ''' contains "File". Any other reply, or any exception, sets the flag to False, and an exception
    ''' is also logged.
    ''' </summary>
    Private Sub TestConnection()
        Try
            Dim response = Task.Run(Async Function()
                                        Return Await EFaturaUtil.HttpSuper.GetInstance.ArchivevTest()
                                    End Function)
            If response.IsFaulted AndAlso response.Exception IsNot Nothing Then
                Throw response.Exception
            End If
            ' Result blocks until the HTTP call finishes. If the task faulted, reading it throws,
            ' and the Catch below handles that.
            Dim data = response.Result

            If data.ExNotEmpty AndAlso data.Contains("File") Then
                _hasConnection = True
            Else
                _hasConnection = False
            End If
        Catch ex As Exception
            _hasConnection = False
            Sabitler.HataYaz.Log(ex, "Supet/Test" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Flow: stored outcome, then connection check, then XML build, then send, then mapping of the
    ''' reply. A null reply falls back to a lookup by the UUID of the generated XML.
    ''' </summary>
    Public Function SendFatura(fis As Long, firmaAlias As String) As EbelgeDonus Implements IEfatura.SendFatura

        Dim result As New EbelgeDonus



        ' A non-Nothing value means Erteleme already holds an outcome for this receipt. That
        ' outcome is returned unchanged and nothing is resent.
        Dim has = Erteleme.GetInstance.Has(fis)

        If Not IsNothing(has) Then
            Return has
        End If

        ' The flag is tested a second time after TestConnection. Only a failed retest returns the
        ' connection error text, with code -1, in Uid.
        If Not _hasConnection Then
            TestConnection()
            If Not _hasConnection Then
                result.ErrorCode = -1
                result.Uid = "Entegratör bağlantı hatası"
                Return result
            End If
        End If

        Try
            Dim xml As XmlDonus = CreateXml.GetInstance.Fatura(fis, _gonderici)
            If Not IsNothing(xml) AndAlso Not IsNothing(xml.Xml) Then

                Dim response = Task.Run(Async Function()
                                            Return Await EFaturaUtil.HttpSuper.GetInstance.InvoiceSend(_gonderici, xml, firmaAlias)
                                        End Function)
                If response.IsFaulted AndAlso response.Exception IsNot Nothing Then
                    Throw response.Exception
                End If

                Dim sonuc = response.Result
                If Not IsNothing(sonuc) Then


                    ' These fields are filled before IsSucces is checked, so a failed send still
                    ' carries any invoice id, UUID and document URL the service returned. Only Uid
                    ' and ErrorCode are overwritten below.
                    result.BelgeNo = If(Not IsNothing(sonuc.invoiceId), sonuc.invoiceId, "")
                    result.Uid = If(Not IsNothing(sonuc.invoiceUUID), sonuc.invoiceUUID, "")
                    result.ErrorCode = 0

                    result.DocumentUrl = sonuc.documentUrl

                    If sonuc.IsSucces Then
                        'BASARILI

                        EUtil.UpdateFinans(result, fis)

                        Erteleme.GetInstance.Succes(fis, result)
                    Else
                        result.Uid = sonuc.GetErrorMessage()
                        result.ErrorCode = -1

                        Erteleme.GetInstance.Fatal(fis, sonuc.statusDescription)
                    End If
                Else

                    ' With no reply, the invoice may still have reached the service.
                    ' CheckUidInvoice queries it by the UUID of the XML, and its result is used
                    ' only when it found a document number, shown by ErrorCode 0.
                    Dim rs = CheckUidInvoice(xml.Uid, fis)
                    If rs.ErrorCode = 0 Then
                        result = rs
                    Else
                        result.Uid = "Entegratör yanıt vermedi"
                        result.ErrorCode = -1
                    End If
                End If
            Else
                result.Hata("Xml oluşturulamadı")
            End If

        Catch ue As UtilityException
            ' When Beklet is set, the exception is also stored in Erteleme as a fatal outcome for
            ' the receipt. Otherwise it is only logged and returned.
            If ue.Beklet Then
                Erteleme.GetInstance.Fatal(fis, ue)
                Sabitler.HataYaz.Log(ue, "Super/SendFatura/")
                result.Hata(ue.Message)
            Else
                Sabitler.HataYaz.Log(ue, "Super/SendFatura/")
                result.Hata(ue.Message)
            End If

        Catch ex As Exception
            Sabitler.HataYaz.Log(ex, "Super/SendFatura/")
            result.Hata(ex.Message)
            ' An unexpected failure may mean the link dropped. Re-testing updates _hasConnection
            ' before the next call.
            TestConnection()

        End Try

        Return result
    End Function

    ''' <summary>
    ''' Works like SendFatura, but for archive documents. The print type decides whether XML is
    ''' built at all, and the sender's EFis flag picks the endpoint.
    ''' </summary>
    Public Function SendArsiv(fis As Long, belgeBasimTipi As Integer) As EbelgeDonus Implements IEfatura.SendArsiv
        Dim result As New EbelgeDonus

        Dim has = Erteleme.GetInstance.Has(fis)

        If Not IsNothing(has) Then
            Return has
        End If

        If Not _hasConnection Then
            TestConnection()
            If Not _hasConnection Then
                result.ErrorCode = -1
                result.Uid = "Entegratör bağlantı hatası"
                Return result
            End If
        End If

        Try
            Dim xmlDonus As XmlDonus = Nothing
            ' Only print types 4, 5 and 6 produce archive XML. Any other value shows a message,
            ' and xmlDonus stays Nothing, so the call ends with the XML error below.
            If belgeBasimTipi.In(4, 5, 6) Then
                xmlDonus = CreateXml.GetInstance.Arsiv(fis, _gonderici)
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.BOSGECILEMEZ, "FIS_BASIM_TIPI_BOS", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            End If

            If Not IsNothing(xmlDonus) AndAlso Not IsNothing(xmlDonus.Xml) Then
                Dim response As Task(Of ArchiveSendResult)
                ' The choice between the e-receipt endpoint and the archive endpoint reads EFis
                ' from FactoryFatura's sender, not from _gonderici. Both return an
                ' ArchiveSendResult, so the mapping after it is shared.
                If FactoryFatura.GetInstance.Gonderici.EFis Then
                    response = Task.Run(Async Function()
                                            Return Await EFaturaUtil.HttpSuper.GetInstance.EfisSend(_gonderici, xmlDonus)
                                        End Function)
                Else
                    response = Task.Run(Async Function()
                                            Return Await EFaturaUtil.HttpSuper.GetInstance.ArchivevSend(_gonderici, xmlDonus)
                                        End Function)
                End If


                If response.IsFaulted AndAlso response.Exception IsNot Nothing Then
                    Throw response.Exception
                End If

                Dim sonuc = response.Result
                If Not IsNothing(sonuc) Then


                    result.BelgeNo = If(Not IsNothing(sonuc.invoiceId), sonuc.invoiceId, "")
                    result.Uid = If(Not IsNothing(sonuc.invoiceUUID), sonuc.invoiceUUID, "")
                    result.ErrorCode = 0

                    result.DocumentUrl = sonuc.documentUrl

                    If sonuc.IsSucces Then
                        'BASARILI

                        EUtil.UpdateFinans(result, fis)

                        Erteleme.GetInstance.Succes(fis, result)
                    Else
                        result.Uid = sonuc.GetErrorMessage()
                        result.ErrorCode = -1

                        Erteleme.GetInstance.Fatal(fis, sonuc.statusDescription)
                    End If
                Else

                    ' With no reply, the archive UUID is looked up. That lookup takes the document
                    ' number from documentId, not from invoiceID.
                    Dim rs = CheckUidInvoiceArchive(xmlDonus.Uid, fis)
                    If rs.ErrorCode = 0 Then
                        result = rs
                    Else
                        result.Uid = "Entegratör yanıt vermedi"
                        result.ErrorCode = -1
                    End If
                End If
            Else
                result.Hata("Xml oluşturulamadı")
            End If

        Catch ue As UtilityException
            If ue.Beklet Then
                Erteleme.GetInstance.Fatal(fis, ue)
                Sabitler.HataYaz.Log(ue, "Super/SendFatura/")
                result.Hata(ue.Message)
            Else
                Sabitler.HataYaz.Log(ue, "Super/SendFatura/")
                result.Hata(ue.Message)
            End If

        Catch ex As Exception
            Sabitler.HataYaz.Log(ex, "Super/SendFatura/")
            result.Hata(ex.Message)
            TestConnection()

        End Try

        Return result
    End Function

    ''' <summary>
    ''' Returns KOTROL_EDILEMEDI when the link or the query fails, HAYIR for an id that is not 10 or
    ''' 11 characters long, and EVET or HAYIR from the service's isEInvoiceUser flag. This method
    ''' has no Try, so a faulted query propagates to the caller.
    ''' </summary>
    Public Function EfaturaMuklefimi(vegiNumarasi As String) As ResultEfaturaMukellefimi Implements IEfatura.EfaturaMuklefimi

        Dim result As New ResultEfaturaMukellefimi

        If Not _hasConnection Then
            TestConnection()
            If Not _hasConnection Then
                result.Sonuc = ResultEfaturaMukellefimi.Status.KOTROL_EDILEMEDI
                Return result
            End If
        End If

        ' The length check comes after the connection check. A 9-character number therefore gets
        ' HAYIR only when the link is up, and KOTROL_EDILEMEDI otherwise.
        If Not vegiNumarasi.Length.In(10, 11) Then
            result.Sonuc = ResultEfaturaMukellefimi.Status.HAYIR
            Return result
        End If

        ' Without internet the result is returned with Sonuc left at whatever value the new
        ' ResultEfaturaMukellefimi holds.
        If InternetConnection.GetInstance.IsConnededNet = False Then
            Return result
        End If


        Dim response = Task.Run(Async Function()
                                    Return Await EFaturaUtil.HttpSuper.GetInstance.InvoiceIsCustomer(vegiNumarasi, _gonderici)
                                End Function)

        If response.IsFaulted AndAlso response.Exception IsNot Nothing Then
            Throw response.Exception
        End If

        Dim sonuc = response.Result

        If Not IsNothing(sonuc) AndAlso sonuc.IsSucces Then
            If sonuc.isEInvoiceUser Then
                result.Sonuc = ResultEfaturaMukellefimi.Status.EVET
            Else
                result.Sonuc = ResultEfaturaMukellefimi.Status.HAYIR
            End If
        Else
            result.Sonuc = ResultEfaturaMukellefimi.Status.KOTROL_EDILEMEDI
        End If

        Return result

    End Function

    ''' <summary>
    ''' Entries are split by the document type read from their Uid, and entries of any other type
    ''' are dropped. The archive entries are queried first, then the invoice entries, in the same
    ''' call. The return value is the last item's code, or 0 when there is no connection, nothing
    ''' matched or an exception occurred.
    ''' </summary>
    Public Function GetStatus(values As StatusList) As Integer Implements IEfatura.GetStatus



        If Not _hasConnection Then
            TestConnection()
            If Not _hasConnection Then
                Return 0
            End If
        End If

        Dim ltResult As Integer = 0
        Try

            Dim arsiv As New StatusList
            Dim fatura As New StatusList

            For Each val In values.Values
                ' The type is read from the Uid, and entries are keyed by PosGecici, so later
                ' replies can be matched back to POS_GECICI rows.
                Dim be = GetBelgeTuru.GetBelgeTuru(val.Uid)
                If be = EbelgeTuru.fatura Then
                    fatura.Add(val.PosGecici, val.Uid)
                ElseIf be = EbelgeTuru.arsiv Then
                    arsiv.Add(val.PosGecici, val.Uid)
                End If
            Next

            ' With exactly one entry, the group it landed in is queried and its code returned at
            ' once. If that entry was of another type, neither group has items and 0 is returned.
            If values.Values.Count = 1 Then

                If arsiv.Values.Count > 0 Then
                    Return GetStatusArsive(arsiv)
                ElseIf fatura.Values.Count > 0 Then
                    Return GetStatusInvoice(fatura)
                End If

            Else

                ' Both groups are queried, and the invoice result overwrites the archive one. For
                ' example, one archive entry and one invoice entry return the invoice code.
                If arsiv.Values.Count > 0 Then
                    ltResult = GetStatusArsive(arsiv)
                End If
                If fatura.Values.Count > 0 Then
                    ltResult = GetStatusInvoice(fatura)
                End If
            End If

        Catch ex As Exception
            ' Errors are not logged here. The link is re-tested and whatever ltResult held is
            ' returned.
            TestConnection()

        End Try

        Return ltResult

    End Function

    ''' <summary>
    ''' Returns the code of the last status entry processed, or 0 when the reply fails, is
    ''' unsuccessful, or an exception is caught.
    ''' </summary>
    Private Function GetStatusArsive(values As StatusList) As Integer
        Try
            Dim checkList As New List(Of String)
            ' UUIDs still in Cache are left out of the request, so recently checked documents are
            ' not queried again until their entry is gone.
            GetCheckList(values, checkList)
            Dim response = Task.Run(Async Function()
                                        Return Await EFaturaUtil.HttpSuper.GetInstance.ArchiveGetStatus(_gonderici, checkList)
                                    End Function)

            If IsNothing(response) OrElse response.IsFaulted AndAlso response.Exception IsNot Nothing Then
                Throw response.Exception
            End If

            Dim sonuc = response.Result

            Dim statusText As String = String.Empty
            Dim statusCode As Integer = 0

            If Not IsNothing(sonuc) AndAlso sonuc.IsSucces Then
                ' statusText and statusCode are passed ByRef. After the loop they hold the values
                ' of the last item, and that is why statusCode is the return value.
                CheckStatusArsive(sonuc, statusText, statusCode, values)
            End If

            Return statusCode

        Catch ex As Exception
            TestConnection()

        End Try

        Return 0


    End Function

    ''' <summary>
    ''' For archive documents the code is only ever 0 or 1. Status value 40 gives 1 with the text
    ''' Gonderildi. Otherwise a 16-character documentId still gives 1, but the service's description
    ''' is kept.
    ''' </summary>
    Private Sub CheckStatusArsive(result As InvoiceGetStatusResult, ByRef statusText As String, ByRef statusCode As Integer, value As StatusList)
        If Not IsNothing(result.invoiceStatuses) Then
            For Each item In result.invoiceStatuses
                statusText = item.statusDescription
                statusCode = If(item.statusEnumValue = 40, 1, 0)

                If (statusCode = 0) Then

                    If Not IsNothing(item.documentId) AndAlso item.documentId.Length = 16 Then
                        statusCode = 1
                    End If

                Else
                    statusText = "Gonderildi"
                End If

                Dim posGecici As Long = value.GetPosGecici(item.invoiceUUID)

                ' Codes 1, 2, 4 and 2000 are not cached. Here only 0 can reach Cache, so documents
                ' still pending are skipped by GetCheckList while their entry lasts.
                If Not statusCode.In(1, 2, 4, 2000) Then
                    Cache.Add(item.invoiceUUID, (item.invoiceUUID), 15)
                End If

                ' An entry whose UUID is not in the StatusList gives a non-positive posGecici and
                ' no database write. StatusSave still runs for it.
                If (posGecici > 0) Then
                    SaveCheckStatusData(statusText, statusCode, item, posGecici)
                End If

                EUtil.StatusSave(statusCode, statusText)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same flow as GetStatusArsive, but it queries invoice statuses and maps them with
    ''' CheckStatusFatura.
    ''' </summary>
    Public Function GetStatusInvoice(values As StatusList) As Integer
        Try
            Dim checkList As New List(Of String)
            GetCheckList(values, checkList)

            Dim response = Task.Run(Async Function()
                                        Return Await EFaturaUtil.HttpSuper.GetInstance.InvoiceGetStatus(_gonderici, checkList)
                                    End Function)

            If IsNothing(response) OrElse response.IsFaulted AndAlso response.Exception IsNot Nothing Then
                Throw response.Exception
            End If

            Dim sonuc = response.Result()

            Dim statusText As String = String.Empty
            Dim statusCode As Integer = 0

            If Not IsNothing(sonuc) AndAlso sonuc.IsSucces() Then
                CheckStatusFatura(sonuc, statusText, statusCode, values)
            End If

            Return statusCode
        Catch ex As Exception
            TestConnection()

        End Try

        Return 0

    End Function

    ''' <summary>
    ''' Adds to checkList only the keys that have no Cache entry. ToArray takes a copy of CheckList
    ''' before the loop.
    ''' </summary>
    Private Shared Sub GetCheckList(values As StatusList, checkList As List(Of String))
        For Each key In values.CheckList.ToArray()
            If Cache.GetCache(key) Is Nothing Then
                checkList.Add(key)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Maps each gibStatus string to a code and a text. A code of 0 skips the item entirely:
    ''' nothing is cached, saved or passed to StatusSave.
    ''' </summary>
    Private Sub CheckStatusFatura(result As InvoiceGetStatusResult, ByRef statusText As String, ByRef statusCode As Integer, value As StatusList)
        For Each item As InvoiceStatus In result.invoiceStatuses

            Select Case item.gibStatus
                Case "10"
                    ' The named constants equal the status numbers they come from, so these codes
                    ' pass through unchanged. For example, "80" gives 80.
                    statusCode = Super.STATUS_TASLAK
                    statusText = "Taslak"
                Case "20"
                    statusCode = Super.STATUS_GONDERILMEDEN_IPTAL
                    statusText = "Gönderilmeden İptal Edildi"
                Case "30"
                    statusCode = 30
                    statusText = "Onay Bekliyor"
                Case "40"
                    statusCode = Super.STATUS_IMZA_KUYRUGUNDA
                    statusText = "İmza Kuyruğunda"
                Case "50"
                    statusCode = Super.STATUS_ZARFLAMA_KUYRUGUNDA
                    statusText = "Zarflama Kuyruğunda"
                Case "60"
                    statusCode = Super.STATUS_GIBE_GONDERIM_KUYRUGUNDA
                    statusText = "Gibe Gönderim Kuyruğunda"
                Case "70"
                    ' "70" maps to 4, while "100" and "500" map to 1. Both codes are in the
                    ' no-cache set below, so those documents keep being polled.
                    statusCode = 4
                    statusText = "Gibe Gönderildi"
                Case "80"
                    statusCode = Super.STATUS_HATALI_FATURA
                    statusText = "Hatalı Fatura"
                Case "100"
                    statusCode = 1
                    statusText = "Fatura Gönderimi Tamamlandı"
                Case "500"
                    statusCode = 1
                    statusText = "Tamamlandı"
                Case "1000"
                    statusCode = Super.STATUS_ONAY_BEKLIYOR
                    statusText = "Onay Bekliyor"
                Case Else
                    ' Unlisted statuses are parsed as integers and default to 0 when parsing
                    ' fails. For example, "abc" gives 0, so the item is skipped by the Continue
                    ' below.
                    statusCode = Sabitler.Conv.CInt_(item.gibStatus, 0)
                    statusText = item.gibStatusMessage
            End Select

            If statusCode = 0 Then
                Continue For
            End If


            Dim posGecici As Long = value.GetPosGecici(item.invoiceUUID)


            ' Any other non-zero code, such as 80 for an erroneous invoice, puts the UUID in
            ' Cache. Later checks then leave it out.
            If Not statusCode.In(1, 2, 4, 2000) Then
                Cache.Add(item.invoiceUUID, (item.invoiceUUID), 15)
            End If


            If posGecici > 0 Then
                SaveCheckStatusData(statusText, statusCode, item, posGecici)
            End If

            EUtil.StatusSave(statusCode, statusText)

        Next
    End Sub

    ''' <summary>
    ''' Writes the polled status for one POS_GECICI row. STATUS and E_FATURA_KABUL_DURUMU both get
    ''' the same code. Single quotes in text values are doubled before they are put into the SQL.
    ''' </summary>
    Private Sub SaveCheckStatusData(statusText As String, statusCode As Integer, item As InvoiceStatus, posGecici As Long)

        Dim fis As Long = Sabitler.DblLocal.GetLong("SELECT FIS FROM POS_GECICI WHERE ID=" & posGecici)

        ' A receipt number below 1 means the row has no receipt, and nothing is written.
        If fis < 1 Then
            Return
        End If

        Dim updateQ = "UPDATE POS_GECICI_EGONDER SET  MESSAGE='" & Replace(statusText, "'", "''") & "',STATUS =" & statusCode & ", E_FATURA_KABUL_DURUMU=" & statusCode & " WHERE POS_GECICI=" & posGecici

        Dim rsUpdate = Sabitler.DblLocal.SaveRow(updateQ, True)
        If rsUpdate Then
            ' Only after the status row is saved is the service queried again by UUID to copy a
            ' non-empty document number into BELGE_NUMARASI.
            Dim invoice = CheckUid(item.invoiceUUID, fis)
            If invoice.ErrorCode = 0 AndAlso invoice.BelgeNo.ExNotEmpty Then

                Dim q As String = "UPDATE POS_GECICI SET BELGE_NUMARASI ='" & Replace(invoice.BelgeNo, "'", "''") & "' WHERE ID = " & posGecici
                Sabitler.DblLocal.SaveRow(q, True)
            End If
        End If

    End Sub

    ''' <summary>
    ''' The document type comes from the receipt number here, not from the UUID. Types other than
    ''' invoice and archive return a new, unchanged EbelgeDonus.
    ''' </summary>
    Public Function CheckUid(uuid As String, fis As Long) As EbelgeDonus

        Dim be = GetBelgeTuru.GetBelgeTuru(fis)

        Try
            If be = EbelgeTuru.fatura Then
                Return CheckUidInvoice(uuid, fis)
            ElseIf be = EbelgeTuru.arsiv Then
                Return CheckUidInvoiceArchive(uuid, fis)
            End If
        Catch ex As Exception
            Return New EbelgeDonus With {.ErrorCode = -1}
        End Try

        Return New EbelgeDonus


    End Function

    ''' <summary>
    ''' Queries one UUID and reads only the first status entry. A missing or empty invoice ID, a
    ''' failed reply or any exception gives ErrorCode -1. On success the finance record is updated
    ''' and ErrorCode keeps its initial value.
    ''' </summary>
    Private Function CheckUidInvoice(uuid As String, fis As Long) As EbelgeDonus

        Dim result As New EbelgeDonus

        Try

            Dim response = Task.Run(Async Function()
                                        Return Await EFaturaUtil.HttpSuper.GetInstance.InvoiceGetStatus(_gonderici, New List(Of String) From {uuid})
                                    End Function)

            If response.IsFaulted AndAlso response.Exception IsNot Nothing Then
                Throw response.Exception
            End If
            Dim sonuc = response.Result

            If Not IsNothing(sonuc) AndAlso sonuc.IsSucces Then

                result.BelgeNo = If(Not IsNothing(sonuc.invoiceStatuses(0).invoiceID), sonuc.invoiceStatuses(0).invoiceID, "")
                result.Uid = sonuc.invoiceStatuses(0).invoiceUUID

                If Not IsNothing(result.BelgeNo) AndAlso result.BelgeNo.ExNotEmpty Then
                    EUtil.UpdateFinans(result, fis)
                Else
                    result.ErrorCode = -1
                End If
            Else
                result.ErrorCode = -1
            End If

        Catch ex As Exception
            result.ErrorCode = -1
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Same as CheckUidInvoice, except that the document number comes from the archive entry's
    ''' documentId.
    ''' </summary>
    Private Function CheckUidInvoiceArchive(uuid As String, fis As Long) As EbelgeDonus

        Dim result As New EbelgeDonus

        Try


            Dim response = Task.Run(Async Function()
                                        Return Await EFaturaUtil.HttpSuper.GetInstance.ArchiveGetStatus(_gonderici, New List(Of String) From {uuid})
                                    End Function)

            If response.IsFaulted AndAlso response.Exception IsNot Nothing Then
                Throw response.Exception
            End If
            Dim sonuc = response.Result

            If Not IsNothing(sonuc) AndAlso sonuc.IsSucces Then

                result.BelgeNo = If(Not IsNothing(sonuc.invoiceStatuses(0).documentId), sonuc.invoiceStatuses(0).documentId, "")
                result.Uid = sonuc.invoiceStatuses(0).invoiceUUID

                If Not IsNothing(result.BelgeNo) AndAlso result.BelgeNo.ExNotEmpty Then
                    EUtil.UpdateFinans(result, fis)
                Else
                    result.ErrorCode = -1
                End If
            Else
                result.ErrorCode = -1
            End If

        Catch ex As Exception
            result.ErrorCode = -1
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Unlike the other sends, this one does not check Erteleme for a stored outcome first. It keys
    ''' Erteleme by fis.ExCacheKeyString, and it has no fallback lookup when the reply is Nothing.
    ''' </summary>
    Public Function SendAdisyon(fis As Long, belgeBasimTipi As Integer) As EbelgeDonus Implements IEfatura.SendAdisyon
        Dim result = New EbelgeDonus

        If Not _hasConnection Then
            TestConnection()
            If Not _hasConnection Then
                result.ErrorCode = -1
                result.Uid = "Entegratör bağlantı hatası"
                Return result
            End If
        End If

        Try

            Dim xmlDonus As XmlDonus = Nothing


            xmlDonus = CreateXml.GetInstance.Adisyon(fis, _gonderici)


            If Not IsNothing(xmlDonus) AndAlso Not IsNothing(xmlDonus.Xml) Then

                Dim response = Task.Run(Async Function()
                                            Return Await EFaturaUtil.HttpSuper.GetInstance.AdisyonSend(_gonderici, xmlDonus)
                                        End Function)

                If response.IsFaulted AndAlso response.Exception IsNot Nothing Then
                    Throw response.Exception
                End If

                Dim sonuc = response.Result


                If Not IsNothing(sonuc) Then


                    ' The adisyon reply uses documentId and documentUuid. A failure puts the
                    ' message in ErrorMesage and leaves Uid holding the returned UUID.
                    result.BelgeNo = If(Not IsNothing(sonuc.documentId), sonuc.documentId, "")
                    result.Uid = If(Not IsNothing(sonuc.documentUuid), sonuc.documentUuid, "")
                    result.ErrorCode = 0
                    result.DocumentUrl = sonuc.documentUrl


                    If sonuc.isSuccess Then
                        'BASARILI
                        Erteleme.GetInstance.Succes(fis.ExCacheKeyString, result)
                    Else
                        result.ErrorMesage = sonuc.Message
                        result.ErrorCode = -1
                        Erteleme.GetInstance.Fatal(fis.ExCacheKeyString, sonuc.Message)
                    End If
                Else
                    ' There is no status lookup here. A missing reply is reported directly with
                    ' this text and code -1.
                    result.ErrorMesage = "resultISnothing"
                    result.ErrorCode = -1
                End If
            Else
                result.Hata("Xml oluşturulamadı")
            End If

        Catch ue As UtilityException
            If ue.Beklet Then
                Erteleme.GetInstance.Fatal(fis.ExCacheKeyString, ue)
                Sabitler.HataYaz.Log(ue, "Super/SendFatura/")
                result.Hata(ue.Message)
            Else
                Sabitler.HataYaz.Log(ue, "Super/SendFatura/")
                result.Hata(ue.Message)
            End If

        Catch ex As Exception
            Sabitler.HataYaz.Log(ex, "Super/SendFatura/")
            result.Hata(ex.Message)
            TestConnection()

        End Try

        Return result
    End Function

#End Region

    ''' <summary>
    ''' These constants are used only by CheckStatusFatura. Each one equals the gibStatus string it
    ''' is mapped from.
    ''' </summary>
    Private Const STATUS_GIBE_GONDERIM_KUYRUGUNDA As Integer = 60

    Private Const STATUS_TASLAK As Integer = 10

    Private Const STATUS_ONAY_BEKLIYOR As Integer = 1000

    Private Const STATUS_HATALI_FATURA As Integer = 80

    Private Const STATUS_IMZA_KUYRUGUNDA As Integer = 40

    Private Const STATUS_ZARFLAMA_KUYRUGUNDA As Integer = 50

    Private Const STATUS_GONDERILMEDEN_IPTAL As Integer = 20

End Class
