Imports System.IO
Imports System.Net
Imports System.Text
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Namespace Global.TaxManager.Requests

    ''' <summary>One receipt line.</summary>
    Public Class DocumentItem
        Public Property ItemCode As String
        Public Property ItemName As String
        Public Property ItemPrice As Decimal
        Public Property ItemQuantity As Decimal
        Public Property ItemSum As Decimal
        Public Property ItemVatPercent As Decimal
    End Class

    ''' <summary>The receipt total of one VAT rate.</summary>
    Public Class VATData
        Public Property VatPercent As Decimal
        Public Property VatSum As Decimal
    End Class

    ''' <summary>How a receipt is paid: cash, card, prepayment, credit and bonus parts of Sum.</summary>
    Public Class PaymentDataWithBonus
        Public Property Sum As Decimal
        Public Property CashSum As Decimal
        Public Property CashlessSum As Decimal
        Public Property PrepaymentSum As Decimal
        Public Property CreditSum As Decimal
        Public Property BonusSum As Decimal
    End Class

    ''' <summary>
    ''' Sent through JsonConvert.SerializeObject in TaxOperation.Send, so these property names
    ''' become the JSON keys of the sale request body.
    ''' </summary>
    Public Class SaleRequest
        Public Property CashierName As String
        Public Property PaymentData As PaymentDataWithBonus
        Public Property Items As List(Of DocumentItem)
        Public Property VATDatas As List(Of VATData)
    End Class

    ''' <summary>A refund of the receipt ParentFiscalId.</summary>
    Public Class RollBackRequest
        Inherits PaymentDataWithBonus
        ''' <summary>
        ''' Because it inherits PaymentDataWithBonus, the rollback JSON carries Sum, CashSum and the
        ''' other payment parts at the top level, next to CashierName, ParentFiscalId and VATDatas.
        ''' </summary>
        Public Property CashierName As String
        Public Property ParentFiscalId As String
        Public Property VATDatas As List(Of VATData)
    End Class

End Namespace

Namespace Global.TaxManager.Response

    ''' <summary>
    ''' The cash register's answer: IsSucces when it reported code 0, its message, the raw answer
    ''' and the fiscal id of the receipt it made.
    ''' </summary>
    Public Class MBAResponse
        ''' <summary>
        ''' Stays False when the answer is not JSON or has no code; Send sets it only after parsing.
        ''' </summary>
        Public Property IsSucces As Boolean
        Public Property Mesage As String
        Public Property ResponseString As String
        Public Property FiscalNumber As String
    End Class

End Namespace

Namespace Global.TaxManager

    ''' <summary>
    ''' Client of the fiscal cash register's local web service. TokenConfig.json gives its address
    ''' ("Url") and the access token ("Token"); each call posts JSON to Url/{operation} and reads an
    ''' answer of the form {"code":0,"message":"...","data":{"document_id":"...",...}}.
    ''' </summary>
    Public Class TaxOperation
        ''' <summary>
        ''' Both stay unset when the config file is missing, and Send then returns early without
        ''' making a request.
        ''' </summary>
        Private ReadOnly _url As String
        Private ReadOnly _token As String

        ''' <summary>
        ''' A missing file raises no error here; the absent Url only shows up on the first call, as
        ''' the message from Send.
        ''' </summary>
        Public Sub New(tokenConfigPath As String)
            If File.Exists(tokenConfigPath) Then
                Dim config = JObject.Parse(File.ReadAllText(tokenConfigPath))
                _url = CStr(config("Url"))
                _token = CStr(config("Token"))
            End If
        End Sub

        Public Function Sale(request As Requests.SaleRequest) As Response.MBAResponse
            Return Send("sale", request)
        End Function

        Public Function Rollback(request As Requests.RollBackRequest) As Response.MBAResponse
            Return Send("rollback", request)
        End Function

        ''' <summary>
        ''' X and Z reports pass no body, so Send posts an empty JSON object "{}".
        ''' </summary>
        Public Function GetXReport() As Response.MBAResponse
            Return Send("xreport", Nothing)
        End Function

        Public Function GetZReport() As Response.MBAResponse
            Return Send("zreport", Nothing)
        End Function

        ''' <summary>
        ''' Builds the URL, posts the body, captures the raw answer even from an HTTP error status,
        ''' then fills IsSucces, Mesage and FiscalNumber from the parsed JSON.
        ''' </summary>
        Private Function Send(operation As String, body As Object) As Response.MBAResponse
            Dim result As New Response.MBAResponse
            If String.IsNullOrEmpty(_url) Then
                result.Mesage = "TokenConfig.json: Url is not set"
                Return result
            End If
            Using client As New WebClient()
                client.Encoding = Encoding.UTF8
                client.Headers(HttpRequestHeader.ContentType) = "application/json"
                If Not String.IsNullOrEmpty(_token) Then client.Headers(HttpRequestHeader.Authorization) = "Bearer " & _token
                Try
                    result.ResponseString = client.UploadString(_url.TrimEnd("/"c) & "/" & operation, If(body Is Nothing, "{}", JsonConvert.SerializeObject(body)))
                Catch ex As WebException When ex.Response IsNot Nothing
                    Using reader As New StreamReader(ex.Response.GetResponseStream())
                        result.ResponseString = reader.ReadToEnd()
                    End Using
                End Try
            End Using
            Dim answer As JObject = Nothing
            Try
                ' Text that is not JSON becomes the message as it stands, and IsSucces keeps its
                ' default False.
                answer = JObject.Parse(result.ResponseString)
            Catch ex As JsonException
                result.Mesage = result.ResponseString
                Return result
            End Try
            ' A missing or null code counts as -1, so only an explicit 0 means success; for
            ' example {"code":3} or {} both give False.
            result.IsSucces = answer.Value(Of Integer?)("code").GetValueOrDefault(-1) = 0
            result.Mesage = answer.Value(Of String)("message")
            ' TryCast leaves data Nothing when "data" is absent or is not an object, and
            ' FiscalNumber then stays unset.
            Dim data = TryCast(answer("data"), JObject)
            If data IsNot Nothing Then result.FiscalNumber = data.Value(Of String)("document_id")
            Return result
        End Function
    End Class

End Namespace
