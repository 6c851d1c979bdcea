' Sends receipts as UBL invoices and e-archive invoices to a SOAP integration service that
' authenticates with a forms ticket. GetInstance creates one shared instance from the first
' caller's sender details, and that instance holds the client. Each send builds XML with
' CreateXml, requests a fresh ticket through GetTicket and posts the UTF-8 bytes; on success the
' UUID and invoice number are stored through UpdateFinans. No stored result or connection state is
' checked before sending, and the tax number check and status query make no remote call.
Imports Utility
Imports EFaturaUtil
Imports P_POS.eFaturaServis
Imports System.Text
Imports Extensions
Public Class DigitalPlanet
    Implements IEfatura

    Private ReadOnly _client As IntegrationServiceSoapClient
    Private _ticket As String
    Private ReadOnly _gonderici As GondericiInfo
    ''' <summary>
    ''' Only the first GetInstance call creates the instance; later calls return it even when they
    ''' pass different sender details.
    ''' </summary>
    Private Shared Lazy As Lazy(Of DigitalPlanet) = Nothing
    Public Shared Function GetInstance(gonderici As GondericiInfo) As IEfatura
        If (IsNothing(Lazy)) Then
            Lazy = New Lazy(Of DigitalPlanet)(Function() New DigitalPlanet(gonderici))
        End If
        Return Lazy.Value
    End Function

    Private Sub New(gonderici As GondericiInfo)
        Try
            _gonderici = gonderici
            _client = New IntegrationServiceSoapClient()

            ' A ticket is fetched here, and every send requests a fresh one. If this fails,
            ' the error is logged and _ticket stays Nothing until the next send.
            GetTicket()
        Catch ex As Exception
            HataYaz.Log(ex, "DigitalPlanet/New/")
        End Try

    End Sub

    ''' <summary>
    ''' Logs in with the company code, user name and password, then stores the ticket in _ticket and
    ''' also returns it.
    ''' </summary>
    Private Function GetTicket() As String
        _ticket = _client.GetFormsAuthenticationTicket(_gonderici.FaturaFirmaKodu,
                                                       _gonderici.FaturaKullaniciAdi,
                                                       _gonderici.FaturaSifre)
        Return _ticket
    End Function

    Public Function SendFatura(fis As Long, firmaAlias As String) As EbelgeDonus Implements IEfatura.SendFatura
        Dim res As New EbelgeDonus
        Try
            Dim xmlRes As XmlDonus = CreateXml.GetInstance.Fatura(fis, _gonderici)
            If Not IsNothing(xmlRes) AndAlso Not IsNothing(xmlRes.Xml) Then
                ' GetTicket is evaluated as an argument, so every send authenticates anew before
                ' posting. The company code is passed again, along with an empty string and the
                ' receiver alias.
                Dim resData As EnvelopeStateResult =
                    _client.SendInvoiceData(GetTicket(), File.UBL,
                                            Encoding.UTF8.GetBytes(xmlRes.Xml),
                                            _gonderici.FaturaFirmaKodu, String.Empty, firmaAlias)
                ' ErrorCode 0 means the send was accepted; only the first entry of Invoices is
                ' read, because one document is sent.
                If Not IsNothing(resData) AndAlso resData.ErrorCode = 0 Then
                    If Not IsNothing(resData.Invoices(0).UUID) AndAlso resData.Invoices(0).UUID.ExNotEmpty Then
                        res.Uid = resData.Invoices(0).UUID
                    Else
                        res.Uid = "Kod alınamadı portaldan kontrol ediniz"
                    End If
                    res.BelgeNo = resData.Invoices(0).InvoiceId
                    UpdateFinans(res, fis)
                Else
                    ' The code and description are joined, so code 5 with description "X" gives
                    ' "5//X"; the code itself is also returned as ErrorCode.
                    res.Uid = resData.ErrorCode & "//" & resData.ServiceResultDescription
                    res.ErrorCode = resData.ErrorCode
                End If
            Else
                ' Errors are shown to the user through Msg and also returned in the result.
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, "Xml oluşturulamadı")
                res.Hata("Xml oluşturulamadı")
            End If
        Catch ex As Exception
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.Message)
            HataYaz.Log(ex, "DigitalPlanet/SendFatura/")
            res.Hata(ex.Message)
        End Try
        Return res
    End Function

    Public Function SendArsiv(fis As Long, belgeBasimTipi As Integer) As EbelgeDonus Implements IEfatura.SendArsiv
        Dim res As New EbelgeDonus
        Try
            Dim xmlRes As XmlDonus = Nothing
            ' Only printing types 4, 5 and 6 build e-archive XML; other values show a message and
            ' end in the XML error branch.
            If belgeBasimTipi.In(4, 5, 6) Then
                xmlRes = CreateXml.GetInstance.Arsiv(fis, _gonderici)
            Else
                Msg.ShowMessage(Mesajci.MesajTuru.BOSGECILEMEZ, "FIS_BASIM_TIPI_BOS")
            End If

            If Not IsNothing(xmlRes) AndAlso Not IsNothing(xmlRes.Xml) Then
                ' The e-archive call takes no receiver alias.
                Dim resData As EArchiveStateResult =
                    _client.SendEArchiveData(GetTicket(), File.UBL,
                                             Encoding.UTF8.GetBytes(xmlRes.Xml),
                                             _gonderici.FaturaFirmaKodu, String.Empty)

                If Not IsNothing(resData) AndAlso resData.ErrorCode = 0 Then
                    If Not IsNothing(resData.Invoices(0).UUID) AndAlso resData.Invoices(0).UUID.ExNotEmpty Then
                        res.Uid = resData.Invoices(0).UUID
                    Else
                        res.Uid = "Kod alınamadı portaldan kontrol ediniz"
                    End If
                    res.BelgeNo = resData.Invoices(0).InvoiceId
                    UpdateFinans(res, fis)
                Else
                    res.Uid = resData.ErrorCode & "//" & resData.ServiceResultDescription
                    res.ErrorCode = resData.ErrorCode
                End If
            Else
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, "Xml oluşturulamadı")
                res.Hata("Xml oluşturulamadı")
            End If
        Catch ex As Exception
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.Message)
            HataYaz.Log(ex, "DigitalPlanet/SendArsiv/")
            res.Hata(ex.Message)
        End Try
        Return res
    End Function

    ''' <summary>
    ''' Makes no service call and returns a new result with Sonuc left at its initial value.
    ''' </summary>
    Public Function EfaturaMuklefimi(vegiNumarasi As String) As ResultEfaturaMukellefimi Implements IEfatura.EfaturaMuklefimi

        Dim res As New ResultEfaturaMukellefimi
        Return res
    End Function


    ''' <summary>
    ''' Returns 0 without querying anything.
    ''' </summary>
    Private Function IEfatura_GetStatus(value As StatusList) As Integer Implements IEfatura.GetStatus
        Return 0
    End Function

#Region "ADISYON"
    ''' <summary>
    ''' Returns Nothing, so callers must handle a Nothing result.
    ''' </summary>
    Public Function SendAdisyon(fis As Long, belgeBasimTipi As Integer) As EbelgeDonus Implements IEfatura.SendAdisyon
        Return Nothing
    End Function
#End Region


End Class
