''' <summary>
''' Runs a complete fiscal sale on an Inpos cash register through Inpos.InposExt, and also handles
''' pairing, cashier login, X/Z and fiscal-memory reports and error display. A sale runs in this
''' order inside Fis: InitInpos pairs and logs in, FisiBaslat opens the sale, and line items and one
''' sub-total discount are added. Payments are sent next, _fisiBitir finishes any invoice and
''' CheckEnd waits for the receipt. Last, _tahsilatariIsleFisiBitir writes the collected amounts to
''' the local database. The single instance keeps the connection flags and the sale, receipt and
''' totals fields that later steps read. Device error codes go to ShowError, which reconnects
''' instead of showing a message for connection and ECR-state errors.
''' </summary>
Class InposMain
    ''' <summary>
    ''' Set after InposExt.Initialize succeeds in _esles and cleared on failure or refresh; Fis
    ''' refuses to start a sale unless both this and KasiyerGirisiYapildi are True.
    ''' </summary>
    Private _eslesti As Boolean = False
    ''' <summary>
    ''' Apart from the reset in Fis, this gets its value only through the SaleState call in
    ''' _getEcrStateInfo; CheckEnd and _tahsilatariIsleFisiBitir then read its receiptNo and zNo.
    ''' </summary>
    Private _receipt As Inpos.InposSaleReceipt
    Private _saleState As Inpos.InposEcrSaleState
    Private _ercState As Inpos.InposEcrState
    Private _totals As Inpos.InposEcrSaleTotals
    ''' <summary>
    ''' Filled by WaitReceiptData in CheckEnd, so CheckEnd must finish first;
    ''' _tahsilatariIsleFisiBitir reads the cash, card and meal-card totals from it.
    ''' </summary>
    Private _totalsEx As Inpos.InposEcrSaleTotalsExt
    ''' <summary>
    ''' Maximum characters of an item name sent to the device; the constructor lowers it to 12 for
    ''' single-line setups.
    ''' </summary>
    Private _adLenght As Integer = 25
    ''' <summary>
    ''' Default device timeout in milliseconds; ZReportNo and ZReportDate pass ten times this value
    ''' (50000).
    ''' </summary>
    Private ReadOnly timeout As UInteger = 5000
    Private KasiyerGirisiYapildi As Boolean = False

#Region "Hatalar"

    ''' <summary>
    ''' Connection and invalid-ECR-state errors reset both flags and run the full pairing and login
    ''' again instead of showing a dialog, while None is ignored. InitInpos reports its own failures
    ''' through HataMesajiGoster, so this path does not call back into ShowError.
    ''' </summary>
    Public Sub ShowError(hata As Inpos.InposExtError)
        Select Case hata
            Case Inpos.InposExtError.InposExtErrorNone
            Case Inpos.InposExtError.InposExtErrorConnection
                _initInposRefresh()
            Case Inpos.InposExtError.InposExtErrorInvalidEcrState
                _initInposRefresh()
            Case Else
                HataMesajiGoster(hata)
        End Select
    End Sub

    ''' <summary>
    ''' Builds the dialog text from the numeric code, its Turkish text and any error detail, using
    ''' the size and break markup that BilgilendirFrm's label shows; the form is disposed when the
    ''' modal dialog closes.
    ''' </summary>
    Private Sub HataMesajiGoster(ByVal hata As Inpos.InposExtError)
        Dim hataKodu As Integer = hata
        Dim hataMesaj As String = _
            "<size=20>" & hataKodu.ToString & " </size></br>" & _
            "<size=16>" & InposExtErrorTurk(hataKodu) & "</size>" & vbCrLf & _
            ErrorDetailString()

        Using bilgi As New BilgilendirFrm
            bilgi.baslikLabel.Text = "INpos"
            bilgi.metinLabel.Text = hataMesaj
            bilgi.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Reads the detail of the last device error and returns an empty string when there is none, so
    ''' the dialog then shows only the code and its text.
    ''' </summary>
    Private Function ErrorDetailString() As String
        Dim hataDetayi As Inpos.InposExtErrorDetail = Inpos.InposExt.ErrorDetail
        Dim hataDetayiStr As String = ""

        If hataDetayi <> Inpos.InposExtErrorDetail.InposExtErrorDetailNone Then
            hataDetayiStr = "Hata Detayı: " & CInt(hataDetayi).ToString & vbCrLf & hataDetayi.ToString
        End If

        Return hataDetayiStr
    End Function

    ''' <summary>
    ''' Keyed by the integer value of InposExtError as HataMesajiGoster passes it; the cases are not
    ''' in numeric order, which does not change the lookup.
    ''' </summary>
    Public Function InposExtErrorTurk(ByVal sira As Integer) As String
        Dim hataCevir As String
        Select Case sira
            Case 0
                hataCevir = "Hata Yok"
            Case 1
                hataCevir = "Başlatma Hatası"
            Case 2
                hataCevir = "Bağlantı Hatası"
            Case 3
                hataCevir = "Boş Argüman Hatası"
            Case 4
                hataCevir = "Geçersiz Argüman Hatası"
            Case 5
                hataCevir = "Mesaj Ayrıştırma Hatası"
            Case 6
                hataCevir = "Geçersiz Ecr Durum Hatası"
            Case 7
                hataCevir = "Geçersiz Satış Durumu Hatası"
            Case 8
                hataCevir = "Geçersiz İşlem Hatası"
            Case 9
                hataCevir = "Yazıcı Yok Kağıt Hatası"
            Case 10
                hataCevir = "Gmp3 Eşleşme Hatası"
            Case 11
                hataCevir = "Gmp3 Şifreleme Hatası"
            Case 12
                hataCevir = "Gmp3 Paket Hatası"
            Case 13
                hataCevir = "Gmp3 Uygulama Hash Hatası"
            Case 14
                hataCevir = "Harici Yazıcı Hatası"
            Case 17
                hataCevir = "Tsm Bağlantı Hatası"
            Case 18
                hataCevir = "Ext Hata Sonu"
            Case 100
                hataCevir = "İşlem Zaman Aşımı Hatası"
            Case 101
                hataCevir = "Satış Bitmedi Hatası"
            Case 15
                hataCevir = "Rapor Yazdırma Hatası"
            Case 16
                hataCevir = "Yük Boyut Hatası"
        End Select
        Return hataCevir
    End Function

#End Region 'Hatalar

#Region "Öz Tanımlama"

    Private Shared _lazy As Lazy(Of InposMain)

    ''' <summary>
    ''' The constructor is private, so this is the only way to get an instance. The Lazy wrapper is
    ''' created on the first call, and its Value builds one InposMain that every later call returns.
    ''' </summary>
    Public Shared Function GetInstance() As InposMain
        If IsNothing(_lazy) Then
            _lazy = New Lazy(Of InposMain)(Function() New InposMain())
        End If
        Return _lazy.Value
    End Function

    ''' <summary>
    ''' Reads the TEK_SATIR flag for this PC's PC_AD row, and when it is true item names are cut to
    ''' 12 characters instead of 25.
    ''' </summary>
    Private Sub New()
        If Sabitler.DblLocal.GetBoolean("SELECT TEK_SATIR FROM PC_AD WHERE ID=" & Sabitler.PcId) Then
            _adLenght = 12
        End If
    End Sub

#End Region 'Öz Tanımlama

#Region "Mali Fis"

    ''' <summary>
    ''' Returns True only when the receipt is printed and its collections are recorded; every False
    ''' path has already shown or skipped its own message. The Finally block unblocks the register
    ''' keys and closes the waiting message on every exit, including the early returns.
    ''' </summary>
    Public Function Fis(belge As BelgeTipi) As Boolean
        Try
            WaitingMessage.BekleyiciMessageOpen()
            InitInpos()

            ' InitInpos does not throw on failure, so the two flags are the only sign that pairing
            ' and login worked.
            If Not (Me._eslesti AndAlso KasiyerGirisiYapildi) Then
                Return False
            End If

            ' Clears the previous sale's cached state so that values from an earlier receipt
            ' cannot leak into this one before FisiBaslat refreshes them.
            _saleState = Inpos.InposEcrSaleState.InposExtEcrSaleStateNone
            _totals = Nothing
            _receipt = Nothing
            Inpos.InposExt.BlockEcrKeys()

            If Not Me.FisiBaslat(belge) Then
                Return False
            End If

            ' Collects the absolute value of negative-amount screen lines, which are not sent as
            ' items but added into the sub-total discount.
            Dim satirEksiSatislar As Decimal
            If Not _urunleriKasaSepetineEkle(satirEksiSatislar) Then
                Return False
            End If

            'Fiş İptal ediliyor
            If belge.Iptal Then
                ' A cancel document adds the lines and then cancels the whole sale on the device,
                ' so no payment or discount is sent.
                Return FisSatirlariniIptalEt()
            End If

            If Not _altIndirimiYaz(satirEksiSatislar) Then
                Return False
            End If

            ' For this document type the sale ends with a returned-items slip instead of payments.
            ' The payment type is chosen in priority order: meal voucher if any amount is present,
            ' then credit card if any card exists, otherwise cash.
            If belge.Tipi = BelgeTipi.Tip.GIDER_PUSULASI Then
                Dim slipErr As Inpos.InposExtError
                If Pos_ekrani.Toplamlar.Ozet.YemekCeki.Tutar > 0 Then
                    slipErr = Inpos.InposExt.EndSaleWithReturnedItemsSlip(Inpos.PaymentType.InposPaymentTypeMealVoucher)
                ElseIf Pos_ekrani.Toplamlar.Ozet.KrediKartlari.Count > 0 Then
                    slipErr = Inpos.InposExt.EndSaleWithReturnedItemsSlip(Inpos.PaymentType.InposPaymentTypeCreditCard)
                Else
                    slipErr = Inpos.InposExt.EndSaleWithReturnedItemsSlip(Inpos.PaymentType.InposPaymentTypeCash)
                End If
                If slipErr <> Inpos.InposExtError.InposExtErrorNone Then
                    ShowError(slipErr)
                    Return False
                End If

                ' Resets the document's flag and closes the document on the screen side without
                ' running CheckEnd or recording collections.
                belge.GiderPusulasiYazilacacMi = False
                Pos_ekrani.YazarKasaBelgesiniBitir(belge, False)
                Return True
            End If

            ' A meal-voucher amount needs the voucher application on the register; without it, or
            ' when the payment fails, the open sale is cancelled before returning False.
            If Pos_ekrani.Toplamlar.Ozet.YemekCeki.Tutar > 0 Then
                If YazarKasaUtil.YemekCekiUygulamasiYuklu Then
                    If Not AddPayment(Inpos.PaymentType.InposPaymentTypeMealVoucher, Pos_ekrani.Toplamlar.Ozet.YemekCeki.Tutar) Then
                        FisSatirlariniIptalEt()
                        Return False
                    End If
                Else
                    FisSatirlariniIptalEt()
                    Return False
                End If
            End If

            ' Credit sales are sent to the device as cash, which is why _tahsilatariIsleFisiBitir
            ' later subtracts Veresiye from the device's cash total.
            If Pos_ekrani.Toplamlar.Ozet.Veresiye > 0 Then
                If Not AddPayment(Inpos.PaymentType.InposPaymentTypeCash, Pos_ekrani.Toplamlar.Ozet.Veresiye) Then
                    Return False
                End If
            End If

            If Pos_ekrani.Toplamlar.Ozet.Nakit > 0 Then
                If Not AddPayment(Inpos.PaymentType.InposPaymentTypeCash, Pos_ekrani.Toplamlar.Ozet.Nakit) Then
                    Return False
                End If
            End If

            If Pos_ekrani.Toplamlar.Ozet.Kredi > 0 Then
                Dim kartSayisi As Integer = Pos_ekrani.Toplamlar.Ozet.KrediKartlari.Count

                ' kartSayisi counts the cards still left after this one. With three cards the user
                ' is asked to confirm payment after the first and the second, but not the last.
                ' Mobile POS cards are not sent as payments; _altIndirimiYaz turns them into
                ' discount instead.
                For Each kart As TahsilatBilgi In Pos_ekrani.Toplamlar.Ozet.KrediKartlari
                    kartSayisi -= 1
                    If Not YazarKasaUtil.IsMobilPos(kart.Id) Then
                        If Not AddPayment(Inpos.PaymentType.InposPaymentTypeCreditCard, kart.Tutar) Then
                            Return False
                        End If
                    End If

                    If kartSayisi > 0 Then
                        If Not Sabitler.SorSoru(kart.Ad & vbCrLf & kart.Tutar & " için ödeme alındı mı ? ", "Kartı takınız", "", False, False, True, "EVET", "HAYIR") Then
                            Return False
                        End If
                    End If
                Next

            End If

            ' The receipt is recorded only if the invoice step and CheckEnd both succeed.
            If Me._fisiBitir(belge) Then
                Return _tahsilatariIsleFisiBitir(belge)
            Else
                Return False
            End If

        Finally
            Inpos.InposExt.UnblockEcrKeys()
            WaitingMessage.BekleyiciMessageClose()
        End Try


    End Function

    ''' <summary>
    ''' Adds the current-account discount, the register discount total, the negative lines and the
    ''' points discount, and, when banking is enabled, mobile POS collections. The total goes to the
    ''' device as one sale item that carries only a discountAmount in cents; for example 5.00 + 2.50
    ''' is sent as 750. With no discount, nothing is sent and the result is True.
    ''' </summary>
    Private Function _altIndirimiYaz(satirEksiSatislar As Decimal) As Boolean

        Dim puanIndirim As Decimal = Pos_ekrani.Toplamlar.GetPuanTotal
        Dim iskontoHarcama As Decimal = Pos_ekrani.Toplamlar.CariIndirimTutari + Pos_ekrani.Toplamlar.YazarkasaIcinIndirimToplami + satirEksiSatislar + puanIndirim
        Dim indirimler As New List(Of Tahsilat)

        Dim mobilPosTahsilat As Decimal
        If Sabitler.BankaVarmi Then
            mobilPosTahsilat = Pos_ekrani.Toplamlar.MobilPosTahsilatiToplami()
            indirimler = Pos_ekrani.Toplamlar.MobilPosTahsilatlar()
        End If

        Dim toplamIndirim As Decimal = iskontoHarcama + mobilPosTahsilat
        If toplamIndirim > 0 Then
            Dim indirim As Inpos.InposEcrSaleItem

            indirim.discountRate = 0
            indirim.discountAmount = CULng(toplamIndirim * 100)

            Dim bilgi_err As Inpos.InposExtError = Inpos.InposExt.AddSaleItem(Me.timeout, indirim, _totals)
            If bilgi_err <> Inpos.InposExtError.InposExtErrorNone Then
                ShowError(bilgi_err)
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Waits up to 360000 ms per attempt for the receipt data of the current receipt and z numbers.
    ''' The sale counts as finished when ExPayedTotal matches the screen's grand total. deneme
    ''' starts at 1 and a failure is given up only once it is above 5, so up to six attempts are
    ''' made. If the totals still don't match, ShowError gets None, which does nothing, and the
    ''' method returns False without a message.
    ''' </summary>
    Private Function CheckEnd() As Boolean
        Me._ercState = Inpos.InposEcrState.InposExtEcrStateNone
        Dim deneme_Adedi As Integer = 5
        Dim deneme As Integer = 1

        Me._totalsEx = Nothing
        Dim receipt As New Inpos.InposSaleReceipt(_receipt.receiptNo, _receipt.zNo, 0, 0)

        Dim bilgi_err As Inpos.InposExtError
        Do
            bilgi_err = Inpos.InposExt.WaitReceiptData(360000, receipt, _totalsEx)
            If bilgi_err = Inpos.InposExtError.InposExtErrorNone Then
                ' olası bir iptal durumunda para kesesi sıfırdan büyük olur ve  Pos.GenelToplamTahsilatIndirimli te sıfıra eşit olur
                ' olası bir tahsilat durumunda toplamTahsilat sıfırdan büyük olur ve GenelToplamTahsilatIndirimli ye eşit olur

                If _totalsEx.ExPayedTotal(Pos_ekrani.Toplamlar.GenelToplamTahsilatIndirimli) Then
                    Return True
                Else
                    If deneme > deneme_Adedi Then
                        ShowError(bilgi_err)
                        Return False
                    Else
                        deneme += 1
                        Continue Do
                    End If
                End If
            ElseIf bilgi_err = Inpos.InposExtError.InposExtErrorInvalidEcrState Then
                ' An invalid ECR state asks the user to check the register before each retry, and
                ' mentions paper when CheckPrinterPaper also reports an error.
                If deneme > deneme_Adedi Then
                    ShowError(bilgi_err)
                    Return False
                Else
                    If Inpos.InposExt.CheckPrinterPaper(Me.timeout) <> Inpos.InposExtError.InposExtErrorNone Then
                        Sabitler.SorSoru("Kasa durumu hatalı. Kasa ekranını kotrol ediniz.", "Kağıt bitmiş olabilir", "", False, False, False, "Devam", "HAYIR")
                    Else
                        Sabitler.SorSoru("Kasa durumu hatalı. Kasa ekranını kotrol ediniz.", "", "", False, False, False, "Devam", "HAYIR")
                    End If
                    deneme += 1
                    Continue Do
                End If
            ElseIf bilgi_err = Inpos.InposExtError.InposExtErrorConnection Then
                ' A connection error reopens the link before the retry count is checked, so the
                ' link is reset even on the last attempt.
                Me.CloseAndStartConnection()
                If deneme > deneme_Adedi Then
                    ShowError(bilgi_err)
                    Return False
                Else
                    deneme += 1
                    Continue Do
                End If
            Else
                ' Any other error ends the loop and is handled below with the last code.
                Exit Do
            End If

        Loop

        ' Sale-not-ended with matching paid totals is still treated as success after cancelling
        ' the remaining open sale state. Without a match, the sale lines are cancelled and the
        ' error is shown.
        If bilgi_err = Inpos.InposExtError.InposExtErrorSaleNotEnded Then
            If _totalsEx.ExPayedTotal(Pos_ekrani.Toplamlar.GenelToplamTahsilatIndirimli) Then
                Inpos.InposExt.CancelSale(Me.timeout)
                Return True
            Else
                FisSatirlariniIptalEt()
                ShowError(bilgi_err)
            End If
        Else
            ShowError(bilgi_err)
        End If
        Return False
    End Function

    ''' <summary>
    ''' Reopens the device link with the same serial, IP, port and last argument as _esles, but
    ''' takes the first argument from Sabitler.IsyeriNo.
    ''' </summary>
    Private Sub CloseAndStartConnection()
        Inpos.InposExt.Close()
        Inpos.InposExt.Initialize(CType(Sabitler.IsyeriNo, UInteger), Sabitler.YazarkasaSerino.ToUpper, Sabitler.YazarkasaIp.Replace(" ", ""), CUShort(Sabitler.YazarkasaPort), 700)
    End Sub

    ''' <summary>
    ''' Marks the POS_GECICI row as logged on the register with the reference, z and receipt
    ''' numbers. It then rebuilds the collection rows from the device totals, dividing cents by 100.
    ''' toplamIndirim is attached to the first row created and then zeroed, so the discount is
    ''' recorded once. The old collection rows for this document are deleted before the new ones are
    ''' written, and the screen document is then closed.
    ''' </summary>
    Private Function _tahsilatariIsleFisiBitir(belge As BelgeTipi) As Boolean
        Dim dn As LocalDataLayerBase = Sabitler.DblLocal
        dn.SaveRow("UPDATE POS_GECICI SET KASA_LOG = 1 " & _
                      ",REFNUMBER=" & Pos_ekrani.Refnumber & _
                      ",KASA_Z=" & Sabitler.CInt_(_receipt.zNo, 0) & _
                      ",KASA_FIS=" & Sabitler.CInt_(_receipt.receiptNo, 0) & _
                       " WHERE ID =" & Pos_ekrani.Id.ToString, True)

        Dim lst As New List(Of Tahsilat)
        Dim toplamIndirim As Decimal = Pos_ekrani.Toplamlar.ToplamTahsilatIndirimi

        'Nakit
        If Sabitler.Conv.CDec_(_totalsEx.cashPaymentAmount, 0) > 0 Then
            ' Example: device cash 15000 cents is 150.00, and with 50.00 Veresiye the row records
            ' 100.00, because credit sales were sent to the device as cash.
            Dim nakitTutar = Sabitler.Conv.CDec_(_totalsEx.cashPaymentAmount, 0) / 100
            If Pos_ekrani.Toplamlar.Ozet.Veresiye > 0 Then
                nakitTutar = nakitTutar - Pos_ekrani.Toplamlar.Ozet.Veresiye
            End If

            If nakitTutar > 0 Then
                Dim kartId As Long
                Dim kartAd As String
                ' When a meal-voucher amount exists, the remaining cash row is booked to the
                ' meal-voucher card instead of the user's cash box.
                If Pos_ekrani.Toplamlar.Ozet.YemekCeki.Tutar > 0 Then
                    kartId = Pos_ekrani.Toplamlar.Ozet.YemekCeki.Id
                    kartAd = Pos_ekrani.Toplamlar.Ozet.YemekCeki.Ad
                Else
                    kartId = Sabitler.KullaniciKasasi
                    kartAd = Sabitler.SabitText.Nakit
                End If

                Dim ikinciKart As New Tahsilat With {.Id = 0, .KartId = kartId, .Ad = kartAd, .DovizAdAlacak = Sabitler.DovizAdId, .KurAlacak = 1, .Alacak = nakitTutar, .DovizAdBorc = Sabitler.DovizAdId, .YerelBorc = 0, .Borc = 0, .Indirim = toplamIndirim}
                lst.Add(ikinciKart)
                toplamIndirim = Nothing
            End If

        End If

        'Kredi Kartlarındaki toplamlar
        If CDec(_totalsEx.creditCardPayment.totalCount) > 0 Then
            ' One row per acquirer in the device's credit-card totals. The acquirer id is looked
            ' up in BankaAqDanId to find the linked card, and an unmapped acquirer (Id 0) falls
            ' back to the user's cash box.
            For f As Integer = 0 To Sabitler.Conv.CInt_(_totalsEx.creditCardPayment.totalCount, 0) - 1

                Dim acquireid As Integer = Sabitler.Conv.CInt_(_totalsEx.creditCardPayment.acquires(f).id, 0)
                Dim acquireTutar As Decimal = Sabitler.Conv.CDec_(_totalsEx.creditCardPayment.acquires(f).amount / 100, 0)
                Dim acquireIliskilikart As New AdId

                If Sabitler.BankaAqDanId.Contains(acquireid) Then
                    acquireIliskilikart = TryCast(Sabitler.BankaAqDanId(acquireid), AdId)
                End If

                Dim kartId As Long
                Dim kartAd As String
                If acquireIliskilikart.Id > 0 Then
                    kartId = acquireIliskilikart.Id
                    kartAd = acquireIliskilikart.Ad
                Else
                    kartId = Sabitler.KullaniciKasasi
                    kartAd = Sabitler.SabitText.Nakit
                End If


                Dim ikinciKart As New Tahsilat With {.Id = 0, .KartId = kartId, .Ad = kartAd, .DovizAdAlacak = Sabitler.DovizAdId, .KurAlacak = 1, .Alacak = acquireTutar, .DovizAdBorc = Sabitler.DovizAdId, .YerelBorc = 0, .Borc = 0, .Indirim = toplamIndirim}
                lst.Add(ikinciKart)
                toplamIndirim = Nothing
            Next
        End If

        If CDec(_totalsEx.mealCardPayment.totalCount) > 0 Then
            Dim kartTutar As Decimal = Sabitler.Conv.CDec_(_totalsEx.mealCardPayment.totalAmount / 100, 0)

            Dim kartId As Long = Pos_ekrani.Toplamlar.Ozet.YemekCeki.Id
            Dim kartAd As String = Pos_ekrani.Toplamlar.Ozet.YemekCeki.Ad

            Dim ikinciKart As New Tahsilat With {.Id = 0, .KartId = kartId, .Ad = kartAd, .DovizAdAlacak = Sabitler.DovizAdId, .KurAlacak = 1, .Alacak = kartTutar, .DovizAdBorc = Sabitler.DovizAdId, .YerelBorc = 0, .Borc = 0, .Indirim = toplamIndirim}
            lst.Add(ikinciKart)
            toplamIndirim = Nothing
        End If

        'Kredi
        If Pos_ekrani.Toplamlar.Ozet.Veresiye > 0 Then
            ' The credit-sale row comes from the screen totals and is added only when one exists.
            Dim kredi As Tahsilat = Pos_ekrani.Toplamlar.GetVeresiyeTahsilat()
            If Not IsNothing(kredi) Then lst.Add(kredi)
        End If

        ' Setting SetTahsilat once per row stores each collection after the old rows for this
        ' document are removed.
        Pos_ekrani.Toplamlar.DeleteToDataTahsilat(Pos_ekrani.Id)
        For Each sql As Tahsilat In lst
            Pos_ekrani.Toplamlar.SetTahsilat = sql
        Next

        Return Pos_ekrani.YazarKasaBelgesiniBitir(belge, False)
    End Function

#End Region 'Mali Fis

#Region "GetAdd Payment"
    ''' <summary>
    ''' Sends every non-negative screen line as a device sale item, with prices and discounts in
    ''' cents and quantity times 1000 as the multiplier. Negative lines are only summed into
    ''' satirEksiSatislar. The first failing item shows its error and stops the loop, leaving the
    ''' sale open for the caller.
    ''' </summary>
    Private Function _urunleriKasaSepetineEkle(ByRef satirEksiSatislar As Decimal) As Boolean
        Dim sira As UShort = 0
        For Each sat_ir As Satir In Pos_ekrani.urunlerPanel.Controls
            If sat_ir.Tutar >= 0 Then
                ' The unit price is the price times its multiplier plus the line's extras spread
                ' over the quantity. It is worked out once rounded and once unrounded so that a
                ' rounding difference can be detected below.
                Dim brimFiyat As Decimal = Sabitler.YuvarlaSatir(sat_ir.Fiyat * sat_ir.FiyatCarpani + (sat_ir.UruneklerininTutari + sat_ir.BirliketeSatilanlatTutari) / sat_ir.Miktar)
                Dim satirbrimFiyat As Decimal = sat_ir.Fiyat * sat_ir.FiyatCarpani + (sat_ir.UruneklerininTutari + sat_ir.BirliketeSatilanlatTutari) / sat_ir.Miktar
                Dim iskonto As Decimal = sat_ir.IskontoTutar + sat_ir.Promasyon
                Dim barcode As String = String.Empty
                Dim adi As String = Mid(sat_ir.AdLabel, 1, _adLenght)
                Dim miktar As Decimal = sat_ir.Miktar
                Dim miktarBirimi As Inpos.Unit = Inpos.Unit.InposUnitNone

                ' A zero price (a complimentary line) is sent at the pre-complimentary price with
                ' an equal discount, so the line nets to zero on the receipt.
                If brimFiyat = 0 Then
                    brimFiyat = sat_ir.IkramOncesiFiyat
                    iskonto = sat_ir.IkramOncesiFiyat
                    satirbrimFiyat = sat_ir.IkramOncesiFiyat
                End If

                ' Example: 3 pieces give 3000, and 1.5 kg gives 1500.
                Dim carpan = 1000 * miktar
                ' Kilogram is used when the barcode starts with a scale prefix or the quantity is
                ' not a whole number.
                If Sabitler.TeraziTartimBayragi.Contains(Mid(sat_ir.Barkod, 1, 2).ToString) OrElse miktar <> Sabitler.Conv.Clng_(miktar, 0) Then
                    miktarBirimi = Inpos.Unit.InposUnitKilogram
                End If

                ' The line is then sent as a single unit priced at the line total, so the
                ' multiplier is reset to one unit as well.
                ' The name gets a "quantityxname" prefix when the quantity is not 1.
                If brimFiyat <> satirbrimFiyat Then
                    brimFiyat = sat_ir.Tutar + iskonto
                    miktar = 1
                    carpan = 1000
                    If sat_ir.Miktar <> 1 Then
                        adi = "{0}{1}{2}"
                        adi = String.Format(adi, sat_ir.MiktarLabel, "x", sat_ir.AdLabel)
                    End If
                End If

                ' Name cleaning runs after the quantity prefix is added, so the prefix is cleaned
                ' as well.
                adi = Sabitler.TemizleKasa(adi, False)


                Dim bilgi_err As Inpos.InposExtError = Inpos.InposExtError.InposExtErrorNone
                Dim totals As Inpos.InposEcrSaleTotals = Nothing

                Dim satis As Inpos.InposEcrSaleItem

                satis.name = adi
                satis.unitPrice = CULng(brimFiyat * 100)
                satis.multiplier = CUInt(carpan)
                satis.discountRate = 0
                satis.discountAmount = CULng(iskonto * 100)
                ' The department is taken as a byte, and a non-numeric value falls back to section
                ' 0.
                satis.section = CByte(Sabitler.CInt_(sat_ir.Departman, 0))
                satis.unit = miktarBirimi
                bilgi_err = Inpos.InposExt.AddSaleItem(Me.timeout, satis, totals)

                If bilgi_err <> Inpos.InposExtError.InposExtErrorNone Then
                    ShowError(bilgi_err)
                    Return False
                End If

            Else
                satirEksiSatislar += Math.Abs(sat_ir.Tutar)
            End If
            sira += 1S
        Next
        Return True
    End Function

    ''' <summary>
    ''' Converts the amount to cents, so 12.34 is sent as 1234, and reports any device error through
    ''' ShowError.
    ''' </summary>
    Private Function AddPayment(ByVal paymetType As Inpos.PaymentType, ByVal tutar As Decimal) As Boolean
        Dim test_err As Inpos.InposExtError = Inpos.InposExt.AddPayment(paymetType, CULng(tutar * 100))
        If test_err <> Inpos.InposExtError.InposExtErrorNone Then
            ShowError(test_err)
            Return False
        End If
        Return True
    End Function

#End Region 'GetAdd Payment

#Region "Mali Raporlar"

    ''' <summary>
    ''' InitInpos runs first so the report goes to a paired, logged-in register with no open sale.
    ''' </summary>
    Public Sub XReport()
        InitInpos()
        Dim ret As Inpos.InposExtError = Inpos.InposExt.XReport()

        If ret <> Inpos.InposExtError.InposExtErrorNone Then
            ShowError(ret)
        End If
    End Sub

    Public Function ZReport() As Boolean
        InitInpos()
        Dim ret As Inpos.InposExtError = Inpos.InposExt.ZReport()

        If ret <> Inpos.InposExtError.InposExtErrorNone Then
            ShowError(ret)
            Return False
        Else
            Return True
        End If
    End Function


    ''' <summary>
    ''' Asks for fiscal-memory data for the z range z1 to z2 with a 12288-character response buffer
    ''' and a 50000 ms timeout; only the error code is acted on here.
    ''' </summary>
    Public Sub ZReportNo(ByVal z1 As UShort, ByVal z2 As UShort)
        InitInpos()

        Dim responseMessage As String = String.Empty
        Dim responseMessageLength As Integer = 12288
        Dim ret As Inpos.InposExtError = Inpos.InposExt.FMDataZNo(CType(10 * Me.timeout, UInteger), z1, z2, responseMessage, responseMessageLength)
        If ret <> Inpos.InposExtError.InposExtErrorNone Then
            ShowError(ret)
        End If
    End Sub

    ''' <summary>
    ''' Each date is formatted as year, month and day digits and parsed to an unsigned integer, the
    ''' form FMDataDate takes for the range.
    ''' </summary>
    Public Sub ZReportDate(ByVal startDate As Date, ByVal endDate As Date)
        InitInpos()

        Dim responseMessage As String = String.Empty
        Dim responseMessageLength As Integer = 12288
        Dim d1 As String = startDate.ToString("yyyMMdd")
        Dim d2 As String = endDate.ToString("yyyMMdd")

        Dim ret As Inpos.InposExtError = Inpos.InposExt.FMDataDate(CType(10 * Me.timeout, UInteger), UInteger.Parse(d1), UInteger.Parse(d2), responseMessage, responseMessageLength)
        If ret <> Inpos.InposExtError.InposExtErrorNone Then
            ShowError(ret)
        End If
    End Sub

#End Region 'Mali Raporlar

#Region "Kasa"

#Region "Connetion"
    ''' <summary>
    ''' Pairs when not yet paired; otherwise it probes the device with a 1000 ms timeout, and on a
    ''' connection error it closes, pairs again and forces a new login. A failed pairing does not
    ''' stop the login attempt. Any sale left open on the register is then cancelled.
    ''' </summary>
    Private Sub InitInpos()

        If Not _eslesti Then
            _esles()
        Else
            Dim possE As Inpos.InposExtError = Me._getEcrStateInfo(1000)
            If possE = Inpos.InposExtError.InposExtErrorConnection Then
                Inpos.InposExt.Close()
                _esles()
                KasiyerGirisiYapildi = False
            End If

        End If

        If Not KasiyerGirisiYapildi Then
            KasiyerGirisi()
        End If

        KasadaBekleyenFisVarsaIptalEt()
    End Sub

    ''' <summary>
    ''' Runs only when paired and logged in, and cancels a sale the register still reports as open
    ''' so that FisiBaslat and the reports start from a clean state.
    ''' </summary>
    Private Sub KasadaBekleyenFisVarsaIptalEt()
        If Me._eslesti AndAlso Me.KasiyerGirisiYapildi Then
            Dim xErcState As Inpos.InposEcrState = Inpos.InposEcrState.InposExtEcrStateNone
            Dim xSaleState As Inpos.InposEcrSaleState = Inpos.InposEcrSaleState.InposExtEcrSaleStateNone

            Inpos.InposExt.EcrSaleState(1500, xErcState, xSaleState)

            If xSaleState = Inpos.InposEcrSaleState.InposExtEcrSaleStateOpen Then
                Inpos.InposExt.CancelSale(timeout)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clearing both flags makes InitInpos redo pairing and login instead of only probing the
    ''' connection.
    ''' </summary>
    Private Sub _initInposRefresh()

        _eslesti = False
        KasiyerGirisiYapildi = False
        InitInpos()
    End Sub

    ''' <summary>
    ''' Tries Initialize up to five times and shows a message only after the fifth failure.
    ''' </summary>
    Private Function _esles() As Boolean
        For d As Integer = 1 To 5
            Dim bilgi_err As Inpos.InposExtError = Inpos.InposExt.Initialize(99668, Sabitler.YazarkasaSerino.ToUpper, Sabitler.YazarkasaIp.Replace(" ", ""), CUShort(Sabitler.YazarkasaPort), 700)
            If bilgi_err = Inpos.InposExtError.InposExtErrorNone Then
                _eslesti = True
                Return True
            Else
                If d = 5 Then
                    HataMesajiGoster(bilgi_err)
                End If
                _eslesti = False
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' A sale that has already started counts as a successful login. Up to five attempts are made,
    ''' and a message is shown only after the last one fails.
    ''' </summary>
    Public Function KasiyerGirisi() As Boolean
        For d As Integer = 1 To 5
            Dim bilgi_err As Inpos.InposExtError = Inpos.InposExt.Login(timeout)
            If bilgi_err = Inpos.InposExtError.InposExtErrorNone OrElse bilgi_err = Inpos.InposExtError.InposExtErrorSaleAlreadyStarted Then
                KasiyerGirisiYapildi = True
                Return True
            Else
                If d = 5 Then
                    HataMesajiGoster(bilgi_err)
                End If
                KasiyerGirisiYapildi = False
            End If
        Next
        Return False
    End Function

    Private Function FisiBaslat(belge As BelgeTipi) As Boolean

        ' The state is refreshed first, so that a sale still open on the device is cancelled
        ' before a new one starts; if that cancel fails, no sale is opened.
        _getEcrStateInfo()

        If _saleState = Inpos.InposEcrSaleState.InposExtEcrSaleStateNone OrElse FisSatirlariniIptalEt() Then
            ' A cancel document of type 0 at or above FisLimiti is switched to FATURA here. That
            ' changed type later makes _fisiBitir take the paper-invoice path.
            If belge.Iptal AndAlso belge.Tipi = 0 AndAlso Pos_ekrani.Toplamlar.GenelToplam >= Sabitler.FisLimiti Then
                belge.Tipi = BelgeTipi.Tip.FATURA
            End If

            Dim bilgi_err As Inpos.InposExtError

            Select Case belge.Tipi
                Case BelgeTipi.Tip.FATURA
                    bilgi_err = Inpos.InposExt.StartSaleWithInvoice(Me.timeout)
                    Exit Select
                Case BelgeTipi.Tip.E_ARSIV_ELEKTRONIK
                    bilgi_err = Inpos.InposExt.StartSaleWithInvoice(Me.timeout)
                    Exit Select
                Case BelgeTipi.Tip.E_ARSIV_KAGIT
                    bilgi_err = Inpos.InposExt.StartSaleWithInvoice(Me.timeout)
                    Exit Select
                Case BelgeTipi.Tip.E_FATURA
                    bilgi_err = Inpos.InposExt.StartSaleWithInvoice(Me.timeout)
                    Exit Select
                Case Else
                    bilgi_err = Inpos.InposExt.StartSale(Me.timeout)
                    Exit Select
            End Select

            ' On success the state is read again, so that _receipt and _totals describe the new
            ' sale.
            If bilgi_err = Inpos.InposExtError.InposExtErrorNone Then
                _getEcrStateInfo()
                Return True
            ElseIf bilgi_err = Inpos.InposExtError.InposExtErrorInvalidEcrState Then
                ' After cancelling on an invalid ECR state the function reaches its end without a
                ' Return, so it gives the Boolean default, False.
                FisSatirlariniIptalEt()
            Else
                ShowError(bilgi_err)
                Return False
            End If
        Else
            Return False
        End If


    End Function

    ''' <summary>
    ''' Zero means the default timeout is used. The call passes _saleState, _totals and _receipt for
    ''' the device to fill, and only its error code is returned.
    ''' </summary>
    Private Function _getEcrStateInfo(Optional tio As UInteger = 0) As Inpos.InposExtError

        If tio = 0 Then
            tio = Me.timeout
        End If
        Return Inpos.InposExt.SaleState(tio, _saleState, _totals, _receipt)
    End Function

    ''' <summary>
    ''' Each invoice type first waits up to 360000 ms for the register to ask for invoice data and
    ''' then sends it. Only the paper invoice sets an invoice number, taken from FisNumarasi with 1
    ''' as the fallback. Plain receipts skip straight to CheckEnd, and every path that succeeds ends
    ''' there.
    ''' </summary>
    Private Function _fisiBitir(belge As BelgeTipi) As Boolean
        Select Case belge.Tipi
            Case BelgeTipi.Tip.FATURA
                Dim bilgi_err As Inpos.InposExtError = Me.WaitInvoice(360000)
                If bilgi_err = Inpos.InposExtError.InposExtErrorNone Then
                    Dim test_err As New Inpos.InposInvoiceData
                    test_err.invoiceType = Inpos.InvoiceType.InposInvoiceTypePaper
                    test_err.invoiceNo = Sabitler.Conv.Clng_(belge.FisNumarasi, 1).ToString
                    If Not Me.EndInvoice(test_err, belge) Then
                        Return False
                    End If
                Else
                    ShowError(bilgi_err)
                    Return False
                End If
            Case BelgeTipi.Tip.E_ARSIV_KAGIT, BelgeTipi.Tip.E_ARSIV_ELEKTRONIK
                Dim test_err As Inpos.InposExtError = Me.WaitInvoice(360000)
                If test_err = Inpos.InposExtError.InposExtErrorNone Then
                    Dim f_err As New Inpos.InposInvoiceData
                    f_err.invoiceType = Inpos.InvoiceType.InposInvoiceTypeEArchive
                    If Not Me.EndInvoice(f_err, belge) Then
                        Return False
                    End If
                Else
                    ShowError(test_err)
                    Return False
                End If
            Case BelgeTipi.Tip.E_FATURA
                Dim test_err As Inpos.InposExtError = Me.WaitInvoice(360000)
                If test_err = Inpos.InposExtError.InposExtErrorNone Then
                    Dim f_err As New Inpos.InposInvoiceData
                    f_err.invoiceType = Inpos.InvoiceType.InposInvoiceTypeEInvoice
                    If Not Me.EndInvoice(f_err, belge) Then
                        Return False
                    End If
                Else
                    ShowError(test_err)
                    Return False
                End If
        End Select
        Return CheckEnd()
    End Function

    ''' <summary>
    ''' An empty tax number is replaced by the fixed eleven-digit value. That value, or any number
    ''' longer than 10 characters, is sent as TCKimlik, while shorter ones are sent as VergiKimlik.
    ''' For example, a 10-digit number is VergiKimlik and an 11-digit one is TCKimlik. The
    ''' document's VergiNumarasi is changed in place.
    ''' </summary>
    Private Function EndInvoice(data As Inpos.InposInvoiceData, belge As BelgeTipi) As Boolean
        If belge.VergiNumarasi.ExEmpty Then
            belge.VergiNumarasi = "11111111111"
        End If
        If belge.VergiNumarasi = "11111111111" OrElse belge.VergiNumarasi.Length > 10 Then
            data.noType = Inpos.CustomerNoType.InposCustomerTypeTCKimlik
        Else
            data.noType = Inpos.CustomerNoType.InposCustomerTypeVergiKimlik
        End If
        data.slipCount = 1
        data.printDeliveryNote = 1
        data.customerNo = belge.VergiNumarasi
        Dim test_err As Inpos.InposExtError = Inpos.InposExt.EndSaleWithInvoice(data)

        If test_err <> Inpos.InposExtError.InposExtErrorNone Then
            ShowError(test_err)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' After a successful cancel, the collection rows saved for this screen document are also
    ''' deleted, so no payments stay recorded for a receipt that was never finished.
    ''' </summary>
    Private Function FisSatirlariniIptalEt() As Boolean

        Dim test_err As Inpos.InposExtError = Inpos.InposExt.CancelSale(Me.timeout)

        If test_err <> Inpos.InposExtError.InposExtErrorNone Then
            ShowError(test_err)
            Return False
        Else
            Pos_ekrani.Toplamlar.DeleteToDataTahsilat(Pos_ekrani.Id)
            Return True
        End If

    End Function

    ''' <summary>
    ''' Polls once a second and takes 1000 ms from the budget on each round, so 360000 allows about
    ''' 360 polls. It returns None as soon as the register is in WaitInvoiceData, and Timeout when
    ''' less than 1000 ms remain. Any error from the state query ends the loop and is returned.
    ''' </summary>
    Private Function WaitInvoice(timeout_ms As Integer) As Inpos.InposExtError
        Dim bilgi_err As Inpos.InposExtError = Inpos.InposExtError.InposExtErrorNone
        Dim xErcState As Inpos.InposEcrState = Inpos.InposEcrState.InposExtEcrStateNone
        Dim xSaleState As Inpos.InposEcrSaleState = Inpos.InposEcrSaleState.InposExtEcrSaleStateNone

        Do While bilgi_err = Inpos.InposExtError.InposExtErrorNone
            System.Threading.Thread.Sleep(1000)
            If timeout_ms >= 1000 Then
                timeout_ms -= 1000
                bilgi_err = Inpos.InposExt.EcrSaleState(1500, xErcState, xSaleState)
                If bilgi_err = Inpos.InposExtError.InposExtErrorNone AndAlso Not IsNothing(xErcState) Then
                    If xErcState = Inpos.InposEcrState.InposExtEcrStateWaitInvoiceData Then
                        Return Inpos.InposExtError.InposExtErrorNone
                    End If
                    Continue Do
                End If
            Else
                Return Inpos.InposExtError.InposExtErrorTimeout
            End If
        Loop

        Return bilgi_err
    End Function

#End Region 'Connetion

#End Region 'Kasa

End Class
