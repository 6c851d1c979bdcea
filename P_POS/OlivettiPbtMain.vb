
''' <summary>
''' Prints sales and non-fiscal slips on a fiscal device through the
''' PBTFrontOfficeProject.FPUFuctions singleton. Fis turns the lines and payments held on Pos_ekrani
''' into a fiscal receipt. Marka and FreFis print non-fiscal slips, and the two small subs open the
''' drawer or write to the customer display. Fis, Marka and FreFis each call OlivettiInstans first
''' whenever the shared _olivettiInstanceKontrol flag is False; that routine clears pending device
''' operations and logs cashier 1 in. Every failed device step inside Fis goes through Kontrol,
''' which reports the error and returns False for any nonzero code, so the receipt is abandoned at
''' that step.
''' </summary>
Public Class OlivettiPbtMain
    ''' <summary>
    ''' Set True only by a successful CashierLogin in OlivettiInstans, so login happens once per
    ''' instance. Fis sets it back to False when OpenFiscalReceipt fails, which forces a fresh login
    ''' on the next call.
    ''' </summary>
    Dim _olivettiInstanceKontrol As Boolean = False

    ''' <summary>
    ''' Returns True once the receipt is closed and Pos_ekrani.YazarKasaBelgesiniBitir has run, or
    ''' once a cancelled document's receipt has been cancelled. The device calls run in a fixed
    ''' order: open the receipt, register each line with its own discount, apply the subtotal
    ''' discount, post payments, print footer texts, close.
    ''' </summary>
    Public Function Fis(ByVal belgeBilgi As BelgeTipi) As Boolean
        ' Expense vouchers skip the device entirely and are finished at once. The FPUGiderPusulasi
        ' setting equal to 1 only marks them for invoice printing.
        If belgeBilgi.Tipi = BelgeTipi.Tip.GIDER_PUSULASI Then
            If Sabitler.CInt_(System.Configuration.ConfigurationManager.AppSettings("FPUGiderPusulasi"), 0) = 1 Then
                belgeBilgi.FaturaYazilacakMi = True
            End If
            Pos_ekrani.YazarKasaBelgesiniBitir(belgeBilgi, False)
            Return True
        End If

        Dim _operationResult As PBTFrontOfficeProject.FPUResult = New PBTFrontOfficeProject.FPUResult()

        ' The screen is disabled and a wait dialog is shown before Try. The Finally block undoes
        ' both on every return inside Try, including the early ones.
        Pos_ekrani.Enabled = False
        Call WaitingMessage.BekleyiciMessageOpen()
        Try
            Dim kkMiktar As Decimal = 0
            Dim yemekCeki As Decimal = 0
            ' Points are later added to the subtotal discount, and both points and gift voucher
            ' totals are printed as footer lines after payment.
            Dim puanToplam As Decimal = Pos_ekrani.Toplamlar.GetPuanTotal
            Dim hediyeCekiToplam As Decimal = Pos_ekrani.Toplamlar.GetHediyeCekiTotal
            ' Login is attempted lazily. The second check catches a failed attempt, which
            ' OlivettiInstans reports by leaving the flag False.
            If Not _olivettiInstanceKontrol Then
                OlivettiInstans()
            End If
            If Not _olivettiInstanceKontrol Then
                Msg.Mesajiver(Mesajci.MesajTuru.HATA, "OLIVETTI_KASADA_HATA")
                Return False
            End If


            Dim faturaNo As String = String.Empty
            Dim belgeTip As Integer = -1
            Dim vnOrtc As String = String.Empty
            Dim ptyp As Integer = 0

            ' Only rows with a positive Alacak count. Rows whose KartId is KullaniciKasasi or -1
            ' are cash; other cards are credit, except PuanKartId, which is left out here because
            ' points reach the device as a discount instead. Cancelled documents skip the loop, so
            ' every amount stays zero.
            Dim nakit As Decimal = 0
            Dim kredi As Decimal = 0
            If Not belgeBilgi.Iptal Then
                For Each tahsilat As Tahsilat In Pos_ekrani.Toplamlar.Tahsilatlar
                    If tahsilat.Alacak > 0 Then

                        If tahsilat.KartId = KullaniciKasasi Or tahsilat.KartId = -1 Then
                            nakit += tahsilat.Alacak
                        Else
                            ' A non-exempt card id below -2 replaces all payments with one payment
                            ' of GenelToplam and stops the loop. Example: 30 cash followed by such
                            ' a card for 20, with GenelToplam 50, ends with kkMiktar 50, nakit 0
                            ' and kredi 0.
                            If tahsilat.KartId < -2 AndAlso tahsilat.Muafiyet = False Then
                                kkMiktar = Pos_ekrani.Toplamlar.GenelToplam
                                nakit = 0
                                kredi = 0
                                Exit For
                            End If

                            If tahsilat.KartId <> PuanKartId Then
                                kredi += tahsilat.Alacak ' kk kart
                            End If
                        End If
                    End If

                Next
            End If


            ' Without such a card, the document type sets belgeTip and decides whether an invoice
            ' is printed. The number is SeriNo followed by FisNumarasi. Any other type keeps
            ' belgeTip -1 with an empty number and tax id. ptyp stays 0 in every case.
            If kkMiktar = 0 Then

                Select Case belgeBilgi.Tipi
                    Case BelgeTipi.Tip.FATURA
                        faturaNo = belgeBilgi.SeriNo + belgeBilgi.FisNumarasi
                        vnOrtc = belgeBilgi.VergiNumarasi
                        belgeTip = 1
                        belgeBilgi.FaturaYazilacakMi = True

                    Case BelgeTipi.Tip.E_FATURA
                        faturaNo = belgeBilgi.SeriNo + belgeBilgi.FisNumarasi
                        vnOrtc = belgeBilgi.VergiNumarasi
                        belgeTip = 2
                        ptyp = 0

                        belgeBilgi.FaturaYazilacakMi = False

                    Case BelgeTipi.Tip.E_ARSIV_KAGIT
                        faturaNo = belgeBilgi.SeriNo + belgeBilgi.FisNumarasi
                        vnOrtc = belgeBilgi.VergiNumarasi
                        belgeTip = 3
                        ptyp = 0
                        belgeBilgi.FaturaYazilacakMi = True


                    Case BelgeTipi.Tip.E_ARSIV_ELEKTRONIK
                        faturaNo = belgeBilgi.SeriNo + belgeBilgi.FisNumarasi
                        vnOrtc = belgeBilgi.VergiNumarasi
                        belgeTip = 3
                        ptyp = 0
                        belgeBilgi.FaturaYazilacakMi = False

                End Select
            Else
                ' With the single card payment, belgeTip is 5 whatever the document type, and no
                ' invoice is printed.
                belgeTip = 5
                belgeBilgi.FaturaYazilacakMi = False

            End If
            WaitingMessage.BekleyiciMessageSetDescription("Fiş başlatılıyor")
            ' On failure the login flag is cleared and Fis returns without sending a cancel,
            ' unlike the failures after this point.
            _operationResult = PBTFrontOfficeProject.FPUFuctions.Instance.OpenFiscalReceipt(1, belgeTip, "0000", vnOrtc, faturaNo, ptyp)
            If _operationResult.ErrorCode <> 0 Then
                If Not Kontrol(_operationResult, "OpenFiscalReceipt", _operationResult.ErrorCode.ToString) Then
                    _olivettiInstanceKontrol = False
                    Return False
                End If
            End If


            WaitingMessage.BekleyiciMessageSetDescription("Ürünler yazılıyor")
            ' Each Satir control on the products panel is one receipt line. Any other control type
            ' in the panel makes the typed loop throw, which ends in the Catch and cancels the
            ' receipt.
            For Each gelenSatir As Satir In Pos_ekrani.urunlerPanel.Controls
                Dim barkod As String = gelenSatir.Barkod
                ' The barcode is cut to its first 13 characters.
                If barkod.Length > 13 Then
                    barkod = Microsoft.VisualBasic.Mid$(barkod, 1, 13)
                End If

                ' The unit price is Fiyat times FiyatCarpani, plus extras and bundled items spread
                ' over the quantity. fiyat is rounded by YuvarlaSatir; ozelFiyat is the same value
                ' unrounded. A Miktar of zero makes the Decimal division throw.
                Dim fiyat As Decimal = Sabitler.YuvarlaSatir(gelenSatir.Fiyat * gelenSatir.FiyatCarpani + ((gelenSatir.UruneklerininTutari + gelenSatir.BirliketeSatilanlatTutari) / gelenSatir.Miktar))

                Dim ozelFiyat As Decimal = gelenSatir.Fiyat * gelenSatir.FiyatCarpani + ((gelenSatir.UruneklerininTutari + gelenSatir.BirliketeSatilanlatTutari) / gelenSatir.Miktar)
                Dim departmant As Integer = Sabitler.CInt_(gelenSatir.Departman, 0)
                Dim urunAciklamaStr As String = gelenSatir.AdLabel

                Dim iskonto As Decimal = gelenSatir.IskontoTutar + gelenSatir.Promasyon
                Dim miktar As Decimal = gelenSatir.Miktar


                ' When rounding changed the unit price, the line is sent as quantity 1 at Tutar
                ' plus iskonto, and the quantity moves into the text. Example: 3 items at 3.3333
                ' round to 3.33, so the line goes out as one unit with text MiktarLabel, "x", then
                ' AdLabel.
                If fiyat <> ozelFiyat Then
                    fiyat = gelenSatir.Tutar + iskonto
                    miktar = 1

                    If gelenSatir.Miktar <> 1 Then
                        urunAciklamaStr = "{0}{1}{2}"
                        urunAciklamaStr = String.Format(urunAciklamaStr, gelenSatir.MiktarLabel, "x", gelenSatir.AdLabel)
                    End If

                End If

                ' The text is cleaned by PbtTemizleKasa and cut to 20 characters after any
                ' quantity prefix has been added.
                urunAciklamaStr = Mid$(Sabitler.PbtTemizleKasa(urunAciklamaStr), 1, 20)

                ' Negative lines are not registered. Their absolute value gathers in yemekCeki and
                ' is given back later through the subtotal discount.
                If gelenSatir.Tutar >= 0 Then

                    ' A free line that had a price before is registered at that price and then
                    ' fully discounted; this replaces any earlier iskonto. Example: former price
                    ' 12 with quantity 2 registers 12 x 2, then a discount of 24.
                    If gelenSatir.Fiyat = 0 And gelenSatir.IkramOncesiFiyat > 0 Then
                        fiyat = gelenSatir.IkramOncesiFiyat
                        iskonto = gelenSatir.IkramOncesiFiyat * miktar
                    End If

                    ' A failed sale is reported through Kontrol, then the whole receipt is
                    ' cancelled.
                    _operationResult = PBTFrontOfficeProject.FPUFuctions.Instance.Registeringsale(urunAciklamaStr, "", barkod, "", departmant, departmant, 1, fiyat, 0, miktar)
                    If _operationResult.ErrorCode <> 0 Then
                        If Not Kontrol(_operationResult, "Registeringsale", urunAciklamaStr) Then
                            PBTFrontOfficeProject.FPUFuctions.Instance.CancelFiscalReceipt()
                            Return False
                        End If
                    End If


                    ' The line discount is sent straight after its sale line as a negative amount.
                    If iskonto > 0 Then
                        _operationResult = PBTFrontOfficeProject.FPUFuctions.Instance.PreAndDiscount("D", -1 * iskonto)
                        If _operationResult.ErrorCode <> 0 Then
                            If Not Kontrol(_operationResult, "PreAndDiscount", iskonto.ToString) Then
                                PBTFrontOfficeProject.FPUFuctions.Instance.CancelFiscalReceipt()
                                Return False
                            End If
                        End If
                    End If


                    If gelenSatir.Urunekleri.Count > 0 Then
                        For Each urunEki As UrunEki In gelenSatir.Urunekleri
                            ' Each extra is printed as a free text line: two spaces, then at most
                            ' 33 characters of its name in lowercase. Results of these calls are
                            ' not checked.
                            PBTFrontOfficeProject.FPUFuctions.Instance.PrintFreeFiscalText("  " + LCase(Microsoft.VisualBasic.Mid$(urunEki.Ad, 1, 33)))
                        Next
                    End If

                    'BİRLİKTE SATILANLAR
                    If gelenSatir.UrunekleriBirlikteSatilanlar.Count > 0 Then
                        For Each birlikteSatilan As BirlikteSatilan In gelenSatir.UrunekleriBirlikteSatilanlar
                            PBTFrontOfficeProject.FPUFuctions.Instance.PrintFreeFiscalText("  " + LCase(Microsoft.VisualBasic.Mid$(birlikteSatilan.Ad, 1, 33)))
                        Next
                    End If

                Else
                    yemekCeki += Math.Abs(gelenSatir.Tutar)
                End If
            Next


            ' The total combines the account discount, the register discount, the negative-line
            ' amounts and the points.
            Dim discTotal As Decimal = Pos_ekrani.Toplamlar.CariIndirimTutari + Pos_ekrani.Toplamlar.YazarkasaIcinIndirimToplami + yemekCeki + puanToplam

            ' The device subtotal is read after all lines are registered. This read must come
            ' after the line loop for the limit check below.
            Dim subtotalVal As Decimal = Sabitler.CDec_(PBTFrontOfficeProject.FPUFuctions.Instance.Subtotal())

            ' The discount is sent only when it is positive and not above the device subtotal;
            ' otherwise it is skipped without a message. Example: subtotal 100 with a discount of
            ' 120 prints no discount.
            If discTotal > 0 AndAlso discTotal <= subtotalVal Then

                WaitingMessage.BekleyiciMessageSetDescription("İndirim yazılıyor")

                _operationResult = PBTFrontOfficeProject.FPUFuctions.Instance.PreAndDiscount("D", Sabitler.CDec_(-1 * discTotal))
                If _operationResult.ErrorCode <> 0 Then
                    If Not Kontrol(_operationResult, "PreAndDiscount-subTotal", discTotal.ToString) Then
                        PBTFrontOfficeProject.FPUFuctions.Instance.CancelFiscalReceipt()
                        Return False
                    End If
                End If
            End If


            If Not belgeBilgi.Iptal Then
                WaitingMessage.BekleyiciMessageSetDescription("Tahsilatlar yazılıyor")
                Dim tahsilatMiktariVar As Boolean = False
                ' Payments are posted in a fixed order: the single card amount with code 3, credit
                ' with code 1, cash with code 0. tahsilatMiktariVar records that an earlier
                ' payment went through, so a later cash failure returns without cancelling.
                If kkMiktar > 0 Then
                    _operationResult = PBTFrontOfficeProject.FPUFuctions.Instance.TotalCalculating(3, kkMiktar)
                    If _operationResult.ErrorCode <> 0 Then
                        If Not Kontrol(_operationResult, "TotalCalculating-YEMEKCEKI", kkMiktar.ToString) Then
                            PBTFrontOfficeProject.FPUFuctions.Instance.CancelFiscalReceipt()
                            Return False
                        End If
                    End If
                    tahsilatMiktariVar = True
                End If

                If kredi > 0 Then
                    _operationResult = PBTFrontOfficeProject.FPUFuctions.Instance.TotalCalculating(1, kredi)
                    If _operationResult.ErrorCode <> 0 Then
                        If Not Kontrol(_operationResult, "TotalCalculating-KREDI", kredi.ToString) Then
                            PBTFrontOfficeProject.FPUFuctions.Instance.CancelFiscalReceipt()
                            Return False
                        End If
                    End If
                    tahsilatMiktariVar = True
                End If

                If nakit > 0 Then

                    ' Para is the amount the customer handed over. It is reset to zero when the
                    ' drawer cash from the device is not numeric, not positive, or smaller than
                    ' the change Para minus nakit. Example: Para 100, nakit 60, drawer 30; since
                    ' 30 is less than 40, Para becomes 0 and exactly 60 is posted.
                    If belgeBilgi.Para > 0 Then

                        Dim kasadakiPara As String = PBTFrontOfficeProject.FPUFuctions.Instance.GetCashInDrawer().Cash

                        If IsNumeric(kasadakiPara) AndAlso Sabitler.CDec_(kasadakiPara) > 0 Then

                            If Sabitler.CDec_(kasadakiPara) < Sabitler.CDec_(belgeBilgi.Para - nakit) Then
                                belgeBilgi.Para = 0
                            End If
                        Else
                            belgeBilgi.Para = 0
                        End If

                    End If


                    ' When cash covers Para, nakit is posted; otherwise the larger Para is posted.
                    ' The drawer is opened in both cases.
                    If nakit >= belgeBilgi.Para Then
                        _operationResult = PBTFrontOfficeProject.FPUFuctions.Instance.TotalCalculating(0, nakit)
                        If _operationResult.ErrorCode <> 0 Then
                            If Not Kontrol(_operationResult, "TotalCalculating-NAKIT", nakit.ToString) Then
                                If Not tahsilatMiktariVar Then
                                    PBTFrontOfficeProject.FPUFuctions.Instance.CancelFiscalReceipt()
                                End If
                                Return False
                            End If
                        End If
                        PBTFrontOfficeProject.FPUFuctions.Instance.OpenDrawer()
                    Else
                        _operationResult = PBTFrontOfficeProject.FPUFuctions.Instance.TotalCalculating(0, belgeBilgi.Para)
                        If _operationResult.ErrorCode <> 0 Then
                            If Not Kontrol(_operationResult, "TotalCalculating-NAKIT", belgeBilgi.Para.ToString) Then
                                If Not tahsilatMiktariVar Then
                                    PBTFrontOfficeProject.FPUFuctions.Instance.CancelFiscalReceipt()
                                End If
                                Return False
                            End If
                        End If
                        PBTFrontOfficeProject.FPUFuctions.Instance.OpenDrawer()
                    End If
                End If

                ' After payments, the device subtotal is read again and GenelToplam is subtracted.
                ' Any positive remainder is posted as another code 0 payment, and its result is
                ' not checked.
                Dim paraUstu As Decimal = Sabitler.CDec_(PBTFrontOfficeProject.FPUFuctions.Instance.Subtotal())
                paraUstu -= Pos_ekrani.Toplamlar.GenelToplam
                If paraUstu > 0 Then
                    PBTFrontOfficeProject.FPUFuctions.Instance.TotalCalculating(0, paraUstu)
                End If

                If puanToplam > 0 Then
                    PBTFrontOfficeProject.FPUFuctions.Instance.PrintFreeFiscalText("Puan : " + Sabitler.YuvarlaSatir(puanToplam).ToString)
                End If

                If hediyeCekiToplam > 0 Then
                    PBTFrontOfficeProject.FPUFuctions.Instance.PrintFreeFiscalText("H.Çeki : " + Sabitler.YuvarlaSatir(hediyeCekiToplam).ToString)
                End If

                ' The call number is printed only when TahsilattanSonraKasayaYaz is set.
                If Sabitler.TahsilattanSonraKasayaYaz Then
                    PBTFrontOfficeProject.FPUFuctions.Instance.PrintFreeFiscalText("Çağrıno: " + belgeBilgi.GunNo)
                End If


                WaitingMessage.BekleyiciMessageSetDescription("Fiş kapatılıyor")
                ' Closing is tried up to three times. Any success finishes the document in
                ' Pos_ekrani and returns True. After the third failure the error is shown,
                ' SpecilCancelFiscalReceipt is sent, and Fis returns False.
                _operationResult = PBTFrontOfficeProject.FPUFuctions.Instance.CloseFiscalReceipt()
                If _operationResult.ErrorCode = 0 Then
                    WaitingMessage.BekleyiciMessageSetDescription("Fiş sisteme işleniyor")
                    Pos_ekrani.YazarKasaBelgesiniBitir(belgeBilgi, False)
                    Return True
                Else
                    WaitingMessage.BekleyiciMessageSetDescription("Fiş kapatılamadı yeniden deneniyor 1")
                    _operationResult = PBTFrontOfficeProject.FPUFuctions.Instance.CloseFiscalReceipt()
                    If _operationResult.ErrorCode = 0 Then
                        WaitingMessage.BekleyiciMessageSetDescription("Fiş sisteme işleniyor")
                        Pos_ekrani.YazarKasaBelgesiniBitir(belgeBilgi, False)
                        Return True
                    Else
                        WaitingMessage.BekleyiciMessageSetDescription("Fiş kapatılamadı yeniden deneniyor 2")
                        _operationResult = PBTFrontOfficeProject.FPUFuctions.Instance.CloseFiscalReceipt()
                        If _operationResult.ErrorCode = 0 Then
                            WaitingMessage.BekleyiciMessageSetDescription("Fiş sisteme işleniyor")
                            Pos_ekrani.YazarKasaBelgesiniBitir(belgeBilgi, False)
                            Return True
                        Else
                            Call Kontrol(_operationResult, "CloseFiscalReceipt", _operationResult.ErrorCode.ToString)
                            PBTFrontOfficeProject.FPUFuctions.Instance.SpecilCancelFiscalReceipt()
                            Return False
                        End If
                    End If
                End If
            Else

                ' For a cancelled document, the reason is cut to 40 characters, trimmed and set as
                ' footer message 1. The receipt opened above is then cancelled, and True is
                ' returned whatever the cancel result.
                If belgeBilgi.IptalSebebi.Length > 0 Then
                    PBTFrontOfficeProject.FPUFuctions.Instance.SettingFootMessage(1, Microsoft.VisualBasic.Mid$(belgeBilgi.IptalSebebi, 1, 40).Trim())
                End If

                _operationResult = PBTFrontOfficeProject.FPUFuctions.Instance.CancelFiscalReceipt()
                Return True
            End If

        Catch ex As Exception
            ' Any receipt left open is cancelled and the exception text is shown.
            PBTFrontOfficeProject.FPUFuctions.Instance.CancelFiscalReceipt()
            Msg.Mesajiver(Mesajci.MesajTuru.HATA, ex.Message)
            Return False
        Finally
            Call WaitingMessage.BekleyiciMessageClose()

            Pos_ekrani.Enabled = True
        End Try

        Return False
    End Function


    ''' <summary>
    ''' Prints one non-fiscal slip per kitchen printer that has rows. POS_MUTFAK_YAZICILAR lists the
    ''' printers for id, and POS_MUTFAK is then queried for each printer with ID, YAZICI and
    ''' KAPANDI. Returns False on login failure, a missing dataset or any exception.
    ''' </summary>
    Private Function Marka(ByVal id As Int64, Optional ByVal kapandi As Integer = 0, Optional ByVal fisNo As String = "") As Boolean
        Try
            If Not _olivettiInstanceKontrol Then
                OlivettiInstans()
            End If
            If Not _olivettiInstanceKontrol Then
                Msg.Mesajiver(Mesajci.MesajTuru.HATA, "OLIVETTI_KASADA_HATA")
                Return False
            End If

            Dim ht As New Hashtable
            ht.Add("ID", id)

            ' The same Hashtable is reused for every query. YAZICI and KAPANDI are added once, and
            ' only YAZICI changes per row, taken from the first column of the printer table.
            Using dt = DblLocal.GetDataTable("POS_MUTFAK_YAZICILAR", ht).Value
                If IsNothing(dt) = False Then
                    ht.Add("YAZICI", 0)
                    ht.Add("KAPANDI", kapandi)
                    For i = 0 To dt.Rows.Count - 1
                        ht.Item("YAZICI") = dt.Rows(i).Item(0).ToString 'MUTFAK YAZICILARI GETIRIYORUM VE FİLTRELİYORUM SADECE SORGULARIMDA
                        Dim ds As DataSet = DblLocal.GetDataset("POS_MUTFAK", ht)
                        ' A missing dataset stops the loop with a connection message. Slips
                        ' already printed for earlier printers are not undone.
                        If IsNothing(ds) Then
                            Msg.Mesajiver(Mesajci.MesajTuru.SQL_BALANTISORUNU)
                            Return False
                        Else
                            ' Printers whose query returns no rows get no slip.
                            If ds.Tables(0).Rows.Count > 0 Then
                                PBTFrontOfficeProject.FPUFuctions.Instance.OpenNonFiscalReceipt()
                                PBTFrontOfficeProject.FPUFuctions.Instance.PrintNonFiscalFreeText("Ü R Ü N T E S L İ M     F İ Ş İ")
                                PBTFrontOfficeProject.FPUFuctions.Instance.PrintNonFiscalFreeText("- - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - ")
                                For j = 0 To ds.Tables(0).Rows.Count - 1
                                    Dim str As String
                                    ' The quantity is right-aligned in 5 characters, followed by
                                    ' at most 25 characters of the item name. Example: MIKTAR 2
                                    ' gives four spaces, then 2, then a space, then the name.
                                    str = CDbl(ds.Tables(0).Rows(j).Item("MIKTAR")).ToString.PadLeft(5, " ")
                                    str = str + " " + Microsoft.VisualBasic.Mid$(ds.Tables(0).Rows(j).Item("STOK").ToString, 1, 25).Trim
                                    PBTFrontOfficeProject.FPUFuctions.Instance.PrintNonFiscalFreeText(str.TrimEnd)
                                Next
                                PBTFrontOfficeProject.FPUFuctions.Instance.PrintNonFiscalFreeText("- - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - ")
                                ' The sale receipt number is printed only when fisNo is not blank.
                                If String.IsNullOrWhiteSpace(fisNo) = False Then
                                    PBTFrontOfficeProject.FPUFuctions.Instance.PrintNonFiscalFreeText("***SATIŞ FİŞ NO : " + fisNo.Trim & " ***")
                                End If
                                PBTFrontOfficeProject.FPUFuctions.Instance.PrintMessage()
                                PBTFrontOfficeProject.FPUFuctions.Instance.CloseNonFiscalReceipt()
                            End If
                        End If
                    Next

                End If
            End Using

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True only for error code 0. Code 91 sends SpecilCancelFiscalReceipt without a
    ''' dialog. Any other code opens a modal BilgilendirFrm showing the code, the step name islem
    ''' and the value deger; code 61 gets a fixed department text, and the rest get the device's
    ''' ErrorMessage. Fis calls it only for nonzero codes, so there it always returns False.
    ''' </summary>
    Private Function Kontrol(ByVal status As PBTFrontOfficeProject.FPUResult, islem As String, deger As String) As Boolean
        If status.ErrorCode = 0 Then
            Return True
        Else
            If status.ErrorCode = 91 Then
                WaitingMessage.BekleyiciMessageSetDescription("Eski fiş iptal ediliyor")
                PBTFrontOfficeProject.FPUFuctions.Instance.SpecilCancelFiscalReceipt()
                Return False
            End If

            Using brm As New BilgilendirFrm
                brm.baslikLabel.Text = "PBT 990"
                brm.EkAcikalama = "Hata Kodu :" & status.ErrorCode.ToString

                Select Case status.ErrorCode
                    Case 61
                        brm.metinLabel.Text = "Hata : Ürün <size=24><color=#ff0000>Departmanı</color></size> kasada tanımlı değil" &
                            "<br>Hata yeri :" & islem & "<br>Hata sebebi : " & deger
                    Case Else
                        brm.metinLabel.Text = "Hata :" & status.ErrorMessage.ToString &
                                                "<br>Hata yeri :" & islem & "<br>Hata sebebi : " & deger
                End Select

                brm.ShowDialog()
            End Using
            Return False
        End If
    End Function

    Public Sub ParaCekmecesiniAc()
        PBTFrontOfficeProject.FPUFuctions.Instance.OpenDrawer()
    End Sub

    Public Sub GostergeyeYaz(data As String)
        ' The text passes through PbtGosterge and is split into two 20-character display lines.
        ' Anything past 40 characters is dropped.
        data = Sabitler.PbtGosterge(data)
        PBTFrontOfficeProject.FPUFuctions.Instance.WriteToDisplay(Mid$(data, 1, 20), Mid$(data, 21, 20))
    End Sub

    ''' <summary>
    ''' Prints each item's Text as one non-fiscal line after making sure the cashier is logged in.
    ''' Returns False if login fails or anything throws, including an item that is not a
    ''' YaziciSatiri.
    ''' </summary>
    Public Function FreFis(satirlar As ArrayList) As Boolean
        Try
            If Not _olivettiInstanceKontrol Then
                OlivettiInstans()

            End If
            If Not _olivettiInstanceKontrol Then
                Msg.Mesajiver(Mesajci.MesajTuru.HATA, "OLIVETTI_KASADA_HATA")
                Return False
            End If

            PBTFrontOfficeProject.FPUFuctions.Instance.OpenNonFiscalReceipt()
            For Each satir As YaziciSatiri In satirlar
                PBTFrontOfficeProject.FPUFuctions.Instance.PrintNonFiscalFreeText(satir.Text)
            Next
            PBTFrontOfficeProject.FPUFuctions.Instance.PrintMessage()
            PBTFrontOfficeProject.FPUFuctions.Instance.CloseNonFiscalReceipt()
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Gathers every pending operation reported by CheckOpenOperations into one error message. For
    ''' the open fiscal receipt entry it tries cancel, then close, then the special cancel, stopping
    ''' at the first call that returns code 0. The flag follows only the CashierLogin result, so a
    ''' failed cleanup does not block login. Any exception leaves the flag False.
    ''' </summary>
    Private Sub OlivettiInstans()
        Try
            Dim _operationResult As PBTFrontOfficeProject.FPUResult

            Dim opFisList = PBTFrontOfficeProject.FPUFuctions.Instance.CheckOpenOperations()
            If opFisList.Count > 0 Then
                Dim hata As String = String.Empty
                For i As Integer = 0 To opFisList.Count - 1 Step 1
                    hata += opFisList(i).ToString + vbNewLine
                    ' Only this exact text triggers the cleanup. Other pending operations are only
                    ' included in the message.
                    If opFisList(i).ToString = "OPEN FISCAL RECEIPT PLEASE OPEN DEMO APP AFTER CLOSE FISCAL RECEIPT" Then
                        _operationResult = PBTFrontOfficeProject.FPUFuctions.Instance.CancelFiscalReceipt()
                        If _operationResult.ErrorCode <> 0 Then
                            _operationResult = PBTFrontOfficeProject.FPUFuctions.Instance.CloseFiscalReceipt()
                            If _operationResult.ErrorCode <> 0 Then
                                PBTFrontOfficeProject.FPUFuctions.Instance.SpecilCancelFiscalReceipt()
                            End If
                        End If
                    End If
                Next
                Msg.Mesajiver(Mesajci.MesajTuru.HATA, hata)
            End If

            _operationResult = PBTFrontOfficeProject.FPUFuctions.Instance.CashierLogin(1, "0000")
            If _operationResult.ErrorCode = 0 Then '13.06.2020 Kasaya login olduğunda hata yoksa kontrolü tam yapmadan olacak şekilde yapıldı.
                _olivettiInstanceKontrol = True
            Else
                _olivettiInstanceKontrol = False
                Msg.Mesajiver(Mesajci.MesajTuru.HATA, _operationResult.ErrorMessage)
            End If

        Catch ex As Exception
            _olivettiInstanceKontrol = False
        End Try
    End Sub


End Class
