Imports EFaturaUtil
Imports Extensions
Imports Utility
Imports P_POS.EdmWebService

''' <summary>
''' Implements IEfatura as a single shared instance: the constructor logs in once, and every later
''' send reuses the same service client and request header, which carries the session ID from that
''' login.
''' </summary>
Public Class Edm
    Implements IEfatura
    Private ReadOnly _gonderici As GondericiInfo
    Private ReadOnly _service As EFaturaEDMPortClient
    ''' <summary>
    ''' This one header object is passed by reference into every request, so the session ID set
    ''' after login and the transaction ID and action date set at construction go out unchanged on
    ''' all later calls.
    ''' </summary>
    Private ReadOnly _requestHeader As REQUEST_HEADERType
    ''' <summary>
    ''' Stays Nothing until the first GetInstance call, then holds the single Edm for the rest of
    ''' the process, unless its login failed.
    ''' </summary>
    Private Shared Lazy As Lazy(Of Edm) = Nothing

    ''' <summary>
    ''' Only the first call's gonderici is captured. Later calls ignore their argument and return
    ''' the instance built from that first value.
    ''' </summary>
    Public Shared Function GetInstance(ByVal gonderici As GondericiInfo) As IEfatura
        If IsNothing(Lazy) Then
            Lazy = New Lazy(Of Edm)(Function() New Edm(gonderici))
        End If
        Return Lazy.Value
    End Function

    ''' <summary>
    ''' Builds the client and header, then logs in. Failures show a message box; the instance is
    ''' still created but is not kept for later calls.
    ''' </summary>
    Private Sub New(ByVal gonderici As GondericiInfo)
        Try
            _gonderici = gonderici
            _service = New EFaturaEDMPortClient
            Dim login As New LoginRequest
            login.USER_NAME = _gonderici.FaturaKullaniciAdi
            login.PASSWORD = _gonderici.FaturaSifre
            login.SECRET_KEY = "YOUR_EDM_SECRET_KEY"

            ' Session ID starts at "0" and is replaced after a successful login. If the login
            ' throws, the cached instance is dropped so the next GetInstance call logs in again.
            _requestHeader = New REQUEST_HEADERType With {
                .SESSION_ID = "0",
                .CLIENT_TXN_ID = Guid.NewGuid.ToString,
                .APPLICATION_NAME = "RALVANOR YAZILIM",
                .CHANNEL_NAME = _gonderici.Ad,
                .HOSTNAME = PcAd,
                .ACTION_DATE = Date.Now,
                .ACTION_DATESpecified = True,
                .REASON = "PROD",
                .COMPRESSED = "N"
            }
            login.REQUEST_HEADER = _requestHeader
            ' The login sends the same header object, and the session ID returned here is written
            ' back into it for all later sends.
            Dim loginResponseDocument As LoginResponse = _service.Login(login)
            _requestHeader.SESSION_ID = loginResponseDocument.SESSION_ID
        Catch ex As Exception
            MsgBox(ex.Message)
            Lazy = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Builds the invoice XML from the receipt, sends it as UTF-8 bytes, and stores the returned
    ''' number and UUID through EUtil.UpdateFinans. Errors from the send step are logged, set
    ''' ErrorCode -100 and put the exception text into Uid and ErrorMesage without showing anything.
    ''' Errors outside it are shown, logged and recorded through Hata.
    ''' </summary>
    Public Function SendFatura(ByVal fis As Long, ByVal firmaAlias As String) As EbelgeDonus Implements IEfatura.SendFatura
        Dim donus = New EbelgeDonus
        Try
            Dim ds As XmlDonus = CreateXml.GetInstance.Fatura(fis, _gonderici)
            If Not IsNothing(ds) AndAlso Not IsNothing(ds.Xml) Then
                Try
                    Dim sendInvoiceRequest As New SendInvoiceRequest With {
                        .REQUEST_HEADER = _requestHeader
                    }
                    Dim document As New INVOICE With {
                        .ID = "",
                        .UUID = fis.ToString
                    }
                    Dim headerDocument As New INVOICEHEADER With {
                        .INTERNETSALES = False,
                        .SENDER = "",
                        .FROM = "",
                        .RECEIVER = "",
                        .TO = firmaAlias,
                        .INVOICESERIAL_REQUESTED = ""
                    }

                    document.HEADER = headerDocument
                    document.CONTENT = New base64Binary
                    document.CONTENT.Value = Text.Encoding.UTF8.GetBytes(ds.Xml)
                    sendInvoiceRequest.INVOICE = New INVOICE(0) {}
                    sendInvoiceRequest.INVOICE(0) = document

                    Dim response As SendInvoiceResponse = _service.SendInvoice(sendInvoiceRequest)
                    ' Only the first returned invoice is read. Its ID becomes the document number
                    ' kept in FIS and FINANS.
                    donus.BelgeNo = response.INVOICE(0).ID
                    donus.Uid = response.INVOICE(0).UUID
                    ' The database update runs before ErrorCode is set to 0. If it throws, the
                    ' catch reports -100 even though the service already accepted the invoice.
                    EUtil.UpdateFinans(donus, fis)
                    donus.ErrorCode = 0
                Catch ex As Exception
                    ' On failure, Uid carries the error text instead of an identifier, and callers
                    ' must check ErrorCode to tell the two apart.
                    HataYaz.Log(ex, Me.GetType.Name & "/SendFatura/")
                    donus.Hata(-100, ex.Message)
                End Try
            Else
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, "Xml oluşturulamadı")
                donus.Hata("Xml oluşturulamadı")
            End If
        Catch ex As Exception
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.Message)
            HataYaz.Log(ex, Me.GetType.Name & "/SendFatura/")
            donus.Hata(ex.Message)
        End Try
        Return donus
    End Function

    ''' <summary>
    ''' Follows the same send path as SendFatura. XML is built only for print types 4, 5 and 6, and
    ''' the recipient is the e-mail returned with the XML.
    ''' </summary>
    Public Function SendArsiv(ByVal fis As Long, ByVal belgeBasimTipi As Integer) As EbelgeDonus Implements IEfatura.SendArsiv
        Dim donus = New EbelgeDonus
        Try
            Dim ds As XmlDonus = Nothing
            If belgeBasimTipi.In(4, 5, 6) Then
                ds = CreateXml.GetInstance.Arsiv(fis, _gonderici)
            Else
                ' No XML is built here, so ds stays Nothing and the "Xml oluşturulamadı" branch
                ' below also runs. The user sees two messages.
                Msg.ShowMessage(Mesajci.MesajTuru.BOSGECILEMEZ, "FIS_BASIM_TIPI_BOS")
            End If
            If Not IsNothing(ds) AndAlso Not IsNothing(ds.Xml) Then
                Try
                    Dim sendInvoiceRequest As New SendInvoiceRequest With {
                        .REQUEST_HEADER = _requestHeader
                    }
                    Dim document As New INVOICE With {
                        .ID = "",
                        .UUID = fis.ToString
                    }
                    Dim headerDocument As New INVOICEHEADER With {
                        .INTERNETSALES = False,
                        .SENDER = "",
                        .FROM = "",
                        .RECEIVER = "",
                        .TO = ds.Email,
                        .INVOICESERIAL_REQUESTED = ""
                    }

                    document.HEADER = headerDocument
                    document.CONTENT = New base64Binary
                    document.CONTENT.Value = Text.Encoding.UTF8.GetBytes(ds.Xml)
                    sendInvoiceRequest.INVOICE = New INVOICE(0) {}
                    sendInvoiceRequest.INVOICE(0) = document

                    Dim response As SendInvoiceResponse = _service.SendInvoice(sendInvoiceRequest)
                    donus.BelgeNo = response.INVOICE(0).ID
                    donus.Uid = response.INVOICE(0).UUID
                    EUtil.UpdateFinans(donus, fis)
                    donus.ErrorCode = 0
                Catch ex As Exception
                    HataYaz.Log(ex, Me.GetType.Name & "/SendArsiv/")
                    donus.Hata(-100, ex.Message)
                End Try
            Else
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, "Xml oluşturulamadı")
                donus.Hata("Xml oluşturulamadı")
            End If

        Catch ex As Exception
            msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.Message)
            hataYaz.Log(ex, Me.GetType.Name & "/SendArsiv/")
            donus.Hata(ex.Message)
        End Try
        Return donus
    End Function

    Public Function EfaturaMuklefimi(ByVal vegiNumarasi As String) As ResultEfaturaMukellefimi Implements IEfatura.EfaturaMuklefimi
        Dim result As New ResultEfaturaMukellefimi
        Return result
    End Function

    Private Function GetStatus(ByVal value As StatusList) As Integer Implements IEfatura.GetStatus
        Return 0
    End Function

    Public Function SendAdisyon(ByVal fis As Long, ByVal belgeBasimTipi As Integer) As EbelgeDonus Implements IEfatura.SendAdisyon
        Return Nothing
    End Function

    Public Function SendIrsaliye(ByVal fis As Long, ByVal firmaAlias As String) As EbelgeDonus Implements IEfatura.SendIrsaliye
        Return Nothing
    End Function

End Class

''' <summary>
''' Shared database helpers that the integrator classes use to record statuses and send results.
''' </summary>
Class EUtil
    ''' <summary>
    ''' Process-wide cache of status codes already written or found, so each code reaches the
    ''' database at most once per run.
    ''' </summary>
    Private Shared ReadOnly Kodlar As List(Of Integer) = New List(Of Integer)
    Sub New()
    End Sub
    ''' <summary>
    ''' The first call for a code, say 1200, checks E_FATURA_KABUL_DURUMU and inserts the row if it
    ''' is missing. Later calls for 1200 return at once. The description is cut to 99 characters and
    ''' single quotes are doubled so it stays inside the SQL literal.
    ''' </summary>
    Public Shared Sub StatusSave(ByVal code As Integer, ByVal aciklama As String)
        If Kodlar.Contains(code) Then Exit Sub
        If Not DblLocal.HasResult("SELECT ID FROM E_FATURA_KABUL_DURUMU WHERE ID=" & code).Value Then
            DblLocal.SaveRow("INSERT INTO E_FATURA_KABUL_DURUMU(ID,AD)VALUES(" & code & ", '" & Replace(Mid(aciklama, 1, 99), "'", "''") & "')", True)
        End If
        Kodlar.Add(code)
    End Sub

    Public Shared Function GetFisBasimTipi(ByVal fis As Long) As Integer
        Return DblServer.GetInt("EXEC GET_FIS_BASIM_TIPI @FIS=" & fis)
    End Function

    ''' <summary>
    ''' Asks the first stored procedure for the receiver alias. If ExEmpty treats that result as
    ''' empty, it falls back to the POS procedure.
    ''' </summary>
    Public Shared Function GetAlias(ByVal fis As Long) As String
        Dim aliass As String = DblServer.GetString("EXEC E_FATURA_ALIAS @FIS=" & fis)
        If aliass.ExEmpty Then
            aliass = DblServer.GetString("EXEC POS_EFATURA_ALIAS @FIS=" & fis)
        End If
        Return aliass
    End Function

    ''' <summary>
    ''' Stamps the send time, the returned Uid and the document number on the FIS row, then copies
    ''' the document number to every FINANS row of that receipt. These are two separate SaveRow
    ''' calls, and the FINANS one runs second.
    ''' </summary>
    Public Shared Sub UpdateFinans(ByVal donus As EbelgeDonus, ByVal fis As Long)
        Dim dtl As DataLayer = DataLayer.GetInstance
        Dim sql As String = "UPDATE FIS SET E_FATURA_GIDIS_ZAMANI=GETDATE(),E_FATURA_GIDIS_KODU='" & Replace(donus.Uid, "'", "''") & "',BELGENO='" & Replace(donus.BelgeNo, "'", "''") & "' WHERE ID=" & fis
        dtl.SaveRow(sql)

        sql = "UPDATE FINANS SET BELGENO='" & Replace(donus.BelgeNo, "'", "''") & "' WHERE FIS=" & fis
        dtl.SaveRow(sql)
    End Sub
End Class

#Region "OZEL KODLAR"

''' <summary>
''' Plain data holder with public fields only and no behaviour.
''' </summary>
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
#End Region
