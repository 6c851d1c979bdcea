' Polls the Migros Yemek service for pending orders on a timer, turns each order into the
' program's own order, product and option records, and then either saves it automatically or opens
' it on the caller screen. The same class also sends order status changes, restaurant open and
' close requests and status checks through one lazily created MigrosExecute. Basla starts the
' polling cycle, and each tick stops the timer, runs Work, and hands the timer back to Basla. So
' only one poll is in flight at a time, and the interval Work leaves on the timer sets the delay
' before the next poll.
Imports Extensions
Imports Entegrasyon
Imports Utility

Public Class ManageMigrosYemek
    Inherits UtilEntegrasyon
    Implements IEntegrasyon


    Public Property EntInfo As EntFirmaInfo Implements IEntegrasyon.EntInfo

    ''' <summary>
    ''' Created on first access from EntInfo, so EntInfo must be set before any service call. The
    ''' same instance is then reused for the object's lifetime.
    ''' </summary>
    Private _execute As MigrosExecute
    Private ReadOnly Property Execute As MigrosExecute
        Get
            If IsNothing(_execute) Then
                _execute = New MigrosExecute(Me.EntInfo)
            End If
            Return _execute
        End Get
    End Property
    ''' <summary>
    ''' The timer is stopped before Work runs so ticks cannot overlap while an awaited request is
    ''' pending. Work's Finally block restarts it through Basla.
    ''' </summary>
    Private Sub Timmer_Tick(sender As Object, e As EventArgs)
        Dim pollTimer = TryCast(sender, Timer)
        pollTimer.Stop()
        Work(pollTimer)
    End Sub

    ''' <summary>
    ''' Counts completed poll passes, including failed ones, so the restaurant status is refreshed
    ''' on every fifth pass.
    ''' </summary>
    Private _gidisSayisi As Integer
    ''' <summary>
    ''' With no connection, Exit Try still runs the Finally block, so the interval stays as it was
    ''' and the timer restarts. For example, a first tick at interval 1 with no connection leads
    ''' Basla to set 30000.
    ''' </summary>
    Private Async Sub Work(pollTimer As Timer)
        Try
            If InternetConnection.GetInstance.IsConnededNet = False Then
                Exit Try
            End If

            Dim result = Await Execute.GetPackages
            ' A failed call, a null result or an empty data list all back the poll off to 30
            ' seconds.
            If IsNothing(result) OrElse result.success = False OrElse SiparisVarmi(result) = False Then
                pollTimer.Interval = 30000
                Exit Try
            End If

            For Each item In result.data
                For Each order In item.pendingOrderDetailsDTOS

                    ' Orders for which VarsaKabulet returns True are skipped, so an order seen
                    ' again on a later poll is not processed twice.
                    If VarsaKabulet(order.OrderId, Me) = True Then Continue For

                    If Sabitler.EntLog.Contains("T") Then item.ExToFile(order.OrderId, "MigrosYemek")
                    Dim siparis = Map(order)

                    If Sabitler.MigrosOtomatikPark Then
                        Using otoMatik = New OtomatiKayit(siparis, Me)
                            otoMatik.Kaydet(30, True, True)
                        End Using
                    Else
                        ' The timer is passed along in CallerEntInfo, so code that receives the
                        ' order holds the same polling timer.
                        CallerManeger.GetInstance.Open(siparis.Custemer.CustomerPhone, True, Nothing, Nothing, 1, New CallerEntInfo(siparis, Me, pollTimer))
                    End If
                Next
            Next
            ' An interval of exactly 31000 is left untouched. Otherwise a pass that found orders
            ' polls again after 5 s in automatic mode or 15 s otherwise.
            If pollTimer.Interval = 31000 Then

            ElseIf Sabitler.MigrosOtomatikPark Then
                pollTimer.Interval = 5000
            Else
                pollTimer.Interval = 15000
            End If
        Catch ex As Exception
            Sabitler.GetLog("ManageMigrosYemek").WriteError("Basla", ex)
        Finally
            _gidisSayisi += 1
            ' GetStatus is called without Await, so the status refresh runs alongside the restart
            ' rather than delaying it.
            If _gidisSayisi Mod 5 = 0 Then GetStatus()
            Basla(pollTimer)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only when the response carries a non-empty data list.
    ''' </summary>
    Private Shared Function SiparisVarmi(result As MigrosYemek.MigrosRoot) As Boolean
        Return Not IsNothing(result) AndAlso Not IsNothing(result.data) AndAlso result.data.Count > 0
    End Function
    ''' <summary>
    ''' Splits the order total into a paid amount and a discount. For example, Tutar 120 and
    ''' IndirimSonrasiTutar 100 give Toplam 100 and Iskonto 20. The address gets the delivery
    ''' directions appended only when they are present, and the note carries the numeric order id.
    ''' </summary>
    Private Function Map(item As MigrosYemek.PendingOrderDetailsDTO) As EntSiparis
        Dim result = New EntSiparis With {
            .EntragrasyonFirma = Entegrasyon.EntFirma.MigrosYemek,
            .EntagrasyonFirmaId = Me.EntInfo.Id,
            .Id = item.OrderId,
            .Kod = item.id.ToString,
            .DeliveryType = item.deliveryProvider,
            .OrderPhone = item.phoneNumber,
            .Custemer = New CustemerInfo With {
                .Adres = item.address & If(item.addressDirection.ExNotEmpty, " Adres Tarifi: " & item.addressDirection, ""),
                .CustomerPhone = item.phoneNumber,
                .CustomerName = item.customerFullName,
                .CardNumber = item.userId.ToString,
                .AdressName = "MigrosYemek"
            },
            .Toplam = item.IndirimSonrasiTutar,
            .CatalBicakGondermek = False,
            .ZileBasma = False,
            .TahsilatTuru = item.paymentType & " " & item.paymentTypeDescription,
            .Notu = item.orderNote & " Order Number : " & item.id,
            .Teslimat = "",
            .Iskonto = item.Tutar - item.IndirimSonrasiTutar,
            .Products = New List(Of EntUrun)
        }


        For Each p In item.products
            Me.AddProduct(result, p)
        Next
        Return result
    End Function


    ''' <summary>
    ''' Looks up the barcode from a SaveProduct built from the item. A non-empty item note becomes a
    ''' child line with quantity 1 and price 0, so the note shows up with the product. Options are
    ''' then flattened into the product's child lists.
    ''' </summary>
    Private Sub AddProduct(result As EntSiparis, item As MigrosYemek.Product)
        Dim myOrderProduct = New EntUrun With {.Id = item.productId.ToString, .Barkod = GetBarkod(New SaveProduct(item.productId.ToString, item.name, item.Fiyat, item.name, Entegrasyon.EntFirma.MigrosYemek, Me.EntInfo.Name)), .Ad = item.name, .Miktar = item.Miktar, .Fiyat = item.Fiyat}
        ProductData.GetInstance.GetDesciription(item.productId.ToString)
        If item.note.ExNotEmpty Then
            myOrderProduct.BirlikteSatilanlar.Add(New EntUrun With {.Id = "", .Barkod = "", .Miktar = 1, .Ad = item.note, .Fiyat = 0})
        End If
        If item.options.ExNotEmptyList Then
            For Each z In item.options
                AddOption(result, myOrderProduct, z)
            Next
        End If
        result.Products.Add(myOrderProduct)
    End Sub

    ''' <summary>
    ''' Options marked as excluded go to the removal list, and all others go to the added list.
    ''' Non-product options first add their header once per order, and then the option line itself.
    ''' Sub-options are walked recursively with the same parent product, so any depth of nesting
    ''' ends up flat under that one product.
    ''' </summary>
    Private Sub AddOption(result As EntSiparis, myOrderProduct As EntUrun, z As MigrosYemek.Option)
        If z.optionType = "PRODUCT" Then
            ' The product is registered for barcode lookup with price 0, while the order line
            ' still carries the option's own price.
            Dim optionProduct = New EntUrun With {.Id = z.productId.ToString, .Barkod = GetBarkod(New SaveProduct(z.productId.ToString, z.itemNames, 0, z.itemNames, Entegrasyon.EntFirma.MigrosYemek, Me.EntInfo.Name)), .Miktar = CDec(z.quantity), .Ad = z.itemNames, .Fiyat = z.Fiyat}
            If z.excluded Or z.optionType = "INGREDIENT" Then
                myOrderProduct.BirlikteSatilanlarCikarilacaklar.Add(optionProduct)
            Else

                myOrderProduct.BirlikteSatilanlar.Add(optionProduct)
            End If
        Else
            Dim w = z.headerName.Trim
            If w.ExNotEmpty Then
                ' Kotrol belongs to the whole order, so a header name already added for one
                ' product is not repeated for a later product in the same order.
                If Not result.Kotrol.Contains(w) Then
                    ' A missing or unconvertible primaryPrice gives the header price 0.
                    Dim headerProduct = New EntUrun With {.Id = "", .Barkod = "", .Miktar = CDec(z.quantity), .Ad = z.headerName, .Fiyat = Conv.CDec_(z.primaryPrice, 0)}
                    If z.excluded Or z.optionType = "INGREDIENT" Then
                        myOrderProduct.BirlikteSatilanlarCikarilacaklar.Add(headerProduct)
                    Else

                        myOrderProduct.BirlikteSatilanlar.Add(headerProduct)
                    End If
                    result.Kotrol.Add(w)
                End If
            End If
            Dim optionProduct = New EntUrun With {.Id = "", .Barkod = "", .Miktar = CDec(z.quantity), .Ad = z.itemNames, .Fiyat = z.Fiyat}

            If z.excluded Or z.optionType = "INGREDIENT" Then
                myOrderProduct.BirlikteSatilanlarCikarilacaklar.Add(optionProduct)
            Else

                myOrderProduct.BirlikteSatilanlar.Add(optionProduct)
            End If
        End If
        If z.subOptions.ExNotEmptyList Then
            For Each i In z.subOptions
                AddOption(result, myOrderProduct, i)
            Next
        End If

    End Sub
    Public Sub Durdur() Implements IEntegrasyon.Durdur

    End Sub
    ''' <summary>
    ''' Reports success immediately without contacting the service.
    ''' </summary>
    Public Function Hazirlandi(siparisId As String) As Task(Of Boolean) Implements IEntegrasyon.Hazirlandi
        Return Task.FromResult(True)
    End Function
    ''' <summary>
    ''' The order id is converted with ExId and ToLong, defaulting to 0. A null response returns
    ''' False without logging, and an unsuccessful one logs the service message.
    ''' </summary>
    Public Async Function Kabul(siparisId As String, Optional kabulDakikasi As Integer = 30, Optional ileriZamanli As Boolean = False, Optional messageId As String = "") As Task(Of Boolean) Implements IEntegrasyon.Kabul
        Dim result = Await Execute.ExecuteStatusSyncAsync(MigrosYemek.StatusEnum.ACCEPTED, siparisId.ExId.ToLong(0), Nothing)
        If Not IsNothing(result) Then
            If result.success Then Return True
            Log.GetInstance.Log(result.Message, "ManageMigrosYemek/Kabul")
        End If
        Return False
    End Function
    Public Async Function Red(siparisId As String, cancelDto As CancelDto, messsageId As String) As Task(Of Boolean) Implements IEntegrasyon.Red
        ' The reason sent is cancelDto.Ad, which IptalSebepleri fills from the service's reason
        ' description.
        Dim result = Await Execute.ExecuteStatusSyncAsync(MigrosYemek.StatusEnum.CANCELLED, siparisId.ExId.ToLong(0), cancelDto.Ad)
        If Not IsNothing(result) Then
            If result.success Then Return True
            Log.GetInstance.Log(result.Message, "ManageMigrosYemek/Red")
        End If
        Return False
    End Function

    Public Async Function Yolda(siparisId As String, Optional paketciId As Long = 0) As Task(Of Boolean) Implements IEntegrasyon.Yolda
        Dim result = Await Execute.ExecuteStatusSyncAsync(MigrosYemek.StatusEnum.COURIER_ON_WAY, siparisId.ExId.ToLong(0), Nothing)
        If Not IsNothing(result) Then
            If result.success Then Return True
            Log.GetInstance.Log(result.Message, "ManageMigrosYemek/Yolda")
        End If
        Return False
    End Function

    Public Async Function TeslimEdildi(siparisId As String) As Task(Of Boolean) Implements IEntegrasyon.TeslimEdildi
        Dim result = Await Execute.ExecuteStatusSyncAsync(MigrosYemek.StatusEnum.DELIVERED, siparisId.ExId.ToLong(0), Nothing)
        If Not IsNothing(result) Then
            If result.success Then Return True
            Log.GetInstance.Log(result.Message, "ManageMigrosYemek/TeslimEdildi")
        End If
        Return False
    End Function
    Public Async Function Iptal(siparisId As String, cancelDto As CancelDto) As Task(Of Boolean) Implements IEntegrasyon.Iptal
        ' This call passes the raw order id string and no reason, unlike Red.
        Dim result = Await Execute.ExecuteStatusCancelSyncAsync(siparisId, Nothing)
        If Not IsNothing(result) Then
            If result.success Then Return True
            Log.GetInstance.Log(result.Message, "ManageMigrosYemek/Iptal")

        End If
        Return False
    End Function

    Public Async Function Hazirlaniyor(siparisId As String) As Task(Of Boolean) Implements IEntegrasyon.Hazirlaniyor
        Dim result = Await Execute.ExecuteStatusSyncAsync(MigrosYemek.StatusEnum.PREPARED, siparisId.ExId.ToLong(0), Nothing)
        If Not IsNothing(result) Then
            If result.success Then Return True
            Log.GetInstance.Log(result.Message, "ManageMigrosYemek/Hazirlaniyor")
        End If
        Return False
    End Function

    Public Async Function Ac() As Task(Of Boolean) Implements IEntegrasyon.Ac
        Dim result = Await Execute.ExecuteOpenStatusRestoranAsync
        If Not IsNothing(result) Then
            If result.success Then Return True
            Log.GetInstance.Log(result.Message, "ManageMigrosYemek/Ac")
        End If
        Return False
    End Function


    Public Async Function Kapat() As Task(Of Boolean) Implements IEntegrasyon.Kapat
        Dim result = Await Execute.ExecuteCloseStatusRestoranAsync
        If Not IsNothing(result) Then
            If result.success Then Return True
            Log.GetInstance.Log(result.Message, "ManageMigrosYemek/Kapat")
        End If
        Return False
    End Function


    Public Async Function Yogun() As Task(Of Boolean) Implements IEntegrasyon.Yogun
        Return True
    End Function
    ''' <summary>
    ''' OPEN maps to open, and the three listed closed states map to closed, updating EntInfo.Status
    ''' in both cases. Any other status, a failed call or a null result returns Fail and leaves
    ''' EntInfo.Status unchanged.
    ''' </summary>
    Public Async Function GetStatus() As Task(Of ResultEntegrasyonStatus) Implements IEntegrasyon.GetStatus
        Dim result = Await Execute.ExecuteStatusRestoranAsync()
        If Not IsNothing(result) AndAlso result.success Then
            If result.data.status = "OPEN" Then
                Me.EntInfo.Status = Entegrasyon.EntegrasyonStatus.ACIK
                Return ResultEntegrasyonStatus.Success(EntegrasyonStatus.ACIK)
            ElseIf result.data.status.In("TEMPORARY_CLOSE", "STORE_PASSIVE", "STORE_DRAFT") Then
                Me.EntInfo.Status = Entegrasyon.EntegrasyonStatus.KAPALI
                Return ResultEntegrasyonStatus.Success(EntegrasyonStatus.KAPALI)
            End If
        ElseIf Not IsNothing(result) Then
            Log.GetInstance.Log(result.data?.status, "ManageMigrosYemek/GetStatus")
        End If

        Return ResultEntegrasyonStatus.Fail()
    End Function

    Public Async Function SaveProducts() As Task(Of Boolean)
        Dim result = Await Execute.GetProductsAsync
        If Not IsNothing(result) AndAlso result.data.ExNotEmptyList Then
            For Each item In result.data
                Dim i As String = item.productName
                ' The service price is divided by 100, so a defaultPrimaryPrice of 4550 is saved
                ' as 45.50.
                Dim productToSave = New SaveProduct(item.productId.ToString, item.productName, Conv.CDec_(item.defaultPrimaryPrice, 0) / 100, i, Entegrasyon.EntFirma.MigrosYemek, Me.EntInfo.Name)
                productToSave.Save()
            Next
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Each reason's name becomes the Id and its description becomes Ad. Any failure yields an
    ''' empty list rather than Nothing.
    ''' </summary>
    Public Async Function IptalSebepleri(orderId As String) As Task(Of List(Of CancelDto)) Implements IEntegrasyon.IptalSebepleri
        Dim result As New List(Of CancelDto)
        Dim data = Await Execute.GetCancelReasonsAsync
        If Not IsNothing(data) AndAlso data.success AndAlso data.data.ExNotEmptyList Then
            For Each item In data.data
                result.Add(New CancelDto With {.Id = item.name, .Ad = item.description, .RestoranKaynakli = False})
            Next

        End If
        Return result
    End Function

    ''' <summary>
    ''' Runs on every restart, so the product check and a possible catalogue save happen before each
    ''' poll, not only the first. A new timer starts with interval 1, which fires the first poll
    ''' almost at once. Interval 1 also marks a timer that has not yet been given a real delay, and
    ''' Basla raises it to 30000 when the timer comes back still at 1.
    ''' </summary>
    Public Async Sub Basla(Optional timer As Object = Nothing) Implements IEntegrasyon.Basla
        If HasProduct(EntFirma.MigrosYemek.ToString, Me.EntInfo.Name) = False Then
            Await SaveProducts()
        End If
        If IsNothing(timer) Then
            Dim myTimer As New Timer
            myTimer.Interval = 1
            timer = myTimer
            AddHandler (TryCast(timer, Timer)).Tick, AddressOf Timmer_Tick
        ElseIf TryCast(timer, Timer).Interval = 1 Then
            TryCast(timer, Timer).Interval = 30000
        End If
        TryCast(timer, Timer).Start()
    End Sub


End Class
