' Talks to a remote package-order service over HTTP POST with JSON bodies, through one shared
' instance. PaketKotrol fetches a pending order synchronously and deserializes it into
' NorsatiaPaketInfo. The SetStatus overloads funnel into SentToStatus, which hands a SendWorker to
' a background thread that sends it as JsonPaketStatus. CompanyStatus posts a status value and
' reports whether the reply was OK. Every call first checks the emexpaket app setting and does
' nothing when it is missing, since that setting forms part of each endpoint's path.
Imports System.ComponentModel
Imports System.Configuration
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Text
Imports Newtonsoft.Json

Public Class NorsatiaPaketSync
    Private Shared _instance As NorsatiaPaketSync
    Private Shared ReadOnly [Lock] As New Object()
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Creation is guarded by the lock, so two threads hitting the first call together still get
    ''' one instance. Every later call also takes the lock before returning the shared object.
    ''' </summary>
    Public Shared ReadOnly Property GetInstance() As NorsatiaPaketSync
        Get
            SyncLock [Lock]
                If IsNothing(_instance) Then
                    _instance = New NorsatiaPaketSync()
                End If
            End SyncLock
            Return _instance
        End Get
    End Property

    ''' <summary>
    ''' Blocks the calling thread on .Result for up to 10 seconds. Returns the deserialized order
    ''' only on HTTP 200. A missing setting, any other status, a timeout or a parse error all yield
    ''' Nothing, so callers cannot tell "no order" from a failure.
    ''' </summary>
    Public Function PaketKotrol() As NorsatiaPaketInfo
        Try
            If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("emexpaket")) Then
                Dim json As String = JsonConvert.SerializeObject(New JsonPaketKotrol() With {.QrCode = Sabitler.NorsatiaPaketKod})
                Dim content = New StringContent(json, Encoding.UTF8, "application/json")

                Using httpClient As New HttpClient With {.Timeout = TimeSpan.FromSeconds(10)}
                httpClient.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))

                Dim Result = httpClient.PostAsync(New Uri("https://www.paketservis.example/" & ConfigurationManager.AppSettings("emexpaket") & "/Classes/Data/get_approve_basket.php"), content).Result

                If Result.StatusCode = System.Net.HttpStatusCode.OK Then
                    Return JsonConvert.DeserializeObject(Of NorsatiaPaketInfo)(Result.Content.ReadAsStringAsync.Result)
                End If
                ' Reached only when the reply was not 200, after which the method falls through to
                ' Return Nothing.
                httpClient.CancelPendingRequests()
                End Using
            End If
        Catch ex As Exception
        End Try
        Return Nothing
    End Function

    Public Sub SetStatus(id As Integer, status As Status)
        SentToStatus(id, status)
    End Sub


    ''' <summary>
    ''' Members carry explicit numbers because the Integer value is what goes over the wire:
    ''' SetStatus(id, Status.YOLDA) stores 4 in SendWorker.Status, and the JSON body carries Status
    ''' 4.
    ''' </summary>
    Enum Status
        ONAYLANDI = 2
        HAZIRLANIYOR = 3
        YOLDA = 4
        TESLIM_EDILDI = 5
        REDDEDILDI = 6
        IPTAL_ISTEGI_GONDERILDI = 7
        IPTAL_EDILDI = 8
        VAZGECILDI = 9
    End Enum

    ''' <summary>
    ''' Runs the request on a BackgroundWorker, so the caller returns at once and gets no success or
    ''' failure back; a failed post is logged. The overloads pass "" and 0 when no reason or courier is given.
    ''' </summary>
    Private Sub SentToStatus(id As Integer, status As Status, Optional redSebebi As String = "", Optional paketci As Long = 0)
        Using Worker = New BackgroundWorker
            AddHandler Worker.DoWork, AddressOf StatusWorker
            AddHandler Worker.RunWorkerCompleted, AddressOf StatusWorkerWorkerCompleted
            Dim obj = New SendWorker With {.Id = id, .Status = status, .RedSebebi = redSebebi, .Paketci = paketci}
            Worker.RunWorkerAsync(obj)
        End Using
    End Sub

    Public Sub SetStatus(id As Integer, status As Status, redSebebi As String)
        SentToStatus(id, status, redSebebi)
    End Sub

    Public Sub SetStatus(id As Integer, status As Status, redSebebi As String, paketci As Long)
        SentToStatus(id, status, redSebebi, paketci)
    End Sub

    Public Sub SetStatus(id As Integer, status As Status, paketci As Long)
        SentToStatus(id, status, "", paketci)
    End Sub

    ''' <summary>
    ''' Runs on the worker thread, with the SendWorker from RunWorkerAsync as e.Argument and a
    ''' 25-second timeout. EnsureSuccessStatusCode turns any non-2xx reply into an exception, so a
    ''' refused request reaches the same log path as a network error.
    ''' </summary>
    Private Sub StatusWorker(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try

            If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("emexpaket")) Then
                Dim Bilgiler = CType(e.Argument, SendWorker)
                ' Every request carries Sabitler.NorsatiaPaketKod as QrCode.
                Dim json As String = JsonConvert.SerializeObject(New JsonPaketStatus() With {.QrCode = Sabitler.NorsatiaPaketKod, .Id = Bilgiler.Id, .Status = Bilgiler.Status, .RedSebebi = Bilgiler.RedSebebi, .Paketci = Bilgiler.Paketci})
                Dim content = New StringContent(json, Encoding.UTF8, "application/json")
                Using httpClient As New HttpClient With {.Timeout = TimeSpan.FromSeconds(25)}
                httpClient.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))
                Dim Result = httpClient.PostAsync(New Uri("https://www.paketservis.example/" & ConfigurationManager.AppSettings("emexpaket") & "/Classes/Data/set_approve_basket_status.php"), content).Result
                Result.EnsureSuccessStatusCode()
                End Using


            End If
        Catch ex As Exception
            Sabitler.GetLog(GetType(NorsatiaPaketSync).Name).WriteError(ex)
        End Try
    End Sub

    Private Sub StatusWorkerWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Try

            If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("emexpaket")) Then
                Dim Bilgiler = CType(e.Result, SendWorker)

            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Unlike SetStatus, this waits for the reply on the caller's thread for up to 25 seconds. It
    ''' gives True only for HTTP 200, and a missing setting or any exception gives False.
    ''' </summary>
    Public Function CompanyStatus(status As Integer) As Boolean
        Try
            If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("emexpaket")) Then
                Dim json As String = JsonConvert.SerializeObject(New JsonCompanyStatus() With {.QrCode = Sabitler.NorsatiaPaketKod, .Status = status})
                Dim content = New StringContent(json, Encoding.UTF8, "application/json")
                Using httpClient As New HttpClient With {.Timeout = TimeSpan.FromSeconds(25)}
                httpClient.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))
                Dim Result = httpClient.PostAsync(New Uri("https://www.paketservis.example/" & ConfigurationManager.AppSettings("emexpaket") & "/Classes/Data/set_company_status.php"), content).Result
                Return Result.StatusCode = System.Net.HttpStatusCode.OK
                End Using
            End If
        Catch ex As Exception
            Return False
        End Try
        Return False
    End Function

End Class

Class JsonPaketKotrol
    Public Property QrCode As String

End Class

''' <summary>
''' Property names become the JSON keys the endpoint reads, so renaming one changes the request
''' body.
''' </summary>
Class JsonPaketStatus
    Public Property QrCode As String
    Public Property Id As Integer
    Public Property Status As Integer
    Public Property RedSebebi As String
    Public Property Paketci As Long
End Class

Class JsonCompanyStatus
    Public Property QrCode As String
    Public Property Status As Integer
End Class

''' <summary>
''' Carries one status request into the worker thread, and its fields map one-to-one onto
''' JsonPaketStatus.
''' </summary>
Class SendWorker
    Public Id As Integer
    Public Status As Integer
    Public RedSebebi As String = String.Empty
    Public Paketci As Long = 0
End Class
