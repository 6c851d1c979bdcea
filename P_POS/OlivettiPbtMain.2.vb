' Sends POS sales documents to a fiscal cash register through the FPUFuctions.Instance singleton.
' Fis turns the screen's sale lines, discounts and payments into one fiscal receipt, while Marka
' and FreFis print non-fiscal slips, and two small subs open the cash drawer and write the
' customer display. The field _olivettiInstanceKontrol records whether a cashier login succeeded:
' each printing method calls OlivettiInstans first while it is False, and Fis clears it when
' opening a receipt fails so the next call logs in again. Non-zero device error codes go through
' Kontrol, and Fis must open, register sales, discount, pay and close in that order.
Imports PBTFrontOfficeProject
Imports Ortak

Public Class OlivettiPbtMain
    ''' <summary>
    ''' True only after CashierLogin returned error code 0; shared by Fis, Marka and FreFis to skip
    ''' logging in again.
    ''' </summary>
    Private _olivettiInstanceKontrol As Boolean = False
    ''' <summary>
    ''' Returns True when the document was printed and handed to Pos_ekrani.YazarKasaBelgesiniBitir,
    ''' or when a cancelled document was voided on the device; False on any device error or
    ''' exception.
    ''' </summary>
    Public Function Fis(ByVal belgeBilgi As BelgeTipi) As Boolean
        ' Expense slips never reach the device; the FPUGiderPusulasi setting equal to 1 only marks
        ' them for invoice printing before they are finished.
        If belgeBilgi.Tipi = BelgeTipi.Tip.GiderPusulasi Then
            If CInt_(System.Configuration.ConfigurationManager.AppSettings("FPUGiderPusulasi"), 0) = 1 Then
                belgeBilgi.FaturaYazilacakMi = True
            End If
            Pos_ekrani.YazarKasaBelgesiniBitir(belgeBilgi, False)
            Return True
        End If
        Dim klink As PBTFrontOfficeProject.FPUResult = New PBTFrontOfficeProject.FPUResult
        Dim fisAcildi As Boolean = False
        ' Screen is disabled and the splash shown from here on; the Finally block undoes both on
        ' every exit below.
        Pos_ekrani.Enabled = False
        SplashScreenManagerr.OpenSplashScreen()
        Try
            Dim satirlariKogma As Decimal = 0
            Dim toplamIndirim As Decimal = 0
            ' Points (krdTop) are not sent as a payment; they are added to the subtotal discount
            ' later and printed as a text line, as is the gift cheque total.
            Dim krdTop As Decimal = Pos_ekrani.Toplamlar.GetPuanTotal
            Dim hdsTop As Decimal = Pos_ekrani.Toplamlar.GetHediyeCekiTotal
            Dim perTop As Decimal = 0
            Dim nkt, krd As Decimal
            ' Logs in lazily; if the login still fails the method stops before any receipt is
            ' opened.
            If _olivettiInstanceKontrol = False Then
                OlivettiInstans()
                If _olivettiInstanceKontrol = False Then
                    Msg.Mesajiver(Mesajci.MesajTuru.Hata, "OLIVETTI_KASADA_HATA", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                    Return False
                End If
            End If
            Dim fisTipi As String = String.Empty
            Dim musteriTipi As Integer = -1
            Dim Musteri As String = String.Empty
            nkt = 0 : krd = 0
            ' Cancelled documents collect no payments, so nkt, krd and perTop stay 0 for them.
            If Not belgeBilgi.Iptal Then
                For Each Toplam As Tahsilat In Pos_ekrani.Toplamlar.Tahsilatlar
                    If Toplam.Alacak > 0 Then
                        ' Cash is the user's till card or -1; any KartId below -1 switches the
                        ' whole receipt to a single payment of the full receipt total, discarding
                        ' cash and credit collected so far; the points card is skipped and every
                        ' other card counts as credit.
                        If Toplam.KartId = Sabitler.KullaniciKasasi Or Toplam.KartId = -1 Then
                            nkt += Toplam.Alacak
                        ElseIf Toplam.KartId < -1 Then
                            perTop = Pos_ekrani.Toplamlar.GetFisTotal
                            nkt = 0 : krd = 0
                            Exit For
                        ElseIf Toplam.KartId <> Sabitler.PuanKartId Then
                            krd += Toplam.Alacak
                        End If
                    End If
                Next
            End If
            Dim GunNo As Integer
            ' For receipt types not listed here musteriTipi stays -1 and the customer and document
            ' strings stay empty; GunNo is 0 on every path.
            If perTop = 0 Then
                Select Case belgeBilgi.Tipi
                    Case Is = BelgeTipi.Tip.Fatura
                        fisTipi = belgeBilgi.SeriNo + belgeBilgi.FisNumarasi
                        Musteri = belgeBilgi.VergiNumarasi
                        musteriTipi = 1
                        belgeBilgi.FaturaYazilacakMi = True
                    Case Is = BelgeTipi.Tip.EFatura
                        fisTipi = belgeBilgi.SeriNo + belgeBilgi.FisNumarasi
                        Musteri = belgeBilgi.VergiNumarasi
                        musteriTipi = 2
                        GunNo = 0
                        belgeBilgi.FaturaYazilacakMi = False
                    Case Is = BelgeTipi.Tip.EArsiv
                        fisTipi = belgeBilgi.SeriNo + belgeBilgi.FisNumarasi
                        Musteri = belgeBilgi.VergiNumarasi
                        musteriTipi = 3
                        GunNo = 0
                        belgeBilgi.FaturaYazilacakMi = True
                    Case Is = BelgeTipi.Tip.EArsivElektronik
                        fisTipi = belgeBilgi.SeriNo + belgeBilgi.FisNumarasi
                        Musteri = belgeBilgi.VergiNumarasi
                        musteriTipi = 3
                        GunNo = 0
                        belgeBilgi.FaturaYazilacakMi = False
                End Select
            Else
                ' Customer type 5 is used whenever the KartId below -1 payment was found, whatever
                ' the document type.
                musteriTipi = 5
                belgeBilgi.FaturaYazilacakMi = False
            End If
            SplashScreenManagerr.SetDescriptionSplashScreen("Fiş başlatılıyor")
            ' Kontrol returns True only for code 0, so any non-zero code here aborts and forces a
            ' fresh login on the next call.
            klink = FPUFuctions.Instance.OpenFiscalReceipt(1, musteriTipi, "0000", Musteri, fisTipi, GunNo)
            If klink.ErrorCode <> 0 Then
                If Kontrol(klink, "OpenFiscalReceipt", klink.ErrorCode.ToString) = False Then
                    _olivettiInstanceKontrol = False
                    Return False
                End If
            End If
            ' From here on the catch block cancels the open receipt if an exception occurs.
            fisAcildi = True
            SplashScreenManagerr.SetDescriptionSplashScreen("Ürünler yazılıyor")

            ' Only lines with a non-negative Tutar are registered on the device; negative lines
            ' are gathered into satirlariKogma and taken off as part of the subtotal discount.
            For Each Satir As Satir In Pos_ekrani.urunlerPanel.Controls
                Dim barkod As String = Satir.Barkod
                ' Barcodes are cut to their first 13 characters.
                If barkod.Length > 13 Then
                    barkod = Mid(barkod, 1, 13)
                End If
                ' Unit price including the line's extra prices spread per unit; the rounded and
                ' unrounded values are compared to see whether the device's price times quantity
                ' would drift from the line total.
                Dim tutarKask As Decimal = Sabitler.YuvarlaSatir((Satir.Fiyat * Satir.FiyatCarpani + (Satir.EkfiyatToplami + Satir.EkfiyatToplamiBirlikteSatilanlar) / Satir.Miktar))
                Dim fiyaKask As Decimal = (Satir.Fiyat * Satir.FiyatCarpani + (Satir.EkfiyatToplami + Satir.EkfiyatToplamiBirlikteSatilanlar) / Satir.Miktar)
                Dim deptNumara As Integer = Sabitler.CInt_(Satir.Departman, 0)
                Dim ad As String = Satir.AdLabel
                Dim issk As Decimal = Satir.IskontoTutar + Satir.Promasyon
                Dim miktar As Decimal = Satir.Miktar
                ' When rounding changes the unit price (for example 10 plus extras of 1 over 3
                ' units gives 10.333...), the line is sold as quantity 1 at Tutar plus issk, with
                ' issk discounted below so it nets to Tutar, and the name is prefixed with the
                ' quantity label and "x".
                If tutarKask <> fiyaKask Then
                    tutarKask = Satir.Tutar + issk
                    miktar = 1
                    If Satir.Miktar <> 1 Then
                        ad = "{0}{1}{2}"
                        ad = String.Format(ad, Satir.MiktarLabel, "x", Satir.AdLabel)
                    End If
                End If

                ' Device text for a sale line is cleaned by PbtTemizleKasa and limited to 20
                ' characters.
                ad = Mid(Sabitler.PbtTemizleKasa(ad, False), 1, 20)
                If Satir.Tutar >= 0 Then
                    ' A line with price 0 but a positive pre-gift price is sold at that price and
                    ' then discounted by price times quantity, so it prints the gift at a net of
                    ' zero.
                    If Satir.Fiyat = 0 And Satir.IkramOncesiFiyat > 0 Then
                        tutarKask = Satir.IkramOncesiFiyat
                        issk = Satir.IkramOncesiFiyat * miktar
                    End If
                    klink = FPUFuctions.Instance.Registeringsale(ad, "", barkod, "", deptNumara, deptNumara, 1, tutarKask, 0, miktar)
                    If klink.ErrorCode <> 0 Then
                        If Kontrol(klink, "Registeringsale", ad) = False Then
                            FPUFuctions.Instance.CancelFiscalReceipt()
                            Return False
                        End If

                    End If
                    ' Line discounts are sent as negative amounts with the "D" type; a zero or
                    ' negative issk sends nothing.
                    If issk > 0 Then
                        klink = FPUFuctions.Instance.PreAndDiscount("D", -issk)
                        If klink.ErrorCode <> 0 Then
                            If Kontrol(klink, "PreAndDiscount", issk.ToString) = False Then
                                FPUFuctions.Instance.CancelFiscalReceipt()
                                Return False
                            End If

                        End If
                    End If
                    ' Extras are printed as indented, lower-cased free text of up to 33
                    ' characters; these calls' results are not checked.
                    If Satir.Urunekleri.Count > 0 Then
                        For Each ekler As UrunEkleri In Satir.Urunekleri
                            FPUFuctions.Instance.PrintFreeFiscalText("  " + LCase(Mid(ekler.Ad, 1, 33)))
                        Next

                    End If
                    If Satir.UrunekleriBirlikteSatilanlar.Count > 0 Then
                        For Each ekler As BirlikteSatilanlar In Satir.UrunekleriBirlikteSatilanlar
                            FPUFuctions.Instance.PrintFreeFiscalText("  " + LCase(Mid(ekler.Ad, 1, 33)))
                        Next
                    End If
                Else
                    satirlariKogma = satirlariKogma + Math.Abs(Satir.Tutar)
                End If
            Next
            ' One subtotal discount combines customer discount, payment discount, negative lines
            ' and points, e.g. 5 + 0 + 3 + 2 = 10.
            toplamIndirim = Pos_ekrani.CariIndirimTutari + Pos_ekrani.Toplamlar.GetTahsilatIndirimiTotal + satirlariKogma + krdTop
            Dim subtotal As Decimal = Sabitler.CDec_(FPUFuctions.Instance.Subtotal(), 0)
            ' Discount is applied only when positive and not above the device subtotal; if the
            ' subtotal text cannot be parsed it becomes 0 and the discount is skipped.
            If toplamIndirim > 0 AndAlso toplamIndirim <= subtotal Then
                'ilk once indirim
                SplashScreenManagerr.SetDescriptionSplashScreen("İndirim yazılıyor")
                klink = FPUFuctions.Instance.PreAndDiscount("D", Sabitler.CDec_(-toplamIndirim, 0))
                If klink.ErrorCode <> 0 Then
                    If Kontrol(klink, "PreAndDiscount-subTotal", toplamIndirim.ToString) = False Then
                        FPUFuctions.Instance.CancelFiscalReceipt()
                        Return False
                    End If

                End If
            End If
            If Not belgeBilgi.Iptal Then
                SplashScreenManagerr.SetDescriptionSplashScreen("Tahsilatlar yazılıyor")
                ' cl becomes True once a non-cash payment is on the receipt; after that a cash
                ' failure returns without cancelling the receipt.
                Dim cl As Boolean = False
                ' Payment type codes passed to TotalCalculating are 3 for the full-total payment,
                ' 1 for credit and 0 for cash.
                If perTop > 0 Then
                    klink = FPUFuctions.Instance.TotalCalculating(3, perTop)
                    If klink.ErrorCode <> 0 Then
                        If Kontrol(klink, "TotalCalculating-YEMEKCEKI", perTop.ToString) = False Then
                            FPUFuctions.Instance.CancelFiscalReceipt()
                            Return False
                        End If

                    End If
                    cl = True
                End If
                If krd > 0 Then
                    klink = FPUFuctions.Instance.TotalCalculating(1, krd)
                    If klink.ErrorCode <> 0 Then
                        If Kontrol(klink, "TotalCalculating-KREDI", krd.ToString) = False Then
                            FPUFuctions.Instance.CancelFiscalReceipt()
                            Return False
                        End If
                    End If
                    cl = True
                End If
                If nkt > 0 Then
                    ' Tendered cash is kept only if the drawer reports a positive numeric amount
                    ' at least equal to the change due (Para - nkt); e.g. nkt 80, Para 100 and
                    ' drawer 15 give 15 < 20, so Para becomes 0 and exactly 80 is paid.
                    If belgeBilgi.Para > 0 Then
                        Dim kasayaAktarilanPara As String = FPUFuctions.Instance.GetCashInDrawer.Cash

                        If IsNumeric(kasayaAktarilanPara) AndAlso Sabitler.CDec_(kasayaAktarilanPara, 0) > 0 Then
                            If Sabitler.CDec_(kasayaAktarilanPara, 0) < Sabitler.CDec_(belgeBilgi.Para - nkt, 0) Then
                                belgeBilgi.Para = 0
                            End If
                        Else
                            belgeBilgi.Para = 0
                        End If
                    End If
                    ' With Para 0 or not above nkt the exact cash amount is paid; otherwise the
                    ' tendered Para is sent, e.g. 100 against 80 due.
                    If nkt >= belgeBilgi.Para Then
                        klink = FPUFuctions.Instance.TotalCalculating(0, nkt)
                        If klink.ErrorCode <> 0 Then
                            If Kontrol(klink, "TotalCalculating-NAKIT", nkt.ToString) = False Then
                                If cl = False Then
                                    FPUFuctions.Instance.CancelFiscalReceipt()
                                End If
                                Return False
                            End If

                        End If
                        FPUFuctions.Instance.OpenDrawer()
                    Else
                        klink = FPUFuctions.Instance.TotalCalculating(0, belgeBilgi.Para)
                        If klink.ErrorCode <> 0 Then
                            If Kontrol(klink, "TotalCalculating-NAKIT", belgeBilgi.Para.ToString) = False Then
                                If cl = False Then
                                    FPUFuctions.Instance.CancelFiscalReceipt()
                                End If
                                Return False
                            End If
                        End If
                        FPUFuctions.Instance.OpenDrawer()
                    End If
                End If
                ' Any amount by which the device subtotal still exceeds the receipt total is paid
                ' as cash, and that call's result is not checked.
                Dim kgcl As Decimal = Sabitler.CDec_(FPUFuctions.Instance.Subtotal(), 0)
                kgcl = kgcl - Pos_ekrani.Toplamlar.GetFisTotal
                If kgcl > 0 Then
                    FPUFuctions.Instance.TotalCalculating(0, kgcl)
                End If
                If krdTop > 0 Then
                    FPUFuctions.Instance.PrintFreeFiscalText("Puan : " + YuvarlaSatir(krdTop).ToString)
                End If
                If hdsTop > 0 Then
                    FPUFuctions.Instance.PrintFreeFiscalText("H.Çeki : " + YuvarlaSatir(hdsTop).ToString)
                End If
                ' Call number line is printed only when TahsilattanSonraKasayaYaz is set.
                If TahsilattanSonraKasayaYaz Then
                    FPUFuctions.Instance.PrintFreeFiscalText("Çağrıno: " + belgeBilgi.GunNo)
                End If
                SplashScreenManagerr.SetDescriptionSplashScreen("Fiş kapatılıyor")
                ' Closing is tried up to three times; the first success finishes the document in
                ' the POS and returns True.
                klink = FPUFuctions.Instance.CloseFiscalReceipt()
                If klink.ErrorCode = 0 Then
                    SplashScreenManagerr.SetDescriptionSplashScreen("Fiş sisteme işleniyor")
                    Pos_ekrani.YazarKasaBelgesiniBitir(belgeBilgi, False)
                    Return True
                End If
                SplashScreenManagerr.SetDescriptionSplashScreen("Fiş kapatılamadı yeniden deneniyor 1")
                klink = FPUFuctions.Instance.CloseFiscalReceipt()
                If klink.ErrorCode = 0 Then
                    SplashScreenManagerr.SetDescriptionSplashScreen("Fiş sisteme işleniyor")
                    Pos_ekrani.YazarKasaBelgesiniBitir(belgeBilgi, False)
                    Return True
                End If
                SplashScreenManagerr.SetDescriptionSplashScreen("Fiş kapatılamadı yeniden deneniyor 2")
                klink = FPUFuctions.Instance.CloseFiscalReceipt()
                If klink.ErrorCode = 0 Then
                    SplashScreenManagerr.SetDescriptionSplashScreen("Fiş sisteme işleniyor")
                    Pos_ekrani.YazarKasaBelgesiniBitir(belgeBilgi, False)
                    Return True
                End If
                ' After the third failed close the error goes through Kontrol and the receipt is
                ' voided with SpecilCancelFiscalReceipt.
                Kontrol(klink, "CloseFiscalReceipt", klink.ErrorCode.ToString)
                FPUFuctions.Instance.SpecilCancelFiscalReceipt()
                Return False
            Else
                If belgeBilgi.IptalSebebi.Length > 0 Then
                    FPUFuctions.Instance.SettingFootMessage(1, CType(Mid(belgeBilgi.IptalSebebi, 1, 40), String).Trim)
                End If
                klink = FPUFuctions.Instance.CancelFiscalReceipt()
                Return True
            End If
        Catch ex As Exception
            ' An open receipt is cancelled on the device and the exception's own message is shown.
            If fisAcildi Then
                FPUFuctions.Instance.CancelFiscalReceipt()
            End If
            Msg.Mesajiver(Mesajci.MesajTuru.Hata, ex.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
            Return False
        Finally
            ' Runs on every return inside the Try, including the early login failure, so the
            ' screen is always re-enabled; the expense slip path returns before the screen was
            ' disabled.
            SplashScreenManagerr.CloseSplashScreen()
            Pos_ekrani.Enabled = True
        End Try
    End Function
    ''' <summary>
    ''' Prints one non-fiscal delivery slip per printer row of POS_MUTFAK_YAZICILAR for the given ID
    ''' that has POS_MUTFAK rows with the KAPANDI value; returns False on login failure, a missing
    ''' dataset or any exception.
    ''' </summary>
    Private Function Marka(ByVal id As Long, Optional ByVal kapandi As Integer = 0, Optional ByVal fisNo As String = "") As Boolean
        Try
            If _olivettiInstanceKontrol = False Then
                OlivettiInstans()
                If _olivettiInstanceKontrol = False Then
                    Msg.Mesajiver(Mesajci.MesajTuru.Hata, "OLIVETTI_KASADA_HATA", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                    Return False
                End If
            End If
            ' One Hashtable serves both queries: ID alone for the printer list, then YAZICI and
            ' KAPANDI are added and YAZICI is overwritten with each printer row's first column.
            Dim filtre As New Hashtable : filtre.Add("ID", id)
            Using dt As DataTable = DblLocal.GetDataTable("POS_MUTFAK_YAZICILAR", filtre)
                If Not IsNothing(dt) Then
                    filtre.Add("YAZICI", 0) : filtre.Add("KAPANDI", kapandi)
                    For atla As Integer = 0 To dt.Rows.Count - 1
                        filtre.Item("YAZICI") = dt.Rows(atla).Item(0).ToString
                        ' Null dataset is reported as an SQL connection problem and stops the
                        ' loop, leaving later printers unprinted.
                        Dim sahte As DataSet = DblLocal.GetDataset("POS_MUTFAK", filtre, "")
                        If IsNothing(sahte) Then
                            Msg.Mesajiver(Mesajci.MesajTuru.SqlBalantisorunu, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                            Return False
                        End If
                        ' Printers with no matching rows get no slip.
                        If sahte.Tables(0).Rows.Count > 0 Then
                            FPUFuctions.Instance.OpenNonFiscalReceipt()
                            FPUFuctions.Instance.PrintNonFiscalFreeText("Ü R Ü N T E S L İ M     F İ Ş İ")
                            FPUFuctions.Instance.PrintNonFiscalFreeText("- - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - ")
                            For sahteDon As Integer = 0 To sahte.Tables(0).Rows.Count - 1
                                ' Each slip line is the quantity right-aligned in 5 characters, a
                                ' space and at most 25 characters of the STOK text, e.g. "    2
                                ' Tost".
                                Dim mkt As String = CDbl(sahte.Tables(0).Rows(sahteDon).Item("MIKTAR")).ToString.PadLeft(5, " "c)
                                mkt += " " & Mid(sahte.Tables(0).Rows(sahteDon).Item("STOK").ToString, 1, 25).Trim
                                FPUFuctions.Instance.PrintNonFiscalFreeText(mkt.TrimEnd)
                            Next
                            FPUFuctions.Instance.PrintNonFiscalFreeText("- - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - ")
                            ' Sales receipt number line is added only when fisNo is not blank.
                            If fisNo.Trim <> "" Then
                                FPUFuctions.Instance.PrintNonFiscalFreeText("***SATIŞ FİŞ NO : " & fisNo.Trim & " ***")
                            End If
                            FPUFuctions.Instance.PrintMessage(0)
                            FPUFuctions.Instance.CloseNonFiscalReceipt()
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
    ''' Returns True only for error code 0; code 91 voids the stale receipt on the device without a
    ''' dialog, and every other code shows a modal error dialog, and both return False.
    ''' </summary>
    Private Function Kontrol(ByVal status As PBTFrontOfficeProject.FPUResult, ByVal islem As String, ByVal deger As String) As Boolean
        If status.ErrorCode = 0 Then
            Return True
        ElseIf status.ErrorCode = 91 Then
            SplashScreenManagerr.SetDescriptionSplashScreen("Eski fiş iptal ediliyor")
            FPUFuctions.Instance.SpecilCancelFiscalReceipt()
            Return False
        Else
            Using ff As New BilgilendirFrm
                ff.BASLIK_X.Text = "PBT 990".ToString
                ff.EkAcikalama = "Hata Kodu :" + status.ErrorCode.ToString
                ' Code 61 gets a fixed text saying the item's department is not defined on the
                ' device; other codes show the device's own error message, with islem as the place
                ' and deger as the cause.
                If status.ErrorCode = 61 Then
                    ff.METIN.Text = "Hata : Ürün <size=24><color=#ff0000>Departmanı</color></size> kasada tanımlı değil".ToString + "<br>" +
                        "Hata yeri :".ToString + islem + "<br>" +
                        "Hata sebebi : ".ToString + deger
                Else
                    ff.METIN.Text = "Hata :".ToString + status.ErrorMessage.ToString() + "<br>" +
                        "Hata yeri :".ToString + islem + "<br>" +
                        "Hata sebebi : ".ToString + deger
                End If

                ff.ShowDialog()
            End Using
            Return False
        End If
    End Function
    ''' <summary>
    ''' Opens the drawer directly, without the login check the printing methods make.
    ''' </summary>
    Public Sub ParaCekmecesiniAc()
        FPUFuctions.Instance.OpenDrawer()
    End Sub
    ''' <summary>
    ''' Display text is formatted by PbtGosterge and split into two 20-character lines, characters
    ''' 1–20 and 21–40; anything beyond 40 is not shown.
    ''' </summary>
    Public Sub GostergeyeYaz(data As String)
        data = Sabitler.PbtGosterge(data)
        FPUFuctions.Instance.WriteToDisplay(Mid(data, 1, 20), Mid(data, 21, 20))
    End Sub
    ''' <summary>
    ''' Prints each YaziciSatiri's text as a line of a non-fiscal receipt; any exception, including
    ''' an item of another type in satirlar, yields False.
    ''' </summary>
    Public Function FreFis(satirlar As ArrayList) As Boolean
        Try
            If _olivettiInstanceKontrol = False Then
                OlivettiInstans()
                If _olivettiInstanceKontrol = False Then
                    Msg.Mesajiver(Mesajci.MesajTuru.Hata, "OLIVETTI_KASADA_HATA", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                    Return False
                End If
            End If
            FPUFuctions.Instance.OpenNonFiscalReceipt()
            For Each satir As YaziciSatiri In satirlar
                FPUFuctions.Instance.PrintNonFiscalFreeText(satir.Text)
            Next
            FPUFuctions.Instance.PrintMessage(0)
            FPUFuctions.Instance.CloseNonFiscalReceipt()
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Sets _olivettiInstanceKontrol from the cashier login result; any exception leaves it False
    ''' without a message.
    ''' </summary>
    Private Sub OlivettiInstans()
        Try
            Dim dil As Integer = 1
            Dim munResult As PBTFrontOfficeProject.FPUResult
            ' Every pending operation reported by the device is gathered into one error message
            ' shown before logging in.
            Dim kasakontrol As List(Of String) = FPUFuctions.Instance.CheckOpenOperations()
            If kasakontrol.Count > 0 Then
                Dim metn As String = ""
                For tarado As Integer = 0 To kasakontrol.Count - 1
                    metn = metn & kasakontrol.Item(tarado).ToString & vbNewLine
                    ' An open fiscal receipt left on the device is cancelled; if that fails it is
                    ' closed, and if that also fails it is voided with SpecilCancelFiscalReceipt.
                    If kasakontrol.Item(tarado).ToString = "OPEN FISCAL RECEIPT PLEASE OPEN DEMO APP AFTER CLOSE FISCAL RECEIPT" Then
                        munResult = FPUFuctions.Instance.CancelFiscalReceipt
                        If munResult.ErrorCode <> 0 Then
                            munResult = FPUFuctions.Instance.CloseFiscalReceipt
                            If munResult.ErrorCode <> 0 Then
                                FPUFuctions.Instance.SpecilCancelFiscalReceipt()
                            End If
                        End If
                    End If
                Next
                Msg.Mesajiver(Mesajci.MesajTuru.Hata, metn, "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
            End If
            ' Cashier login uses language 1 and password "0000"; on failure the device's error
            ' message is shown.
            munResult = PBTFrontOfficeProject.FPUFuctions.Instance.CashierLogin(dil, "0000")
            If munResult.ErrorCode = 0 Then
                _olivettiInstanceKontrol = True
            Else
                _olivettiInstanceKontrol = False
                Msg.Mesajiver(Mesajci.MesajTuru.Hata, munResult.ErrorMessage, "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
            End If

        Catch ex As Exception
            _olivettiInstanceKontrol = False
        End Try

    End Sub

End Class
