' Sends an archive invoice to a SOAP service that uses a login session, then writes the returned
' number and UUID to the FIS and FINANS tables. The single shared instance logs in once, when it
' is created, and keeps the session id in a request header that every later SendArsiv reuses. Any
' exception during sending or saving is caught and reported as ErrorCode -100, with the exception
' message in Uid.
Option Explicit On
Imports System.ServiceModel
Imports System.Text
Imports P_POS.EdmWebService

Public Class Edm
    Implements IEfatura

#Region "Definitions"

    Private ReadOnly _service As New EFaturaEDMPortClient
    ''' <summary>
    ''' Built once per instance, so CLIENT_TXN_ID and ACTION_DATE keep their creation-time values
    ''' for every request; SESSION_ID stays "0" until login replaces it.
    ''' </summary>
    Private ReadOnly _requestHeader As New REQUEST_HEADERType With {.SESSION_ID = "0", .CLIENT_TXN_ID = Guid.NewGuid.ToString, .APPLICATION_NAME = "EXAMPLE POS",
            .CHANNEL_NAME = Sabitler.FirmaAdi, .HOSTNAME = Sabitler.PcAd, .ACTION_DATE = Date.Now, .ACTION_DATESpecified = True, .REASON = "PROD", .COMPRESSED = "N"}

    Private Shared ReadOnly Instance As New Edm

    Private Sub New()
        Dim request As New LoginRequest With {
            .USER_NAME = Sabitler.EFaturaKullaniciAdi,
            .PASSWORD = Sabitler.EFaturaSifre}
        request.REQUEST_HEADER = _requestHeader

        ' If login fails, a message box shows the error and SESSION_ID remains "0", and later
        ' sends still go out with that header.
        Try
            Dim response As LoginResponse = _service.Login(request)
            _requestHeader.SESSION_ID = response.SESSION_ID
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Shared ReadOnly Property GetInstance() As Edm
        Get
            Return Instance
        End Get
    End Property

#End Region


    Public Function SendArsiv(fis As Long, belgeBasimTipi As Integer, firmaKisaKodu As String) As EbelgeDonus Implements IEfatura.SendArsiv
        Dim sonuc As New EbelgeDonus
        Try

            Dim sendInvoce As New SendInvoiceRequest
            sendInvoce.REQUEST_HEADER = _requestHeader
            ' The receipt id is sent as the invoice UUID, and ID is left empty.
            Dim invc As New INVOICE With {.ID = "", .UUID = fis.ToString}
            Dim invHeader As New INVOICEHEADER With {.INTERNETSALES = False, .SENDER = "", .FROM = "",
                .RECEIVER = "", .TO = "", .INVOICESERIAL_REQUESTED = ""}
            invc.HEADER = invHeader
            invc.CONTENT = New base64Binary


            Dim xmlStr As String
            Dim xmlSend As New XmlOlustur
            If belgeBasimTipi = PbtFrontOfficeEnums.PaketServis.GelirBelgeTipi.Fatura Or belgeBasimTipi = PbtFrontOfficeEnums.PaketServis.GelirBelgeTipi.EFatura Or belgeBasimTipi = PbtFrontOfficeEnums.PaketServis.GelirBelgeTipi.SMM Then
                xmlStr = xmlSend.Arsiv(fis).Xml
            Else
                xmlStr = Nothing
                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Bosgecilemez, "FIS_BASIM_TIPI_BOS", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
            End If

            ' When the document type was rejected above, xmlStr is Nothing and GetBytes throws, so
            ' the Catch returns ErrorCode -100.
            invc.CONTENT.Value = Encoding.UTF8.GetBytes(xmlStr)
            Dim invoices(0) As INVOICE
            invoices(0) = invc
            sendInvoce.INVOICE = invoices
            Dim s As SendInvoiceResponse = _service.SendInvoice(sendInvoce)
            ' The first invoice in the reply supplies BelgeNo and Uid, which the updates below
            ' store with single quotes doubled for the SQL literals.
            sonuc.BelgeNo = s.INVOICE(0).ID
            sonuc.Uid = s.INVOICE(0).UUID

            Sabitler.DblServer.SaveRow("UPDATE FIS SET E_FATURA_GIDIS_ZAMANI=GETDATE(),E_FATURA_GIDIS_KODU='" & Replace(sonuc.Uid, "'", "''") & "',BELGENO='" & Replace(sonuc.BelgeNo, "'", "''") & "' WHERE ID=" & fis.ToString)
            Sabitler.DblServer.SaveRow("UPDATE FINANS SET BELGENO='" & Replace(sonuc.BelgeNo, "'", "''") & "' WHERE FIS=" & fis.ToString)


            sonuc.ErrorCode = 0

        Catch ex As Exception
            sonuc.Uid = ex.Message
            sonuc.ErrorCode = -100
        End Try

        Return sonuc
    End Function
End Class
