Imports P_POS.TurkKepService
Imports EFaturaUtil
Imports Mesajci
Imports Extensions
Imports Utility

Partial Public Class TurkKep
    Implements IEfatura

    ''' <summary>
    ''' Sends a sale's UBL XML to TurkKep's e-invoice SOAP service through one long-lived client and
    ''' session token. The single instance, made on the first GetInstance call, opens the session
    ''' once in its constructor, and every send reuses _client and _token. SendFatura and SendArsiv
    ''' build the XML, upload it with UBLFaturaGonder, then ask for the invoice number using the
    ''' returned id. On status 100 they update finance records through EUtil and store the id and
    ''' UUID pair in E_FATURA_ID_UID. Errors come back inside the EbelgeDonus, and the remaining
    ''' interface methods return fixed values.
    ''' </summary>
    Private ReadOnly _client As EFaturaEntegrasyon2SoapClient = Nothing
    ''' <summary>
    ''' Session token from OturumAc, passed as the first argument to every service call.
    ''' </summary>
    Private ReadOnly _token As String

    Private ReadOnly _gonderici As GondericiInfo


    ''' <summary>
    ''' Stays Nothing until the first GetInstance call. Once a session token is held, later calls
    ''' return the same instance whatever gonderici they pass, so the session keeps that caller's
    ''' credentials. An instance without a token is replaced on the next call.
    ''' </summary>
    Private Shared Lazy As Lazy(Of TurkKep) = Nothing
    Public Shared Function GetInstance(gonderici As GondericiInfo) As IEfatura
        If IsNothing(Lazy) OrElse (Lazy.IsValueCreated AndAlso String.IsNullOrEmpty(Lazy.Value._token)) Then
            Lazy = New Lazy(Of TurkKep)(Function() New TurkKep(gonderici))
        End If
        Return Lazy.Value
    End Function

    ''' <summary>
    ''' Opens the session once. If the client or OturumAc throws, the error is logged and not
    ''' rethrown, and the constructor still completes.
    ''' </summary>
    Private Sub New(gonderici As GondericiInfo)
        Try
            _gonderici = gonderici
            _client = New EFaturaEntegrasyon2SoapClient()
            _token = _client.OturumAc(_gonderici.FaturaKullaniciAdi, _gonderici.FaturaSifre)
        Catch ex As Exception
            Sabitler.HataYaz.Log(ex, "TurkKep/New/")
        End Try


    End Sub


    Public Function SendFatura(fis As Long, firmaAlias As String) As EbelgeDonus Implements IEfatura.SendFatura
        Dim result As New EbelgeDonus

        Try
            Dim xml As XmlDonus = CreateXml.GetInstance.Fatura(fis, _gonderici)

            If Not IsNothing(xml) AndAlso Not IsNothing(xml.Xml) Then
                Try
                    ' Returns a numeric id for the uploaded document, and only ids above zero
                    ' continue. For zero or less, nothing is set on result and it is returned as
                    ' created.
                    Dim uuId As Long = _client.UBLFaturaGonder(_token, xml.Xml, "", False, False, 1)

                    If Not IsNothing(uuId) AndAlso uuId > 0 Then
                        ' A second call fetches the invoice number by that id. StatusCode 100 is
                        ' the only status treated as success.
                        Dim invoiceNumber = _client.FaturaNumarasiSorgula(_token, uuId)

                        If Not IsNothing(invoiceNumber) AndAlso invoiceNumber.StatusCode = 100 Then
                            If Not IsNothing(invoiceNumber.InvoceNumber) AndAlso invoiceNumber.InvoceNumber <> "" Then
                                ' Uid is the UUID generated with the XML, not a value from the
                                ' service. It is used only when a number came back; otherwise Uid
                                ' gets the portal-check notice.
                                result.Uid = xml.Uid
                            Else
                                result.Uid = "Kod alınamadı portaldan kontrol ediniz"
                            End If
                            result.BelgeNo = invoiceNumber.InvoceNumber

                            EUtil.UpdateFinans(result, fis)

                            ' Records the service id next to the document UUID, with single quotes
                            ' in the UUID doubled for the SQL string literal.
                            DataLayer.GetInstance.SaveRow("INSERT INTO E_FATURA_ID_UID (FATURA_ID,UID) VALUES (" & uuId & ",'" & Replace(xml.Uid, "'", "''") & "')")
                        Else
                            ' For any other status, Uid holds the status and message joined by
                            ' "//" (120 with "x" gives "120//x"), and ErrorCode holds the status.
                            result.Uid = invoiceNumber.StatusCode & "//" & invoiceNumber.StatusMessage
                            result.ErrorCode = invoiceNumber.StatusCode
                        End If

                    End If
                Catch ex As Exception
                    ' Service errors are caught here, shown as a DIGER message and returned in
                    ' result. Unlike the outer catch, they are not logged.
                    result.Hata(ex.Message)
                    Sabitler.Msg.ShowMessage(MesajTuru.DIGER, ex.Message)
                End Try
            Else
                Sabitler.Msg.ShowMessage(MesajTuru.HATA, "Xml oluşturulamadı")
                result.Hata("Xml oluşturulamadı")
            End If
        Catch ex As Exception
            Sabitler.Msg.ShowMessage(MesajTuru.HATA, ex.Message)
            Sabitler.HataYaz.Log(ex, "TurkKep/SendFatura/")
            result.Hata(ex.Message)

        End Try

        Return result
    End Function

    Public Function SendIrsaliye(fis As Long, firmaAlias As String) As EbelgeDonus Implements IEfatura.SendIrsaliye
        ' Returns an empty but non-Nothing result. SendEFatura's retry loop therefore stops after
        ' one attempt and judges the result by its ErrorCode and BelgeNo.
        Return New EbelgeDonus
    End Function

    Public Function SendArsiv(fis As Long, belgeBasimTipi As Integer) As EbelgeDonus Implements IEfatura.SendArsiv
        Dim result As New EbelgeDonus

        Try
            Dim xml As XmlDonus = Nothing

            If belgeBasimTipi.In({FisBasimTipi.EARSIV_EMAIL, FisBasimTipi.EARSIV_KAGIT, FisBasimTipi.EARSIV_SMS}) Then
                xml = CreateXml.GetInstance.Arsiv(fis, _gonderici)
            Else
                Sabitler.Msg.ShowMessage(MesajTuru.BOSGECILEMEZ, "FIS_BASIM_TIPI_BOS")
            End If

            If Not IsNothing(xml) AndAlso Not IsNothing(xml.Xml) Then
                Try
                    ' Identical to the SendFatura call except for the fifth argument, which is
                    ' True here.
                    Dim uuId As Long = _client.UBLFaturaGonder(_token, xml.Xml, "", False, True, 1)

                    If Not IsNothing(uuId) AndAlso uuId > 0 Then
                        Dim invoiceNumber = _client.FaturaNumarasiSorgula(_token, uuId)

                        If Not IsNothing(invoiceNumber) AndAlso invoiceNumber.StatusCode = 100 Then
                            ' Tests with ExNotEmpty where SendFatura compares against an empty
                            ' string. Otherwise the success handling is the same.
                            If Not IsNothing(invoiceNumber.InvoceNumber) AndAlso invoiceNumber.InvoceNumber.ExNotEmpty Then
                                result.Uid = xml.Uid
                            Else
                                result.Uid = "Kod alınamadı portaldan kontrol ediniz"
                            End If
                            result.BelgeNo = invoiceNumber.InvoceNumber

                            EUtil.UpdateFinans(result, fis)

                            DataLayer.GetInstance.SaveRow("INSERT INTO E_FATURA_ID_UID (FATURA_ID,UID) VALUES (" & uuId & ",'" & Replace(xml.Uid, "'", "''") & "')")
                        Else
                            result.Uid = invoiceNumber.StatusCode & "//" & invoiceNumber.StatusMessage
                            result.ErrorCode = invoiceNumber.StatusCode
                        End If

                    End If
                Catch ex As Exception
                    result.Hata(ex.Message)
                    Sabitler.Msg.ShowMessage(MesajTuru.DIGER, ex.Message)
                End Try
            Else
                Sabitler.Msg.ShowMessage(MesajTuru.HATA, "Xml oluşturulamadı")
                result.Hata("Xml oluşturulamadı")
            End If
        Catch ex As Exception
            Sabitler.Msg.ShowMessage(MesajTuru.HATA, ex.Message)
            Sabitler.HataYaz.Log(ex, "TurkKep/SendArsiv/")
            result.Hata(ex.Message)
        End Try
        Return result
    End Function


    Public Function EfaturaMuklefimi(vegiNumarasi As String) As ResultEfaturaMukellefimi Implements IEfatura.EfaturaMuklefimi
        ' Always returns the default status KOTROL_EDILEMEDI without calling the service.
        Return New ResultEfaturaMukellefimi()
    End Function

    Public Function SendAdisyon(fis As Long, belgeBasimTipi As Integer) As EbelgeDonus Implements IEfatura.SendAdisyon
        ' Returns Nothing, which SendEFatura would count as a failed attempt.
        Return Nothing
    End Function

End Class
