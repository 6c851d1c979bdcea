' Sends sales slips to the EDM e-invoice web service as e-invoices or e-archive invoices and
' returns an EbelgeDonus carrying the document number and UUID the service assigns. GetInstance
' creates a single Edm per process. Its constructor logs in once and keeps the returned session in
' a request header that every later send reuses. Each send builds the document XML with CreateXml,
' wraps it as UTF-8 content in a SendInvoiceRequest, and on success calls EUtil.UpdateFinans to
' write the returned numbers to the FIS and FINANS tables.
Imports System.ServiceModel.Channels
Imports System.Text
Imports EFaturaUtil
Imports P_POS.EdmWebService
Imports Utility

Public Class Edm
    Implements IEfatura

    Private ReadOnly _gonderici As GondericiInfo
    Private ReadOnly _service As EFaturaEDMPortClient
    ''' <summary>
    ''' One header object shared by every request; its SESSION_ID, CLIENT_TXN_ID and ACTION_DATE are
    ''' set once in the constructor and reused for all later sends.
    ''' </summary>
    Private ReadOnly _requestHeader As REQUEST_HEADERType

    ''' <summary>
    ''' Holds the single instance. It is not ReadOnly because the constructor clears it after a
    ''' failed login.
    ''' </summary>
    Private Shared Lazy As Lazy(Of Edm)

    ''' <summary>
    ''' Only the first call's gonderici is used; later calls return the cached instance and ignore
    ''' their argument until Lazy is cleared.
    ''' </summary>
    Public Shared Function GetInstance(gonderici As GondericiInfo) As IEfatura
        If IsNothing(Lazy) Then
            Lazy = New Lazy(Of Edm)(Function() New Edm(gonderici))
        End If
        Return Lazy.Value
    End Function

    Private Sub New(ByVal gonderici As GondericiInfo)
        Try
            _gonderici = gonderici
            _service = New EFaturaEDMPortClient()

            Dim loginRequest As New LoginRequest With {.USER_NAME = _gonderici.FaturaKullaniciAdi, .PASSWORD = _gonderici.FaturaSifre}

            ' SESSION_ID starts as "0" for the Login call itself and is replaced by the real
            ' session once login returns.
            _requestHeader = New REQUEST_HEADERType With {.SESSION_ID = "0",
                .CLIENT_TXN_ID = Guid.NewGuid.ToString,
                .APPLICATION_NAME = "RALVANOR YAZILIM",
                .CHANNEL_NAME = _gonderici.Ad,
                .HOSTNAME = Sabitler.PcAd,
                .ACTION_DATE = DateTime.Now,
                .ACTION_DATESpecified = True,
                .REASON = "PROD",
                .COMPRESSED = "N"}

            loginRequest.REQUEST_HEADER = _requestHeader
            Dim login = _service.Login(loginRequest)
            ' Every request that carries _requestHeader now travels under this session; no
            ' re-login happens anywhere else in this class.
            _requestHeader.SESSION_ID = login.SESSION_ID
        Catch ex As Exception
            MsgBox(ex.Message)
            ' Clearing Lazy makes the next GetInstance build a new Edm and try to log in again.
            ' The instance being returned right now still has the header with SESSION_ID "0".
            Lazy = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Returns an EbelgeDonus in every case. An XML build failure gives Hata with a message, a
    ''' failure during sending gives error code -100, and success gives ErrorCode 0 after the FIS
    ''' and FINANS rows are updated.
    ''' </summary>
    Public Function SendFatura(fis As Long, firmaAlias As String) As EbelgeDonus Implements IEfatura.SendFatura
        Dim donus As New EbelgeDonus
        Try
            Dim XmlDonus As XmlDonus = CreateXml.GetInstance.Fatura(fis, _gonderici)

            If Not IsNothing(XmlDonus) AndAlso Not IsNothing(XmlDonus.Xml) Then
                Try
                    Dim sendDocument As New SendInvoiceRequest
                    sendDocument.REQUEST_HEADER = _requestHeader
                    ' The slip id doubles as the UUID sent to the service, e.g. fis 1234 is sent
                    ' with UUID "1234".
                    Dim invoiice As New INVOICE With {.ID = "", .UUID = fis.ToString}
                    Dim invoieHeader As New INVOICEHEADER With {.INTERNETSALES = False,
                                                        .SENDER = "",
                                                        .FROM = "",
                                                        .RECEIVER = "",
                                                        .TO = firmaAlias,
                                                        .INVOICESERIAL_REQUESTED = ""}
                    invoiice.HEADER = invoieHeader
                    invoiice.CONTENT = New base64Binary
                    invoiice.CONTENT.Value = Encoding.UTF8.GetBytes(XmlDonus.Xml)

                    sendDocument.INVOICE = New INVOICE(1) {}
                    sendDocument.INVOICE(0) = invoiice

                    Dim temp = _service.SendInvoice(sendDocument)
                    ' The service's answer for the first invoice supplies the document number and
                    ' UUID that are then stored locally.
                    donus.BelgeNo = temp.INVOICE(0).ID
                    donus.Uid = temp.INVOICE(0).UUID
                    EUtil.UpdateFinans(donus, fis)
                    donus.ErrorCode = 0
                Catch ex As Exception
                    Sabitler.HataYaz.Log(ex, Me.GetType.Name & "/SendFatura/")
                    donus.Hata(-100, ex.Message)
                End Try
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "Xml oluşturulamadı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                donus.Hata("Xml oluşturulamadı")
            End If

        Catch ex As Exception
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            Sabitler.HataYaz.Log(ex, Me.GetType.Name & "/SendFatura/")
            donus.Hata(ex.Message)
        End Try
        Return donus
    End Function

    ''' <summary>
    ''' Only slip print types 4, 5 and 6 produce archive XML. For any other type a "slip print type
    ''' empty" message is shown first, xmlDonus stays Nothing, and the "Xml oluşturulamadı" branch
    ''' below then adds a second message and the error.
    ''' </summary>
    Public Function SendArsiv(fis As Long, belgeBasimTipi As Integer) As EbelgeDonus Implements IEfatura.SendArsiv
        Dim donus As New EbelgeDonus
        Try
            Dim xmlDonus As XmlDonus = Nothing
            If belgeBasimTipi.In(4, 5, 6) Then
                xmlDonus = CreateXml.GetInstance.Arsiv(fis, _gonderici)
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.BOSGECILEMEZ, "FIS_BASIM_TIPI_BOS", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            End If

            If Not IsNothing(xmlDonus) AndAlso Not IsNothing(xmlDonus.Xml) Then
                Try
                    Dim sendDocument As New SendInvoiceRequest
                    sendDocument.REQUEST_HEADER = _requestHeader
                    Dim invoiice As New INVOICE With {.ID = "", .UUID = fis.ToString}

                    Dim invoieHeader As New INVOICEHEADER With {.INTERNETSALES = False,
                                                         .SENDER = "",
                                                         .FROM = "",
                                                         .RECEIVER = "",
                                                         .TO = xmlDonus.Email,
                                                         .INVOICESERIAL_REQUESTED = ""}
                    invoiice.HEADER = invoieHeader
                    invoiice.CONTENT = New base64Binary
                    invoiice.CONTENT.Value = Encoding.UTF8.GetBytes(xmlDonus.Xml)

                    sendDocument.INVOICE = New INVOICE(1) {}
                    sendDocument.INVOICE(0) = invoiice

                    Dim temp = _service.SendInvoice(sendDocument)
                    donus.BelgeNo = temp.INVOICE(0).ID
                    donus.Uid = temp.INVOICE(0).UUID
                    EUtil.UpdateFinans(donus, fis)
                    donus.ErrorCode = 0
                Catch ex As Exception
                    Sabitler.HataYaz.Log(ex, Me.GetType.Name & "/SendArsiv/")
                    donus.Hata(-100, ex.Message)
                End Try
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "Xml oluşturulamadı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                donus.Hata("Xml oluşturulamadı")
            End If
        Catch ex As Exception
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            Sabitler.HataYaz.Log(ex, Me.GetType.Name & "/SendArsiv/")
            donus.Hata(ex.Message)
        End Try
        Return donus
    End Function

    Public Function EfaturaMuklefimi(vegiNumarasi As String) As ResultEfaturaMukellefimi Implements IEfatura.EfaturaMuklefimi
        ' Returns an empty result without calling the service.
        Return New ResultEfaturaMukellefimi
    End Function

    Public Function Status(value As StatusList) As Integer Implements IEfatura.GetStatus
        ' Always returns 0 without querying the service.
        Return 0
    End Function

    ''' <summary>
    ''' The empty body makes this return Nothing.
    ''' </summary>
    Public Function SendAdisyon(fis As Long, belgeBasimTipi As Integer) As EbelgeDonus Implements IEfatura.SendAdisyon

    End Function

End Class


Friend Class EUtil
    ''' <summary>
    ''' Codes already saved during this process, so each code reaches the database at most once per
    ''' run.
    ''' </summary>
    Private Shared ReadOnly Kodlar As New List(Of Integer)
    Public Shared Sub StatusSave(code As Integer, aciklama As String)
        If Not Kodlar.Contains(code) Then
            If Not Sabitler.DblLocal.HasResult("SELECT ID FROM E_FATURA_KABUL_DURUMU WHERE ID=" & code).Value Then
                ' The description is cut to its first 99 characters and its single quotes are
                ' doubled before being inlined, e.g. "O'Neil" becomes "O''Neil".
                Sabitler.DblLocal.SaveRow("INSERT INTO E_FATURA_KABUL_DURUMU(ID,AD)VALUES(" & code & ", '" & Replace(Mid(aciklama, 1, 99), "'", "''") & "')", True)
            End If
            ' The code is cached even when the row already existed, so later calls skip the SELECT
            ' as well.
            Kodlar.Add(code)
        End If
    End Sub

    Public Shared Function GetFisBasimTipi(fis As Long) As Integer
        Return Sabitler.DblServer.GetInt("EXEC GET_FIS_BASIM_TIPI @FIS=" & fis)
    End Function

    Public Shared Function GetAlias(fis As Long) As String
        ' Falls back to the POS alias procedure only when the first procedure returns an empty
        ' value.
        Dim ret = Sabitler.DblServer.GetString("EXEC E_FATURA_ALIAS @FIS=" & fis)
        If ret.ExEmpty Then
            ret = Sabitler.DblServer.GetString("EXEC POS_EFATURA_ALIAS @FIS=" & fis)
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Writes the send time, UUID and document number to the FIS row, then copies the document
    ''' number to every FINANS row of that slip. Both values have their single quotes doubled.
    ''' </summary>
    Public Shared Sub UpdateFinans(donus As EbelgeDonus, fis As Long)
        Dim dl As DataLayer = DataLayer.GetInstance
        Dim sqlStr As String
        sqlStr = "UPDATE FIS SET E_FATURA_GIDIS_ZAMANI=GETDATE(),E_FATURA_GIDIS_KODU='" & Replace(donus.Uid, "'", "''") & "',BELGENO='" & Replace(donus.BelgeNo, "'", "''") & "' WHERE ID=" & fis
        dl.SaveRow(sqlStr)

        dl = DataLayer.GetInstance
        sqlStr = "UPDATE FINANS SET BELGENO='" & Replace(donus.BelgeNo, "'", "''") & "' WHERE FIS=" & fis
        dl.SaveRow(sqlStr)
    End Sub

End Class

Public Class EMukellefDto
    Public Aliass As String
    Public AliasCrateDate As DateTime
    Public FirstCreationTime As DateTime
    Public IsExist As Boolean
    Public Name As String
    Public RegisterTime As DateTime
    Public TaxPersonelId As String
    Public Type As String
End Class
