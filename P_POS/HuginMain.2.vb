' Drives a Hugin fiscal cash register through the CompactPrinter library. It connects over a
' serial port or TCP and signs in the cashier, loads department VAT settings, and prints a sale
' receipt. Fis runs the receipt in a fixed order: header by document type, drawer, item lines with
' their discounts, subtotal with an overall discount, payments, a note, then close. Closing writes
' the receipt number back to the local POS_GECICI row. All callers share one instance through
' GetInstance and therefore one HPrinter. HPrinter being Nothing means there is no live
' connection, and every error path resets it so that the next call reconnects.
#Region "Imports"

Imports System.IO
Imports System.IO.Ports
Imports System.Net.Sockets
Imports System.Net
Imports Hugin.Common
Imports Hugin.POS.CompactPrinter.FP300
Imports System.Configuration
Imports Extensions
Imports System.Runtime.InteropServices

#End Region

Public Class HuginMain

#Region "declarations"

    ''' <summary>
    ''' Created in the constructor but opened only when the configured port is a listed COM port; it
    ''' stays open between connections, so a later connect reuses it without reconfiguring.
    ''' </summary>
    Public HuginPort As SerialPort = Nothing
    ''' <summary>
    ''' TCP connection used when the port is not a COM port; each failure path closes it before
    ''' HPrinter is dropped.
    ''' </summary>
    Public ClientHugin As Socket = Nothing
    ''' <summary>
    ''' Nothing means not connected; Fis and AyarlariYukle call KasayaBaglan when it is Nothing and
    ''' give up if it is still Nothing afterwards.
    ''' </summary>
    Public HPrinter As CompactPrinter = Nothing
    ''' <summary>
    ''' Default cashier number and password, replaced by the HuginKasiyer and HuginSifre app
    ''' settings when present; KasayaBaglan uses both to validate and sign in the cashier.
    ''' </summary>
    Public HuginKasiyer As Integer = 9
    Public HuginSifre As String = "14710"
    ''' <summary>
    ''' Lazy(Of T) builds the single instance on the first GetInstance call; the private constructor
    ''' blocks any other construction.
    ''' </summary>
    Private Shared ReadOnly Lazy As New Lazy(Of HuginMain)(Function() New HuginMain())

    Public Shared ReadOnly Property GetInstance As HuginMain
        Get
            Return Lazy.Value
        End Get
    End Property

#End Region

#Region "constructor"

    Private Sub New()
        HuginPort = New SerialPort
        If (Not IsNothing(ConfigurationManager.AppSettings("HuginKasiyer"))) Then
            ' The setting is trimmed before conversion, and the conversion is given 0 as its
            ' fallback argument.
            HuginKasiyer = Sabitler.Conv.CInt_(ConfigurationManager.AppSettings("HuginKasiyer").Trim, 0)
        End If
        If (Not IsNothing(ConfigurationManager.AppSettings("HuginSifre"))) Then

            HuginSifre = ConfigurationManager.AppSettings("HuginSifre").Trim

        End If
    End Sub

#End Region

#Region "functions"

    ''' <summary>
    ''' Returns True once the document is finished on the register or no register is needed, and
    ''' False on any failure or refusal. An expense voucher is finished directly without printing
    ''' anything.
    ''' </summary>
    Public Function Fis(belgeBilgi As BelgeTipi) As Boolean
        If belgeBilgi.Tipi = BelgeTipi.Tip.GIDER_PUSULASI Then
            Pos_ekrani.YazarKasaBelgesiniBitir(belgeBilgi, False, Nothing)
            Return True
        End If
        ' The sale screen stays disabled while the register works; the outer Finally re-enables it
        ' on every return path, including the early ones.
        Pos_ekrani.Enabled = False
        Dim statusFis As HuginStatus = Nothing
        Try
            If IsNothing(HPrinter) Then
                KasayaBaglan()
            End If
            WaitingMessage.BekleyiciMessageOpen()
            ' If the connection could not be made, the method stops here, and the Finally still
            ' closes the waiting message opened just above.
            If IsNothing(HPrinter) Then Return False
            statusFis = GetStatus()
            ' A receipt left open on the register is closed and the current document is finished
            ' against it, and the method returns without starting a new receipt.
            If statusFis.Status = 5 Then 'Fiş açık
                Dim dzx = HuginError.GetInstance.Status(HPrinter.CloseReceipt(False), "", False, True, True)
                Pos_ekrani.YazarKasaBelgesiniBitir(belgeBilgi, False, Nothing)
                Return True
            End If
            ' In these register states a leftover receipt is voided so that a new header can be
            ' printed.
            If statusFis.Status.In({2, 3, 4, 6, 7, 13, 13}) Then
                KasadanFisiIptalEdildi()
            End If
            ' The last PrintDocumentHeader argument selects the invoice kind: 1 for invoice, 2 for
            ' e-invoice and 3 for either e-archive type, each with the tax number and the
            ' remaining amount. A retail receipt uses the header without arguments. Other types
            ' print no header.
            Select Case belgeBilgi.Tipi
                Case BelgeTipi.Tip.FATURA
                    statusFis = HuginError.GetInstance.Status(HPrinter.PrintDocumentHeader(belgeBilgi.VergiNumarasi, Pos_ekrani.LabelKalan.NumericValue, 1), "", True, True, True)
                    belgeBilgi.FaturaYazilacakMi = True
                    If statusFis.HasError Then Return False
                Case BelgeTipi.Tip.E_FATURA
                    statusFis = HuginError.GetInstance.Status(HPrinter.PrintDocumentHeader(belgeBilgi.VergiNumarasi, Pos_ekrani.LabelKalan.NumericValue, 2), "", True, True, True)
                    If statusFis.HasError Then Return False
                Case BelgeTipi.Tip.E_ARSIV_KAGIT, BelgeTipi.Tip.E_ARSIV_ELEKTRONIK
                    statusFis = HuginError.GetInstance.Status(HPrinter.PrintDocumentHeader(belgeBilgi.VergiNumarasi, Pos_ekrani.LabelKalan.NumericValue, 3), "", True, True, True)
                    If statusFis.HasError Then Return False
                Case BelgeTipi.Tip.PAREKEDE_FIS
                    ' A retail sale paid with a meal voucher that cannot be taken as cash is
                    ' refused before any header is printed, so there is nothing to void.
                    If Pos_ekrani.Toplamlar.HasYemekCeki AndAlso (Not YazarKasaUtil.IsNakitKesilecekYemekCeki(Math.Abs(Pos_ekrani.Toplamlar.Ozet.YemekCeki.Id))) Then
                        Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "Hugin ile BU yemek çeki tahsilatı yapılamaz", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                        Return False
                    End If
                    statusFis = HuginError.GetInstance.Status(HPrinter.PrintDocumentHeader(), "", True, True, True)
                    If statusFis.HasError Then Return False
            End Select
            ' The drawer opens after the header succeeds and before any item is sent.
            ParaCekmecesiniAc()
            Try
                Dim yemekceki As Decimal = 0
                ' Every control in the product panel is treated as a Satir line. Lines with a
                ' negative amount are meal-voucher lines: they are not printed as items, and their
                ' absolute amounts are summed into yemekceki and later given as part of the
                ' overall discount.
                For Each item As Control In Pos_ekrani.urunlerPanel.Controls
                    Dim stok = TryCast(item, Satir)
                    If stok.Tutar >= 0 Then
                        Dim urun As New HuginUrun
                        urun.Id = stok.Sira
                        urun.Name = Sabitler.Turkcelestir(Mid(Sabitler.Temizle(stok.Ad, False), 1, 20).PadRight(20, " "c))
                        urun.Barcode = stok.Barkod
                        Dim fiyat, promasyon As Decimal
                        ' A free item (price 0 with a price before it was given away) is
                        ' printed at that earlier price with an equal discount, so it appears
                        ' on the receipt but nets to zero. For example, an earlier price of 15
                        ' and Miktar 2 print a line of 30 and a discount of 30.
                        If stok.Fiyat = 0 And stok.IkramOncesiFiyat > 0 Then
                            fiyat = YuvarlaSatir(stok.IkramOncesiFiyat)
                            promasyon = YuvarlaSatir(fiyat * stok.Miktar)
                        Else
                            ' Unit price is the base price times its multiplier, plus add-ons and
                            ' bundled items spread over the quantity. For example, Fiyat 10,
                            ' multiplier 1, add-ons 4, bundled 0 and Miktar 2 give 10 + 4/2 = 12
                            ' per unit, so the line totals 24.
                            fiyat = YuvarlaSatir(stok.Fiyat * stok.FiyatCarpani + (stok.UruneklerininTutari + stok.BirliketeSatilanlatTutari) / stok.Miktar)
                            promasyon = stok.IskontoTutar + stok.Promasyon
                        End If
                        ' Lines whose rounded price is zero are left off the receipt entirely.
                        If fiyat = 0 Then Continue For
                        urun.Price = fiyat
                        urun.Quantity = stok.Miktar
                        ' Status tells the register whether the quantity is whole (0) or
                        ' fractional (1). For example, 3 gives 0 and 1.5 gives 1.
                        If urun.Quantity Mod 1 = 0 Then
                            urun.Status = 0
                        Else
                            urun.Status = 1
                        End If
                        urun.DeptId = CInt_(stok.Departman, 0)

                        ' The line discount is sent only when positive; KasayaUrunYazildi prints
                        ' it right after its item.
                        If promasyon > 0 Then
                            Dim urunIndirim As New Adjustment() With {.Amount = promasyon}
                            urun.Adj = urunIndirim
                        End If
                        ' If one item fails, the whole receipt is voided, so a partial receipt is
                        ' never closed.
                        If Not KasayaUrunYazildi(urun) Then KasadanFisiIptalEdildi() : Return False
                    Else
                        yemekceki += Math.Abs(stok.Tutar)
                    End If
                Next
                ' When the document is cancelled, no totals or payments are sent and the open
                ' receipt is voided instead.
                If Not belgeBilgi.Iptal Then
                    ' One overall discount combines the customer discount, the register discount
                    ' and the meal-voucher lines. For example, 5 + 0 + 20 gives one discount of
                    ' 25, printed after a subtotal because the subtotal call comes first.
                    Dim indirim As Decimal = Pos_ekrani.Toplamlar.CariIndirimTutari + Pos_ekrani.Toplamlar.YazarkasaIcinIndirimToplami + yemekceki
                    If indirim > 0 AndAlso indirim > 0 Then
                        Dim adjustment As New Adjustment With {
                                        .Type = Adjustment.AdjustmentType.Discount,
                                        .Amount = YuvarlaSatir(indirim)}
                        If Not KasayaAraToplamYazildi() Then KasadanFisiIptalEdildi() : Return False
                        If Not KasayaIndirimYazildi(adjustment) Then KasadanFisiIptalEdildi() : Return False
                    End If
                    Dim nakittahsilat As Decimal = 0
                    Dim kredikartitahsilat As Decimal = 0
                    Dim yemekTahsilat As Decimal = 0
                    Dim onlineKredi As New List(Of Tahsilat)
                    ' Payments are split by KartId. The user's cash box or -1 counts as cash,
                    ' anything below -2 counts as meal voucher, and every other id, including -2,
                    ' counts as card.
                    For Each tahsilat In Pos_ekrani.Toplamlar.Tahsilatlar
                        If tahsilat.KartId = Sabitler.KullaniciKasasi Or tahsilat.KartId = -1 Then
                            nakittahsilat += tahsilat.Alacak
                        Else
                            If tahsilat.KartId < -2 Then
                                yemekTahsilat += tahsilat.Alacak
                            Else
                                kredikartitahsilat += tahsilat.Alacak
                                onlineKredi.Add(tahsilat)
                            End If
                        End If
                    Next
                    ' The tendered amount replaces the cash total when it is larger. For example,
                    ' 80 in cash with 100 tendered sends a cash payment of 100.
                    If belgeBilgi.Para > nakittahsilat Then
                        nakittahsilat = belgeBilgi.Para
                    End If
                    If nakittahsilat > 0 Then
                        Dim nakittahsilatke As New PaymentInfo() With {
                                        .Index = 0,
                                        .PaidTotal = nakittahsilat,
                                        .Type = 0
                                       }
                        If Not KasayaTahsilatYazildi(nakittahsilatke) Then KasadanFisiIptalEdildi() : Return False
                    End If
                    If kredikartitahsilat > 0 Then
                        ' Without the bank application, all card payments go as one type 1
                        ' payment. With it, each card payment is handled on its own: mobile POS
                        ' payments are printed directly, and the rest need EFT authorisation from
                        ' the register.
                        If YazarKasaUtil.BankaUygulamasiYuklu = False Then
                            Dim kredikartitahsilatke As New PaymentInfo() With {
                                    .Index = 1,
                                    .PaidTotal = kredikartitahsilat,
                                    .Type = 1
                                   }
                            ' Registers whose serial number starts with FO get the payment flagged
                            ' viaByEFT.
                            If Mid(YazarKasaUtil.Serino, 1, 2) = "FO" Then kredikartitahsilatke.viaByEFT = True
                            If Not KasayaTahsilatYazildi(kredikartitahsilatke) Then KasadanFisiIptalEdildi() : Return False
                        Else
                            If (onlineKredi.ExNotEmptyList) Then
                                For Each item In onlineKredi
                                    Dim tahsilatke2 As New PaymentInfo() With {
                                        .Index = 1,
                                         .PaidTotal = item.Alacak,
                                        .Type = 1
                                       }
                                    If Mid(YazarKasaUtil.Serino, 1, 2) = "FO" Then tahsilatke2.viaByEFT = True

                                    If (YazarKasaUtil.IsMobilPos(item.KartId)) Then
                                        If Not KasayaTahsilatYazildi(tahsilatke2) Then KasadanFisiIptalEdildi() : Return False
                                    Else
                                        If Not KasadanOnlineKrediTahsilatiAlindi(item.Alacak) Then
                                            KasadanFisiIptalEdildi()
                                            Return False
                                        End If
                                    End If
                                Next

                            End If
                        End If
                    End If
                    If yemekTahsilat > 0 Then
                        ' Meal-voucher payments are sent as cash only for voucher types allowed to
                        ' be taken as cash; otherwise a message is shown and the method returns
                        ' False.
                        If YazarKasaUtil.IsNakitKesilecekYemekCeki(Math.Abs(Pos_ekrani.Toplamlar.Ozet.YemekCeki.Id)) Then
                            Dim nakittahsilatke As New PaymentInfo() With {
                                       .Index = 0,
                                       .PaidTotal = yemekTahsilat,
                                       .Type = 0
                                      }
                            If Not KasayaTahsilatYazildi(nakittahsilatke) Then KasadanFisiIptalEdildi() : Return False
                        Else
                            Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "Hugin ile yemek çeki tahsilatı yapılamaz", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                            Return False
                        End If
                    End If
                    ' The note lines go out before closing, because remark lines belong inside the
                    ' open receipt.
                    BelgeNotuYollandi(belgeBilgi)
                    Return FisiKapat(belgeBilgi, statusFis)
                Else
                    'MÜŞTERİ TARAFINDAN İPTAL EDİLDİ
                    If KasadanFisiIptalEdildi() Then
                        Return True
                    Else

                        Return False
                    End If
                End If
            Catch ex As Exception
                ' Exceptions after the header drop the connection without showing an error, so the
                ' next Fis call reconnects.
                If Not IsNothing(ClientHugin) Then ClientHugin.Close()
                If Not IsNothing(HPrinter) Then
                    HPrinter = Nothing
                End If
                Return False
            End Try
        Catch ex As Exception
            If Not IsNothing(ClientHugin) Then ClientHugin.Close()
            If Not IsNothing(HPrinter) Then
                HPrinter = Nothing
            End If
            ' These error numbers are reported with code 1000 and the exception message; all
            ' others are reported with code 1001 and the exception source. Both messages include
            ' the register's serial, IP and port.
            Select Case Err.Number
                Case 5, 57, 91
                    HuginError.GetInstance.Status("1000|0", "Kasa serin no :" & YazarKasaUtil.Serino & ControlChars.NewLine & "Ip: " & YazarKasaUtil.Ip & ControlChars.NewLine & "Port: " & YazarKasaUtil.Port.ToString() & ControlChars.NewLine & ex.Message, False, True, True)
                Case Else
                    HuginError.GetInstance.Status("1001|0", "Kasa serin no :" & YazarKasaUtil.Serino & ControlChars.NewLine & "Ip: " & YazarKasaUtil.Ip & ControlChars.NewLine & "Port: " & YazarKasaUtil.Port.ToString() & ControlChars.NewLine & ex.Source, False, True, True)
            End Select
            Return False
        Finally
            Pos_ekrani.Enabled = True
            WaitingMessage.BekleyiciMessageClose()
        End Try
    End Function

    ''' <summary>
    ''' Closes the receipt. Only when the close succeeds does it write the header status's receipt
    ''' number to POS_GECICI and finish the document on the sale screen.
    ''' </summary>
    Private Function FisiKapat(belgeBilgi As BelgeTipi, ByRef statusFis As HuginStatus) As Boolean
        Dim kapandi As Boolean = True
        Try
            Dim f = HuginError.GetInstance.Status(HPrinter.CloseReceipt(False), "", False, True, True)
            If f.HasError Then kapandi = False
        Finally
            If kapandi AndAlso Not IsNothing(statusFis) Then
                MaliBilgileriPosGeciciyeYaz(statusFis)
                Pos_ekrani.YazarKasaBelgesiniBitir(belgeBilgi, False, Nothing)
            End If
        End Try

        Return kapandi
    End Function

    Public Function GetStatus() As HuginStatus
        Dim katsis As New HuginStatus
        ' The reply is read as error|status|receipt number. Appending "|||" guarantees at least
        ' four fields, so indexes 0 to 2 exist even for a short or empty reply. For example,
        ' "0|5|123" gives Errorr 0, Status 5 and FisNo 123.
        Dim aliciStatus As String() = Split(HPrinter.CheckPrinterStatus() & "|||", "|")
        katsis.Errorr = CInt_(aliciStatus(0), 0)
        katsis.Status = CInt_(aliciStatus(1), 0)
        katsis.FisNo = CInt_(aliciStatus(2), 0)
        Return katsis
    End Function

    Private Sub MaliBilgileriPosGeciciyeYaz(resultDetails As HuginStatus)
        ' Marks the current POS_GECICI row as logged to the register and stores the reference
        ' number, a Z number of 0 and the receipt number.
        DblLocal.SaveRow("UPDATE POS_GECICI SET KASA_LOG = 1 ,REFNUMBER=" & Pos_ekrani.Refnumber & ",KASA_Z=" & CInt_(0, 0) & ",KASA_FIS=" & CInt_(resultDetails.FisNo, 0) & " WHERE ID =" & Pos_ekrani.Id.ToString(), True)
    End Sub

    ''' <summary>
    ''' Voids the open receipt; an exception counts as failure, the same as an error status.
    ''' </summary>
    Private Function KasadanFisiIptalEdildi() As Boolean
        Try
            Dim iptalSonuc As String = HPrinter.VoidReceipt()
            Dim errorrStayus As HuginStatus = HuginError.GetInstance.Status(iptalSonuc, "", False, False, True)
            Return Not errorrStayus.HasError
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Shows a retry prompt with the register's error text under a formatted heading and returns
    ''' the button the user chose.
    ''' </summary>
    Private Function Sor(value As String) As DialogResult
        Using f As New SorMesajciFrm
            f.MesajMetni = "<b><color=#00ff33><size=24>Yeniden deneyin</size></color><br> " & ControlChars.NewLine & value
            f.ShowDialog()
            Sor = f.DialogResult
        End Using
    End Function

    ''' <summary>
    ''' Asks the register for card authorisation of the amount. On an error the user may retry,
    ''' which calls this method again with the same amount, with no limit on the number of retries.
    ''' Cancelling or an exception returns False.
    ''' </summary>
    Private Function KasadanOnlineKrediTahsilatiAlindi(kredi As Decimal) As Boolean
        Try
            Dim sonuc = HPrinter.GetEFTAuthorisation(kredi, 0, "")
            Dim f = HuginError.GetInstance.Status(sonuc, "", False, False, False)
            If f.HasError Then
                If Sor(f.ErrorMessage) = DialogResult.OK Then


                    Return KasadanOnlineKrediTahsilatiAlindi(kredi)
                End If
                Return False
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Function KasayaAraToplamYazildi() As Boolean
        Try
            ' The subtotal must be printed before the overall discount that Fis sends next.
            Dim tahsilatSonuc As String = HPrinter.PrintSubtotal(False)
            Dim tahsilatEt As HuginStatus = HuginError.GetInstance.Status(tahsilatSonuc, "", False, False, True)
            Return Not tahsilatEt.HasError
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Function KasayaTahsilatYazildi(payment As PaymentInfo) As Boolean

        Try
            ' The register receives the payment type, the index and then the amount. Fis sends
            ' cash as 0/0 and card as 1/1.
            Dim tahsilatSonuc As String = HPrinter.PrintPayment(payment.Type, payment.Index, payment.PaidTotal)
            Dim tahsilatEt As HuginStatus = HuginError.GetInstance.Status(tahsilatSonuc, "", False, False, True)
            Return Not tahsilatEt.HasError
        Catch ex As Exception
            Return False

        End Try
    End Function

    Private Function KasayaUrunYazildi(urun As HuginUrun) As Boolean
        Try
            Dim urunsonuc As String = HPrinter.PrintDepartment(urun.DeptId, urun.Quantity, urun.Price, urun.Name, urun.Status)
            If YazarKasaUtil.BarkodYazdir Then
                ' The barcode remark is sent before the item result is checked, and its own reply
                ' is not checked.
                HPrinter.PrintRemarkLine({urun.Barcode})
            End If
            Dim sth As HuginStatus = HuginError.GetInstance.Status(urunsonuc, "", False, False, True)

            ' When the item has a discount, the result is that of the discount, so a failed
            ' discount fails the item and Fis voids the receipt.
            If Not sth.HasError Then
                If Not IsNothing(urun.Adj) Then
                    Return KasayaIndirimYazildi(urun.Adj)
                Else
                    Return True
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Function KasayaIndirimYazildi(adj As Adjustment) As Boolean
        Try
            Dim indirimSonuc As String = HPrinter.PrintAdjustment(adj.Type, adj.Amount, adj.percentage)
            Dim sth As HuginStatus = HuginError.GetInstance.Status(indirimSonuc, "", False, False, True)
            Return Not sth.HasError
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Prints the note lines, always starting with Rpi. The last balance is added only when there
    ''' is no synchronisation, the setting is on, and the customer is neither 0 nor the default. The
    ''' call number is added when TahsilattanSonraKasayaYaz is set. Any exception is swallowed, so
    ''' the receipt still closes.
    ''' </summary>
    Private Sub BelgeNotuYollandi(belgeBilgi As BelgeTipi)
        Try
            If Not HasEszamanlama AndAlso PosFisteSonBakiyeYazilirMi AndAlso Not Pos_ekrani.Carii.Id.In({0L, VarsayilanCari}) Then
                Dim h As New Hashtable From {{"CARI", Pos_ekrani.Carii.Id}, {"FIS", -1}}
                ' The balance is the server balance plus this sale's payments with KartId -1. For
                ' example, a balance of 200 and a -1 payment of 50 print 250.
                Dim SonBakiye As Decimal = DblServer.GetDecimalProcedure("POS_CARI_BAKIYE", h)
                For Each tahsilat In Pos_ekrani.Toplamlar.Tahsilatlar
                    If tahsilat.KartId = -1 Then SonBakiye += tahsilat.Alacak
                Next
                If TahsilattanSonraKasayaYaz Then
                    HPrinter.PrintRemarkLine({belgeBilgi.Rpi, "Son bakiye : " & Yuvarla(SonBakiye).ToString(), "Çağrıno:" & belgeBilgi.GunNo})
                Else
                    HPrinter.PrintRemarkLine({belgeBilgi.Rpi, "Son bakiye : " & Yuvarla(SonBakiye).ToString()})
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
    ''' Connects only when HPrinter is Nothing, then validates and signs in the cashier. The IP is
    ''' parsed even for a serial connection, so YazarKasaUtil.Ip must hold a valid address either
    ''' way. On any exception the error is reported and the connection is dropped.
    ''' </summary>
    Private Sub KasayaBaglan()
        Try
            'KASA BAĞLANTIMIZI AÇIP COMPACT PRİNTERİMIZA VERELİM
            If IsNothing(HPrinter) Then
                WaitingMessage.BekleyiciMessageOpen()
                WaitingMessage.BekleyiciMessageSetDescription("Kasa ile eşleşiliyor")
                Dim json = New JsonHelper
                Dim objectInfo As New DeviceInfo With {.Brand = "HUGIN", .IP = Net.IPAddress.Parse(YazarKasaUtil.Ip.ToString)}

                objectInfo.IPProtocol = CType(1, IPProtocol)


                objectInfo.Model = YazarKasaUtil.CihazModel
                objectInfo.Port = YazarKasaUtil.Port
                ' The terminal number is left-padded with zeros to 8 characters. For example, 1234
                ' becomes 00001234.
                objectInfo.TerminalNo = YazarKasaUtil.Serino.ToString.PadLeft(8, "0"c)
                objectInfo.Version = New FileInfo(System.Reflection.Assembly.GetExecutingAssembly().Location).LastWriteTime.ToShortDateString()
                ' The device serial is the first 8 characters of the MD5 text of GetMBId.
                objectInfo.SerialNum = json.CreateMD5(json.GetMBId).Substring(0, 8)
                HPrinter = New CompactPrinter
                HPrinter.FiscalRegisterNo = YazarKasaUtil.Serino
                Dim SeriPortMu As Boolean = False
                ' A serial connection is used when the port list contains "COM" plus the
                ' configured port number; otherwise the same number is used as the TCP port.
                If Portlar.Contains("COM" & YazarKasaUtil.Port) Then
                    If Not HuginPort.IsOpen Then
                        HuginPort.PortName = "COM" & YazarKasaUtil.Port
                        HuginPort.BaudRate = 115200
                        HuginPort.WriteTimeout = 4600
                        HuginPort.ReadTimeout = 4600
                        HuginPort.ReadBufferSize = 40000
                        HuginPort.Open()
                    End If
                    SeriPortMu = True
                Else
                    Dim HuginEndPoint As New IPEndPoint(Net.IPAddress.Parse(YazarKasaUtil.Ip.ToString), YazarKasaUtil.Port)
                    ClientHugin = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
                    ClientHugin.ReceiveTimeout = 4500
                    ClientHugin.Connect(HuginEndPoint)
                End If
                If SeriPortMu Then
                    ' If pairing fails, a message is shown and the printer is dropped. Exit Sub
                    ' skips the cashier sign-in, so callers see HPrinter as Nothing.
                    If Not HPrinter.Connect(HuginPort, objectInfo) Then
                        Msg.ShowMessage(Mesajci.MesajTuru.HATA, "Eşleme yapılamadı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                        If Not IsNothing(ClientHugin) Then ClientHugin.Close()
                        If Not IsNothing(HPrinter) Then HPrinter = Nothing
                        Exit Sub
                    End If

                Else
                    If Not HPrinter.Connect(ClientHugin, objectInfo) Then
                        Msg.ShowMessage(Mesajci.MesajTuru.HATA, "Eşleme yapılamadı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                        If Not IsNothing(ClientHugin) Then ClientHugin.Close()
                        If Not IsNothing(HPrinter) Then HPrinter = Nothing
                        Exit Sub
                    End If
                End If


            End If
            ' Both cashier calls report their result through HuginError, but a failure here does
            ' not clear HPrinter, so the connection is kept.
            HuginError.GetInstance.Status(HPrinter.CheckCashierIsValid(HuginKasiyer, HuginSifre), "", False, True, True)
            HuginError.GetInstance.Status(HPrinter.SignInCashier(HuginKasiyer, HuginSifre), "", False, True, True)

        Catch ex As Exception
            Select Case Err.Number
                Case 5, 57, 91
                    HuginError.GetInstance.Status("1000|0", "Kasa serin no :" & YazarKasaUtil.Serino & ControlChars.NewLine & "Ip: " & YazarKasaUtil.Ip & ControlChars.NewLine & "Port: " & YazarKasaUtil.Port.ToString() & ControlChars.NewLine & ex.Message, False, True, True)
                Case Else
                    HuginError.GetInstance.Status("1001|0", "Kasa serin no :" & YazarKasaUtil.Serino & ControlChars.NewLine & "Ip: " & YazarKasaUtil.Ip & ControlChars.NewLine & "Port: " & YazarKasaUtil.Port.ToString() & ControlChars.NewLine & ex.Message, False, True, True)
            End Select
            If Not IsNothing(ClientHugin) Then ClientHugin.Close()
            If Not IsNothing(HPrinter) Then HPrinter = Nothing
        Finally
            WaitingMessage.BekleyiciMessageClose()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the register's VAT rates into slots 1 to 8 and maps each local tax row onto a register
    ''' department. It returns False only when no connection can be made, and True even if some
    ''' departments fail.
    ''' </summary>
    Public Function AyarlariYukle() As Boolean
        If IsNothing(HPrinter) Then KasayaBaglan()
        If IsNothing(HPrinter) Then Return False
        Dim depKdvler As New Dictionary(Of Integer, Integer)
        Dim dpKod As Integer = 1
        Do
            ' Register indexes run from 0 to 7 and are stored under keys 1 to 8, taking the rate
            ' from the third field of the reply. For example, "a|b|18" at index 2 stores key 3
            ' with rate 18.
            Dim vatRates = HPrinter.GetVATRate(dpKod - 1)
            If Not IsNothing(vatRates) Then
                Dim dpdetay As String() = vatRates.Split("|"c)
                If dpdetay.Length > 2 Then
                    depKdvler(dpKod) = CInt_(dpdetay(2), 0)
                End If
            End If
            dpKod += 1
        Loop While dpKod <= 8
        If depKdvler.Count > 0 Then
            Using dt = DblLocal.GetDataTable("SELECT AD, KDV_PAREKENDE,KASA_DEPARTMAN_NO FROM STOK_VERGI ")
                If dt.NotNothing Then
                    For i As Integer = 0 To dt.Value.Rows.Count - 1
                        Dim katoran = CInt_(dt.Value(i)("KASA_DEPARTMAN_NO"), 0)
                        Dim name = dt.Value(i)("AD").ToString
                        Dim vergii = CInt_((dt.Value(i)("KDV_PAREKENDE")), 0)
                        ' The first slot whose rate matches the row's retail VAT becomes the
                        ' department's VAT slot. When no slot matches, FirstOrDefault gives 0.
                        Dim vergi As Integer = depKdvler.Where(Function(pair) pair.Value = vergii).Select(Function(pair) pair.Key).FirstOrDefault()
                        ' Each department is given its name, a price of 1, status 1 and the
                        ' receipt limit from YazarKasaUtil.FisLimiti.
                        Dim status As HuginStatus = HuginError.GetInstance.Status(HPrinter.SetDepartment(katoran, name, vergi, 1D, 1, YazarKasaUtil.FisLimiti), "", False, True, True)
                    Next

                End If
            End Using
        End If

        Return True
    End Function

    ''' <summary>
    ''' Opens the drawer only for users with drawer permission. The OncelikliCekmece permission uses
    ''' CashBoxOpen instead of the register's drawer. Any exception is ignored so that a sale never
    ''' stops here.
    ''' </summary>
    Public Sub ParaCekmecesiniAc()
        Try
            If Yetki.Cekmece Then
                If Yetki.OncelikliCekmece Then
                    CashBoxOpen()
                Else
                    HPrinter.OpenDrawer()
                End If

            End If
        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class
