Imports P_POS
Imports IntegrationCore

Namespace Global.QUALALIA
''' <summary>
''' Singleton link to the fiscal register: creating it pairs with the device, and Fis turns the open
''' POS screen (Pos_ekrani) into one sale on the device, then records what the device reports back
''' as Tahsilat rows. The login flag and key-lock flag below are shared by Kontrol, Fis and
''' AyarlariYukle, so a sale logs in and opens the keys only when needed. _fiscalReference carries the running
''' sale reference number between sales.
''' </summary>
Public Class VeraMain
    ''' <summary>
    ''' Fiscal reference, fetched after every successful ping. RefaransNumarasiVer increments its
    ''' SaleReferenceNr. It is cleared when the result query returns code 5, so that it is fetched
    ''' again.
    ''' </summary>
    Private _fiscalReference As FiscalReference
    ''' <summary>
    ''' Filled only in the constructor, and only when CoreApi had no instance yet. Otherwise it
    ''' stays Nothing and is passed as Nothing to TrySaleResult and to the X and Z reports.
    ''' </summary>
    ReadOnly _headItems As HeadBlock = Nothing
    ReadOnly _hata As New VeraHata
    ''' <summary>
    ''' Set only by KasiyerGirisi. When it is False, Kontrol logs in again before the next sale or
    ''' upload.
    ''' </summary>
    Private _kasiyerGirisiYapildimi As Boolean = False
    ''' <summary>
    ''' Tracks the state last set through KeyLock, so TusKilidiniAc and TusKilidiniKapat call the
    ''' device only when the state actually changes.
    ''' </summary>
    Private _kasaTusKilidiAcik As Boolean = False

    ''' <summary>
    ''' The constructor runs once, on the first GetInstance access. That first access therefore
    ''' shows the waiting message and pings the register.
    ''' </summary>
    Private Shared ReadOnly Lazy As New Lazy(Of VeraMain)(Function() New VeraMain)
    Public Shared ReadOnly Property GetInstance As VeraMain
        Get
            Return Lazy.Value
        End Get
    End Property
    ''' <summary>
    ''' Lazy calls this with no argument, so elileEslesme is always False here and KasaPing always
    ''' runs when the instance is created.
    ''' </summary>
    Private Sub New(Optional ByVal elileEslesme As Boolean = False)
        WaitingMessage.BekleyiciMessageOpen()
        WaitingMessage.BekleyiciMessageSetDescription("Kasa ile eşleşiliyor")
        ' CoreApi is created only once per process. RegisterNumber is fixed at 1, and all three
        ' header versions take the same YazarKasaUtil.Versiyon.
        If IsNothing(CoreApi.GetInstance) Then
            CoreApi.CreateInstance(YazarKasaUtil.VendorSerial, YazarKasaUtil.VendorName, YazarKasaUtil.VendorModel)
            _headItems = New HeadBlock With {
            .MerchantCode = YazarKasaUtil.IsyeriNo,
            .TerminalCode = YazarKasaUtil.TerminalNo,
            .RegisterNumber = 1,
            .ProductVersion = YazarKasaUtil.Versiyon,
            .SectionVersion = YazarKasaUtil.Versiyon,
            .VatGrpVersion = YazarKasaUtil.Versiyon}
        End If
        ' Passing True means a failed cashier login at startup shows no error message. Kontrol
        ' retries the login later.
        If elileEslesme = False Then KasaPing(True)
        WaitingMessage.BekleyiciMessageClose()
    End Sub

    ''' <summary>
    ''' Returns True only when the register answered a ping and the fiscal reference was fetched.
    ''' The login result does not affect the return value. If the configured IP is silent, the IP is
    ''' looked up from the MAC address. The found IP is adopted, written into the pairing file and
    ''' logged into, but only if it differs from the old IP and answers a ping.
    ''' </summary>
    Private Function KasaPing(ByVal anaAkrandan As Boolean) As Boolean
        If PingSet(YazarKasaUtil.Ip) = True Then
            ' The pairing file is rewritten only when the working IP differs from the one recorded
            ' before the MAC check, which avoids a needless file write.
            If YazarKasaUtil.Ip <> YazarKasaUtil.MacKontolOncesiIp Then
                EslesmeDosyasiYaz()
            End If
            KasiyerGirisi(anaAkrandan) 'Otomatik PING öncesi kasiyer girisi yap true ise SORMA
            _fiscalReference = CoreApi.GetInstance().GetFiscalReference()
            Return True
        ElseIf YazarKasaUtil.Mac.Trim.Length > 1 AndAlso (InStr(YazarKasaUtil.Mac, "-") > 0 Or InStr(YazarKasaUtil.Mac, ":") > 0) Then
            Dim updateStatus As New MacToIp
            Dim bulunan As String = updateStatus.FindIpFromMacAddress(YazarKasaUtil.Mac.Replace(":", "-"))

            If Not String.IsNullOrWhiteSpace(bulunan) Then
                ' The configured IP has already failed its ping, so a lookup that returns the same
                ' address ends in False.
                If bulunan <> YazarKasaUtil.Ip Then
                    If PingSet(bulunan) Then
                        YazarKasaUtil.Ip = bulunan
                        EslesmeDosyasiYaz()
                        KasiyerGirisi(anaAkrandan)
                        _fiscalReference = CoreApi.GetInstance().GetFiscalReference()
                        Return True
                    End If
                End If
            End If
            Return False
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Rewrites &lt;Serino&gt;_pair.xml in the startup folder. Every line that contains
    ''' &lt;DeviceIp&gt; is replaced by a bare element holding the current IP, and all other lines
    ''' are copied unchanged. Nothing happens when the file does not exist.
    ''' </summary>
    Private Sub EslesmeDosyasiYaz()
        Dim dosyatxt As New ArrayList
        Dim dosya As String = Application.StartupPath & "\" & YazarKasaUtil.Serino.Trim & "_pair.xml"
        If IO.File.Exists(dosya) Then
            Using sr As IO.StreamReader = New System.IO.StreamReader(dosya)
                Dim line As String = sr.ReadLine
                Do While Not line Is Nothing
                    ' The whole line is replaced, so any indentation or other text on that line is
                    ' lost.
                    If InStr(line, "<DeviceIp>") > 0 Then
                        dosyatxt.Add("<DeviceIp>" & YazarKasaUtil.Ip & "</DeviceIp>")
                    Else
                        dosyatxt.Add(line)
                    End If

                    line = sr.ReadLine
                Loop
            End Using
            ' When fewer than six lines were read, the file is left as it was.
            If dosyatxt.Count < 6 Then
                Exit Sub
            End If
            IO.File.WriteAllLines(dosya, dosyatxt.Cast(Of String)())
        End If
    End Sub

    ''' <summary>
    ''' Makes sure the cashier is logged in and the keys are open before a sale or settings upload.
    ''' A failed login shows its error but does not stop the caller.
    ''' </summary>
    Private Sub Kontrol()
        If _kasiyerGirisiYapildimi = False Then KasiyerGirisi(False)
        If _kasaTusKilidiAcik = False Then TusKilidiniAc()
    End Sub

    ''' <summary>
    ''' Returns True when the device reports code 0, either for this sale or for an earlier sale
    ''' under the same reference. It returns False on ping failure, a refused cancel, a device error
    ''' or an exception. Order of work: reach the device, Kontrol, build the invoice header, settle
    ''' the reference number, add custom lines, items, discount and payments, call TrySale with a
    ''' login retry, then a recovery query or manual dialog, and finally write Tahsilat rows and
    ''' finish the POS document.
    ''' </summary>
    Public Function Fis(ByVal belgeBilgi As BelgeTipi) As Boolean
        Dim iskonto As Boolean = False
        Try
            ' The POS screen stays disabled until the Finally block, whatever path is taken out of
            ' the method.
            Pos_ekrani.Enabled = False
            WaitingMessage.BekleyiciMessageOpen()

            ' The configured IP gets two ping attempts before the MAC lookup is tried.
            If PingSet(YazarKasaUtil.Ip) = False Then
                If PingSet(YazarKasaUtil.Ip) = False Then
                    ' Unlike KasaPing, finding a new reachable IP here does not continue the sale.
                    ' It shows error 1017 with the old and new IP, stores the new IP and returns
                    ' False, so the next call uses the new address.
                    If YazarKasaUtil.Mac.Trim.Length > 1 AndAlso (InStr(YazarKasaUtil.Mac, "-") > 0 Or InStr(YazarKasaUtil.Mac, ":") > 0) Then
                        Dim updateStatus As New MacToIp
                        Dim bulunan As String = updateStatus.FindIpFromMacAddress(YazarKasaUtil.Mac.Replace(":", "-"))

                        If Not String.IsNullOrWhiteSpace(bulunan) Then
                            If YazarKasaUtil.Ip <> bulunan Then
                                If PingSet(bulunan) Then
                                    _hata.Goster(1017, "Eski : " & YazarKasaUtil.Ip & " Yeni : " & bulunan, False)
                                    YazarKasaUtil.Ip = bulunan
                                    Return False
                                Else
                                    _hata.Goster(1000, YazarKasaUtil.Ip, False)
                                    Return False
                                End If
                            Else
                                _hata.Goster(1000, YazarKasaUtil.Ip, False)
                                Return False
                            End If
                        Else
                            _hata.Goster(1000, YazarKasaUtil.Ip, False)
                            Return False
                        End If
                    Else
                        _hata.Goster(1000, YazarKasaUtil.Ip, False)
                        Return False

                    End If
                End If
            End If
            Kontrol()
            Dim data As New SaleData
            ' Paper invoice types get an invoice block with the tax number and SeriNo, and are
            ' printed as invoices unless SeriNo is "$". The electronic archive type gets the same
            ' block but is never printed. Other document types get no invoice block at all.
            Select Case belgeBilgi.Tipi
                Case BelgeTipi.Tip.FATURA,
                    BelgeTipi.Tip.E_FATURA,
                    BelgeTipi.Tip.E_ARSIV_KAGIT
                    data.InvoiceBlock = New InvoiceDetails(belgeBilgi.VergiNumarasi, belgeBilgi.SeriNo, belgeBilgi.SeriNo)
                    If belgeBilgi.SeriNo <> "$" Then
                        belgeBilgi.FaturaYazilacakMi = True
                    End If
                Case BelgeTipi.Tip.E_ARSIV_ELEKTRONIK
                    data.InvoiceBlock = New InvoiceDetails(belgeBilgi.VergiNumarasi, belgeBilgi.SeriNo, belgeBilgi.SeriNo)
                    belgeBilgi.FaturaYazilacakMi = False
            End Select

            If belgeBilgi.Iptal = True Then
                data.CancelRcpt = ActivePassive.Active
            End If
            ' VoidOnPowerFail is always Passive, whatever the document type.
            data.VoidOnPowerFail = ActivePassive.Passive
            data.HeadItems = _headItems

            Dim resultDetails As ResultDetails
            Dim hataKodu As Integer
            Dim sonDurum As Boolean
            ' Refnumber is a UInt64, but TrySaleResult takes an Integer. A zero reference, or one
            ' too big for an Integer, therefore always gets a new number instead of a query.
            If Pos_ekrani.Refnumber = 0 OrElse Pos_ekrani.Refnumber > Integer.MaxValue Then
                RefaransNumarasiVer()
            Else
                ' Asks the device what it holds for the current reference. With code 0, the
                ' recorded sale counts as this sale only if its amount equals GenelToplam and its
                ' date is today; otherwise a new reference is taken. A matching sale with no
                ' payment recorded (sonDurum True) either jumps to Sonuclandir for a cancel, or
                ' takes a new number for a normal sale. A matching sale that already holds
                ' payments is refused for a cancel, or jumps to Sonuclandir for a normal sale, so
                ' the device's stored payments are recorded instead of printing again.
                Do
                    resultDetails = CoreApi.GetInstance().TrySaleResult(data.HeadItems, CInt_(Pos_ekrani.Refnumber, 0))
                    hataKodu = resultDetails.ResponseError
                    If hataKodu = 0 Then
                        If CDec_(resultDetails.SaleAmount, 0) = Pos_ekrani.Toplamlar.GenelToplam AndAlso resultDetails.ReceiptDate.Date = Date.Now.Date Then
                            If resultDetails.BankPayments.Count = 0 AndAlso resultDetails.CashPayment = 0 AndAlso resultDetails.CardTotalPayment = 0 AndAlso resultDetails.OtherPayTotal = 0 Then
                                sonDurum = True
                            Else
                                sonDurum = False
                            End If

                            If sonDurum = True AndAlso belgeBilgi.Iptal = True Then
                                GoTo Sonuclandir
                            ElseIf sonDurum = True AndAlso belgeBilgi.Iptal = False Then
                                RefaransNumarasiVer()
                            ElseIf sonDurum = False AndAlso belgeBilgi.Iptal = True Then
                                Using bilgilendirForm As New BilgilendirFrm
                                    bilgilendirForm.metinLabel.Text = "Daha önce tahsil edilmiş bir belgeyi iptal edemezsiniz".ToString & vbNewLine
                                    bilgilendirForm.EkAcikalama = "Lütfen TAHSİLAT işlemi yapınız"
                                    bilgilendirForm.ShowDialog()
                                End Using
                                Return False
                            ElseIf sonDurum = False AndAlso belgeBilgi.Iptal = False Then
                                GoTo Sonuclandir
                            End If
                        Else
                            RefaransNumarasiVer()
                        End If
                        Exit Do
                    Else
                        ' Code 5 clears _fiscalReference, so RefaransNumarasiVer fetches a new reference first.
                        ' Code 63 logs in again and repeats the query while the login succeeds,
                        ' and otherwise leaves the loop. Any other code leaves the
                        ' loop and keeps the existing reference.
                        Select Case hataKodu
                            Case 5
                                _fiscalReference = Nothing
                                RefaransNumarasiVer()
                                Exit Do
                            Case 63
                                If KasiyerGirisi(False) = False Then Exit Do
                            Case Else
                                Exit Do
                        End Select
                    End If
                Loop
            End If
            ' After a failed RefaransNumarasiVer the reference is 0 and the sale is not sent.
            If Pos_ekrani.Refnumber = 0 Then Return False
            data.RefNumber = CInt_(Pos_ekrani.Refnumber, 0)
            ' Sums the absolute values of negative item lines. These are sent as part of the
            ' subtotal discount, not as items.
            Dim toplamCariIskonto As Decimal = Nothing
            Dim varsaPuan As Decimal = Pos_ekrani.Toplamlar.GetPuanTotal
            Dim varsaHediyeCek As Decimal = Pos_ekrani.Toplamlar.GetHediyeCekiTotal
            Dim ekSayac As Integer = 1
            If varsaPuan > 0 Then
                data.PutCustomMessage(ekSayac, "Puan:" & YuvarlaSatir(varsaPuan).ToString)
                ekSayac += 1
            End If
            If varsaHediyeCek > 0 Then
                data.PutCustomMessage(ekSayac, " H.Çeki:" & YuvarlaSatir(varsaHediyeCek).ToString)
                ekSayac += 1
            End If
            If TahsilattanSonraKasayaYaz = True Then
                data.PutCustomMessage(ekSayac, " Çağrıno:" & belgeBilgi.GunNo)
                ekSayac += 1
            End If
            If ekSayac > 1 Then
                data.PutCustomMessage(ekSayac, " ")
                ekSayac += 1
            End If
            data.PutCustomMessage(ekSayac, belgeBilgi.Rpi)

            Dim saleDetails = New SaleDetails With {.FiscalId = YazarKasaUtil.Serino, .ExtendedVersion = True}
            ' Items are sent one by one only when DevamliDepartmanSat is off and there are at most
            ' 99 rows. Otherwise the sale goes as one total per department.
            If Not YazarKasaUtil.DevamliDepartmanSat AndAlso Pos_ekrani.urunlerPanel.Controls.Count <= 99 Then
                For Each satirUrun As Satir In Pos_ekrani.urunlerPanel.Controls
                    If satirUrun.Tutar >= 0 Then
                        ' The unit price is Fiyat times FiyatCarpani, plus the extras spread over
                        ' Miktar. A zero Miktar raises an error here, and the catch returns False.
                        ' The rounded value is compared with the raw one. Example: Fiyat 10,
                        ' multiplier 1, extras 1, Miktar 3 gives 10.333…; if YuvarlaSatir returns
                        ' anything else, the row is sent as quantity 1 priced Tutar plus discount,
                        ' and the name becomes MiktarLabel & "X" & AdLabel.
                        Dim ortalamaFiyat As Decimal = YuvarlaSatir((satirUrun.Fiyat * satirUrun.FiyatCarpani) + ((satirUrun.UruneklerininTutari + satirUrun.BirliketeSatilanlatTutari) / satirUrun.Miktar))
                        Dim ortalamaFiyat22 As Decimal = (satirUrun.Fiyat * satirUrun.FiyatCarpani) + ((satirUrun.UruneklerininTutari + satirUrun.BirliketeSatilanlatTutari) / satirUrun.Miktar)
                        Dim vatgrp As Integer = CInt_(satirUrun.Departman, 0)
                        Dim isimKasa As String = satirUrun.AdLabel
                        Dim iskontoTutar As Decimal = satirUrun.IskontoTutar + satirUrun.Promasyon
                        Dim barkodSatislargi As String = String.Empty
                        Dim miktaraaaa As Decimal = satirUrun.Miktar
                        If ortalamaFiyat <> ortalamaFiyat22 Then
                            ortalamaFiyat = satirUrun.Tutar + iskontoTutar
                            miktaraaaa = 1
                            If satirUrun.Miktar <> 1 Then
                                Dim format As String
                                format = "{0}{1}{2}"
                                isimKasa = String.Format(format, satirUrun.MiktarLabel, "X", satirUrun.AdLabel)
                            End If
                        End If
                        ' The name is cleaned and cut to 18 characters. The ".." for weighed items
                        ' is added after the cut, so the final name can reach 20 characters.
                        isimKasa = Mid(TemizleKasa(isimKasa, False), 1, 18)
                        If YazarKasaUtil.BarkodYazdir = True Then barkodSatislargi = satirUrun.Barkod

                        Dim teraziTartim As Boolean = False
                        ' An item is flagged weighable when the first two barcode characters are
                        ' in TeraziTartimBayragi, or when miktaraaaa differs from its CInt_ value.
                        If TeraziTartimBayragi.Contains(Mid(satirUrun.Barkod, 1, 2).ToString) Or CInt_(miktaraaaa, 0) <> miktaraaaa Then
                            teraziTartim = True
                            isimKasa = isimKasa & ".."
                        End If

                        ' Quantities above 999 are split into lines of 999 plus one remainder
                        ' line. Each full line carries the per-unit discount times 999 as an
                        ' integer, and the remainder line takes whatever discount is left.
                        ' Example: Miktar 2500 with discount 2500 gives two lines of 999 with 999
                        ' each, and one line of 502 with 502.
                        If miktaraaaa > 999 Then
                            Dim katKez As Integer = CInt_(miktaraaaa, 0) \ 999
                            Dim oncekiMiktar As Decimal = miktaraaaa - (katKez * 999)

                            Dim disKat As Integer = CInt_(((iskontoTutar / satirUrun.Miktar) * 999), 0)
                            Dim iskontoTutarOnce As Decimal = iskontoTutar - (disKat * katKez)

                            For i As Integer = 1 To katKez
                                Dim tr0 = New TransactionItem(0, barkodSatislargi, vatgrp, 999, ortalamaFiyat, isimKasa) With {.IsWeighable = teraziTartim}
                                tr0.ItemAdjustment.AdjustmentValue = disKat
                                saleDetails.TransactionItems.Add(tr0)
                            Next
                            If oncekiMiktar > 0 Then
                                Dim frg As New TransactionItem(0, barkodSatislargi, vatgrp, oncekiMiktar, ortalamaFiyat, isimKasa) With {.IsWeighable = teraziTartim}
                                frg.ItemAdjustment.AdjustmentValue = iskontoTutarOnce
                                saleDetails.TransactionItems.Add(frg)
                            End If
                        Else
                            Dim sat As TransactionItem
                            ' A row whose Fiyat became 0 but has an IkramOncesiFiyat is sent at
                            ' that earlier price with an adjustment of price times Miktar, so it
                            ' nets to zero. Example: 15 × 2 with adjustment 30.
                            If satirUrun.Fiyat = 0 And satirUrun.IkramOncesiFiyat > 0 Then
                                sat = New TransactionItem(0, barkodSatislargi, vatgrp, satirUrun.Miktar, satirUrun.IkramOncesiFiyat, isimKasa)
                                sat.ItemAdjustment.AdjustmentValue = satirUrun.IkramOncesiFiyat * satirUrun.Miktar

                            Else
                                sat = New TransactionItem(0, barkodSatislargi, vatgrp, miktaraaaa, ortalamaFiyat, isimKasa)
                                sat.ItemAdjustment.AdjustmentValue = iskontoTutar
                            End If

                            sat.IsWeighable = teraziTartim
                            saleDetails.TransactionItems.Add(sat)
                        End If
                    Else
                        toplamCariIskonto += Math.Abs(satirUrun.Tutar)
                    End If
                Next
            Else
                ' Department mode sets iskonto for YazarKasaBelgesiniBitir. Tutar values,
                ' negatives included, are summed per Departman, and each positive total is sent as
                ' one unit of that department. Example: rows of 40 and -5 in one department are
                ' sent as 35. Negative rows therefore do not add to toplamCariIskonto in this
                ' mode.
                iskonto = True
                Dim htKasaIcinUrunServis As New Hashtable
                For Each satirUrun As Satir In Pos_ekrani.urunlerPanel.Controls
                    If htKasaIcinUrunServis.Contains(satirUrun.Departman) = False Then
                        htKasaIcinUrunServis.Add(satirUrun.Departman, satirUrun.Tutar)
                    Else
                        Dim pr0 As Decimal = CDec_(htKasaIcinUrunServis.Item(satirUrun.Departman), 0) + satirUrun.Tutar
                        htKasaIcinUrunServis.Item(satirUrun.Departman) = pr0
                    End If
                Next
                For Each dpntUrun As DictionaryEntry In htKasaIcinUrunServis
                    If CDec_(dpntUrun.Value, 0) > 0 Then
                        Dim pr0 = New TransactionItem(CInt_(dpntUrun.Key, 0), 1, CDec_(dpntUrun.Value, 0))
                        saleDetails.TransactionItems.Add(pr0)
                    End If
                Next
            End If

            ' The Puan total is counted here as a subtotal discount, besides being printed as a
            ' custom line.
            Dim toplamIskonto As Decimal = Pos_ekrani.Toplamlar.CariIndirimTutari + Pos_ekrani.Toplamlar.YazarkasaIcinIndirimToplami + toplamCariIskonto + varsaPuan
            If toplamIskonto > 0 Then
                saleDetails.SubtotalDiscount = YuvarlaSatir(toplamIskonto)
            End If

            data.SaleBlock = saleDetails
            ' The bounds are evaluated once. With no bank payments yet, i runs from 0 to 4, adding
            ' five empty BankPayment entries.
            For i = 0 To 4 - saleDetails.BankPayments.Count
                Dim dcx As New BankPayment
                saleDetails.BankPayments.Add(dcx)
            Next

            saleDetails.CashPayment = 0

            ' A cancel sends no payment amounts. Only the zero cash payment and the empty bank
            ' entries set above go with it.
            If belgeBilgi.Iptal = False Then
                Pos_ekrani.Toplamlar.Ozet = Nothing

                ' When there is a YemekCeki amount, only it is sent, and card, cash and Veresiye
                ' are skipped. It counts as card payment if its Id is in YukluYemekCekleri.
                ' Otherwise it goes as cash, the invoice block is replaced with ("", "#", ""), and
                ' the keys are locked; Kontrol reopens them on the next sale.
                If Pos_ekrani.Toplamlar.Ozet.YemekCeki.Tutar > 0 Then
                    If Not IsNothing(YazarKasaUtil.YukluYemekCekleri) AndAlso YazarKasaUtil.YukluYemekCekleri.Contains(Pos_ekrani.Toplamlar.Ozet.YemekCeki.Id) Then
                        saleDetails.CardTotalPayment = Pos_ekrani.Toplamlar.Ozet.YemekCeki.Tutar
                    Else
                        saleDetails.CashPayment = Pos_ekrani.Toplamlar.Ozet.YemekCeki.Tutar
                        data.InvoiceBlock = New InvoiceDetails("", "#", "")
                        TusKilidiniKapat()
                    End If
                Else
                    If Pos_ekrani.Toplamlar.Ozet.Kredi > 0 Then
                        saleDetails.CardTotalPayment = Pos_ekrani.Toplamlar.Ozet.Kredi
                    End If
                    If Pos_ekrani.Toplamlar.Ozet.Nakit > 0 Then
                        ' The tendered Para replaces the cash amount only when it exceeds both the
                        ' Nakit share and the total. Example: Nakit 50, Tutar 50, Para 100 sends
                        ' 100.
                        If belgeBilgi.Para > Pos_ekrani.Toplamlar.Ozet.Nakit And belgeBilgi.Para > Pos_ekrani.Toplamlar.Tutar Then
                            saleDetails.CashPayment = belgeBilgi.Para
                        Else
                            saleDetails.CashPayment = Pos_ekrani.Toplamlar.Ozet.Nakit
                        End If
                    End If
                    ' Other payment type 1 is the only other pay type that AyarlariYukle downloads
                    ' to the device.
                    If Pos_ekrani.Toplamlar.Ozet.Veresiye > 0 Then
                        Dim otherPayment1 = New OtherPayment(1, Pos_ekrani.Toplamlar.Ozet.Veresiye)
                        saleDetails.AddOtherPayment(otherPayment1)
                    End If
                End If

            End If

            ' The reference number is saved in the document note before the sale is sent, so the
            ' POS record holds it even if the call fails.
            Notlar.NotuGuncelle(Pos_ekrani.Id, Notlar.Tip.BELGE_NOTU, "rn:".ToString & Pos_ekrani.Refnumber.ToString)
            Pos_ekrani.BelgeNotuGuncelle()
            ' A code 63 answer retries the sale as long as the new login succeeds. Any other
            ' answer ends after one attempt.
            Do
                resultDetails = CoreApi.GetInstance().TrySale(data, True)
                hataKodu = resultDetails.ResponseError
                If hataKodu = 63 Then
                    If KasiyerGirisi(False) = True Then
                        Continue Do
                    End If
                End If
                Exit Do
            Loop
            _hata.Goster(hataKodu, "", False)

            ' For these codes, and only when _hata.CihazAgdami is set, the device gets two seconds
            ' and is then asked for the result under the same reference. Its answer replaces both
            ' resultDetails and the error code.
            Select Case hataKodu
                Case 91, 100, 1004, 1006
                    WaitingMessage.BekleyiciMessageOpen()
                    If _hata.CihazAgdami = True Then
                        Threading.Thread.Sleep(2000)
                        resultDetails = CoreApi.GetInstance().TrySaleResult(data.HeadItems, CInt_(Pos_ekrani.Refnumber, 0))
                        hataKodu = resultDetails.ResponseError
                        _hata.Goster(hataKodu, "", False)
                    End If
            End Select
            ' The flag is reset first, so the next sale does not reopen the dialog. On OK, the
            ' device's payments are discarded and the whole Tutar is booked as cash when AQ is 0,
            ' or otherwise as one bank payment with acquirer AQ. The code is forced to 0, so the
            ' records below are written.
            If _hata.YazdimiSorusu = True Then
                _hata.YazdimiSorusu = False
                Using vata As New VeraHataVerdi
                    vata.KasaAgaBaglini = PingSet(YazarKasaUtil.Ip)
                    vata.S = belgeBilgi.Kontrol
                    vata.ShowDialog()
                    If vata.DialogResult = DialogResult.OK Then
                        resultDetails.CashPayment = 0
                        resultDetails.BankPayments.Clear()

                        If vata.AQ = 0 Then
                            resultDetails.CashPayment = Pos_ekrani.Toplamlar.Tutar
                            hataKodu = 0
                        Else
                            resultDetails.BankPayments.Add(New BankPayment)
                            resultDetails.BankPayments(0).Amount = Pos_ekrani.Toplamlar.Tutar
                            resultDetails.BankPayments(0).AcquirerId = vata.AQ
                            hataKodu = 0
                        End If
                    End If
                End Using
            End If

' Reached in order, or by GoTo from the reference check. In the GoTo case, resultDetails is the
' device's stored result for the old reference and hataKodu is 0.
Sonuclandir:
            If hataKodu = 0 Then
                MaliBilgileriPosGeciciyeYaz(resultDetails)

                Dim srg As New List(Of Tahsilat)

                ' tmpPuan stays True only when no payment record was built. pointtttCari, the
                ' collection discount, is attached to the first record only and then set to zero.
                Dim tmpPuan As Boolean = True
                Dim bankKarti As Boolean = False
                Dim pointtttCari As Decimal = Pos_ekrani.Toplamlar.ToplamTahsilatIndirimi

                ' Each device bank payment becomes a record whose amount includes PointsToUse. An
                ' acquirer that GetAQToId cannot map (Id not above 0) falls back to the YemekCeki
                ' card when one is present, or else to the user's cash register under the Nakit
                ' name.
                For indexsayac = 0 To resultDetails.BankPayments.Count - 1
                    bankKarti = True
                    tmpPuan = False

                    Dim kartyKId As Integer = resultDetails.BankPayments.Item(indexsayac).AcquirerId
                    Dim raydxz As AdId = YazarKasaUtil.GetAQToId(kartyKId)
                    Dim KartId As Long
                    Dim KartAd As String
                    If raydxz.Id > 0 Then
                        KartId = raydxz.Id
                        KartAd = raydxz.Ad
                    Else
                        If Pos_ekrani.Toplamlar.Ozet.YemekCeki.Tutar > 0 AndAlso Pos_ekrani.Toplamlar.Ozet.YemekCeki.Id <> 0 Then
                            KartId = Pos_ekrani.Toplamlar.Ozet.YemekCeki.Id
                            KartAd = Pos_ekrani.Toplamlar.Ozet.YemekCeki.Ad
                        Else
                            KartId = Sabitler.KullaniciKasasi
                            KartAd = SabitText.Nakit
                        End If
                    End If

                    Dim bd2 As New Tahsilat With {
                        .Id = 0,
                         .KartId = KartId,
                         .Ad = KartAd,
                         .DovizAdAlacak = DovizAdId,
                         .KurAlacak = 1,
                         .Alacak = resultDetails.BankPayments(indexsayac).Amount + resultDetails.BankPayments(indexsayac).PointsToUse,
                         .DovizAdBorc = DovizAdId,
                         .YerelBorc = 0,
                         .Borc = 0,
                         .Indirim = pointtttCari
                         }
                    pointtttCari = 0
                    srg.Add(bd2)
                Next

                ' The cash record uses the same YemekCeki or cash-register choice as an unmapped
                ' bank payment.
                If resultDetails.CashPayment > 0 Then
                    Dim nakit As Decimal = resultDetails.CashPayment
                    If nakit > 0 Then

                        tmpPuan = False
                        Dim KartId As Long
                        Dim KartAd As String
                        If Pos_ekrani.Toplamlar.Ozet.YemekCeki.Tutar > 0 AndAlso Pos_ekrani.Toplamlar.Ozet.YemekCeki.Id <> 0 Then
                            KartId = Pos_ekrani.Toplamlar.Ozet.YemekCeki.Id
                            KartAd = Pos_ekrani.Toplamlar.Ozet.YemekCeki.Ad
                        Else
                            KartId = Sabitler.KullaniciKasasi
                            KartAd = SabitText.Nakit
                        End If

                        Dim bd As New Tahsilat With {
                            .Id = 0,
                            .KartId = KartId,
                            .Ad = KartAd,
                            .DovizAdAlacak = DovizAdId,
                            .KurAlacak = 1,
                            .Alacak = nakit,
                            .DovizAdBorc = DovizAdId,
                            .YerelBorc = 0,
                            .Borc = 0,
                            .Indirim = pointtttCari
                            }
                        pointtttCari = 0
                        srg.Add(bd)
                    End If
                End If

                ' Veresiye is recorded only when both the POS summary and the device report it. It
                ' uses KartId -1, and the amount comes from the summary, not from OtherPayTotal.
                If Pos_ekrani.Toplamlar.Ozet.Veresiye > 0 AndAlso resultDetails.OtherPayTotal > 0 Then
                    tmpPuan = False
                    Dim KartId As Long = -1
                    Dim KartAd As String = SabitText.Veresiye
                    Dim bd As New Tahsilat With {
                        .Id = 0,
                         .KartId = KartId,
                         .Ad = KartAd,
                         .DovizAdAlacak = DovizAdId,
                         .KurAlacak = 1,
                         .Alacak = Pos_ekrani.Toplamlar.Ozet.Veresiye,
                         .DovizAdBorc = DovizAdId,
                         .YerelBorc = 0,
                         .Borc = 0,
                         .Indirim = pointtttCari
                         }
                    pointtttCari = 0
                    srg.Add(bd)

                End If

                ' Card lines come from the POS summary only when the device returned no bank
                ' payments, no banking app is installed, and the device shows a card total. One
                ' record is written per KrediKartlari entry, with its own amount.
                If bankKarti = False Then
                    If YazarKasaUtil.BankaUygulamasiYuklu = False Then
                        If resultDetails.CardTotalPayment > 0 Then
                            tmpPuan = False
                            For Each kredikartx As TahsilatBilgi In Pos_ekrani.Toplamlar.Ozet.KrediKartlari
                                Dim psrd As New Tahsilat With {
                                    .Id = 0,
                                    .KartId = kredikartx.Id,
                                    .Ad = kredikartx.Ad,
                                    .DovizAdAlacak = DovizAdId,
                                    .KurAlacak = 1,
                                    .Alacak = kredikartx.Tutar,
                                    .DovizAdBorc = DovizAdId,
                                    .YerelBorc = 0,
                                    .Borc = 0,
                                    .Indirim = pointtttCari
                                    }
                                pointtttCari = 0
                                srg.Add(psrd)
                            Next
                        End If
                    End If
                End If

                ' Existing Tahsilat rows for this POS record are deleted first, so a repeated run
                ' does not double them.
                Pos_ekrani.Toplamlar.DeleteToDataTahsilat(Pos_ekrani.Id)

                ' With no payment record, the document is not finished. A normal sale is instead
                ' marked as cancelled with a fixed reason.
                If tmpPuan = False Then
                    For Each rxw As Tahsilat In srg
                        Pos_ekrani.Toplamlar.SetTahsilat = rxw
                    Next
                    Pos_ekrani.YazarKasaBelgesiniBitir(belgeBilgi, iskonto, Nothing, Date.MinValue)
                Else
                    If belgeBilgi.Iptal = False Then
                        belgeBilgi.Iptal = True
                        belgeBilgi.IptalSebebi = "Kasiyer iptal tuşuna bastı"
                    End If
                End If

                ' True is returned for every code 0, including the case where the document was
                ' just marked cancelled.
                Return True
            Else 'Kullanıcı iptal yada kasa ayakta değil

                Return False
            End If
        Catch ex As Exception
            If Not IsNothing(_hata) Then
                Sabitler.GetLog(GetType(VeraMain).ToString).WriteError(ex)
            End If
            Return False
        Finally
            WaitingMessage.BekleyiciMessageClose()
            Pos_ekrani.Enabled = True
        End Try

    End Function

    ''' <summary>
    ''' Marks the POS_GECICI row as logged and stores the reference, Z number and receipt number.
    ''' The Z and receipt numbers fall back to 0 when CInt_ cannot convert them.
    ''' </summary>
    Private Shared Sub MaliBilgileriPosGeciciyeYaz(ByVal resultDetails As ResultDetails)
        Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET KASA_LOG = 1 ,REFNUMBER=" & Pos_ekrani.Refnumber.ToString & ",KASA_Z=" & CInt_(resultDetails.ZNo, 0) & ",KASA_FIS=" & CInt_(resultDetails.DocNo, 0) & " WHERE ID =" & Pos_ekrani.Id.ToString, True)
    End Sub

    ''' <summary>
    ''' Gives the screen the next sale reference. _fiscalReference is fetched again when it is missing or has no
    ''' FiscalId, then SaleReferenceNr is incremented. Past 999999 it becomes LastZNo × 1000 plus
    ''' the day number of the POS row; example: Z 12, GUN_NO 7 gives 12007. The value is stored on
    ''' Pos_ekrani and in POS_GECICI. With no usable reference, Refnumber becomes 0 and error 1016
    ''' is shown.
    ''' </summary>
    Private Sub RefaransNumarasiVer()
        If IsNothing(_fiscalReference) Then
            _fiscalReference = CoreApi.GetInstance().GetFiscalReference()
        ElseIf String.IsNullOrWhiteSpace(_fiscalReference.FiscalId) Then
            _fiscalReference = CoreApi.GetInstance().GetFiscalReference()
        End If
        If Not IsNothing(_fiscalReference) Then
            If Not String.IsNullOrWhiteSpace(_fiscalReference.FiscalId) Then
                _fiscalReference.SaleReferenceNr += 1
                If _fiscalReference.SaleReferenceNr > 999999 Then
                    _fiscalReference.SaleReferenceNr = _fiscalReference.LastZNo * 1000 + Sabitler.DblLocal.GetInt("SELECT GUN_NO FROM POS_GECICI WHERE ID=" & Pos_ekrani.Id)
                End If

                Pos_ekrani.Refnumber = CUInt64_(_fiscalReference.SaleReferenceNr, 0UL)
                Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET REFNUMBER=" & Pos_ekrani.Refnumber & " WHERE ID=" & Pos_ekrani.Id, True)
            Else
                Pos_ekrani.Refnumber = 0UL
                _hata.Goster(1016, "", False)
            End If
        Else
            Pos_ekrani.Refnumber = 0UL
            _hata.Goster(1016, "", False)
        End If
    End Sub

    ''' <summary>
    ''' Logs in cashier 1 with a fixed code and records the outcome in the flag. anaAkrandan True
    ''' suppresses the error message, and False shows the FcrError through _hata.
    ''' </summary>
    Private Function KasiyerGirisi(ByVal anaAkrandan As Boolean) As Boolean
        Dim result As FcrError = CoreApi.GetInstance.LogIn(1, "1111")
        Select Case result
            Case FcrError.None
                _kasiyerGirisiYapildimi = True
                Return True
            Case Else
                _kasiyerGirisiYapildimi = False
        End Select
        If anaAkrandan = False Then _hata.Goster(result, "", False)
        Return False
    End Function

    ''' <summary>
    ''' Opens the keys only when the flag says they are closed. If KeyLock throws, the flag stays
    ''' False, so the next Kontrol tries again.
    ''' </summary>
    Public Sub TusKilidiniAc()
        Try
            If _kasaTusKilidiAcik = False Then
                CoreApi.GetInstance().KeyLock(True)
                _kasaTusKilidiAcik = True
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Closes the keys only if they are open. If KeyLock throws, the flag stays True.
    ''' </summary>
    Public Sub TusKilidiniKapat()
        Try
            If _kasaTusKilidiAcik = True Then
                CoreApi.GetInstance().KeyLock(False)
                _kasaTusKilidiAcik = False
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A new pairing first deletes last_serial.dat, the register's pair file and the stored
    ''' certificate, then pairs using the serial. Otherwise it pairs again by IP and port. Only
    ''' ErrorCode 0 counts as success, and either way the result is only shown as a message.
    ''' </summary>
    Public Sub Eslestir(ByVal yeni As Boolean, ByVal ip As String, ByVal port As Integer, ByVal yazarkasaSerino As String)
        Dim core = CoreApi.GetInstance()
        Dim pr As PairResult
        If yeni = True Then
            If My.Computer.FileSystem.FileExists(Application.StartupPath & "\last_serial.dat") Then My.Computer.FileSystem.DeleteFile(Application.StartupPath & "\last_serial.dat")
            If My.Computer.FileSystem.FileExists(Application.StartupPath & "\" & yazarkasaSerino & "_pair.xml") Then My.Computer.FileSystem.DeleteFile(Application.StartupPath & "\" & yazarkasaSerino & "_pair.xml")
            If My.Computer.FileSystem.FileExists(Application.StartupPath & "\extra\fcr_certificate.cer") Then My.Computer.FileSystem.DeleteFile(Application.StartupPath & "\extra\fcr_certificate.cer")
            pr = core.PairWithCr(ip, port, yazarkasaSerino)
        Else
            pr = core.PairWithCr(ip, port, False)
        End If

        If pr.ErrorCode = 0 Then
            Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "Eşleşme başarılı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, "Eşleşme başarısız", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Replaces the device's settings with VAT groups, one section and one product per STOK_VERGI
    ''' row, the given header lines and one other pay type. It first runs Kontrol, then removes the
    ''' existing settings of these kinds and downloads the new set.
    ''' </summary>
    Public Sub AyarlariYukle(ByVal isyeriNo As Integer, ByVal terminalNo As Integer, ByVal basliklar As ArrayList)
        Try
            Kontrol()
            Dim vk As New Hashtable
            ' Maps a retail VAT rate to its device group: 0→1, 1→2, 10→3, 20→4, matching the
            ' VatGroups added below. A rate not in the table returns Nothing, which CInt_ turns
            ' into 0.
            vk.Add(0, 1)
            vk.Add(1, 2)
            vk.Add(10, 3)
            vk.Add(20, 4)
            Dim vatKontol As Hashtable = vk

            Dim settings = New SettingData With {
                    .HeadItems = New HeadBlock With {
                            .ProductVersion = 1,
                            .SectionVersion = 1,
                            .VatGrpVersion = 1,
                            .MerchantCode = isyeriNo,
                            .TerminalCode = terminalNo
                            }
                    }

            settings.VatGroups.Add(New CrVatGroup(1, 0))
            settings.VatGroups.Add(New CrVatGroup(2, 1))
            settings.VatGroups.Add(New CrVatGroup(3, 10))
            settings.VatGroups.Add(New CrVatGroup(4, 20))

            ' Each row gives a section priced 1 under its KASA_DEPARTMAN_NO. It also gives a
            ' product whose PluNo is the row index, whose barcode is the department number, and
            ' whose stock is 5000000.
            Using urunlerx As Utility.ResultDataTable = Sabitler.DblLocal.GetDataTable("SELECT AD, KDV_PAREKENDE, KASA_DEPARTMAN_NO FROM STOK_VERGI ")
                If urunlerx.NotNothing Then
                    For indexs = 0 To urunlerx.Value.Rows.Count - 1
                        Dim sectionx As New CrSection With {
                        .SectionId = CInt_(urunlerx.Value.Rows(indexs)("KASA_DEPARTMAN_NO"), 0),
                        .Name = urunlerx.Value.Rows(indexs)("AD").ToString.ToUpper,
                        .VatGroup = CInt_(vatKontol(CInt_(urunlerx.Value.Rows(indexs)("KDV_PAREKENDE"), 0)), 0),
                        .Price = 1
                        }
                        settings.Sections.Add(sectionx)
                        Dim prd As New CrProduct With {
                        .PluNo = indexs,
                        .Section = CInt_(urunlerx.Value.Rows(indexs)("KASA_DEPARTMAN_NO"), 0),
                        .ProductName = (urunlerx.Value.Rows(indexs)("AD").ToString)
                        }
                        prd.ProductName = prd.ProductName.ToUpper
                        prd.Barcode = urunlerx.Value.Rows(indexs)("KASA_DEPARTMAN_NO").ToString
                        prd.Price = 1
                        prd.Stock = 5000000
                        settings.Products.Add(prd)
                    Next

                End If
            End Using

            Dim startFrom As Integer = 0
            ' Header lines are numbered from 1 in list order and uppercased.
            For Each s0 As String In basliklar
                startFrom += 1
                Dim har As New CrReceiptHeader With {.LineNo = startFrom, .LineText = s0}
                har.LineText = har.LineText.ToUpper
                settings.ReceipHeaders.Add(har)
            Next

            ' Id 1 is the other payment type that Fis uses for Veresiye.
            Dim pp As New CrOtherPayType With {.Id = 1, .Name = "KRD/VAD/AÇKH."}
            settings.OtherPayTypes.Add(pp)

            ' The SettingItem values are added into one value for RemoveSettings, covering every
            ' kind of setting this method then downloads.
            Dim topla As Integer
            topla = 0
            topla += CInt_(SettingItem.PaymentTypes, 0)
            topla += CInt_(SettingItem.Sections, 0)
            topla += CInt_(SettingItem.ReceipHeaders, 0)
            topla += CInt_(SettingItem.VatGroups, 0)
            topla += CInt_(SettingItem.TableData, 0)
            topla += CInt_(SettingItem.DailyTexts, 0)
            topla += CInt_(SettingItem.Products, 0)
            topla += CInt_(SettingItem.OtherPayTypes, 0)
            CoreApi.GetInstance.RemoveSettings(topla)
            Dim settingResults As FcrError = CoreApi.GetInstance().TrySettingDownload(settings)
            ' Success is judged by the enum name "None", and any other name is shown with the
            ' failure message.
            If settingResults.ToString = "None" Then
                Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "İşlem tamamlandı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            Else
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, settingResults.ToString & " işlem başarısız", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            End If
        Catch ex As Exception
            Sabitler.GetLog(GetType(VeraMain).ToString).WriteError(ex)
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Prints an X or Z report after a ping that also logs in, showing login errors. After a
    ''' successful Z report, KasadanZRaporuAlindiPostanRaporAl runs. Returns True only when the
    ''' device reports FcrError.None.
    ''' </summary>
    Public Function Raporlar(ByVal rt As String) As Boolean
        If KasaPing(False) = True Then
            Dim sonuc As FcrError = 0
            Select Case rt
                Case "X"
                    Dim core = CoreApi.GetInstance()
                    sonuc = core.PrintXReport(_headItems)
                Case "Z"
                    Dim core = CoreApi.GetInstance()
                    sonuc = core.PrintZReport(_headItems)
                    If sonuc = FcrError.None Then KasadanZRaporuAlindiPostanRaporAl()

            End Select
            If sonuc = FcrError.None Then
                Return True
            Else
                Return False
            End If
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, "Kasa ping edilemedi KASA bağlantınızı kotrol ediniz", YazarKasaUtil.Ip, True, 6000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            Return False
        End If

    End Function

    ''' <summary>
    ''' Any exception from OpenDrawer is ignored, so a drawer failure never reaches the caller.
    ''' </summary>
    Public Sub ParaCekmecesiniAc()
        Try
            CoreApi.GetInstance().OpenDrawer()
        Catch ex As Exception
        End Try
    End Sub


End Class
End Namespace
