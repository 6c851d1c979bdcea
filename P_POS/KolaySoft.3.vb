' Sends an archive invoice to a SOAP service that authenticates with Username and Password HTTP
' headers, then saves the returned identifiers on the FIS and FINANS rows. The single instance
' builds those headers once, and SendArsiv attaches them to its calls through an
' OperationContextScope. Each send first asks the service to check the XML. Only a check code of 0
' or 400 leads to the actual send, and any other code comes back in the result.
Option Explicit On
Imports System.ServiceModel.Channels
Imports System.ServiceModel
Imports P_POS.KolayEarsive

Public Class KolaySoft
    Implements IEfatura
    Private Shared ReadOnly Instance As New KolaySoft
    ''' <summary>
    ''' Built once in the constructor and shared by all sends.
    ''' </summary>
    Private prop As HttpRequestMessageProperty

    Private Sub New()
        prop = New HttpRequestMessageProperty
        prop.Headers.Add("Username", Sabitler.EFaturaKullaniciAdi)
        prop.Headers.Add("Password", Sabitler.EFaturaSifre)
    End Sub

    Public Shared ReadOnly Property GetInstance() As KolaySoft
        Get
            Return Instance
        End Get
    End Property


    Public Function SendArsiv(fis As Long, belgeBasimTipi As Integer, firmaKisaKodu As String) As EbelgeDonus Implements IEfatura.SendArsiv
        Dim xmlStr As XmlDonus


        ' XmlOlustur.Arsiv returns an object whose Xml, Email, Uid and Tarih fill the request
        ' below; other document types leave it Nothing.
        If belgeBasimTipi = PbtFrontOfficeEnums.PaketServis.GelirBelgeTipi.Fatura Or belgeBasimTipi = PbtFrontOfficeEnums.PaketServis.GelirBelgeTipi.EFatura Or belgeBasimTipi = PbtFrontOfficeEnums.PaketServis.GelirBelgeTipi.SMM Then
            xmlStr = New XmlOlustur().Arsiv(fis)
        Else
            xmlStr = Nothing
            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Bosgecilemez, "FIS_BASIM_TIPI_BOS", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
        End If

        Dim result As New EbelgeDonus
        ' Without XML, no client is created and an empty EbelgeDonus is returned.
        If Not IsNothing(xmlStr) AndAlso Not IsNothing(xmlStr.Xml) Then
            Dim client As New EArchiveInvoiceWSClient
            Try
            ' Headers set on OperationContext.Current apply only to calls made inside this scope,
            ' so both service calls must stay within it.
            Using scope As New OperationContextScope(client.InnerChannel)
                OperationContext.Current.OutgoingMessageProperties(HttpRequestMessageProperty.Name) = prop
                Dim model(0) As InputDocument
                Dim inputDoc As InputDocument = New InputDocument
                inputDoc.destinationUrn = xmlStr.Email
                inputDoc.sourceUrn = Sabitler.EFaturaFirmaKodu
                inputDoc.xmlContent = xmlStr.Xml
                inputDoc.documentUUID = xmlStr.Uid
                inputDoc.documentId = ""
                inputDoc.documentDate = xmlStr.Tarih
                model(0) = inputDoc

                ' The check result decides whether sendInvoiceWithoutId runs; its code is compared
                ' through Sabitler.CInt_ with 0 as the second argument.
                Dim ressE As EntResponse = client.controlInvoiceXML(xmlStr.Xml)
                If Sabitler.CInt_(ressE.code, 0) = 0 OrElse Sabitler.CInt_(ressE.code, 0) = 400 Then
                    ' documentId is sent empty, and the documentID in the reply becomes BelgeNo.
                    Dim ress As EntResponse() = client.sendInvoiceWithoutId(model)

                    If Not IsNothing(ress(0)) Then
                        Dim res As EntResponse = ress(0)
                        If Not IsNothing(res) Then
                            If Sabitler.CInt_(res.code, 0) = 0 Then
                                If Not IsNothing(res.documentUUID) AndAlso res.documentUUID <> "" Then
                                    result.Uid = res.documentUUID
                                Else
                                    result.Uid = "Kod alınamadı portaldan kontrol ediniz"
                                End If
                                result.BelgeNo = res.documentID
                                Sabitler.DblServer.SaveRow("UPDATE FIS SET E_FATURA_GIDIS_ZAMANI=GETDATE(),E_FATURA_GIDIS_KODU='" & Replace(result.Uid, "'", "''") & "',BELGENO='" & Replace(result.BelgeNo, "'", "''") & "' WHERE ID=" & fis.ToString)
                                Sabitler.DblServer.SaveRow("UPDATE FINANS SET BELGENO='" & Replace(result.BelgeNo, "'", "''") & "' WHERE FIS=" & fis.ToString)
                            Else
                                ' A service error is returned as code//cause, e.g. 12 and X give
                                ' 12//X, and the code also goes into ErrorCode.
                                result.Uid = res.code & "//" & res.cause
                                result.ErrorCode = Sabitler.CInt_(res.code, 0)
                            End If
                        End If
                    End If
                Else
                    result.Uid = ressE.code & "//" & ressE.cause
                    result.ErrorCode = Sabitler.CInt_(ressE.code, 0)
                End If

            End Using
            Finally
                ' A faulted channel has to be aborted because Close on it throws; otherwise Close
                ' ends the channel normally.
                If client.State = CommunicationState.Faulted Then
                    client.Abort()
                Else
                    client.Close()
                End If
            End Try
        End If
        Return result

    End Function
End Class
