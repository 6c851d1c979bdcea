Imports EFaturaUtil
Imports Extensions.Extensions
Imports UretimDll
Imports Utility

''' <summary>
''' Singleton implementation of IEfatura that sends invoices, e-archive documents and adisyon
''' documents through HttpSuper, checks e-invoice registration and polls document status. Each send
''' method first makes sure _hasConnection is True, builds XML with CreateXml, runs the HTTP call on
''' Task.Run and then blocks on Result. It maps the reply into an EbelgeDonus and records the
''' outcome with EUtil.UpdateFinans and Erteleme. Status polling groups UUIDs by document type,
''' skips UUIDs held in Cache and writes the results to POS_GECICI_EGONDER and POS_GECICI.
''' </summary>
Public Class Super
    Implements IEfatura

    ''' <summary>
    ''' Private so that instances come only from GetInstance; the sender info is fixed for the
    ''' object's lifetime.
    ''' </summary>
    Private Sub New(gonderici As GondericiInfo)
        _gonderici = gonderici
    End Sub

    ''' <summary>
    ''' Sender settings passed to every CreateXml and HttpSuper call made by this instance.
    ''' </summary>
    Private ReadOnly _gonderici As GondericiInfo

    ''' <summary>
    ''' Starts False, so the first public call always runs TestConnection. Only TestConnection sets
    ''' it, and any general exception in a send or status call triggers a retest, so a lost
    ''' connection makes later calls fail fast.
    ''' </summary>
    Private _hasConnection As Boolean = False

    ''' <summary>
    ''' Shared across all callers, so there is one Super per process no matter how many times
    ''' GetInstance is called.
    ''' </summary>
    Private Shared Lazy As Lazy(Of Super)

    ''' <summary>
    ''' Only the first call's gonderici is used. Once Lazy exists, later calls return the same
    ''' instance and ignore their argument.
    ''' </summary>
    Public Shared Function GetInstance(gonderici As GondericiInfo) As IEfatura
        If IsNothing(Lazy) Then Lazy = New Lazy(Of Super)(Function() New Super(gonderici))
        Return Lazy.Value
    End Function

    ''' <summary>
    ''' Asks the provider's archive test endpoint for a reply. The connection counts as up only when
    ''' the reply is non-empty and contains "File". Any exception, including a faulted task
    ''' surfacing from Result, sets the flag to False and is logged instead of thrown.
    ''' </summary>
    Private Sub TestConnection()
        Try
            Dim runTask = Task.Run(Function() HttpSuper.GetInstance.ArchivevTest())

            ' Reading runTask.Result on the next line waits for the call. If the task faults,
            ' Result throws an AggregateException, which the Catch below also handles.
            If runTask.IsFaulted AndAlso runTask.Exception IsNot Nothing Then Throw runTask.Exception


            Dim result As String = runTask.Result
            If result.ExNotEmpty AndAlso result.Contains("File") Then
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
    ''' Sends a sales invoice for receipt fis to the receiver alias firmaAlias. It returns ErrorCode
    ''' 0 with BelgeNo, Uid and DocumentUrl on success, or ErrorCode -1 with the error text in Uid.
    ''' </summary>
    Public Function SendFatura(fis As Long, firmaAlias As String) As EbelgeDonus Implements IEfatura.SendFatura

        Dim result As New EbelgeDonus

        ' A result already stored in Erteleme for this fis is returned as is, so a document that
        ' was already sent or already failed is not posted again.
        Dim retry As EbelgeDonus = Erteleme.GetInstance.Has(fis)
        If Not IsNothing(retry) Then Return retry

        ' On a failed retest the method returns at once, with the error text carried in Uid and
        ' ErrorCode -1, without building any XML.
        If Not _hasConnection Then
            TestConnection()
            If Not _hasConnection Then
                result.ErrorCode = -1
                result.Uid = "Entegratör bağlantı hatası"
                Return result
            End If
        End If

        Try

            ' The XmlDonus carries both the XML and the UUID written into it. That UUID is what
            ' the fallback check below queries when the provider gives no reply object.
            Dim invoiceXml = CreateXml.GetInstance.Fatura(fis, _gonderici)
            If Not IsNothing(invoiceXml) AndAlso Not IsNothing(invoiceXml.Xml) Then
                Dim runTask = Task.Run(Function() HttpSuper.GetInstance.InvoiceSend(_gonderici, invoiceXml, firmaAlias))

                If runTask.IsFaulted AndAlso runTask.Exception IsNot Nothing Then Throw runTask.Exception

                Dim resultIS As ArchiveSendResult = runTask.Result
                ' When the reply object is Nothing, the invoice may still have reached the
                ' provider. CheckUidInvoice asks for the status of the UUID that was embedded in
                ' the XML, and a zero ErrorCode from it is taken as the final result.
                If Not IsNothing(resultIS) Then

                    ' Missing ids become empty strings, and ErrorCode is set to 0 before IsSucces
                    ' is checked. The failure branch overwrites both Uid and ErrorCode.
                    result.BelgeNo = If(Not IsNothing(resultIS.invoiceId), resultIS.invoiceId, "")
                    result.Uid = If(Not IsNothing(resultIS.invoiceUUID), resultIS.invoiceUUID, "")
                    result.ErrorCode = 0
                    result.DocumentUrl = resultIS.documentUrl

                    If resultIS.IsSucces Then
                        ' Only a successful send updates the finance record and stores the result
                        ' in Erteleme, so later calls for the same fis get it from Has.
                        EUtil.UpdateFinans(result, fis)
                        Erteleme.GetInstance.Succes(fis, result)

                    Else

                        ' On a rejected send, Uid is reused to carry the provider's error text.
                        ' Erteleme records the status description so later calls return that
                        ' failure instead of resending.
                        result.Uid = resultIS.GetErrorMessage
                        result.ErrorCode = -1
                        Erteleme.GetInstance.Fatal(fis, resultIS.statusDescription)

                    End If
                Else
                    '---------------------------------------------------
                    '---------------2.01 giden güvenlik kodu
                    '---------------------------------------------------
                    Dim checkUid As EbelgeDonus = CheckUidInvoice(invoiceXml.Uid, fis)
                    If checkUid.ErrorCode = 0 Then
                        result = checkUid
                    Else
                        result.Uid = "Entegratör yanıt vermedi"
                        result.ErrorCode = -1
                    End If

                End If

            Else
                result.Hata("Xml oluşturulamadı")
            End If
        Catch ex As Utility.UtilityException
            ' Beklet decides whether the failure is stored in Erteleme. When it is stored, the
            ' next SendFatura for this fis returns it from Has; otherwise a later call tries
            ' again. Both paths log the error and return it through Hata.
            If ex.Beklet Then
                Erteleme.GetInstance.Fatal(fis, ex)
                Sabitler.HataYaz.Log(ex, "Super/SendFatura/")
                result.Hata(ex.Message)
            Else
                Sabitler.HataYaz.Log(ex, "Super/SendFatura/")
                result.Hata(ex.Message)
            End If
        Catch ex As Exception
            ' Unexpected errors, such as a faulted HTTP task, also rerun TestConnection so that
            ' _hasConnection reflects the current state for the next call.
            Sabitler.HataYaz.Log(ex, "Super/SendFatura/")
            result.Hata(ex.Message)
            TestConnection()
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Sends an e-archive document or e-receipt for fis. The Erteleme short-circuit, connection
    ''' check, reply mapping and error handling are the same as in SendFatura, but a missing reply
    ''' is resolved with CheckUidInvoiceArchive.
    ''' </summary>
    Public Function SendArsiv(fis As Long, belgeBasimTipi As Integer) As EbelgeDonus Implements IEfatura.SendArsiv

        Dim result As New EbelgeDonus

        Dim retry As EbelgeDonus = Erteleme.GetInstance.Has(fis)
        If Not IsNothing(retry) Then Return retry

        If Not _hasConnection Then
            TestConnection()
            If Not _hasConnection Then
                result.ErrorCode = -1
                result.Uid = "Entegratör bağlantı hatası"
                Return result
            End If
        End If
        Try

            Dim invoiceArchiveXml As XmlDonus = Nothing

            ' Only the Kasa, Garson and FastKroki print types build archive XML. Any other value
            ' shows a message and leaves invoiceArchiveXml as Nothing, which ends in the "Xml
            ' oluşturulamadı" result.
            If belgeBasimTipi.In(FisBasimTipi.Kasa, FisBasimTipi.Garson, FisBasimTipi.FastKroki) Then
                invoiceArchiveXml = CreateXml.GetInstance.Arsiv(fis, _gonderici)
            Else
                Msg.ShowMessage(Mesajci.MesajTuru.BOSGECILEMEZ, "FIS_BASIM_TIPI_BOS")
            End If

            If Not IsNothing(invoiceArchiveXml) AndAlso Not IsNothing(invoiceArchiveXml.Xml) Then
                Dim runTask = Task.Run(
                Function()
                    ' The EFis flag is read from FactoryFatura's sender, not from _gonderici. When
                    ' it is set, the document goes to EfisSend instead of ArchivevSend.
                    If FactoryFatura.GetInstance.Gonderici.EFis Then
                        Return HttpSuper.GetInstance.EfisSend(_gonderici, invoiceArchiveXml)
                    Else
                        Return HttpSuper.GetInstance.ArchivevSend(_gonderici, invoiceArchiveXml)
                    End If
                End Function)

                If runTask.IsFaulted AndAlso runTask.Exception IsNot Nothing Then Throw runTask.Exception

                Dim resultArchive As ArchiveSendResult = runTask.Result
                If Not IsNothing(resultArchive) Then

                    result.BelgeNo = If(Not IsNothing(resultArchive.invoiceId), resultArchive.invoiceId, "")
                    result.Uid = If(Not IsNothing(resultArchive.invoiceUUID), resultArchive.invoiceUUID, "")
                    result.ErrorCode = 0
                    result.DocumentUrl = resultArchive.documentUrl

                    If resultArchive.IsSucces Then
                        EUtil.UpdateFinans(result, fis)
                        Erteleme.GetInstance.Succes(fis, result)
                    Else
                        result.Uid = resultArchive.GetErrorMessage
                        result.ErrorCode = -1
                        Erteleme.GetInstance.Fatal(fis, resultArchive.statusDescription)
                    End If
                Else
                    '---------------------------------------------------
                    '---------------2.01 giden güvenlik kodu
                    '---------------------------------------------------
                    Dim checkUid As EbelgeDonus = CheckUidInvoiceArchive(invoiceArchiveXml.Uid, fis)
                    ' A zero ErrorCode from the UUID check means the provider has the document and
                    ' returned a document number. That result, with finance already updated by the
                    ' check, replaces the empty one.
                    If checkUid.ErrorCode = 0 Then
                        result = checkUid
                    Else
                        result.Uid = "Entegratör yanıt vermedi"
                        result.ErrorCode = -1
                    End If
                End If

            Else
                result.Hata("Xml oluşturulamadı")
            End If
        Catch ex As Utility.UtilityException
            If ex.Beklet Then
                Erteleme.GetInstance.Fatal(fis, ex)
                Sabitler.HataYaz.Log(ex, "Super/SendFatura/")
                result.Hata(ex.Message)
            Else
                Sabitler.HataYaz.Log(ex, "Super/SendFatura/")
                result.Hata(ex.Message)
            End If
        Catch ex As Exception
            Sabitler.HataYaz.Log(ex, "Super/SendFatura/")
            result.Hata(ex.Message)
            TestConnection()
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Reports whether a tax number is registered for e-invoicing. It returns KOTROL_EDILEMEDI when
    ''' the provider is unreachable or the lookup is unsuccessful, and HAYIR when the number has the
    ''' wrong length or is not registered.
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

        ' Only 10- or 11-character numbers are sent to the provider; for example, a 9-character
        ' value is answered HAYIR without any request.
        If Not vegiNumarasi.Length.In(10, 11) Then
            result.Sonuc = ResultEfaturaMukellefimi.Status.HAYIR
        Else
            ' When this check fails, no branch assigns Sonuc, so the result keeps whatever value
            ' New ResultEfaturaMukellefimi gives it. There is no Try here, so a faulted lookup
            ' task throws from Result to the caller.
            If InternetConnection.GetInstance().IsConnededNet(False, 5) Then
                Dim runTask = Task.Run(Function() HttpSuper.GetInstance.InvoiceIsCustomer(vegiNumarasi, _gonderici))
                If runTask.IsFaulted AndAlso runTask.Exception IsNot Nothing Then Throw runTask.Exception
                Dim isCustomerResult As InvoiceIsCustomerResult = runTask.Result
                If Not IsNothing(isCustomerResult) AndAlso isCustomerResult.IsSucces Then
                    If isCustomerResult.isEInvoiceUser Then
                        result.Sonuc = ResultEfaturaMukellefimi.Status.EVET
                    Else
                        result.Sonuc = ResultEfaturaMukellefimi.Status.HAYIR
                    End If
                Else
                    result.Sonuc = ResultEfaturaMukellefimi.Status.KOTROL_EDILEMEDI
                End If
            End If
        End If

        Return result
    End Function

    ''' <summary>
    ''' Durum sorgulamada, sadece gelir faturaları ve arşiv faturaları sorgulatılır.
    ''' Diğer fatura tipleri desteklenmiyor, yani giden faturalar için durum sorgusu yapmamız mümkün değildir.
    ''' Sorgulamada direk invoice uuid gönderilecek olup, invoiceID gönderilmeyecek, doğrudan uuid ile sorgulatıyoruz.
    '''
    ''' Arşiv ve gelir faturası  dışında farklı bir belge ise onu tekrar devre yeniden çağırtmak mümkün.
    '''
    ''' Bunların haricindeki tüm manuel uyarılar ve o belgenin durumuna göre çağırtılan servisler arasında belli kurallar mevcuttur.
    ''' Arşiv ve gelir faturasına gidildiğinde ise sadece durum sorgulaması yapılır.
    ''' </summary>
    Public Function GetStatus(values As StatusList) As Integer Implements IEfatura.GetStatus

        ' With no connection the method returns 0, the same value as "nothing confirmed".
        If Not _hasConnection Then
            TestConnection()
            If Not _hasConnection Then
                Return 0
            End If
        End If

        Dim statusCode As Integer = 0

        Try

            Dim arsiveList As New StatusList
            Dim faturaList As New StatusList

            ' Entries are split by the document type derived from their UUID. UUIDs that are
            ' neither FATURA nor ARSIV are not queried.
            For Each item In values.Values
                Select Case GetBelgeTuru.GetBelgeTuru(item.Uid)
                    Case Enumlar.EbelgeTuru.FATURA
                        faturaList.Add(item.PosGecici, item.Uid)
                    Case Enumlar.EbelgeTuru.ARSIV
                        arsiveList.Add(item.PosGecici, item.Uid)
                End Select
            Next

            ' For several entries, the archive UUIDs are queried first and then the invoice
            ' UUIDs, and the code of the last query is returned. For example, two archive and one
            ' invoice entry query the two archive UUIDs, then the invoice UUID. A single entry of
            ' unknown type falls through to return 0.
            If values.Values.Count = 1 Then
                If arsiveList.Values.Count > 0 Then
                    Return GetStatusArsive(arsiveList)
                ElseIf faturaList.Values.Count > 0 Then
                    Return GetStatusInvoice(faturaList)
                End If
            Else
                If arsiveList.Values.Count > 0 Then
                    statusCode = GetStatusArsive(arsiveList)
                End If
                If faturaList.Values.Count > 0 Then
                    statusCode = GetStatusInvoice(faturaList)
                End If
                Return statusCode
            End If
        Catch ex As Exception
            ' Both helpers catch their own errors, so this catch handles only failures in the
            ' grouping loop.
            TestConnection()
        End Try

        Return statusCode
    End Function
    ''' <summary>
    ''' Queries the archive status of the UUIDs that are not cached and returns the code left by the
    ''' last processed item, or 0 on a failed or empty reply or any exception.
    ''' </summary>
    Private Function GetStatusArsive(values As StatusList) As Integer

        Try
            Dim checkList As New List(Of String)
            GetCheckList(values, checkList)

            Dim runTask = Task.Run(Function() HttpSuper.GetInstance.ArchiveGetStatus(_gonderici, checkList))

            If IsNothing(runTask) OrElse (runTask.IsFaulted AndAlso runTask.Exception IsNot Nothing) Then Throw runTask.Exception

            Dim statusResult As InvoiceGetStatusResult = runTask.Result

            Dim statusText As String = String.Empty
            Dim statusCode As Integer = 0

            ' An unsuccessful or missing reply leaves statusCode at 0, and nothing is saved or
            ' cached.
            If Not IsNothing(statusResult) AndAlso statusResult.IsSucces Then
                CheckStatusArsive(statusResult, statusText, statusCode, values)
            End If

            Return statusCode

        Catch ex As Exception
            TestConnection()
        End Try

        Return 0

    End Function

    ''' <summary>
    ''' statusText and statusCode are overwritten for every item, so the caller sees only the last
    ''' item's values. For example, statusEnumValue 40 gives code 1 with text "Gonderildi". Another
    ''' value with a 16-character documentId also gives 1 but keeps the provider's description.
    ''' Otherwise the code is 0.
    ''' </summary>
    Private Sub CheckStatusArsive(result As InvoiceGetStatusResult, ByRef statusText As String, ByRef statusCode As Integer, value As StatusList)

        ' A reply with no status list returns with statusCode still 0.
        If IsNothing(result.invoiceStatuses) Then Return

        For Each item In result.invoiceStatuses
            statusText = item.statusDescription
            statusCode = If(item.statusEnumValue = 40, 1, 0)
            If statusCode = 0 Then
                statusCode = If(Not IsNothing(item.documentId) AndAlso item.documentId.Length = 16, 1, 0)
            Else
                statusText = "Gonderildi"
            End If

            Dim posGecici As Long = value.GetPosGecici(item.invoiceUUID)
            ' Codes outside {1, 2, 4, 2000} put the UUID into Cache with 15 as its lifetime
            ' argument, and GetCheckList skips cached UUIDs. In this path a 0 is always cached,
            ' while a 1 is queried again on the next poll.
            If Not statusCode.In(1, 2, 4, 2000) Then Cache.Add(item.invoiceUUID, item.invoiceUUID, 15)

            ' Only UUIDs that map to a positive POS_GECICI id are written to the database.
            ' EUtil.StatusSave runs for every item either way.
            If posGecici > 0 Then SaveCheckStatusData(statusText, statusCode, item, posGecici)

            EUtil.StatusSave(statusCode, statusText)

        Next

    End Sub

    ''' <summary>
    ''' Same flow as GetStatusArsive, but it uses the invoice status endpoint and CheckStatusFatura.
    ''' It is public, so callers can poll invoices directly.
    ''' </summary>
    Public Function GetStatusInvoice(values As StatusList) As Integer
        Try
            Dim checkList As New List(Of String)
            GetCheckList(values, checkList)

            Dim runTask = Task.Run(Function() HttpSuper.GetInstance.InvoiceGetStatus(_gonderici, checkList))
            If IsNothing(runTask) OrElse (runTask.IsFaulted AndAlso runTask.Exception IsNot Nothing) Then Throw runTask.Exception

            Dim statusResult As InvoiceGetStatusResult = runTask.Result

            Dim statusText As String = String.Empty
            Dim statusCode As Integer = 0

            If Not IsNothing(statusResult) AndAlso statusResult.IsSucces Then
                CheckStatusFatura(statusResult, statusText, statusCode, values)

            End If

            Return statusCode

        Catch ex As Exception
            TestConnection()
        End Try

        Return 0
    End Function

    ''' <summary>
    ''' Fills checkList with the UUIDs from values that have no Cache entry, so UUIDs cached by the
    ''' status checks are left out of the next request.
    ''' </summary>
    Private Shared Sub GetCheckList(values As StatusList, checkList As List(Of String))

        Dim liste = values.CheckList.ToArray

        For Each uid In liste
            If IsNothing(Cache.GetCache(uid)) Then
                checkList.Add(uid)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Turns the provider's gibStatus into this program's code and text. As in the archive check,
    ''' only the last item's values reach the caller through ByRef.
    ''' </summary>
    Private Sub CheckStatusFatura(result As InvoiceGetStatusResult, ByRef statusText As String, ByRef statusCode As Integer, value As StatusList)

        For Each item In result.invoiceStatuses

            ' Most codes pass through unchanged, but "70" becomes 4 and both "100" and "500"
            ' become 1. Unknown values are parsed as integers with a default of 0; for example,
            ' "abc" gives 0 and the item is then skipped.
            Select Case item.gibStatus
                Case "10"
                    statusCode = 10
                    statusText = "Taslak"
                Case "20"
                    statusCode = 20
                    statusText = "Gönderilmeden İptal Edildi"
                Case "30"
                    statusCode = 30
                    statusText = "Onay Bekliyor"
                Case "40"
                    statusCode = 40
                    statusText = "İmza Kuyruğunda"
                Case "50"
                    statusCode = 50
                    statusText = "Zarflama Kuyruğunda"
                Case "60"
                    statusCode = 60
                    statusText = "Gibe Gönderim Kuyruğunda"
                Case "70"
                    statusCode = 4
                    statusText = "Gibe Gönderildi"
                Case "80"
                    statusCode = 80
                    statusText = "Hatalı Fatura"
                Case "100"
                    statusCode = 1
                    statusText = "Fatura Gönderimi Tamamlandı"
                Case "500"
                    statusCode = 1
                    statusText = "Tamamlandı"
                Case "1000"
                    statusCode = 1000
                    statusText = "Onay Bekliyor"
                Case Else
                    statusCode = Sabitler.Conv.CInt_(item.gibStatus, 0)
                    statusText = item.gibStatusMessage
            End Select

            ' A zero code is neither cached nor saved, so that UUID is sent again on the next
            ' poll.
            If statusCode <> 0 Then

                Dim posGecici As Long = value.GetPosGecici(item.invoiceUUID)

                ' For example, "30" gives 30, so the UUID is cached and left out of later requests
                ' while its entry lasts. "100" gives 1, which is not cached.
                If Not statusCode.In(1, 2, 4, 2000) Then Cache.Add(item.invoiceUUID, item.invoiceUUID, 15)

                If posGecici > 0 Then SaveCheckStatusData(statusText, statusCode, item, posGecici)

                EUtil.StatusSave(statusCode, statusText)

            End If

        Next

    End Sub

    ''' <summary>
    ''' Writes a polled status to the POS_GECICI_EGONDER row of the given POS_GECICI id. After a
    ''' successful write, it asks the provider again for the document number and stores it in
    ''' POS_GECICI.
    ''' </summary>
    Private Sub SaveCheckStatusData(statusText As String, statusCode As Integer, item As InvoiceStatus, posGecici As Long)

        ' The receipt number is needed because CheckUid picks the invoice or archive endpoint from
        ' the receipt, not from the UUID.
        Dim fis As Long = Sabitler.DblLocal.GetLong("SELECT FIS FROM POS_GECICI WHERE ID=" & posGecici)

        If fis > 0 Then
            ' Single quotes in the text are doubled for the SQL literal. STATUS and
            ' E_FATURA_KABUL_DURUMU both receive the same mapped code.
            Dim guncelleSql As String = "UPDATE POS_GECICI_EGONDER SET  MESSAGE='" & If(statusText, "").Replace("'", "''") & "',STATUS =" & statusCode & ", E_FATURA_KABUL_DURUMU=" & statusCode &
                " WHERE POS_GECICI=" & posGecici
            If Sabitler.DblLocal.SaveRow(guncelleSql, True) Then
                ' CheckUid also runs EUtil.UpdateFinans when it finds a document number.
                ' BELGE_NUMARASI is written only when the check succeeds with a non-empty number.
                Dim check As EbelgeDonus = CheckUid(item.invoiceUUID, fis)
                If check.ErrorCode = 0 AndAlso check.BelgeNo.ExNotEmpty Then
                    Sabitler.DblLocal.SaveRow($"UPDATE POS_GECICI SET BELGE_NUMARASI ='{check.BelgeNo.Replace("'", "''")}' WHERE ID = {posGecici}", True)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Picks the status endpoint from the receipt's document type. For a type that is neither
    ''' FATURA nor ARSIV, it returns a new EbelgeDonus with its default fields.
    ''' </summary>
    Public Function CheckUid(uuid As String, fis As Long) As EbelgeDonus

        Dim ebelgeTuru As Enumlar.EbelgeTuru = GetBelgeTuru.GetBelgeTuru(fis)

        Try

            If ebelgeTuru = Enumlar.EbelgeTuru.FATURA Then
                Return CheckUidInvoice(uuid, fis)
            ElseIf ebelgeTuru = Enumlar.EbelgeTuru.ARSIV Then
                Return CheckUidInvoiceArchive(uuid, fis)
            End If

        Catch ex As Exception
            Return New EbelgeDonus With {.ErrorCode = -1}
        End Try
        Return New EbelgeDonus

    End Function

    ''' <summary>
    ''' Asks the invoice status endpoint for one UUID and treats a non-empty invoiceID as proof that
    ''' the invoice exists, then updates finance for fis. Any other outcome, including an exception,
    ''' gives ErrorCode -1.
    ''' </summary>
    Private Function CheckUidInvoice(uuid As String, fis As Long) As EbelgeDonus

        Dim result As New EbelgeDonus

        Try

            Dim runTask = Task.Run(Function() HttpSuper.GetInstance.InvoiceGetStatus(_gonderici, New List(Of String) From {uuid}))
            If runTask.IsFaulted AndAlso runTask.Exception IsNot Nothing Then Throw runTask.Exception
            Dim resultIS As InvoiceGetStatusResult = runTask.Result
            If Not IsNothing(resultIS) AndAlso resultIS.IsSucces Then
                ' Only the first status entry is read. An empty list throws here, and the Catch
                ' turns that into ErrorCode -1.
                result.BelgeNo = If(Not IsNothing(resultIS.invoiceStatuses(0).invoiceID), resultIS.invoiceStatuses(0).invoiceID, "")
                result.Uid = resultIS.invoiceStatuses(0).invoiceUUID

                ' BelgeNo is never Nothing at this point because of the If above, so an empty
                ' invoiceID is what marks failure.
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
    ''' Archive counterpart of CheckUidInvoice. The document number comes from documentId instead of
    ''' invoiceID, and the other rules are the same.
    ''' </summary>
    Private Function CheckUidInvoiceArchive(uuid As String, fis As Long) As EbelgeDonus

        Dim result As New EbelgeDonus

        Try

            Dim runTask = Task.Run(Function() HttpSuper.GetInstance.ArchiveGetStatus(_gonderici, New List(Of String) From {uuid}))
            If runTask.IsFaulted AndAlso runTask.Exception IsNot Nothing Then Throw runTask.Exception
            Dim resultIS As InvoiceGetStatusResult = runTask.Result
            If Not IsNothing(resultIS) AndAlso resultIS.IsSucces Then
                result.BelgeNo = If(Not IsNothing(resultIS.invoiceStatuses(0).documentId), resultIS.invoiceStatuses(0).documentId, "")
                result.Uid = resultIS.invoiceStatuses(0).invoiceUUID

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
    ''' Sends an adisyon document for fis. Unlike SendFatura and SendArsiv, it does not check
    ''' Erteleme.Has before sending, and it stores outcomes under fis.ExCacheKeyString instead of
    ''' the plain receipt number.
    ''' </summary>
    Public Function SendAdisyon(fis As Long, belgeBasimTipi As Integer) As EbelgeDonus Implements IEfatura.SendAdisyon
        Dim result As New EbelgeDonus
        If Not _hasConnection Then
            TestConnection()
            If Not _hasConnection Then
                result.ErrorCode = -1
                result.Uid = "Entegratör bağlantı hatası"
                Return result
            End If
        End If
        Try
            Dim invoiceXml As XmlDonus = Nothing


            invoiceXml = CreateXml.GetInstance.Adisyon(fis, _gonderici)


            If Not IsNothing(invoiceXml) AndAlso Not IsNothing(invoiceXml.Xml) Then
                Dim runTask = Task.Run(Function() HttpSuper.GetInstance.AdisyonSend(_gonderici, invoiceXml))

                If runTask.IsFaulted AndAlso runTask.Exception IsNot Nothing Then Throw runTask.Exception

                Dim resultIS As AdisyonSendResult = runTask.Result
                If Not IsNothing(resultIS) Then

                    ' The error text goes into ErrorMesage rather than Uid, so on failure Uid
                    ' still holds the returned document UUID.
                    result.BelgeNo = If(Not IsNothing(resultIS.documentId), resultIS.documentId, "")
                    result.Uid = If(Not IsNothing(resultIS.documentUuid), resultIS.documentUuid, "")
                    result.ErrorCode = 0
                    result.DocumentUrl = resultIS.documentUrl

                    ' A successful adisyon does not call EUtil.UpdateFinans; only Erteleme records
                    ' the result.
                    If resultIS.isSuccess Then
                        Erteleme.GetInstance.Succes(fis.ExCacheKeyString, result)
                    Else
                        result.ErrorMesage = resultIS.Message
                        result.ErrorCode = -1
                        Erteleme.GetInstance.Fatal(fis.ExCacheKeyString, resultIS.Message)
                    End If
                Else
                    result.ErrorMesage = "resultISnothing"
                    result.ErrorCode = -1
                End If

            Else
                result.Hata("Xml oluşturulamadı")
            End If
        Catch ex As Utility.UtilityException
            If ex.Beklet Then
                Erteleme.GetInstance.Fatal(fis.ExCacheKeyString, ex)
                Sabitler.HataYaz.Log(ex, "Super/SendFatura/")
                result.Hata(ex.Message)
            Else
                Sabitler.HataYaz.Log(ex, "Super/SendFatura/")
                result.Hata(ex.Message)
            End If
        Catch ex As Exception
            Sabitler.HataYaz.Log(ex, "Super/SendFatura/")
            result.Hata(ex.Message)
            TestConnection()
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Sends XML that the caller has already built, with the same reply mapping as SendAdisyon. It
    ''' skips the connection check, and any exception is logged and returned through Hata without
    ''' rerunning TestConnection.
    ''' </summary>
    Public Function SendAdisyonWithXml(fis As Long, invoiceXml As XmlDonus) As EbelgeDonus

        Dim result As New EbelgeDonus

        Try
            If Not IsNothing(invoiceXml) AndAlso Not IsNothing(invoiceXml.Xml) Then
                Dim runTask = Task.Run(Function() HttpSuper.GetInstance.AdisyonSend(_gonderici, invoiceXml))

                If runTask.IsFaulted AndAlso runTask.Exception IsNot Nothing Then Throw runTask.Exception

                Dim resultIS As AdisyonSendResult = runTask.Result
                If Not IsNothing(resultIS) Then

                    result.BelgeNo = If(Not IsNothing(resultIS.documentId), resultIS.documentId, "")
                    result.Uid = If(Not IsNothing(resultIS.documentUuid), resultIS.documentUuid, "")
                    result.ErrorCode = 0
                    result.DocumentUrl = resultIS.documentUrl

                    If resultIS.isSuccess Then
                        Erteleme.GetInstance.Succes(fis.ExCacheKeyString, result)
                    Else
                        result.ErrorMesage = resultIS.Message
                        result.ErrorCode = -1
                        Erteleme.GetInstance.Fatal(fis.ExCacheKeyString, resultIS.Message)
                    End If
                Else
                    result.ErrorMesage = "resultISnothing"
                    result.ErrorCode = -1
                End If

            Else
                result.Hata("Xml oluşturulamadı")
            End If

        Catch ex As Exception
            Sabitler.HataYaz.Log(ex, "Super/SendAdisyonWithXml/")
            result.Hata(ex.Message)
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Always returns Nothing, so callers reaching this through IEfatura must handle a Nothing
    ''' result.
    ''' </summary>
    Public Function SendIrsaliye(fis As Long, firmaAlias As String) As EbelgeDonus Implements IEfatura.SendIrsaliye

        ''ekstra istenmiyor

        Return Nothing
    End Function


End Class
