' Polls the Trendyol integration for new orders on a Windows Forms timer, turns each accepted
' package into the POS order model, and exposes the order-status calls the integration interface
' requires. Basla makes sure the product catalogue is stored, then starts a timer whose first tick
' fires almost at once. Each tick stops the timer and runs Work, which fetches packages, filters
' them, maps them through Map and AddProduct, and passes them either to automatic registration or
' to the caller screen. Work then calls Basla again to restart the timer. The login model and
' executor are built lazily from EntInfo, so EntInfo must be set before the first poll or API
' call.
Imports P_POS.Entegrasyon
Imports P_POS.Trendyol
Imports Extensions.Sabitler
Imports P_POS.DctTanim
Imports Extensions
Imports Entegrasyon

Public Class ManageTrendyol
    Inherits UtilEntegrasyon
    Implements IEntegrasyon

    Public Property EntInfo As EntFirmaInfo Implements IEntegrasyon.EntInfo

    Private _loginModel As Trendyol.TrendyolLoginModel
    ''' <summary>
    ''' Built from EntInfo on first access and cached, so later changes to EntInfo are not picked up
    ''' by this model.
    ''' </summary>
    Private ReadOnly Property LoginModel As Trendyol.TrendyolLoginModel
        Get
            If IsNothing(_loginModel) Then
                _loginModel = New TrendyolLoginModel(EntInfo)
            End If
            Return _loginModel
        End Get
    End Property

    Private _execute As EntTrendYolExecute
    ''' <summary>
    ''' Cached the same way; the executor stays bound to the LoginModel that existed on its first
    ''' use.
    ''' </summary>
    Private ReadOnly Property Execute As EntTrendYolExecute
        Get
            If IsNothing(_execute) Then
                _execute = New EntTrendYolExecute(LoginModel)
            End If
            Return _execute
        End Get
    End Property

#Region "Timmer Function"
    ''' <summary>
    ''' The timer is stopped before Work runs so that a slow fetch cannot start overlapping polls.
    ''' Work restarts it through Basla in its Finally block.
    ''' </summary>
    Private Sub Timmer_Tick(sender As Object, e As EventArgs)
        Dim time As System.Windows.Forms.Timer = TryCast(sender, System.Windows.Forms.Timer)
        'Stop Ticking
        time.Stop()
        Work(time)
    End Sub
#End Region

#Region "Static Function"
    ''' <summary>
    ''' Nothing and an empty content list both count as no orders, and Work then falls back to the
    ''' 30 second idle interval.
    ''' </summary>
    Private Shared Function SiparisVarmi(result As Package) As Boolean
        Return Not IsNothing(result) AndAlso result.content.Count > 0
    End Function
#End Region

#Region "Mapper"
    ''' <summary>
    ''' Cutlery, doorbell, order-level discount and delivery text are fixed here. Discounts are
    ''' carried per line instead, through the IskontoOran value set in AddProduct.
    ''' </summary>
    Private Function Map(item As Content) As EntSiparis
        Dim result = New EntSiparis With {.EntragrasyonFirma = EntFirma.TRENDYOL,
                                          .EntagrasyonFirmaId = EntInfo.Id,
                                          .Id = item.id,
                                          .Kod = item.orderCode,
                                          .DeliveryType = item.deliveryType,
                                          .OrderPhone = item.callCenterPhone}
        result.Custemer = New CustemerInfo With {.Adres = item.address.GetAddres,
            .CustomerPhone = item.address.phone,
            .CustomerName = item.customer.FullName,
            .CardNumber = item.customer.id,
            .AdressName = "Trendyol"}
        result.Toplam = CDec_(item.totalPrice)
        result.CatalBicakGondermek = False
        result.ZileBasma = False
        ' Only mealCard is checked for Nothing, so item.payment itself must be present. Without a
        ' meal card the payment type is empty.
        result.TahsilatTuru = If(Not IsNothing(item.payment.mealCard), item.payment.mealCard.cardSourceType, "")
        ' The order number is appended to the customer note so it travels with the order text.
        result.Notu = item.customerNote & " Order Number : " & item.orderNumber
        result.Teslimat = ""
        result.Iskonto = 0
        result.Products = New List(Of EntUrun)

        For Each line In item.lines
            AddProduct(result, line)
        Next

        Return result
    End Function

    Private Sub AddProduct(result As EntSiparis, item As Line)
        ' This SaveProduct is only passed to GetBarkod to resolve the line's barcode; it is not
        ' saved here. The line name fills both its name and its description.
        Dim prod = New SaveProduct(item.productId.ToString,
                                   item.name,
                                   CDec_(item.price),
                                   item.name,
                                   EntFirma.TRENDYOL,
                                   EntInfo.Name)

        Dim urun = New EntUrun With {.Id = item.productId.ToString,
            .Barkod = GetBarkod(prod),
            .Ad = item.name,
            .Miktar = CDec_(item.quantity),
            .Fiyat = CDec_(item.price)}

        Dim unitPrice = CDec_(item.unitSellingPrice)
        ' When the stored description is non-empty and differs from the line name, it is attached
        ' as a zero-priced, quantity-1 companion item so it appears next to the product.
        Dim description As String = ProductData.GetInstance().GetDesciription(item.productId.ToString)
        Dim miniUrun As EntUrun
        If ExNotEmpty(description) AndAlso description <> item.name Then
            miniUrun = New EntUrun With {
                .Id = "",
                .Barkod = "",
                .Miktar = 1,
                .Ad = description
            }
            miniUrun.Fiyat = 0
            urun.BirlikteSatilanlar.Add(miniUrun)
        End If

        ' Modifiers and extra ingredients become priced companion items that use the line's
        ' quantity. Removed ingredients go to a separate removal list at zero price.
        If ExNotEmptyArray(item.modifierProducts) Then
            For Each modifier In item.modifierProducts
                miniUrun = New EntUrun With {
                    .Id = "",
                    .Barkod = "",
                    .Miktar = CDec_(item.quantity),
                    .Ad = modifier.name,
                    .Fiyat = CDec_(modifier.price)
                }
                urun.BirlikteSatilanlar.Add(miniUrun)
            Next
        End If

        If ExNotEmptyArray(item.extraIngredients) Then
            For Each ingredient In item.extraIngredients
                miniUrun = New EntUrun With {
                    .Id = "",
                    .Barkod = "",
                    .Miktar = CDec_(item.quantity),
                    .Ad = ingredient.name,
                    .Fiyat = CDec_(ingredient.price)
                }
                urun.BirlikteSatilanlar.Add(miniUrun)
            Next
        End If

        If ExNotEmptyArray(item.removedIngredients) Then
            For Each ingredient In item.removedIngredients
                miniUrun = New EntUrun With {
                    .Id = "",
                    .Barkod = "",
                    .Miktar = CDec_(item.quantity),
                    .Ad = ingredient.name
                }
                miniUrun.Fiyat = 0
                urun.BirlikteSatilanlarCikarilacaklar.Add(miniUrun)
            Next
        End If

        ' Accumulates the seller-funded coupon and promotion amounts over all sub-items of this
        ' line. Nothing entries are skipped.
        Dim toplam As Decimal

        If ExNotEmptyArray(item.items) Then
            For Each i In item.items
                If Not IsNothing(i) Then
                    If Not IsNothing(i.coupon) Then
                        toplam += CDec_(i.coupon.amount.seller)
                    End If

                    If ExNotEmptyList(i.promotions) Then
                        For Each p In i.promotions
                            If Not IsNothing(p) Then
                                toplam += CDec_(p.amount.seller)
                            End If
                        Next
                    End If
                End If
            Next

            If toplam > 0 Then
                ' Converts the total seller discount into a per-unit percentage. For example, a
                ' discount of 10 with a unit price of 50 and quantity 2 gives (10*100/50)/2 = 10
                ' percent.
                urun.IskontoOran = (((toplam * 100) / unitPrice) / urun.Miktar)
            End If
        End If

        result.Products.Add(urun)
    End Sub
#End Region

    Public Sub Durdur() Implements IEntegrasyon.Durdur

    End Sub

    ''' <summary>
    ''' On the first call, timer is Nothing, so a new timer with a 1 ms interval is created and the
    ''' first poll fires almost at once. When Work calls back with that timer still at 1 ms, the
    ''' interval becomes the 30 second default. Any interval Work has already set is kept. Because
    ''' this is an Async Sub, callers cannot await it.
    ''' </summary>
    Public Async Sub Basla(Optional timer As Object = Nothing) Implements IEntegrasyon.Basla
        ' The catalogue is fetched and saved only when no products are stored yet for this
        ' integration name.
        If Not HasProduct(EntFirma.TRENDYOL.ToString, EntInfo.Name) Then
            Await SaveProducts()
        End If

        If IsNothing(timer) Then
            Dim ticker = New Windows.Forms.Timer With {.Interval = 1}
            timer = ticker
            AddHandler (TryCast(timer, Windows.Forms.Timer)).Tick, AddressOf Timmer_Tick
        ElseIf TryCast(timer, Windows.Forms.Timer).Interval = 1 Then
            TryCast(timer, Windows.Forms.Timer).Interval = 30000
        End If
        TryCast(timer, Windows.Forms.Timer).Start()
    End Sub

    Private _gidisSayisi As Integer
    ''' <summary>
    ''' Fetches only when there is an internet connection and the login is defined; otherwise it
    ''' just restarts the timer. Because Basla is called in Finally, polling continues after
    ''' exceptions as well.
    ''' </summary>
    Private Async Sub Work(timer As Windows.Forms.Timer)
        Try
            If InternetConnection.GetInstance.IsConnededNet Then
                If LoginModel.Tanimli Then
                    Dim result As Package = Await Execute.GetPackages()
                    If SiparisVarmi(result) Then
                        For Each cont In result.content
                            ' Skips an order when the TEST catalogue is active and the customer
                            ' first name lacks "IBIS", when it belongs to a different store id, or
                            ' when VarsaKabulet returns True for its id.
                            If (EntInfo.CatalogName = "TEST" AndAlso Not cont.customer.firstName.Contains("IBIS")) OrElse cont.storeId <> Execute.RestoranId OrElse VarsaKabulet(cont.id, Me) Then
                                Continue For
                            End If

                            ' When EntLog contains "T", the raw package is written to a file keyed
                            ' by its id.
                            If EntLog.Contains("T") Then
                                cont.ExToFile(cont.id, "Trendyol")
                            End If

                            Dim siparis As EntSiparis = Map(cont)
                            ' In automatic mode the order is registered directly with 30 and both
                            ' flags True. Otherwise the caller screen opens with the customer
                            ' phone and a CallerEntInfo that carries the timer.
                            If TrendyolOtomatikPark Then
                                Using otoKayit = New OtomatiKayit(siparis, Me)
                                    otoKayit.Kaydet(30, True, True)
                                End Using
                            Else
                                Global.P_POS.CallerManeger.GetInstance.Open(siparis.Custemer.CustomerPhone, True, Nothing, Nothing, 1, New CallerEntInfo(siparis, Me, timer))
                            End If
                        Next

                        ' An interval of exactly 31000 is left as it is. Any other interval
                        ' becomes 5 seconds in automatic mode or 15 seconds otherwise, which
                        ' shortens polling after orders arrive.
                        If timer.Interval <> 31000 Then
                            If TrendyolOtomatikPark Then
                                timer.Interval = 5000
                            Else
                                timer.Interval = 15000
                            End If
                        End If
                    Else
                        ' With no orders the timer goes back to 30 seconds.
                        timer.Interval = 30000
                    End If
                End If
            End If

        Catch ex As Exception
            GetLog("ManageTrendyol").WriteError("Basla", ex)
        Finally
            ' The counter also grows on offline or failed runs. Every fifth run refreshes the
            ' restaurant status, and that call is not awaited.
            _gidisSayisi += 1
            If _gidisSayisi Mod 5 = 0 Then
                GetStatus()
            End If
            Basla(timer)
        End Try
    End Sub

#Region "API"

    ''' <summary>
    ''' Only the order id and the minutes are forwarded; ileriZamanli and messageId are not used.
    ''' </summary>
    Public Async Function Kabul(siparisId As String, Optional kabulDakikasi As Integer = 30, Optional ileriZamanli As Boolean = False, Optional messageId As String = "") As Task(Of Boolean) Implements IEntegrasyon.Kabul
        Return Await Execute.Kabul(siparisId, kabulDakikasi)
    End Function

    ''' <summary>
    ''' CancelDto.Id is converted with CInt_, so Red and Iptal both send the same Trendyol cancel
    ''' reason built from the DTO.
    ''' </summary>
    Public Async Function Red(siparisId As String, cancelDto As CancelDto, messsageId As String) As Task(Of Boolean) Implements IEntegrasyon.Red
        Return Await Execute.Iptal(siparisId, New TrendYolIptalSebebi(CInt_(cancelDto.Id), cancelDto.Ad, cancelDto.RestoranKaynakli))
    End Function

    Public Async Function Hazirlandi(siparisId As String) As Task(Of Boolean) Implements IEntegrasyon.Hazirlandi
        Return Await Execute.Hazirlandi(siparisId)
    End Function

    ''' <summary>
    ''' paketciId is not passed on; only the order id reaches the executor.
    ''' </summary>
    Public Async Function Yolda(siparisId As String, Optional paketciId As Long = 0) As Task(Of Boolean) Implements IEntegrasyon.Yolda
        Return Await Execute.Yolda(siparisId)
    End Function

    Public Async Function TeslimEdildi(siparisId As String) As Task(Of Boolean) Implements IEntegrasyon.TeslimEdildi
        Return Await Execute.TeslimEdildi(siparisId)

    End Function

    Public Async Function Iptal(siparisId As String, cancelDto As CancelDto) As Task(Of Boolean) Implements IEntegrasyon.Iptal
        Return Await Execute.Iptal(siparisId, New TrendYolIptalSebebi(CInt_(cancelDto.Id), cancelDto.Ad, cancelDto.RestoranKaynakli))
    End Function

    Public Async Function Hazirlaniyor(siparisId As String) As Task(Of Boolean) Implements IEntegrasyon.Hazirlaniyor
        Return True 'Trendyol sisteminde Böyle bir husus yok.
    End Function

    Public Async Function Ac() As Task(Of Boolean) Implements IEntegrasyon.Ac
        Return Await Execute.SetStatusAsync(True)
    End Function

    Public Async Function Kapat() As Task(Of Boolean) Implements IEntegrasyon.Kapat
        Return Await Execute.SetStatusAsync(False)
    End Function

    Public Async Function Yogun() As Task(Of Boolean) Implements IEntegrasyon.Yogun
        Return True 'Trendyol Sistemnde böyle bir kısıtlama olmadığı için dönüyoruz
    End Function

    ''' <summary>
    ''' Maps the restaurant's reported state to the integration status and keeps EntInfo.Status in
    ''' step: 1 for "OPEN" and 0 for "CLOSED". Any other or empty answer returns Fail and leaves
    ''' EntInfo.Status unchanged.
    ''' </summary>
    Public Async Function GetStatus() As Task(Of ResultEntegrasyonStatus) Implements IEntegrasyon.GetStatus
        Dim sonuc = Await Execute.GetStatusRestoranAsync()
        If sonuc.ExNotEmpty Then
            If sonuc = "OPEN" Then
                EntInfo.Status = 1
                Return ResultEntegrasyonStatus.Success(EntegrasyonStatus.Acik)
            ElseIf sonuc = "CLOSED" Then
                EntInfo.Status = 0
                Return ResultEntegrasyonStatus.Success(EntegrasyonStatus.Kapali)
            End If
        End If

        Return ResultEntegrasyonStatus.Fail()
    End Function

    ''' <summary>
    ''' Returns False when no data or no products come back. Otherwise it returns True after calling
    ''' Save on each product, whatever each save does.
    ''' </summary>
    Public Async Function SaveProducts() As Task(Of Boolean) Implements IEntegrasyon.SaveProducts
        Dim data = Await Execute.GetProducts
        If Not IsNothing(data) AndAlso ExNotEmptyList(data.products) Then
            For Each product In data.products
                ' The name is used as the description when the description is empty.
                Dim description = If(ExNotEmpty(product.description), product.description, product.name)
                Dim prod = New SaveProduct(product.id.ToString,
                                   product.name,
                                   CDec_(product.sellingPrice),
                                   description,
                                   EntFirma.TRENDYOL,
                                   EntInfo.Name)
                prod.Save()
            Next

            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Builds the list from the shared cancel-reason instance and ignores orderId. When no reasons
    ''' are loaded, it returns an empty list rather than Nothing.
    ''' </summary>
    Public Async Function IptalSebepleri(orderId As String) As Task(Of List(Of CancelDto)) Implements IEntegrasyon.IptalSebepleri
        Dim iptaller = TrendYolIptalSebepleri.GetInstance.IptalSebepleri
        Dim sonuc = New List(Of CancelDto)
        If Not IsNothing(iptaller) Then
            For Each sebep In iptaller
                sonuc.Add(New CancelDto With {.Id = sebep.Id.ToString, .Ad = sebep.Aciklama, .RestoranKaynakli = sebep.RestoranKaynakli})
            Next
        End If

        Return sonuc
    End Function
#End Region

End Class
