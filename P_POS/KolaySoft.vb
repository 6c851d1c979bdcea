Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports EFaturaUtil
Imports Mesajci
Imports Extensions

Partial Public Class KolaySoft
    Implements IEfatura

    ''' <summary>
    ''' Sends a sale's UBL XML to KolaySoft's e-invoice and e-archive SOAP services and turns the
    ''' reply into an EbelgeDonus. The single instance, made on the first GetInstance call, builds
    ''' the Username and Password HTTP headers once from the sender info and keeps them in _prop.
    ''' Every send attaches _prop to its outgoing request. Each send builds the XML through
    ''' CreateXml, checks it with controlInvoiceXML, and sends it only if that check passes. On
    ''' success it stores the returned number through EUtil.UpdateFinans. Failures come back inside
    ''' the result rather than as exceptions, and only SendFatura and SendArsiv call the service.
    ''' </summary>
    Private ReadOnly _prop As HttpRequestMessageProperty

    Private ReadOnly _gonderici As GondericiInfo

    ''' <summary>
    ''' Stays Nothing until the first GetInstance call. After that every call returns the same
    ''' instance, so a gonderici passed on a later call is ignored and the headers keep the
    ''' credentials from the first call.
    ''' </summary>
    Private Shared Lazy As Lazy(Of KolaySoft) = Nothing
    Public Shared Function GetInstance(gonderici As GondericiInfo) As IEfatura
        If IsNothing(Lazy) Then
            Lazy = New Lazy(Of KolaySoft)(Function() New KolaySoft(gonderici))
        End If
        Return Lazy.Value
    End Function

    ''' <summary>
    ''' Private, so instances come only from GetInstance. An exception while building the headers is
    ''' logged and not rethrown, so construction still completes.
    ''' </summary>
    Private Sub New(info As GondericiInfo)
        Try
            _gonderici = info
            _prop = New HttpRequestMessageProperty()
            _prop.Headers.Add("Username", _gonderici.FaturaKullaniciAdi)
            _prop.Headers.Add("Password", _gonderici.FaturaSifre)
        Catch ex As Exception
            Sabitler.HataYaz.Log(ex, "KolaySoft/New/")
        End Try


    End Sub

    Public Function SendFatura(fis As Long, firmaAlias As String) As EbelgeDonus Implements IEfatura.SendFatura
        Dim result As New EbelgeDonus

        Try
            Dim xml As XmlDonus = CreateXml.GetInstance.Fatura(fis, _gonderici)

            ' CreateXml may return Nothing or an XmlDonus without XML. Either case is shown to the
            ' user and returned as an error without calling the service.
            If Not IsNothing(xml) AndAlso Not IsNothing(xml.Xml) Then
                Dim efaturaClient As KolayEfatura.InvoiceWSClient

                efaturaClient = New KolayEfatura.InvoiceWSClient()

                Dim OperationContextScope As OperationContextScope
                ' The scope makes OperationContext.Current belong to this client's channel.
                ' Setting the HTTP request property on it therefore adds the Username and Password
                ' headers to the calls made on efaturaClient.
                OperationContextScope = New OperationContextScope(efaturaClient.InnerChannel)
                Try

                Dim context As OperationContext
                context = OperationContext.Current
                context.OutgoingMessageProperties(HttpRequestMessageProperty.Name) = _prop

                Dim inputs(0) As KolayEfatura.InputDocument

                ' The first slot carries the document. documentId is sent empty, and the number
                ' comes back as documentID in the response.
                Dim input As New KolayEfatura.InputDocument
                ' The receiver is addressed by the alias the caller passed in.
                input.destinationUrn = firmaAlias
                input.sourceUrn = _gonderici.FaturaFirmaKodu
                input.xmlContent = xml.Xml
                input.documentUUID = xml.Uid
                input.documentId = ""
                input.documentDate = xml.Tarih
                inputs(0) = input

                ' Validation runs before any send, and its code decides whether the send happens.
                Dim reCheck = efaturaClient.controlInvoiceXML(xml.Xml)

                ' Codes 0 and 400 both let the send go ahead. Any other code is returned without
                ' sending: Uid holds the code and cause joined by "//" (code "12" with cause "x"
                ' gives "12//x"), and ErrorCode holds the code.
                If Conv.CInt_(reCheck.code) = 0 OrElse Conv.CInt_(reCheck.code) = 400 Then
                    Dim resean As KolayEfatura.EntResponse() = efaturaClient.sendInvoiceWithoutDocumentId(inputs)

                    ' Only the first response is read, matching the single document sent. If that
                    ' response is Nothing, result is returned exactly as it was created.
                    If Not IsNothing(resean(0)) Then

                        Dim re = resean(0)

                        If Not IsNothing(re) AndAlso Conv.CInt_(re.code) = 0 Then

                            ' When the reply has no UUID, Uid gets a notice telling staff to check
                            ' the portal, but BelgeNo is still taken from the reply.
                            If Not IsNothing(re.documentUUID) AndAlso re.documentUUID <> "" Then
                                result.Uid = re.documentUUID
                            Else
                                result.Uid = "Kod alınamadı portaldan kontrol ediniz"
                            End If
                            result.BelgeNo = re.documentID

                            ' Runs only on a zero response code and after Uid and BelgeNo are
                            ' filled, because UpdateFinans receives the filled result.
                            EUtil.UpdateFinans(result, fis)
                        Else
                            result.Uid = re.code & "//" & re.cause
                            result.ErrorCode = Conv.CInt_(re.code)
                        End If
                    End If
                Else
                    result.Uid = reCheck.code & "//" & reCheck.cause
                    result.ErrorCode = Conv.CInt_(reCheck.code)
                End If
                Finally
                    OperationContextScope.Dispose()
                    If efaturaClient.State = CommunicationState.Faulted Then efaturaClient.Abort() Else efaturaClient.Close()
                End Try
            Else
                Sabitler.Msg.ShowMessage(MesajTuru.HATA, "Xml oluşturulamadı")
                result.Hata("Xml oluşturulamadı")
            End If

        Catch ex As Exception
            ' Any exception, including one from the web service, is shown, logged and put into
            ' result, so callers always get a non-Nothing EbelgeDonus.
            Sabitler.Msg.ShowMessage(MesajTuru.HATA, ex.Message)
            Sabitler.HataYaz.Log(ex, "KolaySoft/SendFatura/")
            result.Hata(ex.Message)
        End Try

        Return result
    End Function

    Public Function SendArsiv(fis As Long, belgeBasimTipi As Integer) As EbelgeDonus Implements IEfatura.SendArsiv
        Dim result As New EbelgeDonus

        Try
            Dim xml As XmlDonus = Nothing

            ' Only the three e-archive print types build XML. Any other type warns the user and,
            ' because xml stays Nothing, also ends in the "Xml oluşturulamadı" branch below.
            If belgeBasimTipi.In({FisBasimTipi.EARSIV_EMAIL, FisBasimTipi.EARSIV_KAGIT, FisBasimTipi.EARSIV_SMS}) Then
                xml = CreateXml.GetInstance.Arsiv(fis, _gonderici)
            Else
                Sabitler.Msg.ShowMessage(MesajTuru.BOSGECILEMEZ, "FIS_BASIM_TIPI_BOS")
            End If


            If Not IsNothing(xml) AndAlso Not IsNothing(xml.Xml) Then
                Dim earsivClient As New KolayEarsive.EArchiveInvoiceWSClient()

                Dim OperationContextScope As OperationContextScope
                OperationContextScope = New OperationContextScope(earsivClient.InnerChannel)
                Try

                Dim context As OperationContext
                context = OperationContext.Current
                context.OutgoingMessageProperties(HttpRequestMessageProperty.Name) = _prop

                Dim inputs(0) As KolayEarsive.InputDocument

                Dim input As New KolayEarsive.InputDocument
                ' E-archive documents are addressed to the e-mail carried in the generated XML
                ' data rather than to an alias.
                input.destinationUrn = xml.Email
                input.sourceUrn = _gonderici.FaturaFirmaKodu
                input.xmlContent = xml.Xml
                input.documentUUID = xml.Uid
                input.documentId = ""
                input.documentDate = xml.Tarih
                inputs(0) = input

                ' Applies the same validation and code rules as SendFatura, using the e-archive
                ' client, whose send call is sendInvoiceWithoutId.
                Dim reCheck = earsivClient.controlInvoiceXML(xml.Xml)

                If Conv.CInt_(reCheck.code) = 0 OrElse Conv.CInt_(reCheck.code) = 400 Then

                    Dim resean As KolayEarsive.EntResponse() = earsivClient.sendInvoiceWithoutId(inputs)

                    If Not IsNothing(resean(0)) Then

                        Dim re = resean(0)

                        If Not IsNothing(re) AndAlso Conv.CInt_(re.code) = 0 Then

                            If Not IsNothing(re.documentUUID) AndAlso re.documentUUID <> "" Then
                                result.Uid = re.documentUUID
                            Else
                                result.Uid = "Kod alınamadı portaldan kontrol ediniz"
                            End If
                            result.BelgeNo = re.documentID

                            EUtil.UpdateFinans(result, fis)
                        Else
                            result.Uid = re.code & "//" & re.cause
                            result.ErrorCode = Conv.CInt_(re.code)
                        End If
                    End If
                Else
                    result.Uid = reCheck.code & "//" & reCheck.cause
                    result.ErrorCode = Conv.CInt_(reCheck.code)
                End If
                Finally
                    OperationContextScope.Dispose()
                    If earsivClient.State = CommunicationState.Faulted Then earsivClient.Abort() Else earsivClient.Close()
                End Try
            Else
                Sabitler.Msg.ShowMessage(MesajTuru.HATA, "Xml oluşturulamadı")
                result.Hata("Xml oluşturulamadı")
            End If

        Catch ex As Exception
            Sabitler.Msg.ShowMessage(MesajTuru.HATA, ex.Message)
            Sabitler.HataYaz.Log(ex, "KolaySoft/SendArsiv/")
            result.Hata(ex.Message)
        End Try
        Return result
    End Function

    Public Function EfaturaMuklefimi(vegiNumarasi As String) As ResultEfaturaMukellefimi Implements IEfatura.EfaturaMuklefimi
        ' Always returns the default status KOTROL_EDILEMEDI without asking any service.
        Return New ResultEfaturaMukellefimi()
    End Function

    Public Function SendAdisyon(fis As Long, belgeBasimTipi As Integer) As EbelgeDonus Implements IEfatura.SendAdisyon
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns Nothing, which SendEFatura counts as a failed attempt and retries.
    ''' </summary>
    Public Function SendIrsaliye(fis As Long, firmaAlias As String) As EbelgeDonus Implements IEfatura.SendIrsaliye
        Return Nothing
    End Function
End Class

''' <summary>
''' Holds the result of a taxpayer check. Sonuc starts as KOTROL_EDILEMEDI, and both integrators
''' shown here return it unchanged.
''' </summary>
Public Class ResultEfaturaMukellefimi
    Public Sonuc As Status = Status.KOTROL_EDILEMEDI

    Public Enum Status
        EVET = 0
        HAYIR = 1
        KOTROL_EDILEMEDI = 2
    End Enum
End Class
