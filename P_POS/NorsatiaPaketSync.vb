Imports System.Configuration
Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.ComponentModel
Imports Newtonsoft.Json

''' <summary>
''' Every network call first reads the emexpaket app setting, which also becomes a path segment of
''' the request URL. When that setting is absent, the call does nothing.
''' </summary>
Public Class NorsatiaPaketSync

    Private Shared _instance As NorsatiaPaketSync
    Private Shared ReadOnly Lock As New Object

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Creating the instance inside the lock ensures concurrent first callers share one object.
    ''' Every later read also takes the lock.
    ''' </summary>
    Public Shared ReadOnly Property GetInstance() As NorsatiaPaketSync
        Get
            SyncLock Lock
                If IsNothing(_instance) Then _instance = New NorsatiaPaketSync
            End SyncLock
            Return _instance
        End Get
    End Property
    ''' <summary>
    ''' Values go over the wire as plain integers in the Status field, and numbering starts at 2,
    ''' for example YOLDA is sent as 4.
    ''' </summary>
    Public Enum Status
        ''' <summary>
        ''' 2
        ''' </summary>
        ONAYLANDI = 2
        ''' <summary>
        ''' 3
        ''' </summary>
        HAZIRLANIYOR = 3
        ''' <summary>
        ''' 4
        ''' </summary>
        YOLDA = 4
        ''' <summary>
        ''' 5
        ''' </summary>
        TESLIM_EDILDI = 5
        ''' <summary>
        ''' 6
        ''' </summary>
        REDDEDILDI = 6
        ''' <summary>
        ''' 7
        ''' </summary>
        IPTAL_ISTEGI_GONDERILDI = 7
        ''' <summary>
        ''' 8
        ''' </summary>
        IPTAL_EDILDI = 8
        ''' <summary>
        ''' 9
        ''' </summary>
        VAZGECILDI = 9
    End Enum

    ''' <summary>
    ''' Posts the shop code and blocks through .Result for up to 10 seconds. Returns Nothing when
    ''' the setting is missing, the reply is not 200, or anything throws, such as a timeout or bad
    ''' JSON.
    ''' </summary>
    Public Function PaketKotrol() As NorsatiaPaketInfo
        Dim info As NorsatiaPaketInfo
        Try
            If Not IsNothing(ConfigurationManager.AppSettings("emexpaket")) Then
                Dim jsonData As New JsonPaketKotrol With {
                    .QrCode = Sabitler.NorsatiaPaketKod}
                Dim json = JsonConvert.SerializeObject(jsonData)
                Dim httpContent As HttpContent = New StringContent(json, Text.Encoding.UTF8, "application/json")

                Using client As New HttpClient With {
                    .Timeout = TimeSpan.FromSeconds(10)
                }
                client.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))
                ' The URL is the fixed host, then the setting value, then the endpoint path.
                Using response = client.PostAsync(New Uri("https://www.erp-cloud.example/" & ConfigurationManager.AppSettings("emexpaket") & "/Classes/Data/get_approve_basket.php"), httpContent).Result
                If response.StatusCode = HttpStatusCode.OK Then
                    Dim responseJson = response.Content.ReadAsStringAsync().Result
                    ' The reply is read as a single basket object. Newtonsoft matches JSON keys to
                    ' NorsatiaPaketInfo's public fields case-insensitively by default.
                    info = JsonConvert.DeserializeObject(Of NorsatiaPaketInfo)(responseJson)
                    Return info
                Else
                    client.CancelPendingRequests()
                End If
                End Using
                End Using
            End If
            Return Nothing

        Catch ex As Exception
            Return Nothing
        End Try


    End Function
    ''' <summary>
    ''' Every SetStatus overload funnels into SentToStatus. An omitted reason becomes an empty
    ''' string and an omitted paketci becomes 0.
    ''' </summary>
    Public Sub SetStatus(id As Integer, status As Status) 'Paketci Parametresiz Metod
        SentToStatus(id, status)
    End Sub
    ''' <summary>
    ''' Returns at once because the post runs in BackgroundWorker.DoWork on a pool thread. The
    ''' caller therefore receives no success flag or error.
    ''' </summary>
    Private Sub SentToStatus(id As Integer, status As Status, Optional redSebebi As String = "", Optional ByVal paketci As Int64 = 0)
        Using bw As New BackgroundWorker
            AddHandler bw.DoWork, AddressOf StatusWorker
            AddHandler bw.RunWorkerCompleted, AddressOf StatusWorkerWorkerCompleted
            ' The enum widens implicitly to SendWorker's Integer Status, and this object reaches
            ' StatusWorker as e.Argument.
            Dim worker As New SendWorker With {.Id = id, .Status = status, .RedSebebi = redSebebi, .Paketci = paketci}
            bw.RunWorkerAsync(worker)
        End Using
    End Sub
    Public Sub SetStatus(id As Integer, status As Status, redSebebi As String)
        SentToStatus(id, status, redSebebi)
    End Sub
    Public Sub SetStatus(id As Integer, status As Status, redSebebi As String, paketci As Int64)
        SentToStatus(id, status, redSebebi, paketci)
'Paketci Parametreli Metod

    End Sub
    Public Sub SetStatus(id As Integer, status As Status, paketci As Int64)
        SentToStatus(id, status, "", paketci)
    End Sub

    ''' <summary>
    ''' Builds JsonPaketStatus from the SendWorker argument and posts it with a 25-second timeout.
    ''' A failed or refused post is logged; the caller still gets no result.
    ''' </summary>
    Private Sub StatusWorker(sender As Object, e As DoWorkEventArgs)
        Try
            If Not IsNothing(ConfigurationManager.AppSettings("emexpaket")) Then
                ' Assigning from e.Argument, typed Object, relies on implicit narrowing to
                ' SendWorker.
                Dim data As SendWorker = e.Argument
                Dim jsonData As New JsonPaketStatus With {
                    .QrCode = Sabitler.NorsatiaPaketKod,
                    .Id = data.Id,
                    .Status = data.Status,
                    .RedSebebi = data.RedSebebi,
                    .Paketci = data.Paketci}
                Dim json = JsonConvert.SerializeObject(jsonData)
                Dim httpContent As HttpContent = New StringContent(json, Text.Encoding.UTF8, "application/json")

                Using client As New HttpClient With {
                    .Timeout = TimeSpan.FromSeconds(25)}
                client.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))
                Using response = client.PostAsync(New Uri("https://www.erp-cloud.example/" & ConfigurationManager.AppSettings("emexpaket") & "/Classes/Data/set_approve_basket_status.php"), httpContent).Result
                    response.EnsureSuccessStatusCode()
                End Using
                End Using
            End If
        Catch ex As Exception
            Sabitler.GetLog(GetType(NorsatiaPaketSync).Name).WriteError(ex)
        End Try
    End Sub
    Private Sub StatusWorkerWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs)
        Try
            If Not IsNothing(ConfigurationManager.AppSettings("emexpaket")) Then
                Dim result As SendWorker = e.Result
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sends the shop's open or closed code and blocks for up to 25 seconds. Returns True only on
    ''' HTTP 200, and False when the setting is missing, on any other status, or on an exception.
    ''' The meaning of each integer is up to the caller.
    ''' </summary>
    Public Function CompanyStatus(status As Integer) As Boolean
        Try
            If Not IsNothing(ConfigurationManager.AppSettings("emexpaket")) Then
                Dim jsonData As New JsonCompanyStatus With {
                    .QrCode = Sabitler.NorsatiaPaketKod,
                    .Status = status}
                Dim json = JsonConvert.SerializeObject(jsonData)
                Dim httpContent As HttpContent = New StringContent(json, Text.Encoding.UTF8, "application/json")

                Using client As New HttpClient With {
                    .Timeout = TimeSpan.FromSeconds(25)}
                client.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))
                Using response = client.PostAsync(New Uri("https://www.erp-cloud.example/" & ConfigurationManager.AppSettings("emexpaket") & "/Classes/Data/set_company_status.php"), httpContent).Result
                If response.StatusCode = HttpStatusCode.OK Then Return True
                End Using
                End Using
            End If
            Return False
        Catch ex As Exception
            Return False
        End Try

    End Function

End Class
''' <summary>
''' Request body serialized as a single QrCode key carrying the shop code.
''' </summary>
Class JsonPaketKotrol
    Public Property QrCode As String
End Class

''' <summary>
''' Property names are serialized as written, so the status endpoint receives exactly these five
''' keys.
''' </summary>
Class JsonPaketStatus
    Public Property QrCode As String
    Public Property Id As Integer
    Public Property Status As Integer
    Public Property RedSebebi As String
    Public Property Paketci As Int64
End Class
''' <summary>
''' Request body pairing the shop code with the integer status passed to CompanyStatus.
''' </summary>
Class JsonCompanyStatus
    Public Property QrCode As String
    Public Property Status As Integer
End Class

''' <summary>
''' Carries SetStatus arguments into the worker. The defaults mean a missing reason is sent as an
''' empty string and a missing paketci as 0.
''' </summary>
Class SendWorker
    Public Id As Integer,
            Status As Integer,
            RedSebebi As String = String.Empty,
            Paketci As Int64 = 0
End Class
