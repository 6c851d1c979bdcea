Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Configuration

''' <summary>
''' Shape of one record in the service's JSON array; Newtonsoft maps JSON keys onto these property
''' names, and only UYENO, ADI, SOYAD, AIDATBORCU, INDIRIMORAN and UYEDURUM are read below.
''' </summary>
Public Class ObbevexDto
    Property UYEID As Double
    Property UYENO As Double
    Property ADISOYADI As String
    Property ADI As String
    Property SOYAD As String
    Property DOGUMTARIH As String
    Property MEZUNYILI As Integer
    Property AIDATBORCU As Decimal
    Property INDIRIMORAN As Decimal
    Property UYEDURUM As String
End Class


''' <summary>
''' Single shared instance that reads its key and discount limit from app settings once, then turns
''' service responses into ApiCariDto lists.
''' </summary>
Public Class ObbevexManage : Implements IApiCari
    Public Property IndirimLimit As Decimal Implements IApiCari.IndirimLimit

    Public ReadOnly Key As String = String.Empty
    Private Shared _instance As ObbevexManage
    Private Shared ReadOnly [Lock] As New Object
    ''' <summary>
    ''' Private so instances come only from GetInstance; an exception while reading settings leaves
    ''' Key empty, so every later GetApiCari call returns Nothing, and sets the limit to 0.
    ''' </summary>
    Private Sub New()
        Try
            Dim localKey = ConfigurationManager.AppSettings("ObbevexApiKey")
            ' Either branch leaves Key as a string rather than Nothing, so the ExEmpty check in
            ' GetApiCari has a value to test.
            If localKey.ExNotEmpty Then
                Key = localKey
            Else
                Key = String.Empty
            End If

            Dim indirimLimitStr As String = ConfigurationManager.AppSettings("ObbevexIndirimLimit")
            Me.IndirimLimit = Sabitler.Conv.CDec_(indirimLimitStr, 400D)

        Catch ex As Exception
            Key = String.Empty
            Me.IndirimLimit = 0D
        End Try
    End Sub
    ''' <summary>
    ''' The null check and the construction both run under the lock, so concurrent first calls build
    ''' only one instance; every later call still takes the lock.
    ''' </summary>
    Public Shared ReadOnly Property GetInstance As ObbevexManage
        Get
            SyncLock (Lock)
                If IsNothing(_instance) Then
                    _instance = New ObbevexManage
                End If
            End SyncLock
            Return _instance
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing when the key or query is empty, on a non-OK status, on an empty list, when
    ''' no record is active, or on any exception.
    ''' </summary>
    Public Async Function GetApiCari(value As String) As Task(Of List(Of ApiCariDto)) Implements IApiCari.GetApiCari
        If Key.ExEmpty OrElse value.ExEmpty Then Return Nothing
        Dim responCont As String = String.Empty
        Try
            Dim responStr As String
            ' A numeric query such as "1234" is sent as _UYENO; any other text, such as a name, is
            ' sent as _ADSOYAD.
            If IsNumeric(value) Then
                responStr = System.Configuration.ConfigurationManager.AppSettings("ObbevexUrl") & "?APIKEY=" & Key & "&" & "_UYENO=" & value
            Else
                responStr = System.Configuration.ConfigurationManager.AppSettings("ObbevexUrl") & "?APIKEY=" & Key & "&" & "_ADSOYAD=" & value
            End If
            Using client As HttpClient = New HttpClient
                client.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))
                Dim response As HttpResponseMessage = Await client.GetAsync(responStr)
                ' The body is read before the status check so that error responses can be logged
                ' as well.
                responCont = Await response.Content.ReadAsStringAsync()
                If response.StatusCode = HttpStatusCode.OK Then
                    Dim degerler As List(Of ObbevexDto) = Newtonsoft.Json.JsonConvert.DeserializeObject(Of List(Of ObbevexDto))(responCont)
                    ' Every "AKTİF" record in the list is returned; the method returns Nothing
                    ' only when no record is active.
                    If Not IsNothing(degerler) AndAlso degerler.Count > 0 Then
                        Dim sonuc As New List(Of ApiCariDto)
                        For Each dgr As ObbevexDto In degerler
                            If dgr.UYEDURUM = "AKTİF" Then
                                ' UyeNo comes from a Double, so 1234 becomes "1234".
                                sonuc.Add(New ApiCariDto With {.Indirim = dgr.INDIRIMORAN, .AidatBorcu = Yuvarla(dgr.AIDATBORCU), .Adi = dgr.ADI & " " & dgr.SOYAD, .UyeNo = dgr.UYENO.ToString})
                            End If
                        Next
                        If sonuc.Count > 0 Then Return sonuc
                    End If
                Else
                    Utility.Log.GetInstance.Log("ObbevexManage : " & If(Not IsNothing(responCont), responCont, ""), "")
                End If
            End Using

        Catch ex As Exception
            ' Exceptions, including JSON parse failures, are logged with whatever body was read
            ' and then fall through to Nothing.
            Utility.Log.GetInstance.Log(ex.Message, "ObbevexManage : " & If(Not IsNothing(responCont), responCont, ""))
        End Try
        Return Nothing
    End Function

End Class
