Imports Entegrasyon
Imports Extensions
Imports MigrosYemek
Imports Utility


Partial Public Class ManageMigrosYemek
Inherits UtilEntegrasyon
Implements Entegrasyon.IEntegrasyon
''' <summary>
''' EntInfo must be assigned before anything touches Execute, because the first access to Execute
''' builds the MigrosExecute from EntInfo and caches it. Assigning EntInfo again later does not
''' rebuild that cached client.
''' </summary>
Public Property EntInfo As EntFirmaInfo Implements Entegrasyon.IEntegrasyon.EntInfo
Private _execute As MigrosExecute
Private ReadOnly Property Execute As MigrosExecute
    Get
        If IsNothing(_execute) Then _execute = New MigrosExecute(EntInfo)
        Return _execute
    End Get
End Property

''' <summary>
''' Counts polling passes across calls to Work. Every fifth pass also refreshes the restaurant's
''' open/closed status.
''' </summary>
Private _gidisSayisi As Integer
''' <summary>
''' The timer is stopped before Work runs, so no new tick starts a second poll while the
''' asynchronous one is still in flight. Work restarts the timer through Basla in its Finally block.
''' </summary>
Private Sub Timmer_Tick(sender As Object, e As EventArgs)
    Dim mytimer = TryCast(sender, Timer)
    mytimer.Stop()
    Work(mytimer)
End Sub

''' <summary>
''' Returns True only when the response, its data list and at least one entry are all present. Null
''' or empty data counts as "no orders".
''' </summary>
Private Shared Function SiparisVarmi(result As MigrosRoot) As Boolean
    Return Not IsNothing(result) AndAlso Not IsNothing(result.data) AndAlso result.data.Count > 0
End Function

''' <summary>
''' Converts one pending platform order into a local order. The discount is the gap between the list
''' total and the discounted total. For example, Tutar 120 and IndirimSonrasiTutar 100 give Toplam
''' 100 and Iskonto 20. The platform order number is appended to the note, and the address direction
''' is appended only when it is non-empty.
''' </summary>
Private Function Map(item As PendingOrderDetailsDTO) As EntSiparis
    Dim organization = New EntSiparis With
            {
                .EntragrasyonFirma = EntFirma.MigrosYemek,
                .EntagrasyonFirmaId = EntInfo.Id,
                .Id = item.OrderId,
                .Kod = item.id.ToString(),
                .DeliveryType = item.deliveryProvider,
                .OrderPhone = item.phoneNumber,
                .Custemer = New CustemerInfo With
                    {
                        .Adres = item.address & If(item.addressDirection.ExNotEmpty(), $" Adres Tarifi: {item.addressDirection}", ""),
                        .CustomerPhone = item.phoneNumber,
                        .CustomerName = item.customerFullName,
                        .CardNumber = item.userId.ToString,
                        .AdressName = "MigrosYemek"
                        },
                .Toplam = item.IndirimSonrasiTutar,
                .CatalBicakGondermek = False,
                .ZileBasma = False,
                .TahsilatTuru = item.paymentType & " " & item.paymentTypeDescription,
                .Notu = item.orderNote & $" Order Number : {item.id}",
                .Iskonto = item.Tutar - item.IndirimSonrasiTutar,
                .Products = New List(Of EntUrun)
                }
    ' Only the two exact values shown set Teslimat, and the second one must carry the dotted
    ' capital İ. Any other delivery provider leaves Teslimat unset.
    If organization.DeliveryType = "RESTAURANT" Then
        organization.Teslimat = "Mağaza getirsin"
    ElseIf organization.DeliveryType = "MİGROS" Then
        organization.Teslimat = "Migros getirsin"
    End If
    ' Coordinates are copied only when the platform sent a delivery location. Otherwise Latitude
    ' and Longitude keep their defaults.
    If Not IsNothing(item.deliveryLocation) Then
        organization.Custemer.Latitude = item.deliveryLocation.latitude
        organization.Custemer.Longitude = item.deliveryLocation.longitude
    End If
    For Each product In item.products
        AddProduct(organization, product)
    Next
    Return organization
End Function


Private Sub AddProduct(result As EntSiparis, item As MigrosYemek.Product)
    ' The barcode is resolved through GetBarkod from a SaveProduct built with the platform product
    ' id, name and price.
    Dim barkod = GetBarkod(New SaveProduct(item.productId.ToString, item.name, item.Fiyat, item.name, EntFirma.MigrosYemek, EntInfo.Name))
    Dim myOrderProduct = New EntUrun With
        {
            .Id = item.productId.ToString(),
            .Barkod = barkod,
            .Ad = item.name,
            .Miktar = item.Miktar,
            .Fiyat = item.Fiyat
            }
    ' A product note becomes a child line with quantity 1, price 0 and an empty id and barcode, so
    ' it travels with the product it belongs to.
    If item.note.ExNotEmpty() Then
        Dim note = New EntUrun() With
            {
                .Id = "",
                .Barkod = "",
                .Miktar = 1,
                .Ad = item.note
            }
        note.Fiyat = 0
        myOrderProduct.BirlikteSatilanlar.Add(note)
    End If
    ' Options, and through recursion their sub-options, are all attached to this same product.
    ' They are never added as separate order products.
    If item.options.ExNotEmptyList Then
        For Each opt In item.options
            AddOption(result, myOrderProduct, opt)
        Next
    End If
    result.Products.Add(myOrderProduct)
End Sub

''' <summary>
''' Handles one option. "PRODUCT" options become priced child items with a real id and barcode, and
''' the method returns before looking at headers or sub-options. Every other option type adds an
''' optional header line and then its own item line, and then recurses into its sub-options.
''' </summary>
Private Sub AddOption(result As EntSiparis, myOrderProduct As EntUrun, z As [Option])
    If (z.optionType = "PRODUCT") Then
        Dim orderProduct As New EntUrun With
            {
                .Id = z.productId.ToString,
                .Barkod = GetBarkod(New SaveProduct(z.productId.ToString, z.itemNames, 0, z.itemNames, EntFirma.MigrosYemek, EntInfo.Name)),
                .Miktar = CDec(z.quantity),
                .Ad = z.itemNames,
                .Fiyat = z.Fiyat
            }

        ' Excluded items go to the removal list, BirlikteSatilanlarCikarilacaklar. All others go
        ' to the items sold together, BirlikteSatilanlar.
        If z.excluded Or z.optionType = "INGREDIENT" Then
            myOrderProduct.BirlikteSatilanlarCikarilacaklar.Add(orderProduct)
        Else
            myOrderProduct.BirlikteSatilanlar.Add(orderProduct)
        End If
        Return
    End If
    ' Header names are tracked in result.Kotrol, which belongs to the whole order rather than to
    ' one product. For example, if two products both carry the header "Sauce", only the first
    ' product gets that header line. Whitespace-only headers are skipped.
    If z.headerName.Trim.ExNotEmpty Then
        If result.Kotrol.Contains(z.headerName.Trim) Then

        Else
            Dim orderProduct = New EntUrun With
                {
                .Id = "",
                .Barkod = "",
                .Miktar = CDec(z.quantity),
                .Ad = z.headerName,
                .Fiyat = Conv.CDec_(z.primaryPrice, 0)
                }
            If z.excluded Or z.optionType = "INGREDIENT" Then
                myOrderProduct.BirlikteSatilanlarCikarilacaklar.Add(orderProduct)
            Else
                myOrderProduct.BirlikteSatilanlar.Add(orderProduct)
            End If
            result.Kotrol.Add(z.headerName.Trim)
        End If
    End If

    ' Every non-"PRODUCT" option adds its own item line, whether or not a header line was added
    ' above it.
    Dim orderSubProduct = New EntUrun With
        {
            .Id = "",
            .Barkod = "",
            .Miktar = CDec(z.quantity),
            .Ad = z.itemNames,
            .Fiyat = z.Fiyat
        }
    If z.excluded Or z.optionType = "INGREDIENT" Then
        myOrderProduct.BirlikteSatilanlarCikarilacaklar.Add(orderSubProduct)
    Else
        myOrderProduct.BirlikteSatilanlar.Add(orderSubProduct)
    End If
    ' Recursion passes the same order and the same parent product, so nested sub-options are
    ' flattened onto one product's child lists.
    If z.subOptions.ExNotEmptyList Then
        For Each subOpt In z.subOptions
            AddOption(result, myOrderProduct, subOpt)
        Next
    End If
End Sub

Public Sub Durdur() Implements IEntegrasyon.Durdur
End Sub

''' <summary>
''' Reports success at once, without contacting the platform.
''' </summary>
Public Function Hazirlandi(siparisId As String) As Task(Of Boolean) Implements IEntegrasyon.Hazirlandi
    Return Task.FromResult(True)
End Function

''' <summary>
''' Runs one polling pass. It checks connectivity, fetches pending packages and handles each order
''' that VarsaKabulet reports as not yet handled. In automatic mode the order is saved through
''' OtomatiKayit. Otherwise the caller window is opened and given the order, this integration and
''' the timer. When there is no connection, the interval is left unchanged.
''' </summary>
Private Async Sub Work(timer As Windows.Forms.Timer)
    Try
        If InternetConnection.GetInstance().IsConnededNet(False, -1) Then
            Dim result = Await Execute.GetPackages()
            If Not IsNothing(result) AndAlso result.success AndAlso SiparisVarmi(result) Then
                For Each datum In result.data
                    For Each item In datum.pendingOrderDetailsDTOS
                        If Not VarsaKabulet(item.OrderId, Me) Then
                            ' When EntLog contains "T", the raw package is written to a file named
                            ' with the order id.
                            If Sabitler.EntLog.Contains("T") Then datum.ExToFile(item.OrderId, "MigrosYemek")
                            Dim siparis = Map(item)
                            If Sabitler.MigrosOtomatikPark Then
                                Using kayit = New OtomatiKayit(siparis, Me)
                                    kayit.Kaydet(-30, True, True)
                                End Using
                            Else
                                CallerManeger.GetInstance.Open(siparis.Custemer.CustomerPhone, True, New Point(), New Size(), 1, New CallerEntInfo(siparis, Me, timer))
                            End If
                        End If
                    Next
                Next
                ' After a successful poll, the next interval is 5 seconds in automatic mode or 15
                ' seconds otherwise. An interval of 31000 is left as it is. A failed or empty
                ' response backs off to 30 seconds.
                If Not timer.Interval = 31000 Then
                    If Sabitler.MigrosOtomatikPark Then
                        timer.Interval = 5000
                    Else
                        timer.Interval = 15000
                    End If
                End If
            Else
                timer.Interval = 30000
            End If
        End If
    Catch ex As Exception
        GetLog("ManageMigrosYemek").WriteError("Basla", ex)
    Finally
        ' The Finally block runs even after an exception, so the counter advances and Basla
        ' restarts the timer no matter how the pass ended. GetStatus is not awaited here, so its
        ' result is ignored.
        _gidisSayisi += 1
        If _gidisSayisi Mod 5 = 0 Then
            GetStatus()
        End If
        Basla(timer)
    End Try
End Sub

Public Async Function Kabul(siparisId As String, Optional kabulDakikasi As Integer = 30, Optional ileriZamanli As Boolean = False, Optional messageId As String = "") As Task(Of Boolean) Implements IEntegrasyon.Kabul
    ' The order id is converted through ExId().ToLong(0) before the status is sent. A null
    ' response returns False without logging, and a response without success is logged before
    ' False is returned.
    Dim order = Await Execute.ExecuteStatusSyncAsync(StatusEnum.Approved, siparisId.ExId().ToLong(0), Nothing)
    If Not IsNothing(order) Then
        If order.success Then
            Return True
        Else
            Log.GetInstance.Log(order.Message, "ManageMigrosYemek/Kabul")
        End If
    End If
    Return False
End Function

Public Async Function Red(siparisId As String, cancelDto As CancelDto, messsageId As String) As Task(Of Boolean) Implements IEntegrasyon.Red
    ' The rejection reason sent to the platform is the reason's description (Ad), not its Id.
    Dim order = Await Execute.ExecuteStatusSyncAsync(StatusEnum.Rejected, siparisId.ExId().ToLong(0), cancelDto.Ad)
    If Not IsNothing(order) Then
        If order.success Then
            Return True
        Else
            Log.GetInstance.Log(order.Message, "ManageMigrosYemek/Red")
        End If
    End If
    Return False

End Function


Public Async Function Yolda(siparisId As String, Optional paketciId As Long = 0) As Task(Of Boolean) Implements IEntegrasyon.Yolda
    ' Sends the OnDelivery status, the same status that KuryeCagir sends.
    Dim order = Await Execute.ExecuteStatusSyncAsync(StatusEnum.OnDelivery, siparisId.ExId().ToLong(0), Nothing)
    If Not IsNothing(order) Then
        If order.success Then
            Return True
        Else
            Log.GetInstance.Log(order.Message, "ManageMigrosYemek/Yolda")
        End If
    End If
    Return False


End Function

Public Async Function TeslimEdildi(siparisId As String) As Task(Of Boolean) Implements IEntegrasyon.TeslimEdildi
    Dim order = Await Execute.ExecuteStatusSyncAsync(StatusEnum.Delivered, siparisId.ExId().ToLong(0), Nothing)
    If Not IsNothing(order) Then
        If order.success Then
            Return True
        Else
            Log.GetInstance.Log(order.Message, "ManageMigrosYemek/TeslimEdildi")
        End If
    End If
    Return False
End Function

Public Async Function Iptal(siparisId As String, cancelDto As CancelDto) As Task(Of Boolean) Implements IEntegrasyon.Iptal
    ' Unlike the status calls, cancellation passes the raw siparisId without the ExId conversion,
    ' and it sends no reason.
    Dim order = Await Execute.ExecuteStatusCancelSyncAsync(siparisId, Nothing)
    If Not IsNothing(order) Then
        If order.success Then
            Return True
        Else
            Log.GetInstance.Log(order.Message, "ManageMigrosYemek/Iptal")
        End If
    End If
    Return False

End Function

Public Async Function Hazirlaniyor(siparisId As String) As Task(Of Boolean) Implements IEntegrasyon.Hazirlaniyor
    Dim order = Await Execute.ExecuteStatusSyncAsync(StatusEnum.Preparing, siparisId.ExId().ToLong(0), Nothing)
    If Not IsNothing(order) Then
        If order.success Then
            Return True
        Else
            Log.GetInstance.Log(order.Message, "ManageMigrosYemek/Hazirlaniyor")
        End If
    End If
    Return False
End Function

Public Async Function Ac() As Task(Of Boolean) Implements IEntegrasyon.Ac
    ' Ac and Kapat only report whether the platform accepted the request. They leave
    ' EntInfo.Status unchanged, and GetStatus is what updates it later.
    Dim order = Await Execute.ExecuteOpenStatusRestoranAsync()
    If Not IsNothing(order) Then
        If order.success Then
            Return True
        Else
            Log.GetInstance.Log(order.Message, "ManageMigrosYemek/Ac")
        End If
    End If
    Return False
End Function

Public Async Function Kapat() As Task(Of Boolean) Implements IEntegrasyon.Kapat
    Dim order = Await Execute.ExecuteCloseStatusRestoranAsync()
    If Not IsNothing(order) Then
        If order.success Then
            Return True
        Else
            Log.GetInstance.Log(order.Message, "ManageMigrosYemek/Kapat")
        End If
    End If
    Return False
End Function

Public Async Function Yogun() As Task(Of Boolean) Implements IEntegrasyon.Yogun
    ' Always reports success without calling the platform.
    Return True
End Function

''' <summary>
''' Reads the restaurant status from the platform. "OPEN" maps to Acik, and the three closed or
''' passive states map to AcmaBekliyor. Both results are stored on EntInfo.Status. Any other status,
''' a null response or a failed response returns Fail and leaves EntInfo.Status as it was.
''' </summary>
Public Async Function GetStatus() As Task(Of ResultEntegrasyonStatus) Implements IEntegrasyon.GetStatus

    Dim order = Await Execute.ExecuteStatusRestoranAsync()
    If IsNothing(order) Then
        Return ResultEntegrasyonStatus.Fail()
    End If
    If order.success AndAlso Not IsNothing(order.data) Then
        If order.data.status = "OPEN" Then
            EntInfo.Status = EntegrasyonStatus.Acik
            Return ResultEntegrasyonStatus.Success(EntegrasyonStatus.Acik)
        ElseIf order.data.status.In({"TEMPORARY_CLOSE", "STORE_PASSIVE", "STORE_DRAFT"}) Then
            EntInfo.Status = EntegrasyonStatus.AcmaBekliyor
            Return ResultEntegrasyonStatus.Success(EntegrasyonStatus.AcmaBekliyor)
        End If
    Else
        ' The platform's error detail is logged when present. Otherwise a fallback text that
        ' includes the success flag is logged.
        Log.GetInstance.Log(If(order.errorMessage?.errorDetail, "Durum cevabı boş (success=" & order.success & ")"), "ManageMigrosYemek/GetStatus")
    End If
    Return ResultEntegrasyonStatus.Fail()
End Function

''' <summary>
''' Downloads the platform catalogue and saves each product locally. Prices are stored divided by
''' 100, so a defaultPrimaryPrice of 4550 is saved as 45.50. Returns False when the response is null
''' or has no products.
''' </summary>
Public Async Function SaveProducts() As Task(Of Boolean) Implements IEntegrasyon.SaveProducts
    Dim response = Await Execute.GetProductsAsync
    If Not IsNothing(response) AndAlso response.data.ExNotEmptyList Then
        For Each item In response.data
            Dim name = item.productName
            Dim save = New SaveProduct(item.productId.ToString, item.productName, Conv.CDec_(item.defaultPrimaryPrice, 0) / New Decimal(100), name, EntFirma.MigrosYemek, EntInfo.Name)
            save.Save()
        Next
        Return True
    End If
    Return False
End Function

''' <summary>
''' Returns an empty list rather than Nothing when the request fails. The platform's name becomes Id
''' and its description becomes Ad, which is the text that Red later sends.
''' </summary>
Public Async Function IptalSebepleri(orderId As String) As Task(Of List(Of CancelDto)) Implements IEntegrasyon.IptalSebepleri
    Dim sebepler As New List(Of CancelDto)
    Dim myOrder = Await Execute.GetCancelReasonsAsync
    If Not IsNothing(myOrder) AndAlso myOrder.success AndAlso myOrder.data.ExNotEmptyList Then
        For Each r As CancelReason In myOrder.data
            sebepler.Add(New CancelDto With {.Id = r.name, .Ad = r.description, .RestoranKaynakli = False})
        Next
    End If
    Return sebepler
End Function

Public Async Function KuryeCagir(siparisId As String) As Task(Of Boolean) Implements IEntegrasyon.KuryeCagir

    Dim order = Await Execute.ExecuteStatusSyncAsync(StatusEnum.OnDelivery, siparisId.ExId().ToLong(0), Nothing)
    If Not IsNothing(order) Then
        If order.success Then
            Return True
        Else
            Log.GetInstance.Log(order.Message, "ManageMigrosYemek/KuryeCagir")
        End If
    End If
    Return False

End Function

''' <summary>
''' Starts or restarts the polling loop. On every call, the product catalogue is downloaded first if
''' none is saved yet. The first call creates a timer with a 1 ms interval so that the first poll
''' runs almost at once. The Tick handler is attached only at creation, so reusing the timer never
''' subscribes it twice.
''' </summary>
Public Async Sub Basla(Optional timer As Object = Nothing) Implements IEntegrasyon.Basla
    If Not HasProduct(EntFirma.MigrosYemek.ToString, EntInfo.Name) Then
        Await SaveProducts()
    End If
    If IsNothing(timer) Then
        timer = New Windows.Forms.Timer With {.Interval = 1}
        AddHandler TryCast(timer, Windows.Forms.Timer).Tick, AddressOf Timmer_Tick
    Else
        ' An interval still at 1 means Work did not set one, for example because there was no
        ' connection, so the loop falls back to polling every 30 seconds.
        If TryCast(timer, Windows.Forms.Timer).Interval = 1 Then TryCast(timer, Windows.Forms.Timer).Interval = 30000
    End If
    TryCast(timer, Windows.Forms.Timer).Start()
End Sub
End Class
