' Drives a cash register over a TCP link through the PCPOSOKC EcrInterface, turning the POS
' screen's current sale into register commands. A sale pairs and sets the mode, begins a receipt,
' sends product or department lines in batches, adds one total discount, sends each payment,
' checks the paid total, ends the receipt, opens the drawer and records the receipt and Z numbers
' in the local POS_GECICI table. Every command goes through the single _tranPrms slot: each step
' resets the request and response, sends, and must read its result through IsSucces or the
' response fields before the next command overwrites them. Failures go to Hata, which may run one
' recovery command, and the payment, discount and subtotal steps void an open receipt through
' KasaFisiniIptalEt. The same link also prints X, Z and range reports in mode 03 and uploads
' departments, VAT groups and header lines.
Imports PCPOSOKC
Imports Utility
Imports Extensions
Imports Newtonsoft.Json


Public Class VerifonMxMain

    ''' <summary>
    ''' The one EcrInterface instance that holds the TCP link and the pairing state. IsConnect and
    ''' ParaCekmecesiniAc read its GMP3Pair.isPaired, and every command goes through its
    ''' SendCmd2ECR.
    ''' </summary>
    Private ReadOnly _ei As New EcrInterface
    ''' <summary>
    ''' Single request/response slot shared by all commands. Each command sets ReqTag, assigns
    ''' Nothing to ReqMem and RspMem so both start empty, sends, and leaves the register's reply in
    ''' RspMem until the next command replaces it. Results such as the receipt number or the
    ''' acquirer id must therefore be copied out right after their own command.
    ''' </summary>
    Private _tranPrms As TranParams = Nothing
    ''' <summary>
    ''' Holds the last mode the register accepted through _setMode. It starts as Nothing, so the
    ''' first IsConnect always sends SetMode. After that IsConnect skips SetMode while the requested
    ''' mode matches.
    ''' </summary>
    Private _ercMode As String
    ''' <summary>
    ''' True while Hata runs a recovery command, so a failing recovery is only reported.
    ''' </summary>
    Private _kurtarmada As Boolean

    '------------------------------------------------------------------
    '---------------------------------------------------Error Explains
    '------------------------------------------------------------------
    Public Enum ErrorEnum
        ''' <summary>
        ''' Member names serve only as log categories: Hata, KasaFisiniIptalEt and the catch in Fis
        ''' pass them, and ToString gives the text written to HataYaz.Log.
        ''' </summary>
        URUN_EKLEME
        ALT_INDIRIMI
        POS_URUNLER_DEPARTMAN
        ALT_INDIRIM_DEPARTMAN
        ECHO
        FIS_BASLAT
        CONNECT
        CONNECT_msgREQ_GMP3Pair
        KASA_YEREL_AGDA_YOK
        CEKMECE_AC
        FIS_KASIYER_TARAFINDAN_IPTAL_EDILDI
        FIS_STATUS
        PING
        KASIYER_GIRISI
        [MOD]
        FIS_BITIR
        BANKA
        BANKA_IADE
        NAKIT
        GIDER_PUSULASI
        YEMEK_CEKI
        SUB_TOTAL
    End Enum

    ''' <summary>
    ''' Reports the error left in the last response and, for some register error codes, first runs
    ''' one recovery command through _kurtar. nerden only names the log category; ek is a caption
    ''' or, when the response has no error number, the whole message; statusError picks a caption
    ''' through _statusErrorToString when the error number is zero. The number and its text are
    ''' captured first, because a recovery command replaces _tranPrms.RspMem.
    ''' </summary>
    Private Sub Hata(ByVal nerden As ErrorEnum, Optional ByVal ek As String = "", Optional ByVal statusError As Integer = 0)
        Dim Rsp As Members = _tranPrms.RspMem

        ' With no response or no error number in it, only ek is used: it is logged and shown as
        ' both text and caption, and an empty ek makes the call do nothing.
        If Not IsNothing(Rsp) AndAlso Not IsNothing(Rsp.InternalErrNum) Then
            Dim intErrNum As Integer = Convert.ToInt32(_tranPrms.RspMem.InternalErrNum)
            Dim errorTxt As String = EcrInterface.GetErrorExplain(Convert.ToInt32(intErrNum)).ToString
            ' Code -15 only gets a warning and no recovery.
            If (intErrNum = -15) Then
                _showMessage("İlk eşleştirme servis modundan yapılmalı<br>" & errorTxt, "D İ K K A T")
            ElseIf (intErrNum = 9 Or intErrNum = 219) AndAlso Not _kurtarmada Then
                _kurtar(Function() _kasiyerGirisi())
                _showMessage(errorTxt, "Yeniden deneyin")
            ElseIf (intErrNum = 10) AndAlso Not _kurtarmada Then
                _kurtar(Function() _setMode())
                _showMessage(errorTxt, "Yeniden deneyin")
            ElseIf (intErrNum = 201) AndAlso Not _kurtarmada Then
                _kurtar(Function() _echo())
                _showMessage(errorTxt, "Yeniden deneyin")
            ElseIf (intErrNum = 207) Then
                WaitingMessage.BekleyiciMessageClose()
                Using F_MALI_RAPORLARFORMU
                    F_MALI_RAPORLARFORMU.ShowDialog()
                End Using
                WaitingMessage.BekleyiciMessageOpen()
            ElseIf (intErrNum = 251) AndAlso Not _kurtarmada Then
                _kurtar(Function() _connect())
                _showMessage(errorTxt, "Yeniden deneyin")
            ElseIf (intErrNum <> 0) Then
                _showMessage(errorTxt, "D İ K K A T")
            Else
                If ek.ExNotEmpty Then
                    _showMessage(errorTxt, ek)
                ElseIf statusError <> 0 Then
                    _showMessage(errorTxt, _statusErrorToString(statusError))
                End If
            End If
            ' Only non-zero codes are logged, with the code, its text and ek on separate lines.
            If (intErrNum <> 0) Then
                Sabitler.HataYaz.Log(intErrNum & vbNewLine & errorTxt & vbNewLine & ek.Trim, nerden.ToString)
            End If
        Else
            If ek.ExNotEmpty Then
                Sabitler.HataYaz.Log(ek.Trim, nerden.ToString)
                _showMessage(ek, ek)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The Finally clears the flag even if the step throws, so a later error can recover again. The
    ''' step's Boolean result is ignored; Hata tells the user to retry either way.
    ''' </summary>
    Private Sub _kurtar(ByVal adim As Func(Of Boolean))
        _kurtarmada = True
        Try
            adim()
        Finally
            _kurtarmada = False
        End Try
    End Sub

    ''' <summary>
    ''' Modal BilgilendirFrm with the given caption and text; the Using disposes the form once it
    ''' closes.
    ''' </summary>
    Private Shared Sub _showMessage(ByVal mesage As String, Optional ByVal caption As String = "D İ K K A T")
        Using frm As New BilgilendirFrm
            frm.baslikLabel.Text = caption
            frm.metinLabel.Text = mesage
            frm.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' The instance, and with it the EcrInterface and all register state, is built on the first
    ''' GetInstance call. A Lazy(Of T) given only a factory is thread-safe by default, so concurrent
    ''' first calls still create one instance, and the private New keeps other code from making a
    ''' second one.
    ''' </summary>
    Private Shared ReadOnly Lazy As New Lazy(Of VerifonMxMain)(Function() New VerifonMxMain())
    Public Shared ReadOnly Property GetInstance() As VerifonMxMain
        Get
            Return Lazy.Value
        End Get
    End Property
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Prints the current POS screen sale as one register document. Returns True when the receipt
    ''' ends or when a cancel document has been voided, and False on any failure. A failure before
    ''' the receipt opens leaves nothing on the register; after it opens, the payment, discount and
    ''' subtotal steps void it on failure, while a product-line failure returns without a void.
    ''' </summary>
    Public Function Fis(ByVal belgeBilgi As BelgeTipi) As Boolean
        ' True from receipt begin until ReceiptEnd succeeds; the Catch voids the register receipt
        ' only while it is True.
        Dim fisAcik As Boolean = False
        Try
            ' Set through _bankaIade's ByRef argument when a bank refund succeeds; after the
            ' receipt ends the register is then switched to mode 03.
            Dim iadeModunaAl As Boolean = False

            ' True when lines were sent per department; passed on to YazarKasaBelgesiniBitir.
            Dim iadeModunaAlinacak As Boolean = False

            Dim fisNo, zNo As Integer
            Dim bankaBilgileri As String = String.Empty

            ' The waiting message stays open for the whole sale; Hata's code 207 branch closes and
            ' reopens it around its dialog.
            WaitingMessage.BekleyiciMessageOpen()
            Pos_ekrani.Enabled = False
            ' Connects and sets mode 02 when needed, then _ping checks the status and clears a
            ' pending receipt, missing cashier or wrong mode before a new receipt begins.
            If (Not IsConnect("02")) OrElse (Not _ping()) Then
                Return False
            End If

            If (Not _fisiBaslat(belgeBilgi)) Then
                Return False
            End If
            fisAcik = True

            ' Receipt and Z numbers come from the RcptBegin response and must be read now, since
            ' the next command resets RspMem.
            fisNo = CInt_(_tranPrms.RspMem.ReceiptNum, 0)
            zNo = CInt_(_tranPrms.RspMem.ZNum, 0)

            Dim satirEksiSatislar As Decimal = 0

            Dim puanToplami As Decimal = Pos_ekrani.Toplamlar.GetPuanTotal
            Dim hediyeToplami As Decimal = Pos_ekrani.Toplamlar.GetHediyeCekiTotal
            ' Line limits: up to 199 screen rows are sent item by item, with a batch flushed every
            ' 39 entries; more rows, or DevamliDepartmanSat, switch to department totals. With
            ' barcode printing the row limit drops to 99 and every item is flushed alone, so the
            ' batch that _freeText resets for a barcode never holds unsent items.
            Dim tekSeferdeKacUrun As Integer = 199
            Dim tekSeferdeKacIskontuEkle As Integer = 39
            If (YazarKasaUtil.BarkodYazdir) Then
                tekSeferdeKacUrun = 99
                tekSeferdeKacIskontuEkle = 1
            End If

            ' satirEksiSatislar is still zero at this point. Its real value, the sum of negative
            ' rows, is filled in by _urunSatirlariniEkle and added separately in the item path
            ' below.
            Dim indirimToplamlari As Decimal = Pos_ekrani.Toplamlar.CariIndirimTutari +
                                                            Pos_ekrani.Toplamlar.YazarkasaIcinIndirimToplami +
                                                            satirEksiSatislar + puanToplami

            ' The mobile POS collection total goes into the same single discount. For example, a
            ' 5.00 customer discount, 2.00 of points and 10.00 of mobile POS give 17.00, sent as
            ' 000000001700.
            Dim mobilPosToplami As Decimal = Pos_ekrani.Toplamlar.MobilPosTahsilatiToplami
            Dim indirimToplami As Decimal = indirimToplamlari + mobilPosToplami
            ' The item path needs the row count within the limit; otherwise rows are summed per
            ' department and iadeModunaAlinacak flags that for YazarKasaBelgesiniBitir.
            If Not YazarKasaUtil.DevamliDepartmanSat AndAlso Pos_ekrani.urunlerPanel.Controls.Count <= tekSeferdeKacUrun Then
                If (Not _urunSatirlariniEkle(satirEksiSatislar, tekSeferdeKacIskontuEkle)) Then
                    Return False
                End If
                ' Adds the negative rows, which were not sent as items, to the total discount. For
                ' example, rows of 20.00, 15.00 and -3.00 with no other discount give one discount
                ' of 3.00.
                If (_altindirimleriEkle(indirimToplami + satirEksiSatislar)) = False Then
                    Return False
                End If
            Else
                iadeModunaAlinacak = True
                If (Not _urunSatirlariniDepartmanOlarakEkle()) Then
                    Return False
                End If
                ' Department totals already net negative rows into their departments, so only
                ' indirimToplami is sent here.
                If (Not _altindirimleriEkle(indirimToplami)) Then
                    Return False
                End If

            End If

            Dim HediyeCeki As Boolean = False
            ' A cancel document stops after lines and discounts: the receipt is voided with an
            ' Iptal text and True is returned without payments, drawer, database update or
            ' YazarKasaBelgesiniBitir. The void's own result is not checked here.
            If belgeBilgi.Iptal Then
                KasaFisiniIptalEtFisIptalden()
                Return True
            End If
            ' Each collection gets a fresh PaymentTran request. Points-card rows, exempt rows,
            ' mobile POS rows when MobilMf is set, and rows with nothing owed are skipped. The
            ' rest are routed by KartId: the user cash account to cash, 119 to _hediyeCeki, -1 to
            ' _giderPusulasi, below -1 to _yemekCeki and any other id to the bank. A failing step
            ' has already voided the receipt when it returns False.
            For Each t As Tahsilat In Pos_ekrani.Toplamlar.Tahsilatlar
                _newPaymentTran()
                If t.KartId <> PuanKartId AndAlso
                    t.Muafiyet = False AndAlso Not (MobilMf AndAlso YazarKasaUtil.IsMobilPos(t.KartId)) AndAlso
                       t.Alacak > 0 Then
                    If (t.KartId = Sabitler.KullaniciKasasi) Then
                        If (Not _nakit(belgeBilgi, t)) Then
                            Return False
                        End If
                    ElseIf t.KartId = 119 Then
                        If (Not _hediyeCeki(belgeBilgi, t)) Then
                            Return False
                        End If
                        HediyeCeki = True
                    ElseIf (t.KartId = -1) Then
                        If (Not _giderPusulasi(belgeBilgi, t)) Then
                            Return False
                        End If
                    ElseIf (t.KartId < -1) AndAlso Not t.Muafiyet Then
                        If (Not _yemekCeki(belgeBilgi, t)) Then
                            Return False
                        End If
                    Else
                        ' Outside a GIDER_PUSULASI document the card is charged; inside one it is
                        ' refunded through _bankaIade.
                        If (belgeBilgi.Tipi <> BelgeTipi.Tip.GIDER_PUSULASI) Then
                            If Not _banka(t) Then
                                Return False
                            End If
                            ' The acquirer id and the bank details are read from this payment's
                            ' own response before any other command. A positive acquirer id that
                            ' GetAQToId maps to a different card id replaces the collection's
                            ' KartId and Ad. Only the last bank payment's details remain in
                            ' bankaBilgileri.
                            Dim acquirerId As Integer = CInt_(_tranPrms.RspMem.AcquirerId, 0)
                            bankaBilgileri = GetBankaBilsisi(fisNo, zNo)
                            If acquirerId > 0 Then
                                Dim adid As AdId = YazarKasaUtil.GetAQToId(acquirerId)
                                If adid.Id > 0 AndAlso Not adid.Id = t.KartId Then
                                    t.KartId = adid.Id
                                    t.Ad = adid.Ad
                                End If
                            End If

                        Else
                            If (Not _bankaIade(t, iadeModunaAl)) Then
                                Return False
                            End If
                        End If
                    End If
                End If
            Next

            ' Ends the receipt only when Subtotal finds that the payments recorded on the register
            ' cover its receipt amount; otherwise the Else voids the receipt with the text
            ' SubTotal.
            If Me.Subtotal Then
                Dim ekstra As String = String.Empty

                ' The ReceiptEnd request may carry one free text line built from the points total,
                ' the gift voucher total and the call number.
                _newReceiptEndTran()

                If puanToplami > 0 Then
                    ekstra = "Puan:" & YuvarlaSatir(puanToplami).ToString
                End If
                If hediyeToplami > 0 Then
                    ekstra = ekstra & " " & "H.Çeki:" & YuvarlaSatir(hediyeToplami).ToString
                End If
                If Sabitler.TahsilattanSonraKasayaYaz Then
                    ekstra = ekstra & " Çağrıno:" & belgeBilgi.GunNo
                End If
                ' A gift voucher payment replaces the whole text built above instead of appending
                ' to it. On a GIDER_PUSULASI document the coupon number is the last 10 characters
                ' of the screen Id, formatted in groups: an Id ending in 0000123456 gives 123456
                ' and then 123 456.
                If HediyeCeki Then
                    If belgeBilgi.Tipi = BelgeTipi.Tip.GIDER_PUSULASI Then
                        ekstra = " Kupon No : " & Format(Clng_(Pos_ekrani.Id.ToString.Substring(Pos_ekrani.Id.ToString.Length - 10), 0), "### ###")
                    Else
                        ekstra = " Kupon Tahsilatı"
                    End If
                End If
                If (Not String.IsNullOrWhiteSpace(ekstra)) Then
                    ' Free text layout: 0501, the text length as two lowercase hex digits, then
                    ' the text's ISO-8859-9 bytes in hex, one byte per character. For example, "
                    ' Kupon Tahsilatı" has 16 characters, so the prefix is 050110.
                    _tranPrms.ReqMem.FreeText = "0501" + String.Format("{0:x2}", ekstra.Length)
                    Dim b As Byte() = PCPOSOKC.Utils.GetByteArrayISO_8859_9(ekstra)
                    _tranPrms.ReqMem.FreeText += PCPOSOKC.Utils.ByteArrayToHexString(b, b.Length)
                End If

                _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
                ' fisAcik turns False once ReceiptEnd succeeds, so an exception in the drawer,
                ' database or finish steps does not void a completed receipt.
                fisAcik = Not IsSucces()
                ' A failed receipt end is reported and ends the run before the drawer, save and
                ' finish steps.
                If (Not IsSucces()) Then
                    Hata(ErrorEnum.FIS_BITIR)
                    Return False
                End If

                ' The drawer opens after each completed receipt; a drawer failure is only reported
                ' and does not change the result.
                ParaCekmecesiniAc()

                ' Marks the POS_GECICI row as sent to the register, storing the reference, Z and
                ' receipt numbers and the bank JSON cut to 199 characters with single quotes
                ' doubled for the SQL literal. All values are joined straight into the statement
                ' text.
                Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET KASA_LOG = 1 ,REFNUMBER=" & Pos_ekrani.Refnumber & ",KASA_Z=" & zNo & ",KASA_FIS=" & fisNo & ",MX_BANKA='" & Mid(bankaBilgileri, 1, 199).Replace("'", "''") & "' WHERE ID =" & Pos_ekrani.Id.ToString, True)

                ' Finishes the sale on the POS side; iadeModunaAlinacak tells it that lines were
                ' sent per department.
                Pos_ekrani.YazarKasaBelgesiniBitir(belgeBilgi, iadeModunaAlinacak, Nothing)

                ' After a successful bank refund the register is left in mode 03, and _setMode
                ' records that, so the next IsConnect("02") switches back before a sale.
                If iadeModunaAl Then
                    _setMode("03")
                End If
                Return True
            Else
                KasaFisiniIptalEt(ErrorEnum.SUB_TOTAL, "SubTotal")
                Return False
            End If
        Catch ex As Exception
            ' Any exception is logged and ends the run with False. A receipt still open on the
            ' register is voided. The Finally still re-enables the screen and closes the waiting
            ' message.
            Sabitler.HataYaz.Log(ex.ToString, ErrorEnum.FIS_BITIR.ToString)
            ' The exception message becomes the void's printed text; a failing void is only
            ' logged, so the Catch still reaches Return False.
            If fisAcik Then
                Try
                    KasaFisiniIptalEt(ErrorEnum.FIS_BITIR, ex.Message)
                Catch ex2 As Exception
                    Sabitler.HataYaz.Log(ex2.ToString, ErrorEnum.FIS_BITIR.ToString)
                End Try
            End If
            Return False
        Finally
            Pos_ekrani.Enabled = True
            WaitingMessage.BekleyiciMessageClose()
        End Try
    End Function

    ''' <summary>
    ''' Prepares a ReceiptEnd command; Fis fills its FreeText before sending.
    ''' </summary>
    Private Sub _newReceiptEndTran()
        _tranPrms.ReqTag = Tags.ReceiptEnd
        _tranPrms.ReqMem = Nothing
        _tranPrms.RspMem = Nothing
    End Sub
    ''' <summary>
    ''' Text for the error number in the latest response; callers must use it before the next
    ''' command resets RspMem.
    ''' </summary>
    Private Function _errorMesage() As String
        Return EcrInterface.GetErrorExplain(Convert.ToInt32(_tranPrms.RspMem.InternalErrNum)).ToString
    End Function

    ''' <summary>
    ''' Sends a bank refund of t.Alacak in the PaymentTran request Fis prepared. On failure the user
    ''' chooses between retrying, which calls this method again with the same collection, and
    ''' voiding, which reports the error and voids the receipt. Retries repeat as long as the user
    ''' keeps choosing them. A success sets iadeModunaAl for Fis.
    ''' </summary>
    Private Function _bankaIade(ByVal t As Tahsilat, ByRef iadeModunaAl As Boolean) As Boolean
        _tranPrms.ReqMem.PaymentType = "10"
        _tranPrms.ReqMem.ProcessType = "50"
        _tranPrms.ReqMem.CurrIndex = "00"
        ' Amount in cents as 12 digits: 125.40 becomes 12540 and then 000000012540. Mid keeps only
        ' the first 12 characters of a longer number.
        Dim tutar As String = Mid(CInt_(t.Alacak * 100, 0).ToString, 1, 12).PadLeft(12, "0") ' mod lenght lower than 12
        _tranPrms.ReqMem.Amount = tutar ' / 100 tahsilat positif gonderilir
        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
        If (Not IsSucces()) Then
            If (Not SorSoru(_errorMesage(), "DIKKAT", "", False, False, True, "YENIDEN_DENE", "KASA_FISINI_IPTAL_ET", 0)) Then
                Hata(ErrorEnum.BANKA_IADE)
                KasaFisiniIptalEt(ErrorEnum.BANKA_IADE)
                Return False
            Else
                Return _bankaIade(t, iadeModunaAl)
            End If
        Else
            iadeModunaAl = True
        End If
        Return True
    End Function

    ''' <summary>
    ''' Charges t.Alacak to a card, with payment type 02 when the bank application is installed and
    ''' 10 otherwise. Failures get the same retry-or-void choice as _bankaIade.
    ''' </summary>
    Private Function _banka(ByVal t As Tahsilat) As Boolean
        _tranPrms.ReqMem.CurrIndex = "00"
        Dim tutar As String = Mid(CInt_(t.Alacak * 100, 0).ToString, 1, 12).PadLeft(12, "0") ' mod lenght lower than 12
        _tranPrms.ReqMem.Amount = tutar ' / 100 tahsilat positif gonderilir
        _tranPrms.ReqMem.ProcessType = Nothing


        _tranPrms.ReqMem.PaymentType = If(YazarKasaUtil.BankaUygulamasiYuklu, "02", "10")

        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)

        If (Not IsSucces()) Then
            If (Not SorSoru(_errorMesage(), "DIKKAT", "", False, False, True, "YENIDEN_DENE", "KASA_FISINI_IPTAL_ET", 0)) Then
                Hata(ErrorEnum.BANKA)

                KasaFisiniIptalEt(ErrorEnum.BANKA)
                Return False
            Else
                Return _banka(t)
            End If
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Sends a meal voucher payment. KartId is negative for these rows, so KartId * -1 is the
    ''' YemekCekiInfo index: -3 reads entry 3. Type 05 is used only when both the meal voucher
    ''' application and that entry are installed, otherwise 07.
    ''' </summary>
    Private Function _yemekCeki(ByVal belgeBilgi As BelgeTipi, ByVal t As Tahsilat) As Boolean
        If YazarKasaUtil.YemekCekiUygulamasiYuklu AndAlso YemekCekiInfo(t.KartId * -1).Yuklumu Then
            _tranPrms.ReqMem.PaymentType = "05"
        Else
            _tranPrms.ReqMem.PaymentType = "07"
        End If

        ' Process type 50 goes with payments on a GIDER_PUSULASI document, as in _bankaIade; other
        ' documents leave it empty.
        If (belgeBilgi.Tipi = BelgeTipi.Tip.GIDER_PUSULASI) Then
            _tranPrms.ReqMem.ProcessType = "50"
        Else
            _tranPrms.ReqMem.ProcessType = Nothing
        End If
        _tranPrms.ReqMem.CurrIndex = "00"

        ' When the customer handed over more than is owed, the handed amount is sent instead:
        ' owing 47.30 and paying 50.00 sends 000000005000.
        If (belgeBilgi.Para > t.Alacak) Then
            _tranPrms.ReqMem.Amount = _
                Mid(CInt_(belgeBilgi.Para * 100, 0).ToString, 1, 12).PadLeft(12, "0")
            ' TUTAR PARAYUSTU DE EKLENEREK GONDERILMELI VERIFONDA ILE AYNI ANDA SISTEMGIDER YUKARDA
        Else
            _tranPrms.ReqMem.Amount = _
                Mid(CInt_(t.Alacak * 100, 0).ToString, 1, 12).PadLeft(12, "0")
        End If
        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
        If (Not IsSucces()) Then
            If (Not SorSoru(_errorMesage(), "DIKKAT", "", False, False, True, "YENIDEN_DENE", "KASA_FISINI_IPTAL_ET", 0)) Then
                Hata(ErrorEnum.YEMEK_CEKI)
                KasaFisiniIptalEt(ErrorEnum.YEMEK_CEKI)
                Return False
            Else
                Return _yemekCeki(belgeBilgi, t)
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Records a payment of type 09; process type, amount and the retry-or-void choice follow the
    ''' same rules as _yemekCeki.
    ''' </summary>
    Private Function _giderPusulasi(ByVal belgeBilgi As BelgeTipi, ByVal t As Tahsilat) As Boolean
        _tranPrms.ReqMem.PaymentType = "09"
        If (belgeBilgi.Tipi = BelgeTipi.Tip.GIDER_PUSULASI) Then
            _tranPrms.ReqMem.ProcessType = "50"
        Else
            _tranPrms.ReqMem.ProcessType = Nothing
        End If
        _tranPrms.ReqMem.CurrIndex = "00"

        If (belgeBilgi.Para > t.Alacak) Then
            _tranPrms.ReqMem.Amount = _
                Mid(CInt_(belgeBilgi.Para * 100, 0).ToString, 1, 12).PadLeft(12, "0")
            ' TUTAR PARAYUSTU DE EKLENEREK GONDERILMELI VERIFONDA ILE AYNI ANDA SISTEMGIDER YUKARDA
        Else
            _tranPrms.ReqMem.Amount = _
                Mid(CInt_(t.Alacak * 100, 0).ToString, 1, 12).PadLeft(12, "0")
        End If

        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
        If (Not IsSucces()) Then
            If (Not SorSoru(_errorMesage(), "DIKKAT", "", False, False, True, "YENIDEN_DENE", "KASA_FISINI_IPTAL_ET", 0)) Then
                Hata(ErrorEnum.GIDER_PUSULASI)
                KasaFisiniIptalEt(ErrorEnum.GIDER_PUSULASI)
                Return False
            Else
                Return _giderPusulasi(belgeBilgi, t)
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Cash payment of type 01; process type, amount and the retry-or-void choice follow the same
    ''' rules as _yemekCeki.
    ''' </summary>
    Private Function _nakit(ByVal belgeBilgi As BelgeTipi, ByVal t As Tahsilat) As Boolean
        _tranPrms.ReqMem.PaymentType = "01"
        If (belgeBilgi.Tipi = BelgeTipi.Tip.GIDER_PUSULASI) Then
            _tranPrms.ReqMem.ProcessType = "50"
        Else
            _tranPrms.ReqMem.ProcessType = Nothing
        End If

        _tranPrms.ReqMem.CurrIndex = "00"
        If (belgeBilgi.Para > t.Alacak) Then
            _tranPrms.ReqMem.Amount = _
                Mid(CInt_(belgeBilgi.Para * 100, 0).ToString, 1, 12).PadLeft(12, "0")
            ' TUTAR PARAYUSTU DE EKLENEREK GONDERILMELI VERIFONDA ILE AYNI ANDA SISTEMGIDER YUKARDA
        Else
            _tranPrms.ReqMem.Amount = _
                Mid(CInt_(t.Alacak * 100, 0).ToString, 1, 12).PadLeft(12, "0") ' mod 12
        End If

        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)

        If (Not IsSucces()) Then
            If (Not SorSoru(_errorMesage(), "DIKKAT", "", False, False, True, "YENIDEN_DENE", "KASA_FISINI_IPTAL_ET", 0)) Then
                Hata(ErrorEnum.NAKIT)
                KasaFisiniIptalEt(ErrorEnum.NAKIT)
                Return False
            Else
                Return _nakit(belgeBilgi, t)
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Built and sent the same way as _nakit, with payment type 01; Fis routes card id 119 here and
    ''' then marks the receipt text as a coupon collection.
    ''' </summary>
    Private Function _hediyeCeki(ByVal belgeBilgi As BelgeTipi, ByVal t As Tahsilat) As Boolean
        _tranPrms.ReqMem.PaymentType = "01"
        If (belgeBilgi.Tipi = BelgeTipi.Tip.GIDER_PUSULASI) Then
            _tranPrms.ReqMem.ProcessType = "50"
        Else
            _tranPrms.ReqMem.ProcessType = Nothing
        End If

        _tranPrms.ReqMem.CurrIndex = "00"
        If (belgeBilgi.Para > t.Alacak) Then
            _tranPrms.ReqMem.Amount = _
                Mid(CInt_(belgeBilgi.Para * 100, 0).ToString, 1, 12).PadLeft(12, "0")
            ' TUTAR PARAYUSTU DE EKLENEREK GONDERILMELI VERIFONDA ILE AYNI ANDA SISTEMGIDER YUKARDA
        Else
            _tranPrms.ReqMem.Amount = _
                Mid(CInt_(t.Alacak * 100, 0).ToString, 1, 12).PadLeft(12, "0") ' mod 12
        End If

        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)

        If (Not IsSucces()) Then
            If (Not SorSoru(_errorMesage(), "DIKKAT", "", False, False, True, "YENIDEN_DENE", "KASA_FISINI_IPTAL_ET", 0)) Then
                Hata(ErrorEnum.NAKIT)
                KasaFisiniIptalEt(ErrorEnum.NAKIT)
                Return False
            Else
                Return _hediyeCeki(belgeBilgi, t)
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Prepares a receipt begin command; _fisiBaslat fills the document fields.
    ''' </summary>
    Private Sub _newRcptBeginTran()
        _tranPrms.ReqTag = Tags.RcptBegin
        _tranPrms.ReqMem = Nothing
        _tranPrms.RspMem = Nothing
    End Sub

    ''' <summary>
    ''' Fresh payment request before each collection, so no field set for one payment carries into
    ''' the next.
    ''' </summary>
    Private Sub _newPaymentTran()
        _tranPrms.ReqTag = Tags.PaymentTran
        _tranPrms.ReqMem = Nothing
        _tranPrms.RspMem = Nothing
    End Sub

    ''' <summary>
    ''' Batch request whose item array is sized to MAX_BATCH_TRAN entries; callers fill items from
    ''' index 0 and set BatchItemCnt to how many they used.
    ''' </summary>
    Private Sub _newBatchTran()
        _tranPrms.ReqTag = Tags.BatchTran
        _tranPrms.ReqMem = Nothing
        _tranPrms.RspMem = Nothing
        ReDim _tranPrms.ReqMem.BatchTranItems(CInt_(DATA_LEN.MAX_BATCH_TRAN, 0) - 1)
    End Sub

    ''' <summary>
    ''' Begins the register document matching belgeBilgi.Tipi and returns whether the register
    ''' accepted it. A tax number of exactly 11 characters goes to Tckn, any other length to Vkn.
    ''' FATURA and IRSALIYE need a document number of at least 7 characters; a shorter one shows a
    ''' message and returns False without sending anything. FaturaYazilacakMi is set True for FATURA
    ''' and E_ARSIV_KAGIT and False for E_FATURA and E_ARSIV_ELEKTRONIK.
    ''' </summary>
    Private Function _fisiBaslat(ByVal belgeBilgi As BelgeTipi) As Boolean
        _newRcptBeginTran()

        Select Case belgeBilgi.Tipi
            Case BelgeTipi.Tip.E_FATURA
                _tranPrms.ReqMem.Irsaliye = "0"
                _tranPrms.ReqMem.DocumentType = "03"
                _tranPrms.ReqMem.BillSerialNo = "0000001"
                If belgeBilgi.VergiNumarasi.Length = 11 Then
                    _tranPrms.ReqMem.Tckn = belgeBilgi.VergiNumarasi
                Else
                    _tranPrms.ReqMem.Vkn = belgeBilgi.VergiNumarasi
                End If
                belgeBilgi.FaturaYazilacakMi = False
            Case BelgeTipi.Tip.FATURA
                If belgeBilgi.FisNumarasi.Length < 7 Then
                    Using frm As New BilgilendirFrm
                        frm.baslikLabel.Text = "D İ K K A T "
                        frm.metinLabel.Text = "Belge numarası en az 7 karektet olmalı ."
                        frm.ShowDialog()
                    End Using
                    Return False
                End If
                _tranPrms.ReqMem.DocumentType = "02"
                _tranPrms.ReqMem.BillSerialNo = belgeBilgi.FisNumarasi
                If belgeBilgi.VergiNumarasi.Length = 11 Then
                    _tranPrms.ReqMem.Tckn = belgeBilgi.VergiNumarasi
                Else
                    _tranPrms.ReqMem.Vkn = belgeBilgi.VergiNumarasi
                End If
                belgeBilgi.FaturaYazilacakMi = True
            Case BelgeTipi.Tip.IRSALIYE
                If belgeBilgi.FisNumarasi.Length < 7 Then
                    Using frm As New BilgilendirFrm
                        frm.baslikLabel.Text = "D İ K K A T "
                        frm.metinLabel.Text = "Belge numarası en az 7 karektet olmalı ."
                        frm.ShowDialog()
                    End Using
                    Return False
                End If
                _tranPrms.ReqMem.DocumentType = "0C"
                _tranPrms.ReqMem.BillSerialNo = belgeBilgi.FisNumarasi
                If belgeBilgi.VergiNumarasi.Length = 11 Then
                    _tranPrms.ReqMem.Tckn = belgeBilgi.VergiNumarasi
                Else
                    _tranPrms.ReqMem.Vkn = belgeBilgi.VergiNumarasi
                End If
            Case BelgeTipi.Tip.E_ARSIV_KAGIT
                _tranPrms.ReqMem.DocumentType = "04"
                _tranPrms.ReqMem.Irsaliye = "0"
                _tranPrms.ReqMem.BillSerialNo = "0000001"
                If belgeBilgi.VergiNumarasi.Length = 11 Then
                    _tranPrms.ReqMem.Tckn = belgeBilgi.VergiNumarasi
                Else
                    _tranPrms.ReqMem.Vkn = belgeBilgi.VergiNumarasi
                End If
                belgeBilgi.FaturaYazilacakMi = True
            Case BelgeTipi.Tip.E_ARSIV_ELEKTRONIK
                _tranPrms.ReqMem.DocumentType = "04"
                _tranPrms.ReqMem.Irsaliye = "0"
                _tranPrms.ReqMem.BillSerialNo = "0000001"
                If belgeBilgi.VergiNumarasi.Length = 11 Then
                    _tranPrms.ReqMem.Tckn = belgeBilgi.VergiNumarasi
                Else
                    _tranPrms.ReqMem.Vkn = belgeBilgi.VergiNumarasi
                End If
                belgeBilgi.FaturaYazilacakMi = False
            Case BelgeTipi.Tip.PAREKEDE_FIS
                ' A retail receipt that also sells a meal voucher uses document type 05 with the
                ' voucher name as title; a plain one uses 00.
                Dim ayniZamandaYemekCekiSatilacaksa As String = Pos_ekrani.Toplamlar.GetYemekCekiName.Trim
                If ayniZamandaYemekCekiSatilacaksa.ExNotEmpty Then
                    _tranPrms.ReqMem.DocumentType = "05"
                    _tranPrms.ReqMem.Title = ayniZamandaYemekCekiSatilacaksa
                Else
                    _tranPrms.ReqMem.DocumentType = "00"
                End If
            Case BelgeTipi.Tip.GIDER_PUSULASI
                _tranPrms.ReqMem.DocumentType = "0B"
                _tranPrms.ReqMem.BillSerialNo = belgeBilgi.FisNumarasi
        End Select

        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
        If (Not IsSucces()) Then
            Hata(ErrorEnum.FIS_BASLAT)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Sends one A1 item per screen row, followed by an A3 discount item for a row with a discount,
    ''' in batches flushed when the entry count reaches tekSeferdeKacUrun; Fis passes 39, or 1 when
    ''' barcodes print. Rows with a negative total are not sent, and their absolute values are added
    ''' to the ByRef satirEksiSatislar for the total discount.
    ''' </summary>
    Private Function _urunSatirlariniEkle(ByRef satirEksiSatislar As Decimal, ByVal tekSeferdeKacUrun As Integer) As Boolean
        Dim j As Integer = 0
        _newBatchTran()
        For Each MyDynamicControlName As Control In Pos_ekrani.urunlerPanel.Controls
            Dim s As Satir = DirectCast(MyDynamicControlName, Satir)
            ' u is the rounded unit price and birim the exact one: price times multiplier, plus
            ' extras and bundled items spread over the quantity.
            Dim u As Decimal = YuvarlaSatir(s.Fiyat * s.FiyatCarpani + (s.UruneklerininTutari +
                                                                        s.BirliketeSatilanlatTutari) / s.Miktar)
            Dim birim = s.Fiyat * s.FiyatCarpani + (s.UruneklerininTutari +
                                                               s.BirliketeSatilanlatTutari) / s.Miktar
            ' Register department ids start at zero: screen department 3 becomes 02 and 1 becomes
            ' 00.
            Dim departId As String = Strings.Mid((s.Departman - 1).ToString, 1, 2).PadLeft(2, "0")
            ' Item names are cut to 18 characters.
            Dim urunadi As String = Mid(s.AdLabel, 1, 18)
            Dim iskonto As Decimal = s.IskontoTutar + s.Promasyon
            Dim miktar As Decimal = s.Miktar
            '*** BİRLİKTE ÜRÜN , ÜRÜNEKİ VS İŞLEMLERİ 
            If u <> birim Then
                u = s.Tutar + iskonto
                miktar = 1
                If s.Miktar <> 1 Then
                    urunadi = "{0}{1}{2}"
                    urunadi = String.Format(urunadi, s.MiktarLabel, "x", s.AdLabel)
                End If
            End If
            '****
            If (s.Tutar >= 0) Then   ' negatif degerler ikramlar icin sorun olusturdugu icin eklendi
                '*** IKRAM ODEMELER ICIN
                If (s.Fiyat = 0 And s.IkramOncesiFiyat > 0) Then
                    u = s.IkramOncesiFiyat
                    iskonto = s.IkramOncesiFiyat * s.Miktar
                End If
                '****
                If (YazarKasaUtil.BarkodYazdir And s.Barkod.ExNotEmpty) Then
                    _freeText(s.Barkod)
                    _newBatchTran()
                End If
                _tranPrms.ReqMem.BatchTranItems(j).ProcessType = "A1"
                _tranPrms.ReqMem.BatchTranItems(j).DepartId = departId
                _tranPrms.ReqMem.BatchTranItems(j).CollId = "00"
                ' Quantity in thousandths as 8 digits: 1.5 becomes 00001500.
                _tranPrms.ReqMem.BatchTranItems(j).Quantity =
                    Mid(CInt_(miktar * 1000, 0).ToString, 1, 8).PadLeft(8, "0")
                _tranPrms.ReqMem.BatchTranItems(j).Barcode =
                    Mid(s.Barkod, 1, 13)
                _tranPrms.ReqMem.BatchTranItems(j).Rate = String.Empty
                _tranPrms.ReqMem.BatchTranItems(j).UnitCode = String.Empty

                _tranPrms.ReqMem.BatchTranItems(j).ItemName = TemizleKasa(Mid(urunadi, 1, 18), False)

                ' Line amount is the rounded unit price times quantity, in cents as 12 digits: 2
                ' at 15.00 gives 000000003000.
                _tranPrms.ReqMem.BatchTranItems(j).Amount =
                    Mid(CInt_(YuvarlaSatir(u * miktar) * 100, 0).ToString, 1, 12).PadLeft(12, "0")
                _tranPrms.ReqMem.BatchTranItems(j).TranId = String.Empty
                _tranPrms.ReqMem.BatchTranItems(j).FreeText = String.Empty
                _tranPrms.ReqMem.BatchTranItems(j).UnitPrice =
                    Mid(CInt_(YuvarlaSatir(u) * 100, 0).ToString, 1, 12).PadLeft(12, "0")
                _tranPrms.ReqMem.BatchTranItems(j).TaxRate = String.Empty
                ' The discount item takes the next slot, so a discounted row uses two entries.
                If (iskonto > 0) Then
                    j += 1
                    _tranPrms.ReqMem.BatchTranItems(j).ProcessType = "A3"
                    _tranPrms.ReqMem.BatchTranItems(j).DepartId = departId
                    _tranPrms.ReqMem.BatchTranItems(j).CollId = "00"
                    _tranPrms.ReqMem.BatchTranItems(j).Quantity = String.Empty
                    _tranPrms.ReqMem.BatchTranItems(j).Barcode = String.Empty
                    _tranPrms.ReqMem.BatchTranItems(j).Rate = String.Empty
                    _tranPrms.ReqMem.BatchTranItems(j).UnitCode = String.Empty
                    _tranPrms.ReqMem.BatchTranItems(j).ItemName = String.Empty
                    _tranPrms.ReqMem.BatchTranItems(j).Amount =
                        Mid(CInt_(iskonto * 100, 0).ToString, 1, 12).PadLeft(12, "0")
                    _tranPrms.ReqMem.BatchTranItems(j).TranId = String.Empty
                    _tranPrms.ReqMem.BatchTranItems(j).FreeText = String.Empty
                    _tranPrms.ReqMem.BatchTranItems(j).UnitPrice = String.Empty
                    _tranPrms.ReqMem.BatchTranItems(j).TaxRate = String.Empty
                End If
                j += 1
                ' A row with a discount adds two entries, so j can pass the limit by one and the
                ' >= test still flushes. After a successful send the batch starts again at index
                ' 0.
                If (j >= tekSeferdeKacUrun) Then 'max 199 daha fazla alinmiyor
                    _tranPrms.ReqMem.BatchItemCnt = j.ToString
                    _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
                    If (Not IsSucces()) Then
                        Hata(ErrorEnum.URUN_EKLEME)
                        Return False
                    End If
                    _newBatchTran()
                    j = 0
                End If
            Else
                satirEksiSatislar += Math.Abs(s.Tutar)
            End If
        Next

        ' When j is 0 nothing is sent here, and IsSucces reads whatever response the shared slot
        ' holds, such as that of the last flushed batch.
        If (j > 0) Then
            _tranPrms.ReqMem.BatchItemCnt = j.ToString
            _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
        End If
        If (Not IsSucces()) Then
            Hata(ErrorEnum.URUN_EKLEME)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Prints one text line by itself: the value framed in # signs and padded or cut to 42
    ''' characters, so the length prefix is always 2a; ABC becomes #ABC# followed by 37 spaces. The
    ''' result is left in RspMem and not checked here.
    ''' </summary>
    Private Sub _freeText(ByVal value As String)

        _tranPrms.ReqTag = Tags.TxtInf
        _tranPrms.ReqMem = Nothing
        _tranPrms.RspMem = Nothing

        value = "#" + value.Trim + "#"
        value = Strings.Mid(value, 1, 42).PadRight(42, " ")

        _tranPrms.ReqMem.FreeText =
            "0501" + String.Format("{0:x2}", value.Length)
        Dim b As Byte() = PCPOSOKC.Utils.GetByteArrayISO_8859_9(value)
        _tranPrms.ReqMem.FreeText +=
            PCPOSOKC.Utils.ByteArrayToHexString(b, b.Length)

        _tranPrms.ReqMem.PaperStation = "01"

        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
    End Sub
    'SON KULLANIMDA FİŞ BİRLİKTE SATIŞLARDA TOPLAMIN FARKLI OLABİLDİĞİNDEN BU YÖNTEMİ KULLANIYOR .
    'EĞER KASA DEPARTMAN ÜRÜN TOPLAMI İLE ÖDEMELER EŞİTSE BU YÖNTEMİ KULLANMAK DAHA DOĞRU OLACAKTIR.
    Private Function _urunSatirlariniDepartmanOlarakEkle() As Boolean
        ' Sends one A1 item per register department, carrying the sum of that department's row
        ' totals, all in one batch, so the department count must fit in MAX_BATCH_TRAN entries.
        _newBatchTran()
        Dim btnIndex As Integer = 0
        ' Keys are the two-character department ids; negative rows reduce their department's sum,
        ' and Hashtable enumeration does not keep insertion order, so departments go out in hash
        ' order.
        Dim hash As New Hashtable
        For Each MyDynamicControlName As Control In Pos_ekrani.urunlerPanel.Controls
            Dim s As Satir = DirectCast(MyDynamicControlName, Satir)

            'KDV 18 VE %1 OLMASI DURUMUNDA SORUN CIKMAMASI ICIN DEPARTMAN TUTARLARINI TOPLAYORUM
            Dim KasaDepartmanId = Strings.Mid((s.Departman - 1).ToString, 1, 2).PadLeft(2, "0")
            If (Not hash.Contains(KasaDepartmanId)) Then
                hash.Add(KasaDepartmanId, s.Tutar)
            Else
                Dim value As Decimal = CDec_(hash(KasaDepartmanId), 0) + s.Tutar
                hash(KasaDepartmanId) = value
            End If

        Next
        For Each element In hash
            Dim departman As DictionaryEntry = CType(element, DictionaryEntry)

            ' A department summing to zero or less is left out: rows of 10.00 and -12.00 in one
            ' department send nothing for it.
            If CDec_(departman.Value, 0) <= 0 Then
                Continue For
            End If

            Dim departId As String = Strings.Mid(departman.Key.ToString, 1, 2).PadLeft(2, "0")
            _tranPrms.ReqMem.BatchTranItems(btnIndex).ProcessType = "A1"
            _tranPrms.ReqMem.BatchTranItems(btnIndex).DepartId = departId
            _tranPrms.ReqMem.BatchTranItems(btnIndex).CollId = "00"
            _tranPrms.ReqMem.BatchTranItems(btnIndex).Quantity = String.Empty
            _tranPrms.ReqMem.BatchTranItems(btnIndex).Barcode = String.Empty
            _tranPrms.ReqMem.BatchTranItems(btnIndex).Rate = String.Empty
            _tranPrms.ReqMem.BatchTranItems(btnIndex).UnitCode = String.Empty
            _tranPrms.ReqMem.BatchTranItems(btnIndex).ItemName = String.Empty
            ' Convert.ToInt32 rounds the cent value to the nearest integer, ties to even; rows of
            ' 12.50 and 7.25 in one department send 000000001975.
            _tranPrms.ReqMem.BatchTranItems(btnIndex).Amount =
                Mid(Convert.ToInt32(CDec_(departman.Value, 0) * 100).ToString, 1, 12).PadLeft(12, "0")
            _tranPrms.ReqMem.BatchTranItems(btnIndex).TranId = String.Empty
            _tranPrms.ReqMem.BatchTranItems(btnIndex).FreeText = String.Empty
            _tranPrms.ReqMem.BatchTranItems(btnIndex).UnitPrice = String.Empty
            _tranPrms.ReqMem.BatchTranItems(btnIndex).TaxRate = String.Empty
            btnIndex += 1
        Next

        _tranPrms.ReqMem.BatchItemCnt = btnIndex.ToString
        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)

        If (Not IsSucces()) Then
            Hata(ErrorEnum.POS_URUNLER_DEPARTMAN)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Sends the total discount as an A5 entry followed by an A3 entry carrying the amount, in one
    ''' batch. Zero sends nothing and succeeds. On failure the error is reported and the receipt is
    ''' voided.
    ''' </summary>
    Private Function _altindirimleriEkle(ByVal indirimToplami As Decimal) As Boolean
        If (indirimToplami = 0) Then
            Return True
        End If
        _newBatchTran()
        Dim btnIndex As Integer = 0

        _tranPrms.ReqMem.BatchTranItems(btnIndex).ProcessType = "A5"
        _tranPrms.ReqMem.BatchTranItems(btnIndex).DepartId = "00"
        _tranPrms.ReqMem.BatchTranItems(btnIndex).CollId = "00"
        _tranPrms.ReqMem.BatchTranItems(btnIndex).Quantity = "00000001"
        _tranPrms.ReqMem.BatchTranItems(btnIndex).Barcode = String.Empty
        _tranPrms.ReqMem.BatchTranItems(btnIndex).Rate = String.Empty
        _tranPrms.ReqMem.BatchTranItems(btnIndex).UnitCode = String.Empty
        _tranPrms.ReqMem.BatchTranItems(btnIndex).ItemName = String.Empty
        _tranPrms.ReqMem.BatchTranItems(btnIndex).Amount = String.Empty
        _tranPrms.ReqMem.BatchTranItems(btnIndex).TranId = String.Empty
        _tranPrms.ReqMem.BatchTranItems(btnIndex).FreeText = String.Empty
        _tranPrms.ReqMem.BatchTranItems(btnIndex).UnitPrice = String.Empty
        _tranPrms.ReqMem.BatchTranItems(btnIndex).TaxRate = String.Empty
        btnIndex += 1

        _tranPrms.ReqMem.BatchTranItems(btnIndex).ProcessType = "A3"
        _tranPrms.ReqMem.BatchTranItems(btnIndex).DepartId = "00"
        _tranPrms.ReqMem.BatchTranItems(btnIndex).CollId = "00"
        _tranPrms.ReqMem.BatchTranItems(btnIndex).Quantity = "00000001"
        _tranPrms.ReqMem.BatchTranItems(btnIndex).Barcode = String.Empty
        _tranPrms.ReqMem.BatchTranItems(btnIndex).Rate = String.Empty
        _tranPrms.ReqMem.BatchTranItems(btnIndex).UnitCode = String.Empty
        _tranPrms.ReqMem.BatchTranItems(btnIndex).ItemName = String.Empty
        _tranPrms.ReqMem.BatchTranItems(btnIndex).Amount =
            Mid(CInt_(indirimToplami * 100, 0).ToString, 1, 12).PadLeft(12, "0")
        _tranPrms.ReqMem.BatchTranItems(btnIndex).TranId = String.Empty
        _tranPrms.ReqMem.BatchTranItems(btnIndex).FreeText = String.Empty
        _tranPrms.ReqMem.BatchTranItems(btnIndex).UnitPrice = String.Empty
        _tranPrms.ReqMem.BatchTranItems(btnIndex).TaxRate = String.Empty
        btnIndex += 1

        _tranPrms.ReqMem.BatchItemCnt = btnIndex.ToString
        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
        If (Not IsSucces()) Then
            Hata(ErrorEnum.ALT_INDIRIMI)
            KasaFisiniIptalEt(ErrorEnum.ALT_INDIRIMI)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Serializes the bank payment details with Json.NET: auth code and reference number from the
    ''' payment response, merchant id from its request, and the receipt and Z numbers passed in.
    ''' </summary>
    Private Function GetBankaBilsisi(ByVal fisNumarasi As Integer, ByVal zNumarasi As Integer) As String


        Return JsonConvert.SerializeObject(New BankaBilgileri With {.AuthCode = _tranPrms.RspMem.AuthCode, .ReceiptNum = fisNumarasi, .ZNum = zNumarasi, .ReferenceNumber = _tranPrms.RspMem.ReferenceNumber, .MerchantId = _tranPrms.ReqMem.MerchantId})
    End Function

    ''' <summary>
    ''' Shape of the JSON that Fis stores in POS_GECICI.MX_BANKA.
    ''' </summary>
    Public Class BankaBilgileri
        Public ReceiptNum As Integer
        Public ReferenceNumber As String
        Public AuthCode As String
        Public ZNum As Integer
        Public MerchantId As String
    End Class

    ''' <summary>
    ''' Voids the open receipt for a cancel document: prints Iptal, sends the cancel, and on failure
    ''' reports it and tries once more. Returns False only when both attempts fail.
    ''' </summary>
    Public Function KasaFisiniIptalEtFisIptalden() As Boolean
        _freeText("Iptal")
        _fisIptal()
        If (Not IsSucces()) Then
            Hata(ErrorEnum.FIS_KASIYER_TARAFINDAN_IPTAL_EDILDI, "Fiş iptalden geldi")
            _fisIptal()
            If (Not IsSucces()) Then
                Hata(ErrorEnum.FIS_KASIYER_TARAFINDAN_IPTAL_EDILDI, "Fiş iptalden geldi DENEME 2")
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Voids the open receipt after an error, printing the given text or, when none is given, the
    ''' latest response's error text, lower-cased and passed through TemizleKasa. That text is
    ''' evaluated as the argument, before _freeText resets the response it comes from. Up to three
    ''' cancels are sent; the first two failures are reported, and the third's result is not checked
    ''' before False is returned.
    ''' </summary>
    Private Function KasaFisiniIptalEt(ByVal errorEnum As ErrorEnum, Optional ByVal errorMesage As String = "") As Boolean
        _freeText(TemizleKasa(If(errorMesage = "", _errorMesage(), errorMesage), False).ToLower)
        _fisIptal()
        If (Not IsSucces()) Then
            Hata(errorEnum)
            _fisIptal()
            If (Not IsSucces()) Then
                Hata(errorEnum, "DENEME 2")
                _fisIptal()
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Cancel command with process type A7; its result stays in RspMem for the caller's IsSucces.
    ''' </summary>
    Private Sub _fisIptal()
        _tranPrms.ReqTag = Tags.RcptCancel
        _tranPrms.ReqMem = Nothing
        _tranPrms.RspMem = Nothing
        _tranPrms.ReqMem.ProcessType = "A7"
        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
    End Sub

    ''' <summary>
    ''' True when the latest response's error number equals ERR_SUCCESS. It reads whatever the last
    ''' command left, so it belongs right after the send it checks.
    ''' </summary>
    Private Function IsSucces() As Boolean
        Return CInt_(_tranPrms.RspMem.InternalErrNum, 0) = CInt_(ECR_ERRORS.ERR_SUCCESS, 0)
    End Function

    ''' <summary>
    ''' Asks the register for its payment check. Unlike other commands, the response is given arrays
    ''' before sending: payment results and summaries sized MAX_NUM_PAYMENT, VAT totals sized
    ''' MAX_NUM_VAT_RATE.
    ''' </summary>
    Private Sub _CheckTahsilat()
        _tranPrms.ReqTag = Tags.PayChkTran
        _tranPrms.ReqMem = Nothing
        _tranPrms.RspMem = New Members() With {
            .CreditPaymentResult = New CreditPaymentResultTable(VFX_LIMIT.MAX_NUM_PAYMENT - 1) {},
            .VATGrpTotal = New VATGroupTotalTable(INDEX_DEFINITIONS.MAX_NUM_VAT_RATE - 1) {},
            .PaymentSummary = New PaymentSummaryTable(VFX_LIMIT.MAX_NUM_PAYMENT - 1) {}}
        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
    End Sub

    ''' <summary>
    ''' True when the register's receipt amount minus the sum of its payment summary amounts is
    ''' exactly zero. A sale with a meal voucher skips the check and counts as paid. A failed check
    ''' is retried once after two seconds, and a second failure gives False.
    ''' </summary>
    Private Function Subtotal() As Boolean
        If Pos_ekrani.Toplamlar.HasYemekCeki Then
            Return True
        End If
        _CheckTahsilat()
        If (Not IsSucces()) Then
            System.Threading.Thread.Sleep(2000)
            _CheckTahsilat()
            If (Not IsSucces()) Then
                Return False
            End If
        End If

        Dim yapilanTahsilatToplami As Decimal = 0
        ' Non-numeric amounts are skipped. Both sides are in the register's own units: an amount
        ' of 10000 with summaries 6000 and 4000 leaves 0 and gives True.
        For iTahsilat As Integer = 0 To _tranPrms.RspMem.PaymentSummryCnt - 1 Step 1
            'defani verifon yapıyor siftir olarakda döndürüyor yazar kasa
            ' ver ald Ondalikli hesap yaptığı için
            If (IsNumeric(_tranPrms.RspMem.PaymentSummary(iTahsilat).Amount)) Then
                yapilanTahsilatToplami += CDec_(_tranPrms.RspMem.PaymentSummary(iTahsilat).Amount, 0)
            End If

        Next
        Return (CDec_(_tranPrms.RspMem.Amount, 0) - yapilanTahsilatToplami) = 0
    End Function
    ''' <summary>
    ''' Reprints the last Z report in mode 03. On failure the user is asked whether the register
    ''' printed it anyway: No shows and returns the error text, Yes returns an empty string, as does
    ''' success. A failed connect also returns an empty string without sending.
    ''' </summary>
    Public Function RaporSonZCopya() As String
        If IsConnect("03") Then
            _tranPrms.ReqTag = Tags.PrnRprt
            _tranPrms.ReqMem = Nothing
            _tranPrms.RspMem = Nothing
            ' Report types go as three lowercase hex digits: a value of 10 would be sent as 00a.
            _tranPrms.ReqMem.ReportType = String.Format("{0:x3}", CInt_(ECR_RPRT_TYPS.ECR_COPY_LAST_Z_RPRT, 0))
            _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)

            If (Not IsSucces()) Then
                If (Not SorSoru("YAZARKASA_Z_RAPORUNU_CIKARDIMI", "DIKKAT", "", False, False, True, "EVET", "HAYIR", 0)) Then
                    Dim mesaj As String = EcrInterface.GetErrorExplain(Convert.ToInt32(_tranPrms.RspMem.InternalErrNum))
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, mesaj, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                    Return mesaj
                End If
            End If
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Prints a summary or detailed report for a date range in mode 03; a failure is only shown.
    ''' </summary>
    Public Sub RaporTarihAralikli(ByVal t1 As Date, ByVal t2 As Date, ByVal detayli As Boolean)
        If IsConnect("03") Then
            _tranPrms.ReqTag = Tags.PrnRprt
            _tranPrms.ReqMem = Nothing
            _tranPrms.RspMem = Nothing
            _tranPrms.ReqMem.StartDate = DateTimePickerDateString(t1)
            _tranPrms.ReqMem.EndDate = DateTimePickerDateString(t2)
            If (detayli) Then
                _tranPrms.ReqMem.ReportType =
                    String.Format("{0:x3}", CInt_(ECR_RPRT_TYPS.ECR_RPRT_DTAL_PRD, 0))
            Else
                _tranPrms.ReqMem.ReportType =
                    String.Format("{0:x3}", CInt_(ECR_RPRT_TYPS.ECR_RPRT_SMRY_PRD, 0))
            End If
            _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
            If (Not IsSucces()) Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, EcrInterface.GetErrorExplain(Convert.ToInt32(_tranPrms.RspMem.InternalErrNum)), "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            End If
        End If
        Return
    End Sub
    ''' <summary>
    ''' Prints an X report in mode 03 and returns the error text on failure, otherwise an empty
    ''' string.
    ''' </summary>
    Public Function RaporX() As String ' x raporu
        If IsConnect("03") Then
            _tranPrms.ReqTag = Tags.PrnRprt
            _tranPrms.ReqMem = Nothing
            _tranPrms.RspMem = Nothing
            _tranPrms.ReqMem.ReportType = String.Format("{0:x3}", CInt_(ECR_RPRT_TYPS.ECR_RPRT_X, 0))
            _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
            If (Not IsSucces()) Then
                Dim mesaj As String = EcrInterface.GetErrorExplain(Convert.ToInt32(_tranPrms.RspMem.InternalErrNum))
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, mesaj, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                Return mesaj
            End If
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Prints a Z report in mode 03. KasadanZRaporuAlindiPostanRaporAl runs when the register
    ''' succeeds, or when the user confirms the register printed the report despite the error;
    ''' declining shows and returns the error text.
    ''' </summary>
    Public Function RaporZ() As String
        If IsConnect("03") Then
            _tranPrms.ReqTag = Tags.PrnRprt
            _tranPrms.ReqMem = Nothing
            _tranPrms.RspMem = Nothing
            _tranPrms.ReqMem.ReportType =
                String.Format("{0:x3}", CInt_(ECR_RPRT_TYPS.ECR_RPRT_Z, 0))
            _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
            If (Not IsSucces()) Then
                If Sabitler.SorSoru("YAZARKASA_Z_RAPORUNU_CIKARDIMI", "DIKKAT", "", False, False, True, "EVET", "HAYIR", 0) Then
                    Sabitler.KasadanZRaporuAlindiPostanRaporAl()
                Else
                    Dim mesaj As String = EcrInterface.GetErrorExplain(Convert.ToInt32(_tranPrms.RspMem.InternalErrNum))
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, mesaj, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                    Return mesaj
                End If
            Else
                Sabitler.KasadanZRaporuAlindiPostanRaporAl()
            End If
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Prints a summary or detailed report for a Z number range. The numbers are zero-padded to the
    ''' ECR_Z_NO field width; with a width of 4, 12 becomes 0012.
    ''' </summary>
    Public Sub RaporZAralikli(ByVal z1 As Integer, ByVal z2 As Integer, ByVal detayli As Boolean)
        If IsConnect("03") Then
            _tranPrms.ReqTag = Tags.PrnRprt
            _tranPrms.ReqMem = Nothing
            _tranPrms.RspMem = Nothing
            If z1.ToString.Length > 0 AndAlso z2.ToString.Length > 0 Then
                _tranPrms.ReqMem.StartZNo = z1.ToString().PadLeft(CInt_(FIELD_WIDTH.ECR_Z_NO, 0), "0")
                _tranPrms.ReqMem.EndZNo = z2.ToString().PadLeft(CInt_(FIELD_WIDTH.ECR_Z_NO, 0), "0")
                If detayli Then
                    _tranPrms.ReqMem.ReportType =
                        String.Format("{0:x3}", CInt_(ECR_RPRT_TYPS.ECR_RPRT_DTAL_Z_RANGE, 0))
                Else
                    _tranPrms.ReqMem.ReportType =
                        String.Format("{0:x3}", CInt_(ECR_RPRT_TYPS.ECR_RPRT_SMRY_Z_RANGE, 0))
                End If
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.BOSGECILEMEZ, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                Return
            End If
            _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
            If (Not IsSucces()) Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, EcrInterface.GetErrorExplain(Convert.ToInt32(_tranPrms.RspMem.InternalErrNum)), "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            End If
        End If
        Return
    End Sub
    ''' <summary>
    ''' Opens the TCP link to the configured IP and port and then pairs with a PairReq. Any earlier
    ''' link is closed first, so this also serves as the reconnect for IsConnect, _ping, _echo,
    ''' ParaCekmecesiniAc and Hata. No network, an exception while opening, -1 and any other
    ''' non-success status each fail with their own text; with hatayiGoster False every failure
    ''' returns False silently.
    ''' </summary>
    Private Function _connect(Optional hatayiGoster As Boolean = True) As Boolean
        If My.Computer.Network.IsAvailable Then
            ' Library logging is switched on, under the name Logs, on every connect.
            _ei.SetLogStat(True, "Logs")
            Dim siOpenStat As Integer
            Dim myCommParams As New CommMedia With {
                .strServerAddr = YazarKasaUtil.Ip,
                .iServerPort = YazarKasaUtil.Port}

            Try
                _ei.COMM_Close()
                siOpenStat = _ei.COMM_Open(COMMTYPE.CT_TCPIP_CLIENT, myCommParams)
            Catch ex As Exception
                If hatayiGoster Then
                    Hata(ErrorEnum.CONNECT, "Kasa bağlantısı yok ve/veya IP/PORT yanlış,ex")
                End If
                Return False
            End Try

            If (siOpenStat = -1) Then
                If hatayiGoster Then
                    Hata(ErrorEnum.CONNECT, "Kasa bağlantısı yok ve/veya IP/PORT yanlış,-1")
                End If
                Return False
            ElseIf (siOpenStat <> CInt_(ECR_ERRORS.ERR_SUCCESS, 0)) Then
                If (hatayiGoster) Then
                    Hata(ErrorEnum.CONNECT, "Kasa bağlantısı yok ve/veya IP/PORT yanlış-h")
                End If
                Return False
            Else
                ' Pairing runs only after the link opened with success; its failure is reported as
                ' CONNECT_msgREQ_GMP3Pair.
                _tranPrms.ReqTag = Tags.PairReq
                _tranPrms.ReqMem = Nothing
                _tranPrms.RspMem = Nothing
                _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
                If (Not IsSucces()) Then
                    If hatayiGoster Then
                        Hata(ErrorEnum.CONNECT_msgREQ_GMP3Pair)
                    End If
                    Return False
                End If
                Return True
            End If
        Else
            If hatayiGoster Then
                Hata(ErrorEnum.KASA_YEREL_AGDA_YOK, "Bilgisayarınız ağa bağlı güzükmüyor " & vbNewLine & "Ağ bağnaltınızı kotrol ediniz")
            End If
            Return False
        End If
    End Function

    ''' <summary>
    ''' Status check before a receipt. A response without TranStatus counts as a lost link: a
    ''' reconnect's result is returned and the remaining checks are skipped. After a good status, a
    ''' CashierId of 255 leads to a cashier login and an EcrMode other than 02 to a mode switch. Any
    ''' exception shows a message and gives False.
    ''' </summary>
    Private Function _ping() As Boolean
        Try
            _tranPrms.ReqTag = Tags.ReqStatus
            _tranPrms.ReqMem = Nothing
            _tranPrms.RspMem = Nothing
            _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
            If IsNothing(_tranPrms.RspMem.TranStatus) Then
                Return _connect()
            End If

            ' A status of 3 or 4 makes it void the receipt on the register and ask for the status
            ' again, so the checks below read the new response.
            If CInt_(_tranPrms.RspMem.TranStatus, 0).In(3, 4) Then
                KasaFisiniIptalEt(ErrorEnum.FIS_STATUS)
                _tranPrms.ReqTag = Tags.ReqStatus
                _tranPrms.ReqMem = Nothing
                _tranPrms.RspMem = Nothing
                _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
            End If

            If (Not IsSucces()) Then
                Hata(ErrorEnum.PING, "Kasa ping edilemiyor / Kasayı kontrol ediniz")
                Return False
            End If
            If (_tranPrms.RspMem.CashierId = "255") Then
                If (Not _kasiyerGirisi()) Then
                    Return False
                End If
            End If
            If (_tranPrms.RspMem.EcrMode <> "02") Then
                If (Not _setMode()) Then
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "Kasa ping edilemiyor / Kasayı kontrol ediniz", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sends an echo carrying the library version, a trace number, the time and the pairing KCV,
    ''' then reads the status bits of the reply. A reply showing no pairing or no KCV leads to a
    ''' reconnect whose result is returned; a missing initialization is reported but still returns
    ''' True.
    ''' </summary>
    Private Function _echo() As Boolean
        _tranPrms.ReqTag = Tags.Echo
        _tranPrms.ReqMem = Nothing
        _tranPrms.RspMem = Nothing
        Dim _assembly = Reflection.Assembly.LoadFrom("PCPOSOKC.dll")
        Dim _fileVersionInfo() As String =
                _assembly.GetName.Version.ToString.Split(".")
        Dim verInfo As String
        verInfo = _fileVersionInfo(0) & _fileVersionInfo(1) &
            _fileVersionInfo(2) & _fileVersionInfo(3)

        ' The trace number is the pairing's sequence number padded to 6 digits, so 42 gives
        ' 000042. Date and time are cut from the yyyyMMddHHmmss text as yyMMdd and HHmmss.
        _tranPrms.ReqMem.groupDF02.TraceNo =
            _ei.GMP3Pair.TranSeqNo.ToString.PadLeft(6, "0")
        _tranPrms.ReqMem.groupDF02.TranDate =
            Date.Now.ToString("yyyyMMddHHmmss").Substring(2, 6)
        _tranPrms.ReqMem.groupDF02.TranTime =
            Date.Now.ToString("yyyyMMddHHmmss").Substring(8, 6)

        _tranPrms.ReqMem.groupDF6F.VersionInfo =
            verInfo.PadLeft(6, "0")

        _tranPrms.ReqMem.groupDF6F.Kcv =
            PCPOSOKC.Utils.ByteArrayToHexString(_ei.GMP3Pair.getKCV, _ei.GMP3Pair.getKCV.Length)

        _tranPrms.ReqMem.groupDF6F.status = "00000000"
        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)

        If (Not IsSucces()) Then
            Hata(ErrorEnum.ECHO)
            Return False
        End If

        Dim paired As Boolean = True
        Dim kcvAssigned As Boolean = True
        Dim initialized As Boolean = True
        ' The status is hex-decoded and read as bits, where BitArray bit 0 is the lowest bit of
        ' the first byte. A set bit 0 means not paired, bit 1 no KCV and bit 4 not initialized. An
        ' empty status leaves all three True.
        If (_tranPrms.RspMem.groupDF6F.status <> Nothing AndAlso Not String.IsNullOrWhiteSpace(_tranPrms.RspMem.groupDF6F.status)) Then
            Dim bits As New BitArray(PCPOSOKC.Utils.HexStr2ByteArr(_tranPrms.RspMem.groupDF6F.status))
            paired = Not CBool_(bits.[Get](0), False)
            kcvAssigned = Not CBool_(bits.[Get](1), False)
            initialized = Not CBool_(bits.[Get](4), False)
        End If
        If (Not paired OrElse Not kcvAssigned) Then
            Return _connect()
        Else
            If (Not initialized) Then
                Hata(ErrorEnum.ECHO, "Cihaz parametreleri yüklenmemiş")
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Turns a PairingStatus value into a caption for Hata; any other value gives Bilinmeyen durum.
    ''' </summary>
    Private Function _statusErrorToString(ByVal value As Integer) As String
        If (value = PairingStatus.ECR_AUTH_RCPT_CLOSED) Then
            Return "Fiş kapatıldı"
        ElseIf (value = PairingStatus.ECR_AUTH_RCPT_CANCELED) Then
            Return "Fiş iptal edildi"
        ElseIf (value = PairingStatus.ECR_AUTH_RCPT_OPEN) Then
            Return "Fiş açık"
        ElseIf (value = PairingStatus.PIN_ENTRY_WAITING) Then
            Return "Ödeme Bekleniyor"
        ElseIf (value = PairingStatus.ECR_AUTH_RCPT_NOT_FOUND) Then
            Return "Fiş bulunamadı"
        End If
        Return "Bilinmeyen durum"
    End Function

    ''' <summary>
    ''' Opens the cash drawer, reconnecting first when not paired. The reconnect's result is not
    ''' checked; a failed drawer command is reported through Hata.
    ''' </summary>
    Public Sub ParaCekmecesiniAc()
        If (Not _ei.GMP3Pair.isPaired) Then
            _connect()
        End If
        _tranPrms.ReqTag = PCPOSOKC.Tags.OpenCashDraw
        _tranPrms.ReqMem = Nothing
        _tranPrms.RspMem = Nothing

        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
        If (Not IsSucces()) Then
            Hata(ErrorEnum.CEKMECE_AC)
        End If
    End Sub

    ''' <summary>
    ''' Switches the register mode, 02 by default, with the fixed cashier credentials. Only a
    ''' success updates _ercMode, so after a failure IsConnect tries the switch again.
    ''' </summary>
    Private Function _setMode(Optional ercMode As String = "02") As Boolean  'ECR_MD_INTGRTD_MX 
        _tranPrms.ReqTag = PCPOSOKC.Tags.SetMode
        _tranPrms.ReqMem = Nothing
        _tranPrms.RspMem = Nothing

        _tranPrms.ReqMem.EcrMode = ercMode
        _tranPrms.ReqMem.CashierId = "00"
        _tranPrms.ReqMem.CashierPwd = "1234"

        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
        If (Not IsSucces()) Then
            Hata(ErrorEnum.MOD, "Kasa satış moduna alınamıyor")
            Return False
        End If
        _ercMode = ercMode
        Return True
    End Function
    ''' <summary>
    ''' Logs in the cashier with the same fixed credentials; used by _ping and by Hata's recovery.
    ''' </summary>
    Private Function _kasiyerGirisi() As Boolean
        _tranPrms.ReqTag = PCPOSOKC.Tags.CshrLogin
        _tranPrms.ReqMem = Nothing
        _tranPrms.RspMem = Nothing
        _tranPrms.ReqMem.CashierId = "00"
        _tranPrms.ReqMem.CashierPwd = "1234"

        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
        If (Not IsSucces()) Then
            Hata(ErrorEnum.KASIYER_GIRISI, "Kasiyer girişi yapılamıyor")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Uploads register settings in order: configuration flags, then departments with VAT groups
    ''' matched between the register's VAT list and the local STOK_VERGI table, then receipt header
    ''' lines. A failed flag setup is shown and the rest continues; a failed VAT read or mode switch
    ''' ends the upload without a message.
    ''' </summary>
    Public Sub KasaAyarlariYukle(Optional basliklar As ArrayList = Nothing)
        If Not IsConnect("02") Then
            Exit Sub
        End If

        Dim ecrConfig As ULong = 0
        _tranPrms.ReqTag = Tags.EcrSetups
        _tranPrms.ReqMem = Nothing
        _tranPrms.RspMem = Nothing

        ' The two flags are ORed into one 64-bit value and sent as 16 uppercase hex digits; flags
        ' of 1 and 4 would give 0000000000000005.
        ecrConfig = ecrConfig Or ECR_CFG_PRMS.ECR_CFG_DEP_QUIRK
        ecrConfig = ecrConfig Or ECR_CFG_PRMS.ECR_CFG_NEW_RECEIPT_IF_UNPAID_BAL

        _tranPrms.ReqMem.EcrConfig = String.Format("{0:X16}", ecrConfig)
        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
        If (Not IsSucces()) Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "ERC_CONFIG_AYARLANAMADI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, EcrInterface.GetErrorExplain(Convert.ToInt32(_tranPrms.RspMem.InternalErrNum)), "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
        End If


        _tranPrms.ReqTag = PCPOSOKC.Tags.VatRates
        _tranPrms.ReqMem = Nothing
        _tranPrms.RspMem = Nothing
        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)

        If (Not Convert.ToInt32(_tranPrms.RspMem.InternalErrNum) = CInt_(PCPOSOKC.ECR_ERRORS.ERR_SUCCESS, 0)) Then
            Exit Sub
        End If

        ' The VAT list is copied before the next command resets the response.
        Dim vatStr As String = _tranPrms.RspMem.VatRates
        ' The login's result is not checked; the mode switch below is.
        _tranPrms.ReqTag = PCPOSOKC.Tags.CshrLogin
        _tranPrms.ReqMem = Nothing
        _tranPrms.RspMem = Nothing
        _tranPrms.ReqMem.CashierId = "00"
        _tranPrms.ReqMem.CashierPwd = "1234"
        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)

        ' Mode 03 is set directly rather than through _setMode, so _ercMode keeps its earlier
        ' value.
        _tranPrms.ReqTag = PCPOSOKC.Tags.SetMode
        _tranPrms.ReqMem = Nothing
        _tranPrms.RspMem = Nothing
        _tranPrms.ReqMem.EcrMode = "03"
        _tranPrms.ReqMem.CashierId = "00"
        _tranPrms.ReqMem.CashierPwd = "1234"
        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
        If (Not IsSucces()) Then
            Exit Sub
        End If

        ' The VAT list is read as eight two-character rates, slots 0 to 7, and each rate maps to
        ' its first slot. With a list starting 00010818, 00 maps to 0, 01 to 1, 08 to 2 and 18 to
        ' 3.
        If Not String.IsNullOrWhiteSpace(vatStr) Then
            Dim hash As New Hashtable
            For i = 0 To 7
                Dim vatnum As String = Mid(vatStr, i * 2 + 1, 2)
                If (Not hash.Contains(vatnum)) Then
                    hash.Add(vatnum, i)
                End If
            Next

            Using rdt = Sabitler.DblLocal.GetDataTable("SELECT AD, KDV_PAREKENDE,KASA_DEPARTMAN_NO FROM STOK_VERGI ")
                If rdt.NotNothing Then
                    For i As Integer = 0 To rdt.Value.Rows.Count - 1
                        _tranPrms.ReqTag = Tags.ModifyDeps
                        _tranPrms.ReqMem = Nothing
                        _tranPrms.RspMem = Nothing
                        ' KASA_DEPARTMAN_NO is counted from 1 and sent from 0, unpadded: 3 gives
                        ' 2.
                        _tranPrms.ReqMem.DepartmentId = (CInt_(rdt.Value(i).Item("KASA_DEPARTMAN_NO"), 0) - 1).ToString
                        Dim vatValue As Integer = CInt_(rdt.Value(i).Item("KDV_PAREKENDE"), 0)
                        ' The retail rate becomes a 2-character key, so 8 gives "08" and 18 gives
                        ' "18". A rate missing from the register's list is reported and its
                        ' department is skipped.
                        Dim vatKey As String = Mid(vatValue.ToString, 1, 2).PadLeft(2, "0")
                        If Not hash.Contains(vatKey) Then
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "KDV oranı kasada tanımlı değil: " & vatKey & " " & rdt.Value(i).Item("AD").ToString, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                            Continue For
                        End If
                        ' The VAT group sent is the slot index found above; with the example list,
                        ' a rate of 18 sends group 3.
                        _tranPrms.ReqMem.VatGroup = hash(vatKey).ToString
                        _tranPrms.ReqMem.ItemName = rdt.Value(i).Item("AD").ToString
                        _tranPrms.ReqMem.Amount = "000000000000"
                        ' Each department gets a zero price and a limit of FisLimiti in cents as
                        ' 12 digits: 5000 gives 000000500000.
                        _tranPrms.ReqMem.DepLimitAmount = CInt_(YazarKasaUtil.FisLimiti * 100, 0).ToString.PadLeft(12, "0")

                        _tranPrms.ReqMem.UnitCode = "ADET"
                        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
                        If (Not IsSucces()) Then
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, EcrInterface.GetErrorExplain(Convert.ToInt32(_tranPrms.RspMem.InternalErrNum)), "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                            ' Error code 207 ends the whole upload; any other error only moves on
                            ' to the next department.
                            If Convert.ToInt32(_tranPrms.RspMem.InternalErrNum) = 207 Then
                                Exit Sub
                            End If
                        End If
                    Next
                End If
            End Using
        End If

        ' Header lines are numbered from 0 in list order, their letters repaired by
        ' _trCharReplace, and a blank line is sent as one space. Code 207 ends the upload here as
        ' well.
        Dim index As Integer = 0
        _tranPrms.ReqTag = Tags.WriteCstmHdr
        _tranPrms.ReqMem = Nothing
        _tranPrms.RspMem = Nothing
        If basliklar IsNot Nothing Then
            For Each baslik As String In basliklar
                _tranPrms.ReqMem.HeaderText = _trCharReplace(baslik)
                If String.IsNullOrWhiteSpace(_tranPrms.ReqMem.HeaderText) Then
                    _tranPrms.ReqMem.HeaderText = " "
                End If
                _tranPrms.ReqMem.LineNum = index.ToString
                index += 1
                _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
                If (Not IsSucces()) Then
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, EcrInterface.GetErrorExplain(Convert.ToInt32(_tranPrms.RspMem.InternalErrNum)), "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                    If Convert.ToInt32(_tranPrms.RspMem.InternalErrNum) = 207 Then
                        Exit Sub
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Both operators short-circuit: when the link is already paired no connect happens, a failed
    ''' connect sends no SetMode, and a matching mode sends nothing.
    ''' </summary>
    Public Function IsConnect(Optional ercMode As String = "02") As Boolean
        Return (Me._ei.GMP3Pair.isPaired OrElse Me._connect()) AndAlso (_ercMode = ercMode OrElse Me._setMode(ercMode))
    End Function

    ''' <summary>
    ''' Checks pairing only, reconnecting when needed, without any mode check or switch.
    ''' </summary>
    Public Function IsConnectGmp3() As Boolean
        Return (Me._ei.GMP3Pair.isPaired OrElse Me._connect())
    End Function

    ''' <summary>
    ''' Replaces each of six characters with the Turkish letter at the same position in the second
    ''' array, so ý becomes ı and Ð becomes Ğ.
    ''' </summary>
    Private Function _trCharReplace(ByVal str As String) As String
        Dim ExcludeLetters As Char() = {"ð", "þ", "ý", "Þ", "Ý", "Ð"}
        Dim IncludeLetters As Char() = {"ğ", "ş", "ı", "Ş", "İ", "Ğ"}
        For i As Integer = 0 To ExcludeLetters.Length - 1
            str = str.Replace(ExcludeLetters(i), IncludeLetters(i))
        Next

        Return str

    End Function

    ''' <summary>
    ''' ReqTag selects the command, ReqMem carries its fields and RspMem receives the reply from
    ''' SendCmd2ECR; one instance, _tranPrms, serves every method.
    ''' </summary>
    Private Structure TranParams
        Dim ReqTag As PCPOSOKC.Tags
        Dim ReqMem As PCPOSOKC.Members
        Dim RspMem As PCPOSOKC.Members
    End Structure

End Class
