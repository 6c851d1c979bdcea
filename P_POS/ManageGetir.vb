' Pulls Getir orders into the POS and sends order and store status changes back to Getir. A
' Windows Forms timer drives Work, which logs in, fetches orders, skips those VarsaKabulet
' reports, and turns each order into an EntSiparis through Map, AddProduct and AddCategoryOption.
' Each order is then either saved automatically or opened in the caller window. Work ends by
' calling Basla with the same timer unless the secret key is reported inactive, so polling is a
' stop-and-restart loop. The API methods first run _login.Init with EntInfo and then act through
' GetirStatus.GetInstance(_login).
Imports System.Timers
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports DevExpress.XtraRichEdit.Layout.Engine
Imports ErguvanPos
Imports Extensions
Imports Getir
Imports Sabitler
Imports System.Drawing

Public Class ManageGetir
    Inherits UtilEntegrasyon
    Implements Entegrasyon.IEntegrasyon
    ''' <summary>
    ''' Labels written to EntSiparis.DeliveryType by Map; deliveryType 1 gets GetirGetirsin and any
    ''' other value gets MagazaGetirsin.
    ''' </summary>
    Public Shared MagazaGetirsin As String = "Mağaza getirsin"
    Public Shared GetirGetirsin As String = "Getir getirsin"
    Public Property EntInfo As Entegrasyon.EntFirmaInfo Implements Entegrasyon.IEntegrasyon.EntInfo

    ''' <summary>
    ''' One login shared by every call; each API method re-runs Init with EntInfo before using it,
    ''' and Ac, Kapat, GetStatus and SaveProducts recreate it if it is Nothing.
    ''' </summary>
    Private _login As GetirLogin
    ''' <summary>
    ''' Counts finished polls so that every tenth pass of Work also calls GetStatus.
    ''' </summary>
    Private _gidisSayisi As Integer

    Public Sub New(entInfo As Entegrasyon.EntFirmaInfo)
        Me.EntInfo = entInfo
        _login = New GetirLogin

    End Sub
    ''' <summary>
    ''' Stops the timer before polling so no second tick starts while Work is still awaiting; Work
    ''' restarts it through Basla when done.
    ''' </summary>
    Private Sub Timmer_Tick(sender As Object, e As EventArgs)
        Dim Timer As Windows.Forms.Timer = TryCast(sender, Windows.Forms.Timer)
        Timer.Stop()
        Work(Timer)


    End Sub
    Private Shared Function SiparisVarmi(result As List(Of Utility.GetirOrderInfo)) As Boolean
        Return result.ExNotEmptyList
    End Function
    ''' <summary>
    ''' Builds the POS order from a Getir order, with the customer, totals, delivery flags and every
    ''' product line with its options.
    ''' </summary>
    Private Function Map(item As Utility.GetirOrderInfo) As EntSiparis
        ' Takes the second slash-separated piece of the phone text after Add, trims it and
        ' left-pads it with zeros to seven characters, so "12345" becomes "0012345".
        Dim tel As String = item.client.clientPhoneNumber.Add("/").Split("/"c)(1).Trim().PadLeft(7, "0"c)
        Dim siparis As New EntSiparis With {
            .EntragrasyonFirma = Entegrasyon.EntFirma.Getir,
            .EntagrasyonFirmaId = EntInfo.Id,
            .Id = item.id,
            .Kod = item.id,
            .OnayKodu = item.confirmationId
        }
        siparis.DeliveryType = If(item.deliveryType = 1, GetirGetirsin, MagazaGetirsin)
        With siparis
            .Custemer =
                New CustemerInfo() With {.Adres = item.GetAddres(),
                                         .CustomerPhone = tel,
                                         .CustomerName = item.client.name,
                                         .CardNumber = item.client.id,
                                         .AdressName = Entegrasyon.EntFirma.Getir.ToString
                                         }
            ' A positive discounted price wins. For example, totalPrice 120 and
            ' totalDiscountedPrice 100 give Toplam 100 and Iskonto 20. A discounted price of 0
            ' gives Toplam 120 and Iskonto 0.
            .Toplam = If(item.totalDiscountedPrice > 0, item.totalDiscountedPrice, item.totalPrice)
            .CatalBicakGondermek = item.isEcoFriendly
            .ZileBasma = item.doNotKnock
            .TahsilatTuru = item.paymentMethodText.tr

            .Notu = item.clientNote
            ' Scheduled orders carry the scheduled date as text; others get an empty string.
            .Teslimat = If(item.isScheduled, item.scheduledDate.ToString(), "")
            .Iskonto = If(item.totalDiscountedPrice > 0, item.totalPrice - item.totalDiscountedPrice, 0)

            ' The list must exist before the loop because AddProduct appends to siparis.Products.
            .Products = New List(Of EntUrun)
            For Each itm In item.products
                AddProduct(siparis, itm)
            Next

        End With

        Return siparis
    End Function
    ''' <summary>
    ''' Adds one Getir product line to the order, resolving its barcode through GetBarkod from a
    ''' SaveProduct built from the Getir product id, name, price and display title.
    ''' </summary>
    Private Sub AddProduct(result As EntSiparis, item As Utility.GetirOrderProduct)
        Dim saveProd As New SaveProduct(item.product, item.name.tr, Conv.CDec_(item.price, 0D), item.displayInfo.title.tr, Entegrasyon.EntFirma.Getir, EntInfo.Name)
        Dim myOrderProduct = New EntUrun With {
                .Id = item.id,
                .Barkod = GetBarkod(saveProd),
                .Ad = item.name.tr,
                .Miktar = item.count,
                .Fiyat = item.price + item.optionPrice,
                .Note = item.note
            }

        If item.optionCategories.ExNotEmptyList Then
            AddCategoryOption(item.count, item.optionCategories, myOrderProduct)
        End If
        result.Products.Add(myOrderProduct)
    End Sub

    ''' <summary>
    ''' Expands option categories into child lines of myOrderProduct, each with the parent's count
    ''' and price 0, recursing into nested categories of matched options.
    ''' </summary>
    Private Sub AddCategoryOption(count As Decimal, optionCategories As List(Of Utility.OptionCategory), myOrderProduct As EntUrun)

        For Each item In optionCategories
            ' Every category first gets an uppercased header line with empty id and barcode,
            ' placed in BirlikteSatilanlar even for removal categories.
            Dim entUrun As New EntUrun With {.Id = "",
                    .Barkod = "",
                    .Miktar = count,
                    .Ad = item.name.tr.ToUpper,
                    .Fiyat = 0
             }
            myOrderProduct.BirlikteSatilanlar.Add(entUrun)
            ' A category counts as a removal list when its English name, uppercased, contains
            ' "REMOV", as in "Remove items".
            Dim removedCategory = item.name.en.ToUpper.Contains("REMOV")

            For Each [option] In item.options
                ' Only options that carry a product id are looked up; others get an empty barcode
                ' and fall into the unmatched branch.
                Dim barkod = If([option].product.ExNotEmpty, GetBarkod(New SaveProduct([option].product, [option].name.tr, [option].price, "", Entegrasyon.EntFirma.Getir, EntInfo.Name)), "")
                If barkod.ExNotEmpty Then
                    Dim optEntUrun = New EntUrun With {
                            .Id = If([option].product.ExNotEmpty, [option].product, [option].id),
                            .Barkod = barkod,
                            .Miktar = count,
                            .Ad = "~" & [option].name.tr,
                            .Fiyat = 0
                    }
                    myOrderProduct.BirlikteSatilanlar.Add(optEntUrun)
                    ' Nested categories hang under the option line, not the parent product;
                    ' unmatched options below are not recursed into.
                    If [option].optionCategories.ExNotEmptyList Then
                        AddCategoryOption(count, [option].optionCategories, optEntUrun)
                    End If
                Else
                    ' Unmatched options in a removal category go to
                    ' BirlikteSatilanlarCikarilacaklar without the "~" prefix. All other unmatched
                    ' options are added as "~" lines like matched ones.
                    Dim optEntUrun = New EntUrun With {.Id = "",
                            .Barkod = "",
                            .Miktar = count,
                            .Ad = If(removedCategory, [option].name.tr, "~" & [option].name.tr),
                            .Fiyat = 0
                    }
                    If removedCategory Then
                        myOrderProduct.BirlikteSatilanlarCikarilacaklar.Add(optEntUrun)
                    Else
                        myOrderProduct.BirlikteSatilanlar.Add(optEntUrun)
                    End If
                End If

            Next

        Next

    End Sub

    Public Sub Durdur() Implements Entegrasyon.IEntegrasyon.Durdur

    End Sub
    ''' <summary>
    ''' Shown when GetOrders reports failure; the message points the user to the log file.
    ''' </summary>
    Private Sub GetirErrorMessage()
        Msg.ShowMessage(Mesajci.MesajTuru.HATA, "Getir entegrasyon hatası , Log dosyasından kotrol ediniz", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Reports success without contacting Getir.
    ''' </summary>
    Public Function Hazirlandi(siparisId As String) As Task(Of Boolean) Implements Entegrasyon.IEntegrasyon.Hazirlandi
        Return Task.FromResult(True)


    End Function
    ''' <summary>
    ''' Sends the verify step, passing whether the order is scheduled, and returns True whatever
    ''' Getir answers and also when siparisId is empty.
    ''' </summary>
    Public Async Function Kabul(siparisId As String, Optional kabulDakikasi As Integer = 30, Optional ileriZamanli As Boolean = False, Optional messageId As String = "") As Task(Of Boolean) Implements Entegrasyon.IEntegrasyon.Kabul
        Await _login.Init(EntInfo)
        If siparisId.ExNotEmpty Then
            GetirStatus.GetInstance(_login).Verify(siparisId, ileriZamanli)
        End If
        Return True
    End Function
    ''' <summary>
    ''' Forwards the cancel body as given; an empty siparisId returns False without a call.
    ''' </summary>
    Public Async Function Red(siparisId As String, cancelBody As Entegrasyon.CancelDto, messsageId As String) As Task(Of Boolean) Implements Entegrasyon.IEntegrasyon.Red
        Await _login.Init(EntInfo)
        If siparisId.ExNotEmpty Then
            Return Await GetirStatus.GetInstance(_login).Cancel(siparisId, cancelBody)
        End If
        Return False
    End Function

    ''' <summary>
    ''' Marking an order on the way sends Getir's Prepare step for the id.
    ''' </summary>
    Public Async Function Yolda(siparisId As String, Optional paketciId As Long = 0) As Task(Of Boolean) Implements Entegrasyon.IEntegrasyon.Yolda
        Await _login.Init(EntInfo)
        If siparisId.ExNotEmpty Then
            GetirStatus.GetInstance(_login).Prepare(siparisId)
        End If
        Return True
    End Function

    Public Async Function Hazirlaniyor(siparisId As String) As Task(Of Boolean) Implements Entegrasyon.IEntegrasyon.Hazirlaniyor
        Return True

    End Function

    ''' <summary>
    ''' Sends Getir's Delivery step; returns True even when siparisId is empty.
    ''' </summary>
    Public Async Function TeslimEdildi(siparisId As String) As Task(Of Boolean) Implements Entegrasyon.IEntegrasyon.TeslimEdildi

        Await _login.Init(EntInfo)
        If siparisId.ExNotEmpty Then
            GetirStatus.GetInstance(_login).Delivery(siparisId)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Unlike Red, builds a CancelBody from the chosen reason, mapping Id to cancelReasonId and Ad
    ''' to cancelNote.
    ''' </summary>
    Public Async Function Iptal(siparisId As String, cancelDto As Entegrasyon.CancelDto) As Task(Of Boolean) Implements Entegrasyon.IEntegrasyon.Iptal
        Await _login.Init(EntInfo)
        If siparisId.ExNotEmpty Then
            Return Await GetirStatus.GetInstance(_login).Cancel(siparisId, New CancelBody With {.cancelReasonId = cancelDto.Id, .cancelNote = cancelDto.Ad})

        End If
        Return False
    End Function


    Public Async Function Ac() As Task(Of Boolean) Implements Entegrasyon.IEntegrasyon.Ac
        If IsNothing(_login) Then _login = New GetirLogin
        Await _login.Init(EntInfo)
        Return Await GetirStatus.GetInstance(_login).Ac()
    End Function

    Public Async Function Kapat() As Task(Of Boolean) Implements Entegrasyon.IEntegrasyon.Kapat
        If IsNothing(_login) Then _login = New GetirLogin
        Await _login.Init(EntInfo)
        Return Await GetirStatus.GetInstance(_login).Kapat()
    End Function

    Public Async Function Yogun() As Task(Of Boolean) Implements Entegrasyon.IEntegrasyon.Yogun
        Return False
    End Function

    ''' <summary>
    ''' Maps restaurant status 100 to open and 300 to closed, storing 1 or 0 in EntInfo.Status. A
    ''' missing response, a missing status or any other code returns Fail and leaves EntInfo.Status
    ''' unchanged.
    ''' </summary>
    Public Async Function GetStatus() As Task(Of Entegrasyon.ResultEntegrasyonStatus) Implements Entegrasyon.IEntegrasyon.GetStatus
        If IsNothing(_login) Then _login = New GetirLogin
        Await _login.Init(EntInfo)
        Dim resp = Await GetirStatus.GetInstance(_login).GetRestorant()
        If Not IsNothing(resp) AndAlso Not IsNothing(resp.status) Then
            If resp.status = 100 Then
                EntInfo.Status = 1
                Return Entegrasyon.ResultEntegrasyonStatus.Success(Entegrasyon.EntegrasyonStatus.Açık)
            ElseIf resp.status = 300 Then
                EntInfo.Status = 0
                Return Entegrasyon.ResultEntegrasyonStatus.Success(Entegrasyon.EntegrasyonStatus.Kapalı)
            End If
        End If
        Return Entegrasyon.ResultEntegrasyonStatus.Fail()

    End Function

    ''' <summary>
    ''' Copies the Getir menu into the local product store. It returns True only when the menu has
    ''' at least one category, and False when the menu is Nothing or has none.
    ''' </summary>
    Public Async Function SaveProducts() As Task(Of Boolean) Implements Entegrasyon.IEntegrasyon.SaveProducts

        If IsNothing(_login) Then
            _login = New GetirLogin
            Await _login.Init(EntInfo)
        End If
        Await _login.Init(EntInfo)

        Dim menu = Await New GetirMenu().GetMenu(_login)
        If IsNothing(menu) Then Return False
        If menu.productCategories.Count > 0 Then
            For Each categori In menu.productCategories
                For Each item In categori.products
                    ' Products without displayInfo use their category's Turkish name as the title.
                    Dim saveProd As New SaveProduct(item.id, item.name.tr, Conv.CDec_(item.price, 0D), If(Not IsNothing(item.displayInfo), item.displayInfo.title.tr, categori.name.tr), Entegrasyon.EntFirma.Getir, EntInfo.Name)
                    saveProd.Save()
                Next
            Next
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Turns Getir's cancel options for the order into CancelDto items; a Nothing response yields
    ''' an empty list.
    ''' </summary>
    Public Async Function IptalSebepleri(orderId As String) As Task(Of List(Of Entegrasyon.CancelDto)) Implements Entegrasyon.IEntegrasyon.IptalSebepleri
        Await _login.Init(EntInfo)

        Dim reponse = Await GetirStatus.GetInstance(_login).GetOptions(orderId)
        Dim result As New List(Of Entegrasyon.CancelDto)
        If Not IsNothing(reponse) Then
            For Each item In reponse
                result.Add(New Entegrasyon.CancelDto() With {.Id = item.id, .Ad = item.message})
            Next

        End If
        Return result

    End Function

    ''' <summary>
    ''' Starts or resumes polling. On first use it also loads the menu when no products are stored
    ''' for this firm and integration name.
    ''' </summary>
    Public Async Sub Basla(Optional timer As Object = Nothing) Implements Entegrasyon.IEntegrasyon.Basla

        If Not HasProduct(Entegrasyon.EntFirma.Getir.ToString, EntInfo.Name) Then
            Await SaveProducts()

        End If
        If IsNothing(timer) Then
            Dim tmr = New Windows.Forms.Timer
            With tmr
                ' A 1 ms interval makes the first poll fire almost at once.
                .Interval = 1
            End With
            timer = tmr
            AddHandler (TryCast(timer, Windows.Forms.Timer)).Tick, AddressOf Timmer_Tick
        Else
            ' When Work restarts the timer, the 1 ms start interval becomes 30 s; any interval
            ' Work has set is kept.
            If TryCast(timer, Windows.Forms.Timer).Interval = 1 Then
                TryCast(timer, Windows.Forms.Timer).Interval = 30000
            End If
        End If
        TryCast(timer, Windows.Forms.Timer).Start()

    End Sub
    Private Async Sub Work(timer As System.Windows.Forms.Timer)
        Dim hataMesaji As String = String.Empty
        Try
            ' Without an internet connection the pass does nothing, but the Finally block still
            ' restarts polling.
            If InternetConnection.GetInstance.IsConnededNet Then
                Await _login.Init(EntInfo)

                Dim myOrder = New OrdersGetir
                Dim result = Await myOrder.GetOrders(_login)

                If result Then
                    Dim siparisler = myOrder.Siparisler
                    If SiparisVarmi(siparisler) Then
                        For Each item In siparisler
                            If Not VarsaKabulet(item.id, Me) Then
                                ' When the EntLog setting contains "G", the raw order is written
                                ' to a file named after its id.
                                If EntLog.Contains("G") Then
                                    item.ExToFile(item.id, "Getir")
                                End If
                                Dim siparis As EntSiparis = Map(item)


                                If Sabitler.GetirOtomatikPark Then
                                    Using ks As New OtomatiKayit(siparis, Me)
                                        ks.Kaydet(30, True, True)
                                    End Using
                                Else
                                    ' Without automatic saving, the caller window receives the
                                    ' order, this integration and the polling timer.
                                    CallerManeger.GetInstance.Open(siparis.Custemer.CustomerPhone, True, New Point(), New Size(), 1, New CallerEntInfo(siparis, Me, timer))

                                End If


                            End If
                        Next
                        ' After orders were found the next poll comes sooner: 5 s with automatic
                        ' saving, 15 s otherwise. An interval of 31000 is left as it is.
                        If timer.Interval <> 31000 Then
                            If Sabitler.GetirOtomatikPark Then
                                timer.Interval = 5000
                            Else
                                timer.Interval = 15000
                            End If
                        End If
                    Else
                        timer.Interval = 30000
                    End If

                Else
                    GetirErrorMessage()
                End If
            End If

        Catch ex As Exception
            Sabitler.GetLog("ManageGetir").WriteError("BaslaAsync", ex)
            hataMesaji = ex.Message
        Finally
            _gidisSayisi += 1
            If _gidisSayisi Mod 10 = 0 Then
                ' Every tenth pass refreshes the open or closed state through GetStatus.
                GetStatus()
            End If
            ' An inactive secret key stops polling: the user is asked to check the API secret, and
            ' Basla is not called again.
            If hataMesaji = "RestaurantSecretKeyNotActive" Then
                Sabitler.SorSoru("ApiSecret bilgisi eksik veya hatalıdır. Lütfen kontrol ediniz", "Getir", "", False, False, False, "tamam", "HAYIR", 0)
            Else
                Basla(timer)
            End If

        End Try
    End Sub

    ' Calling a courier sends the same "prepared" step as Hazirlandi, as the other integrations do.
    Public Function KuryeCagir(siparisId As String) As Task(Of Boolean) Implements Entegrasyon.IEntegrasyon.KuryeCagir
        Return Hazirlandi(siparisId)
    End Function
End Class
