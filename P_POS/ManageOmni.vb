Imports System.Net.Http
Imports System.Text
Imports System.Threading
Imports Extensions
Imports Newtonsoft.Json

''' <summary>
''' Shared client that drives every call to the register service. Each public operation first runs
''' LoginCheck, which fills LoginInfo and _shiftStatus, and then posts one JSON body through Execute
''' and blocks on the task it returns.
''' </summary>
Public Class ManageOmni
    ''' <summary>
    ''' OmniSaleModel reads AccessToken from here through GetInstance, so this must be filled by
    ''' LoginCheck before any sale or refund body is built; while it is Nothing, building that model
    ''' throws.
    ''' </summary>
    Public LoginInfo As OmniLoginInfo
    ''' <summary>
    ''' Last shift status parsed from the service. A successful Z report clears it, so the next
    ''' LoginCheck queries the shift again.
    ''' </summary>
    Private _shiftStatus As OmniShiftStatusInfo
    ''' <summary>
    ''' Set once by ReadConfig in the constructor. Execute refuses to send while this is Nothing or
    ''' its Success is false.
    ''' </summary>
    Private _omniConnectionInfo As OmniConnectionInfo

    ''' <summary>
    ''' Instance kullanılacak
    ''' </summary>
    Private Shared ReadOnly Lazy As Lazy(Of ManageOmni) =
            New Lazy(Of ManageOmni)(Function() New ManageOmni)

    ''' <summary>
    ''' Lazy(Of T) in its default mode creates the single instance on first access, even when
    ''' several threads reach it at once.
    ''' </summary>
    Public Shared ReadOnly Property GetInstance As ManageOmni
        Get
            Return Lazy.Value
        End Get
    End Property

    ''' <summary>
    ''' Config is read only here, so the shared instance does not pick up later changes to the
    ''' setting.
    ''' </summary>
    Sub New()
        ReadConfig()
    End Sub

    ''' <summary>
    ''' Shows the waiting message, makes sure there is a login and an open shift, then sends a sale
    ''' receipt for local row id. Any exception becomes an OmniResultError carrying its message, and
    ''' Finally closes the message on every path.
    ''' </summary>
    Public Function Order(id As Long) As IOmniResult
        WaitingMessage.BekleyiciMessageOpen(Sabitler.Dil.Cevir("kasayazdiriliyor", False))
        Try
            Dim check = LoginCheck()
            If LoginCheck().Success = False Then
                Return check
            End If
            Return Sale(id)
        Catch e As Exception
            Return New OmniResultError(e.Message)
        Finally
            WaitingMessage.BekleyiciMessageClose()
        End Try
    End Function

    ''' <summary>
    ''' Same wrapper as Order, but it sends a refund that points at the original receipt by its long
    ''' id, short id and number. Row id is used only for the local update after success.
    ''' </summary>
    Public Function MoneyBack(id As Long, refundLongDocumentId As String, refundShortDocumentId As String, refundNumber As String) As IOmniResult
        WaitingMessage.BekleyiciMessageOpen(Sabitler.Dil.Cevir("kasayazdiriliyor", False))
        Try
            Dim check = LoginCheck()
            If check.Success = False Then
                Return check
            End If

            Return SaleMoneyBack(id, refundLongDocumentId, refundShortDocumentId, refundNumber)
        Catch e As Exception
            Return New OmniResultError(e.Message)

        Finally
            WaitingMessage.BekleyiciMessageClose()
        End Try
    End Function

    ''' <summary>
    ''' Two stages, each retried once. A missing or empty token triggers Login, and if it is still
    ''' empty the result is an error with the URL. If the shift is unknown or closed, its status is
    ''' queried, and if it is still not open with code 0, ShiftOpen is tried once more. Once
    ''' _shiftStatus shows an open shift, later calls skip both network checks.
    ''' </summary>
    Private Function LoginCheck() As IOmniResult
        If IsNothing(LoginInfo) OrElse LoginInfo.AccessToken.ExEmpty Then
            WaitingMessage.BekleyiciMessageSetDescription(Sabitler.Dil.Cevir("kasaileeslesiliyor", False))
            Login()

            If IsNothing(LoginInfo) OrElse LoginInfo.AccessToken.ExEmpty Then
                ' The error key lands in ResponseString and the configured URL in ErrorMessage.
                Return New OmniResultError("KASA_BAGLANTINIZI_KOTROL_EDIN", _omniConnectionInfo.Url)
            End If
        End If

        If IsNothing(_shiftStatus) OrElse Not _shiftStatus.ShiftStatus Then
            WaitingMessage.BekleyiciMessageSetDescription(Sabitler.Dil.Cevir("yenizaciliyor", False))
            ShiftStatus()
            If IsNothing(_shiftStatus) OrElse _shiftStatus.Code <> 0 OrElse Not _shiftStatus.ShiftStatus Then '' gün kapalı ise
                ShiftOpen()

                If IsNothing(_shiftStatus) OrElse _shiftStatus.Code <> 0 OrElse Not _shiftStatus.ShiftStatus Then
                    ' The null-conditional is needed because a failed status call can leave
                    ' _shiftStatus as Nothing.
                    Return New OmniResultError("GUN_BASLATILAMADI", _shiftStatus?.Message)
                End If
            End If
        End If

        ' Puts the printing text back on the waiting message after the login or shift texts, for
        ' the send that follows.
        WaitingMessage.BekleyiciMessageSetDescription(Sabitler.Dil.Cevir("kasayazdiriliyor", False))

        Return New OmniResultSucces()
    End Function

    ''' <summary>
    ''' There is no waiting message here. A 200 response whose parsed Success is true gives success,
    ''' and a 200 with a failure gives RAPOR_ALINAMADI with the service message. Any other status,
    ''' including -1 from Execute, gives a bare error.
    ''' </summary>
    Public Function XReport() As IOmniResult
        Dim check = LoginCheck()

        If check.Success = False Then
            Return check
        End If

        ' Result blocks until the POST finishes. Execute awaits with ConfigureAwait(False), so it
        ' does not need the caller's context to finish while this thread waits.
        Dim result As Task(Of IOmniResult) = Execute(XReportJson())

        If result.Result.StatusCode = 200 Then
            Dim ClassInfo = JsonConvert.DeserializeObject(Of ResultCodeMessage)(result.Result.ResponseString)
            If ClassInfo.Success Then
                Return New OmniResultSucces()
            End If

            Return New OmniResultError("RAPOR_ALINAMADI", ClassInfo.Message)
        End If

        Return New OmniResultError()
    End Function

    ''' <summary>
    ''' Same flow as XReport. On success it also drops the cached shift status, so the next
    ''' LoginCheck asks the service and opens a shift if one is reported closed.
    ''' </summary>
    Public Function ZReport() As IOmniResult
        Dim check = LoginCheck()

        If check.Success = False Then
            Return check
        End If

        Dim result As Task(Of IOmniResult) = Execute(ZReportJson())

        If result.Result.StatusCode = 200 Then
            Dim ClassInfo = JsonConvert.DeserializeObject(Of ResultCodeMessage)(result.Result.ResponseString)


            If ClassInfo.Success Then
                _shiftStatus = Nothing
                Return New OmniResultSucces()
            End If

            Return New OmniResultError("RAPOR_ALINAMADI", ClassInfo.Message)
        End If

        Return New OmniResultError()
    End Function

    ''' <summary>
    ''' On 200 this replaces LoginInfo with the parsed response. On any other status LoginInfo stays
    ''' as it was, so LoginCheck's second test still sees Nothing or an empty token and reports a
    ''' connection error.
    ''' </summary>
    Private Sub Login()
        Dim result As Task(Of IOmniResult) = Execute(GetLoginJson())
        If result.Result.StatusCode = 200 Then
            LoginInfo = JsonConvert.DeserializeObject(Of OmniLoginInfo)(result.Result.ResponseString)

            If (LoginInfo.AccessToken.ExNotEmpty) Then

            End If
        End If
    End Sub

    Private Function ZReportJson() As String
        Dim par = New ZReport()
        Dim st = JsonConvert.SerializeObject(par)
        Return st
    End Function

    Private Function XReportJson() As String
        Dim par = New XReport()
        Dim st = JsonConvert.SerializeObject(par)
        Return st
    End Function

    ''' <summary>
    ''' The body is built at call time from the token the singleton holds then.
    ''' </summary>
    Private Function Sale(id As Long) As IOmniResult
        Dim js = GetSaleJson()
        Dim result As Task(Of IOmniResult) = Execute(js)
        Return SendSale(result, id)
    End Function

    Private Function SaleMoneyBack(id As Long, refundLongDocumentId As String, refundShortDocumentId As String, refundNumber As String) As IOmniResult
        Dim result As Task(Of IOmniResult) = Execute(GetSaleMoneyBackJson(refundLongDocumentId, refundShortDocumentId, refundNumber))
        Return SendSale(result, id)
    End Function

    ''' <summary>
    ''' Success requires both status 200 and a parsed Success of true. It then marks local row id as
    ''' sent and stores the long id, shift document number and receipt number. Single quotes in
    ''' LongId are doubled, so a'b is written as 'a''b'. Every other case returns an error with the
    ''' HTTP status (200 if the service refused) and the raw response.
    ''' </summary>
    Private Function SendSale(result As Task(Of IOmniResult), id As Long) As IOmniResult
        If result.Result.StatusCode = 200 Then
            Dim info = JsonConvert.DeserializeObject(Of ResultSale)(result.Result.ResponseString)
            If info.Success = True Then
                Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET KASA_LOG = 1 ,OMNI='" & Replace(info.LongId, "'", "''") & "' , KASA_Z=" & info.ShiftDocumentNumber & ",KASA_FIS=" & info.DocumentNumber & " WHERE ID =" & id, True)
                Return New OmniResultSucces()
            End If
        End If

        Return New OmniResultError(result.Result.StatusCode, result.Result.ResponseString)
    End Function

    Private Function GetSaleJson() As String
        Dim par = New OmniSaleModel
        ' Sale bodies keep null members. The refund body below drops them through
        ' NullValueHandling.Ignore.
        Dim st = JsonConvert.SerializeObject(par, New JsonSerializerSettings With {.StringEscapeHandling = StringEscapeHandling.Default})
        Return st
    End Function

    Private Function GetSaleMoneyBackJson(refundLongDocumentId As String, refundShortDocumentId As String, refundNumber As String) As String
        Dim par = New OmniSaleModel(refundLongDocumentId, refundShortDocumentId, refundNumber)
        Dim st = JsonConvert.SerializeObject(par, Formatting.None, New JsonSerializerSettings With {.NullValueHandling = NullValueHandling.Ignore})
        ' The body is already serialized at this point, so this step cannot change what is sent.
        If Sabitler.EntLog.Contains("O") Then
            par.ExToFile(refundLongDocumentId, refundShortDocumentId)
        End If
        Return st
    End Function


    ''' <summary>
    ''' On 200 this overwrites _shiftStatus. Otherwise the previous value stays, which may be
    ''' Nothing or an older closed status, and LoginCheck then treats the shift as not open.
    ''' </summary>
    Private Sub ShiftStatus()
        Dim js = GetShiftStatusJson()
        Dim result As Task(Of IOmniResult) = Execute(js)

        If result.Result.StatusCode = 200 Then
            _shiftStatus = JsonConvert.DeserializeObject(Of OmniShiftStatusInfo)(result.Result.ResponseString)
        End If
    End Sub

    Private Function GetShiftStatusJson() As String
        ' This needs LoginInfo to be set. LoginCheck reaches it only after the token test has
        ' passed.
        Dim par = New ShiftStatusInfo(LoginInfo.AccessToken)
        Dim st = JsonConvert.SerializeObject(par)
        Return st
    End Function

    ''' <summary>
    ''' Codes 0 and 1210 both lead to a fresh status query. Any other code leaves _shiftStatus
    ''' unchanged, so LoginCheck returns GUN_BASLATILAMADI.
    ''' </summary>
    Private Sub ShiftOpen()
        Dim js = GetShiftOpenJson()
        Dim result As Task(Of IOmniResult) = Execute(js)

        If result.Result.StatusCode = 200 Then
            Dim info = JsonConvert.DeserializeObject(Of ResultCodeMessage)(result.Result.ResponseString)
            If info.Code = 0 OrElse info.Code = 1210 Then
                ShiftStatus()
            End If
        End If
    End Sub

    Private Function GetShiftOpenJson() As String
        Dim par = New ShiftOpenInfo
        Dim st = JsonConvert.SerializeObject(par)
        Return st
    End Function

    Private Function GetLoginJson() As String
        ' Credentials come from the connection info read at construction.
        Dim par = New LoginInfo(_omniConnectionInfo.Name, _omniConnectionInfo.Pasword)
        Dim st = JsonConvert.SerializeObject(par)
        Return st
    End Function

    ''' <summary>
    ''' Returns True only when the omni key holds non-empty text that parses. A missing key, a
    ''' present but empty key or any exception, such as malformed JSON, leaves a default
    ''' OmniConnectionInfo.
    ''' </summary>
    Private Function ReadConfig() As Boolean
        Try
            If System.Configuration.ConfigurationManager.AppSettings.AllKeys.Contains("omni") Then
                Dim strSetting As String = System.Configuration.ConfigurationManager.AppSettings("omni").ToString()
                If strSetting.ExNotEmpty Then
                    _omniConnectionInfo = JsonConvert.DeserializeObject(Of OmniConnectionInfo)(strSetting)
                    Return True
                Else
                    _omniConnectionInfo = New OmniConnectionInfo()
                End If
            Else
                _omniConnectionInfo = New OmniConnectionInfo()
            End If
        Catch ex As Exception
            _omniConnectionInfo = New OmniConnectionInfo()
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Posts UTF-8 without a byte order mark to the configured URL with a 30-second timeout. Any
    ''' HTTP status counts as success here, so callers must check StatusCode. Transport errors and
    ''' timeouts are logged with the request JSON and returned as an error with status -1.
    ''' </summary>
    Private Async Function Execute(jsonText As String) As Task(Of IOmniResult)
        Try
            If IsNothing(_omniConnectionInfo) OrElse (Not _omniConnectionInfo.Success) Then
                ' Status -1 fails every caller's 200 test even though Success is true.
                Return New OmniResultSucces(-1, Sabitler.Dil.Cevir("omniconfigsetting", False))
            End If
            ' The same encoder decodes the response bytes, so the reply is read as UTF-8 whatever
            ' charset the server declares.
            Dim encoder = New UTF8Encoding(False)
            Dim content As HttpContent = New ByteArrayContent(encoder.GetBytes(jsonText))
            content.Headers.Remove("Content-Type")
            ' TryAddWithoutValidation sends this exact header value, charset included.
            content.Headers.TryAddWithoutValidation("Content-Type", "application/json;charset=UTF-8")
            ' A new HttpClient is created and disposed for each request.
            Using client = New HttpClient
                client.Timeout = TimeSpan.FromSeconds(30)
                Dim response = Await client.PostAsync(New Uri(_omniConnectionInfo.Url), content).ConfigureAwait(False)
                Dim responseBytes = Await response.Content.ReadAsByteArrayAsync().ConfigureAwait(False)
                Dim responseString = encoder.GetString(responseBytes)
                Return New OmniResultSucces(response.StatusCode, responseString)
            End Using
        Catch ex As Exception
            Sabitler.GetLog(GetType(ManageOmni).ToString).WriteError(jsonText, ex)
            Return New OmniResultError(-1, ex.Message)
        End Try
    End Function
End Class

Public Class OmniLoginInfo
    <JsonProperty("access_token")>
    Public Property AccessToken As String

    <JsonProperty("code")>
    Public Property Code As Integer

    <JsonProperty("message")>
    Public Property Message As String
End Class

''' <summary>
''' Base type for every result. StatusCode holds the HTTP status, or -1 when nothing usable came
''' back. ResponseString holds either the raw body or an error key.
''' </summary>
Public Class IOmniResult
    Public Success As Boolean
    Public StatusCode As Integer
    Public ResponseString As String
    Public ErrorMessage As String
End Class

Public Class OmniResultSucces
    Inherits IOmniResult
    ''' <summary>
    ''' Parses ResponseString only when it contains "id" anywhere, even inside another word, using a
    ''' case-sensitive match. Otherwise it returns code -1.
    ''' </summary>
    Public ReadOnly Property CodeMessage As ResultCodeMessage
        Get
            If ResponseString.ExNotEmpty AndAlso ResponseString.Contains("id") Then
                Try
                    Return JsonConvert.DeserializeObject(Of ResultCodeMessage)(ResponseString)
                Catch ex As JsonException
                End Try
            End If
            Return New ResultCodeMessage With {.Code = -1, .Message = "not found message"}
        End Get
    End Property

    Public Sub New(statusCode As Integer, responseString As String)
        Success = True
        Me.StatusCode = statusCode
        Me.ResponseString = responseString
    End Sub

    ''' <summary>
    ''' StatusCode stays 0 with this overload.
    ''' </summary>
    Public Sub New(responseString As String)
        Success = True
        Me.ResponseString = responseString
    End Sub

    Public Sub New(responseString As String, errorMessage As String)
        Success = True
        Me.ResponseString = responseString
        Me.ErrorMessage = errorMessage
    End Sub


    Public Sub New()
        Success = True
    End Sub
End Class


Public Class OmniResultError
    Inherits IOmniResult

    Public ReadOnly Property CodeMessage As ResultCodeMessage
        Get
            If ResponseString.ExNotEmpty AndAlso ResponseString.Contains("id") Then
                Try
                    Return JsonConvert.DeserializeObject(Of ResultCodeMessage)(ResponseString)
                Catch ex As JsonException
                End Try
            End If
            Return New ResultCodeMessage With {.Code = -1, .Message = "not found message"}
        End Get
    End Property

    Public Sub New(statusCode As Integer, responseString As String)
        Success = False
        Me.StatusCode = statusCode
        Me.ResponseString = responseString
    End Sub

    Public Sub New(responseString As String)
        Success = False
        Me.ResponseString = responseString
    End Sub

    Public Sub New(responseString As String, errorMessage As String)
        Success = False
        Me.ResponseString = responseString
        Me.ErrorMessage = errorMessage
    End Sub


    Public Sub New()
        Success = False
    End Sub
End Class

''' <summary>
''' Anonymous-type member names become the JSON keys exactly as written under requestData.
''' check_type is 1 for a sale and 100 for a refund, and payment_change is always 0.0.
''' </summary>
Public Class OmniSaleModel
    <JsonProperty("requestData")>
    Public Property RequestData() As Object

    Public Sub New()
        ' Reads the token through the singleton, so this throws while LoginInfo is Nothing.
        RequestData = New With {.access_token = ManageOmni.GetInstance.LoginInfo.AccessToken,
                                .checkData = New With {.check_type = 1, .payment_change = 0.0},
                                .tokenData = TokenData.Sale}
    End Sub

    Public Sub New(RefundLongDocumentId As String, refundShortDocumentId As String, refundNumber As String)
        RequestData = New With {.access_token = ManageOmni.GetInstance.LoginInfo.AccessToken,
                                .checkData = New With {.check_type = 100, .payment_change = 0.0},
                                .tokenData = TokenData.MoneyBack(RefundLongDocumentId, refundShortDocumentId, refundNumber)}
    End Sub
End Class
''' <summary>
''' LoginCheck treats a shift as usable only when ShiftStatus is true and Code is 0.
''' </summary>
Public Class OmniShiftStatusInfo

    <JsonProperty("code")>
    Public Property Code As Integer

    <JsonProperty("desc")>
    Public Property Desc As String

    <JsonProperty("message")>
    Public Property Message As String

    <JsonProperty("serial")>
    Public Property Serial As String

    <JsonProperty("shiftStatus")>
    Public Property ShiftStatus As Boolean

    <JsonProperty("shift_open_time")>
    Public Property ShiftOpenTime As String
End Class
''' <summary>
''' The private constructor forces the Sale and MoneyBack factories, which set doc_type to sale or
''' money_back.
''' </summary>
Public Class Parameters

    <JsonProperty("doc_type")>
    Public Property DocType As String

    <JsonProperty("data")>
    Public Property Data As Data

    Private Sub New()
    End Sub

    Public Shared Function Sale() As Parameters
        Dim token = New Parameters With {.DocType = "sale", .Data = New Data()}
        Return token
    End Function

    Public Shared Function MoneyBack(RefundLongDocumentId As String, refundShortDocumentId As String, refundNumber As String) As Parameters
        Dim token = New Parameters With {.DocType = "money_back", .Data = New Data(RefundLongDocumentId, refundShortDocumentId, refundNumber)}
        Return token
    End Function
End Class
''' <summary>
''' Both factories send operationId createDocument with version 1.
''' </summary>
Public Class TokenData
    <JsonProperty("parameters")>
    Public Property Parameters As Parameters

    <JsonProperty("operationId")>
    Public Property OperationId As String

    <JsonProperty("version")>
    Public Property Version As Integer

    ''' <summary>
    ''' The factories' initializers set these same two values again.
    ''' </summary>
    Private Sub New()
        OperationId = "createDocument"
        Version = 1
    End Sub

    Public Shared Function Sale() As TokenData
        Dim token = New TokenData With {.OperationId = "createDocument", .Version = 1, .Parameters = Parameters.Sale}

        Return token
    End Function

    Public Shared Function MoneyBack(RefundLongDocumentId As String, refundShortDocumentId As String, refundNumber As String) As TokenData
        Dim token = New TokenData With {.OperationId = "createDocument", .Version = 1,
               .Parameters = Parameters.MoneyBack(RefundLongDocumentId, refundShortDocumentId, refundNumber)}
        Return token
    End Function
End Class
