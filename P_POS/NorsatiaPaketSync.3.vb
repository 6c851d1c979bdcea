Imports System.Configuration
Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Text
Imports System.Threading
Imports System.ComponentModel

''' <summary>
''' Wraps a remote package service that takes JSON posts. The "emexpaket" app setting is both an
''' on/off switch and a path segment in every endpoint URL, so each call does nothing when that
''' setting is missing. PaketKotrol blocks for up to 10 seconds and returns the approved basket or
''' Nothing. PaketStatusDegistir returns at once and leaves the status post to a BackgroundWorker,
''' which logs any failure. CompanyStatus blocks for up to 25 seconds and reports only whether the
''' reply was 200. Every request body carries Sabitler.NorsatiaPaketKod as QrCode.
''' </summary>
Public Class NorsatiaPaketSync

    ''' <summary>
    ''' The shared field initializer runs once when the type is initialized, so GetInstance needs no
    ''' lock to hand every caller the same object.
    ''' </summary>
    Private Shared ReadOnly Instance As New NorsatiaPaketSync

    Private Sub New()
    End Sub

    Public Shared ReadOnly Property GetInstance As NorsatiaPaketSync
        Get
            Return Instance
        End Get
    End Property

    ''' <summary>
    ''' These values go over the wire as plain integers, and numbering starts at 2. For example,
    ''' Yolda is sent as 4, so renumbering a member changes what the service receives.
    ''' </summary>
    Public Enum Status
        Onaylandi = 2
        Hazirlaniyor = 3
        Yolda = 4
        TeslimEdildi = 5
        Reddedildi = 6
        IptalIstegiGonderildi = 7
        IptalEdildi = 8
        Vazgecildi = 9
    End Enum

    Public Function PaketKotrol() As NorsatiaPaketBaslik
        Try
            If Not IsNothing(ConfigurationManager.AppSettings("emexpaket")) Then
                Dim contents As HttpContent = New StringContent(Newtonsoft.Json.JsonConvert.SerializeObject(New JsonPaketKotrol With {.QrCode = Sabitler.NorsatiaPaketKod}), Encoding.UTF8, "application/json")
                Using client As HttpClient = New HttpClient() With {.Timeout = TimeSpan.FromSeconds(10)}
                client.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))
                Dim postMessage = client.PostAsync(New Uri("http://www.erp-host.example/" + ConfigurationManager.AppSettings("emexpaket") + "/Classes/Data/get_approve_basket.php"), contents)

                ' Reading .Result blocks the calling thread until the reply arrives or the
                ' 10-second timeout ends. A timeout throws, the catch swallows it, and the
                ' function falls through to Return Nothing.
                Select Case postMessage.Result.StatusCode
                    Case HttpStatusCode.OK
                        ' A body that does not parse as one NorsatiaPaketBaslik throws here and
                        ' also ends in Nothing, so callers must check for Nothing.
                        Return Newtonsoft.Json.JsonConvert.DeserializeObject(Of NorsatiaPaketBaslik)(postMessage.Result.Content.ReadAsStringAsync().Result)
                    Case Else
                        client.CancelPendingRequests()
                End Select
                End Using
            End If
        Catch ex As Exception

        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' The caller returns immediately and gets no success or failure flag back. An omitted reason
    ''' is sent as an empty string, and an omitted paketci is sent as 0.
    ''' </summary>
    Public Sub PaketStatusDegistir(ByVal id As Integer, ByVal status As NorsatiaPaketSync.Status, Optional ByVal redSebebi As String = "", Optional ByVal paketci As Int64 = 0)
        Using asyncSendService = New BackgroundWorker
            AddHandler asyncSendService.DoWork, New DoWorkEventHandler(AddressOf StatusWorker)
            AddHandler asyncSendService.RunWorkerCompleted, New RunWorkerCompletedEventHandler(AddressOf StatusWorkerWorkerCompleted)

            ' The enum widens to SendWorker's Integer Status field, and this object reaches
            ' StatusWorker as e.Argument.
            Dim sendWorker As SendWorker = New SendWorker With {
                    .Id = id,
                    .Status = status,
                    .RedSebebi = redSebebi,
                    .Paketci = paketci
                }

            asyncSendService.RunWorkerAsync(sendWorker)
        End Using
    End Sub

    Private Sub StatusWorker(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Try
            If Not IsNothing(ConfigurationManager.AppSettings("emexpaket")) Then
                Dim sendWorker As SendWorker = CType(e.Argument, SendWorker)
                Dim contents As HttpContent = New StringContent(Newtonsoft.Json.JsonConvert.SerializeObject(New JsonPaketStatus With {.QrCode = Sabitler.NorsatiaPaketKod, .Id = sendWorker.Id, .Status = sendWorker.Status, .RedSebebi = sendWorker.RedSebebi, .Paketci = sendWorker.Paketci}), Encoding.UTF8, "application/json")
                Using client As HttpClient = New HttpClient() With {.Timeout = TimeSpan.FromSeconds(25)}
                client.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))
                Dim postMessage = client.PostAsync(New Uri("http://www.erp-host.example/" + ConfigurationManager.AppSettings("emexpaket") + "/Classes/Data/set_approve_basket_status.php"), contents)
                ' EnsureSuccessStatusCode throws on any non-success status, so a refused post is
                ' logged the same way as a timeout or a network error.
                postMessage.Result.EnsureSuccessStatusCode()
                End Using
            End If
        Catch ex As Exception
            Sabitler.GetLog(GetType(NorsatiaPaketSync).Name).WriteError(ex)

        End Try
    End Sub

    Private Sub StatusWorkerWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Try
            If Not IsNothing(ConfigurationManager.AppSettings("emexpaket")) Then
                Dim sendWorker As SendWorker = CType(e.Result, SendWorker)
            End If
        Catch ex As Exception

        End Try
    End Sub


    Public Function CompanyStatus(ByVal status As Integer) As Boolean
        Try
            If Not IsNothing(ConfigurationManager.AppSettings("emexpaket")) Then
                Dim contents As HttpContent = New StringContent(Newtonsoft.Json.JsonConvert.SerializeObject(New JsonCompanyStatus With {.QrCode = Sabitler.NorsatiaPaketKod, .Status = status}), Encoding.UTF8, "application/json")
                Using client As HttpClient = New HttpClient() With {.Timeout = TimeSpan.FromSeconds(25)}
                client.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))
                Dim postMessage = client.PostAsync(New Uri("http://www.erp-host.example/" + ConfigurationManager.AppSettings("emexpaket") + "/Classes/Data/set_company_status.php"), contents)

                ' Any status other than OK leaves the Select and both blocks, then reaches Return
                ' False below.
                Select Case postMessage.Result.StatusCode
                    Case HttpStatusCode.OK
                        Return True
                End Select
                End Using
            End If
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class

Class JsonPaketKotrol
    Public Property QrCode As String
End Class

''' <summary>
''' Newtonsoft serializes the property names as written, so the status endpoint receives exactly
''' these five keys.
''' </summary>
Class JsonPaketStatus
    Public Property QrCode As String
    Public Property Id As Integer
    Public Property Status As Integer
    Public Property RedSebebi As String
    Public Property Paketci As Int64
End Class

Class JsonCompanyStatus
    Public Property QrCode As String
    Public Property Status As Integer
End Class

''' <summary>
''' Carries the status arguments into DoWork. The field defaults mean a missing reason goes out as
''' an empty string and a missing paketci as 0.
''' </summary>
Class SendWorker
    Public Id As Integer
    Public Status As Integer
    Public RedSebebi As String = String.Empty
    Public Paketci As Int64 = 0
End Class


''' <summary>
''' Shape of the basket reply. By default Newtonsoft matches JSON keys to these public fields
''' case-insensitively, and fields absent from the reply keep their defaults, so Urunler stays an
''' empty list rather than Nothing.
''' </summary>
Public Class NorsatiaPaketBaslik
    Public id As Int32
    Public musteri_id As Int32
    Public musteri_ad As String = String.Empty
    Public durum As Int32
    Public Notu As String = String.Empty
    Public adres As String = String.Empty
    Public adres_tarifi As String = String.Empty
    Public telefon As String = String.Empty
    Public ilce As Int64
    Public ilce_il_ad As String = String.Empty
    Public tarih As String = String.Empty
    Public Urunler As List(Of NorsatiaPaketUrun) = New List(Of NorsatiaPaketUrun)
End Class


''' <summary>
''' One product line of a basket. Both lists start empty, so an omitted key leaves an empty list,
''' while iskonto has no default and stays Nothing when absent.
''' </summary>
Public Class NorsatiaPaketUrun
    Public id As Int32
    Public baslik_id As Int32
    Public ad As String = String.Empty
    Public barkod As String = String.Empty
    Public miktar As Decimal
    Public fiyat As Decimal
    Public iskonto As String
    Public notlar As List(Of NorsatiaPaketUrunNotlari) = New List(Of NorsatiaPaketUrunNotlari)
    Public birliktesatilanlar As List(Of NorsatiaPaketBirlikteSatilanlar) = New List(Of NorsatiaPaketBirlikteSatilanlar)
End Class
