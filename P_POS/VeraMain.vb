' Drives a networked fiscal cash register through IntegrationCore.CoreApi for the POS screen. A
' single lazily built instance connects at startup: it finds the device by its stored IP or,
' failing that, by its MAC address, logs the cashier in and caches the fiscal reference. Fis turns
' the current Pos_ekrani document into a SaleData request. It first asks the device whether the
' stored reference number already holds a receipt, then sends items, discounts and payments, and
' writes the returned payments back as Tahsilat rows. Login and key-lock state live in two flags
' that Kontrol checks before a sale or settings download. The other public members pair the
' device, download settings, print X or Z reports and open the drawer.
Imports System.IO

Public Class VeraMain
    ''' <summary>
    ''' Cached fiscal reference whose SaleReferenceNr is incremented to give each new sale its
    ''' reference number; set to Nothing when the device reports error 5 so a fresh one is fetched.
    ''' </summary>
    Private _fiscalReference As IntegrationCore.FiscalReference
    ''' <summary>
    ''' Header block sent with every sale and report; it is only filled when the constructor creates
    ''' the CoreApi instance, so it stays Nothing if an instance already existed.
    ''' </summary>
    Private ReadOnly _headItems As IntegrationCore.HeadBlock = Nothing
    ''' <summary>
    ''' Shows device error codes and carries the CihazAgdami and YazdimiSorusu flags that Fis reads
    ''' after a sale attempt.
    ''' </summary>
    Private ReadOnly _hata As New VeraHata()
    ''' <summary>
    ''' True only after a successful LogIn; Kontrol uses it to avoid logging in again before every
    ''' sale.
    ''' </summary>
    Private _kasiyerGirisiYapildimi As Boolean = False
    ''' <summary>
    ''' Tracks whether KeyLock(True) has been sent so the unlock and lock calls are each issued once
    ''' per state change.
    ''' </summary>
    Private _kasaTusKilidiAcik As Boolean = False

    ''' <summary>
    ''' Lazy defaults to thread-safe creation, so the constructor (with its ping and login) runs
    ''' once on first access to GetInstance.
    ''' </summary>
    Private Shared ReadOnly Lazy As New Lazy(Of VeraMain)(Function() New VeraMain(False))

    Public Shared ReadOnly Property GetInstance As VeraMain
        Get
            Return Lazy.Value
        End Get
    End Property

    ''' <summary>
    ''' Shows a waiting message for the whole connection attempt and closes it at the end; with
    ''' elileEslesme False, the only value the Lazy passes, KasaPing runs immediately.
    ''' </summary>
    Private Sub New(Optional elileEslesme As Boolean = False)
        WaitingMessage.BekleyiciMessageOpen()
        WaitingMessage.BekleyiciMessageSetDescription("Kasa ile eşleşiliyor")
        ' CoreApi is a process-wide instance, so vendor data and the header block are set up only
        ' on first creation.
        If IsNothing(IntegrationCore.CoreApi.GetInstance()) Then
            IntegrationCore.CoreApi.CreateInstance(YazarKasaUtil.VendorSerial, YazarKasaUtil.VendorName, YazarKasaUtil.VendorModel)
            _headItems = New IntegrationCore.HeadBlock() With {
                .MerchantCode = YazarKasaUtil.IsyeriNo,
                .TerminalCode = YazarKasaUtil.TerminalNo,
                .RegisterNumber = 1,
                .ProductVersion = YazarKasaUtil.Versiyon,
                .SectionVersion = YazarKasaUtil.Versiyon,
                .VatGrpVersion = YazarKasaUtil.Versiyon
            }
        End If
        If Not elileEslesme Then
            ' True suppresses login error popups during startup, because KasiyerGirisi shows
            ' errors only when this argument is False.
            KasaPing(True)
        End If
        WaitingMessage.BekleyiciMessageClose()
    End Sub

    ''' <summary>
    ''' Kasa ip adresi üzerinde ping arar ip adresi boş ise boş bir ip adresine ping arar eğer ki ip adresi boş olur ip bulunamaz
    ''' İp adresi ping alır ise ve daha önce bahsedilen ip boş ise yeni kasa bulunmuştur eşleşmesi yapılmış kasa dışındaki bir kasadır
    ''' Yeniden pair işlemi yapmalıdır bu ip kasa üzerine yapıştırılır
    ''' Eğer ki eşleşmesi yapılmış kasanın ip numarası bulunamaz ve eşleşmesi yapılmış kasa mac adresi verildi ise mac adresine göre kasayı arar kasanın ip numarasını bulur
    ''' Eğer kasanın eski ip adresi ile bulunan ip adresi farkı ise yeni ip adresi yazılır ve kasa çalıştırılır
    ''' </summary>
    Private Function KasaPing(anaAkrandan As Boolean) As Boolean
        ' Success on the stored IP still rewrites the pair file when the IP differs from the one
        ' saved before the MAC check, keeping the file in step with the address in use.
        If Sabitler.PingSet(YazarKasaUtil.Ip) Then
            If YazarKasaUtil.Ip <> YazarKasaUtil.MacKontolOncesiIp Then EslesmeDosyasiYaz()
            KasiyerGirisi(anaAkrandan)
            _fiscalReference = IntegrationCore.CoreApi.GetInstance().GetFiscalReference()
            Return True
        Else
            ' The MAC is only tried when it looks like a real address (more than one character and
            ' containing a dash or colon); colons are turned into dashes before lookup.
            If YazarKasaUtil.Mac.Trim.Length > 1 AndAlso (InStr(YazarKasaUtil.Mac, "-") > 0 Or InStr(YazarKasaUtil.Mac, ":") > 0) Then
                Dim ipBulucu As New MacToIp
                Dim yeni = ipBulucu.FindIpFromMacAddress(YazarKasaUtil.Mac.Replace(":", "-"))
                ' The found IP must be non-empty, different from the current one and answer a ping
                ' before it replaces YazarKasaUtil.Ip; otherwise the device is treated as
                ' unreachable.
                If Not String.IsNullOrWhiteSpace(yeni) AndAlso yeni <> YazarKasaUtil.Ip AndAlso Sabitler.PingSet(yeni) Then
                    YazarKasaUtil.Ip = yeni
                    EslesmeDosyasiYaz()
                    KasiyerGirisi(anaAkrandan)
                    _fiscalReference = IntegrationCore.CoreApi.GetInstance().GetFiscalReference()
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' Rewrites the DeviceIp element of the serial-named pair file with the current IP, copying
    ''' every other line unchanged; a missing file is left alone.
    ''' </summary>
    Private Sub EslesmeDosyasiYaz()
        Dim sonuc As New ArrayList
        Dim fileName As String = Application.StartupPath & "\" & YazarKasaUtil.Serino.Trim & "_pair.xml"
        If File.Exists(fileName) Then

            Using rd As New StreamReader(fileName)
                Dim satir As String = rd.ReadLine()
                While satir IsNot Nothing
                    ' The whole line is replaced, so any other content or indentation on the line
                    ' holding DeviceIp is dropped.
                    If InStr(satir, "<DeviceIp>") > 0 Then
                        sonuc.Add("<DeviceIp>" & YazarKasaUtil.Ip & "</DeviceIp>")
                    Else
                        sonuc.Add(satir)
                    End If
                    satir = rd.ReadLine
                End While
            End Using
            ' The file is only rewritten when at least six lines were read, so a truncated or
            ' empty file is not overwritten.
            If sonuc.Count >= 6 Then
                System.IO.File.WriteAllLines(fileName, sonuc.Cast(Of String))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lazily restores device state before a sale or settings download: logs in if not yet logged
    ''' in and unlocks the keys if they are still locked.
    ''' </summary>
    Private Sub Kontrol()
        If Not _kasiyerGirisiYapildimi Then KasiyerGirisi(False)
        If Not _kasaTusKilidiAcik Then TusKilidiniAc()
    End Sub

    ''' <summary>
    ''' Sends the current POS document to the device as a sale or cancellation and returns True when
    ''' the device confirms it and the payments are written back. Every exit, including early
    ''' returns, goes through the Finally block that re-enables the screen.
    ''' </summary>
    Public Function Fis(belgeBilgi As BelgeTipi) As Boolean
        Dim reklamFisi As Boolean = False
        Try
            Pos_ekrani.Enabled = False
            WaitingMessage.BekleyiciMessageOpen()

            ' The ping is tried twice before the device is treated as unreachable.
            If Not Sabitler.PingSet(YazarKasaUtil.Ip) AndAlso Not Sabitler.PingSet(YazarKasaUtil.Ip) Then
                If YazarKasaUtil.Mac.Trim.Length > 1 AndAlso (InStr(YazarKasaUtil.Mac, "-") > 0 Or InStr(YazarKasaUtil.Mac, ":") > 0) Then
                    Dim ipBulucu As New MacToIp
                    Dim yeni = ipBulucu.FindIpFromMacAddress(YazarKasaUtil.Mac.Replace(":", "-"))
                    ' A MAC lookup that finds a different reachable IP updates YazarKasaUtil.Ip
                    ' and shows error 1017 with the old and new address, but still returns False,
                    ' so the sale must be sent again; here the pair file is not rewritten.
                    If Not String.IsNullOrWhiteSpace(yeni) AndAlso YazarKasaUtil.Ip <> yeni Then
                        If Sabitler.PingSet(yeni) Then
                            _hata.Goster(1017, "Eski : " & YazarKasaUtil.Ip & " Yeni : " & yeni, False)
                            YazarKasaUtil.Ip = yeni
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
            End If

            ' Login and key unlock must happen before any sale request, and must come after the
            ' reachability check so they are not tried against an unreachable device.
            Kontrol()

            Dim saleInfo As New IntegrationCore.SaleData()
            Select Case belgeBilgi.Tipi
                ' Paper invoice types attach an invoice block; a serial of "$" leaves
                ' FaturaYazilacakMi unchanged, while the electronic archive type always clears it.
                Case BelgeTipi.Tip.FATURA, BelgeTipi.Tip.E_FATURA, BelgeTipi.Tip.E_ARSIV_KAGIT
                    saleInfo.InvoiceBlock = New IntegrationCore.InvoiceDetails(belgeBilgi.VergiNumarasi, belgeBilgi.SeriNo, belgeBilgi.SeriNo)
                    If belgeBilgi.SeriNo <> "$" Then belgeBilgi.FaturaYazilacakMi = True '-- Entegre global.aspx dan gönderildi.
                Case BelgeTipi.Tip.E_ARSIV_ELEKTRONIK
                    saleInfo.InvoiceBlock = New IntegrationCore.InvoiceDetails(belgeBilgi.VergiNumarasi, belgeBilgi.SeriNo, belgeBilgi.SeriNo)
                    belgeBilgi.FaturaYazilacakMi = False
            End Select

            If belgeBilgi.Iptal Then
                saleInfo.CancelRcpt = IntegrationCore.ActivePassive.Active
            End If

            ' Asks the device to void the receipt if power fails mid-sale.
            saleInfo.VoidOnPowerFail = IntegrationCore.ActivePassive.Active

            saleInfo.HeadItems = _headItems
            Dim res As IntegrationCore.ResultDetails
            Dim responseError As Integer
            ' CInt_ later turns the reference into an Integer, so a missing (0) reference or one
            ' above Integer.MaxValue gets a new number instead of being checked on the device.
            If CDec(Pos_ekrani.Refnumber) = 0 OrElse CDec(Pos_ekrani.Refnumber) > 2147483647 Then
                RefaransNumarasiVer()
            Else

                ' Asks the device about the receipt under the current reference number and decides
                ' whether to reuse, cancel or replace it; the loop only repeats after a successful
                ' re-login on error 63.
                Do
                    res = IntegrationCore.CoreApi.GetInstance().TrySaleResult(saleInfo.HeadItems, Sabitler.CInt_(Pos_ekrani.Refnumber, 0))
                    responseError = res.ResponseError
                    If responseError = 0 Then
                        ' A stored receipt counts as this sale only when its amount equals the
                        ' screen's grand total and it was printed today; any mismatch gets a new
                        ' reference.
                        If Sabitler.CDec_(res.SaleAmount, 0) = Pos_ekrani.Toplamlar.GenelToplam AndAlso res.ReceiptDate.Date = Date.Now.Date Then
                            '2. Hiç ödeme alınmamış ve iptal istenmişse refarans numarası yollanan fişi kasadan bulup iptal et    ...
                            Dim hicOdemeAlinmamis As Boolean = (res.BankPayments.Count = 0 AndAlso res.CashPayment = 0 AndAlso res.CardTotalPayment = 0 AndAlso res.OtherPayTotal = 0)
                            ' With no payment recorded, a cancellation jumps straight to the
                            ' result handling with this result, and a normal sale takes a new
                            ' reference so a fresh receipt is printed.
                            If hicOdemeAlinmamis AndAlso belgeBilgi.Iptal Then
                                '--iptal edebilirsin
                                GoTo SonucKontrol
                            ElseIf hicOdemeAlinmamis AndAlso Not belgeBilgi.Iptal Then
                                RefaransNumarasiVer()
                                Exit Do
                            ElseIf Not hicOdemeAlinmamis AndAlso belgeBilgi.Iptal Then
                                ' A receipt that already has payments cannot be cancelled; the
                                ' user is told to take a collection instead and the method returns
                                ' False.
                                Using bilgiRaporu As New BilgilendirFrm
                                    bilgiRaporu.metinLabel.Text = "Daha önce tahsil edilmiş bir belgeyi iptal edemezsiniz".ToString & vbCrLf

                                    bilgiRaporu.EkAcikalama = "Lütfen TAHSİLAT işlemi yapınız"

                                    bilgiRaporu.ShowDialog()
                                End Using
                                Return False
                            Else '-- kasaya yazılmış hem de pos bulutunda hemde yazarkasa onay vermiş
                                ' Paid and not a cancellation: the receipt already exists, so its
                                ' result is processed as if just printed, skipping a second sale.
                                GoTo SonucKontrol
                            End If
                        Else
                            RefaransNumarasiVer()
                            Exit Do
                        End If
                    ElseIf responseError = 5 Then ' yanlış fiş iptali
                        ' Error 5 drops the cached fiscal reference so RefaransNumarasiVer fetches
                        ' a fresh one from the device before numbering.
                        _fiscalReference = Nothing
                        RefaransNumarasiVer()
                        Exit Do 'return false yazmıyor
                    ElseIf responseError = 63 Then
                        ' Error 63 is answered by logging in again and repeating the query; a
                        ' failed login aborts the sale.
                        If Not KasiyerGirisi(False) Then Return False
                    Else
                        ' Any other error leaves the loop and keeps the current reference number
                        ' for the sale.
                        Exit Do
                    End If

                Loop
            End If
            ' RefaransNumarasiVer sets the reference to 0 when it cannot get a fiscal reference,
            ' which stops the sale here.
            If CDec(Pos_ekrani.Refnumber) = 0 Then Return False

            saleInfo.RefNumber = Sabitler.CInt_(Pos_ekrani.Refnumber, 0)
            Dim promosyonToplami As Decimal = 0
            Dim puanToplami As Decimal = 0
            Dim hediyeCekiTopLamI As Decimal = 0
            puanToplami = Pos_ekrani.Toplamlar.GetPuanTotal
            hediyeCekiTopLamI = Pos_ekrani.Toplamlar.GetHediyeCekiTotal

            ' Custom messages fill numbered slots from 1. Example: points and a gift cheque use
            ' slots 1 and 2, a blank separator goes to slot 3 and Rpi to slot 4; with neither, Rpi
            ' takes slot 1.
            Dim customMsj As Integer = 1
            If puanToplami > 0 Then
                saleInfo.PutCustomMessage(customMsj, "Puan:" & Sabitler.YuvarlaSatir(puanToplami).ToString)
                customMsj += 1
            End If
            If hediyeCekiTopLamI > 0 Then
                saleInfo.PutCustomMessage(customMsj, " H.Çeki:" & Sabitler.YuvarlaSatir(hediyeCekiTopLamI).ToString)
                customMsj += 1
            End If
            If Sabitler.TahsilattanSonraKasayaYaz Then : saleInfo.PutCustomMessage(customMsj, " Çağrıno:" & belgeBilgi.GunNo) : customMsj += 1 : End If
            If customMsj > 1 Then saleInfo.PutCustomMessage(customMsj, " ") : customMsj += 1
            saleInfo.PutCustomMessage(customMsj, belgeBilgi.Rpi)


            Dim saledetaylari As New IntegrationCore.SaleDetails() With {.FiscalId = YazarKasaUtil.Serino, .ExtendedVersion = True}


            ' Item-by-item sending is used only up to 99 rows and when department-only selling is
            ' off; otherwise the per-department totals below are sent.
            If Not YazarKasaUtil.DevamliDepartmanSat AndAlso Pos_ekrani.urunlerPanel.Controls.Count <= 99 Then
                Dim transactionItem As IntegrationCore.TransactionItem
                For Each su As Satir In Pos_ekrani.urunlerPanel.Controls
                    ' Negative rows are not sent as items; their absolute values are summed into
                    ' promosyonToplami and sent as part of the subtotal discount.
                    If su.Tutar >= 0 Then
                        ' satirPlu is the rounded per-unit price including extras and items sold
                        ' together; comparing it with the unrounded fiyat shows whether the unit
                        ' price is exact at line precision.
                        Dim satirPlu As Decimal = Sabitler.YuvarlaSatir(su.Fiyat * su.FiyatCarpani + (su.UruneklerininTutari + su.BirliketeSatilanlatTutari) / su.Miktar)
                        Dim fiyat As Decimal = su.Fiyat * su.FiyatCarpani + (su.UruneklerininTutari + su.BirliketeSatilanlatTutari) / su.Miktar
                        Dim department As Integer = Sabitler.CInt_(su.Departman, 0)
                        Dim urunAd As String = su.AdLabel
                        Dim iskonto As Decimal = su.IskontoTutar + su.Promasyon
                        Dim barkod As String = String.Empty
                        Dim miktar As Decimal = su.Miktar
                        'iskonto varsa birim fiyat değişecek
                        If satirPlu <> fiyat Then
                            satirPlu = su.Tutar + iskonto
                            miktar = 1
                            If su.Miktar <> 1 Then
                                urunAd = "{0}{1}{2}"
                                urunAd = String.Format(urunAd, su.MiktarLabel, "X", su.AdLabel)
                            End If
                        End If
                        ' The device name is cleaned by TemizleKasa and cut to 18 characters; a
                        ' weighed item later gets ".." appended.
                        urunAd = Mid(Sabitler.TemizleKasa(urunAd, False), 1, 18)
                        If YazarKasaUtil.BarkodYazdir Then
                            barkod = su.Barkod
                        End If
                        Dim teraziTartimBayrak As Boolean = False
                        ' A row is weighable when its barcode's first two characters are a scale
                        ' prefix or its quantity is fractional, e.g. 1.25 differs from
                        ' CInt_(1.25).
                        If Sabitler.TeraziTartimBayragi.Contains(Mid(su.Barkod, 1, 2)) Or Sabitler.CInt_(miktar, 0) <> miktar Then
                            'ters etiket okutulduğu zaman tartım bayrağı yapıştır
                            'öte yandan tartım bayrağı yapıştığında satırıda tartım satırı olarak almalı tartımlıon için birim fiyat satır miktarda aynı kalır
                            teraziTartimBayrak = True
                            urunAd = urunAd & ".."
                        End If

                        'tek bir adet için toplam inidirimi bulunuyor daha sonra 999 adet için de iskonto hesaplanıyor
                        '79.ZN.3012  Pos bulutunda 999 adet üstü satırlar kasaya aktarılırken hata veriyordu 
                        '7 adet alıp 7 de iskonto alınca kasaya böleni sıfır olduğu için böyle fazladan kod yazıldı
                        If miktar > 999 Then
                            Dim kalanim As Integer = Sabitler.CInt_(miktar, 0) \ 999 '"6" adet gönder kalanda 0 adet gönder
                            Dim kalan999 As Decimal = miktar - kalanim * 999 ' yeni miktar dosyadaki kalan satır miktarı ise "0" yeni miktar
                            Dim toplamIskontoAdet As Integer = Sabitler.CInt_((iskonto / su.Miktar) * 999, 0)
                            Dim kalanIskonto As Decimal = iskonto - toplamIskontoAdet * kalanim
                            For i As Integer = 1 To kalanim
                                transactionItem = New IntegrationCore.TransactionItem(0, barkod, department, 999, satirPlu, urunAd)
                                transactionItem.ItemAdjustment.AdjustmentValue = toplamIskontoAdet
                                transactionItem.IsWeighable = teraziTartimBayrak
                                saledetaylari.TransactionItems.Add(transactionItem)
                            Next

                            If kalan999 > 0 Then
                                transactionItem = New IntegrationCore.TransactionItem(0, barkod, department, kalan999, satirPlu, urunAd)
                                transactionItem.ItemAdjustment.AdjustmentValue = kalanIskonto
                                transactionItem.IsWeighable = teraziTartimBayrak
                                saledetaylari.TransactionItems.Add(transactionItem)

                            End If
                        Else
                            ' A treat row (price 0 with a pre-treat price) is sent at its old
                            ' price with a discount equal to price × quantity, e.g. 2 × 15 with a
                            ' 30 discount, so its net is zero.
                            If su.Fiyat = 0 And su.IkramOncesiFiyat > 0 Then
                                transactionItem = New IntegrationCore.TransactionItem(0, barkod, department, su.Miktar, su.IkramOncesiFiyat, urunAd)
                                transactionItem.ItemAdjustment.AdjustmentValue = su.IkramOncesiFiyat * su.Miktar
                            Else
                                transactionItem = New IntegrationCore.TransactionItem(0, barkod, department, miktar, satirPlu, urunAd)
                                transactionItem.ItemAdjustment.AdjustmentValue = iskonto
                            End If
                            transactionItem.IsWeighable = teraziTartimBayrak
                            saledetaylari.TransactionItems.Add(transactionItem)
                        End If
                    Else
                        promosyonToplami += Math.Abs(su.Tutar)
                    End If
                Next
            Else

                '--- departman toplamlarını al
                '--- iskonto bunla iştigil etme
                '--- iade ürün bunlaişie etme
                reklamFisi = True
                Dim departmans As New Collections.Hashtable
                For Each su As Satir In Pos_ekrani.urunlerPanel.Controls
                    ' Rows are summed per department, so negative rows lower their department's
                    ' total instead of becoming separate discounts.
                    If Not departmans.Contains(su.Departman) Then
                        departmans.Add(su.Departman, su.Tutar)
                    Else
                        Dim toplamsu As Decimal = Sabitler.CDec_(departmans(su.Departman), 0) + su.Tutar
                        departmans(su.Departman) = toplamsu
                    End If
                Next
                Dim d As IDictionaryEnumerator = departmans.GetEnumerator()
                Do While (d.MoveNext())
                    Dim item As DictionaryEntry = d.Current
                    ' Only departments with a positive total are sent, each as one line of
                    ' quantity 1 at the department total.
                    If Sabitler.CDec_(item.Value, 0) > 0 Then
                        Dim transactionDepartmanV2 As IntegrationCore.TransactionItem
                        transactionDepartmanV2 = New IntegrationCore.TransactionItem(Sabitler.CInt_(item.Key, 0), 1, Sabitler.CDec_(item.Value, 0))
                        saledetaylari.TransactionItems.Add(transactionDepartmanV2)
                    End If
                Loop

            End If

            ' Customer discount, register discount total, negative-row promotions and points are
            ' combined into one rounded subtotal discount.
            Dim netIndirimTutari As Decimal = (Pos_ekrani.Toplamlar.CariIndirimTutari + Pos_ekrani.Toplamlar.YazarkasaIcinIndirimToplami + promosyonToplami + puanToplami)
            If netIndirimTutari > 0 Then
                saledetaylari.SubtotalDiscount = Sabitler.YuvarlaSatir(netIndirimTutari)
            End If

            saleInfo.SaleBlock = saledetaylari
            'bankapyment olmaması halinde array nesnesi yarat hatayı önler
            For n As Integer = 0 To (4 - saledetaylari.BankPayments.Count)
                Dim bosBankaOdemesi As New IntegrationCore.BankPayment
                saledetaylari.BankPayments.Add(bosBankaOdemesi)
            Next
            saledetaylari.CashPayment = 0
            If Not belgeBilgi.Iptal Then
                Pos_ekrani.Toplamlar.Ozet = Nothing
                ' A meal voucher whose Id is among the loaded vouchers is sent as a card total;
                ' otherwise its amount goes as cash with a replacement invoice block, and the
                ' device keys are locked.
                If Pos_ekrani.Toplamlar.Ozet.YemekCeki.Tutar > 0 Then
                    If Not IsNothing(YazarKasaUtil.YukluYemekCekleri) AndAlso YazarKasaUtil.YukluYemekCekleri.Contains(Pos_ekrani.Toplamlar.Ozet.YemekCeki.Id) Then
                        saledetaylari.CardTotalPayment = Pos_ekrani.Toplamlar.Ozet.YemekCeki.Tutar
                    Else
                        saledetaylari.CashPayment = Pos_ekrani.Toplamlar.Ozet.YemekCeki.Tutar
                        saleInfo.InvoiceBlock = New IntegrationCore.InvoiceDetails("", "#", "")
                        Call TusKilidiniKapat()
                    End If
                Else
                    '--Banka kartı için -1 açık parayı kesinlikle verme Sybenoya biz gönderiyoruz
                    If Pos_ekrani.Toplamlar.Ozet.Kredi > 0 Then
                        saledetaylari.CardTotalPayment = Pos_ekrani.Toplamlar.Ozet.Kredi
                    End If

                    If Pos_ekrani.Toplamlar.Ozet.Nakit > 0 Then
                        ' When the money handed over exceeds both the cash share and the document
                        ' total, the tendered amount is sent so the device prints the change.
                        ' Example: total 47, cash 47, handed 50 sends 50.
                        If belgeBilgi.Para > Pos_ekrani.Toplamlar.Ozet.Nakit And belgeBilgi.Para > Pos_ekrani.Toplamlar.Tutar Then
                            saledetaylari.CashPayment = belgeBilgi.Para
                        Else
                            saledetaylari.CashPayment = Pos_ekrani.Toplamlar.Ozet.Nakit
                        End If
                    End If

                    ' Credit sales are sent as other payment type 1.
                    If Pos_ekrani.Toplamlar.Ozet.Veresiye > 0 Then
                        saledetaylari.AddOtherPayment(New IntegrationCore.OtherPayment(1, Pos_ekrani.Toplamlar.Ozet.Veresiye))
                    End If
                End If
            End If

            ' The reference number is saved in the document note before printing, so it can be
            ' recovered even if the sale call fails.
            Notlar.NotuGuncelle(Pos_ekrani.Id, Notlar.Tip.BELGE_NOTU, "rn:".ToString & Pos_ekrani.Refnumber.ToString)
            Pos_ekrani.BelgeNotuGuncelle()
            ' Repeats the sale while the device returns error 63 and a new login succeeds; a
            ' failed login ends the loop with error 63 kept.
            Do
                res = IntegrationCore.CoreApi.GetInstance().TrySale(saleInfo, True)
                responseError = res.ResponseError
            Loop While responseError = 63 AndAlso KasiyerGirisi(False)

            _hata.Goster(responseError, "", False)

            Select Case responseError
                ' For these codes, when the error flags the device as on the network, waits two
                ' seconds and asks the device for the result under the same reference, since the
                ' receipt may have printed anyway.
                Case 91, 100, 1004, 1006
                    WaitingMessage.BekleyiciMessageOpen()
                    If _hata.CihazAgdami Then
                        Threading.Thread.Sleep(2000)
                        res = IntegrationCore.CoreApi.GetInstance().TrySaleResult(saleInfo.HeadItems,
                        Sabitler.CInt_(Pos_ekrani.Refnumber, 0))
                        responseError = res.ResponseError
                        _hata.Goster(responseError, "", False)
                    End If
            End Select

            ' When the error handler asks whether the receipt printed, an OK answer rebuilds the
            ' result as a full cash payment (AQ 0) or as one bank payment for acquirer AQ, and
            ' treats the sale as successful.
            If (_hata.YazdimiSorusu) Then
                _hata.YazdimiSorusu = False
                Using sa As New VeraHataVerdi()
                    sa.KasaAgaBaglini = Sabitler.PingSet(YazarKasaUtil.Ip)
                    sa.S = belgeBilgi.Kontrol
                    sa.ShowDialog()
                    If sa.DialogResult = DialogResult.OK Then
                        'alınan cevap bu ise nakit olucak cevap basılacak fiş
                        res.CashPayment = 0
                        res.BankPayments.Clear()
                        If sa.AQ = 0 Then
                            res.CashPayment = Pos_ekrani.Toplamlar.Tutar
                            responseError = 0
                        Else
                            res.BankPayments.Add(New IntegrationCore.BankPayment())
                            res.BankPayments(0).Amount = Pos_ekrani.Toplamlar.Tutar
                            res.BankPayments.Item(0).AcquirerId = sa.AQ
                            responseError = 0
                        End If
                    End If
                End Using
            End If
' Also reached directly from the reference check when the device already holds a matching receipt;
' res is then the TrySaleResult answer.
SonucKontrol:
            If responseError = 0 Then
                'pos bulutuna yazmadığımız için saveden direk kasa fişini yazalım asp.netten kasa fişini döndürelim
                MaliBilgileriPosGeciciyeYaz(res)
                Dim tahsilatlar As New List(Of Tahsilat)
                Dim yalnizIndirimVarMi As Boolean = True
                Dim kartGonderildimi As Boolean = False
                ' The collection discount is attached to the first Tahsilat row only; each row
                ' sets the running value to 0 after using it.
                Dim indirimPosBulutundaYazildi As Decimal = Pos_ekrani.Toplamlar.ToplamTahsilatIndirimi
                For n As Integer = 0 To res.BankPayments.Count - 1
                    kartGonderildimi = True
                    yalnizIndirimVarMi = False
                    ' Acquirer ids map to a card through GetAQToId; without a match, the meal
                    ' voucher is used if present, otherwise the user's cash register under the
                    ' cash name.
                    Dim buAdId = YazarKasaUtil.GetAQToId(res.BankPayments(n).AcquirerId)
                    Dim kartId As Long
                    Dim kartAd As String
                    If buAdId.Id > 0 Then
                        kartId = buAdId.Id
                        kartAd = buAdId.Ad
                    ElseIf Pos_ekrani.Toplamlar.Ozet.YemekCeki.Tutar > 0 AndAlso Pos_ekrani.Toplamlar.Ozet.YemekCeki.Id <> Nothing Then
                        kartId = Pos_ekrani.Toplamlar.Ozet.YemekCeki.Id
                        kartAd = Pos_ekrani.Toplamlar.Ozet.YemekCeki.Ad
                    Else
                        kartId = Sabitler.KullaniciKasasi
                        kartAd = Sabitler.SabitText.Nakit
                    End If


                    ' Alacak adds PointsToUse to the paid amount, so points spent through the bank
                    ' are counted in the same row.
                    Dim tahsilat As New Tahsilat With {.Id = 0, .KartId = kartId, .Ad = kartAd, .DovizAdAlacak = Sabitler.DovizAdId, .KurAlacak = 1, .Alacak = res.BankPayments(n).Amount + res.BankPayments(n).PointsToUse, .DovizAdBorc = Sabitler.DovizAdId, .YerelBorc = 0, .Borc = 0, .Indirim = indirimPosBulutundaYazildi}
                    indirimPosBulutundaYazildi = 0
                    tahsilatlar.Add(tahsilat)
                Next
                If res.CashPayment > 0 Then
                    If res.CashPayment > 0 Then
                        yalnizIndirimVarMi = False
                        Dim kartId As Long
                        Dim kartAd As String
                        If Pos_ekrani.Toplamlar.Ozet.YemekCeki.Tutar > 0 AndAlso Pos_ekrani.Toplamlar.Ozet.YemekCeki.Id <> Nothing Then
                            kartId = Pos_ekrani.Toplamlar.Ozet.YemekCeki.Id
                            kartAd = Pos_ekrani.Toplamlar.Ozet.YemekCeki.Ad
                        Else
                            kartId = Sabitler.KullaniciKasasi
                            kartAd = Sabitler.SabitText.Nakit
                        End If
                        Dim tahsilatSatir As New Tahsilat With {.Id = 0, .KartId = kartId, .Ad = kartAd, .DovizAdAlacak = Sabitler.DovizAdId, .KurAlacak = 1, .Alacak = res.CashPayment, .DovizAdBorc = Sabitler.DovizAdId, .YerelBorc = 0, .Borc = 0, .Indirim = indirimPosBulutundaYazildi}
                        indirimPosBulutundaYazildi = 0
                        tahsilatlar.Add(tahsilatSatir)
                    End If
                End If
                ' The credit share is written back with card id -1 only when the device also
                ' reports an other-payment total.
                If Pos_ekrani.Toplamlar.Ozet.Veresiye > 0 AndAlso res.OtherPayTotal > 0 Then
                    yalnizIndirimVarMi = False
                    Dim tahsilatSatir As New Tahsilat With {.Id = 0, .KartId = -1, .Ad = Sabitler.SabitText.Veresiye, .DovizAdAlacak = Sabitler.DovizAdId, .KurAlacak = 1, .Alacak = Pos_ekrani.Toplamlar.Ozet.Veresiye, .DovizAdBorc = Sabitler.DovizAdId, .YerelBorc = 0, .Borc = 0, .Indirim = indirimPosBulutundaYazildi}
                    indirimPosBulutundaYazildi = 0
                    tahsilatlar.Add(tahsilatSatir)
                End If
                ' Card rows come from the screen's card list only when the device returned no bank
                ' payments, no bank application is installed and a card total was reported.
                If Not kartGonderildimi AndAlso Not YazarKasaUtil.BankaUygulamasiYuklu AndAlso res.CardTotalPayment > 0 Then
                    yalnizIndirimVarMi = False
                    For Each kart As TahsilatBilgi In Pos_ekrani.Toplamlar.Ozet.KrediKartlari
                        Dim tahsilatSatir As New Tahsilat With {
                            .Id = 0,
                            .KartId = kart.Id,
                            .Ad = kart.Ad,
                            .DovizAdAlacak = Sabitler.DovizAdId,
                            .KurAlacak = 1,
                            .Alacak = kart.Tutar,
                            .DovizAdBorc = Sabitler.DovizAdId,
                            .YerelBorc = 0,
                            .Borc = 0,
                            .Indirim = indirimPosBulutundaYazildi
                        }
                        indirimPosBulutundaYazildi = 0
                        tahsilatlar.Add(tahsilatSatir)
                    Next
                End If
                ' Existing collection rows for this document are deleted before the new ones are
                ' set, so a re-run does not duplicate them.
                Pos_ekrani.Toplamlar.DeleteToDataTahsilat(Pos_ekrani.Id)

                ' With no payment row at all, the document is marked as cancelled by the cashier
                ' instead of being finished; the method still returns True.
                If yalnizIndirimVarMi = False Then
                    For Each tahsilat As Tahsilat In tahsilatlar
                        Pos_ekrani.Toplamlar.SetTahsilat = tahsilat
                    Next

                    Pos_ekrani.YazarKasaBelgesiniBitir(belgeBilgi, reklamFisi, Nothing)

                Else
                    If Not belgeBilgi.Iptal Then
                        belgeBilgi.Iptal = True : belgeBilgi.IptalSebebi = "Kasiyer iptal tuşuna bastı"
                    End If
                End If
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            ' Any exception is logged and reported as a failed sale.
            If Not IsNothing(_hata) Then Sabitler.GetLog(GetType(VeraMain).ToString).WriteError(ex)
            Return False
        Finally
            WaitingMessage.BekleyiciMessageClose()
            Pos_ekrani.Enabled = True
        End Try
    End Function

    ''' <summary>
    ''' Marks the POS_GECICI row of the current document as sent to the register and stores its
    ''' reference, Z number and receipt number.
    ''' </summary>
    Private Shared Sub MaliBilgileriPosGeciciyeYaz(resultDetails As IntegrationCore.ResultDetails)
        Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET KASA_LOG = 1 ,REFNUMBER=" & Pos_ekrani.Refnumber & ",KASA_Z=" & Sabitler.CInt_(resultDetails.ZNo, 0) & ",KASA_FIS=" & Sabitler.CInt_(resultDetails.DocNo, 0) & " WHERE ID =" & Pos_ekrani.Id.ToString, True)

    End Sub

    ''' <summary>
    ''' Gives the current document a new reference number from the cached fiscal reference, fetching
    ''' a fresh one when it is missing or has no FiscalId, and saves it to POS_GECICI; on failure
    ''' sets the reference to 0 and shows error 1016.
    ''' </summary>
    Private Sub RefaransNumarasiVer()

        If IsNothing(_fiscalReference) Then
            _fiscalReference = IntegrationCore.CoreApi.GetInstance().GetFiscalReference()
        ElseIf String.IsNullOrWhiteSpace(_fiscalReference.FiscalId) Then
            _fiscalReference = IntegrationCore.CoreApi.GetInstance().GetFiscalReference()
        End If

        If Not IsNothing(_fiscalReference) Then
            If Not String.IsNullOrWhiteSpace(_fiscalReference.FiscalId) Then
                _fiscalReference.SaleReferenceNr += 1
                'YAZARKASA EKÔCE KONTROLAFISYAZDIBUB LAKIP SONRA TAHSILAT KASADAKI REFARANS NUMARASINIÔYAZAMIYOR CUNKU N_CUZUN ULUYOR YENI BIR NUMARA VERMELIYIZ BUB YUZDEN POSTAN AL
                If _fiscalReference.SaleReferenceNr > 999999 Then
                    _fiscalReference.SaleReferenceNr = _fiscalReference.LastZNo * 1000 + Sabitler.DblLocal.GetInt("SELECT GUN_NO FROM POS_GECICI WHERE ID=" & Pos_ekrani.Id)
                End If
                Pos_ekrani.Refnumber = Sabitler.CUInt64_(_fiscalReference.SaleReferenceNr, 0UL)
                Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET REFNUMBER=" & Pos_ekrani.Refnumber & " WHERE ID=" & Pos_ekrani.Id, True)
            Else

                Pos_ekrani.Refnumber = 0
                _hata.Goster(1016, "", False)

            End If

        Else

            Pos_ekrani.Refnumber = 0
            _hata.Goster(1016, "", False)
        End If
    End Sub


    ''' <summary>
    ''' Logs in with fixed cashier credentials and updates the login flag from the result; errors
    ''' are shown only when not called from the startup path.
    ''' </summary>
    Private Function KasiyerGirisi(anaAkrandan As Boolean) As Boolean
        Dim fe As IntegrationCore.FcrError = IntegrationCore.CoreApi.GetInstance().LogIn(1, "1111")

        Select Case CInt(fe)
            Case 0
                _kasiyerGirisiYapildimi = True
                Return True
            Case Else
                _kasiyerGirisiYapildimi = False
                If Not anaAkrandan Then
                    _hata.Goster(CInt(fe), "", False)
                End If
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Unlocks the device keys once; a thrown exception is swallowed and leaves the flag False, so
    ''' Kontrol tries again next time.
    ''' </summary>
    Public Sub TusKilidiniAc()
        Try
            If Not _kasaTusKilidiAcik Then
                IntegrationCore.CoreApi.GetInstance().KeyLock(True)
                _kasaTusKilidiAcik = True
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Locks the device keys only when they were unlocked; exceptions are swallowed and leave the
    ''' flag unchanged.
    ''' </summary>
    Public Sub TusKilidiniKapat()
        Try
            If _kasaTusKilidiAcik Then
                IntegrationCore.CoreApi.GetInstance().KeyLock(False)
                _kasaTusKilidiAcik = False
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Pairs with the device at the given IP and port and shows the outcome. A new pairing first
    ''' deletes the last serial file, the serial's pair file and the stored certificate, then pairs
    ''' with the serial number; otherwise pairs with False as the third argument.
    ''' </summary>
    Public Sub Eslestir(yeni As Boolean, ip As String, port As Integer, yazarkasaSerino As String)
        Dim coreApi = IntegrationCore.CoreApi.GetInstance()
        If yeni Then
            If My.Computer.FileSystem.FileExists(Application.StartupPath & "\" & "last_serial.dat") = True Then
                My.Computer.FileSystem.DeleteFile(Application.StartupPath & "\" & "last_serial.dat")
            End If
            If My.Computer.FileSystem.FileExists(Application.StartupPath & "\" & yazarkasaSerino & "_pair.xml") = True Then
                My.Computer.FileSystem.DeleteFile(Application.StartupPath & "\" & yazarkasaSerino & "_pair.xml")
            End If
            If My.Computer.FileSystem.FileExists(Application.StartupPath & "\" & "extra" & "\" & "fcr_certificate.cer") = True Then
                My.Computer.FileSystem.DeleteFile(Application.StartupPath & "\" & "extra" & "\" & "fcr_certificate.cer")
            End If
            If coreApi.PairWithCr(ip, port, yazarkasaSerino).ErrorCode = 0 Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.DIGER,
                  "Eşleşme başarılı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA,
                  "Eşleşme başarısız", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            End If
        Else
            If coreApi.PairWithCr(ip, port, False).ErrorCode = 0 Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.DIGER,
                    "Eşleşme başarılı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA,
                        "Eşleşme başarısız", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            End If
        End If
    End Sub

    Public Sub AyarlariYukle(isyeriNo As Integer, terminalNo As Integer, basliklar As ArrayList)
        Try
            Kontrol()
            ' Maps a VAT rate to its device VAT group (0→1, 1→2, 10→3, 20→4), matching the groups
            ' added below; an unknown rate reads Nothing from the Hashtable and CInt gives 0.
            Dim kdvGruplari = New Hashtable From {{0, 1}, {1, 2}, {10, 3}, {20, 4}}

            Dim country As IntegrationCore.SettingData = New IntegrationCore.SettingData()
            country.HeadItems.ProductVersion = 1
            country.HeadItems.SectionVersion = 1
            country.HeadItems.VatGrpVersion = 1
            country.HeadItems.MerchantCode = isyeriNo
            country.HeadItems.TerminalCode = terminalNo
            country.VatGroups.Add(New IntegrationCore.CrVatGroup(1, 0))
            country.VatGroups.Add(New IntegrationCore.CrVatGroup(2, 1))
            country.VatGroups.Add(New IntegrationCore.CrVatGroup(3, 10))
            country.VatGroups.Add(New IntegrationCore.CrVatGroup(4, 20))

            ' Each STOK_VERGI row becomes a section and a product with the same department number,
            ' price 1 and large stock; the product's PLU is the row index from 0 and its barcode
            ' is the department number.
            Using sectionTable = Sabitler.DblLocal.GetDataTable("SELECT AD, KDV_PAREKENDE, KASA_DEPARTMAN_NO FROM STOK_VERGI ")

                If sectionTable IsNot Nothing Then
                    For n As Integer = 0 To sectionTable.Value.Rows.Count - 1
                        Dim section As New IntegrationCore.CrSection() With {.SectionId = Sabitler.CInt_((sectionTable.Value.Rows(n)("KASA_DEPARTMAN_NO")), 0), .Name = CStr(sectionTable.Value.Rows(n)("AD")).ToUpper, .VatGroup = CInt(kdvGruplari(Sabitler.CInt_(sectionTable.Value.Rows(n)("KDV_PAREKENDE"), 0))), .Price = 1}
                        country.Sections.Add(section)
                        Dim pr As New IntegrationCore.CrProduct() With {.PluNo = n, .Section = Sabitler.CInt_((sectionTable.Value.Rows(n)("KASA_DEPARTMAN_NO")), 0), .ProductName = sectionTable.Value.Rows(n)("AD").ToString()}
                        pr.ProductName = pr.ProductName.ToUpper
                        pr.Barcode = sectionTable.Value.Rows(n)("KASA_DEPARTMAN_NO").ToString()
                        pr.Price = 1
                        pr.Stock = 5000000
                        country.Products.Add(pr)


                    Next

                End If
            End Using

            ' Receipt header lines are numbered from 1 in list order and uppercased.
            Dim headerNo As Integer = 0
            For Each i As String In basliklar
                Dim h As New IntegrationCore.CrReceiptHeader()
                headerNo += 1
                h.LineNo = headerNo
                h.LineText = i
                h.LineText = h.LineText.ToUpper
                country.ReceipHeaders.Add(h)
            Next

            Dim tur = New IntegrationCore.CrOtherPayType() With {.Id = Sabitler.SabitText.KRD_VAD_ACKH, .Name = "KRD/VAD/AÇKH."}

            country.OtherPayTypes.Add(tur)

            ' The setting item values are added into one value, used to clear these settings on
            ' the device before downloading the new ones.
            Dim mySetting = CInt(IntegrationCore.SettingItem.Section)
            mySetting += CInt(IntegrationCore.SettingItem.ReceiptHeader)
            mySetting += CInt(IntegrationCore.SettingItem.Product)
            mySetting += CInt(IntegrationCore.SettingItem.Vatgroup)
            mySetting += CInt(IntegrationCore.SettingItem.Cashier)
            mySetting += CInt(IntegrationCore.SettingItem.OtherPayments)

            Dim myData = mySetting

            IntegrationCore.CoreApi.GetInstance().RemoveSettings(myData)
            Dim res As IntegrationCore.FcrError = IntegrationCore.CoreApi.GetInstance().TrySettingDownload(country)
            ' Success is recognised by the error enum's name being "None".
            If res.ToString() = "None" Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.DIGER,
                "İşlem tamamlandı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA,
                res.ToString() & " işlem başarısız", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            End If
        Catch ex As Exception
            Sabitler.GetLog(GetType(VeraMain).ToString).WriteError(ex)
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Function Raporlar(rt As String) As Boolean

        ' Reports need a reachable device; KasaPing also logs in and refreshes the fiscal
        ' reference. Only "X" and "Z" send a request, so any other value returns True without
        ' doing anything.
        If KasaPing(False) Then
            Dim res As IntegrationCore.FcrError = IntegrationCore.FcrError.None
            Select Case rt
                Case "X"
                    res = IntegrationCore.CoreApi.GetInstance().PrintXReport(_headItems)
                Case "Z"
                    res = IntegrationCore.CoreApi.GetInstance().PrintZReport(_headItems)
                    If res = IntegrationCore.FcrError.None Then
                        ' After a successful Z report the follow-up report step in Sabitler is
                        ' run.
                        Sabitler.KasadanZRaporuAlindiPostanRaporAl()
                    End If
            End Select
            If Not res = IntegrationCore.FcrError.None Then
                Return False
            Else
                Return True
            End If
        Else
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA,
                      "Kasa ping edilemedi KASA bağlantınızı kotrol ediniz", YazarKasaUtil.Ip, True, 6000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Opens the cash drawer; any exception is swallowed, so a failure is silent.
    ''' </summary>
    Public Sub ParaCekmecesiniAc()
        Try
            IntegrationCore.CoreApi.GetInstance().OpenDrawer()
        Catch ex As Exception

        End Try
    End Sub

End Class
