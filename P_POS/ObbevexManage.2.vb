' Looks up members in a remote web API by member number or full name and turns the active ones
' into ApiCariDto entries. One shared instance reads the API key and discount limit from
' application settings on first GetInstance access. GetApiCari returns Nothing when the key or
' query is empty, the call fails, the status is not OK, or no active member comes back.
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Extensions
Imports Newtonsoft.Json
Public Class ObbevexManage
	Implements IApiCari
	Public Property IndirimLimit As Decimal Implements IApiCari.IndirimLimit
	Public ReadOnly Key As String = String.Empty
	''' <summary>
	''' If reading settings throws, the key is left empty, so every later GetApiCari call returns
	''' Nothing, and the limit becomes 0.
	''' </summary>
	Private Sub New()
		Try
			Dim _key = System.Configuration.ConfigurationManager.AppSettings("ObbevexApiKey")
			If _key.ExNotEmpty Then Key = _key Else Key = String.Empty
			Dim _indirimLimit = System.Configuration.ConfigurationManager.AppSettings("ObbevexIndirimLimit")
			IndirimLimit = Sabitler.Conv.CDec_(_indirimLimit, 400D)
		Catch ex As Exception
			Key = String.Empty
			IndirimLimit = 0D
		End Try
	End Sub

#Region "Singleton"
	Private Shared _instance As ObbevexManage
	Private Shared ReadOnly [Lock] As New Object()

	Public Shared ReadOnly Property GetInstance() As ObbevexManage
		Get
			SyncLock [Lock]
				' The lock ensures concurrent first callers share one instance.
				If IsNothing(_instance) Then _instance = New ObbevexManage()
			End SyncLock
			Return _instance
		End Get
	End Property
#End Region

	''' <summary>
	''' Cariyi OBBEVEX Apisinden aratır.
	''' </summary>
	''' <param name="value">Uye No ile sorgularken UyeNo / Uye Adı ile sorgularken Adı Soyadı şeklinde olmalıdır.</param>
	Public Async Function GetApiCari(value As String) As Task(Of List(Of ApiCariDto)) Implements IApiCari.GetApiCari
		If Key.ExEmpty OrElse value.ExEmpty Then Return Nothing
		Dim Json As String = String.Empty
		Try
			Dim url As String
			' IsNumeric picks the query parameter: "1234" searches by member number, while any
			' text with letters searches by name.
			If IsNumeric(value) Then
				url = "https://webapi.uyeyonetim.org/STK/getObbevex?APIKEY=" & Key & "&_UYENO=" & value
			Else
				url = "https://webapi.uyeyonetim.org/STK/getObbevex?APIKEY=" & Key & "&_ADSOYAD=" & value
			End If


			Using client = New HttpClient()
				client.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))
				Dim res = Await client.GetAsync(url)
				' The body is read before the status check so it can be logged when the response
				' is not OK.
				Json = Await res.Content.ReadAsStringAsync()
				If res.StatusCode = Net.HttpStatusCode.OK Then
					Dim dto As List(Of ObbevexDto)
					dto = JsonConvert.DeserializeObject(Of List(Of ObbevexDto))(Json)
					If Not IsNothing(dto) AndAlso dto.Count > 0 Then
						Dim liste As New List(Of ApiCariDto)
						For Each cari In dto
							' Only entries whose UYEDURUM is exactly "AKTİF" are kept. The dues
							' are rounded, and the double member number is turned into a string.
							If cari.UYEDURUM = "AKTİF" Then liste.Add(New ApiCariDto With {.Indirim = cari.INDIRIMORAN, .AidatBorcu = Sabitler.Yuvarla(cari.AIDATBORCU), .Adi = $"{cari.ADI} {cari.SOYAD}", .UyeNo = cari.UYENO.ToString})
						Next
						' If every entry was filtered out, control falls through to Return
						' Nothing, the same result as no match.
						If liste.Count > 0 Then Return liste
					End If
				Else
					Utility.Log.GetInstance.Log(Of String)($"ObbevexManage : {If(Not IsNothing(Json), Json, "")}", "")
				End If
			End Using
		Catch ex As Exception
			Utility.Log.GetInstance.Log(Of String)(ex.Message, $"ObbevexManage : {If(Not IsNothing(Json), Json, "")}")
		End Try
		Return Nothing
	End Function

End Class
