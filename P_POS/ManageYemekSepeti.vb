Imports System.Net
Imports System.Net.Http
Imports DeliveryHero
Imports Entegrasyon
Imports Extensions
Imports Utility

Public Class ManageYemekSepeti
    Inherits UtilEntegrasyon
    Implements IEntegrasyon

    ''' <summary>
    ''' Supplies the base address, store id, credentials and option flags used in every call below,
    ''' and receives the open or closed status that GetStatus reads back.
    ''' </summary>
    Property EntInfo As EntFirmaInfo Implements IEntegrasyon.EntInfo
    ''' <summary>
    ''' Counts finished polling cycles so that Work can refresh the store status on every third
    ''' cycle.
    ''' </summary>
    Private _gidisSayisi As Integer
    ''' <summary>
    ''' Holds the session cookie as "name=value;" once a login succeeds; every HTTP helper sends it
    ''' as the Cookie header.
    ''' </summary>
    Private _token As String
    Sub New()
        _token = String.Empty
    End Sub

    ''' <summary>
    ''' Starts or restarts polling on a Windows Forms timer, so ticks run on the UI thread. With no
    ''' timer given, it builds one with a 1 ms interval, so the first poll runs almost at once. On a
    ''' restart, an interval still at 1 becomes 30000, while any interval Work has already set is
    ''' kept.
    ''' </summary>
    Public Sub Basla(Optional timer As Object = Nothing) Implements IEntegrasyon.Basla
        If IsNothing(timer) Then
            timer = New Windows.Forms.Timer With {.Interval = 1}
            AddHandler TryCast(timer, Windows.Forms.Timer).Tick, AddressOf Timmer_Tick
        Else
            If TryCast(timer, Windows.Forms.Timer).Interval = 1 Then
                TryCast(timer, Windows.Forms.Timer).Interval = 30000
            End If
        End If
        TryCast(timer, Windows.Forms.Timer).Start()
    End Sub

    ''' <summary>
    ''' Stops the timer before handing off to Work, so a slow cycle cannot overlap the next tick;
    ''' Work restarts the timer from its Finally block once the whole cycle has finished.
    ''' </summary>
    Private Sub Timmer_Tick(sender As Object, e As EventArgs)
        Dim timmer = TryCast(sender, Windows.Forms.Timer)
        timmer.Stop()
        Work(timmer)
    End Sub

    ''' <summary>
    ''' Turns one pending marketplace order into a local EntSiparis with customer, totals, notes,
    ''' delivery text, split discounts and a product tree. When the order has no delivery address,
    ''' the customer address becomes the translated expedition type.
    ''' </summary>
    Private Function Map(value As DeliveryHero.Datum) As EntSiparis
        Dim order = value.Order
        Dim result = New EntSiparis With {
            .EntragrasyonFirma = EntFirma.EntYemekSepeti,
            .EntagrasyonFirmaId = EntInfo.Id,
            .Id = value.id,
            .Kod = order.code,
            .DeliveryType = order.expeditionType,
            .Custemer = New CustemerInfo With {
                .Adres = If(IsNothing(order.delivery) OrElse IsNothing(order.delivery.address),
                           Dil.Cevir(order.expeditionType),
                           order.delivery.address.GetAddres),
                .CustomerPhone = order.customer.mobilePhone,
                .CustomerName = order.customer.firstName + " " + order.customer.lastName,
                .CardNumber = order.customer.mobilePhone,
                .AdressName = "Yemek Sepeti"
            },
            .Toplam = Conv.CDec_(order.price.grandTotal),
            .CatalBicakGondermek = False,
            .ZileBasma = False,
            .TahsilatTuru = Dil.Cevir(order.payment.type, True),
            .MusterininOdeyecegiToplam = Conv.CDec_(order.price.collectFromCustomer)
        }

        ' The extra amount the customer pays over the grand total is recorded as the delivery fee,
        ' for example collectFromCustomer 120 and grandTotal 100 give 20. A value of zero, or one
        ' not above the total, leaves the fee unset.
        If result.MusterininOdeyecegiToplam > 0 Then
            If result.MusterininOdeyecegiToplam > result.Toplam Then
                result.TasimaUcreti = result.MusterininOdeyecegiToplam - result.Toplam
            End If
        End If

        If Not IsNothing(order.delivery) AndAlso Not IsNothing(order.delivery.address) Then
            result.Custemer.Latitude = order.delivery.address.latitude
            result.Custemer.Longitude = order.delivery.address.longitude
        End If

        ' The vendor comment is appended first and then the customer comment, each with a leading
        ' space.
        If order.comments.vendorComment.ExNotEmpty Then
            result.Notu &= " " & order.comments.vendorComment
        End If
        If order.comments.customerComment.ExNotEmpty Then
            result.Notu &= " " & order.comments.customerComment
        End If

        ' The delivery text depends on whether the marketplace gave a rider pickup time: with
        ' none, the store delivers ("Mağaza getirsin"), otherwise the marketplace rider collects
        ' it ("Yemek Sepeti getirsin").
        Dim string_ = String.Empty
        If Not IsNothing(order.delivery) Then
            If IsNothing(order.delivery.riderPickupTime) OrElse order.delivery.riderPickupTime.ExEmpty Then
                string_ = "Mağaza getirsin"
            Else
                string_ = "Yemek Sepeti getirsin"
            End If
            If order.expeditionType.ExNotEmpty Then
                result.Teslimat = string_
                ' Either time being present marks the order as scheduled; pickup orders show the
                ' rider pickup time, while every other expedition type shows the expected delivery
                ' time.
                If Not order.delivery.riderPickupTime.ExEmpty OrElse Not order.delivery.expectedDeliveryTime.ExEmpty Then
                    result.isScheduled = True
                    If order.expeditionType = "pickup" Then
                        result.Teslimat &= " " & order.delivery.riderPickupTime.ToString
                    Else
                        result.Teslimat &= " " & order.delivery.expectedDeliveryTime.ToString
                    End If
                End If
            End If
        End If


        ' The sum of each product's paid price is the base for the discount split; an empty
        ' product list leaves it at 0.
        Dim urunlerToplami As Decimal = 0
        If Not order.products.ExEmptyList Then
            urunlerToplami = order.products.Sum(Function(p) Conv.CDec_(p.paidPrice))
        End If
        Dim ikiparcali = IndirimiAyir(order.discounts, urunlerToplami, result.Toplam)
        result.Iskonto = ikiparcali.Restoran
        result.PlatformIndirimi = ikiparcali.Platform

        result.Products = New List(Of EntUrun)

        For Each item In order.products
            AddProduct(result, item)
        Next

        Return result
    End Function

    Private Structure IndirimPayi
        Public Restoran As Decimal
        Public Platform As Decimal
    End Structure

    ''' <summary>
    ''' Splits the total discount into the restaurant's share and the platform's share. The
    ''' restaurant's share is capped at how far the products' paid total exceeds the grand total,
    ''' and the rest goes to the platform. Example: products 110, grand total 100 and discounts 25
    ''' give Restoran 10 and Platform 15.
    ''' </summary>
    Private Shared Function IndirimiAyir(discounts As List(Of Discount), urunlerToplami As Decimal, grandTotal As Decimal) As IndirimPayi
        Dim result As New IndirimPayi

        ' With no discounts, or a sum of zero or less, both shares stay 0.
        If discounts.ExEmptyList Then Return result

        Dim toplamIndirim As Decimal = discounts.Sum(Function(d) Conv.CDec_(d.amount))
        If toplamIndirim <= 0 Then Return result

        Dim ikiparcaliIskonto = toplamIndirim
        ' When the grand total is equal to or above the products' total, the cap is 0 and the
        ' whole discount is credited to the platform.
        Dim ikiparcaliMaxRestorandanGelecekIndirim = Math.Max(0, urunlerToplami - grandTotal)
        result.Restoran = Math.Min(ikiparcaliIskonto, ikiparcaliMaxRestorandanGelecekIndirim)
        result.Platform = toplamIndirim - result.Restoran

        Return result
    End Function

    ''' <summary>
    ''' Adds one order line to result.Products, together with its toppings and their nested children
    ''' as a flat list of sold-with items.
    ''' </summary>
    Private Sub AddProduct(result As EntSiparis, item As DeliveryHero.Product)
        ' The barcode lookup key is built from the paid price, while the line's own price below is
        ' the unit price.
        Dim prd = New SaveProduct(item.id, item.name, Conv.CDec_(item.paidPrice), item.comment, EntFirma.EntYemekSepeti, EntInfo.Name)
        Dim newItem = New EntUrun With {
            .Id = item.id,
            .Barkod = GetBarkod(prd),
            .Ad = item.name,
            .Miktar = Conv.CDec_(item.quantity),
            .Fiyat = Conv.CDec_(item.unitPrice),
            .Note = item.comment
        }

        ' A variation whose trimmed name differs from the product name is kept as an extra note on
        ' the line.
        If item.name.Trim <> item.variation.name.Trim Then
            newItem.Note &= " " & item.variation.name
        End If

        If item.selectedToppings.Count > 0 Then
            newItem.BirlikteSatilanlar = New List(Of EntUrun)
            For Each dipKirilim In item.selectedToppings
                Dim toping = New EntUrun With {
                    .Id = If(dipKirilim.type = "PRODUCT", dipKirilim.id, ""),
                    .Barkod = If(dipKirilim.type = "PRODUCT", GetBarkod(New SaveProduct(dipKirilim.id, dipKirilim.name, Conv.CDec_(dipKirilim.price), "", EntFirma.EntYemekSepeti, EntInfo.Name)), ""),
                    .Miktar = Conv.CDec_(dipKirilim.quantity),
                    .Ad = dipKirilim.name,
                    .Fiyat = Conv.CDec_(dipKirilim.price)
                }

                ' For an "EXTRA" topping, when the option is on and the main line already has a
                ' barcode, the stored procedure looks up a unit barcode from that barcode and the
                ' topping name. A non-empty result replaces the main line's barcode, not the
                ' topping's.
                If EntInfo.Barkod_Adindan_Urun_Bul AndAlso dipKirilim.type = "EXTRA" AndAlso newItem.Barkod.ExNotEmpty Then
                    Dim dbBarkod As String = Sabitler.DblLocal.GetString("EXEC BARKOD_VE_BIRIM_ADINDAN_BIRIM_BARKODU_BUL @BARKOD='" & Replace(newItem.Barkod, "'", "''") & "' , @BARKOD_AD='" & Replace(dipKirilim.name, "'", "''") & "'")
                    If dbBarkod.ExNotEmpty Then newItem.Barkod = dbBarkod
                End If

                ' Children are added before their parent topping, so in BirlikteSatilanlar each
                ' topping follows its own sub-items.
                If Not dipKirilim.children.ExEmptyList Then
                    _addChild(newItem, dipKirilim.children)
                End If
                newItem.BirlikteSatilanlar.Add(toping)
            Next
        End If
        result.Products.Add(newItem)
    End Sub

    ''' <summary>
    ''' Recursively flattens nested topping children of any depth into the main line's sold-with
    ''' list, with no id or barcode.
    ''' </summary>
    Private Shared Sub _addChild(myOrderProduct As EntUrun, m As List(Of Child))
        ' An exception stops the walk quietly, and the children added up to that point stay on the
        ' line.
        Try
            For Each toping In m
                Dim newChild = New EntUrun With {
                .Id = "",
                .Barkod = "",
                .Miktar = Conv.CDec_(toping.quantity),
                .Ad = toping.name,
                .Fiyat = Conv.CDec_(toping.price)
            }
                myOrderProduct.BirlikteSatilanlar.Add(newChild)
                If Not toping.children.ExEmptyList Then
                    _addChild(myOrderProduct, toping.children)
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' When the marketplace product id already exists as a barcode in STOK_BARKOD, that id is used
    ''' as is; otherwise the base class resolves the barcode from the product details. Single quotes
    ''' in the id are doubled before it is placed in the query text.
    ''' </summary>
    Private Overloads Function GetBarkod(saveProduct As SaveProduct) As String
        Dim dbValue = DataDapper.GetValue(Of String)("SELECT BARKOD FROM STOK_BARKOD WHERE BARKOD='" & Replace(saveProduct.Id, "'", "''") & "'", True, 600, "LOCAL")
        If dbValue.ExEmpty Then
            Return MyBase.GetBarkod(saveProduct)
        End If
        Return dbValue
    End Function

    Public Sub Durdur() Implements IEntegrasyon.Durdur

    End Sub

    ''' <summary>
    ''' Reports success at once without contacting the marketplace.
    ''' </summary>
    Public Function Hazirlaniyor(siparisId As String) As Task(Of Boolean) Implements IEntegrasyon.Hazirlaniyor
        Return Task.FromResult(True)
    End Function

    Public Function SaveProducts() As Task(Of Boolean) Implements IEntegrasyon.SaveProducts
        Return Task.FromResult(True)
    End Function

    ''' <summary>
    ''' Accepts the order by calling the "accept" path with the order id in the query; the accept
    ''' minutes, scheduled flag and message id are not sent.
    ''' </summary>
    Public Async Function Kabul(siparisId As String, Optional kabulDakikasi As Integer = 30, Optional ileriZamanli As Boolean = False, Optional messageId As String = "") As Task(Of Boolean) Implements IEntegrasyon.Kabul
        Dim apiEndpoint = EntInfo.Path & "accept/" & Me.EntInfo.RestoranId & "?ids=" & siparisId
        Return Await _setApi(apiEndpoint)
    End Function

    ''' <summary>
    ''' Rejects the order, passing the cancel reason's name as the reason parameter.
    ''' </summary>
    Public Async Function Red(siparisId As String, cancelBody As CancelDto, messsageId As String) As Task(Of Boolean) Implements IEntegrasyon.Red
        Dim apiEndpoint = EntInfo.Path & "reject/" & Me.EntInfo.RestoranId & "?ids=" & siparisId & "&reason=" & Uri.EscapeDataString(If(cancelBody.Ad, ""))
        Return Await _setApi(apiEndpoint)
    End Function

    Public Async Function Hazirlandi(siparisId As String) As Task(Of Boolean) Implements IEntegrasyon.Hazirlandi
        Dim apiEndpoint = EntInfo.Path & "prepared/" & Me.EntInfo.RestoranId & "?ids=" & siparisId
        Return Await _setApi(apiEndpoint)
    End Function

    Public Async Function Yolda(siparisId As String, Optional paketciId As Long = 0) As Task(Of Boolean) Implements IEntegrasyon.Yolda
        Dim apiEndpoint = EntInfo.Path & "pickedup/" & Me.EntInfo.RestoranId & "?ids=" & siparisId
        Return Await _setApi(apiEndpoint)
    End Function

    Public Async Function TeslimEdildi(siparisId As String) As Task(Of Boolean) Implements IEntegrasyon.TeslimEdildi
        Dim apiEndpoint = EntInfo.Path & "pickedup/" & Me.EntInfo.RestoranId & "?ids=" & siparisId
        Return Await _setApi(apiEndpoint)
    End Function

    Public Async Function KuryeCagir(siparisId As String) As Task(Of Boolean) Implements IEntegrasyon.KuryeCagir
        Return Await Hazirlandi(siparisId)
    End Function

    ''' <summary>
    ''' Sends the same reject call as Red but without a reason.
    ''' </summary>
    Public Async Function Iptal(siparisId As String, cancelBody As CancelDto) As Task(Of Boolean) Implements IEntegrasyon.Iptal
        Dim apiEndpoint = EntInfo.Path & "reject/" & Me.EntInfo.RestoranId & "?ids=" & siparisId
        Return Await _setApi(apiEndpoint)
    End Function

    ''' <summary>
    ''' The three availability calls below are POSTs with an empty body that set the store to OPEN,
    ''' CLOSED with reason OTHER, or CLOSED_UNTIL.
    ''' </summary>
    Public Async Function Ac() As Task(Of Boolean) Implements IEntegrasyon.Ac
        Dim apiEndpoint = EntInfo.Path & "availability/" & Me.EntInfo.RestoranId & "?status=OPEN"
        Return Await _postApi(apiEndpoint, Nothing)
    End Function

    Public Async Function Kapat() As Task(Of Boolean) Implements IEntegrasyon.Kapat
        Dim apiEndpoint = EntInfo.Path & "availability/" & Me.EntInfo.RestoranId & "?status=CLOSED&reason=OTHER"
        Return Await _postApi(apiEndpoint, Nothing)
    End Function

    Public Async Function Yogun() As Task(Of Boolean) Implements IEntegrasyon.Yogun
        Dim apiEndpoint = EntInfo.Path & "availability/" & Me.EntInfo.RestoranId & "?status=CLOSED_UNTIL"
        Return Await _postApi(apiEndpoint, Nothing)
    End Function

    ''' <summary>
    ''' Reads the store availability and mirrors it into EntInfo.Status. Any status other than
    ''' "OPEN", CLOSED_UNTIL included, counts as Closed.
    ''' </summary>
    Public Async Function GetStatus() As Task(Of ResultEntegrasyonStatus) Implements IEntegrasyon.GetStatus
        Dim apiEndpoint = EntInfo.Path & "availability/" & Me.EntInfo.RestoranId
        Dim status = Await _getApi(Of DeliveryHero.GetStatus)(apiEndpoint)
        ' A failed request returns Fail and leaves EntInfo.Status as it was.
        If IsNothing(status) Then Return ResultEntegrasyonStatus.Fail
        If status.Status = "OPEN" Then
            EntInfo.Status = EntegrasyonStatus.Confirmed
            Return ResultEntegrasyonStatus.Success(EntegrasyonStatus.Confirmed)
        Else
            EntInfo.Status = EntegrasyonStatus.Closed
            Return ResultEntegrasyonStatus.Success(EntegrasyonStatus.Closed)
        End If
    End Function

    ''' <summary>
    ''' Only the first page of up to 25 pending orders is requested on each polling cycle.
    ''' </summary>
    Private Async Function _getOrders() As Task(Of Orders)
        'Beklemede
        Dim apiEndpoint = EntInfo.Path & "search/" & Me.EntInfo.RestoranId & "?page=0&rows=25&status=PENDING"
        Return Await _getApi(Of Orders)(apiEndpoint)
    End Function

    ''' <summary>
    ''' Logs in with the stored user name and password, choosing the beta or the live login host by
    ''' whether the configured path contains ".xyz".
    ''' </summary>
    Private Async Function _login() As Task(Of Boolean)
        Dim EntegrasyonUrl As String
        If EntInfo.Path.Contains(".xyz") Then
            EntegrasyonUrl = "https://beta.pos-bridge.example:32103/api/login"
        Else
            EntegrasyonUrl = "https://mars.pos-bridge.example:33103/api/login"
        End If
        Dim model As New LoginDto With {
.e = EntInfo.UserName,
.p = EntInfo.UserPassword
}

        Return Await _postLogin(EntegrasyonUrl, model)

    End Function

    ''' <summary>
    ''' Posts the serialized credentials and, on HTTP 200, keeps the first Set-Cookie value's part
    ''' before its first ';' as the session token. A response with no Set-Cookie header throws,
    ''' which is caught, logged and reported as false.
    ''' </summary>
    Public Async Function _postLogin(url As String, obje As Object) As Task(Of Boolean)
        Dim lastRes As String = String.Empty
        Try
            Dim jsonString As String = If(Not IsNothing(obje), Newtonsoft.Json.JsonConvert.SerializeObject(obje), "")
            Dim contentPost As HttpContent = New StringContent(jsonString, System.Text.Encoding.UTF8)
            Using client As HttpClient = New HttpClient
                client.DefaultRequestHeaders.Accept.Add(New Headers.MediaTypeWithQualityHeaderValue("application/json"))

                Dim response As HttpResponseMessage = Await client.PostAsync(url, contentPost)
                lastRes = Await response.Content.ReadAsStringAsync
                If Not response.StatusCode = HttpStatusCode.OK Then
                    Log.GetInstance.Log("Delivery Hero:" & If(Not IsNothing(lastRes), lastRes, ""), "")
                    Return False
                End If
                Me._token = response.Headers.GetValues("set-cookie")(0).Split(";"c)(0) & ";"
                Return True
            End Using
        Catch ex As Exception
            Log.GetInstance.Log(ex.Message, "Delivery Hero:" & If(Not IsNothing(lastRes), lastRes, ""))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Posts to the marketplace with the session cookie, logging in first only when no token is
    ''' held yet. Only HTTP 200 counts as success, and any other status returns false.
    ''' </summary>
    Private Async Function _postApi(url As String, obje As Object) As Task(Of Boolean)
        Dim lastRes As String = String.Empty
        Try
            If Me._token.ExEmpty Then
                Dim LoginRes As Boolean = Await Me._login
                If LoginRes = False Then
                    Return False
                End If
            End If
            Dim jsonString As String = If(Not IsNothing(obje), Newtonsoft.Json.JsonConvert.SerializeObject(obje), "")
            Dim contentPost As HttpContent = New StringContent(jsonString, System.Text.Encoding.UTF8)

            ' Turning off the handler's cookie handling makes the hand-built Cookie header the one
            ' that is sent.
            Dim handlerr = New HttpClientHandler
            handlerr.UseCookies = False
            Using client As HttpClient = New HttpClient(handlerr)
                client.DefaultRequestHeaders.Accept.Add(New Headers.MediaTypeWithQualityHeaderValue("text/plain"))
                client.DefaultRequestHeaders.Add("User-Agent", "pcpos")
                client.DefaultRequestHeaders.Add("Cookie", String.Join(";", Me._token))

                Dim response As HttpResponseMessage = Await client.PostAsync(url, contentPost)
                If response.StatusCode <> HttpStatusCode.OK Then
                    lastRes = Await response.Content.ReadAsStringAsync
                    Return False
                End If
                Return True
            End Using

        Catch ex As Exception
            Log.GetInstance.Log(ex.Message, "Delivery Hero:" & If(Not IsNothing(lastRes), lastRes, ""))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' GET counterpart of _postApi that deserializes a 200 response into T. Any failed login,
    ''' non-200 status or exception yields Nothing, which callers treat as failure.
    ''' </summary>
    Public Async Function _getApi(Of T)(url As String) As Task(Of T)
        Dim lastRes As String = String.Empty
        Try
            If Me._token.ExEmpty Then
                Dim LoginRes As Boolean = Await Me._login
                If LoginRes = False Then
                    Return Nothing
                End If
            End If
            Dim handlerr = New HttpClientHandler
            handlerr.UseCookies = False
            Using client As HttpClient = New HttpClient(handlerr)
                client.DefaultRequestHeaders.Accept.Add(New Headers.MediaTypeWithQualityHeaderValue("text/plain"))
                client.DefaultRequestHeaders.Add("User-Agent", "pcpos")
                client.DefaultRequestHeaders.Add("Cookie", String.Join(";", Me._token))

                Dim response As HttpResponseMessage = Await client.GetAsync(url)
                lastRes = Await response.Content.ReadAsStringAsync
                If response.StatusCode <> HttpStatusCode.OK Then
                    Log.GetInstance.Log("Delivery Hero:" & If(Not IsNothing(lastRes), lastRes, ""), "")
                    Return Nothing
                End If
                Return Newtonsoft.Json.JsonConvert.DeserializeObject(Of T)(lastRes)
            End Using
        Catch ex As Exception
            Log.GetInstance.Log(ex.Message, "Delivery Hero:" & If(Not IsNothing(lastRes), lastRes, ""))
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Sends the order status updates as GETs. Unlike the other helpers, it never logs in itself,
    ''' so it relies on the token from the most recent login, which Work renews on every cycle.
    ''' </summary>
    Public Async Function _setApi(url As String) As Task(Of Boolean)
        Dim lastRes As String = String.Empty
        Try
            Dim handlerr = New HttpClientHandler
            handlerr.UseCookies = False
            Using client As HttpClient = New HttpClient(handlerr)
                client.DefaultRequestHeaders.Accept.Add(New Headers.MediaTypeWithQualityHeaderValue("text/plain"))
                client.DefaultRequestHeaders.Add("User-Agent", "pcpos")
                client.DefaultRequestHeaders.Add("Cookie", String.Join(";", Me._token))

                Dim response As HttpResponseMessage = Await client.GetAsync(url)
                lastRes = Await response.Content.ReadAsStringAsync
                If response.StatusCode <> HttpStatusCode.OK Then
                    Log.GetInstance.Log("Delivery Hero:" & If(Not IsNothing(lastRes), lastRes, ""), "")
                    Return False
                End If
                Return True
            End Using
        Catch ex As Exception
            Log.GetInstance.Log(ex.Message, "Delivery Hero:" & If(Not IsNothing(lastRes), lastRes, ""))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Cancel reasons come from the local POS_IPTAL_SEBEBI table, not from the marketplace, and the
    ''' order id is not used.
    ''' </summary>
    Public Async Function IptalSebepleri(orderId As String) As Task(Of List(Of CancelDto)) Implements IEntegrasyon.IptalSebepleri
        Return DataDapper.GetList(Of CancelDto)("SELECT ID As Id, AD As Ad FROM POS_IPTAL_SEBEBI", True, 120, "LOCAL", False)
    End Function

    ''' <summary>
    ''' One polling cycle: log in, fetch pending orders, map each new one and either save it
    ''' automatically or open it for staff, then choose the next interval. Being an Async Sub, it
    ''' returns to the tick handler at the first Await, and the timer stays stopped until Finally
    ''' runs.
    ''' </summary>
    Private Async Sub Work(timer As Windows.Forms.Timer)
        Try
            If InternetConnection.GetInstance.IsConnededNet(False, -1) Then
                ' A fresh login is made on every cycle, which replaces the stored token before the
                ' order fetch.
                Dim loginRes As Boolean = Await Me._login
                If Not loginRes Then
                    Exit Try
                End If

                Dim siparisler = Await Me._getOrders
                If Not IsNothing(siparisler) Then
                    For Each value In siparisler.data
                        ' Orders for which VarsaKabulet returns true are skipped without being
                        ' mapped.
                        If Me.VarsaKabulet(value.id, Me) Then Continue For
                        ' When the log setting contains "D", the raw order is written to a file
                        ' named by its id.
                        If Sabitler.EntLog.Contains("D") Then value.ExToFile(value.id, "YemekSepetiYeni")
                        Dim siparis = Map(value)

                        ' With automatic parking on, the order is saved at once without staff;
                        ' otherwise the caller screen opens it by customer phone, with this
                        ' instance and the timer passed along.
                        If Sabitler.YemekSepetiOtomatikPark Then
                            Using kayit As New OtomatiKayit(siparis, Me)
                                kayit.Kaydet(-30, True, True)
                            End Using
                        Else
                            CallerManeger.GetInstance.Open(siparis.Custemer.CustomerPhone, True, Nothing, Nothing, 1,
                                                       New CallerEntInfo(siparis, Me, timer))
                        End If
                    Next
                    ' After a successful fetch, the next poll comes in 5 s when
                    ' BiNorsatiaPaketOtomatikPark is set, otherwise in 15 s. An interval of 31000,
                    ' which this class never sets, is left unchanged.
                    If timer.Interval <> 31000 Then
                        If Sabitler.BiNorsatiaPaketOtomatikPark Then
                            timer.Interval = 5000
                        Else
                            timer.Interval = 15000
                        End If

                    End If
                Else
                    ' A failed fetch slows polling to 30 s.
                    timer.Interval = 30000
                End If
            End If
        Catch ex As Exception
            Sabitler.GetLog("ManageYemekSepeti").WriteError("BaslaAsync", ex)
        Finally
            _gidisSayisi = _gidisSayisi + 1
            ' On every third cycle (counts 3, 6, 9 and so on), the store status is refreshed
            ' without being awaited.
            If _gidisSayisi Mod 3 = 0 Then Me.GetStatus()
            ' Restarting here runs after success, failure or exception alike, so polling never
            ' stops on its own.
            Basla(timer)
        End Try
    End Sub


End Class 'ManageYemekSepeti
