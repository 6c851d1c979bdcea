' Drives a fiscal cash register through the GMP3Protocol library on behalf of the IKasa interface.
' It pairs with the device over a serial port, writes a sale receipt from the POS screen's rows,
' and takes meal-voucher, card and cash payments. It then reads the finished receipt's totals back
' into local tables. IKasa_Esles creates the protocol object that every other device call uses,
' and Fis, AyarlariYukle and Raporlar first re-pair when the device reports unpaired. Each step
' leaves its result code in the shared _status field, which callers read after a failed call to
' choose the dialog shown by HataGosterCiksinMi. Fis stores the receipt reference on the screen so
' that its next call can find and settle a receipt left open on the device, while the two
' callbacks write into fields that Fis polls or the screen displays.
Imports Arcelik.Okc
Imports Arcelik.Okc.External

''' <summary>
''' Fields such as _status and _referansNumarasi are shared by every method, so an instance holds
''' the state of a single sale at a time.
''' </summary>
Public Class BekoMain
    Implements IKasa

#Region "Değişkenler"
    ''' <summary>
    ''' Protocol object created in IKasa_Esles for the configured serial number; every instance call
    ''' below dereferences it, so pairing has to have run at least once.
    ''' </summary>
    Dim _beko As External.GMP3Protocol
    ''' <summary>
    ''' Last result code of a device call, where 0 is success throughout this class; after
    ''' IKasa_Esles returns False, callers check this value to decide whether to show MSG_ESLESME.
    ''' </summary>
    Dim _status As External.ARStatus
    ''' <summary>
    ''' Written by KrediOdemeDurumu when the card-payment callback fires; Fis seeds it with -9 and
    ''' polls until it changes.
    ''' </summary>
    Dim _callbackStatus As External.ARStatus
    ''' <summary>
    ''' Last terminal status delivered to KasaBaglandiDurumu.
    ''' </summary>
    Dim _callbackTerminalStatus As External.TerminalStatus
    ''' <summary>
    ''' Reference number of the receipt being worked on: loaded from the screen for recovery,
    ''' replaced by the beginSaleReceipt result, and reset to 0 in the Finally of Fis.
    ''' </summary>
    Dim _referansNumarasi As Integer
    ''' <summary>
    ''' Delegates handed to the library are kept in fields so they stay referenced for as long as
    ''' the device may invoke them.
    ''' </summary>
    Dim _callbackKrediKarti As External.GMP3Protocol.OnPaymentDetailedResultCallback
    Dim _cbTerminalStatus As External.GMP3Protocol.onDeviceStatusChangedCallback
#End Region

#Region "MESAJLAR EKRANINDA GÖSTERİLECEKLER"

    ''' <summary>
    ''' Dialog texts use the tag markup understood by the message forms (size, color, b, br);
    ''' constants that contain {0} are completed with String.Format before display.
    ''' </summary>
    Private Const MSG_ESLESME As String = "<size=12>Kasa ile esleşme yapılamıyor <br>" & _
                                         "<b>lütfen <color=#ff0000>kasa bağlantısını</color> sağladıktan <br>" & _
                                         "<color=#ff0000><size=20><color=yellow>SONRA</color></size></color></b><br> yeniden deneyiniz</size>"
    ''' <summary>
    ''' {0} is not formatted in this class; Sor passes this text together with a second text, which
    ''' goes to Sabitler.SorSoru as its third argument.
    ''' </summary>
    Private Const MSG_TEKRAR As String = "<size=12>{0}<br>" & _
                                         "<b>lütfen <color=#ff0000>kasa bağlantısını</color> KONTROL ettikten <br>" & _
                                         "<color=#ff0000><size=20><color=yellow>SONRA</color></size></color></b><br> bu ekranı cevaplayınız</size>"

    Private Const MSG_FIS_BASLATILAMADI As String = "Fiş başlatılamadı <br>" & _
                                                    "<b>Kasa bağlantılarınızı<br>" & _
                                                    "<color=#ff0000>KONTROL</color> ediniz</b><br>{0}"

    Private Const MSG_FIS_KAPANMAMIS = "<size=14>Kasadaki fiş kapanmamış <br>" & _
                                    "<b>Kasayı yeniden başlatarak <br>" & _
                                    "<color=#ff0000>FİŞİ kasa üzerinden tamaladıktan <br>" & _
                                    "<size=20><color=yellow>SONRA</color></size><br>" & _
                                    "Bu ekranı kapatınız</color></b></size>"

    ''' <summary>
    ''' {0} receives the receipt status code, 4 or 5, of the recovered receipt whose total did not
    ''' match the screen.
    ''' </summary>
    Private Const MSG_FIS_TUTARI_FARKLI As String = "Kasadaki fiş tutarı farklı <br>" & _
                                                    "<b>Fişe SONRADAN eklediğiniz ürünleri<br>" & _
                                                    "<color=#ff0000>FİŞTEN ÇIKARINIZ</color></b>{0}"

    ''' <summary>
    ''' {0} receives a number from 1 to 6 that identifies which add-item step in Fis failed.
    ''' </summary>
    Private Const MSG_URUN_EKLENEMEDI = "Ürün eklenemedi <color=#ff0000>Yeniden deneyiniz</color>{0}"
    ''' <summary>
    ''' Asked when the screen holds more than 60 rows, the same limit the text states.
    ''' </summary>
    Private Const MSG_SOR_DEPARTMAN_SATISI = "<size=24><color=yellow>Beko</color></size> yazarkasalarda fiş satır sayısı 60 ile sınırlıdır<br>" &
                                             "Bu fişi <size=20><color=yellow>departman</color> fişi</size> olarak bitirmek istermisiniz ?"
    Private Const MSG_SEPET_OLUSTURULAMADI As String = "Sepet oluşturulamadı <color=#ff0000>Yeniden deneyiniz </color>"
    Private Const MSG_ALT_INDIRIM_YAPILAMADI As String = "Alt indirim <color=#ff0000>yapılamadı</color>"
    Private Const MSG_YEMEK_CEKI_TAHSILATI_ALINAMADI As String = "Yemek çeki TAHSİLATI <color=#ff0000>yapılamadı</color>"
    Private Const MSG_KREDI_KARTI_TAHSILATI_ALINAMADI As String = "Kredi kartı TASİLATI <color=#ff0000>yapılamadı</color>"
    Private Const MSG_NAKIT_TAHSİLAT_ALINAMADI As String = "Nakit TASİLAT <color=#ff0000>yapılamadı</color>"
    Private Const MSG_URUNLER_KASAYA_YAZILAMADI As String = "Ürünler yazılamadı <color=#ff0000>Yeniden deneyiniz</color>"

    Private Const MSG_KASADAN_FIS_BILGISI_ALINAMIYOR As String = "<size=10>Kasadan bilgi alınamıyor <br>" & _
                                           "<b>lütfen <color=#ff0000>kasa bağlantısını</color> sağladıktan <br>" & _
                                           "<color=#ff0000><size=20><color=yellow>SONRA</color></size></color></b><br> bu ekranı kapatınız</size>"
    Private Const MSG_BELGE_TAHSILATI_TAMAMLANAMADI As String = "<size=14>Kasadaki fiş TAHSİLATI tamamlanamadı <br>" & _
                                    "<b>Kasayı yeniden başlatarak <br>" & _
                                    "<color=#ff0000>FİŞİ kasa üzerinden tamaladıktan <br>" & _
                                    "<size=20><color=yellow>SONRA</color></size><br>" & _
                                    "Bu ekranı kapatınız</color></b></size>"
    Private Const MSG_KASA_TAHSILAT_ALAMDI As String = "Kasa TAHSİLAT <color=#ff0000>yapamadı</color>"
    Private Const MSG_BELGE_BASLATILAMDI As String = "Belge <color=ff0000>Fatura/Fiş</color> başlatılamadı"

#End Region

#Region "Fonksiyonlar"

    ''' <summary>
    ''' Pairs in a fixed order. It constructs the protocol object, registers the device, registers
    ''' "COM" plus the configured port, starts the service, then waits for pairing with 90 passed as
    ''' the limit. Each step stops with False on a nonzero status and leaves that status in _status;
    ''' addSerialPort also accepts -1031. An exception returns False without resetting _status. The
    ''' splash opened here is closed in the Finally on every path.
    ''' </summary>
    Private Function IKasa_Esles() As Boolean Implements IKasa.Esles
        Try
            SplashScreenManagerr.OpenSplashScreen()
            SplashScreenManagerr.SetDescriptionSplashScreen("Kasa ile eşleşiliyor")
            _beko = New External.GMP3Protocol(Sabitler.YazarkasaSerino)
            _status = External.GMP3Protocol.addDevice(Sabitler.YazarkasaSerino)
            If _status <> 0 Then
                Return False
            End If
            _status = External.GMP3Protocol.addSerialPort("COM" & Sabitler.YazarkasaPort.ToString)
            If _status <> 0 AndAlso _status <> -1031 Then
                Return False
            End If
            _status = External.GMP3Protocol.startService
            If _status <> 0 Then
                Return False
            End If
            _status = _beko.waitForDevicePaired(90)
            If _status <> 0 Then
                Return False
            End If
            ' The result is stored but not checked; section VAT caching is turned off and the
            ' callbacks are attached only once pairing has succeeded.
            _status = _beko.disableSectionVatCache

            _callbackKrediKarti = AddressOf KrediOdemeDurumu
            _cbTerminalStatus = AddressOf KasaBaglandiDurumu
            _beko.setDeviceStatusChangedCb(_cbTerminalStatus)

            Return True
        Catch ex As Exception
            Return False
        Finally
            SplashScreenManagerr.CloseSplashScreen()
        End Try
    End Function

    ''' <summary>
    ''' Asks the user and re-runs IKasa_Esles until the device reports paired. Declining the first
    ''' question ends the loop and returns the current pairing state. If pairing fails with a
    ''' nonzero status and the user declines the follow-up question, Exit Function returns the
    ''' default False. If the device is already paired, the method returns True without asking
    ''' anything.
    ''' </summary>
    Private Function YenidenEsles() As Boolean
        Do While _beko.isDevicePaired() = False
            If Sor(String.Format(MSG_ESLESME & "<br><br>{0}", _beko.getLastError), "") Then
                If IKasa_Esles() = False Then
                    If _status <> 0 Then
                        If Sor(String.Format(MSG_ESLESME & "<br><br>{0}", _beko.getLastError), "") Then
                            ' Accepting the follow-up goes back to the loop test, which asks the
                            ' first question again while the device is still unpaired.
                            Continue Do
                        End If
                        Exit Function
                    End If
                End If
            Else
                Exit Do
            End If
        Loop
        Return _beko.isDevicePaired
    End Function

    ''' <summary>
    ''' Writes the current screen sale to the device as one receipt and reports whether it
    ''' completed. It ensures pairing and settles any receipt left by an earlier call, then obtains
    ''' a new reference and sends invoice information if needed. Next it fills and prints the
    ''' basket, applies the subtotal discount, takes the payments and reads the receipt back to
    ''' finish the sale on the screen. The Finally resets the reference, closes the splash and
    ''' re-enables the screen on every exit, including early returns.
    ''' </summary>
    Public Function Fis(belgeTipi As BelgeTipi) As Boolean
        ' Set to True only in department mode and passed to YazarKasaBelgesiniBitir; it stays
        ' False on the recovery paths.
        Dim puanlariKasadaGoster As Boolean = False
        Try
            ' The screen stays disabled for the whole call, so its rows and totals cannot change
            ' while they are being written to the device.
            Pos_ekrani.Enabled = False
            SplashScreenManagerr.OpenSplashScreen()
            ' A failed IKasa_Esles stops here only when _status is nonzero; otherwise the instance
            ' pairing check below decides between continuing and MSG_ESLESME.
            If GMP3Protocol.isDevicePaired(Sabitler.YazarkasaSerino) = False Then
                SplashScreenManagerr.SetDescriptionSplashScreen("Kaşa ile eşleşiliyor")
                If IKasa_Esles() = False Then
                    If _status <> 0 Then
                        HataGosterCiksinMi(MSG_ESLESME, _status)
                        Return False
                    End If
                End If
            End If
            If _beko.isDevicePaired Then
                ' A positive reference on the screen means an earlier call left a receipt on the
                ' device, and its status decides whether that receipt is discarded, finished
                ' locally, or simply forgotten.
                _referansNumarasi = Sabitler.CInt_(Pos_ekrani.Refnumber)
                If _referansNumarasi > 0 Then
                    SplashScreenManagerr.SetDescriptionSplashScreen("Tamamlanamayan fiş kotrol ediliyor")
                    Dim rs = New External.ReceiptStatus()
                    _status = _beko.queryReceiptStatus(_referansNumarasi, rs)
                    If _status = 0 Then
                        Select Case rs.statusCode
                            Case 0, 1 ' baslamamıssa
                                ' Nothing was printed, so the basket is only emptied and dropped,
                                ' and a fresh receipt is started further down.
                                _beko.clearBasket(_referansNumarasi)
                                _beko.destroyBasket(_referansNumarasi)
                                _referansNumarasi = 0
                            Case 3 ' iptal edilmişse
                                ' A voided receipt is closed with printReceiptVoid before its
                                ' basket is dropped.
                                _beko.printReceiptVoid()
                                _beko.clearBasket(_referansNumarasi)
                                _beko.destroyBasket(_referansNumarasi)
                                _referansNumarasi = 0
                            Case 4 ' başlatılmış
                                ' An open receipt needs the user to act on the device. After
                                ' re-pairing, its net total is compared with the screen total, and
                                ' only an exact match finishes the sale locally without starting a
                                ' new receipt; for example, 45.5 against 45.5 finishes the sale,
                                ' while 45.5 against 47 shows MSG_FIS_TUTARI_FARKLI with 4.
                                HataGosterCiksinMi(MSG_FIS_KAPANMAMIS)
                                If YenidenEsles() = False Then
                                    Return False
                                End If
                                Dim srd = New External.SaleReceiptDetails
                                _beko.getSaleReceiptDetails(_referansNumarasi, srd)
                                If srd.net_total.Equals(Pos_ekrani.Toplamlar.GetFisTotalDouble) Then
                                    Pos_ekrani.YazarKasaBelgesiniBitir(belgeTipi, puanlariKasadaGoster)
                                    _beko.clearBasket(_referansNumarasi)
                                    _beko.destroyBasket(_referansNumarasi)
                                    Return True
                                Else
                                    HataGosterCiksinMi(String.Format(MSG_FIS_TUTARI_FARKLI, 4))
                                    Return False
                                End If

                            ' Settled the same way as status 4, but without the prompt or
                            ' re-pairing first.
                            Case 5 ' tahsilat başlamış
                                Dim srd = New External.SaleReceiptDetails
                                _beko.getSaleReceiptDetails(_referansNumarasi, srd)
                                If srd.net_total.Equals(Pos_ekrani.Toplamlar.GetFisTotalDouble) Then
                                    Pos_ekrani.YazarKasaBelgesiniBitir(belgeTipi, puanlariKasadaGoster)
                                    _beko.clearBasket(_referansNumarasi)
                                    _beko.destroyBasket(_referansNumarasi)
                                    Return True
                                Else
                                    HataGosterCiksinMi(String.Format(MSG_FIS_TUTARI_FARKLI, 5))
                                    Return False
                                End If

                            Case 6 ' bitmişse
                                ' A finished receipt needs no action; the reference is dropped and
                                ' a new receipt begins.
                                _referansNumarasi = 0
                        End Select

                    Else
                        ' When the status query itself fails, the old receipt is voided and its
                        ' basket discarded before a new one is started.
                        _status = _beko.printReceiptVoid()
                        _beko.clearBasket(_referansNumarasi)
                        _beko.destroyBasket(_referansNumarasi)
                        _referansNumarasi = 0
                    End If
                End If

                ' GetRefNumber leaves either a positive new reference or a non-positive result,
                ' which strerror below reads as an error code.
                GetRefNumber()

                If _referansNumarasi <= 0 Then
                    HataGosterCiksinMi(String.Format(MSG_FIS_BASLATILAMADI, _beko.strerror(_referansNumarasi)))
                    Return False
                End If
                ' The new reference is stored on the screen, which the recovery block above reads
                ' on the next call, and in this screen's POS_GECICI row.
                Pos_ekrani.Refnumber = Sabitler.CUInt64_(_referansNumarasi)
                Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET REFNUMBER=" & _referansNumarasi & " WHERE ID=" & Pos_ekrani.Id, True)
                ' For a normal sale the summary is cleared before its meal-voucher amount is read
                ' next; a void document keeps its existing summary.
                If belgeTipi.Iptal = False Then
                    Pos_ekrani.Toplamlar.Ozet = Nothing
                End If
                _status = 0
                ' Invoice and e-document information is sent only when there is no meal-voucher
                ' amount; with a voucher, _status stays 0 and a plain receipt follows.
                If Pos_ekrani.Toplamlar.Ozet.YemekCeki.Tutar.Equals(0) Then
                    Select Case belgeTipi.Tipi
                        Case BelgeTipi.Tip.Fatura
                            _status = _beko.billInfoReceipt(belgeTipi.VergiNumarasi, belgeTipi.SeriNo & " ", Sabitler.CInt_(belgeTipi.FisNumarasi))
                        Case BelgeTipi.Tip.E_FATURA
                            _status = _beko.e_BillInfoReceipt(belgeTipi.VergiNumarasi, External.dispatchSelection.All)
                        Case BelgeTipi.Tip.E_ARSIV_KAGIT, BelgeTipi.Tip.E_ARSIV_ELEKTRONIK
                            _status = _beko.e_ArchiveInfoReceipt(belgeTipi.VergiNumarasi, External.dispatchSelection.All)
                    End Select

                End If
                If _status = 0 Then
                    SplashScreenManagerr.SetDescriptionSplashScreen("Fiş başlatılıyor")
                    Dim puanIndirimi As Decimal = 0
                    Dim butunToplam As Decimal = Pos_ekrani.Toplamlar.GetPuanTotal
                    ' Any basket already under the new reference is emptied and destroyed before a
                    ' fresh one is created for it.
                    _beko.clearBasket(_referansNumarasi)
                    _beko.destroyBasket(_referansNumarasi)
                    _status = _beko.createBasket(_referansNumarasi)
                    If _status = 0 Then
                        SplashScreenManagerr.SetDescriptionSplashScreen("Ürünler kasaya yazılıyor")
                        ' sirano becomes each item's PLU and counts 0, 1, 2 and so on over the
                        ' rows that are actually sent.
                        Dim sirano As Integer = -1
                        ' Itemized mode runs only when permanent department selling is off and the
                        ' screen has at most 60 rows; otherwise the rows are summed per
                        ' department.
                        If Sabitler.DevamliDepartmanSat = False AndAlso Pos_ekrani.urunlerPanel.Controls.Count <= 60 Then
                            For Each r As Satir In Pos_ekrani.urunlerPanel.Controls
                                ' Rows with a negative Tutar are never sent as items; their
                                ' absolute values collect in puanIndirimi and come back as part of
                                ' the subtotal discount.
                                If r.Tutar >= 0 Then
                                    sirano += 1
                                    Dim itmx = New External.Item
                                    ' einaSatir is the unit price including add-on and bundled
                                    ' amounts spread over the quantity, passed through
                                    ' Sabitler.YuvarlaSatir; einaSingleUnit is the same value
                                    ' without that call.
                                    Dim einaSatir As Double = Convert.ToDouble(Sabitler.YuvarlaSatir(((r.Fiyat * r.FiyatCarpani) + ((r.UruneklerininTutari + r.BirliketeSatilanlatTutari) / r.Miktar))))
                                    Dim einaSingleUnit As Decimal = (r.Fiyat * r.FiyatCarpani) + ((r.UruneklerininTutari + r.BirliketeSatilanlatTutari) / r.Miktar)
                                    ' The plain description is cut to 21 characters, but the
                                    ' quantity-prefixed form built below is not cut.
                                    Dim itmxdscr = Mid(r.AdLabel, 1, 21)
                                    Dim iskProms As Double = Convert.ToDouble((r.IskontoTutar + r.Promasyon))
                                    ' eğer yazıcaz bilgilendirme tarzında fişi bir adet halinde yazdıralım
                                    Dim itmPrc As Double = Convert.ToDouble(r.Miktar)
                                    ' When the two values agree, the row is sent as one unit
                                    ' priced at its line total plus its discounts. For example,
                                    ' unit 10, Miktar 3, Tutar 30 and no discount gives qty 1,
                                    ' price 30 and the name MiktarLabel & "X" & AdLabel. When they
                                    ' differ, Miktar and the YuvarlaSatir unit price are sent
                                    ' instead.
                                    If einaSatir = Convert.ToDouble(einaSingleUnit) Then
                                        einaSatir = Convert.ToDouble(r.Tutar) + iskProms
                                        itmPrc = 1
                                        If r.Miktar <> 1 Then
                                            itmxdscr = "{0}{1}{2}"
                                            itmxdscr = String.Format(itmxdscr, r.MiktarLabel, "X", r.AdLabel)
                                        End If
                                    End If
                                    itmx.descr = Sabitler.Turkcelestir(itmxdscr)
                                    itmx.plu = sirano
                                    itmx.qty = itmPrc
                                    itmx.price = einaSatir
                                    itmx.section = Sabitler.CInt_(r.Departman)

                                    ' A row with a discount or promotion is added, printed and
                                    ' discounted on its own, and the basket is then cleared so the
                                    ' later printProductItems call prints only the rows without
                                    ' discounts. Failures of the add, print and adjustment steps
                                    ' are reported as steps 3, 2 and 1.
                                    If iskProms > 0 Then
                                        _status = _beko.addItem2Basket(_referansNumarasi, itmx)
                                        If _status = 0 Then
                                            _status = _beko.printProductItems(_referansNumarasi)
                                            If _status = 0 Then
                                                _status = _beko.receiptAdjustment("İndirim", External.AdjustmentMode.RECEIPT_ADJUSTMENT_MODE_FLAT_RATE,
                                                                                  External.AdjustmentType.DISCOUNT, iskProms, _referansNumarasi)
                                                If _status = 0 Then
                                                    _status = _beko.clearBasket(_referansNumarasi)
                                                Else
                                                    HataGosterCiksinMi(String.Format(MSG_URUN_EKLENEMEDI, 1), _status)
                                                    Return False
                                                End If
                                            Else
                                                HataGosterCiksinMi(String.Format(MSG_URUN_EKLENEMEDI, 2), _status)
                                                Return False
                                            End If
                                        Else
                                            HataGosterCiksinMi(String.Format(MSG_URUN_EKLENEMEDI, 3), _status)
                                            Return False
                                        End If
                                    Else
                                        _status = _beko.addItem2Basket(_referansNumarasi, itmx)
                                        If _status <> 0 Then
                                            HataGosterCiksinMi(String.Format(MSG_URUN_EKLENEMEDI, 4), _status)
                                            Return False
                                        End If
                                    End If
                                    ' Catches a failing clearBasket from the discounted-row
                                    ' branch, reported as step 5.
                                    If _status <> 0 Then
                                        HataGosterCiksinMi(String.Format(MSG_URUN_EKLENEMEDI, 5), _status)
                                        Return False
                                    End If
                                Else
                                    puanIndirimi += Math.Abs(r.Tutar)
                                End If
                            Next
                        Else
                            ' beko yazarkasalarda fiş limiti olduğundan dolayı
                            ' departman satış yapılması isteniyor
                            If Sabitler.DevamliDepartmanSat = False Then
                                ' The user is asked only when the switch to departments came from
                                ' the 60-row limit; declining ends the sale before anything is
                                ' printed.
                                If Sabitler.SorSoru(MSG_SOR_DEPARTMAN_SATISI, "DİKKAT", "", False, False, True) = False Then
                                    Return False
                                End If
                            End If
                            ' Tells YazarKasaBelgesiniBitir that the receipt was written in
                            ' department mode.
                            puanlariKasadaGoster = True
                            ' Sums Tutar per Departman over all rows, negative rows included, so
                            ' point lines lower their own department's total instead of feeding
                            ' puanIndirimi. For example, rows of 20 and 5 in department 1 and -3
                            ' in department 2 send department 1 as 25 and skip department 2.
                            Dim departmandekiUrunler As New Hashtable
                            For Each rt As Satir In Pos_ekrani.urunlerPanel.Controls
                                If departmandekiUrunler.Contains(rt.Departman) = False Then
                                    departmandekiUrunler.Add(rt.Departman, rt.Tutar)
                                Else
                                    ' var olan departman veya ilk defa mı
                                    Dim departmanToplami = Sabitler.CDec_(departmandekiUrunler(rt.Departman))
                                    departmanToplami = departmanToplami + rt.Tutar
                                    departmandekiUrunler(rt.Departman) = departmanToplami
                                End If
                            Next
                            ' Every department line uses PLU 0 and the same Item object, refilled
                            ' before each addItem2Basket call; departments with a total of zero or
                            ' less are left out.
                            sirano += 1
                            Dim itmx = New External.Item
                            For Each itm As DictionaryEntry In departmandekiUrunler
                                If Sabitler.CDbl_(itm.Value, 0) > 0 Then
                                    itmx.descr = "Kısım " & itm.Key.ToString
                                    itmx.plu = sirano
                                    itmx.qty = 1
                                    itmx.price = Sabitler.CDbl_(itm.Value, 0)
                                    itmx.section = Sabitler.CInt_(itm.Key)
                                    _status = _beko.addItem2Basket(_referansNumarasi, itmx)
                                    If _status <> 0 Then
                                        HataGosterCiksinMi(String.Format(MSG_URUN_EKLENEMEDI, 6), _status)
                                        Return False
                                    End If
                                End If
                            Next
                        End If
                    Else
                        HataGosterCiksinMi(MSG_SEPET_OLUSTURULAMADI, _status)
                        Return False
                    End If

                    ' After itemized mode in which every row carried a discount, the basket is
                    ' already empty, so the print is skipped and _status keeps the last step's
                    ' value.
                    If _beko.isBasketEmpty(_referansNumarasi) = False Then
                        _status = _beko.printProductItems(_referansNumarasi)
                    End If

                    If _status = 0 Then
                        ' iptal fişse entegrasyon aşamasına geçme
                        If belgeTipi.Iptal Then
                            _beko.printReceiptVoid()
                            Return True
                        End If
                        ' The subtotal discount sums the customer discount, the payment discount,
                        ' the negative-row amounts and the point total; for 5, 0, 3 and 2 the
                        ' device takes a flat 10 off the subtotal.
                        Dim altToplam As Decimal = (Pos_ekrani.Toplamlar.CariIndirimTutari + Pos_ekrani.Toplamlar.GetTahsilatIndirimiTotal + puanIndirimi + Pos_ekrani.Toplamlar.GetPuanTotal)
                        ' burada artık kasadaki endt değeri ile görüyoruz
                        ' indirimi düşerek
                        If altToplam > 0 Then
                            _status = _beko.receiptAdjustment("İndirim", External.AdjustmentMode.RECEIPT_ADJUSTMENT_MODE_FLAT_RATE,
                                                              External.AdjustmentType.SUBTOTAL_DISCOUNT, altToplam, _referansNumarasi)
                            If _status <> 0 Then
                                HataGosterCiksinMi(MSG_ALT_INDIRIM_YAPILAMADI, _status)
                                _beko.printReceiptVoid()
                                Return False
                            End If
                        End If
                        ' The call number is printed at the bottom right only when this setting is
                        ' on.
                        If Sabitler.TahsilattanSonraKasayaYaz Then
                            _status = _beko.printInfoLines(InfoLineLocation.InfoLocationBtmRight, InfoLineStyle.RNormalLine, Sabitler.Turkcelestir("Çağrıno: " & belgeTipi.GunNo))
                        End If
                        ' A meal-voucher sale is paid with a single paymentItem of the voucher
                        ' amount; card and cash payments are taken only when there is no voucher.
                        If Pos_ekrani.Toplamlar.Ozet.YemekCeki.Tutar > 0 Then
                            SplashScreenManagerr.SetDescriptionSplashScreen("Yemek çeki tahsilatı alınıyor")
                            _status = _beko.paymentItem("YEMEK ÇEKİ", External.PaymentType.PAYMENT_MOTIV_MEALS, External.CurrencyID.VAKID_TL, _referansNumarasi, Pos_ekrani.Toplamlar.Ozet.YemekCeki.Tutar)
                            If _status <> 0 Then
                                HataGosterCiksinMi(MSG_YEMEK_CEKI_TAHSILATI_ALINAMADI, _status)
                                _beko.printReceiptVoid()
                                Return False
                            End If
                        Else
                            ' Card payments are taken one after another; the label lets the same
                            ' amount be sent again after a prompt or after re-pairing.
                            For Each tkKk As TahsilatBilgi In Pos_ekrani.Toplamlar.Ozet.KrediKartlari
                                SplashScreenManagerr.SetDescriptionSplashScreen("Kredi kartı tahsilatı alınıyor")
yenidendene:
                                _status = _beko.paymentItemCreditDetailed("KREDİ", External.CurrencyID.VAKID_TL, _referansNumarasi,
                                                                           _callbackKrediKarti, tkKk.Tutar)
                                If _status = 0 Then
                                    ' -9 marks that no answer has arrived yet. The loop ends when
                                    ' the callback stores another value, or when the receipt
                                    ' reports status 4 or 5, which is taken as success.
                                    _callbackStatus = -9
                                    Do While _callbackStatus = -9
                                        Dim rs = New External.ReceiptStatus
                                        If _beko.queryReceiptStatus(_referansNumarasi, rs) = 0 Then
                                            If rs.statusCode = 5 OrElse rs.statusCode = 4 Then
                                                _callbackStatus = 0
                                            End If
                                        End If
                                    Loop
                                    If _callbackStatus <> 0 Then
                                        ' Only -1112 offers a retry; any other callback result, or
                                        ' a declined retry, voids the receipt.
                                        If _callbackStatus = -1112 Then
                                            If Sor(MSG_TEKRAR, MSG_KREDI_KARTI_TAHSILATI_ALINAMADI) Then
                                                GoTo yenidendene
                                            End If
                                        End If
                                        HataGosterCiksinMi(MSG_KREDI_KARTI_TAHSILATI_ALINAMADI, _callbackStatus)
                                        _beko.printReceiptVoid()
                                        Return False
                                    End If

                                Else
                                    ' A direct failure of -1060 or -1061 leads to re-pairing and
                                    ' sending the payment again, -1112 leads to a question to the
                                    ' user, and any other code voids the receipt.
                                    If _status = -1060 OrElse _status = -1061 Then
                                        If YenidenEsles() Then
                                            GoTo yenidendene
                                        Else
                                            HataGosterCiksinMi(MSG_KREDI_KARTI_TAHSILATI_ALINAMADI, _status)
                                            _beko.printReceiptVoid()
                                            Return False
                                        End If
                                    End If
                                    If _status = -1112 Then
                                        If Sor(MSG_TEKRAR, MSG_KREDI_KARTI_TAHSILATI_ALINAMADI) Then
                                            GoTo yenidendene
                                        Else
                                            HataGosterCiksinMi(MSG_KREDI_KARTI_TAHSILATI_ALINAMADI, _status)
                                            _beko.printReceiptVoid()
                                            Return False
                                        End If
                                    End If
                                    HataGosterCiksinMi(MSG_KREDI_KARTI_TAHSILATI_ALINAMADI, _status)
                                    _beko.printReceiptVoid()
                                    Return False
                                End If
                            Next
                            ' The amount sent is the summary's cash amount, unless the tendered
                            ' belgeTipi.Para is larger than both that amount and the sale total;
                            ' with Nakit 40, Tutar 40 and Para 50, the value 50 is sent.
                            Dim nt As Decimal = Pos_ekrani.Toplamlar.Ozet.Nakit
                            If belgeTipi.Para > nt And belgeTipi.Para > Pos_ekrani.Toplamlar.Tutar Then
                                nt = belgeTipi.Para
                            End If
                            If nt > 0 Then
                                SplashScreenManagerr.SetDescriptionSplashScreen("Nakit tahsilat alınıyor")
nakitdene:
                                _status = _beko.paymentItem("NAKIT", External.PaymentType.PAYMENT_MOTIV_CASH, External.CurrencyID.VAKID_TL, _referansNumarasi, nt)
                                ' A failed cash call still counts as success if the receipt
                                ' already reports status 5.
                                If _status <> 0 Then
                                    Dim rs = New ReceiptStatus
                                    If _beko.queryReceiptStatus(_referansNumarasi, rs) = 0 Then
                                        If rs.statusCode = 5 Then
                                            _status = 0
                                            GoTo nakitbitti
                                        End If
                                    End If
                                Else
                                    GoTo nakitbitti
                                End If
                                ' For other codes, -9 sends the cash again at once, -1112 asks the
                                ' user, and -1060 or -1061 re-pair. If re-pairing fails, the cash
                                ' is sent again anyway while Ozet.Kredi is positive and the
                                ' receipt is voided otherwise. Any other code voids the receipt.
                                If _status = -9 Then
                                    GoTo nakitdene
                                Else
                                    If _status = -1112 Then
                                        If Sor(MSG_TEKRAR, MSG_NAKIT_TAHSİLAT_ALINAMADI) Then
                                            GoTo nakitdene
                                        Else
                                            HataGosterCiksinMi(MSG_NAKIT_TAHSİLAT_ALINAMADI, _status)
                                            _beko.printReceiptVoid()
                                            Return False
                                        End If
                                    End If
                                    If _status = -1060 OrElse _status = -1061 Then
                                        If YenidenEsles() Then
                                            GoTo nakitdene
                                        Else
                                            If Pos_ekrani.Toplamlar.Ozet.Kredi <= 0 Then
                                                HataGosterCiksinMi(MSG_NAKIT_TAHSİLAT_ALINAMADI, _status)
                                                _beko.printReceiptVoid()
                                                Return False
                                            End If
                                            GoTo nakitdene
                                        End If
                                    Else
                                        HataGosterCiksinMi(MSG_NAKIT_TAHSİLAT_ALINAMADI, _status)
                                        _beko.printReceiptVoid()
                                        Return False
                                    End If
                                End If
nakitbitti:
                            End If
                        End If
                        ' With the payments done, the receipt details are read back. A failure
                        ' shows a dialog or re-pairs depending on its code, then enters a retry
                        ' loop. That loop ends on success, when the user declines, or on -4, which
                        ' ends the sale with MSG_BELGE_TAHSILATI_TAMAMLANAMADI.
                        If _status = 0 Then
                            SplashScreenManagerr.SetDescriptionSplashScreen("Tahsilat bilgileri kasadan alınıyor")
                            Dim sdt = New External.SaleReceiptDetails
                            _status = GetSaleReceiptDetails(sdt)
                            If _status <> 0 Then
                                If _status = -1112 Then
                                    HataGosterCiksinMi(MSG_KASADAN_FIS_BILGISI_ALINAMIYOR, _status)
                                Else
                                    If _status = -1060 OrElse _status = -1061 Then
                                        YenidenEsles()
                                    End If
                                End If
                                ' YenidenEsles returns True at once while the device is paired, so
                                ' the retry loop runs even when the first failure had nothing to
                                ' do with pairing.
                                If YenidenEsles() Then
                                    Do
                                        _status = GetSaleReceiptDetails(sdt)
                                        If _status = -4 Then
                                            HataGosterCiksinMi(MSG_BELGE_TAHSILATI_TAMAMLANAMADI, _status)
                                            Return False
                                        End If
                                        If _status = 0 OrElse Sor(MSG_KASADAN_FIS_BILGISI_ALINAMIYOR, "") = False Then
                                            Exit Do
                                        Else
                                            YenidenEsles()
                                        End If
                                    Loop
                                End If
                            End If
                            ' The local row receives the device Z number and receipt number. The
                            ' payments built from the device details then replace those stored for
                            ' this screen, before the sale is finished and the basket released.
                            If _status = 0 Then
                                SplashScreenManagerr.SetDescriptionSplashScreen("Fiş dataya işleniyor")
                                Dim toplist = New List(Of Tahsilat)
                                If IsNothing(sdt) = False Then
                                    Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET KASA_LOG = 1 ,REFNUMBER=" & Pos_ekrani.Refnumber & ",KASA_Z=" & Sabitler.CInt_(sdt.z_no) & ",KASA_FIS=" & Sabitler.CInt_(sdt.receipt_no) & " WHERE ID =" & Pos_ekrani.Id.ToString, True)
                                    toplist = TahsilatlariVer(sdt)
                                End If
                                For Each lg As Tahsilat In toplist
                                    Pos_ekrani.Toplamlar.SetTahsilat = lg
                                Next
                                Pos_ekrani.YazarKasaBelgesiniBitir(belgeTipi, puanlariKasadaGoster)
                                _beko.clearBasket(_referansNumarasi)
                                _beko.destroyBasket(_referansNumarasi)
                                _beko.closeLcdInfoScreen()
                                Return True
                            End If
                            ' Reached when reading the details still fails after the retries, or
                            ' after the user gave up; only the library's text for _status is
                            ' shown.
                            HataGosterCiksinMi("", _status)
                            Return False
                        Else
                            HataGosterCiksinMi(MSG_KASA_TAHSILAT_ALAMDI, _status)
                            Return False
                        End If
                    Else
                        ' Printing the items failed before any payment was taken, so the basket is
                        ' released without printing a void.
                        HataGosterCiksinMi(MSG_URUNLER_KASAYA_YAZILAMADI, _status)
                        _beko.clearBasket(_referansNumarasi)
                        _beko.destroyBasket(_referansNumarasi)
                        Return False
                    End If
                Else
                    ' Sending the invoice or e-document information failed.
                    HataGosterCiksinMi(MSG_BELGE_BASLATILAMDI, _status)
                    Return False
                End If
            Else
                HataGosterCiksinMi(MSG_ESLESME, _status)
                Return False
            End If
        Catch ex As Exception
            Return False
        Finally
            ' The field is cleared on every exit; recovery on the next call relies on
            ' Pos_ekrani.Refnumber instead.
            _referansNumarasi = 0
            SplashScreenManagerr.CloseSplashScreen()
            Pos_ekrani.Enabled = True
        End Try
    End Function

    ''' <summary>
    ''' Begins a sale receipt, where a positive return is the new reference. On a non-positive
    ''' result it calls again and then runs YenidenEsles. It stops on success, when re-pairing is
    ''' declined, or after five rounds, and leaves the last result in _referansNumarasi for Fis to
    ''' check.
    ''' </summary>
    Private Sub GetRefNumber()
        _referansNumarasi = _beko.beginSaleReceipt()
        Dim sayac As Integer
        Do Until _referansNumarasi > 0
            _referansNumarasi = _beko.beginSaleReceipt()
            If YenidenEsles() = False Then
                Exit Do
            End If
            sayac += 1
            If sayac = 5 Then
                Exit Do
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Repeats getSaleReceiptDetails for the current reference while the library returns -9,
    ''' filling recipticDetail each time. It returns the first other status and also leaves it in
    ''' _status.
    ''' </summary>
    Private Function GetSaleReceiptDetails(ByRef recipticDetail As External.SaleReceiptDetails) As External.ARStatus
        _status = -9
        Do While _status = -9
            _status = _beko.getSaleReceiptDetails(_referansNumarasi, recipticDetail)
        Loop
        Return _status
    End Function

    ''' <summary>
    ''' Card-payment callback registered in IKasa_Esles; only the result code is kept, and any value
    ''' other than -9 ends the polling loop in Fis.
    ''' </summary>
    Public Sub KrediOdemeDurumu(e As External.ARStatus, detail As External.PaymentDetails)
        _callbackStatus = e
    End Sub

    ''' <summary>
    ''' Device-status callback. The note label turns CornflowerBlue only for
    ''' DEVICE_PAPER_PUSH_BUTTON_ON and Crimson for every other status, and DoEvents processes
    ''' pending messages so the colour is painted at once.
    ''' </summary>
    Public Sub KasaBaglandiDurumu(e As TerminalStatus)
        _callbackTerminalStatus = e
        If e.status <> External.DeviceStatus.DEVICE_PAPER_PUSH_BUTTON_ON Then
            Pos_ekrani.BELGE_NOTU.BackColor = Color.Crimson
            System.Windows.Forms.Application.DoEvents()
        Else
            Pos_ekrani.BELGE_NOTU.BackColor = Color.CornflowerBlue
            System.Windows.Forms.Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Turns the device's payment totals into Tahsilat records and deletes the payments stored for
    ''' this screen before returning them. The payment discount total is attached to the first
    ''' record created and then zeroed. For example, a discount of 5 with cash 30 and one card of 20
    ''' gives the cash record Indirim 5 and the card record 0.
    ''' </summary>
    Public Function TahsilatlariVer(f As SaleReceiptDetails) As List(Of Tahsilat)
        Dim sonuc As New List(Of Tahsilat)
        Dim endt As Decimal = Pos_ekrani.Toplamlar.GetTahsilatIndirimiTotal
        ' Without a meal voucher, cash is booked to the user's till, payment_credit to the
        ' Veresiye account with KartId -1, and each card item to the account mapped from its
        ' operator id.
        If Pos_ekrani.Toplamlar.Ozet.YemekCeki.Tutar = 0 Then
            Dim nakit As Double = f.payment_cash
            If nakit > 0 Then
                Dim t = New Tahsilat With {.Id = 0, .KartId = Sabitler.KullaniciKasasi, .Ad = Sabitler.SabitText.Nakit, .DovizAdAlacak = Sabitler.DovizAdId,
                     .KurAlacak = 1, .Alacak = (Sabitler.CDec_(nakit)), .DovizAdBorc = Sabitler.DovizAdId, .YerelBorc = 0, .Borc = 0,
                     .Indirim = Sabitler.CDec_(endt)}
                endt = 0
                sonuc.Add(t)
            End If
            If f.payment_credit > 0 Then
                Dim t = New Tahsilat With {.Id = 0, .KartId = -1, .Ad = Sabitler.SabitText.Veresiye, .DovizAdAlacak = Sabitler.DovizAdId,
                     .KurAlacak = 1, .Alacak = (Sabitler.CDec_(f.payment_credit)), .DovizAdBorc = Sabitler.DovizAdId, .YerelBorc = 0, .Borc = 0,
                     .Indirim = (Sabitler.CDec_(endt))}
                endt = 0
                sonuc.Add(t)
            End If
            If f.credit_item_count > 0 Then
                For Each itm As CreditItemDetails In f.credit_items
                    If itm.amount > 0 Then
                        Dim bnkid As Integer
                        ' Operator ids above 0 are used as they are, and any other id is raised by
                        ' one before the BankaAqDanId lookup, so 0 becomes 1.
                        If itm.operator_id > 0 Then
                            bnkid = itm.operator_id
                        Else
                            bnkid = itm.operator_id + 1
                        End If
                        Dim ad As New AdId
                        If Sabitler.BankaAqDanId.Contains(bnkid) Then
                            ad = TryCast(Sabitler.BankaAqDanId(bnkid), AdId)
                        End If
                        Dim kartid As Long
                        Dim karttxt As String
                        ' When the mapped Id is not positive, the card amount is booked to the
                        ' user's till under the cash name.
                        If ad.Id > 0 Then
                            kartid = ad.Id
                            karttxt = ad.Ad
                        Else
                            kartid = Sabitler.KullaniciKasasi
                            karttxt = Sabitler.SabitText.Nakit
                        End If
                        Dim t = New Tahsilat With {.Id = 0, .KartId = kartid, .Ad = karttxt, .DovizAdAlacak = Sabitler.DovizAdId,
                     .KurAlacak = 1, .Alacak = (Sabitler.CDec_(itm.amount)), .DovizAdBorc = Sabitler.DovizAdId, .YerelBorc = 0, .Borc = 0,
                     .Indirim = (Sabitler.CDec_(endt))}
                        endt = 0
                        sonuc.Add(t)
                    Else
                        ' Card items are read in order, and reading stops at the first item whose
                        ' amount is not positive.
                        Exit For
                    End If
                Next
            End If
        Else
            ' With a meal voucher, payment_credit is booked as a single record on the voucher's
            ' own account, carrying the whole payment discount.
            If f.payment_credit > 0 Then
                Dim t = New Tahsilat With {.Id = 0, .KartId = Pos_ekrani.Toplamlar.Ozet.YemekCeki.Id, .Ad = Pos_ekrani.Toplamlar.Ozet.YemekCeki.Ad, .DovizAdAlacak = Sabitler.DovizAdId,
                     .KurAlacak = 1, .Alacak = (Sabitler.CDec_(f.payment_credit)), .DovizAdBorc = Sabitler.DovizAdId, .YerelBorc = 0, .Borc = 0,
                     .Indirim = (Sabitler.CDec_(endt))}
                sonuc.Add(t)
            End If
        End If
        Pos_ekrani.Toplamlar.DeleteToDataTahsilat(Pos_ekrani.Id)
        Return sonuc
    End Function

    ''' <summary>
    ''' Shows hata followed by the library's text for drm in a modal dialog, hiding that text when
    ''' it reads "OK". It always returns True, and no caller in this class uses the result.
    ''' </summary>
    Public Function HataGosterCiksinMi(hata As String, Optional drm As ARStatus = 0) As Boolean
        Dim error_msg As String = _beko.strerror(drm)
        If error_msg.ToUpper = "OK" Then
            error_msg = ""
        End If
        Using frm = New BilgilendirFrm()
            frm.baslikLabel.Text = "B E K O "
            frm.metinLabel.Text = hata & "<br>" & error_msg
            frm.ShowDialog()
        End Using

        Return True
    End Function

    ''' <summary>
    ''' Yes/no question titled with a fixed caption; sFprmat goes to SorSoru as its third argument.
    ''' </summary>
    Public Function Sor(soru As String, sFprmat As String) As Boolean
        Return Sabitler.SorSoru(soru, "Beko", sFprmat, True, False, True)
    End Function

    ''' <summary>
    ''' Sends configuration to the device: department definitions from STOK_VERGI with VAT ids
    ''' matched by rate, then the receipt header lines, then the receipt limit. The first nonzero
    ''' status stops the method with a dialog. For -84 that dialog asks for a Z report from the
    ''' device; for any other code it shows only the library's text.
    ''' </summary>
    Public Function AyarlariYukle(Optional basliklar As ArrayList = Nothing) As Boolean Implements IKasa.AyarlariYukle
        If GMP3Protocol.isDevicePaired(Sabitler.YazarkasaSerino) = False Then
            If IKasa_Esles() = False Then
                If _status <> 0 Then
                    HataGosterCiksinMi(MSG_ESLESME, _status)
                    Return False
                End If
            End If
        End If

        Dim kdvTable = New VatsTable
        _status = _beko.getVATsTable(kdvTable)
        If _status <> 0 Then
            HataGosterCiksinMi("Kdvler kasadan okunamadı", _status)
            Return False
        End If
        ' Maps each device VAT rate to its id under a Decimal key, so a STOK_VERGI retail rate
        ' finds its device VAT id by value; a rate listed twice on the device makes Hashtable.Add
        ' throw.
        Dim perak As New Hashtable
        For s As Integer = 0 To kdvTable.vat_count - 1
            perak.Add(Sabitler.CDec_(kdvTable.vat(s).vatRate), kdvTable.vat(s).vatId)
        Next

        Dim dataKDV As DataTable = Sabitler.DblLocal.GetDataTable("SELECT " &
                                                                    "AD, " &
                                                                    "KDV_PAREKENDE, " &
                                                                    "KASA_DEPARTMAN_NO " &
                                                                    "FROM STOK_VERGI " &
                                                                    "ORDER BY KASA_DEPARTMAN_NO")
        Dim deparman As SectionID

        For f As Integer = 0 To dataKDV.Rows.Count - 1
            ' Department numbers 1 to 8 map to SECTION_1 to SECTION_8, and rows are processed in
            ' ascending department order.
            Select Case Sabitler.CInt_(dataKDV.Rows(f)("KASA_DEPARTMAN_NO"))
                Case 1
                    deparman = SectionID.SECTION_1
                Case 2
                    deparman = SectionID.SECTION_2
                Case 3
                    deparman = SectionID.SECTION_3
                Case 4
                    deparman = SectionID.SECTION_4
                Case 5
                    deparman = SectionID.SECTION_5
                Case 6
                    deparman = SectionID.SECTION_6
                Case 7
                    deparman = SectionID.SECTION_7
                Case 8
                    deparman = SectionID.SECTION_8
            End Select

            Dim kdv As Decimal = Sabitler.CDec_(dataKDV.Rows(f)("KDV_PAREKENDE"))
            ' Each department is sent with its name, the VAT id for its retail rate, and FisLimiti
            ' multiplied by 100 as the last argument.
            _status = _beko.setSectionTable(dataKDV.Rows(f)("AD").ToString(), deparman, 1, Sabitler.CInt_(perak(kdv)), Convert.ToDouble(Sabitler.FisLimiti * 100))
            If _status <> 0 Then
                If _status = -84 Then
                    HataGosterCiksinMi("Programı kapatıp Kasadan <size=24><color=#ff0000><b>Z</b></color></size> raporu almalısınız", _status)
                Else
                    HataGosterCiksinMi("", _status)
                End If
                Return False
            End If
        Next


        Dim CompanyInfoTable = New SectionsTable

        _status = _beko.getSectionsTable(CompanyInfoTable)
        Dim satirNo As Integer = 1
        For Each Baslik As String In basliklar
            If satirNo = 1 Then
                _status = _beko.setHeaderLine(satirNo, Mid(Baslik, 1, 32).Trim(), External.HeaderStyle.LeftedBolded)
            Else
                _status = _beko.setHeaderLine(satirNo, Mid(Baslik, 1, 32).Trim, External.HeaderStyle.LeftedNormal)
            End If

            If _status <> 0 Then
                If _status = -84 Then
                    HataGosterCiksinMi("Programı kapatıp Kasadan <size=24><color=#ff0000>Z</color></size> raporu almalısınız", _status)
                Else
                    HataGosterCiksinMi("", _status)
                End If

                Return False
            End If
            satirNo += 1
        Next
        ' The receipt limit receives FisLimiti itself, while each section above received it
        ' multiplied by 100.
        _status = _beko.setReceiptLimit(Sabitler.CDbl_(Sabitler.FisLimiti))
        If _status <> 0 Then
            If _status = -84 Then
                HataGosterCiksinMi("Programı kapatıp Kasadan <size=24><color=#ff0000>Z</color></size> raporu almalısınız", _status)
            Else
                HataGosterCiksinMi("", _status)
            End If
            Return False
        Else
            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Diger, "İşlem sırası tamamlandı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Prints the device report chosen by tip. 1 is the daily X report and 2 the daily Z report,
    ''' followed by Sabitler.KasadanZRaporuAlindiPostanRaporAl on success. 3 prints a fiscal report
    ''' between two dates and 4 between two Z numbers. Types 2 to 4 log in as administrator first,
    ''' and only the report call's status is checked. A failed report shows a dialog, but the method
    ''' returns True; only a pairing failure returns False.
    ''' </summary>
    Public Function Raporlar(tip As Integer, Optional ilkZno As Integer = 0, Optional sonZno As Integer = 0, Optional tarihKotrolu As Boolean = False, Optional baslangicTarihi As Date = Nothing, Optional bitisTarihi As Date = Nothing) As Boolean Implements IKasa.Raporlar
        If GMP3Protocol.isDevicePaired(Sabitler.YazarkasaSerino) = False Then
            If IKasa_Esles() = False Then
                If _status <> 0 Then
                    HataGosterCiksinMi(MSG_ESLESME, _status)
                    Return False
                End If
            End If
        End If
        If tip = 1 Then
            _status = _beko.printDailyXReport
        ElseIf tip = 2 Then
            _status = _beko.loginAdmin(1234)
            _status = _beko.printDailyZReport
            If _status = 0 Then
                Sabitler.KasadanZRaporuAlindiPostanRaporAl()

            End If
        ElseIf tip = 3 Then
            _status = _beko.loginAdmin(1234)
            ' Only the day, month and year of each date reach the report request.
            Dim b = New External.FiscalReportDate(baslangicTarihi.Day, baslangicTarihi.Month, baslangicTarihi.Year)
            Dim s = New External.FiscalReportDate(bitisTarihi.Day, bitisTarihi.Month, bitisTarihi.Year)

            _status = _beko.printPastFiscalReportBetweenDates(b, s)
        ElseIf tip = 4 Then
            _status = _beko.loginAdmin(1234)

            _status = _beko.printPastFiscalReportBetweenZNo(ilkZno, sonZno)
        End If

        If _status <> 0 Then
            HataGosterCiksinMi("", _status)

        End If
        Return True
    End Function

#End Region

End Class
