' Holds one order record with its customer, address, invoice and fee fields, and loads that
' order's product lines from a remote API. GetAddres joins the address parts into one display
' string. GetRows first runs the shared BiLogin setup, then uses its token as a cookie and its api
' value as the host for a GET request. It parses the JSON reply into Products. It reports the
' outcome as a Boolean and logs each failure instead of throwing.
Imports System.Net.Http
Imports Newtonsoft.Json

Public Class BurdanbiOrderInfo
    Public Property orderId As Long
    Public Property tenantId As Integer
    Public Property storeId As Integer
    Public Property restaurantName As String
    Public Property paymentType As Integer
    Public Property paymentName As String
    Public Property orderTotal As Decimal
    Public Property missingTotal As Decimal
    Public Property customerName As String
    Public Property customerId As Integer
    Public Property customerPhone As String
    Public Property city As String
    Public Property region As String
    Public Property address As String
    Public Property addressId As Integer
    Public Property addressDescription As String
    Public Property addressBuildingNumberName As String
    Public Property addressFloorNumber As String
    Public Property addressDoorNumber As String
    Public Property deliveryTimeRangeBegin As DateTime
    Public Property deliveryTimeRangeEnd As DateTime
    Public Property deliveryType As Integer
    Public Property status As Integer
    Public Property statusName As String
    Public Property updatedAt As DateTime
    Public Property actions As List(Of Integer)
    Public Property orderNote As String
    Public Property tableCode As Long
    Public Property cargoFee As Decimal
    Public Property bagFee As Decimal
    Public Property deliveryFee As Decimal
    Public Property invoiceAddress As String
    Public Property invoiceCity As String
    Public Property invoiceDistrict As String
    Public Property invoiceTitle As String
    Public Property invoiceTaxOffice As String
    Public Property invoiceTaxNr As String
    Public Property customerEMail As String

    ''' <summary>
    ''' Filled only by GetRows; it stays as it was when GetRows returns False before the request or
    ''' when parsing throws.
    ''' </summary>
    Public Property Products As List(Of OrderRow)


    ''' <summary>
    ''' Starts from address and appends, in fixed order, each part that passes NotEmpty with its
    ''' label; region and city are separated by " / ". For example, address "A", floor "3", city "C"
    ''' gives "A Kat :3 / C".
    ''' </summary>
    Public Function GetAddres() As String
        Dim addList As String = address
        If addressBuildingNumberName.NotEmpty Then addList = addList & " No :" & addressBuildingNumberName
        If addressFloorNumber.NotEmpty Then addList = addList & " Kat :" & addressFloorNumber
        If addressDoorNumber.NotEmpty Then addList = addList & " Daire :" & addressDoorNumber
        If addressDescription.NotEmpty Then addList = addList & " Tarif :" & addressDescription
        If region.NotEmpty Then addList = addList & " / " & region
        If city.NotEmpty Then addList = addList & " / " & city
        Return addList
    End Function

    ''' <summary>
    ''' Needs orderId set beforehand, since it is the only filter sent. Each of the three checks (no
    ''' init error, Login present, token present) returns False with a log line when it fails.
    ''' </summary>
    Public Async Function GetRows() As Task(Of Boolean)
        Dim responseString As String = String.Empty
        Try
            Await BiLogin.GetInstance.Init
            If BiLogin.GetInstance.IsError.IsEmpty Then

                If Not IsNothing(BiLogin.GetInstance.Login) Then
                    If BiLogin.GetInstance.Login.token.NotEmpty Then
                        Dim filterString As String = JsonConvert.SerializeObject(New GetOrder(orderId))

                        Dim handler As HttpClientHandler = New HttpClientHandler()
                        ' Turning off the handler's cookie handling lets the Cookie header added
                        ' below go out exactly as set.
                        handler.UseCookies = False
                        Using client As HttpClient = New HttpClient(handler)
                            client.DefaultRequestHeaders.Accept.Add(New System.Net.Http.Headers.MediaTypeWithQualityHeaderValue("text/plain"))
                            client.DefaultRequestHeaders.Add("User-Agent", "pcpos")
                            ' Joining a one-element array yields just the token string itself.
                            client.DefaultRequestHeaders.Add("Cookie", String.Join(";", {BiLogin.GetInstance.Login.token}))
                            ' The body is read and parsed whatever the status code; a body that is
                            ' not a JSON array of rows throws and ends in the catch block.
                            Dim response As HttpResponseMessage = Await client.GetAsync("https://" & BiLogin.GetInstance.Login.api & "/api/siparis/urunler?filters=" &
                                                                                            filterString)
                            responseString = Await response.Content.ReadAsStringAsync()
                            Products = JsonConvert.DeserializeObject(Of List(Of OrderRow))(responseString)
                        End Using
                        ' True means the body parsed. A JSON null body would still leave Products
                        ' as Nothing.
                        Return True
                    Else
                        LogFile.GetInstance.Log("IS Null BiLogin.GetInstance.Login.token")
                        Return False
                    End If
                Else
                    LogFile.GetInstance.Log("IS Null BiLogin.GetInstance.Login")
                    Return False
                End If
            Else
                LogFile.GetInstance.Log(BiLogin.GetInstance.IsError)
                Return False
            End If

        Catch ex As Exception
            ' Logs the raw response text, empty if the failure came before any reply, next to the
            ' exception message, so a parse failure can be traced to the body received.
            LogFile.GetInstance.Log("BurdanbiOrderModel : " & If(Not IsNothing(responseString), responseString, ""), ex.Message)
            Return False
        End Try
    End Function


End Class

''' <summary>
''' One product line of an order, filled by JSON deserialization in GetRows, so property names must
''' match the reply's keys; it nests two lists of related entries.
''' </summary>
Public Class OrderRow
    Public Property id As Integer
    Public Property siparisId As Integer
    Public Property stokkartbirimbarkodId As Integer
    Public Property barkod As String
    Public Property adi As String
    Public Property miktar As Decimal
    Public Property fiyat As Decimal
    Public Property notlarToplam As Decimal
    Public Property tutar As Decimal
    Public Property eksikMiktar As Decimal
    Public Property eksikTutar As Decimal
    Public Property eklemeZamani As DateTime
    Public Property musteriNotu As String
    Public Property birlikteSatilanlar As List(Of RowBirlikteSatilanlar)
    Public Property notlar As List(Of RowNotlar)

End Class


''' <summary>
''' Element type of OrderRow.notlar, created by the same deserialization as its parent row.
''' </summary>
Public Class RowNotlar
    Public Property id As Integer
    Public Property siparisId As Integer
    Public Property siparisurunId As Integer
    Public Property notId As Integer
    Public Property adi As String
    Public Property miktar As Decimal
    Public Property fiyat As Decimal
    Public Property tutar As Decimal
    Public Property eklemeZamani As DateTime
End Class
