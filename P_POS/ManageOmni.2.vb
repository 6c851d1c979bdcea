' Drives a cash register over one JSON HTTP endpoint read from the "omni" app setting, through a
' single shared instance. Order and MoneyBack show a waiting message and run LoginCheck, which
' logs in and opens a shift when needed. They then post the request through Execute and let
' SendSale write the returned document numbers to the local POS_GECICI row. The token in LoginInfo
' and the cached status in _shiftStatus persist between calls. Request bodies that embed the
' token, such as the shift query and the sale model, must be built after LoginCheck has set
' LoginInfo.
Imports System.Configuration
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Extensions
Imports Newtonsoft.Json

Public Class ManageOmni

    ''' <summary>
    ''' Public because OmniSaleModel reads AccessToken from the shared instance when it builds a
    ''' request body.
    ''' </summary>
    Public LoginInfo As OmniLoginInfo
    ''' <summary>
    ''' Last shift status received; ZReport sets it to Nothing, so the next LoginCheck queries the
    ''' shift again.
    ''' </summary>
    Private _shiftStatus As OmniShiftStatusInfo

    Private _omniConnectionInfo As OmniConnectionInfo

    ''' <summary>
    ''' Lazy(Of T) in its default mode builds the instance once, on first access, so the constructor
    ''' and ReadConfig run one time per process.
    ''' </summary>
    Private Shared ReadOnly Lazy As Lazy(Of ManageOmni) = New Lazy(Of ManageOmni)(Function() New ManageOmni())
    Public Shared ReadOnly Property GetInstance As ManageOmni
        Get
            Return Lazy.Value
        End Get
    End Property

    Sub New()
        ReadConfig()
    End Sub

    Public Function Order(id As Long) As IOmniResult
        WaitingMessage.BekleyiciMessageOpen(Dil.Cevir("kasayazdiriliyor", False))
        Try

            Dim checkLogin = LoginCheck()
            If Not LoginCheck().Success Then
                Return checkLogin
            End If

            Return Sale(id)

        Catch ex As Exception
            Return New OmniResultError(ex.Message)
        Finally
            ' Runs on every exit, including the early return after a failed LoginCheck and the
            ' catch path, so the waiting message is closed on each of them.
            WaitingMessage.BekleyiciMessageClose()
        End Try

    End Function

    Public Function MoneyBack(id As Long, refundLongDocumentId As String, refundShortDocumentId As String, refundNumber As String) As IOmniResult
        WaitingMessage.BekleyiciMessageOpen(Dil.Cevir("kasayazdiriliyor", False))
        Try

            Dim checkLogin = LoginCheck()
            If Not checkLogin.Success Then
                Return checkLogin
            End If

            Return SaleMoneyBack(id, refundLongDocumentId, refundShortDocumentId, refundNumber)
        Catch ex As Exception
            Return New OmniResultError(ex.Message)
        Finally
            WaitingMessage.BekleyiciMessageClose()
        End Try
    End Function

    ''' <summary>
    ''' Returns success only once a token is present and the shift is open. Otherwise the first
    ''' failing step returns an error whose ResponseString is a fixed key and whose ErrorMessage
    ''' holds the endpoint URL or the shift message.
    ''' </summary>
    Private Function LoginCheck() As IOmniResult

        If IsNothing(LoginInfo) OrElse LoginInfo.AccessToken.ExEmpty Then
            WaitingMessage.BekleyiciMessageSetDescription(Dil.Cevir("kasaileeslesiliyor", False))
            Login()
            If IsNothing(LoginInfo) OrElse LoginInfo.AccessToken.ExEmpty Then
                Return New OmniResultError("KASA_BAGLANTINIZI_KOTROL_EDIN", If(IsNothing(_omniConnectionInfo), Nothing, _omniConnectionInfo.Url))
            End If
        End If

        ' The shift is queried only when no status is cached or the cached one is closed.
        If IsNothing(_shiftStatus) OrElse Not _shiftStatus.ShiftStatus Then
            WaitingMessage.BekleyiciMessageSetDescription(Dil.Cevir("yenizaciliyor", False))
            ShiftStatus()
            ' ShiftStatus replaces _shiftStatus only on HTTP 200, so after a failed query this
            ' test still sees the older value or Nothing.
            If IsNothing(_shiftStatus) OrElse _shiftStatus.Code <> CodeEnum.Success OrElse Not _shiftStatus.ShiftStatus Then
                ' ShiftOpen re-queries the status itself after Success or Exist_Shift, so a shift
                ' the device already had open also passes the next test.
                ShiftOpen()
                If IsNothing(_shiftStatus) OrElse _shiftStatus.Code <> CodeEnum.Success OrElse Not _shiftStatus.ShiftStatus Then
                    Return New OmniResultError("GUN_BASLATILAMADI", If(IsNothing(_shiftStatus), Nothing, _shiftStatus.Message))
                End If
            End If
        End If
        WaitingMessage.BekleyiciMessageSetDescription(Dil.Cevir("kasayazdiriliyor", False))

        Return New OmniResultSucces()

    End Function

    Public Function XReport() As IOmniResult

        Dim checkLogin = LoginCheck()
        If Not checkLogin.Success Then
            Return checkLogin
        End If

        Dim reportResult = Execute(XReportJson())

        ' Execute reports a missing configuration or a transport failure with StatusCode -1, which
        ' ends in the bare error below.
        If reportResult.Result.StatusCode = 200 Then

            Dim responseCode = JsonConvert.DeserializeObject(Of ResultCodeMessage)(reportResult.Result.ResponseString)
            If responseCode.Success Then
                Return New OmniResultSucces()
            Else
                Return New OmniResultError("RAPOR_ALINAMADI", responseCode.Message)

            End If
        Else
            Return New OmniResultError()
        End If

    End Function


    Public Function ZReport() As IOmniResult

        Dim checkLogin = LoginCheck()
        If Not checkLogin.Success Then
            Return checkLogin
        End If

        Dim reportResult = Execute(ZReportJson())

        If reportResult.Result.StatusCode = 200 Then

            Dim responseCode = JsonConvert.DeserializeObject(Of ResultCodeMessage)(reportResult.Result.ResponseString)
            If responseCode.Success Then
                ' Dropping the cached status makes the next LoginCheck query the device and open a
                ' shift if none is reported.
                _shiftStatus = Nothing
                Return New OmniResultSucces()
            Else
                Return New OmniResultError("RAPOR_ALINAMADI", responseCode.Message)

            End If
        Else
            Return New OmniResultError()
        End If

    End Function



    Private Sub Login()

        Dim loginResult = Execute(GetLoginJson())

        ' On any other status LoginInfo keeps its previous value, and LoginCheck rechecks it for
        ' an empty token.
        If loginResult.Result.StatusCode = 200 Then
            LoginInfo = JsonConvert.DeserializeObject(Of OmniLoginInfo)(loginResult.Result.ResponseString)
            LoginInfo.AccessToken.ExNotEmpty()
        End If

    End Sub

    Private Function ZReportJson() As String

        Return JsonConvert.SerializeObject(New ZReport())

    End Function

    Private Function XReportJson() As String

        Return JsonConvert.SerializeObject(New XReport())

    End Function

    Private Function Sale(id As Long) As IOmniResult

        Dim result = Execute(GetSaleJson())
        Return SendSale(result, id)

    End Function

    Private Function SaleMoneyBack(id As Long, refundLongDocumentId As String, refundShortDocumentId As String, refundNumber As String) As IOmniResult

        Dim result = Execute(GetSaleMoneyBackJson(refundLongDocumentId, refundShortDocumentId, refundNumber))
        Return SendSale(result, id)

    End Function

    ''' <summary>
    ''' Blocks on the pending Execute task. Only HTTP 200 with a successful ResultSale writes the
    ''' row; anything else returns the raw status and body, so a 200 whose Success is False still
    ''' yields an error carrying 200.
    ''' </summary>
    Private Function SendSale(result As Task(Of IOmniResult), id As Long) As IOmniResult
        If result.Result.StatusCode = 200 Then
            Dim resultLogin = JsonConvert.DeserializeObject(Of ResultSale)(result.Result.ResponseString)
            If resultLogin.Success Then
                ' Marks row id as sent: KASA_LOG 1, OMNI set to the long document id with single
                ' quotes doubled for the SQL literal, KASA_Z set to the shift document number and
                ' KASA_FIS set to the document number.
                Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET KASA_LOG = 1 ,OMNI='" & Replace(resultLogin.LongId, "'", "''") & "' , KASA_Z=" & resultLogin.ShiftDocumentNumber & ",KASA_FIS=" & resultLogin.DocumentNumber & " WHERE ID =" & id, True)
                Return New OmniResultSucces()
            End If
        End If

        Return New OmniResultError(result.Result.StatusCode, result.Result.ResponseString)

    End Function

    Private Function GetSaleJson() As String

        Dim model = New OmniSaleModel
        Return JsonConvert.SerializeObject(model)

    End Function

    Private Function GetSaleMoneyBackJson(refundLongDocumentId As String, refundShortDocumentId As String, refundNumber As String) As String

        Dim model = New OmniSaleModel(refundLongDocumentId, refundShortDocumentId, refundNumber)

        ' Null members are omitted from the refund body, whereas GetSaleJson uses default
        ' settings.
        Dim json = JsonConvert.SerializeObject(model, Formatting.None,
                                               New JsonSerializerSettings With {
                                               .NullValueHandling = NullValueHandling.Ignore})
        ' When EntLog contains "O", the model is also passed with both document ids to ExToFile;
        ' the returned JSON is unaffected.
        If Sabitler.EntLog.Contains("O") Then
            model.ExToFile(refundLongDocumentId, refundShortDocumentId)
        End If
        Return json

    End Function

    Private Sub ShiftStatus()

        Dim result = Execute(GetShiftStatusJson())

        If result.Result.StatusCode = 200 Then
            _shiftStatus = JsonConvert.DeserializeObject(Of OmniShiftStatusInfo)(result.Result.ResponseString)
        End If

    End Sub

    Private Function GetShiftStatusJson() As String

        ' Needs LoginInfo to be set; it is reached only through LoginCheck after a token check.
        Return JsonConvert.SerializeObject(New ShiftStatusInfo(LoginInfo.AccessToken))

    End Function

    Private Sub ShiftOpen()

        Dim result = Execute(GetShiftOpenJson())

        If result.Result.StatusCode = 200 Then

            Dim resultShiftOpen = JsonConvert.DeserializeObject(Of ResultCodeMessage)(result.Result.ResponseString)
            ' Exist_Shift is accepted like Success, and in both cases the status is fetched again
            ' so that LoginCheck judges the device's answer.
            If resultShiftOpen.Code = CodeEnum.Success OrElse resultShiftOpen.Code = CodeEnum.Exist_Shift Then
                ShiftStatus()
            End If

        End If

    End Sub

    Private Function GetShiftOpenJson() As String

        Return JsonConvert.SerializeObject(New ShiftOpenInfo())

    End Function

    Private Function GetLoginJson() As String

        Return JsonConvert.SerializeObject(New LoginInfo(_omniConnectionInfo.Name, _omniConnectionInfo.Pasword))

    End Function

    ''' <summary>
    ''' Returns True only when the "omni" setting holds non-empty JSON that deserializes. An empty
    ''' value, a missing key or a parse exception leaves an empty OmniConnectionInfo instead.
    ''' </summary>
    Private Function ReadConfig() As Boolean

        Try
            If ConfigurationManager.AppSettings.AllKeys.Contains("omni") Then

                Dim json = ConfigurationManager.AppSettings("omni").ToString()

                If Not json.ExNotEmpty Then
                    _omniConnectionInfo = New OmniConnectionInfo
                    Return False
                End If

                ' A setting holding JSON null deserializes to Nothing, which Execute treats as
                ' unconfigured.
                _omniConnectionInfo = JsonConvert.DeserializeObject(Of OmniConnectionInfo)(json)
                Return True

            Else
                _omniConnectionInfo = New OmniConnectionInfo
            End If

        Catch ex As Exception
            _omniConnectionInfo = New OmniConnectionInfo
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Wraps any HTTP response, whatever its status, in OmniResultSucces, so callers test
    ''' StatusCode = 200 rather than Success. A missing configuration, or one whose Success is
    ''' false, returns StatusCode -1 with a localized message and sends nothing.
    ''' </summary>
    Private Async Function Execute(jsonText As String) As Task(Of IOmniResult)

        Try

            If IsNothing(_omniConnectionInfo) OrElse Not _omniConnectionInfo.Success Then
                Return New OmniResultSucces(-1, Dil.Cevir("omniconfigsetting", False))
            End If


            Dim httpContent = New StringContent(jsonText, System.Text.Encoding.UTF8, "application/json")
            Using cnt = New HttpClient()
                ' Each call uses a fresh client with a 30-second limit; a timeout raises an
                ' exception, which the handler below logs and returns.
                cnt.Timeout = TimeSpan.FromSeconds(30)
                cnt.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))
                Dim response = cnt.PostAsync(New Uri(_omniConnectionInfo.Url), httpContent).Result
                Dim responseString = Await response.Content.ReadAsStringAsync()
                Return New OmniResultSucces(response.StatusCode, responseString)
            End Using


        Catch ex As Exception

            ' Logs the request JSON with the exception, then returns an error with StatusCode -1.
            Sabitler.GetLog(GetType(ManageOmni).ToString()).WriteError(jsonText, ex)
            Return New OmniResultError(-1, ex.Message)

        End Try

    End Function

End Class
