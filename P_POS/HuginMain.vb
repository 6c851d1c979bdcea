Imports System.Configuration
Imports System.Net
Imports System.Net.Sockets
Imports System.IO.Ports
Imports Hugin.Common
Imports Hugin.POS.CompactPrinter.FP300
Imports System.IO

Public Class HuginMain

    ''' <summary>
    ''' Tracks whether the printer's key lock has been switched by TusKilidiniAc, so repeated lock
    ''' or unlock calls send only one command to the device.
    ''' </summary>
    Private TusKilidiAcik As Boolean = False

#Region "Constractor"
    ''' <summary>
    ''' Private so that the only instance comes from GetInstance. VB runs the field initializers
    ''' before this body, so the HuginKasiyer and HuginSifre settings from app config replace the
    ''' field defaults. A cashier value that cannot be parsed becomes 0 through the CInt_ fallback.
    ''' </summary>
    Private Sub New()

        HuginPort = New SerialPort
        If Not IsNothing(ConfigurationManager.AppSettings("HuginKasiyer")) Then
            HuginKasiyer = Conv.CInt_(ConfigurationManager.AppSettings("HuginKasiyer").Trim, 0)
        End If
        If Not IsNothing(ConfigurationManager.AppSettings("HuginSifre")) Then
            HuginSifre = ConfigurationManager.AppSettings("HuginSifre").Trim
        End If

    End Sub
    ''' <summary>
    ''' Lazy(Of T) with the default mode builds the single instance on first access, and only once
    ''' even when several threads ask for it.
    ''' </summary>
    Private Shared ReadOnly Lazy As New Lazy(Of HuginMain)(Function() New HuginMain())
    Public Shared ReadOnly Property GetInstance As HuginMain
        Get
            Return Lazy.Value
        End Get
    End Property

#End Region
    ''' <summary>
    ''' Used only when the configured port appears in Sabitler.Portlar. It is opened once and left
    ''' open across reconnects.
    ''' </summary>
    Public HuginPort As SerialPort = Nothing
    ''' <summary>
    ''' Used for the TCP route. It is closed and HPrinter is dropped after any failure, so the next
    ''' sale reconnects from scratch.
    ''' </summary>
    Public ClientHugin As Socket = Nothing
    ''' <summary>
    ''' Nothing means "not connected". Fis and AyarlariYukle call KasayaBaglan whenever they find it
    ''' Nothing.
    ''' </summary>
    Public HPrinter As CompactPrinter = Nothing
    ''' <summary>
    ''' Default cashier number, replaced by the HuginKasiyer setting when that setting exists.
    ''' </summary>
    Public HuginKasiyer As Integer = 9
    Public HuginSifre As String = "14710"

    ''' <summary>
    ''' Satışların genel metodu 
    ''' </summary>
    ''' <param name="belgeBilgi">Satış bilgileri </param>
    Public Function Fis(belgeBilgi As BelgeTipi) As Boolean
        ' A GIDER_PUSULASI document is finished in the POS without any printer traffic.
        If belgeBilgi.Tipi = BelgeTipi.Tip.GIDER_PUSULASI Then
            Pos_ekrani.YazarKasaBelgesiniBitir(belgeBilgi, False, Nothing, DateTime.MinValue)
            Return True
        End If
        'Buradan sonra satış başlıyor, tahsilat... fiş kapatma

        Pos_ekrani.Enabled = False
        Try
            ' ana sorgulamalar başlıyor
            If IsNothing(HPrinter) Then
                ' Connects lazily on the first sale. KasayaBaglan closes the waiting message in
                ' its own Finally, so the message is opened again just below.
                KasayaBaglan()
            Else
            End If

            WaitingMessage.BekleyiciMessageOpen()


            ' KasayaBaglan reports its own failures and leaves HPrinter as Nothing, so this check
            ' is the only sign that the connection failed.
            If IsNothing(HPrinter) Then
                Return False
            End If
            Dim statusFis As HuginStatus = GetStatus()

            ' When the printer reports status 5, the receipt already open on the device is closed
            ' and the POS document is finished, without printing a new receipt.
            If statusFis.Status = 5 Then
                HuginError.GetInstance.Status(HPrinter.CloseReceipt(False), "", False, True, True)
                Pos_ekrani.YazarKasaBelgesiniBitir(belgeBilgi, False, Nothing, DateTime.MinValue)
                Return True
            End If
            ' For these printer states, any receipt left on the device is voided first so that a
            ' new header can be printed.
            If statusFis.Status.In(2, 3, 4, 6, 7, 13, 13) Then
                KasadanFisiIptalEdildi()
            End If

            ' The header type depends on the document type. Invoice types pass the tax number, the
            ' remaining amount from LabelKalan and the selector 1, 2 or 3. Only FATURA sets
            ' FaturaYazilacakMi. statusFis keeps the header result so that FisiKapat can store its
            ' FisNo.
            Select Case belgeBilgi.Tipi
                Case BelgeTipi.Tip.FATURA  ' fatura
                    statusFis = HuginError.GetInstance.Status(HPrinter.PrintDocumentHeader(belgeBilgi.VergiNumarasi, Pos_ekrani.LabelKalan.NumericValue, 1), "", True, True, True)
                    belgeBilgi.FaturaYazilacakMi = True
                    If statusFis.HasError Then Return False
                Case BelgeTipi.Tip.E_FATURA
                    statusFis = HuginError.GetInstance.Status(HPrinter.PrintDocumentHeader(belgeBilgi.VergiNumarasi, Pos_ekrani.LabelKalan.NumericValue, 2), "", True, True, True)
                    If statusFis.HasError Then Return False
                Case BelgeTipi.Tip.E_ARSIV_ELEKTRONIK, BelgeTipi.Tip.E_ARSIV_KAGIT
                    statusFis = HuginError.GetInstance.Status(HPrinter.PrintDocumentHeader(belgeBilgi.VergiNumarasi, Pos_ekrani.LabelKalan.NumericValue, 3), "", True, True, True)
                    If statusFis.HasError Then Return False
                Case BelgeTipi.Tip.PAREKEDE_FIS  'fis
                    ' A retail receipt paid with a meal voucher needs the matching header. A
                    ' voucher that is settled as cash gets the plain header. When the voucher
                    ' application is installed, the food header is used. Otherwise the sale is
                    ' refused with a message.
                    If Pos_ekrani.Toplamlar.HasYemekCeki() Then
                        Dim YemekCekiNo As Long = Math.Abs(Pos_ekrani.Toplamlar.Ozet.YemekCeki.Id)
                        If YazarKasaUtil.IsNakitKesilecekYemekCeki(YemekCekiNo) Then 'nakit yemek ceki
                            statusFis = HuginError.GetInstance.Status(HPrinter.PrintDocumentHeader, "", True, True, True)
                            If statusFis.HasError Then Return False
                        ElseIf YazarKasaUtil.YemekCekiUygulamasiYuklu Then
                            statusFis = HuginError.GetInstance.Status(HPrinter.PrintFoodDocumentHeader(), "", True, True, True)
                            If statusFis.HasError Then Return False
                        Else
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "Hugin ile BU yemek çeki tahsilatı yapılamaz", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                            Return False
                        End If
                    Else
                        statusFis = HuginError.GetInstance.Status(HPrinter.PrintDocumentHeader, "", True, True, True)
                        If statusFis.HasError Then Return False
                    End If
            End Select

            ' The drawer is opened once the header has printed, and before any item lines.
            ParaCekmecesiniAc()

            '1. her bir ürün 
            Try
                Dim IskontosuzUrunler As Decimal = 0
                ' Every control in urunlerPanel is cast to Satir. A control of any other type
                ' throws, and the inner Catch turns that into a failed sale.
                For Each uruneklerindensiz As Satir In Pos_ekrani.urunlerPanel.Controls
                    Dim yeterzamaninkalmadi As Satir = uruneklerindensiz
                    ' SetDepartman runs before Departman is read further down, where DeptId is
                    ' built from it.
                    BolumDepartmanDegisim.GetInstance.SetDepartman(yeterzamaninkalmadi)
                    ' Rows with a negative amount are not printed as items. Their absolute values
                    ' are summed and later applied as one receipt-level discount. For example,
                    ' rows of -5 and -3 add 8.
                    If yeterzamaninkalmadi.Tutar >= 0 Then
                        ' The device name field is fixed at 20 characters: the cleaned name is cut
                        ' to 20 and padded with spaces.
                        Dim yeniurun As New HuginUrun With {.Id = yeterzamaninkalmadi.Sira,
                                                            .Name = Sabitler.Turkcelestir(Mid(Sabitler.Temizle(yeterzamaninkalmadi.Ad, False), 1, 20).PadRight(20, " "c)),
                                                            .Barcode = yeterzamaninkalmadi.Barkod}
                        Dim iskontolu_urun_fiyat As Decimal
                        Dim indirim As Decimal
                        ' A row with price 0 but a positive IkramOncesiFiyat is printed at that
                        ' earlier price, with a discount of the line's amount (price times
                        ' quantity). The line therefore nets to zero on the receipt while still
                        ' showing the item.
                        If yeterzamaninkalmadi.Fiyat = 0 And yeterzamaninkalmadi.IkramOncesiFiyat > 0 Then
                            iskontolu_urun_fiyat = Sabitler.YuvarlaSatir(yeterzamaninkalmadi.IkramOncesiFiyat)
                            indirim = Sabitler.YuvarlaSatir(iskontolu_urun_fiyat * yeterzamaninkalmadi.Miktar)
                        Else
                            ' The unit price includes the row's share of extras. Example: Fiyat
                            ' 10, FiyatCarpani 1, UruneklerininTutari 2, BirliketeSatilanlatTutari
                            ' 0, Miktar 2 gives 10 + 2/2 = 11, which YuvarlaSatir then rounds.
                            iskontolu_urun_fiyat = (Sabitler.YuvarlaSatir(yeterzamaninkalmadi.Fiyat * yeterzamaninkalmadi.FiyatCarpani + (yeterzamaninkalmadi.UruneklerininTutari + yeterzamaninkalmadi.BirliketeSatilanlatTutari) / yeterzamaninkalmadi.Miktar))
                            indirim = yeterzamaninkalmadi.IskontoTutar + yeterzamaninkalmadi.Promasyon
                        End If
                        ' Items whose computed price is zero are never sent to the device.
                        If iskontolu_urun_fiyat = 0 Then Continue For
                        yeniurun.Price = iskontolu_urun_fiyat
                        yeniurun.Quantity = yeterzamaninkalmadi.Miktar
                        ' Status 0 marks a whole quantity and 1 a fractional one. For example, 2
                        ' gives 0 and 1.5 gives 1.
                        If yeniurun.Quantity Mod 1 = 0 Then yeniurun.Status = 0 Else yeniurun.Status = 1
                        yeniurun.DeptId = Sabitler.CInt_(yeterzamaninkalmadi.Departman, 0)
                        ' A per-item discount is attached to the item so that KasayaUrunYazildi
                        ' prints it right after that item line.
                        If indirim > 0 Then
                            Dim yeniindirim As New Adjustment With {.Amount = indirim}
                            yeniurun.Adj = yeniindirim
                        End If
                        ' The first item the device rejects stops the sale, and the receipt is
                        ' voided on the device.
                        If Not KasayaUrunYazildi(yeniurun) Then
                            KasadanFisiIptalEdildi()
                            Return False
                        End If
                    Else
                        IskontosuzUrunler += Math.Abs(yeterzamaninkalmadi.Tutar)
                    End If
                Next
                'indirimsiz ürünleri tamamla
                If Not belgeBilgi.Iptal Then
                    ' Account discount, register discount and the negative rows are merged into
                    ' one amount. It is printed as a single discount after a subtotal, because the
                    ' subtotal has to come first for the adjustment to apply to the whole receipt.
                    Dim ToplamIndirimTutar As Decimal = Pos_ekrani.Toplamlar.CariIndirimTutari + Pos_ekrani.Toplamlar.YazarkasaIcinIndirimToplami + IskontosuzUrunler  'burada verileri biraraya getirip indirimleri yazıyoruz
                    If ToplamIndirimTutar > 0 AndAlso ToplamIndirimTutar > 0 Then
                        Dim indirimyap As New Adjustment With {.Type = Adjustment.AdjustmentType.Discount, .Amount = Sabitler.YuvarlaSatir(ToplamIndirimTutar)}
                        If Not KasayaAraToplamYazildi() Then
                            KasadanFisiIptalEdildi()
                            Return False
                        End If
                        If Not KasayaIndirimYazildi(indirimyap) Then
                            KasadanFisiIptalEdildi()
                            Return False
                        End If
                    End If
                    '2.her bir tahsilat var 
                    Dim NakitNormal As Decimal = 0
                    Dim Krediler As Decimal = 0
                    Dim YemekCeki As Decimal = 0
                    Dim Banka_ATMler As Decimal = 0
                    Dim BankaOdemeleri As New List(Of Tahsilat)
                    ' Payments are grouped by KartId, and the cash check runs first. The user's
                    ' cash box counts as cash, using the local amount. An id below -2 counts as
                    ' meal voucher and -1 as account. Every other id counts as card credit.
                    For Each odeme As Tahsilat In Pos_ekrani.Toplamlar.Tahsilatlar
                        If odeme.KartId = Sabitler.KullaniciKasasi Then ' nakit normal
                            NakitNormal += odeme.YerelTahsilatTutari
                        ElseIf odeme.KartId < -2 Then
                            YemekCeki += odeme.Alacak
                        ElseIf odeme.KartId = -1 Then ' açık hesap
                            Banka_ATMler += odeme.Alacak
                        Else
                            Krediler += odeme.Alacak
                            BankaOdemeleri.Add(odeme)
                        End If
                    Next
                    ' The tendered amount replaces the summed cash when it is larger. For example,
                    ' 50 in cash payments with Para 60 prints a cash payment of 60.
                    If belgeBilgi.Para > NakitNormal Then
                        NakitNormal = belgeBilgi.Para
                    End If
                    'normal ve online kartlardan oluşan tahsilat kredi olmaktadır!
                    If Krediler > 0 Then
                        ' Without the bank application, all card payments are printed as one type
                        ' 1 payment. With it, each card payment needs its own EFT authorisation,
                        ' and a declined authorisation voids the whole receipt.
                        If Not YazarKasaUtil.BankaUygulamasiYuklu Then
                            Dim kredit As New PaymentInfo With {.Index = 1, .PaidTotal = Krediler, .Type = 1}
                            ' viaByEFT is set only for registers whose serial number starts with
                            ' "FO".
                            If Mid(YazarKasaUtil.Serino, 1, 2) = "FO" Then kredit.viaByEFT = True
                            If Not KasayaTahsilatYazildi(kredit) Then
                                KasadanFisiIptalEdildi()
                                Return False
                            End If
                        Else
                            If BankaOdemeleri.ExNotEmptyList() Then
                                For Each banka As Tahsilat In BankaOdemeleri
                                    Dim kredit_ As New PaymentInfo With {.Index = 1, .PaidTotal = banka.Alacak, .Type = 1}
                                    If Mid(YazarKasaUtil.Serino, 1, 2) = "FO" Then kredit_.viaByEFT = True
                                    If Not KasadanOnlineKrediTahsilatiAlindi(banka.Alacak) Then
                                        KasadanFisiIptalEdildi()
                                        Return False
                                    End If
                                Next
                            End If
                        End If
                    End If
                    ' The voucher number comes from the summary's voucher id. The same three-way
                    ' choice as for the header decides how the voucher is tendered.
                    If YemekCeki > 0 Then
                        Dim YemekCekiNo As Long = Math.Abs(Pos_ekrani.Toplamlar.Ozet.YemekCeki.Id)
                        If YazarKasaUtil.IsNakitKesilecekYemekCeki(YemekCekiNo) Then 'nakit yemek ceki
                            Dim yemekceki_ As New PaymentInfo With {.Index = 0, .PaidTotal = YemekCeki, .Type = 0}
                            If Not KasayaTahsilatYazildi(yemekceki_) Then
                                KasadanFisiIptalEdildi()
                                Return False
                            End If
                        ElseIf YazarKasaUtil.YemekCekiUygulamasiYuklu Then
                            Dim yemekceki_ As New PaymentInfo With {.Index = 4, .PaidTotal = YemekCeki, .Type = 5}
                            If Not KasayaTahsilatYazildi(yemekceki_) Then
                                KasadanFisiIptalEdildi()
                                Return False
                            End If
                        Else
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "Hugin ile yemek çeki tahsilatı yapılamaz", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                            Return False
                        End If
                    End If
                    If NakitNormal > 0 Then
                        Dim normaln As New PaymentInfo With {.Index = 0, .PaidTotal = NakitNormal, .Type = 0}
                        If Not KasayaTahsilatYazildi(normaln) Then
                            KasadanFisiIptalEdildi()
                            Return False
                        End If
                    End If
                    If Banka_ATMler > 0 Then
                        Dim cari As New PaymentInfo With {.Index = 0, .PaidTotal = Banka_ATMler, .Type = 2}
                        If Not KasayaTahsilatYazildi(cari) Then
                            KasadanFisiIptalEdildi()
                            Return False
                        End If
                    End If
                    ' The remark lines must go out before the receipt is closed. BelgeNotuYollandi
                    ' swallows its own errors, so a failed note never stops the close.
                    BelgeNotuYollandi(belgeBilgi)
                    Return FisiKapat(belgeBilgi, statusFis)
                End If
                ' Reached only for cancelled documents. The result of the void decides whether the
                ' call counts as done.
                If KasadanFisiIptalEdildi() Then
                    Return True
                End If
                Return False
            Catch ex As Exception 'urunleri kasaya yazarken hata olmuş ise
                ' Any exception while items or payments are written drops the connection without a
                ' message. The next call therefore reconnects.
                If Not IsNothing(ClientHugin) Then ClientHugin.Close()
                If Not IsNothing(HPrinter) Then HPrinter = Nothing
                Return False
            End Try
        Catch ex As Exception
            If Not IsNothing(ClientHugin) Then ClientHugin.Close()
            If Not IsNothing(HPrinter) Then HPrinter = Nothing
            ' Error numbers 5, 91 and 57 are reported with code "1000|0" and the exception
            ' message. All others are reported with "1001|0" and the exception source. Both
            ' messages include the serial number, IP and port.
            Select Case Err.Number
                Case 5, 91, 57
                    HuginError.GetInstance.Status("1000|0", "Kasa serin no :" & YazarKasaUtil.Serino & vbNewLine & "Ip: " & YazarKasaUtil.Ip & vbNewLine & "Port: " & YazarKasaUtil.Port.ToString & vbNewLine & ex.Message, False, True, True)
                Case Else
                    HuginError.GetInstance.Status("1001|0", "Kasa serin no :" & YazarKasaUtil.Serino & vbNewLine & "Ip: " & YazarKasaUtil.Ip & vbNewLine & "Port: " & YazarKasaUtil.Port.ToString & vbNewLine & ex.Source, False, True, True)
            End Select
            Return False
        Finally
            Pos_ekrani.Enabled = True
            WaitingMessage.BekleyiciMessageClose()
        End Try
    End Function

    ''' <summary>
    ''' Closing the receipt is attempted once, and any device error is reported by HuginError. The
    ''' Finally still stores the fiscal data and finishes the POS document even when CloseReceipt
    ''' throws. A device error on the close returns False and finishes nothing.
    ''' </summary>
    Private Function FisiKapat(belgeBilgi As BelgeTipi, ByRef statusFis As HuginStatus) As Boolean
        Dim kapandi As Boolean = True
        Try

            If HuginError.GetInstance.Status(HPrinter.CloseReceipt(False), "", False, True, True).HasError Then kapandi = False

        Finally
            ' statusFis is the header result captured in Fis, so the receipt number written comes
            ' from that response.
            If kapandi AndAlso Not IsNothing(statusFis) Then
                MaliBilgileriPosGeciciyeYaz(statusFis)
                Pos_ekrani.YazarKasaBelgesiniBitir(belgeBilgi, False, Nothing, DateTime.MinValue)
            End If
        End Try
        Return kapandi
    End Function

    ''' <summary>
    ''' Does nothing unless TusKilidiniAc has switched the lock. Unlike the opening call, an error
    ''' from the device here is not caught.
    ''' </summary>
    Public Sub TusKilidiniKapat()
        If TusKilidiAcik Then
            HPrinter.ChangeKeyLockStatus(False)
            TusKilidiAcik = False
        End If
    End Sub

    ''' <summary>
    ''' Errors from the device are swallowed. In that case the flag stays False, and a later call
    ''' tries again.
    ''' </summary>
    Public Sub TusKilidiniAc()
        Try
            If TusKilidiAcik Then Exit Sub
            HPrinter.ChangeKeyLockStatus(True)
            TusKilidiAcik = True
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Reads the printer state as a pipe-separated answer: error, status, receipt number.
    ''' </summary>
    Public Function GetStatus() As HuginStatus
        Dim Status As New HuginStatus
        Dim answer As String = HPrinter.CheckPrinterStatus()
        ' Appending "|||" guarantees at least four fields, so indexes 0 to 2 never go out of
        ' range. A short answer such as "0|5" simply leaves FisNo to the CInt_ fallback of 0.
        Dim val As String() = Split(answer & "|||", "|")
        Status.Errorr = Sabitler.CInt_(val(0), 0)
        Status.Status = Sabitler.CInt_(val(1), 0)
        Status.FisNo = Sabitler.CInt_(val(2), 0)
        Return Status
    End Function
    ''' <summary>
    ''' Marks the current POS_GECICI row as logged to the register and stores the reference and
    ''' receipt number. KASA_Z is always written as 0.
    ''' </summary>
    Private Sub MaliBilgileriPosGeciciyeYaz(ByVal resultDetails As HuginStatus)
        DblLocal.SaveRow("UPDATE POS_GECICI SET KASA_LOG = 1 ,REFNUMBER=" & CStr(Pos_ekrani.Refnumber) & ",KASA_Z=" & CStr(Sabitler.CInt_(0, 0)) & ",KASA_FIS=" & CStr(Sabitler.CInt_(resultDetails.FisNo, 0)) & " WHERE ID =" & Pos_ekrani.Id.ToString(), True)
    End Sub

    ''' <summary>
    ''' Returns True only when the device answers a void without error. An exception also counts as
    ''' failure.
    ''' </summary>
    Private Function KasadanFisiIptalEdildi() As Boolean
        Try
            Dim answer As String = HPrinter.VoidReceipt()
            Return Not HuginError.GetInstance.Status(answer, "", False, False, True).HasError
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Shows a modal "Yeniden deneyin" prompt with the device's error text and returns the
    ''' operator's choice.
    ''' </summary>
    Private Function Sor(value As String) As DialogResult
        Using sormesaji As New SorMesajciFrm
            sormesaji.MesajMetni = "<b><color=#00ff33><size=24>Yeniden deneyin</size></color><br> " & vbCrLf & value
            sormesaji.ShowDialog()
            Return sormesaji.DialogResult
        End Using
    End Function
    ''' <summary>
    ''' Asks the device for a card authorisation. After an error the operator may retry, and each OK
    ''' sends a new request through recursion. Any other answer, or an exception, returns False.
    ''' </summary>
    Private Function KasadanOnlineKrediTahsilatiAlindi(kredi As Decimal) As Boolean
        Try
            Dim answer As String = HPrinter.GetEFTAuthorisation(kredi, 1, "")
            Dim statuscode As HuginStatus = HuginError.GetInstance.Status(answer, "", False, False, False)
            If statuscode.HasError Then
                If Sor(statuscode.ErrorMessage) = DialogResult.OK Then
                    Return KasadanOnlineKrediTahsilatiAlindi(kredi)
                Else
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Prints the subtotal. An exception or a device error both give False.
    ''' </summary>
    Private Function KasayaAraToplamYazildi() As Boolean
        Try
            Dim answer As String = HPrinter.PrintSubtotal(False)
            Return Not HuginError.GetInstance().Status(answer, "", False, False, True).HasError
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Sends the payment type, index and amount from the PaymentInfo. An exception or a device
    ''' error both give False.
    ''' </summary>
    Private Function KasayaTahsilatYazildi(payment As PaymentInfo) As Boolean
        Try
            Dim answer As String = HPrinter.PrintPayment(payment.Type, payment.Index, payment.PaidTotal)
            Return Not HuginError.GetInstance.Status(answer, "", False, False, True).HasError
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' The barcode remark line, when enabled, is printed right after the item, whether or not the
    ''' device accepted the item. If the item was accepted and carries a discount, the result is
    ''' that of the discount.
    ''' </summary>
    Private Function KasayaUrunYazildi(urun As HuginUrun) As Boolean
        Try
            Dim answer As String = HPrinter.PrintDepartment(urun.DeptId, urun.Quantity, urun.Price, urun.Name, urun.Status)
            If YazarKasaUtil.BarkodYazdir Then
                HPrinter.PrintRemarkLine({urun.Barcode})

            End If
            If Not HuginError.GetInstance.Status(answer, "", False, False, True).HasError Then
                If Not IsNothing(urun.Adj) Then
                    Return KasayaIndirimYazildi(urun.Adj)
                End If
                Return True
            End If
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The adjustment type is sent as its integer value, and the percentage is passed as it is.
    ''' </summary>
    Private Function KasayaIndirimYazildi(adj As Adjustment) As Boolean
        Try
            Dim answer As String = HPrinter.PrintAdjustment(CInt(adj.Type), adj.Amount, adj.percentage)
            Return Not HuginError.GetInstance().Status(answer, "", False, False, True).HasError
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub BelgeNotuYollandi(belgeBilgi As BelgeTipi)
        Try
            ' The balance line is printed only when HasEszamanlama is off,
            ' PosFisteSonBakiyeYazilirMi is on, and the account is neither 0 nor VarsayilanCari.
            If Not HasEszamanlama AndAlso PosFisteSonBakiyeYazilirMi AndAlso Not Pos_ekrani.Carii.Id.In(0, VarsayilanCari) Then
                Dim param As New Hashtable
                param.Add("CARI", Pos_ekrani.Carii.Id)
                param.Add("FIS", -1)
                ' The stored balance does not yet include this sale's account payments, so those
                ' (KartId -1) are added. For example, a balance of 100 plus an account payment of
                ' 40 prints 140.
                Dim bakiye As Decimal = DblServer.GetDecimalProcedure("POS_CARI_BAKIYE", param)
                For Each satir As Tahsilat In Pos_ekrani.Toplamlar.Tahsilatlar
                    If satir.KartId = -1 Then
                        bakiye = bakiye + satir.Alacak
                    End If
                Next

                ' TahsilattanSonraKasayaYaz adds a call number line after the Rpi and balance
                ' lines.
                If TahsilattanSonraKasayaYaz Then
                    HPrinter.PrintRemarkLine({belgeBilgi.Rpi, "Son bakiye : " & Sabitler.Yuvarla(bakiye).ToString, "Çağrıno:" & belgeBilgi.GunNo})
                Else
                    HPrinter.PrintRemarkLine({belgeBilgi.Rpi, "Son bakiye : " & Sabitler.Yuvarla(bakiye).ToString})
                End If
            Else
                If TahsilattanSonraKasayaYaz Then
                    HPrinter.PrintRemarkLine({belgeBilgi.Rpi, "Çağrıno:" & belgeBilgi.GunNo})
                Else
                    HPrinter.PrintRemarkLine({belgeBilgi.Rpi})
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Builds the device identity, opens the transport, pairs the printer and signs in the cashier.
    ''' When HPrinter already exists, only the cashier check and sign-in run.
    ''' </summary>
    Private Sub KasayaBaglan()
        Try
            If IsNothing(HPrinter) Then
                WaitingMessage.BekleyiciMessageOpen()
                WaitingMessage.BekleyiciMessageSetDescription("Kasa ile eşleşiliyor")

                Dim Ayar As New JsonHelper
                ' The IP is parsed even on the serial route, so an invalid IP setting fails the
                ' connection there too.
                Dim _info As New DeviceInfo With {.Brand = "HUGIN", .IP = IPAddress.Parse(YazarKasaUtil.Ip.ToString())}
                _info.IPProtocol = 1
                _info.Model = YazarKasaUtil.CihazModel
                _info.Port = YazarKasaUtil.Port
                ' The terminal number is the serial number padded to 8 digits with leading zeros.
                _info.TerminalNo = YazarKasaUtil.Serino.ToString.PadLeft(8, "0"c)
                ' The version sent is the last-write date of the running executable.
                _info.Version = (New FileInfo(System.Reflection.Assembly.GetExecutingAssembly().Location)).LastWriteTime.ToShortDateString
                ' SerialNum is the first 8 characters of the MD5 of the value from GetMBId.
                _info.SerialNum = Ayar.CreateMD5(Ayar.GetMBId()).Substring(0, 8)
                HPrinter = New CompactPrinter With {.FiscalRegisterNo = YazarKasaUtil.Serino}
                Dim connected As Boolean = False
                ' The serial route is chosen when "COM" plus the configured port is one of the
                ' known ports. For example, port 3 with "COM3" listed opens COM3 at 115200 baud.
                ' Any other value is treated as a TCP port on the configured IP.
                If Sabitler.Portlar.Contains("COM" & YazarKasaUtil.Port) Then
                    If Not HuginPort.IsOpen Then
                        HuginPort.PortName = "COM" & YazarKasaUtil.Port
                        HuginPort.BaudRate = 115200
                        HuginPort.WriteTimeout = 4600
                        HuginPort.ReadTimeout = 4600
                        HuginPort.ReadBufferSize = 40000
                        HuginPort.Open()
                    End If
                    connected = True
                Else
                    Dim endPoint As New System.Net.IPEndPoint(IPAddress.Parse(YazarKasaUtil.Ip.ToString), YazarKasaUtil.Port)
                    ClientHugin = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp) With {
                  .ReceiveTimeout = 4500
             }

                    ClientHugin.Connect(endPoint)
                End If
                If connected Then
                    ' If pairing fails, the user is told, the transport is dropped and the cashier
                    ' steps are skipped, so HPrinter stays Nothing for the callers.
                    If Not HPrinter.Connect(HuginPort, _info) Then
                        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "Eşleme yapılamadı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                        If Not IsNothing(ClientHugin) Then ClientHugin.Close()
                        If Not IsNothing(HPrinter) Then HPrinter = Nothing
                        Exit Sub
                    End If
                Else
                    If Not HPrinter.Connect(ClientHugin, _info) Then
                        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "Eşleme yapılamadı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                        If Not IsNothing(ClientHugin) Then ClientHugin.Close()
                        If Not IsNothing(HPrinter) Then HPrinter = Nothing
                        Exit Sub
                    End If
                End If

            End If
            ' The configured cashier is validated and then signed in. Device errors are only
            ' reported, so the connection stays up even when sign-in fails.
            HuginError.GetInstance().Status(HPrinter.CheckCashierIsValid(HuginKasiyer, HuginSifre), "", False, True, True)
            HuginError.GetInstance().Status(HPrinter.SignInCashier(HuginKasiyer, HuginSifre), "", False, True, True)
        Catch ex As Exception
            Select Case Err.Number
                Case 5, 91, 57
                    HuginError.GetInstance.Status("1000|0", "Kasa serin no :" & YazarKasaUtil.Serino & vbNewLine & "Ip: " & YazarKasaUtil.Ip & vbNewLine & "Port: " & YazarKasaUtil.Port.ToString & vbNewLine & ex.Message, False, True, True)
                Case Else
                    HuginError.GetInstance.Status("1001|0", "Kasa serin no :" & YazarKasaUtil.Serino & vbNewLine & "Ip: " & YazarKasaUtil.Ip & vbNewLine & "Port: " & YazarKasaUtil.Port.ToString & vbNewLine & ex.Message, False, True, True)
            End Select
            If Not IsNothing(ClientHugin) Then ClientHugin.Close()
            If Not IsNothing(HPrinter) Then HPrinter = Nothing
        Finally
            WaitingMessage.BekleyiciMessageClose()
        End Try
    End Sub

    ''' <summary>
    ''' Loads VAT-backed departments into the printer. It returns False only when no connection can
    ''' be made, and True even if some SetDepartment calls are reported as errors.
    ''' </summary>
    Public Function AyarlariYukle() As Boolean
        If IsNothing(HPrinter) Then KasayaBaglan()
        If IsNothing(HPrinter) Then
            Return False
        End If
        Dim vLst As New Dictionary(Of Integer, Integer)
        ' The device's VAT slots are queried with 0-based indexes 0 to 7 but stored under keys 1
        ' to 8. The rate is read from the third field of each answer.
        For i As Integer = 1 To 8
            Dim headervati = HPrinter.GetVATRate(i - 1)
            If IsNothing(headervati) Then
            Else
                Dim vati() = headervati.Split("|"c)
                If vati.Length > 2 Then vLst(i) = Sabitler.CInt_(vati(2), 0)

            End If
        Next
        If vLst.Count > 0 Then
            Using VkeyTable As Utility.ResultDataTable = DblLocal.GetDataTable("SELECT AD, KDV_PAREKENDE,KASA_DEPARTMAN_NO FROM STOK_VERGI ")
                If VkeyTable.NotNothing Then
                    For i As Integer = 0 To VkeyTable.Value.Rows.Count - 1
                        Dim id As Integer = Sabitler.CInt_(VkeyTable.Value(i)("KASA_DEPARTMAN_NO"), 0)
                        Dim name As String = VkeyTable.Value(i)("AD").ToString()
                        Dim vati As Integer = Sabitler.CInt_(VkeyTable.Value(i)("KDV_PAREKENDE"), 0)
                        ' A department gets the first slot whose rate equals its retail VAT. For
                        ' example, when slot key 3 holds the row's rate, 3 is sent. When no slot
                        ' matches, FirstOrDefault gives 0.
                        Dim resultvati = vLst.Where(Function(pair) pair.Value = vati).Select(Function(pair) pair.Key).FirstOrDefault()
                        Dim kod As String = HPrinter.SetDepartment(id, name, resultvati, 1, 1, YazarKasaUtil.FisLimiti)
                        HuginError.GetInstance.Status(kod, "", False, True, True)
                    Next
                End If
            End Using

        End If

        Return True
    End Function

    ''' <summary>
    ''' Opens the drawer only for users with the drawer right. OncelikliCekmece sends the command
    ''' through Sabitler.CashBoxOpen instead of the printer. Errors are swallowed so a drawer
    ''' failure never stops a sale.
    ''' </summary>
    Public Sub ParaCekmecesiniAc()
        Try
            If Sabitler.Yetki.Cekmece Then
                If Sabitler.Yetki.OncelikliCekmece Then
                    Sabitler.CashBoxOpen()
                Else
                    HPrinter.OpenDrawer()
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub
End Class
