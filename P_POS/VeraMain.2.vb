' Drives a networked fiscal cash register through the IntegrationCore CoreApi singleton for a POS
' screen: it pairs with the device, logs a cashier in, unlocks keys, loads settings, prints X/Z
' reports and, above all, sends sales. Fis is the central path. It makes sure the device answers,
' finding a new IP from the MAC address if needed. It then picks or reuses a sale reference
' number, builds a SaleData from the Pos_ekrani lines and payments, sends it, and writes the
' returned payments back as collections. The fields _fiscalReference, _headItems and the login and
' key-lock flags are shared by all methods. Kontrol must run before device work so the login and
' unlock have happened.
Imports IntegrationCore
Imports System.IO
Imports System.Threading
Imports P_POS.Mesajci

Public Class VeraMain
    ''' <summary>
    ''' Cached device reference. RefaransNumarasiVer increments its SaleReferenceNr locally for each
    ''' new sale. Setting it to Nothing makes the next call read it from the device again.
    ''' </summary>
    Private _fiscalReference As FiscalReference
    ''' <summary>
    ''' Built only in the constructor, and only when no CoreApi instance existed yet. Otherwise it
    ''' stays Nothing and is passed as such to sales and reports.
    ''' </summary>
    Private _headItems As HeadBlock = Nothing
    Private _ht As New VeraHata()
    ''' <summary>
    ''' Set by KasiyerGirisi on every attempt, so a failed login makes Kontrol try again on the next
    ''' call.
    ''' </summary>
    Private _kasiyerGirisiYapildimi As Boolean = False
    ''' <summary>
    ''' Mirrors the last key lock state sent by TusKilidiniAc/TusKilidiniKapat. Those methods skip
    ''' the device call when it already matches.
    ''' </summary>
    Private _kasaTusKilidiAcik As Boolean = False
    ''' <summary>
    ''' Passing True skips the initial ping and login, for callers that only want to pair the device
    ''' through Eslestir.
    ''' </summary>
    Public Sub New(Optional ByVal elileEslesme As Boolean = False)
        SplashScreenManagerr.OpenSplashScreen()
        SplashScreenManagerr.SetDescriptionSplashScreen("Kasa ile eşleşiliyor")
        If IsNothing(CoreApi.GetInstance()) Then
            CoreApi.CreateInstance(Sabitler.VendorSerial, Sabitler.VendorName, Sabitler.VendorModel)
            _headItems = New HeadBlock() With {.MerchantCode = IsyeriNo, .TerminalCode = TerminalNo, .RegisterNumber = 1, .ProductVersion = Versiyon, .SectionVersion = Versiyon, .VatGrpVersion = Versiyon}
        End If

        If elileEslesme = False Then
            KasaPing(True)
        End If
        SplashScreenManagerr.CloseSplashScreen()
    End Sub
    ''' <summary>
    ''' Returns True only after the device answered a ping, the cashier login was attempted and the
    ''' fiscal reference was re-read. anaAkrandan is passed to KasiyerGirisi to decide whether a
    ''' login error is shown. When the stored IP fails, it asks MacToIp for the IP owning the stored
    ''' MAC (with ':' normalised to '-'). It adopts that IP only if it differs and answers a ping.
    ''' </summary>
    Private Function KasaPing(ByVal anaAkrandan As Boolean) As Boolean
        If _ping(YazarkasaIp) = True Then
            ' A differing MacKontolOncesiIp means the IP changed since startup, so the pair file
            ' is rewritten with the current address.
            If YazarkasaIp <> MacKontolOncesiIp Then
                EslesmeDosyasiYaz()
            End If
            KasiyerGirisi(anaAkrandan)
            _fiscalReference = CoreApi.GetInstance().GetFiscalReference()
            Return True
        ElseIf YazarkasaMac.Trim.Length > 1 AndAlso ((InStr(YazarkasaMac, "-") > 0) Or (InStr(YazarkasaMac, ":") > 0)) Then
            Dim fa As New MacToIp
            Dim yeniip As String = fa.FindIpFromMacAddress(YazarkasaMac.Replace(":", "-"))
            If yeniip.Trim() <> "" Then
                ' The stored IP already failed the ping above, so getting the same address back
                ' means the device is unreachable.
                If yeniip = YazarkasaIp Then
                    Return False
                End If
                If _ping(yeniip) = True Then
                    YazarkasaIp = yeniip
                    EslesmeDosyasiYaz()
                    KasiyerGirisi(anaAkrandan)
                    _fiscalReference = CoreApi.GetInstance().GetFiscalReference()
                    Return True
                End If

            End If
            Return False
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Rewrites the device's "&lt;serial&gt;_pair.xml" in the startup folder so its DeviceIp
    ''' element holds YazarkasaIp. Every line containing "&lt;DeviceIp&gt;" is replaced whole, and
    ''' all other lines are copied unchanged. Nothing happens when the file does not exist.
    ''' </summary>
    Private Sub EslesmeDosyasiYaz()
        Dim list As New ArrayList
        Dim FileName As String = Application.StartupPath() & "\" & YazarkasaSerino.Trim & "_pair.xml"
        If File.Exists(FileName) Then
            Using reader As StreamReader = New StreamReader(FileName)
                Dim line As String = reader.ReadLine
                Do While Not (line Is Nothing)
                    If InStr(line, "<DeviceIp>") > 0 Then
                        list.Add("<DeviceIp>" & YazarkasaIp & "</DeviceIp>")
                    Else
                        list.Add(line)
                    End If

                    line = reader.ReadLine
                Loop
            End Using
            ' A file read as fewer than 6 lines is not written back, so a short or empty file is
            ' left as it was.
            If list.Count >= 6 Then
                File.WriteAllLines(FileName, list.Cast(Of String))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Lazily performs the cashier login and key unlock once. The flags make later calls free until
    ''' a login fails.
    ''' </summary>
    Private Sub Kontrol()
        If _kasiyerGirisiYapildimi = False Then
            KasiyerGirisi(False)
        End If
        If _kasaTusKilidiAcik = False Then
            TusKilidiniAc()
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when the device reports success (code 0), including a success set by the
    ''' operator dialog. In that case the POS_GECICI row and the collections are updated and the
    ''' document is closed or cancelled. Any exception is logged and gives False. Finally re-enables
    ''' Pos_ekrani and closes the splash even on the early Returns.
    ''' </summary>
    Public Function Fis(ByVal belgeBilgi As BelgeTipi) As Boolean
        Dim hata200 As Boolean = False
        Try
            Pos_ekrani.Enabled = False
            SplashScreenManagerr.OpenSplashScreen()
            ' The ping is tried twice before falling back to the MAC lookup. Every failure branch
            ' shows a message and returns False, even when a new reachable IP is found and stored,
            ' so the caller must call Fis again.
            If _ping(YazarkasaIp) = False Then
                If _ping(YazarkasaIp) = False Then
                    If YazarkasaMac.Trim.Length > 1 AndAlso ((InStr(YazarkasaMac, "-") > 0) Or (InStr(YazarkasaMac, ":") > 0)) Then
                        Dim fa As New MacToIp
                        Dim yeniip As String = fa.FindIpFromMacAddress(YazarkasaMac.Replace(":", "-"))
                        If yeniip.Trim() <> "" Then
                            If YazarkasaIp <> yeniip Then
                                If _ping(yeniip) = True Then
                                    ' The new IP is only stored in YazarkasaIp here. Unlike
                                    ' KasaPing, the pair file is not rewritten.
                                    _ht.Goster(1017, "Eski : " & YazarkasaIp & " Yeni : " & yeniip, False)
                                    YazarkasaIp = yeniip
                                    Return False
                                Else
                                    _ht.Goster(1000, YazarkasaIp, False)
                                    Return False
                                End If
                            Else
                                _ht.Goster(1000, YazarkasaIp, False)
                                Return False
                            End If
                        Else
                            _ht.Goster(1000, YazarkasaIp, False)
                            Return False
                        End If
                    Else
                        _ht.Goster(1000, YazarkasaIp, False)
                        Return False
                    End If
                End If
            End If

            Kontrol()
            Dim data As New SaleData
            ' Invoice-type documents get an InvoiceDetails block. For paper types
            ' FaturaYazilacakMi is set unless SeriNo is "$", and for the electronic e-archive type
            ' it is always cleared.
            Select Case belgeBilgi.Tipi
                Case BelgeTipi.Tip.Fatura, BelgeTipi.Tip.EFatura, BelgeTipi.Tip.EArsiv
                    data.InvoiceBlock = New InvoiceDetails(belgeBilgi.VergiNumarasi, belgeBilgi.SeriNo, belgeBilgi.SeriNo)
                    If belgeBilgi.SeriNo <> "$" Then
                        belgeBilgi.FaturaYazilacakMi = True
                    End If

                Case BelgeTipi.Tip.EArsivElektronik
                    data.InvoiceBlock = New InvoiceDetails(belgeBilgi.VergiNumarasi, belgeBilgi.SeriNo, belgeBilgi.SeriNo)
                    belgeBilgi.FaturaYazilacakMi = False
            End Select
            If belgeBilgi.Iptal = True Then
                data.CancelRcpt = 0
            End If
            data.VoidOnPowerFail = 0
            data.HeadItems = _headItems
            Dim saledetailscollection As SaleDetails
            Dim receipt As ResultDetails
            Dim hataKodu As Integer
            Dim tekrar63 As Boolean = False
            ' A reference of 0, or one above Int32.MaxValue (which CInt_ below could not carry),
            ' gets a fresh number. Any other value may belong to a sale already sent, so the
            ' device is asked for that sale's result first.
            If Pos_ekrani.Refnumber = 0 OrElse Pos_ekrani.Refnumber > 2147483647 Then
                RefaransNumarasiVer()
            Else
200:
                ' The target of GoTo 200. It queries the device for the sale stored under the
                ' current reference.
                receipt = CoreApi.GetInstance().TrySaleResult(data.HeadItems, CInt_(Pos_ekrani.Refnumber, 0))
                hataKodu = CInt(receipt.ResponseError)
                Select Case hataKodu
                    Case 0
                        ' A prior sale is only treated as this one when its amount equals the
                        ' current receipt total and it is dated today. Otherwise a new reference
                        ' is taken. Inside the match: no payments and a cancel request records it
                        ' as done (SONUC). No payments and no cancel sends it again with a new
                        ' reference. Payments with a cancel request are refused with a dialog.
                        ' Payments without a cancel request are recorded as done without
                        ' resending.
                        If CDec_(receipt.SaleAmount, 0) = Pos_ekrani.Toplamlar.GetFisTotal AndAlso receipt.ReceiptDate.Date = Date.Now.Date Then
                            Dim tutar0 As Boolean = False
                            If receipt.BankPayments.Count = 0 AndAlso receipt.CashPayment = 0 AndAlso receipt.CardTotalPayment = 0 AndAlso receipt.OtherPayTotal = 0 Then
                                tutar0 = True
                            Else
                                tutar0 = False
                            End If
                            If tutar0 = True AndAlso belgeBilgi.Iptal = True Then
                                ' hataKodu is 0 here, so SONUC records the device's result from
                                ' this query.
                                GoTo SONUC
                            End If
                            If tutar0 = True AndAlso belgeBilgi.Iptal = False Then
                                RefaransNumarasiVer()
                                GoTo DEVAMET
                            End If
                            If tutar0 = False AndAlso belgeBilgi.Iptal = True Then
                                Using cn As New BilgilendirFrm
                                    cn.METIN.Text = "Daha önce tahsil edilmiş bir belgeyi iptal edemezsiniz".ToString & vbCrLf
                                    cn.EkAcikalama = "Lütfen TAHSİLAT işlemi yapınız"
                                    cn.ShowDialog()
                                End Using
                                Return False
                            End If
                            If tutar0 = True OrElse belgeBilgi.Iptal = True Then
                                GoTo DEVAMET
                            End If
                            GoTo SONUC
                        End If
                        RefaransNumarasiVer()
                        GoTo DEVAMET
                    ' Clearing _fiscalReference makes RefaransNumarasiVer read the fiscal reference from the
                    ' device again. Exit Select then continues at DEVAMET.
                    Case 5
                        _fiscalReference = Nothing
                        RefaransNumarasiVer()
                        Exit Select
                    ' 63 is answered by logging the cashier in again and repeating the query once.
                    ' Codes not listed fall through to DEVAMET and keep the current reference.
                    Case 63
                        If tekrar63 = False AndAlso KasiyerGirisi(False) = True Then
                            tekrar63 = True
                            GoTo 200
                        End If
                        If tekrar63 = True Then _ht.Goster(hataKodu, "", False)
                        Return False
                End Select
            End If
DEVAMET:
            ' RefaransNumarasiVer leaves Refnumber at 0 when no fiscal reference could be read, so
            ' the sale is not sent.
            If Pos_ekrani.Refnumber = 0 Then Return False
            data.RefNumber = CInt_(Pos_ekrani.Refnumber, 0)
            Dim dblIndirimTutari As Decimal = 0
            Dim dblPuan As Decimal = Pos_ekrani.Toplamlar.GetPuanTotal
            Dim dblHediye As Decimal = Pos_ekrani.Toplamlar.GetHediyeCekiTotal
            ' Custom message slots are numbered from 1. Example: points and a gift voucher fill
            ' slots 1 and 2, a blank separator goes in slot 3, and Rpi always takes the last slot,
            ' here 4. With no extras, Rpi goes in slot 1 with no separator.
            Dim kayitsayisi As Integer = 1
            If dblPuan > 0 Then
                data.PutCustomMessage(kayitsayisi, "Puan:" & YuvarlaSatir(dblPuan).ToString)
                kayitsayisi += 1
            End If
            If dblHediye > 0 Then
                data.PutCustomMessage(kayitsayisi, " H.Çeki:" & YuvarlaSatir(dblHediye).ToString)
                kayitsayisi += 1
            End If
            If TahsilattanSonraKasayaYaz = True Then
                data.PutCustomMessage(kayitsayisi, " Çağrıno:" & belgeBilgi.GunNo)
                kayitsayisi += 1
            End If
            If kayitsayisi > 1 Then
                data.PutCustomMessage(kayitsayisi, " ")
                kayitsayisi += 1
            End If
            data.PutCustomMessage(kayitsayisi, belgeBilgi.Rpi)
            saledetailscollection = New SaleDetails() With {.FiscalId = YazarkasaSerino, .ExtendedVersion = True}
            ' Item-by-item mode is used for up to 99 lines when DevamliDepartmanSat is off.
            ' Otherwise the else branch sends one line per department, and hata200 records that
            ' for YazarKasaBelgesiniBitir.
            If DevamliDepartmanSat = False AndAlso Pos_ekrani.urunlerPanel.Controls.Count <= 99 Then
                For Each gelensatir As Satir In Pos_ekrani.urunlerPanel.Controls
                    ' Lines with a negative Tutar are not sent as items. Their absolute value is
                    ' added to dblIndirimTutari, which becomes part of the subtotal discount.
                    If gelensatir.Tutar >= 0 Then
                        ' Unit price = price × multiplier plus the extras spread over the
                        ' quantity. It is compared with its unrounded form to find prices that
                        ' YuvarlaSatir alters.
                        Dim dblTutar As Decimal = YuvarlaSatir(gelensatir.Fiyat * gelensatir.FiyatCarpani + ((gelensatir.EkfiyatToplami + gelensatir.EkfiyatToplamiBirlikteSatilanlar) / gelensatir.Miktar))
                        Dim dblTutarYurvalanmamis As Decimal = gelensatir.Fiyat * gelensatir.FiyatCarpani + ((gelensatir.EkfiyatToplami + gelensatir.EkfiyatToplamiBirlikteSatilanlar) / gelensatir.Miktar)
                        Dim dblDepartman As Integer = CInt_(gelensatir.Departman, 0)
                        Dim dblAd As String = gelensatir.AdLabel
                        Dim dblIndirimTutar As Decimal = CDec(gelensatir.IskontoTutar) + gelensatir.Promasyon
                        Dim dblBarkod As String = ""
                        Dim dblAdet As Decimal = gelensatir.Miktar
                        ' When rounding changed the unit price, the line is sent as quantity 1 at
                        ' its line total plus discount, so the device total matches the POS total.
                        ' For quantities other than 1 the name becomes MiktarLabel & "X" &
                        ' AdLabel.
                        If dblTutar <> dblTutarYurvalanmamis Then
                            dblTutar = gelensatir.Tutar + dblIndirimTutar
                            dblAdet = 1
                            If gelensatir.Miktar <> 1 Then
                                dblAd = "{0}{1}{2}"
                                dblAd = String.Format(dblAd, gelensatir.MiktarLabel, "X", gelensatir.AdLabel)
                            End If
                        End If
                        ' Names are cut to 18 characters. Weighed lines then add "..", giving at
                        ' most 20.
                        dblAd = Mid(TemizleKasa(dblAd, False), 1, 18)
                        If KasadanBarkodYazdir = True Then dblBarkod = gelensatir.Barkod
                        Dim terazimi As Boolean = False

                        ' A line counts as weighed when the first two barcode characters are in
                        ' Terazitartimbayragi or when the quantity is not a whole number.
                        If Terazitartimbayragi.Contains(Mid(gelensatir.Barkod, 1, 2).ToString) Or CInt_(dblAdet, 0) <> dblAdet Then
                            terazimi = True
                            dblAd += ".."
                        End If
                        ' Quantities above 999 are split into 999-unit items plus a remainder.
                        ' Example: quantity 2100 with discount 2100 gives tomiktar 2 and
                        ' kalanmiktar 102. Each 999 piece carries CInt_(2100/2100*999) = 999
                        ' discount, and the remainder carries 2100 - 999*2 = 102. dblAdet only
                        ' exceeds 999 when the rounding branch kept the original quantity.
                        If dblAdet > 999 Then
                            Dim tomiktar As Integer = CInt_(dblAdet, 0) \ 999
                            Dim kalanmiktar As Decimal = dblAdet - tomiktar * 999
                            Dim tekMiktar999indirimtutari As Integer = CInt_(((dblIndirimTutar / gelensatir.Miktar) * 999), 0)
                            Dim tutarIndirimMiktarli As Decimal = dblIndirimTutar - (tekMiktar999indirimtutari * tomiktar)
                            Dim parcaKalem As TransactionItem
                            For index As Integer = 1 To tomiktar
                                parcaKalem = New TransactionItem(0, dblBarkod, dblDepartman, 999, dblTutar, dblAd)
                                parcaKalem.ItemAdjustment.AdjustmentValue = tekMiktar999indirimtutari
                                parcaKalem.IsWeighable = terazimi
                                saledetailscollection.TransactionItems.Add(parcaKalem)

                            Next
                            If kalanmiktar > 0 Then
                                parcaKalem = New TransactionItem(0, dblBarkod, dblDepartman, kalanmiktar, dblTutar, dblAd)
                                parcaKalem.ItemAdjustment.AdjustmentValue = tutarIndirimMiktarli
                                parcaKalem.IsWeighable = terazimi
                                saledetailscollection.TransactionItems.Add(parcaKalem)
                            End If
                            Continue For
                        End If
                        Dim transactionItemOne As TransactionItem
                        ' A free line (price 0) that had a price before being made free is sent at
                        ' its old price with an equal discount, so it prints at zero.
                        If gelensatir.Fiyat = 0 And gelensatir.IkramOncesiFiyat > 0 Then
                            transactionItemOne = New TransactionItem(0, dblBarkod, dblDepartman, gelensatir.Miktar, gelensatir.IkramOncesiFiyat, dblAd)
                            transactionItemOne.ItemAdjustment.AdjustmentValue = gelensatir.IkramOncesiFiyat * gelensatir.Miktar
                        Else
                            transactionItemOne = New TransactionItem(0, dblBarkod, dblDepartman, dblAdet, dblTutar, dblAd)
                            transactionItemOne.ItemAdjustment.AdjustmentValue = dblIndirimTutar
                        End If
                        transactionItemOne.IsWeighable = terazimi
                        saledetailscollection.TransactionItems.Add(transactionItemOne)
                    Else
                        dblIndirimTutari += Math.Abs(gelensatir.Tutar)
                    End If

                Next
            Else
                hata200 = True
                Dim deptoplamTutAr As New Hashtable
                For Each gelensatir As Satir In Pos_ekrani.urunlerPanel.Controls
                    ' Totals are keyed by Departman in a Hashtable, whose order is not defined.
                    ' Departments whose sum is not positive are dropped, and each remaining sum
                    ' goes as quantity 1 of that department.
                    If deptoplamTutAr.Contains(gelensatir.Departman) = False Then
                        deptoplamTutAr.Add(gelensatir.Departman, gelensatir.Tutar)
                    Else
                        Dim eskitutar As Decimal = CDec_(deptoplamTutAr(gelensatir.Departman), 0) + gelensatir.Tutar
                        deptoplamTutAr(gelensatir.Departman) = eskitutar
                    End If

                Next
                For Each kvp As DictionaryEntry In deptoplamTutAr
                    If CDec_(kvp.Value, 0) > 0 Then
                        Dim transactionItemOne As New TransactionItem(CInt_(kvp.Key, 0), 1, CDec_(kvp.Value, 0))
                        saledetailscollection.TransactionItems.Add(transactionItemOne)
                    End If
                Next
            End If
            ' Customer discount, collection discount, negative lines and points are combined into
            ' one subtotal discount. It is only set when positive.
            Dim dblGenelIndirimTutari As Decimal = Pos_ekrani.CariIndirimTutari + Pos_ekrani.Toplamlar.GetTahsilatIndirimiTotal + dblIndirimTutari + dblPuan
            If dblGenelIndirimTutari > 0 Then saledetailscollection.SubtotalDiscount = YuvarlaSatir(dblGenelIndirimTutari)
            data.SaleBlock = saledetailscollection
            ' Pads BankPayments with empty entries: it adds 5 - Count of them, so an empty list
            ' ends with 5 entries. A list of 5 or more gets none.
            For index As Integer = 0 To 4 - saledetailscollection.BankPayments.Count
                Dim bankPayment0 As New IntegrationCore.BankPayment
                saledetailscollection.BankPayments.Add(bankPayment0)
            Next
            saledetailscollection.CashPayment = 0
            If belgeBilgi.Iptal = False Then
                Pos_ekrani.Toplamlar.Ozet = Nothing
                ' A meal voucher listed in YukluYemekCekleri is sent as card payment. Any other
                ' voucher is sent as cash with a fixed InvoiceBlock, and the device keys are
                ' locked.
                If Pos_ekrani.Toplamlar.Ozet.YemekCeki.Tutar > 0 Then
                    If Not (IsNothing(YukluYemekCekleri)) AndAlso YukluYemekCekleri.Contains(Pos_ekrani.Toplamlar.Ozet.YemekCeki.Id) Then
                        saledetailscollection.CardTotalPayment = Pos_ekrani.Toplamlar.Ozet.YemekCeki.Tutar
                    Else
                        saledetailscollection.CashPayment = Pos_ekrani.Toplamlar.Ozet.YemekCeki.Tutar
                        data.InvoiceBlock = New InvoiceDetails("", "#", "")
                        TusKilidiniKapat()
                    End If
                Else
                    If Pos_ekrani.Toplamlar.Ozet.Kredi > 0 Then saledetailscollection.CardTotalPayment = CDec(Pos_ekrani.Toplamlar.Ozet.Kredi)
                    ' When the money handed over exceeds both the cash share and the receipt
                    ' total, the full amount is sent as cash. Otherwise only the cash share is
                    ' sent.
                    If belgeBilgi.Para > Pos_ekrani.Toplamlar.Ozet.Nakit And belgeBilgi.Para > Pos_ekrani.Toplamlar.Tutar Then
                        saledetailscollection.CashPayment = belgeBilgi.Para
                    Else
                        saledetailscollection.CashPayment = Pos_ekrani.Toplamlar.Ozet.Nakit
                    End If
                    If Pos_ekrani.Toplamlar.Ozet.Veresiye > 0 Then
                        ' Other-payment id 1 matches the CrOtherPayType that AyarlariYukle
                        ' registers on the device.
                        Dim dp As New OtherPayment(1, Pos_ekrani.Toplamlar.Ozet.Veresiye)
                        saledetailscollection.AddOtherPayment(dp)
                    End If
                End If
            End If
            ' The reference is saved in the document note before sending, so it stays attached to
            ' this document.
            Notlar.NotuGuncelle(Pos_ekrani.Id, Notlar.Tip.BELGE_NOTU, "rn:".ToString & Pos_ekrani.Refnumber.ToString)
            Pos_ekrani.BelgeNotuGuncelle()
            ' The send is repeated while the device returns 63 and a fresh cashier login succeeds.
            ' If the login fails, the last result is kept.
            Do
                receipt = CoreApi.GetInstance().TrySale(data, True)
                hataKodu = CInt(receipt.ResponseError)
            Loop Until hataKodu <> 63 OrElse KasiyerGirisi(False) = False
            _ht.Goster(hataKodu, "", False)
            Select Case hataKodu
                ' For these codes, when CihazAgdami on _ht is set, the sale's result is fetched
                ' again by reference after 2 seconds, and that code replaces the send result.
                Case 91, 100, 1004, 1006
                    SplashScreenManagerr.OpenSplashScreen()
                    If _ht.CihazAgdami = True Then
                        System.Threading.Thread.Sleep(2000)
                        receipt = CoreApi.GetInstance().TrySaleResult(data.HeadItems, CInt_(Pos_ekrani.Refnumber, 0))
                        hataKodu = CInt(receipt.ResponseError)
                        _ht.Goster(hataKodu, "", False)
                    End If
            End Select
            ' When the operator confirms the dialog with OK, the device's payments are replaced by
            ' the full receipt total and the sale is treated as successful. An AQ of 0 records the
            ' total as cash. Any other AQ records it as one bank payment with AQ as AcquirerId.
            If _ht.YazdimiSorusu = True Then
                _ht.YazdimiSorusu = False
                Using bv As New KASA_HATA_VERDI()
                    bv.KasaAgaBaglini = _ping(YazarkasaIp)
                    bv.S = belgeBilgi.Kontrol
                    bv.ShowDialog()
                    If bv.DialogResult = Windows.Forms.DialogResult.OK Then
                        receipt.CashPayment = 0
                        receipt.BankPayments.Clear()
                        If bv.AQ = 0 Then
                            receipt.CashPayment = Pos_ekrani.Toplamlar.Tutar
                            hataKodu = 0

                        Else
                            Dim psb As New BankPayment
                            receipt.BankPayments.Add(psb)
                            receipt.BankPayments(0).Amount = Pos_ekrani.Toplamlar.Tutar
                            receipt.BankPayments(0).AcquirerId = bv.AQ
                            hataKodu = 0
                        End If
                    End If
                End Using

            End If
' The target from the pre-check and the end of the send path. receipt is whichever result was read
' last.
SONUC:
            If hataKodu = 0 Then
                ' Marks the temporary document as logged on the device, with its reference, Z
                ' number and document number.
                DblLocal.SaveRow("UPDATE POS_GECICI SET KASA_LOG = 1 ,REFNUMBER=" & Pos_ekrani.Refnumber & ",KASA_Z=" & CInt_(receipt.ZNo, 0) & ",KASA_FIS=" & CInt_(receipt.DocNo, 0) & " WHERE ID =" & Pos_ekrani.Id.ToString, True)

                Dim alTahsilatLarNew As New List(Of Tahsilat)
                Dim payyok As Boolean = True
                Dim bankapayvar As Boolean = False
                ' The collection discount is attached only to the first collection built below,
                ' and each builder resets it to 0 after use.
                Dim indirimTutari As Decimal = Pos_ekrani.Toplamlar.GetTahsilatIndirimiTotal

                For index2 As Integer = 0 To receipt.BankPayments.Count - 1
                    bankapayvar = True
                    payyok = False
                    Dim KasaDanIdsi As Integer = receipt.BankPayments(index2).AcquirerId
                    Dim dd As New AdId
                    ' The device acquirer id is mapped to a card type through BankaAqDanId.
                    ' Without a positive mapped Id, the collection falls back to the meal voucher
                    ' or, failing that, to the cashier's till as cash.
                    If BankaAqDanId.Contains(KasaDanIdsi) Then dd = TryCast(BankaAqDanId.Item(KasaDanIdsi), AdId)
                    Dim karttipnid As Long
                    Dim karttipadi As String
                    If dd.Id > 0 Then
                        karttipnid = dd.Id
                        karttipadi = dd.Ad
                    Else
                        If Pos_ekrani.Toplamlar.Ozet.YemekCeki.Tutar > 0 AndAlso Pos_ekrani.Toplamlar.Ozet.YemekCeki.Id <> 0 Then
                            karttipnid = Pos_ekrani.Toplamlar.Ozet.YemekCeki.Id
                            karttipadi = Pos_ekrani.Toplamlar.Ozet.YemekCeki.Ad
                        Else
                            karttipnid = KullaniciKasasi
                            karttipadi = SabitText.Nakit
                        End If
                    End If
                    ' The amount collected per bank payment includes any loyalty points the device
                    ' reports for it.
                    Dim inserTahsilatiki As New Tahsilat() With {.Id = 0, .KartId = karttipnid, .Ad = karttipadi, .DovizAdAlacak = DovizAdId, .KurAlacak = 1, .Alacak = receipt.BankPayments(index2).Amount + receipt.BankPayments(index2).PointsToUse, .DovizAdBorc = DovizAdId, .YerelBorc = 0, .Borc = 0, .Indirim = indirimTutari}
                    indirimTutari = 0
                    alTahsilatLarNew.Add(inserTahsilatiki)
                Next
                If receipt.CashPayment > 0 Then
                    Dim cashPayment As Decimal = receipt.CashPayment
                    If cashPayment > 0 Then
                        payyok = False
                        Dim karttipnid As Long
                        Dim karttipadi As String
                        If Pos_ekrani.Toplamlar.Ozet.YemekCeki.Tutar > 0 AndAlso Pos_ekrani.Toplamlar.Ozet.YemekCeki.Id <> 0 Then
                            karttipnid = Pos_ekrani.Toplamlar.Ozet.YemekCeki.Id
                            karttipadi = Pos_ekrani.Toplamlar.Ozet.YemekCeki.Ad
                        Else
                            karttipnid = KullaniciKasasi
                            karttipadi = SabitText.Nakit
                        End If
                        Dim inserTahsilatiki As New Tahsilat() With {.Id = 0, .KartId = karttipnid, .Ad = karttipadi, .DovizAdAlacak = DovizAdId, .KurAlacak = 1, .Alacak = cashPayment, .DovizAdBorc = DovizAdId, .YerelBorc = 0, .Borc = 0, .Indirim = indirimTutari}
                        indirimTutari = 0
                        alTahsilatLarNew.Add(inserTahsilatiki)
                    End If
                End If
                If Pos_ekrani.Toplamlar.Ozet.Veresiye > 0 Then
                    If receipt.OtherPayTotal > 0 Then
                        payyok = False
                        ' Credit collections use KartId -1 and take the amount from the POS
                        ' summary, not from the device.
                        Dim karttipnid As Long = -1
                        Dim karttipadi As String = SabitText.Veresiye
                        Dim inserTahsilatiki As New Tahsilat() With {.Id = 0, .KartId = karttipnid, .Ad = karttipadi, .DovizAdAlacak = DovizAdId, .KurAlacak = 1, .Alacak = Pos_ekrani.Toplamlar.Ozet.Veresiye, .DovizAdBorc = DovizAdId, .YerelBorc = 0, .Borc = 0, .Indirim = indirimTutari}
                        indirimTutari = 0
                        alTahsilatLarNew.Add(inserTahsilatiki)
                    End If
                End If
                ' Card collections are rebuilt from the POS summary's card list only when the
                ' device returned no bank payments, BankaVarmi is off, and the device reports a
                ' card total.
                If bankapayvar = False Then
                    If BankaVarmi = False Then
                        If receipt.CardTotalPayment > 0 Then
                            payyok = False
                            For Each kredikarttahsilat As TahsilatBilgi In Pos_ekrani.Toplamlar.Ozet.KrediKartlari
                                Dim inserTahsilatiki As New Tahsilat() With {.Id = 0, .KartId = kredikarttahsilat.Id, .Ad = kredikarttahsilat.Ad, .DovizAdAlacak = DovizAdId, .KurAlacak = 1, .Alacak = kredikarttahsilat.Tutar, .DovizAdBorc = DovizAdId, .YerelBorc = 0, .Borc = 0, .Indirim = indirimTutari}
                                indirimTutari = 0
                                alTahsilatLarNew.Add(inserTahsilatiki)
                            Next
                        End If
                    End If
                End If
                ' Existing collections are deleted before the new ones are written, so calling
                ' this again for the same document does not duplicate them.
                Pos_ekrani.Toplamlar.DeleteToDataTahsilat(Pos_ekrani.Id)
                If payyok = False Then
                    For Each uz As Tahsilat In alTahsilatLarNew
                        Pos_ekrani.Toplamlar.SetTahsilat = uz
                    Next
                    Pos_ekrani.YazarKasaBelgesiniBitir(belgeBilgi, hata200)
                Else
                    ' With no payment of any kind, a successful device result is closed locally as
                    ' a cancellation with a fixed reason.
                    If belgeBilgi.Iptal = False Then
                        belgeBilgi.Iptal = True
                        belgeBilgi.IptalSebebi = "Kasiyer iptal tuşuna bastı"
                        Pos_ekrani.YazarkasaKasaBelgesiniBitirKasadanIptal(belgeBilgi)
                    End If
                End If
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            If IsNothing(_ht) = False Then GetLog(GetType(VeraMain).ToString).WriteError(ex)
            Fis = False
        Finally
            SplashScreenManagerr.CloseSplashScreen()
            Pos_ekrani.Enabled = True
        End Try

    End Function
    ''' <summary>
    ''' Re-reads the fiscal reference when none is cached or its FiscalId is blank. It then takes
    ''' the next sale number and stores it on the screen and the POS_GECICI row. Example: a cached
    ''' SaleReferenceNr of 41 becomes 42 and Refnumber becomes 42. If no usable reference is read,
    ''' Refnumber is set to 0 and message 1016 is shown, which stops Fis at DEVAMET.
    ''' </summary>
    Private Sub RefaransNumarasiVer()
        If IsNothing(_fiscalReference) = True Then
            _fiscalReference = CoreApi.GetInstance().GetFiscalReference()
        ElseIf _fiscalReference.FiscalId.Trim = "" Then
            _fiscalReference = CoreApi.GetInstance().GetFiscalReference()
        End If
        If IsNothing(_fiscalReference) = False Then
            If _fiscalReference.FiscalId.Trim <> "" Then
                _fiscalReference.SaleReferenceNr += 1
                Pos_ekrani.Refnumber = CUInt64_(_fiscalReference.SaleReferenceNr, 0)
                DblLocal.SaveRow("UPDATE POS_GECICI SET REFNUMBER=" & Pos_ekrani.Refnumber & " WHERE ID=" & Pos_ekrani.Id, True)
            Else
                Pos_ekrani.Refnumber = 0
                _ht.Goster(1016, "", False)
            End If
        Else
            Pos_ekrani.Refnumber = 0
            _ht.Goster(1016, "", False)
        End If
    End Sub

    ''' <summary>
    ''' Logs in with fixed cashier credentials. anaAkrandan True suppresses the error message, as
    ''' used by startup pings. The result also decides whether the 63 retries in Fis go on.
    ''' </summary>
    Private Function KasiyerGirisi(ByVal anaAkrandan As Boolean) As Boolean
        Dim errorvalue As FcrError = CoreApi.GetInstance().LogIn(1, "1111")
        If CInt(errorvalue) <> 0 Then
            _kasiyerGirisiYapildimi = False
            If anaAkrandan = False Then _ht.Goster(CInt(errorvalue), "", False)
            Return False
        Else
            _kasiyerGirisiYapildimi = True
            Return True
        End If
    End Function

    ''' <summary>
    ''' Errors from the device are swallowed. The flag is then not set, so a later call tries again.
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
    ''' Mirror of TusKilidiniAc. The device call is only made when the flag says the keys are
    ''' unlocked.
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
    ''' For a new pairing it deletes last_serial.dat, the serial's pair file and the stored
    ''' certificate before pairing, so the device starts from an empty state. Otherwise it pairs
    ''' without those deletions, passing False in place of the serial. Either way the outcome is
    ''' shown only as a message.
    ''' </summary>
    Public Sub Eslestir(ByVal yeni As Boolean, ByVal ip As String, ByVal port As Integer, ByVal yazarkasaSerino As String)
        Dim api As CoreApi = CoreApi.GetInstance()
        If yeni = True Then
            If My.Computer.FileSystem.FileExists(Application.StartupPath & "\last_serial.dat") Then
                My.Computer.FileSystem.DeleteFile(Application.StartupPath & "\last_serial.dat")
            End If
            If My.Computer.FileSystem.FileExists(Application.StartupPath + "\" & yazarkasaSerino & "_pair.xml") Then
                My.Computer.FileSystem.DeleteFile(Application.StartupPath + "\" & yazarkasaSerino & "_pair.xml")
            End If
            If My.Computer.FileSystem.FileExists(Application.StartupPath + "\extra\fcr_certificate.cer") Then
                My.Computer.FileSystem.DeleteFile(Application.StartupPath + "\extra\fcr_certificate.cer")
            End If
            If api.PairWithCr(ip, port, yazarkasaSerino).ErrorCode = 0 Then
                Sabitler.Msg.Mesajiver(MesajTuru.Gul, "Eşleşme başarılı", "", False, 2000, "", "", "", MesajKonumu.Ustte)
            Else
                Sabitler.Msg.Mesajiver(MesajTuru.Gul, "Eşleşme başarısız", "", False, 2000, "", "", "", MesajKonumu.Ustte)
            End If
        Else
            If api.PairWithCr(ip, port, False).ErrorCode = 0 Then
                Sabitler.Msg.Mesajiver(MesajTuru.Gul, "Eşleşme başarılı", "", False, 2000, "", "", "", MesajKonumu.Ustte)
            Else
                Sabitler.Msg.Mesajiver(MesajTuru.Gul, "Eşleşme başarısız", "", False, 2000, "", "", "", MesajKonumu.Ustte)
            End If
        End If

    End Sub
    Public Sub AyarlariYukle(ByVal isyeriNo As Integer, ByVal terminalNo As Integer, basliklar As ArrayList)
        Try
            Kontrol()
            ' Maps the retail VAT rate read from STOK_VERGI to the group id declared below, for
            ' example rate 8 to group 3. An unlisted rate maps to CInt_ of Nothing.
            Dim vatGroupMapper As New Hashtable From {{0, 1}, {1, 2}, {8, 3}, {18, 4}}
            Dim ayarVerisi As SettingData = New SettingData()
            ayarVerisi.HeadItems.ProductVersion = 1
            ayarVerisi.HeadItems.SectionVersion = 1
            ayarVerisi.HeadItems.VatGrpVersion = 1
            ayarVerisi.HeadItems.MerchantCode = isyeriNo
            ayarVerisi.HeadItems.TerminalCode = terminalNo
            ayarVerisi.VatGroups.Add(New CrVatGroup(1, 0))
            ayarVerisi.VatGroups.Add(New CrVatGroup(2, 1))
            ayarVerisi.VatGroups.Add(New CrVatGroup(3, 8))
            ayarVerisi.VatGroups.Add(New CrVatGroup(4, 18))
            Dim vergiTablosu As DataTable = DblLocal.GetDataTable("SELECT AD, KDV_PAREKENDE, KASA_DEPARTMAN_NO FROM STOK_VERGI ")
            For index As Integer = 0 To vergiTablosu.Rows.Count - 1
                ' Each tax row becomes one section and one product. The product's PluNo is the row
                ' index and its barcode is the department number, with price 1 and stock 5000000.
                Dim tag0 As New CrSection() With {.SectionId = CInt_(vergiTablosu.Rows(index)("KASA_DEPARTMAN_NO"), 0), .Name = vergiTablosu.Rows(index)("AD").ToString.ToUpper, .VatGroup = CInt_(vatGroupMapper(CInt_(vergiTablosu.Rows(index)("KDV_PAREKENDE"), 0)), 0), .Price = 1}
                ayarVerisi.Sections.Add(tag0)
                Dim tag1 As New CrProduct() With {.PluNo = index, .Section = CInt_(vergiTablosu.Rows(index)("KASA_DEPARTMAN_NO"), 0), .ProductName = vergiTablosu.Rows(index)("AD").ToString}
                tag1.ProductName = tag1.ProductName.ToUpper
                tag1.Barcode = vergiTablosu.Rows(index)("KASA_DEPARTMAN_NO").ToString
                tag1.Price = 1
                tag1.Stock = 5000000
                ayarVerisi.Products.Add(tag1)
            Next
            Dim ReceiptHeaderline As Integer = 0
            ' Header lines are numbered from 1 in list order and uppercased.
            For Each value1 As String In basliklar
                Dim tag As New CrReceiptHeader()
                ReceiptHeaderline += 1
                tag.LineNo = ReceiptHeaderline
                tag.LineText = value1
                tag.LineText = tag.LineText.ToUpper
                ayarVerisi.ReceipHeaders.Add(tag)
            Next
            Dim otherpay As New CrOtherPayType() With {.Id = 1, .Name = "KRD/VAD/AÇKH."}
            ayarVerisi.OtherPayTypes.Add(otherpay)
            ' The setting kinds to clear are added together into one value and passed to
            ' RemoveSettings before the new data is downloaded.
            Dim dblCleanSetting As Integer = 0
            dblCleanSetting += CInt(SettingItem.Sections)
            dblCleanSetting += CInt(SettingItem.Products)
            dblCleanSetting += CInt(SettingItem.ReceiptHeaders)
            dblCleanSetting += CInt(SettingItem.OtherPayTypes)
            dblCleanSetting += CInt(SettingItem.VatGroups)
            dblCleanSetting += CInt(SettingItem.IsyeriNoTerminalNoProductVersionSectionVersionVatGrpVersion)
            dblCleanSetting += CInt(SettingItem.FcrSetting)
            CoreApi.GetInstance().RemoveSettings(dblCleanSetting)
            Dim cri As FcrError = CoreApi.GetInstance().TrySettingDownload(ayarVerisi)
            ' Success is detected by the FcrError name "None", and any other name is shown in the
            ' failure message.
            If cri.ToString = "None" Then
                Sabitler.Msg.Mesajiver(MesajTuru.Gul, "İşlem tamamlandı", "", False, 2000, "", "", "", MesajKonumu.Ustte)
            Else
                Sabitler.Msg.Mesajiver(MesajTuru.Gul, cri.ToString & " işlem başarısız", "", False, 2000, "", "", "", MesajKonumu.Ustte)
            End If
        Catch ex As Exception
            GetLog(GetType(VeraMain).ToString).WriteError(ex)
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Pings with anaAkrandan False, so login errors are shown. "X" and "Z" print the matching
    ''' report using _headItems. Any other string sends nothing and returns True, because errorvalue
    ''' stays 0. A successful Z report also triggers Sabitler.KasadanZRaporuAlindiPostanRaporAl.
    ''' </summary>
    Public Function Raporlar(ByVal rt As String) As Boolean
        If KasaPing(False) = True Then
            Dim errorvalue As FcrError = 0
            Select Case rt
                Case "X"
                    errorvalue = CoreApi.GetInstance().PrintXReport(_headItems)
                    Exit Select
                Case "Z"
                    errorvalue = CoreApi.GetInstance().PrintZReport(_headItems)
                    If CInt(errorvalue) = 0 Then
                        Sabitler.KasadanZRaporuAlindiPostanRaporAl()
                    End If
                    Exit Select
            End Select
            If CInt(errorvalue) = 0 Then
                Return True
            Else
                Return False
            End If
        Else
            Sabitler.Msg.Mesajiver(MesajTuru.Hata, "Kasa ping edilemedi KASA bağlantınızı kotrol ediniz", YazarkasaIp, True, 6000, "", "", "", MesajKonumu.Ustte)
            Return False
        End If


    End Function
    ''' <summary>
    ''' Any exception from the drawer command is swallowed, so the caller never sees a failure.
    ''' </summary>
    Public Sub ParaCekmecesiniAc()
        Try
            CoreApi.GetInstance().OpenDrawer()
        Catch ex As Exception

        End Try
    End Sub
End Class
