' Polls for new orders on a Windows Forms timer, turns each one into a POS EntSiparis with its
' product lines, and sends order and store status changes back through the BurdanbiStatus
' singleton. Basla starts or restarts the timer. Each tick stops it and runs Work, and Work's
' Finally block calls Basla again, so a pass is not re-entered while it awaits network calls. Work
' picks the next interval from what the pass found: 30000 ms when no orders came, and 5000 or
' 15000 ms after orders, depending on automatic parking. The status methods are thin wrappers that
' report True once the remote call completes.
Imports Entegrasyon
Imports Utility
Imports Extensions

Public Class ManageBurdanbi
    Inherits UtilEntegrasyon
    Implements IEntegrasyon

    Public Property EntInfo As EntFirmaInfo Implements IEntegrasyon.EntInfo
    ''' <summary>
    ''' Called with no timer, it builds one with a 1 ms interval so the first pass runs almost at
    ''' once. Called again from Work with the interval still at 1 ms, as when offline or after a
    ''' failure on the first pass, it falls back to 30000 ms. Any other interval is kept as it is.
    ''' </summary>
    Public Sub Basla(Optional timer As Object = Nothing) Implements IEntegrasyon.Basla
        If IsNothing(timer) Then
            timer = New System.Windows.Forms.Timer() With {.Interval = 1}
            AddHandler TryCast(timer, Windows.Forms.Timer).Tick, AddressOf Timmer_Tick
        ElseIf TryCast(timer, Windows.Forms.Timer).Interval = 1 Then
            TryCast(timer, Windows.Forms.Timer).Interval = 30000
        End If
        TryCast(timer, Windows.Forms.Timer).Start()
    End Sub

    ''' <summary>
    ''' Stopping the timer before the async pass means no further tick fires until Work's Finally
    ''' block restarts it.
    ''' </summary>
    Private Sub Timmer_Tick(sender As Object, e As EventArgs)
        Dim timer = TryCast(sender, System.Windows.Forms.Timer)
        timer.Stop()
        Work(timer)
    End Sub

    ''' <summary>
    ''' Id and Kod both carry the numeric orderId as text. The total falls back to 0 when orderTotal
    ''' cannot be converted.
    ''' </summary>
    Private Function Map(temp As BurdanbiOrderInfo) As EntSiparis
        Dim entSiparis As New EntSiparis() With {
            .EntragrasyonFirma = Entegrasyon.EntFirma.Burdanbi,
            .EntagrasyonFirmaId = EntInfo.Id,
            .Id = temp.orderId.ToString(),
            .Kod = temp.orderId.ToString(),
            .DeliveryType = "",
            .MusteriAd = temp.invoiceTitle,
            .MusteriVergiNumarasi = temp.invoiceTaxNr,
            .MusteriVergiDairesi = temp.invoiceTaxOffice,
            .MusteriEmail = temp.customerEMail,
            .MusteriAdres = temp.invoiceAddress & " " & temp.invoiceDistrict & " " & temp.invoiceCity,
            .Custemer = New CustemerInfo() With {.Adres = temp.GetAddres(), .CustomerPhone = temp.customerPhone, .CustomerName = temp.customerName, .AdressName = "Burdanbi", .CardNumber = temp.customerId.ToString},
            .Toplam = Sabitler.Conv.CDec_(temp.orderTotal, 0D),
            .CatalBicakGondermek = False,
            .ZileBasma = False,
            .TahsilatTuru = Sabitler.Dil.Cevir(temp.paymentName, True)
    }
        ' Appends to whatever Notu already holds, after a space, so an empty order note still
        ' leaves a trailing space.
        entSiparis.Notu &= " " & temp.orderNote

        entSiparis.Products = New List(Of EntUrun)()
        For Each item As OrderRow In temp.Products
            AddProduct(entSiparis, item)
        Next

        Dim tasimamiktari As Decimal
        ' Cargo and delivery fees become one shipping line. For example, cargoFee 5 and
        ' deliveryFee 10 give a single item with quantity 1 and price 15. A sum of zero or less
        ' adds nothing.
        tasimamiktari = temp.cargoFee + temp.deliveryFee
        If tasimamiktari > 0 Then
            Dim taşı As New EntUrun With {.Id = Sabitler.BurdanbiTasimaStokBarkod, .Barkod = Sabitler.BurdanbiTasimaStokBarkod, .Ad = "Taşıma Ücreti", .Miktar = 1, .Fiyat = tasimamiktari}
            entSiparis.Products.Add(taşı)
        End If

        ' The bag fee gets its own line under its own stock barcode, and only when it is positive.
        If temp.bagFee > 0 Then
            Dim po As New EntUrun With {.Ad = "Poşet Ücreti", .Miktar = 1, .Id = Sabitler.BurdanbiPosetStokBarkod, .Barkod = Sabitler.BurdanbiPosetStokBarkod, .Fiyat = temp.bagFee}
            entSiparis.Products.Add(po)
        End If

        Return entSiparis
    End Function

    ''' <summary>
    ''' Id keeps the barcode sent with the order, while Barkod holds the local barcode from
    ''' GetBarkod. Items sold together and order notes both end up as child entries in
    ''' BirlikteSatilanlar of the main item.
    ''' </summary>
    Private Sub AddProduct(result As EntSiparis, Item As OrderRow)
        Dim save = New SaveProduct(Item.barkod, Item.adi, Sabitler.Conv.CDec_(Item.fiyat, 0D), Item.musteriNotu, EntFirma.Burdanbi, EntInfo.Name)
        Dim urun As New EntUrun With {.Id = Item.barkod, .Barkod = GetBarkod(save), .Ad = Item.adi, .Miktar = Item.miktar, .Fiyat = Item.fiyat, .Note = Item.musteriNotu}
        ' A Nothing or empty related-items list is skipped, leaving only the main item and its
        ' notes.
        If Not IsNothing(Item.birlikteSatilanlar) AndAlso Item.birlikteSatilanlar.Count > 0 Then
            For Each birliktesatilan In Item.birlikteSatilanlar
                Dim saveBs = New SaveProduct(birliktesatilan.barkod, birliktesatilan.adi, Sabitler.Conv.CDec_(birliktesatilan.fiyat, 0D), "", EntFirma.Burdanbi, EntInfo.Name)
                Dim urunbs As New EntUrun With {.Id = birliktesatilan.barkod, .Barkod = GetBarkod(saveBs), .Miktar = birliktesatilan.miktar, .Ad = birliktesatilan.adi, .Fiyat = birliktesatilan.fiyat}
                urun.BirlikteSatilanlar.Add(urunbs)
            Next
        End If
        For Each not1 In Item.notlar

            ' Notes have no barcode, so they are added with empty Id and Barkod and are not looked
            ' up in the stock table.
            Dim urunbs As New EntUrun With {.Id = "", .Barkod = "", .Miktar = not1.miktar, .Ad = not1.adi, .Fiyat = not1.fiyat}
            urun.BirlikteSatilanlar.Add(urunbs)

        Next

        result.Products.Add(urun)
    End Sub

    Private Sub BurdanbiErrorMessage()
        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "Burdanbi entegrasyon hatası , Log dosyasından kotrol ediniz", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
    End Sub

    Public Function GetBarkod(saveProduct As SaveProduct) As String
        ' Single quotes in the incoming barcode are doubled so they do not end the quoted SQL
        ' literal. The query returns the barcode itself when it exists in STOK_BARKOD.
        Dim sonuc = Sabitler.DblLocal.GetString("SELECT BARKOD FROM STOK_BARKOD WHERE BARKOD= '" & Replace(saveProduct.Id, "'", "''") & "'")
        ' When the lookup yields nothing, as judged by ExEmpty, every unmatched product gets the
        ' same Sabitler.TanimsizUrunBarkodu.
        If sonuc.ExEmpty() Then sonuc = Sabitler.TanimsizUrunBarkodu
        Return sonuc
    End Function
    Public Sub Durdur() Implements IEntegrasyon.Durdur

    End Sub
    Public Async Function Kabul(siparisId As String, Optional kabulDakikasi As Integer = 30, Optional ileriZamanli As Boolean = False, Optional messageId As String = "") As Task(Of Boolean) Implements IEntegrasyon.Kabul
        ' A non-numeric id becomes 0. A failing SetStatus reaches the caller through the awaited task.
        Await BurdanbiStatus.GetInstance.SetStatus(Sabitler.Conv.Clng_(siparisId, 0L), Enumlar.BurdanbiStatus.Onaylandı, 0L, "", "")
        Return True
    End Function

    Public Function GetStatus() As Task(Of ResultEntegrasyonStatus) Implements IEntegrasyon.GetStatus
        ' Marks this integration as closed and returns a failed result without any remote call.
        EntInfo.Status = Enumlar.EntegreStatusEnum.Kapali
        Return Task.FromResult(ResultEntegrasyonStatus.Fail())
    End Function

    Public Function IptalSebepleri(orderId As String) As Task(Of List(Of CancelDto)) Implements IEntegrasyon.IptalSebepleri
        ' Returns the same reason list for every order, read from the local POS_IPTAL_SEBEBI
        ' table; orderId is not used.
        Return Task.FromResult(DataDapper.GetList(Of CancelDto)("SELECT ID As Id, AD As Ad FROM POS_IPTAL_SEBEBI", True, 120, "LOCAL", False))
    End Function

    ''' <summary>
    ''' Reports success immediately without uploading anything.
    ''' </summary>
    Public Function SaveProducts() As Task(Of Boolean) Implements IEntegrasyon.SaveProducts
        Return Task.FromResult(True)
    End Function

    Public Function Hazirlandi(siparisId As String) As Task(Of Boolean) Implements IEntegrasyon.Hazirlandi
        Return Task.FromResult(True)
    End Function

    Public Async Function Red(siparisId As String, cancelDto As CancelDto, messsageId As String) As Task(Of Boolean) Implements IEntegrasyon.Red
        ' Rejection is sent as the Yoğun order status. cancelDto and the message id are not
        ' forwarded.
        Await BurdanbiStatus.GetInstance.SetStatus(Sabitler.Conv.Clng_(siparisId, 0L), Enumlar.BurdanbiStatus.Yoğun, 0L, "", "")
        Return True
    End Function
    ''' <summary>
    ''' Only the order id is sent; paketciId is not forwarded.
    ''' </summary>
    Public Async Function Yolda(siparisId As String, Optional paketciId As Long = Nothing) As Task(Of Boolean) Implements IEntegrasyon.Yolda
        Await BurdanbiStatus.GetInstance.SetStatus(Sabitler.Conv.Clng_(siparisId, 0L), Enumlar.BurdanbiStatus.Yolda, 0L, "", "")
        Return True
    End Function

    Public Async Function TeslimEdildi(siparisId As String) As Task(Of Boolean) Implements IEntegrasyon.TeslimEdildi
        Await BurdanbiStatus.GetInstance.SetStatus(Sabitler.Conv.Clng_(siparisId, 0L), Enumlar.BurdanbiStatus.Teslim_Edildi, 0L, "", "")
        Return True
    End Function
    Public Async Function Iptal(siparisId As String, cancelBody As CancelDto) As Task(Of Boolean) Implements IEntegrasyon.Iptal
        Await BurdanbiStatus.GetInstance.SetStatus(Sabitler.Conv.Clng_(siparisId, 0L), Enumlar.BurdanbiStatus.İptal, 0L, "", "")
        Return True
    End Function
    Public Async Function Hazirlaniyor(siparisId As String) As Task(Of Boolean) Implements IEntegrasyon.Hazirlaniyor
        Await BurdanbiStatus.GetInstance.SetStatus(Sabitler.Conv.Clng_(siparisId, 0L), Enumlar.BurdanbiStatus.Hazırlanıyor, 0L, "", "")
        Return True
    End Function

    ''' <summary>
    ''' Ac, Kapat and Yogun change the store-wide status rather than the status of one order.
    ''' </summary>
    Public Async Function Ac() As Task(Of Boolean) Implements IEntegrasyon.Ac
        Await BurdanbiStatus.GetInstance.ChangeStatus(BurdanbiStatus.Status.Aktif)
        Return True
    End Function
    Public Async Function Kapat() As Task(Of Boolean) Implements IEntegrasyon.Kapat
        Await BurdanbiStatus.GetInstance.ChangeStatus(BurdanbiStatus.Status.Kapalı)
        Return True
    End Function
    Public Async Function Yogun() As Task(Of Boolean) Implements IEntegrasyon.Yogun
        Await BurdanbiStatus.GetInstance.ChangeStatus(BurdanbiStatus.Status.Kalabalık)
        Return True
    End Function

    ''' <summary>
    ''' Runs one polling pass. The Do While acts as a guarded block, since every path through its
    ''' body leaves by Exit Do or Return after a single pass. Without an internet connection the
    ''' body is skipped and the interval stays as it was.
    ''' </summary>
    Private Async Sub Work(timer As Windows.Forms.Timer)
        Try
            Do While InternetConnection.GetInstance.IsConnededNet
                ' When LoginModel is not Tanimli, the integration flag is cleared and the pass
                ' ends without fetching.
                If Not LoginModel.GetInstance.Tanimli Then
                    Sabitler.BurdanbiEntegrasyonuVarmi = False
                    Exit Do
                End If
                Dim orders As New OrdersBurdanbi
                Dim result = Await orders.GetOrders
                ' A failed fetch shows the error message and returns. The Finally block still
                ' restarts the timer with its current interval.
                If Not result Then
                    BurdanbiErrorMessage()
                    Return
                End If
                Dim Siparailer = orders.Siparisler
                If Not Siparailer.ExNotEmptyList Then
                    timer.Interval = 30000
                    Exit Do
                End If
                For Each Siparis In Siparailer
                    ' Each order's rows are loaded before mapping, because Map reads Products. A
                    ' failure here abandons the remaining orders of this pass.
                    Dim bres = Await Siparis.GetRows()
                    If Not bres Then
                        BurdanbiErrorMessage()
                        Return
                    End If
                    ' When EntLog contains "B", the raw order is written to a file named by its
                    ' orderId.
                    If Sabitler.EntLog.Contains("B") Then Siparis.ExToFile(Siparis.orderId.ToString, "Burdanbi")
                    Dim x = Map(Siparis)
                    ' Orders for which VarsaKabulet returns True are skipped. The rest are either
                    ' saved through OtomatiKayit, which Using disposes, or opened in CallerManeger
                    ' with the customer phone and the timer passed along.
                    If Not VarsaKabulet(x.Id, Me) Then
                        If Sabitler.BiNorsatiaPaketOtomatikPark Then
                            Using Oto As New OtomatiKayit(x, Me)
                                Oto.Kaydet(30, True, True)
                            End Using
                        Else
                            Call CallerManeger.GetInstance.Open(x.Custemer.CustomerPhone, True, Nothing, Nothing, 1, New CallerEntInfo(x, Me, timer))
                        End If
                    End If
                Next
                ' An interval of exactly 31000 is left unchanged. Otherwise a pass that found
                ' orders polls again sooner: after 5000 ms with automatic parking and 15000 ms
                ' without.
                If timer.Interval = 31000 Then Exit Do
                If Sabitler.BiNorsatiaPaketOtomatikPark Then
                    timer.Interval = 5000
                Else
                    timer.Interval = 15000
                End If
                Exit Do 'bir sipariş varsa timmer tuck başından sonra yeniden tetiklenecek
            Loop

        Catch ex As Exception
            ' Exceptions are only logged. Finally still restarts polling, so one failing order
            ' does not stop the timer.
            Sabitler.GetLog("ManageBurdanbi").WriteError("BaslaAsync", ex)
        Finally
            Call Basla(timer)
        End Try
    End Sub
    ' Calling a courier sends the same "prepared" step as Hazirlandi, as the other integrations do.
    Public Function KuryeCagir(siparisId As String) As Task(Of Boolean) Implements IEntegrasyon.KuryeCagir
        Return Hazirlandi(siparisId)
    End Function
End Class
