' Implements IEfatura against a SOAP e-invoicing service, with one login per instance. The
' constructor opens a session and keeps the returned token, which every send reuses, and
' GetInstance rebuilds the shared instance when that token is empty. SendFatura and SendArsiv
' follow one path: build UBL XML with CreateXml, upload it, query the document number for the
' returned id, and on status 100 update finance data and store the id-to-Uid mapping. Failures are
' returned inside EbelgeDonus and shown as messages rather than thrown.
Imports EFaturaUtil
Imports Utility
Imports P_POS.TurkKepService
Public Class TurkKep
    Implements IEfatura

    Private ReadOnly _client As EFaturaEntegrasyon2SoapClient = Nothing
    ''' <summary>
    ''' Stays Nothing when login throws, because the constructor swallows the exception; GetInstance
    ''' reads it to decide on a new login.
    ''' </summary>
    Private ReadOnly _token As String
    Private ReadOnly _gonderici As GondericiInfo
    ''' <summary>
    ''' Shared across all callers. Only the gonderici from the first GetInstance call that logs in is used,
    ''' and later arguments are ignored.
    ''' </summary>
    Private Shared Lazy As Lazy(Of TurkKep) = Nothing
    Public Shared Function GetInstance(gonderici As GondericiInfo) As IEfatura
        ' A new Lazy is made when none exists or when a created instance has no token, so a failed
        ' login is retried on the next call with that call's gonderici. An instance not yet
        ' created keeps the gonderici it was first given.
        If IsNothing(Lazy) OrElse (Lazy.IsValueCreated AndAlso String.IsNullOrEmpty(Lazy.Value._token)) Then
            Lazy = New Lazy(Of TurkKep)(Function() New TurkKep(gonderici))
        End If
        Return Lazy.Value
    End Function
    Private Sub New(gonderici As GondericiInfo)
        ' Exceptions are logged and swallowed, so construction still completes and yields an
        ' instance whose token is Nothing.
        Try
            _gonderici = gonderici
            _client = New EFaturaEntegrasyon2SoapClient
            _token = _client.OturumAc(_gonderici.FaturaKullaniciAdi, _gonderici.FaturaSifre)

        Catch ex As Exception
            HataYaz.Log(ex, "TurkKep/New/")
        End Try

    End Sub
    Public Function SendFatura(fis As Long, firmaAlias As String) As EbelgeDonus Implements IEfatura.SendFatura

        Dim donus As New EbelgeDonus
        Try
            Dim xml As XmlDonus = CreateXml.GetInstance.Fatura(fis, _gonderici)

            If Not IsNothing(xml) AndAlso Not IsNothing(xml.Xml) Then
                Try
                    ' The returned id must be positive to go on; otherwise donus comes back with
                    ' nothing set here. This call differs from the one in SendArsiv only in its
                    ' fifth argument and in the XML passed.
                    Dim result As Long = _client.UBLFaturaGonder(_token, xml.Xml, "", False, False, GnrFunc.GetInstance.MultiCompany)
                    If Not IsNothing(result) AndAlso result > 0 Then
                        Dim withUuidReturn As InvoiceNumberReturnType = _client.FaturaNumarasiSorgula(_token, result)
                        If Not IsNothing(withUuidReturn) AndAlso withUuidReturn.StatusCode = 100 Then
                            ' Uid gets the XML's Uid only when a number came back; otherwise it
                            ' holds a notice. The empty BelgeNo copied below then makes
                            ' SendEFatura treat the result as failed and show that notice.
                            If Not IsNothing(withUuidReturn.InvoceNumber) AndAlso withUuidReturn.InvoceNumber <> "" Then
                                donus.Uid = xml.Uid
                            Else
                                donus.Uid = "Kod alınamadı portaldan kontrol ediniz"
                            End If
                            donus.BelgeNo = withUuidReturn.InvoceNumber

                            ' Runs in both branches above, so finance data is updated even when
                            ' the number is empty.
                            EUtil.UpdateFinans(donus, fis)

                            ' Links the service id to the XML Uid, doubling single quotes for the
                            ' SQL literal.
                            DataLayer.GetInstance.SaveRow("INSERT INTO E_FATURA_ID_UID (FATURA_ID,UID) VALUES (" & result.ToString & ",'" & Replace(xml.Uid, "'", "''") & "')")

                        Else
                            ' Any status other than 100 is reported as code, two slashes and
                            ' message, so a status of 5 gives a Uid starting with "5//".
                            donus.Uid = withUuidReturn.StatusCode & "//" & withUuidReturn.StatusMessage
                            donus.ErrorCode = withUuidReturn.StatusCode
                        End If
                    End If
                Catch ex As Exception
                    ' Service errors land here and are only shown. Errors from XML creation reach
                    ' the outer handler, which also logs them.
                    donus.Hata(ex.Message)
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.DIGER, ex.Message)
                End Try
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "Xml oluşturulamadı")
                donus.Hata("Xml oluşturulamadı")
            End If

        Catch ex As Exception
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.Message)
            HataYaz.Log(ex, "TurkKep/SendFatura/")
            donus.Hata(ex.Message)
        End Try
        Return donus
    End Function

    Public Function SendArsiv(fis As Long, belgeBasimTipi As Integer) As EbelgeDonus Implements IEfatura.SendArsiv
        Dim donus As New EbelgeDonus
        Try
            Dim xml As XmlDonus = Nothing
            ' Only these three print types get XML. Any other type shows this message and then
            ' also falls into the XML failure branch, which shows a second one.
            If belgeBasimTipi.In(FisBasimTipi.PerakendeSatis, FisBasimTipi.EArsiv, FisBasimTipi.Adisyon) Then
                xml = CreateXml.GetInstance.Arsiv(fis, _gonderici)
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.BOSGECILEMEZ, "FIS_BASIM_TIPI_BOS")
            End If
            If Not IsNothing(xml) AndAlso Not IsNothing(xml.Xml) Then
                Try

                    Dim result As Long = _client.UBLFaturaGonder(_token, xml.Xml, "", False, True, GnrFunc.GetInstance.MultiCompany)
                    If Not IsNothing(result) AndAlso result > 0 Then
                        Dim withUuidReturn As InvoiceNumberReturnType = _client.FaturaNumarasiSorgula(_token, result)
                        If Not IsNothing(withUuidReturn) AndAlso withUuidReturn.StatusCode = 100 Then
                            If Not IsNothing(withUuidReturn.InvoceNumber) AndAlso withUuidReturn.InvoceNumber.ExNotEmpty Then
                                donus.Uid = xml.Uid
                            Else
                                donus.Uid = "Kod alınamadı portaldan kontrol ediniz"

                            End If
                            donus.BelgeNo = withUuidReturn.InvoceNumber

                            EUtil.UpdateFinans(donus, fis)

                            DataLayer.GetInstance.SaveRow("INSERT INTO E_FATURA_ID_UID (FATURA_ID,UID) VALUES (" & result.ToString & ",'" & Replace(xml.Uid, "'", "''") & "')")

                        Else
                            donus.Uid = withUuidReturn.StatusCode & "//" & withUuidReturn.StatusMessage
                            donus.ErrorCode = withUuidReturn.StatusCode
                        End If
                    End If
                Catch ex As Exception
                    donus.Hata(ex.Message)
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.DIGER, ex.Message)
                End Try
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "Xml oluşturulamadı")
                donus.Hata("Xml oluşturulamadı")
            End If


        Catch ex As Exception
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.Message)
            HataYaz.Log(ex, "TurkKep/SendArsiv/")
            donus.Hata(ex.Message)
        End Try
        Return donus
    End Function
    Public Function EfaturaMuklefimi(vegiNumarasi As String) As ResultEfaturaMukellefimi Implements IEfatura.EfaturaMuklefimi
        Dim sonuc As New ResultEfaturaMukellefimi

        Return sonuc
    End Function
    Private Function GetStatus(value As StatusList) As Integer Implements IEfatura.GetStatus
        Throw New NotSupportedException()
    End Function

    Public Function SendAdisyon(fis As Long, belgeBasimTipi As Integer) As EbelgeDonus Implements IEfatura.SendAdisyon
        Return Nothing
    End Function

    ' joined from TurkKep.vb (left-out copy)
    Public Function SendIrsaliye(fis As Long, firmaAlias As String) As EbelgeDonus Implements IEfatura.SendIrsaliye
        ' Returns an empty but non-Nothing result. SendEFatura's retry loop therefore stops after
        ' one attempt and judges the result by its ErrorCode and BelgeNo.
        Return New EbelgeDonus
    End Function
End Class
