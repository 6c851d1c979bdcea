Imports System.Configuration
Imports Entegrasyon
Imports Utility.Trendyol

Public Class ManageTrendyol
    Inherits UtilEntegrasyon
    Implements IEntegrasyon
    Public Property EntInfo As EntFirmaInfo Implements IEntegrasyon.EntInfo
    Private _loginModel As TrendyolLoginModel
    Private _execute As EntTrendYolExecute
    ''' <summary>
    ''' Holds -1 until AdaYerineAcilama first reads the setting; after that it caches 1 (enabled) or
    ''' another value (disabled), so the config file is read only once per instance.
    ''' </summary>
    Private _AdYerineAciklama As Integer = -1

    ''' <summary>
    ''' Counts finished polling rounds; Work calls GetStatus on every fifth round.
    ''' </summary>
    Dim _gidisSayisi As Integer
    ''' <summary>
    ''' Maps marketplace payment codes to the text stored as the order's collection type;
    ''' GetOdemeTipiAdi passes codes missing from this table through unchanged.
    ''' </summary>
    Dim OdemeTipleri As New Dictionary(Of String, String) From {
        {"CARD", "Kapıda Ödeme - Kredi Kartı"},
        {"CASH", "Kapıda Ödeme - Nakit"},
       {"PAY_WITH_CARD", "Online Kredi Kartı ile ödendi"},
       {"SODEXO_CARD", "Kapıda Ödeme - Pluxee Kart"},
        {"SODEXO_CODE", "Kapıda Ödeme - Pluxee Kod"},
        {"MULTINET_CARD", "Kapıda Ödeme - Multinet Kart"},
        {"MULTINET_CODE", "Kapıda Ödeme - Multinet Kod"},
        {"EDENRED_CARD", "Kapıda Ödeme - Edenred Kart"},
        {"EDENRED_CODE", "Kapıda Ödeme - Edenred Kod"},
        {"SETCARD_CARD", "Kapıda Ödeme - Setcard Kart"},
        {"SETCARD_CODE", "Kapıda Ödeme - Setcard Kod"},
        {"PAYEKART_CARD", "Kapıda Ödeme - Paye Kart"},
        {"PAYEKART_CODE", "Kapıda Ödeme - Paye Kod"},
         {"IWALLET_CARD", "Kapıda Ödeme - iWallet Kart"},
        {"IWALLET_CODE", "Kapıda Ödeme - iWallet Kod"}
        }
    ''' <summary>
    ''' A missing AdYerineAciklama key counts as enabled (1); a present key is trimmed and converted
    ''' with 0 as the fallback, and only the exact value 1 enables the description line.
    ''' </summary>
    Private ReadOnly Property AdaYerineAcilama As Boolean
        Get
            If _AdYerineAciklama = -1 Then
                If Not IsNothing(ConfigurationManager.AppSettings.Item("AdYerineAciklama")) Then
                    _AdYerineAciklama = Conv.CInt_(ConfigurationManager.AppSettings.Item("AdYerineAciklama").Trim, 0)
                Else
                    _AdYerineAciklama = 1
                End If
            End If
            Return _AdYerineAciklama = 1
        End Get
    End Property
    ''' <summary>
    ''' Built on first use from EntInfo, so EntInfo must be set before anything here touches the
    ''' service; later changes to EntInfo do not rebuild the model.
    ''' </summary>
    Private ReadOnly Property LoginModel As TrendyolLoginModel
        Get
            ' the account comes from this integration's row: StoreId is the supplier id the endpoints carry
            If IsNothing(_loginModel) Then _loginModel = New TrendyolLoginModel(New Utility.TrendyolLoginInfo With {
                .ApiKey = EntInfo.ApiKey, .ApiSecret = EntInfo.ApiSecret, .Path = EntInfo.Path,
                .Id = EntInfo.StoreId, .RestoranId = Sabitler.CInt_(EntInfo.RestoranId, 0)})
            Return _loginModel
        End Get
    End Property
    ''' <summary>
    ''' Lazily wraps LoginModel, so creating it also creates the login model if that has not
    ''' happened yet.
    ''' </summary>
    Private ReadOnly Property Execute As EntTrendYolExecute
        Get
            If IsNothing(_execute) Then _execute = New EntTrendYolExecute(LoginModel)
            Return _execute
        End Get
    End Property
    Private Sub Timmer_Tick(sender As Object, e As EventArgs)
        ' The timer is stopped before the awaited poll so a Tick cannot start a second overlapping
        ' Work; Work's Finally restarts it through Basla.
        Dim tmr = TryCast(sender, System.Windows.Forms.Timer)
        tmr.Stop()
        Call Work(tmr)
    End Sub
    Private Shared Function SiparisVarmi(result As Package) As Boolean
        ' A null package and a package with empty content are both treated as "no new orders".
        Return Not IsNothing(result) AndAlso result.content.Count > 0
    End Function
    ''' <summary>
    ''' Copies header, customer and address fields from the marketplace order, then fills delivery
    ''' text, payment type and product lines; the order-level discount starts at 0 because discounts
    ''' are carried per product as IskontoOran.
    ''' </summary>
    Private Function Map(item As Content) As EntSiparis

        Dim myOrder = New EntSiparis With {
            .EntragrasyonFirma = EntFirma.Trendyol,
            .EntagrasyonFirmaId = EntInfo.Id,
            .Id = item.id,
            .Kod = item.orderCode,
            .DeliveryType = item.deliveryType,
            .OrderPhone = item.callCenterPhone,
            .Custemer = New CustemerInfo With {.Adres = item.address.GetAddres, .CustomerPhone = item.address.phone, .CustomerName = item.customer.FullName, .CardNumber = item.customer.id,
            .AdressName = "Trendyol", .Latitude = item.address.latitude, .Longitude = item.address.longitude
            },
            .Toplam = Conv.CDec_(item.totalPrice, 0D),
            .CatalBicakGondermek = False,
            .ZileBasma = False,
            .Notu = item.customerNote & " Order Number : " & item.orderNumber,
            .Teslimat = "",
            .Iskonto = 0,
            .Products = New List(Of EntUrun)
            }
        With myOrder
            ' Only STORE and GO set a delivery text; any other delivery type keeps the empty
            ' string set above.
            Select Case .DeliveryType
                Case "STORE"
                    .Teslimat = "Mağaza getirsin"
                Case "GO"
                    .Teslimat = "Go getirsin"
            End Select

            ' Payment type is chosen by priority: meal card source first, then on-delivery type,
            ' then the plain payment type; if none is present, TahsilatTuru is left unset.
            If Not IsNothing(item.payment) Then
                If Not IsNothing(item.payment.mealCard) Then
                    .TahsilatTuru = GetOdemeTipiAdi(item.payment.mealCard.cardSourceType)
                ElseIf Not IsNothing(item.payment.onDelivery) Then
                    .TahsilatTuru = GetOdemeTipiAdi(item.payment.onDelivery.paymentType)
                ElseIf Not IsNothing(item.payment.paymentType) Then
                    .TahsilatTuru = GetOdemeTipiAdi(item.payment.paymentType)
                End If
            End If
            For Each itm In item.lines
                Call AddProduct(myOrder, itm)
            Next

        End With

        Return myOrder

    End Function



    ''' <summary>
    ''' The lookup uses the trimmed key, but a miss returns the key as received, untrimmed.
    ''' </summary>
    Private Function GetOdemeTipiAdi(key As String) As String
        If OdemeTipleri.ContainsKey(key.Trim) Then
            Return OdemeTipleri.Item(key.Trim)
        End If
        Return key
    End Function
    ''' <summary>
    ''' Turns one order line into a product with its companion items; the SaveProduct built here
    ''' serves only to look up the barcode through GetBarkod.
    ''' </summary>
    Private Sub AddProduct(result As EntSiparis, item As Line)
        Dim prd As New SaveProduct(item.productId.ToString, item.name, Conv.CDec_(item.price, 0D), item.name, EntFirma.Trendyol, EntInfo.Name)
        ' The unit selling price is the base for the discount percentage computed below.
        Dim toplamFiyat = Conv.CDec_(item.unitSellingPrice, 0D)

        Dim urn As New EntUrun With {
            .Id = item.productId.ToString,
            .Barkod = GetBarkod(prd),
            .Ad = item.name,
            .Miktar = Conv.CDec_(item.quantity, 0D),
            .Fiyat = Conv.CDec_(item.price, 0D)
        }

        ' When enabled, a stored description that is non-empty and differs from the line name is
        ' added as a zero-priced companion item with quantity 1, so it prints under the product.
        If AdaYerineAcilama Then
            Dim aciklama = ProductData.GetInstance.GetDesciription(prd.Id)
            If aciklama.ExNotEmpty AndAlso aciklama <> item.name Then
                Dim inp = New EntUrun With {.Id = "", .Barkod = "", .Miktar = 1, .Ad = aciklama, .Fiyat = 0}
                urn.BirlikteSatilanlar.Add(inp)
            End If
        End If

        ' Modifier products are walked recursively, and every nested level is flattened into this
        ' one product's companion lists.
        If item.modifierProducts.ExNotEmptyArray Then
            _addModifers(item, urn)
        End If
        If item.extraIngredients.ExNotEmptyArray Then
            For Each modifier In item.extraIngredients
                ' Extras take the line's quantity, so 2 burgers with an extra cheese priced 5 give
                ' a companion item with quantity 2 and price 5.
                Dim inp = New EntUrun With {.Id = "", .Barkod = "", .Miktar = Conv.CDec_(item.quantity, 0D), .Ad = modifier.name, .Fiyat = Conv.CDec_(modifier.price, 0D)}
                urn.BirlikteSatilanlar.Add(inp)
            Next
        End If
        If item.removedIngredients.ExNotEmptyArray Then
            For Each modifier In item.removedIngredients
                ' Removed ingredients go to a separate list at price 0, so they are listed but
                ' never charged.
                Dim inp = New EntUrun With {.Id = "", .Barkod = "", .Miktar = Conv.CDec_(item.quantity, 0D), .Ad = modifier.name, .Fiyat = 0}
                urn.BirlikteSatilanlarCikarilacaklar.Add(inp)
            Next
        End If

        ' Only the seller's share of each coupon and promotion is added to the discount; null
        ' sub-items and null promotions are skipped.
        Dim iskontoToplam = 0D
        If item.items.ExNotEmptyArray Then
            For Each itm In item.items
                If IsNothing(itm) Then Continue For
                If Not IsNothing(itm.coupon) Then
                    iskontoToplam += CDec_(itm.coupon.amount.seller, 0D)
                End If
                If itm.promotions.ExNotEmptyList Then
                    For Each prom In itm.promotions
                        If Not IsNothing(prom) Then
                            iskontoToplam += CDec_(prom.amount.seller, 0D)
                        End If
                    Next
                End If
            Next
            ' The percentage is the seller discount over the unit selling price, divided by the
            ' quantity: a discount of 10 with unit price 50 and quantity 2 gives 10*100/50 = 20,
            ' then 20/2 = 10 percent. A zero unit price or quantity raises DivideByZeroException
            ' here, which ends the poll in Work's Catch.
            If iskontoToplam > 0 Then urn.IskontoOran = ((iskontoToplam * 100) / toplamFiyat) / urn.Miktar
        End If

        result.Products.Add(urn)

    End Sub
    ''' <summary>
    ''' Top-level modifiers take the order line's quantity; deeper levels are called with the
    ''' modifier itself as the line, so they take their parent modifier's quantity.
    ''' </summary>
    Private Sub _addModifers(item As Line, myOrderProduct As EntUrun)
        For Each modifier In item.modifierProducts
            Dim prd As New SaveProduct(modifier.productId.ToString, modifier.name, Conv.CDec_(modifier.price, 0D), modifier.name, EntFirma.Trendyol, EntInfo.Name)
            Dim barkod = GetBarkod(prd)
            ' Unlike extras and removed items, modifiers keep their product id and a looked-up
            ' barcode, so they are sold as real products.
            Dim inp = New EntUrun With {.Id = modifier.productId, .Barkod = barkod, .Miktar = Conv.CDec_(item.quantity, 0D), .Ad = modifier.name, .Fiyat = Conv.CDec_(modifier.price, 0D)}
            myOrderProduct.BirlikteSatilanlar.Add(inp)
            If modifier.extraIngredients.ExNotEmptyArray Then
                For Each mdr In modifier.extraIngredients
                    inp = New EntUrun With {.Id = "", .Barkod = "", .Miktar = Conv.CDec_(item.quantity, 0D), .Ad = mdr.name, .Fiyat = Conv.CDec_(mdr.price, 0D)}
                    myOrderProduct.BirlikteSatilanlar.Add(inp)
                Next
            End If
            If modifier.removedIngredients.ExNotEmptyArray Then
                For Each mdr In modifier.removedIngredients
                    inp = New EntUrun With {.Id = "", .Barkod = "", .Miktar = Conv.CDec_(item.quantity, 0D), .Ad = mdr.name, .Fiyat = 0}
                    myOrderProduct.BirlikteSatilanlarCikarilacaklar.Add(inp)
                Next
            End If
            If modifier.modifierProducts.ExNotEmptyArray Then
                _addModifers(modifier, myOrderProduct)
            End If
        Next
    End Sub

#Region "Main Method"
    ''' <summary>
    ''' Has no body, so calling it does not stop the timer loop that Work restarts.
    ''' </summary>
    Public Sub Durdur() Implements IEntegrasyon.Durdur
    End Sub
    ''' <summary>
    ''' Async Sub, so callers cannot await it. On the first call it loads the product catalogue if
    ''' none is stored for this firm, and it creates a 1 ms timer so the first poll runs at once.
    ''' Work calls it again with the same timer, and an interval still at 1 is then raised to 30
    ''' seconds.
    ''' </summary>
    Public Async Sub Basla(Optional timer As Object = Nothing) Implements IEntegrasyon.Basla
        If Not HasProduct(EntFirma.Trendyol.ToString, EntInfo.Name) Then
            Await SaveProducts()
        End If
        If IsNothing(timer) Then
            timer = New System.Windows.Forms.Timer With {.Interval = 1}
            AddHandler TryCast(timer, System.Windows.Forms.Timer).Tick, AddressOf Timmer_Tick
        Else
            If TryCast(timer, System.Windows.Forms.Timer).Interval = 1 Then
                TryCast(timer, System.Windows.Forms.Timer).Interval = 30000
            End If
        End If

        TryCast(timer, System.Windows.Forms.Timer).Start()
    End Sub
    ''' <summary>
    ''' Runs one polling round and always hands the timer back to Basla in Finally, even when the
    ''' network check, the login check or the request ends the round early.
    ''' </summary>
    Private Async Sub Work(timer As System.Windows.Forms.Timer)
        Try
            If Not InternetConnection.GetInstance.IsConnededNet(False, -1) Then Exit Try
            If Not LoginModel.Tanimli Then Exit Try

            Dim result = Await Execute.GetPackages
            If SiparisVarmi(result) Then
                For Each citem In result.content
                    ' Under the TEST catalogue, only orders whose customer first name contains the
                    ' marker text are processed.
                    If EntInfo.CatalogName = "TEST" AndAlso Not citem.customer.firstName.Contains("IBIS") Then Continue For
                    ' Orders for other stores in the package are ignored.
                    If citem.storeId = Execute.RestoranId Then
                        ' Orders for which VarsaKabulet returns True are skipped, so they are not
                        ' mapped or saved again.
                        If VarsaKabulet(citem.id, Me) Then Continue For
                        ' With "T" in the log setting, the raw order is written to a file before
                        ' mapping.
                        If EntLog.Contains("T") Then citem.ExToFile(citem.id, "Trendyol")
                        Dim myOrder As EntSiparis = Map(citem)
                        ' Automatic mode saves the order without user input; otherwise the caller
                        ' screen opens, and the timer is passed along with it.
                        If TrendyolOtomatikPark Then
                            Using kayit As New OtomatiKayit(myOrder, Me)
                                kayit.Kaydet(-30, True, True)
                            End Using
                        Else
                            CallerManeger.GetInstance.Open(myOrder.Custemer.CustomerPhone, True, Nothing, Nothing, 1, New CallerEntInfo(myOrder, Me, timer))
                        End If
                    End If
                Next
                ' After a round with orders, the next poll comes after 5 s in automatic mode or 15
                ' s otherwise; an interval already at 31000 is left unchanged, and rounds without
                ' orders drop back to 30 s.
                If timer.Interval <> 31000 Then
                    If Sabitler.TrendyolOtomatikPark Then
                        timer.Interval = 5000
                    Else
                        timer.Interval = 15000
                    End If
                End If
            Else
                timer.Interval = 30000
            End If
        Catch ex As Exception
            Sabitler.GetLog("ManageTrendyol").WriteError("Basla", ex)
        Finally
            _gidisSayisi += 1
            ' GetStatus is started without awaiting, so its result only updates EntInfo.Status in
            ' the background.
            If _gidisSayisi Mod 5 = 0 Then GetStatus()
            Call Basla(timer)
        End Try
    End Sub
#End Region

#Region "Servis Methods"
    ''' <summary>
    ''' Only the order id and the minutes are forwarded; ileriZamanli and messageId are not used.
    ''' </summary>
    Public Async Function Kabul(siparisId As String, Optional kabulDakikasi As Integer = 30, Optional ileriZamanli As Boolean = False, Optional messageId As String = "") As Task(Of Boolean) Implements IEntegrasyon.Kabul
        Return Await Execute.Kabul(siparisId, kabulDakikasi)
    End Function

    Public Async Function Red(siparisId As String, cancelDto As CancelDto, messsageId As String) As Task(Of Boolean) Implements IEntegrasyon.Red
        ' A cancel reason id that is not numeric is sent as 0.
        Return Await Execute.Iptal(siparisId, New TrendYolIptalSebebi(Conv.CInt_(cancelDto.Id, 0), cancelDto.Ad, cancelDto.RestoranKaynakli))
    End Function

    Public Async Function Hazirlandi(siparisId As String) As Task(Of Boolean) Implements IEntegrasyon.Hazirlandi
        Return Await Execute.Hazirlandi(siparisId)
    End Function

    Public Async Function KuryeCagir(siparisId As String) As Task(Of Boolean) Implements IEntegrasyon.KuryeCagir
        ' Calling a courier sends the same "prepared" request as Hazirlandi.
        Return Await Execute.Hazirlandi(siparisId)
    End Function
    Public Async Function Yolda(siparisId As String, Optional paketciId As Long = 0) As Task(Of Boolean) Implements IEntegrasyon.Yolda
        ' paketciId is not sent.
        Return Await Execute.Yolda(siparisId)
    End Function
    Public Async Function TeslimEdildi(siparisId As String) As Task(Of Boolean) Implements IEntegrasyon.TeslimEdildi
        Return Await Execute.TeslimEdildi(siparisId)
    End Function


    Public Async Function Iptal(siparisId As String, cancelDto As CancelDto) As Task(Of Boolean) Implements IEntegrasyon.Iptal
        Return Await Execute.Iptal(siparisId, New TrendYolIptalSebebi(Conv.CInt_(cancelDto.Id, 0), cancelDto.Ad, cancelDto.RestoranKaynakli))
    End Function
    Public Async Function Hazirlaniyor(siparisId As String) As Task(Of Boolean) Implements IEntegrasyon.Hazirlaniyor
        ' Returns True without contacting the service.
        Return True
    End Function
#End Region

#Region " Status "
    Public Async Function Ac() As Task(Of Boolean) Implements IEntegrasyon.Ac
        Return Await Execute.SetStatusAsync(True)
    End Function
    Public Async Function Kapat() As Task(Of Boolean) Implements IEntegrasyon.Kapat
        Return Await Execute.SetStatusAsync(False)
    End Function

    Public Async Function Yogun() As Task(Of Boolean) Implements IEntegrasyon.Yogun
        ' Returns True without contacting the service.
        Return True
    End Function
    Public Async Function GetStatus() As Task(Of ResultEntegrasyonStatus) Implements IEntegrasyon.GetStatus
        Dim data = Await Execute.GetStatusRestoranAsync()
        ' Only the exact texts OPEN and CLOSED update EntInfo.Status; an empty or unknown reply
        ' returns Fail and leaves the status as it was.
        If data.ExNotEmpty Then
            If data = "OPEN" Then
                EntInfo.Status = EntegrasyonStatus.Actived
                Return ResultEntegrasyonStatus.Success(EntInfo.Status)
            ElseIf data = "CLOSED" Then
                EntInfo.Status = EntegrasyonStatus.DeAcitved
                Return ResultEntegrasyonStatus.Success(EntInfo.Status)
            End If
        End If

        Return ResultEntegrasyonStatus.Fail()
    End Function
#End Region

    Public Async Function SaveProducts() As Task(Of Boolean) Implements IEntegrasyon.SaveProducts

        Dim result = Await Execute.GetProducts()
        ' Returns False when the catalogue is null or empty, and then nothing is saved.
        If Not IsNothing(result) AndAlso result.products.ExNotEmptyList Then

            For Each item In result.products
                ' Products with no description store their name as the description, which
                ' AddProduct later compares with the line name.
                Dim aciklama = If(item.description.ExNotEmpty, item.description, item.name)
                Dim prd As New SaveProduct(item.id.ToString, item.name, Conv.CDec_(item.sellingPrice, 0D), aciklama, EntFirma.Trendyol, EntInfo.Name)
                prd.Save()
            Next
            Return True
        End If

        Return False
    End Function

    Public Async Function IptalSebepleri(orderId As String) As Task(Of List(Of CancelDto)) Implements IEntegrasyon.IptalSebepleri
        ' Builds the list from the shared reason table, so orderId has no effect; a null table
        ' gives an empty list.
        Dim res = TrendYolIptalSebepleri.GetInstance.IptalSebepleri
        Dim lst = New List(Of CancelDto)
        If Not IsNothing(res) Then
            Dim nesne As CancelDto
            For Each _nesne As TrendYolIptalSebebi In res
                nesne = New CancelDto With {
                    .Id = _nesne.Id.ToString,
                    .Ad = _nesne.Aciklama,
                    .RestoranKaynakli = _nesne.RestoranKaynakli
                }
                lst.Add(nesne)
            Next
        End If
        Return lst
    End Function
End Class
