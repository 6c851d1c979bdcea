' Polls a remote food-order service for pending orders on a Windows Forms timer, converts each one
' into the POS order model, and either saves it automatically or hands it to the caller screen.
' Order status changes and restaurant availability are sent as HTTP requests built from
' EntInfo.Path and EntInfo.RestoranId. All requests share the session cookie held in _token, which
' login fills from the response's first set-cookie header, and each poll cycle logs in again
' before fetching orders. Basla must start the cycle: the tick handler stops the timer, Work runs
' one poll, and Work's Finally block restarts the timer through Basla with an interval chosen from
' the outcome.
Imports System.Threading.Tasks
Imports DeliveryHero
Imports Entegrasyon
Imports Extensions
Imports Utility
Public Class ManageYemekSepeti
    Inherits UtilEntegrasyon
    Implements IEntegrasyon
    ''' <summary>
    ''' Counts finished poll cycles, including failed ones, so that Work can refresh the open or
    ''' closed status on every third cycle.
    ''' </summary>
    Dim _gidisSayisi As Integer

    ''' <summary>
    ''' Supplies the endpoint base path, restaurant id, credentials and integration id used by every
    ''' request and by the order mapping.
    ''' </summary>
    Public Property EntInfo As EntFirmaInfo Implements IEntegrasyon.EntInfo
    ''' <summary>
    ''' Holds the session cookie as a "name=value;" pair; an empty value makes _postApi and _getApi
    ''' log in before they send anything.
    ''' </summary>
    Private _token As String = String.Empty

    ''' <summary>
    ''' A new timer gets an interval of 1 ms so that the first poll runs almost at once. When Work
    ''' passes the timer back still at 1 ms, which means the first cycle ended before any interval
    ''' was chosen, it is switched to 30 seconds. Any other interval is kept as Work set it.
    ''' </summary>
    Public Sub Basla(Optional timer As Object = Nothing) Implements IEntegrasyon.Basla
        If IsNothing(timer) Then
            timer = New System.Windows.Forms.Timer With {.Interval = 1}
            AddHandler TryCast(timer, System.Windows.Forms.Timer).Tick, AddressOf Timmer_Tick
        ElseIf TryCast(timer, System.Windows.Forms.Timer).Interval = 1 Then
            TryCast(timer, System.Windows.Forms.Timer).Interval = 30000
        End If
        TryCast(timer, System.Windows.Forms.Timer).Start()
    End Sub

    ''' <summary>
    ''' Stops the timer before polling so that a slow cycle cannot overlap the next tick; Work
    ''' restarts it when it finishes.
    ''' </summary>
    Private Sub Timmer_Tick(sender As Object, e As EventArgs)
        Dim tickTimer As System.Windows.Forms.Timer = TryCast(sender, System.Windows.Forms.Timer)
        tickTimer.[Stop]()
        Work(tickTimer)
    End Sub


    ''' <summary>
    ''' Builds the POS order from one pending entry. When there is no delivery address, the
    ''' translated expedition type is stored in place of the address. Discount amounts are summed
    ''' into Iskonto, and each product is appended through AddProduct.
    ''' </summary>
    Private Function Map(value As Datum) As EntSiparis
        Dim myOrder = value.Order
        Dim siparis As New EntSiparis With {
            .EntragrasyonFirma = EntFirma.YemekSepeti,
            .EntagrasyonFirmaId = EntInfo.Id,
            .Id = value.id,
            .Kod = myOrder.code,
            .DeliveryType = String.Empty,
            .Custemer = New CustemerInfo With {
                .Adres = If(Not IsNothing(myOrder.Delivery) AndAlso Not IsNothing(myOrder.Delivery.address), myOrder.Delivery.address.GetAddres, Dil.Cevir(myOrder.expeditionType, False)),
                .CustomerPhone = myOrder.customer.mobilePhone,
                .CustomerName = myOrder.customer.firstName & " " & myOrder.customer.lastName,
                .CardNumber = myOrder.customer.mobilePhone,
                .AdressName = "Yemek Sepeti"
                },
            .Toplam = Conv.CDec_(myOrder.price.grandTotal),
            .CatalBicakGondermek = False,
            .ZileBasma = False,
            .TahsilatTuru = Dil.Cevir(myOrder.payment.type)
           }

        ' The vendor comment is appended after a space, so the note keeps any existing text.
        siparis.Notu &= " " & myOrder.comments.vendorComment
        ' Teslimat is filled only when an expedition type exists; the rider pickup time is added
        ' only when delivery data carries one. For "pickup" the bare time follows the translated
        ' type, and every other type gets a fixed label before the time.
        If ExNotEmpty(myOrder.expeditionType) Then
            siparis.Teslimat = Dil.Cevir(myOrder.expeditionType)
            If Not IsNothing(myOrder.Delivery) AndAlso Not myOrder.Delivery.riderPickupTime.ExEmpty Then
                If myOrder.expeditionType = "pickup" Then
                    siparis.Teslimat &= " " & myOrder.Delivery.riderPickupTime.ToString
                Else
                    siparis.Teslimat &= " Yemek Sepeti : " & myOrder.Delivery.riderPickupTime.ToString
                End If
            End If
        End If
        ' Several discount entries add up, for example amounts 5 and 2.5 give Iskonto 7.5.
        If Not myOrder.discounts.ExEmpty Then
            For Each item In myOrder.discounts
                siparis.Iskonto += Conv.CDec_(item.amount)
            Next
        End If
        siparis.Products = New List(Of EntUrun)
        For Each item In myOrder.products
            AddProduct(siparis, item)
        Next
        Return siparis
    End Function

    ''' <summary>
    ''' The barcode lookup uses paidPrice, while the line's Fiyat is unitPrice. The variation name
    ''' is appended to the product note after a space.
    ''' </summary>
    Private Sub AddProduct(result As EntSiparis, item As Product)
        Dim gProduct As New SaveProduct(item.id, item.name, Conv.CDec_(item.paidPrice), item.comment, EntFirma.YemekSepeti, EntInfo.Name)
        Dim entProduct As New EntUrun With {
            .Id = item.id,
            .Barkod = GetBarkod(gProduct),
            .Ad = item.name,
            .Miktar = Conv.CDec_(item.quantity),
            .Fiyat = Conv.CDec_(item.unitPrice),
            .Note = item.comment
        }
        entProduct.Note &= " " & item.variation.name
        ' The nested list is created only when toppings exist, so products without toppings leave
        ' BirlikteSatilanlar unset.
        If item.selectedToppings.Count > 0 Then
            entProduct.BirlikteSatilanlar = New List(Of EntUrun)

            For Each entegSubProduct In item.selectedToppings
                ' Only toppings of type "PRODUCT" get an id and a barcode lookup; other topping
                ' types keep empty strings for both but still carry name, quantity and price.
                Dim toppingProduct As New EntUrun With {
                    .Id = If(entegSubProduct.type = "PRODUCT", entegSubProduct.id, ""),
                    .barkod = If(entegSubProduct.type = "PRODUCT", GetBarkod(New SaveProduct(entegSubProduct.id, entegSubProduct.name, Conv.CDec_(entegSubProduct.price), "", EntFirma.YemekSepeti, EntInfo.Name)), ""),
                    .Miktar = Conv.CDec_(entegSubProduct.quantity),
                    .Ad = entegSubProduct.name,
                    .Fiyat = Conv.CDec_(entegSubProduct.price)
                }
                entProduct.BirlikteSatilanlar.Add(toppingProduct)
            Next
        End If
        result.Products.Add(entProduct)
    End Sub
    ''' <summary>
    ''' Looks for a STOK_BARKOD row whose barcode equals the product id, with single quotes doubled
    ''' inside the SQL literal. When nothing is found it falls back to the base class lookup using
    ''' the full product data.
    ''' </summary>
    Private Function GetBarkod(urun As SaveProduct) As String
        Dim result = DataDapper.GetValue(Of String)("SELECT BARKOD FROM STOK_BARKOD WHERE BARKOD='" & If(urun.Id, "").Replace("'", "''") & "'")
        If result.ExEmpty Then
            Return MyBase.GetBarkod(urun)
        Else
            Return result
        End If
    End Function

    ''' <summary>
    ''' Has no body; polling goes on until the timer is stopped some other way.
    ''' </summary>
    Public Sub Durdur() Implements IEntegrasyon.Durdur
    End Sub

    ''' <summary>
    ''' Hazirlaniyor, SaveProducts and Hazirlandi return an already completed True without
    ''' contacting the service.
    ''' </summary>
    Public Function Hazirlaniyor(siparisId As String) As Task(Of Boolean) Implements IEntegrasyon.Hazirlaniyor
        Return Task.FromResult(True)
    End Function

    Public Function SaveProducts() As Task(Of Boolean) Implements IEntegrasyon.SaveProducts
        Return Task.FromResult(True)
    End Function

    Public Function Hazirlandi(siparisId As String) As Task(Of Boolean) Implements IEntegrasyon.Hazirlandi
        Return Task.FromResult(True)
    End Function

    ''' <summary>
    ''' Only siparisId is used in the request; the preparation minutes, scheduling flag and message
    ''' id are ignored.
    ''' </summary>
    Public Async Function Kabul(siparisId As String, Optional kabulDakikasi As Integer = 30, Optional ileriZamanli As Boolean = False, Optional messageId As String = "") As Task(Of Boolean) Implements IEntegrasyon.Kabul
        Dim url As String = EntInfo.Path & "accept/" & EntInfo.RestoranId & "?ids=" & siparisId
        Return Await _setApi(url)
    End Function

    Public Async Function Red(siparisId As String, cancelBody As CancelDto, messsageId As String) As Task(Of Boolean) Implements IEntegrasyon.Red
        ' The reason text comes from cancelBody.Ad and is URL-escaped, with a missing name sent as
        ' an empty reason.
        Dim url As String = EntInfo.Path & "reject/" & EntInfo.RestoranId & "?ids=" & siparisId & "&reason=" & Uri.EscapeDataString(If(cancelBody.Ad, ""))
        Return Await _setApi(url)
    End Function

    ''' <summary>
    ''' Sends the "pickedup" action for the order; paketciId is not used.
    ''' </summary>
    Public Async Function Yolda(siparisId As String, Optional paketciId As Long = 0) As Task(Of Boolean) Implements IEntegrasyon.Yolda
        Dim url As String = EntInfo.Path & "pickedup/" & EntInfo.RestoranId & "?ids=" & siparisId
        Return Await _setApi(url)
    End Function

    Public Async Function TeslimEdildi(siparisId As String) As Task(Of Boolean) Implements IEntegrasyon.TeslimEdildi
        Dim url As String = EntInfo.Path & "pickedup/" & EntInfo.RestoranId & "?ids=" & siparisId
        Return Await _setApi(url)
    End Function

    ''' <summary>
    ''' Sends the "reject" action without a reason parameter, unlike Red.
    ''' </summary>
    Public Async Function Iptal(siparisId As String, cancelBody As CancelDto) As Task(Of Boolean) Implements IEntegrasyon.Iptal
        Dim url As String = EntInfo.Path & "reject/" & EntInfo.RestoranId & "?ids=" & siparisId
        Return Await _setApi(url)
    End Function

    ''' <summary>
    ''' Ac, Kapat and Yogun POST an empty body to the availability endpoint, differing only in the
    ''' status query, and report success only for an HTTP 200 reply.
    ''' </summary>
    Public Async Function Ac() As Task(Of Boolean) Implements IEntegrasyon.Ac
        Dim url As String = EntInfo.Path & "availability/" & EntInfo.RestoranId & "?status=OPEN"
        Return Await _postApi(url, Nothing)
    End Function

    Public Async Function Kapat() As Task(Of Boolean) Implements IEntegrasyon.Kapat
        Dim url As String = EntInfo.Path & "availability/" & EntInfo.RestoranId & "?status=CLOSED&reason=OTHER"
        Return Await _postApi(url, Nothing)
    End Function

    Public Async Function Yogun() As Task(Of Boolean) Implements IEntegrasyon.Yogun
        Dim url As String = EntInfo.Path & "availability/" & EntInfo.RestoranId & "?status=CLOSED_UNTIL"
        Return Await _postApi(url, Nothing)
    End Function

    ''' <summary>
    ''' Any reply other than "OPEN", including a busy CLOSED_UNTIL state, is stored and reported as
    ''' Kapali.
    ''' </summary>
    Public Async Function GetStatus() As Task(Of ResultEntegrasyonStatus) Implements IEntegrasyon.GetStatus
        Dim url As String = EntInfo.Path & "availability/" & EntInfo.RestoranId
        Dim status = Await _getApi(Of DeliveryHero.GetStatus)(url)
        ' A failed request returns Fail and leaves EntInfo.Status as it was.
        If IsNothing(status) Then Return ResultEntegrasyonStatus.Fail
        If status.Status = "OPEN" Then
            EntInfo.Status = EntegrasyonStatus.Acik
            Return ResultEntegrasyonStatus.Success(EntegrasyonStatus.Acik)
        End If
        EntInfo.Status = EntegrasyonStatus.Kapali
        Return ResultEntegrasyonStatus.Success(EntegrasyonStatus.Kapali)
    End Function

    Private Async Function _getOrders() As Task(Of Orders)
        ' Asks only for the first page of at most 25 pending orders; further pending orders are
        ' picked up on later cycles.
        Dim url As String = EntInfo.Path & "search/" & EntInfo.RestoranId & "?page=0&rows=25&status=PENDING"
        Dim result = Await _getApi(Of Orders)(url)
        Return result
    End Function

    Private Async Function _login() As Task(Of Boolean)
        Dim url As String
        ' One of two fixed login endpoints is chosen by whether EntInfo.Path contains ".xyz".
        If EntInfo.Path.Contains(".xyz") Then
            url = "https://beta.pos-cloud.example:32103/api/login"
        Else
            url = "https://live.pos-cloud.example:33103/api/login"
        End If
        Dim body As New LoginDto With {
                .e = EntInfo.UserName,
                .p = EntInfo.UserPassword
            }
        Return Await _postLogin(url, body)
    End Function

    ''' <summary>
    ''' Only an HTTP 200 reply counts as a login; the token keeps the part of the first set-cookie
    ''' value before its first semicolon plus a semicolon, so "sid=abc; Path=/" becomes "sid=abc;".
    ''' A reply without that header throws, and the catch turns that into False.
    ''' </summary>
    Public Async Function _postLogin(url As String, obje As Object) As Task(Of Boolean)
        Dim responseMessage As Net.Http.HttpResponseMessage
        Dim responseBody As String = String.Empty
        Try
            Dim content As New Net.Http.StringContent(If(IsNothing(obje), "", Newtonsoft.Json.JsonConvert.SerializeObject(obje)), System.Text.Encoding.UTF8)
            Using client = New Net.Http.HttpClient

                client.DefaultRequestHeaders.Accept.Add(New Net.Http.Headers.MediaTypeWithQualityHeaderValue("application/json"))
                responseMessage = Await client.PostAsync(url, content)
                responseBody = Await responseMessage.Content.ReadAsStringAsync()
                If responseMessage.StatusCode = Net.HttpStatusCode.OK Then
                    _token = responseMessage.Headers.GetValues("set-cookie")(0).Split(";"c)(0) & ";"
                    Return True
                Else
                    Log.GetInstance.Log("Delivery Hero:" & If(IsNothing(responseBody), "", responseBody))
                    Return False
                End If
            End Using
        Catch ex As Exception
            Log.GetInstance.Log(ex.Message, "Delivery Hero:" & If(IsNothing(responseBody), "", responseBody))
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Logs in first when no token is held. Cookies are sent by hand from _token, which is why the
    ''' handler's own cookie handling is switched off. Only HTTP 200 yields True; a non-200 body is
    ''' read but not logged.
    ''' </summary>
    Private Async Function _postApi(url As String, obje As Object) As Task(Of Boolean)
        Dim responseMessage As Net.Http.HttpResponseMessage
        Dim responseBody As String = String.Empty
        Try
            If _token.ExEmpty Then
                If Not Await _login() Then Return False
            End If
            Dim content As New Net.Http.StringContent(If(IsNothing(obje), "", Newtonsoft.Json.JsonConvert.SerializeObject(obje)), System.Text.Encoding.UTF8)
            Dim handler = New Net.Http.HttpClientHandler()
            handler.UseCookies = False
            Using client = New Net.Http.HttpClient(handler)

                client.DefaultRequestHeaders.Accept.Add(New Net.Http.Headers.MediaTypeWithQualityHeaderValue("text/plain"))
                client.DefaultRequestHeaders.Add("User-Agent", "pcpos")
                ' Joining a one-element array returns _token unchanged.
                client.DefaultRequestHeaders.Add("Cookie", String.Join(";", {_token}))
                responseMessage = Await client.PostAsync(url, content)

                If responseMessage.StatusCode = Net.HttpStatusCode.OK Then
                    Return True
                Else
                    responseBody = Await responseMessage.Content.ReadAsStringAsync()
                    Return False
                End If
            End Using
        Catch ex As Exception
            Log.GetInstance.Log(ex.Message, "Delivery Hero:" & If(IsNothing(responseBody), "", responseBody))
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns Nothing, the default of T, when login fails, the reply is not HTTP 200, or reading
    ''' or deserializing throws; callers test for Nothing to detect failure.
    ''' </summary>
    Public Async Function _getApi(Of T)(url As String) As Task(Of T)
        Dim responseMessage As Net.Http.HttpResponseMessage
        Dim responseBody As String = String.Empty
        Dim ApiResult As T
        Try
            If _token.ExEmpty Then
                If Not Await _login() Then Return Nothing
            End If
            Dim handler = New Net.Http.HttpClientHandler()
            handler.UseCookies = False
            Using client = New Net.Http.HttpClient(handler)

                client.DefaultRequestHeaders.Accept.Add(New Net.Http.Headers.MediaTypeWithQualityHeaderValue("text/plain"))
                client.DefaultRequestHeaders.Add("User-Agent", "pcpos")
                client.DefaultRequestHeaders.Add("Cookie", String.Join(";", {_token}))
                responseMessage = Await client.GetAsync(url)
                responseBody = Await responseMessage.Content.ReadAsStringAsync()
                If responseMessage.StatusCode <> Net.HttpStatusCode.OK Then
                    Log.GetInstance.Log("Delivery Hero:" & If(IsNothing(responseBody), "", responseBody))
                    Return Nothing
                End If
                ApiResult = Newtonsoft.Json.JsonConvert.DeserializeObject(Of T)(responseBody)
                Return ApiResult
            End Using
        Catch ex As Exception
            Log.GetInstance.Log(ex.Message, "Delivery Hero:" & If(IsNothing(responseBody), "", responseBody))
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Sends a GET with the current token and does not log in itself, so it relies on the token
    ''' left by an earlier login such as the one at the start of each poll cycle. Only HTTP 200
    ''' yields True.
    ''' </summary>
    Public Async Function _setApi(url As String) As Task(Of Boolean)
        Dim responseMessage As Net.Http.HttpResponseMessage
        Dim responseBody As String = String.Empty

        Try
            Dim handler = New Net.Http.HttpClientHandler()
            handler.UseCookies = False
            Using client = New Net.Http.HttpClient(handler)

                client.DefaultRequestHeaders.Accept.Add(New Net.Http.Headers.MediaTypeWithQualityHeaderValue("text/plain"))
                client.DefaultRequestHeaders.Add("User-Agent", "pcpos")
                client.DefaultRequestHeaders.Add("Cookie", String.Join(";", {_token}))
                responseMessage = Await client.GetAsync(url)
                responseBody = Await responseMessage.Content.ReadAsStringAsync()
                If responseMessage.StatusCode <> Net.HttpStatusCode.OK Then
                    Log.GetInstance.Log("Delivery Hero:" & If(IsNothing(responseBody), "", responseBody))
                    Return False
                End If
            End Using
            Return True
        Catch ex As Exception
            Log.GetInstance.Log(ex.Message, "Delivery Hero:" & If(IsNothing(responseBody), "", responseBody))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the same cancel reasons from POS_IPTAL_SEBEBI whatever orderId is given.
    ''' </summary>
    Public Async Function IptalSebepleri(orderId As String) As Task(Of List(Of CancelDto)) Implements IEntegrasyon.IptalSebepleri
        Return DataDapper.GetList(Of CancelDto)("SELECT ID As Id, AD As Ad FROM POS_IPTAL_SEBEBI")
    End Function
    ''' <summary>
    ''' Runs one poll cycle. With no connection or a failed login it returns early, leaving the
    ''' interval for Basla to settle in the Finally block. Each fetched order is mapped and then
    ''' saved or opened on the caller screen, and the next interval is set from whether the fetch
    ''' succeeded.
    ''' </summary>
    Private Async Sub Work(pollTimer As System.Windows.Forms.Timer)
        Try
            If InternetConnection.GetInstance.IsConnededNet = False Then Return
            Dim result = Await _login()
            If Not result Then
                Return
            End If
            Dim resultOrders = Await _getOrders()
            If Not IsNothing(resultOrders) Then
                For Each value In resultOrders.data
                    ' Orders for which VarsaKabulet returns true are skipped without being mapped
                    ' again.
                    If VarsaKabulet(value.id, Me) Then
                        Continue For
                    End If
                    ' When EntLog contains "D", the raw order is written to a file named by its id
                    ' before mapping.
                    If EntLog.Contains("D") Then
                        value.ExToFile(value.id, "YemekSepetiYeni")
                    End If
                    Dim siparis As EntSiparis = Map(value)
                    If (YemekSepetiOtomatikPark) Then
                        Using oto As New OtomatiKayit(siparis, Me)
                            oto.Kaydet()
                        End Using
                    Else
                        CallerManeger.GetInstance.Open(siparis.Custemer.CustomerPhone, True, Nothing, Nothing, 1, New CallerEntInfo(siparis, Me, pollTimer))
                    End If

                Next

                ' An interval of 31000 is left as it is. Otherwise, after a successful fetch, the
                ' next poll comes after 5 seconds when BiNorsatiaPaketOtomatikPark is set and
                ' after 15 seconds when it is not. A failed fetch waits 30 seconds.
                If Not pollTimer.Interval = 31000 Then
                    If BiNorsatiaPaketOtomatikPark Then
                        pollTimer.Interval = 5000
                    Else
                        pollTimer.Interval = 15000
                    End If
                End If
            Else
                pollTimer.Interval = 30000
            End If
        Catch ex As Exception
            GetLog("ManageYemekSepeti").WriteError("BaslaAsync", ex)
        Finally
            ' Runs on every exit path, so the timer is always restarted. GetStatus is started
            ' without awaiting on every third cycle, for example on the 3rd, 6th and 9th, and its
            ' result is discarded apart from its update of EntInfo.Status.
            _gidisSayisi += 1
            If _gidisSayisi Mod 3 = 0 Then
                GetStatus()
            End If
            Basla(pollTimer)
        End Try
    End Sub
End Class
