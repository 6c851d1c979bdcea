' Sends an archive invoice for a receipt (fis) to a SOAP integration service and writes the
' returned identifiers back to the FIS and FINANS rows. The single instance is reached through
' GetInstance, which logs in again on every read and keeps the ticket in shared state. SendArsiv
' therefore uses the ticket from the most recent GetInstance call. It builds the XML with
' XmlOlustur, posts it, and maps the reply into an EbelgeDonus.
Option Explicit On
Imports System.Text
Imports System.ServiceModel.Channels
Imports System.ServiceModel
Imports System.IO


Public Class DigitalPlanet
    Implements IEfatura
    Private Shared _client As New eFaturaServis.IntegrationServiceSoapClient
    Private Shared _ticket As String
    Private Shared ReadOnly Instance As New DigitalPlanet()


    Private Sub New()

    End Sub

    Public Shared ReadOnly Property GetInstance() As DigitalPlanet
        Get
            ' Requests a fresh ticket on each property read; if the login call throws, the
            ' exception leaves the property and no instance is returned.
            _ticket = _client.GetFormsAuthenticationTicket(Sabitler.EFaturaFirmaKodu.Trim, Sabitler.EFaturaKullaniciAdi.Trim, Sabitler.EFaturaSifre)
            Return Instance

        End Get
    End Property

    Public Function SendArsiv(fis As Long, belgeBasimTipi As Integer, firmaKisaKodu As String) As EbelgeDonus Implements IEfatura.SendArsiv
        Dim result As New EbelgeDonus
        Dim xmlSend As New XmlOlustur
        Dim xmlStr As String


        ' Only these three document types produce XML; any other type shows a message and leaves
        ' xmlStr Nothing, so nothing is sent and an empty result is returned.
        If belgeBasimTipi = PbtFrontOfficeEnums.PaketServis.GelirBelgeTipi.Fatura Or belgeBasimTipi = PbtFrontOfficeEnums.PaketServis.GelirBelgeTipi.EFatura Or belgeBasimTipi = PbtFrontOfficeEnums.PaketServis.GelirBelgeTipi.SMM Then
            xmlStr = xmlSend.Arsiv(fis).Xml
        Else
            xmlStr = Nothing
            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Bosgecilemez, "FIS_BASIM_TIPI_BOS", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
        End If

        If Not IsNothing(xmlStr) Then
            Dim response As eFaturaServis.EArchiveStateResult = _client.SendEArchiveData(_ticket, eFaturaServis.File.UBL, Encoding.UTF8.GetBytes(xmlStr), firmaKisaKodu, String.Empty)


            ' ErrorCode 0 means success, and the first returned invoice supplies both the UUID and
            ' the InvoiceId.
            If Not IsNothing(response) AndAlso response.ErrorCode = 0 Then
                If Not IsNothing(response.Invoices(0).UUID) AndAlso response.Invoices(0).UUID <> "" Then
                    result.Uid = response.Invoices(0).UUID
                Else
                    result.Uid = "Kod alınamadı portaldan kontrol ediniz"
                End If
                result.BelgeNo = response.Invoices(0).InvoiceId
                ' Single quotes are doubled so the values fit inside SQL string literals, e.g. A'B
                ' becomes A''B; fis is numeric and is appended unquoted.
                Sabitler.DblServer.SaveRow("UPDATE FIS SET E_FATURA_GIDIS_ZAMANI=GETDATE(),E_FATURA_GIDIS_KODU='" & Replace(result.Uid, "'", "''") & "',BELGENO='" & Replace(result.BelgeNo, "'", "''") & "' WHERE ID=" & fis.ToString)
                Sabitler.DblServer.SaveRow("UPDATE FINANS SET BELGENO='" & Replace(result.BelgeNo, "'", "''") & "' WHERE FIS=" & fis.ToString)
            ElseIf Not IsNothing(response) Then
                ' A service error is reported as code//description, e.g. 5 and X give 5//X; a
                ' Nothing response leaves the result untouched.
                result.Uid = response.ErrorCode & "//" & response.ServiceResultDescription
                result.ErrorCode = response.ErrorCode
            End If
        End If


        Return result
    End Function
End Class
