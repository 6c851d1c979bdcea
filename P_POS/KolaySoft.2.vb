' Sends sales slips to the KolaySoft e-invoice and e-archive web services. A single instance per
' process, built by GetInstance, keeps an HTTP header property carrying the username and password.
' That property is attached to each outgoing call through an OperationContextScope. Each send
' builds the XML with CreateXml, asks the service to check it with controlInvoiceXML, submits one
' document, and on success writes the returned UUID and number through EUtil.UpdateFinans. A fresh
' WCF client is created per send and closed, or aborted if faulted, in a Finally block.
Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports EFaturaUtil
Imports P_POS.KolayEarsive
Imports P_POS.KolayEfatura
Imports Utility


Public Class KolaySoft
    Implements IEfatura

    ''' <summary>
    ''' Built once and attached to every request, so credential changes take effect only when a new
    ''' instance is created.
    ''' </summary>
    Private ReadOnly _prop As HttpRequestMessageProperty
    Private ReadOnly _gonderici As GondericiInfo

    Private Shared Lazy As Lazy(Of KolaySoft)

    ''' <summary>
    ''' Only the first call's gonderici is used; later calls return the cached instance and ignore
    ''' their argument.
    ''' </summary>
    Public Shared Function GetInstance(gonderici As GondericiInfo) As IEfatura
        If IsNothing(Lazy) Then
            Lazy = New Lazy(Of KolaySoft)(Function() New KolaySoft(gonderici))
        End If
        Return Lazy.Value
    End Function

    Private Sub New(info As GondericiInfo)
        Try
            _gonderici = info
            _prop = New HttpRequestMessageProperty()
            _prop.Headers.Add("Username", _gonderici.FaturaKullaniciAdi)
            _prop.Headers.Add("Password", _gonderici.FaturaSifre)

        Catch ex As Exception
            ' Unlike Edm, a failure here is only logged and Lazy is kept, so the same instance is
            ' returned from then on.
            Sabitler.HataYaz.Log(ex, "KolaySoft/New/")
        End Try
    End Sub

    Public Function SendFatura(fis As Long, firmaAlias As String) As EbelgeDonus Implements IEfatura.SendFatura
        Dim donus As New EbelgeDonus
        Try
            Dim xmlDonus = CreateXml.GetInstance.Fatura(fis, _gonderici)
            If Not IsNothing(xmlDonus) AndAlso Not IsNothing(xmlDonus.Xml) Then
                Dim client As New KolayEfatura.InvoiceWSClient()
                ' The scope makes this client's channel the current OperationContext, so the
                ' header property set next goes only with calls made through this client.
                Dim scope As New OperationContextScope(client.InnerChannel)
                Try
                OperationContext.Current.OutgoingMessageProperties(
                    HttpRequestMessageProperty.Name) = _prop
                Dim invoiceArr As KolayEfatura.InputDocument() = New KolayEfatura.InputDocument(0) {}
                ' The receiver is the alias the caller passes in, and the sender is the company
                ' code. The UUID and date come from the XML builder, and the document id is left
                ' empty for the service to assign.
                Dim doc As New KolayEfatura.InputDocument() With {.destinationUrn = firmaAlias,
                    .sourceUrn = _gonderici.FaturaFirmaKodu,
                    .xmlContent = xmlDonus.Xml,
                    .documentUUID = xmlDonus.Uid,
                    .documentId = "",
                    .documentDate = xmlDonus.Tarih}

                invoiceArr(0) = doc
                Dim controlResult = client.controlInvoiceXML(xmlDonus.Xml)
                ' The validation code is read as an integer with 0 as the fallback. Codes 0 and
                ' 400 both let the send go ahead; any other code stops here.
                If Sabitler.Conv.CInt_(controlResult.code, 0) = 0 OrElse Sabitler.Conv.CInt_(controlResult.code, 0) = 400 Then
                    Dim result = client.sendInvoiceWithoutDocumentId(invoiceArr)
                    If Not IsNothing(result(0)) Then
                        Dim rvalue = result(0)
                        ' Only code 0 counts as success. When the service returns no UUID, a
                        ' placeholder message is stored as the Uid, and UpdateFinans still writes
                        ' it together with the document number.
                        If Not IsNothing(rvalue) AndAlso Sabitler.Conv.CInt_(rvalue.code, 0) = 0 Then
                            If Not IsNothing(rvalue.documentUUID) AndAlso rvalue.documentUUID <> "" Then
                                donus.Uid = rvalue.documentUUID
                            Else
                                donus.Uid = "Kod alınamadı portaldan kontrol ediniz"
                            End If
                            donus.BelgeNo = rvalue.documentID
                            EUtil.UpdateFinans(donus, fis)
                        Else
                            ' On failure, Uid holds the code and cause joined by "//", e.g. code
                            ' "12" with cause "x" gives "12//x" and ErrorCode 12.
                            donus.Uid = rvalue.code & "//" & rvalue.cause
                            donus.ErrorCode = Sabitler.Conv.CInt_(rvalue.code, 0)
                        End If
                    End If
                Else
                    donus.Uid = controlResult.code & "//" & controlResult.cause
                    donus.ErrorCode = Sabitler.Conv.CInt_(controlResult.code, 0)
                End If
                Finally
                    scope.Dispose()
                    ' A faulted channel is aborted because closing it would throw. A healthy one
                    ' is closed normally.
                    If client.State = CommunicationState.Faulted Then client.Abort() Else client.Close()
                End Try

            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "Xml oluşturulamadı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                donus.Hata("Xml oluşturulamadı")
            End If
        Catch ex As Exception
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            Sabitler.HataYaz.Log(ex, "KolaySoft/SendFatura/")
            donus.Hata(ex.Message)
        End Try
        Return donus
    End Function


    ''' <summary>
    ''' The flow matches SendFatura, but it uses the e-archive client and its sendInvoiceWithoutId
    ''' and addresses the document to the e-mail returned with the XML. Print types other than 4, 5
    ''' and 6 get a "slip print type empty" message followed by the "Xml oluşturulamadı" error.
    ''' </summary>
    Public Function SendArsiv(fis As Long, belgeBasimTipi As Integer) As EbelgeDonus Implements IEfatura.SendArsiv
        Dim donus As New EbelgeDonus
        Dim xmlDonus As XmlDonus
        Try
            xmlDonus = Nothing
            If belgeBasimTipi.In(4, 5, 6) Then
                xmlDonus = CreateXml.GetInstance.Arsiv(fis, _gonderici)
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.BOSGECILEMEZ, "FIS_BASIM_TIPI_BOS", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            End If
            If Not IsNothing(xmlDonus) AndAlso Not IsNothing(xmlDonus.Xml) Then
                Dim client = New KolayEarsive.EArchiveInvoiceWSClient()
                Dim scope As New OperationContextScope(client.InnerChannel)
                Try
                OperationContext.Current.OutgoingMessageProperties(HttpRequestMessageProperty.Name) = _prop
                Dim invoiceArr As KolayEarsive.InputDocument() = New KolayEarsive.InputDocument(0) {}
                Dim doc As New KolayEarsive.InputDocument() With {.destinationUrn = xmlDonus.Email,
                    .sourceUrn = _gonderici.FaturaFirmaKodu,
                    .xmlContent = xmlDonus.Xml,
                    .documentUUID = xmlDonus.Uid,
                    .documentId = "",
                    .documentDate = xmlDonus.Tarih}

                invoiceArr(0) = doc
                ' The same 0-or-400 validation rule applies to archive documents.
                Dim controlResult = client.controlInvoiceXML(xmlDonus.Xml)
                If Sabitler.Conv.CInt_(controlResult.code, 0) = 0 OrElse Sabitler.Conv.CInt_(controlResult.code, 0) = 400 Then
                    Dim result = client.sendInvoiceWithoutId(invoiceArr)

                    If Not IsNothing(result(0)) Then
                        Dim rvalue = result(0)
                        If Not IsNothing(rvalue) AndAlso Sabitler.Conv.CInt_(rvalue.code, 0) = 0 Then
                            If Not IsNothing(rvalue.documentUUID) AndAlso rvalue.documentUUID <> "" Then
                                donus.Uid = rvalue.documentUUID
                            Else
                                donus.Uid = "Kod alınamadı portaldan kontrol ediniz"
                            End If
                            donus.BelgeNo = rvalue.documentID
                            EUtil.UpdateFinans(donus, fis)
                        Else
                            ' Gives the same "code//cause" Uid and numeric ErrorCode as in
                            ' SendFatura.
                            donus.Uid = rvalue.code & "//" & rvalue.cause
                            donus.ErrorCode = Sabitler.Conv.CInt_(rvalue.code, 0)
                        End If
                    End If
                Else
                    donus.Uid = controlResult.code & "//" & controlResult.cause
                    donus.ErrorCode = Sabitler.Conv.CInt_(controlResult.code, 0)
                End If
                Finally
                    scope.Dispose()
                    If client.State = CommunicationState.Faulted Then client.Abort() Else client.Close()
                End Try
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "Xml oluşturulamadı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                donus.Hata("Xml oluşturulamadı")
            End If
        Catch ex As Exception
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            Sabitler.HataYaz.Log(ex, "KolaySoft/SendArsiv/")
            donus.Hata(ex.Message)
        End Try
        Return donus
    End Function

    Public Function EfaturaMuklefimi(vegiNumarasi As String) As ResultEfaturaMukellefimi Implements IEfatura.EfaturaMuklefimi
        ' Returns an empty result without calling the service.
        Return New ResultEfaturaMukellefimi
    End Function

    ''' <summary>
    ''' The empty body makes this return 0.
    ''' </summary>
    Public Function Status(value As StatusList) As Integer Implements IEfatura.GetStatus

    End Function

    ''' <summary>
    ''' The empty body makes this return Nothing.
    ''' </summary>
    Public Function SendAdisyon(fis As Long, belgeBasimTipi As Integer) As EbelgeDonus Implements IEfatura.SendAdisyon

    End Function

    ' joined from KolaySoft.vb (left-out copy)
    ''' <summary>
    ''' Returns Nothing, which SendEFatura counts as a failed attempt and retries.
    ''' </summary>
    Public Function SendIrsaliye(fis As Long, firmaAlias As String) As EbelgeDonus Implements IEfatura.SendIrsaliye
        Return Nothing
    End Function

End Class
