Imports System.ServiceModel.Channels
Imports DevExpress.XtraTreeList.Columns
Imports Newtonsoft.Json
Imports PCPOSOKC
Imports P_POS.Mesajci
Imports Utility

''' <summary>
''' Drives a network-connected fiscal register through the PCPOSOKC EcrInterface to print sale
''' documents, take their payments, and run reports and setup. Fis is the main path: it checks the
''' connection and mode, pings, opens the document, sends item lines in batches (or as department
''' totals), sends the subtotal discount, sends one payment command per collection, checks the
''' register's total against the payments, closes the receipt, opens the drawer and records the
''' register numbers locally. Every command goes through the single _tranPrms field: a helper sets
''' ReqTag, clears ReqMem and RspMem, fills request fields and calls SendCmd2ECR, and IsSucces then
''' reads the response, so any response value must be read before the next command is prepared.
''' Failures go through Hata, which logs, shows a dialog and may send its own recovery commands, and
''' voids go through KasaFisiniIptalEt. The class is a lazily created singleton reached through
''' GetInstance.
''' </summary>
Public Class VerifonMxMain
    ''' <summary>
    ''' Bank payment details collected after a card payment; Fis serializes one to JSON and stores
    ''' it in the MX_BANKA column of the local sale row.
    ''' </summary>
    Public Class BankaBilgileri
        Public ReceiptNum As Integer
        Public ReferenceNumber As String
        Public AuthCode As String
        Public ZNum As Integer
        Public MerchantId As String
    End Class


    ''' <summary>
    ''' Names the step that failed; Hata passes its ToString text to HataYaz.Log as the log
    ''' category.
    ''' </summary>
    Enum ErrorEnum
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
    ''' Only one instance lives in _tranPrms, so each command replaces the request and response of
    ''' the previous one.
    ''' </summary>
    Private Structure TranParams
        Public ReqTag As Tags                 'Request Tag
        Public ReqMem As PCPOSOKC.Members       'Request Members
        Public RspMem As PCPOSOKC.Members       'Response Members
    End Structure

    ''' <summary>
    ''' Single connection object to the register; _connect closes and reopens its channel, and every
    ''' command goes through its SendCmd2ECR.
    ''' </summary>
    Private ReadOnly _ei As New PCPOSOKC.EcrInterface        'OKC.dll yi crate ediyorum
    ''' <summary>
    ''' Shared scratch for all commands; callers read response values (receipt number, Z number,
    ''' acquirer id) straight after the command that produced them, before another helper resets it.
    ''' </summary>
    Dim _tranPrms As New TranParams
    ''' <summary>
    ''' Last mode passed to _setMode; IsConnect compares against it to avoid re-sending the mode
    ''' command. It starts as Nothing, so the first IsConnect always sends one.
    ''' </summary>
    Dim _ercMode As String
    ''' <summary>
    ''' Reports a failed command from the last response. When the response carries an internal error
    ''' number, the library turns it into text, some numbers trigger a recovery command before the
    ''' dialog, and the number and text are logged under the nerden name. Without a response error
    ''' number, only the ek text is logged and shown, and nothing happens when ek is empty.
    ''' </summary>
    Private Sub Hata(nerden As ErrorEnum, Optional ek As String = "", Optional statusError As Integer = 0)
        If IsNothing(_tranPrms.RspMem) = False AndAlso IsNothing(_tranPrms.RspMem.InternalErrNum) = False Then
            ' Captured before any recovery call below, because those calls reset _tranPrms and
            ' would replace the response being reported.
            Dim ii As Integer = Convert.ToInt32(_tranPrms.RspMem.InternalErrNum)

            Dim explain As String = ""

            explain = PCPOSOKC.EcrInterface.GetErrorExplain(Convert.ToInt32(ii)).ToString
            ' The first matching branch wins; ek and statusError are only used when the error
            ' number is zero.
            If ii = -15 Then
                _showMessage("İlk eşleştirme servis modundan yapılmalı<br>" & explain, "D İ K K A T")
            ElseIf ii = 9 Or ii = 219 Then 'KASIYER YOK
                _kasiyerGirisi()
                _showMessage(explain, "Yeniden deneyin")
            ElseIf ii = 10 Then
                ' _setMode also updates _ercMode, so the next IsConnect sees mode "02" as current.
                _setMode("02")
                _showMessage(explain, "Yeniden deneyin")
            ElseIf ii = 201 Then
                ' The echo handshake may itself reconnect, depending on the status bits it reads.
                _echo()
                _showMessage(explain, "Yeniden deneyin")
            ElseIf ii = 207 Then
                ' The waiting message is closed so the modal fiscal reports form can take focus,
                ' then reopened for the caller's flow.
                BekleyiciMessageClose()
                Using F_MALI_RAPORLARFORMU
                    F_MALI_RAPORLARFORMU.ShowDialog()
                End Using
                BekleyiciMessageOpen()
            ElseIf ii = 251 Then
                ' Reconnects and re-pairs through _connect before asking for a retry.
                _connect()
                _showMessage(explain, "Yeniden deneyin")
            ElseIf ii <> 0 Then
                _showMessage(explain, "D İ K K A T")
            ElseIf ek.ExNotEmpty Then
                _showMessage(explain, ek)
            ElseIf statusError <> 0 Then
                _showMessage(explain, _statusErrorToString(statusError))
            End If
            ' Zero error numbers are never logged, even when a dialog was shown.
            If ii <> 0 Then
                HataYaz.Log(ii & vbCrLf & explain & vbCrLf & ek.Trim, nerden.ToString)
            End If
        Else
            ' Path taken when there is no response or no error number, e.g. after a connection
            ' failure before any command was sent.
            If ek.ExNotEmpty Then
                HataYaz.Log(ek.Trim, nerden.ToString)
                _showMessage(ek, ek)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Blocking dialog; the flow only continues once the user closes it.
    ''' </summary>
    Private Shared Sub _showMessage(mesage As String, Optional caption As String = "D İ K K A T")
        Using a As New BilgilendirFrm
            a.baslikLabel.Text = caption
            a.metinLabel.Text = mesage
            a.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Lazy(Of T) in its default mode builds the instance once, even under concurrent first access,
    ''' and the private constructor keeps it the only one. The instance does not serialize calls, so
    ''' commands from two threads would overwrite each other's _tranPrms.
    ''' </summary>
    Private Shared ReadOnly Lazy As Lazy(Of VerifonMxMain) = New Lazy(Of VerifonMxMain)(Function() New VerifonMxMain())
    Public Shared ReadOnly Property GetInstance() As VerifonMxMain
        Get
            Return Lazy.Value
        End Get
    End Property
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Returns True only when the receipt was closed after a matching subtotal or, for a cancelled
    ''' document, after the void was attempted. Any exception returns False, and the Finally
    ''' re-enables the POS screen and closes the waiting message on every path.
    ''' </summary>
    Public Function Fis(belgeBilgi As BelgeTipi) As Boolean
        Dim fisAcik As Boolean = False
        Try
            Dim iadeyeAl As Boolean = False
            Dim indirimTamamlandumu As Boolean = False
            Dim siparisveren As String = String.Empty
            BekleyiciMessageOpen()
            Pos_ekrani.Enabled = False
            ' Both must hold: IsConnect pairs and sets mode "02", then _ping handles any open
            ' receipt, missing cashier or wrong mode.
            If IsConnect("02") = False OrElse _ping() = False Then
                Return False
            End If
            ' A rejected begin command has already been reported by _fisiBaslat.
            If _fisiBaslat(belgeBilgi) = False Then Return False
            fisAcik = True
            ' Read right after the begin command, because the next command overwrites RspMem; both
            ' numbers are saved to the local row at the end.
            Dim fisNumarasi As Integer = CInt_(_tranPrms.RspMem.ReceiptNum, 0)  'fiş numarası
            Dim zNumarasi As Integer = CInt_(_tranPrms.RspMem.ZNum, 0)      'z numarası
            Dim indirimToplami As Decimal = 0
            Dim puanToplami As Decimal = Pos_ekrani.Toplamlar.GetPuanTotal
            Dim hediyeCekiToplami As Decimal = Pos_ekrani.Toplamlar.GetHediyeCekiTotal
            ' By default up to 199 item lines are allowed, sent 39 at a time. With barcode
            ' printing, each item is preceded by a free-text command, so only 99 lines are allowed
            ' and each batch carries a single item.
            Dim satirLimiti As Integer = 199
            Dim tekSeferdeKacUrun As Integer = 39
            If YazarKasaUtil.BarkodYazdir Then
                satirLimiti = 99
                tekSeferdeKacUrun = 1
            End If
            ' Subtotal discount = customer discount + register discount total + indirimToplami +
            ' points, with indirimToplami still 0 at this point; e.g. 5 + 2 + 0 + 3 gives 10,
            ' later sent as "000000001000".
            Dim altToplamIndirimTutari As Decimal = Pos_ekrani.Toplamlar.CariIndirimTutari + Pos_ekrani.Toplamlar.YazarkasaIcinIndirimToplami + indirimToplami + puanToplami
            Dim satirEksiSatislar As Decimal = 0
            Dim altIndirimTutari As Decimal = altToplamIndirimTutari + satirEksiSatislar
            ' Line-by-line mode is used only when continuous department selling is off and the
            ' panel holds no more lines than the limit; otherwise lines are summed per department,
            ' e.g. 250 lines against the 199 limit go by department.
            If YazarKasaUtil.DevamliDepartmanSat = False AndAlso
                    Pos_ekrani.urunlerPanel.Controls.Count <= satirLimiti Then
                If _urunSatirlariniEkle(indirimToplami, tekSeferdeKacUrun) = False Then
                    Return False
                End If

                If _altindirimleriEkle(altIndirimTutari + indirimToplami) = False Then
                    Return False
                End If
            Else
                ' Set for the department path and passed on to YazarKasaBelgesiniBitir.
                indirimTamamlandumu = True
                If _urunSatirlariniDepartmanOlarakEkle() = False Then
                    Return False
                End If

                If _altindirimleriEkle(altIndirimTutari) = False Then
                    Return False
                End If
            End If

            ' Set once a gift voucher payment was sent; it changes the footer text built later.
            Dim hediyeceki As Boolean = False
            ' A cancelled document is still opened and filled before it is voided, and the method
            ' returns before any payment or local save.
            If belgeBilgi.Iptal Then
                KasaFisiniIptalEtFisIptalden()

                Return True
            End If

            ' Payments are sent in collection order, each on a freshly reset request. Points-card
            ' entries, exempt entries and entries without a positive amount are skipped.
            For Each t As Tahsilat In Pos_ekrani.Toplamlar.Tahsilatlar
                _newPaymentTran()
                If t.KartId <> Sabitler.PuanKartId Then
                    If t.Muafiyet = False Then
                        If t.Alacak > 0 Then
                            ' Dispatch by KartId: the user's cash box goes to cash, 119 to
                            ' _hediyeCeki, -1 to the expense-slip payment, and anything below -1
                            ' to meal voucher. Any other id goes to a bank sale, or to a bank
                            ' refund when the document is an expense slip.
                            If t.KartId = Sabitler.KullaniciKasasi Then
                                If _nakit(belgeBilgi, t) = False Then
                                    Return False
                                End If
                            ElseIf t.KartId = 119 Then
                                If _hediyeCeki(belgeBilgi, t) = False Then
                                    Return False
                                End If

                                hediyeceki = True
                            ElseIf t.KartId = -1 Then 'GIDER_PUSULASI
                                If _giderPusulasi(belgeBilgi, t) = False Then
                                    Return False
                                End If
                            Else
                                If t.KartId < -1 Then
                                    If t.Muafiyet = False Then
                                        If _yemekCeki(belgeBilgi, t) = False Then
                                            Return False
                                        End If
                                    End If
                                Else
                                    If belgeBilgi.Tipi <> BelgeTipi.Tip.GIDER_PUSULASI Then
                                        If _banka(t) = False Then
                                            Return False
                                        End If
                                        ' Acquirer id from the bank response; GetBankaBilsisi
                                        ' reads the same response, so both run before the next
                                        ' command resets it.
                                        Dim authCode As Integer = CInt_(_tranPrms.RspMem.AcquirerId, 0)
                                        siparisveren = GetBankaBilsisi(fisNumarasi, zNumarasi)
                                        If authCode > 0 Then
                                            ' Maps the acquirer id to a local bank; when that is a
                                            ' different bank than the one picked, the collection
                                            ' is relabelled so later steps see the bank that
                                            ' processed the card.
                                            Dim bankaId As AdId = YazarKasaUtil.GetAQToId(authCode)
                                            If bankaId.Id > 0 AndAlso bankaId.Id <> t.KartId Then
                                                t.KartId = bankaId.Id
                                                t.Ad = bankaId.Ad
                                            End If
                                        End If
                                    Else
                                        If _bankaIade(t, iadeyeAl) = False Then
                                            Return False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next
            ' Closing only proceeds when the register reports no balance left; otherwise the open
            ' receipt is voided with "SubTotal" as its printed note.
            If Subtotal() Then
                Dim ekstra As String = String.Empty
                _newReceiptEndTran()
                ' Footer text is built as "Puan:<points>", then " H.Çeki:<voucher>", then "
                ' Çağrıno:<call number>", each only when it applies.
                If puanToplami > 0 Then
                    ekstra = "Puan:" & YuvarlaSatir(puanToplami).ToString()
                End If
                If hediyeCekiToplami > 0 Then
                    ekstra &= " H.Çeki:" & YuvarlaSatir(hediyeCekiToplami).ToString()
                End If
                If Sabitler.TahsilattanSonraKasayaYaz Then
                    ekstra &= " " & "Çağrıno:" & belgeBilgi.GunNo
                End If
                ' A gift voucher payment replaces any text built above instead of appending to it.
                If hediyeceki Then
                    If belgeBilgi.Tipi = BelgeTipi.Tip.GIDER_PUSULASI Then
                        ' Coupon number: the last 10 characters of Pos_ekrani.Id, read as a long
                        ' and grouped by the "### ###" format. An Id shorter than 10 characters
                        ' throws, and the outer Catch returns False.
                        ekstra = " Kupon No : " & Format(Clng_(Pos_ekrani.Id.ToString.Substring(Pos_ekrani.Id.ToString.Length - 10), 0), "### ###")
                    Else
                        ekstra = " Kupon Tahsilatı"
                    End If

                End If
                If String.IsNullOrWhiteSpace(ekstra) = False Then
                    ' Free-text field layout: "0501", then the text length as two lowercase hex
                    ' digits, then the ISO-8859-9 bytes as hex; e.g. a 20-character text starts
                    ' with "050114".
                    _tranPrms.ReqMem.FreeText = "0501" & String.Format("{0:x2}", ekstra.Length)
                    Dim arr = PCPOSOKC.Utils.GetByteArrayISO_8859_9(ekstra)
                    _tranPrms.ReqMem.FreeText &= PCPOSOKC.Utils.ByteArrayToHexString(arr, arr.Length)
                End If

                _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
                If IsSucces() = False Then
                    Hata(ErrorEnum.FIS_BITIR)
                    Return False
                End If
                fisAcik = False

                ' The drawer opens once the closing command has been accepted.
                ParaCekmecesiniAc()
                ' Marks the local row as written to the register and stores the reference number,
                ' Z number, receipt number and the bank JSON cut to 199 characters, with single
                ' quotes doubled for the SQL literal.
                Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET KASA_LOG = 1 ,REFNUMBER=" & Pos_ekrani.Refnumber & ",KASA_Z=" & zNumarasi & ",KASA_FIS=" & fisNumarasi & ",MX_BANKA='" & Mid(siparisveren, 1, 199).Replace("'", "''") & "' WHERE ID =" & Pos_ekrani.Id.ToString, True)
                Pos_ekrani.YazarKasaBelgesiniBitir(belgeBilgi, indirimTamamlandumu, Nothing, DateTime.MinValue)
                ' After a bank refund, the register is switched to mode "03" once the document is
                ' finished.
                If iadeyeAl Then
                    _setMode("03")
                End If

                Return True
            Else
                KasaFisiniIptalEt(ErrorEnum.SUB_TOTAL, "SubTotal")
                Return False
            End If
        Catch ex As Exception
            ' The exception is logged and shown, an open receipt is voided, and the caller sees False.
            HataYaz.Log(ex.ToString, ErrorEnum.FIS_BITIR.ToString)
            If fisAcik Then
                Try
                    KasaFisiniIptalEt(ErrorEnum.FIS_BITIR, "Iptal")
                Catch ex2 As Exception
                    HataYaz.Log(ex2.ToString, ErrorEnum.FIS_BITIR.ToString)
                End Try
            End If
            _showMessage(ex.Message)
            Return False
        Finally
            Pos_ekrani.Enabled = True
            BekleyiciMessageClose()
        End Try
    End Function

    ''' <summary>
    ''' Prepares the shared request for the closing command that Fis sends after the subtotal check;
    ''' the caller then fills FreeText.
    ''' </summary>
    Private Sub _newReceiptEndTran()
        _tranPrms.ReqTag = 17
        _tranPrms.ReqMem = Nothing
        _tranPrms.RspMem = Nothing
    End Sub
    ''' <summary>
    ''' Text for the error in the current response; it reads RspMem, so call it before another
    ''' command replaces the response.
    ''' </summary>
    Private Function _errorMesage() As String
        Return PCPOSOKC.EcrInterface.GetErrorExplain(Convert.ToInt32(_tranPrms.RspMem.InternalErrNum)).ToString
    End Function
    ''' <summary>
    ''' Sends a refund card payment for the collection amount and sets iadeModunaAl on success, so
    ''' that Fis changes the mode afterwards. On failure the user picks retry, which repeats the
    ''' whole method, or cancel, which reports the error, voids the receipt and returns False.
    ''' </summary>
    Private Function _bankaIade(t As Tahsilat, ByRef iadeModunaAl As Boolean) As Boolean
        _tranPrms.ReqMem.PaymentType = "10"
        _tranPrms.ReqMem.ProcessType = "50"
        _tranPrms.ReqMem.CurrIndex = "00"
        ' Amount in hundredths as 12 digits: 85.40 becomes 8540, then "000000008540". Mid keeps
        ' only the first 12 characters of a longer number.
        Dim tams As String = Mid((CInt_(t.Alacak * 100, 0)).ToString, 1, 12).PadLeft(12, "0"c)
        _tranPrms.ReqMem.Amount = tams
        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
        If IsSucces() = False Then
            If SorSoru(_errorMesage, "DIKKAT", "", False, False, True, "YENIDEN_DENE", "KASA_FISINI_IPTAL_ET", 0, False) = False Then
                Hata(ErrorEnum.BANKA_IADE)
                KasaFisiniIptalEt(ErrorEnum.BANKA_IADE)
                Return False
            Else
                ' Recursive retry; these payment methods never set ReqTag, so it keeps the payment
                ' tag set by _newPaymentTran in Fis.
                Return _bankaIade(t, iadeModunaAl)
            End If
        Else
            iadeModunaAl = True
        End If

        Return True
    End Function
    ''' <summary>
    ''' Card sale payment for the collection amount. PaymentType depends on whether the bank
    ''' application is installed, and ProcessType is cleared so that no process flag is sent. Retry
    ''' and cancel follow the same pattern as _bankaIade.
    ''' </summary>
    Private Function _banka(t As Tahsilat) As Boolean
        _tranPrms.ReqMem.CurrIndex = "00"
        Dim tams As String = Mid((CInt_(t.Alacak * 100, 0)).ToString, 1, 12).PadLeft(12, "0"c)
        _tranPrms.ReqMem.Amount = tams
        _tranPrms.ReqMem.ProcessType = Nothing
        _tranPrms.ReqMem.PaymentType = If(YazarKasaUtil.BankaUygulamasiYuklu, "02", "10")
        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
        If IsSucces() = False Then
            If SorSoru(_errorMesage, "DIKKAT", "", False, False, True, "YENIDEN_DENE", "KASA_FISINI_IPTAL_ET", 0, False) = False Then
                Hata(ErrorEnum.BANKA)
                KasaFisiniIptalEt(ErrorEnum.BANKA)
                Return False
            Else
                Return _banka(t)
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Meal voucher payment. The voucher payment type "05" is used only when the register's voucher
    ''' application is installed and this voucher kind is marked installed; otherwise "07" is sent.
    ''' </summary>
    Private Function _yemekCeki(belgeBilgi As BelgeTipi, t As Tahsilat) As Boolean
        If YazarKasaUtil.YemekCekiUygulamasiYuklu Then
            ' Vouchers are stored under negative card ids, and negating one gives the
            ' YemekCekiInfo key, e.g. KartId -3 reads entry 3.
            If YemekCekiInfo(t.KartId * -1).Yuklumu Then
                _tranPrms.ReqMem.PaymentType = "05"
            Else
                _tranPrms.ReqMem.PaymentType = "07"
            End If
        Else
            _tranPrms.ReqMem.PaymentType = "07"
        End If

        If belgeBilgi.Tipi = BelgeTipi.Tip.GIDER_PUSULASI Then
            _tranPrms.ReqMem.ProcessType = "50"
        Else
            _tranPrms.ReqMem.ProcessType = Nothing
        End If

        _tranPrms.ReqMem.CurrIndex = "00"
        ' The larger of tendered money and amount owed is sent, e.g. Para 100 against Alacak 85.40
        ' sends "000000010000".
        If belgeBilgi.Para > t.Alacak Then
            Dim tams As String = Mid((CInt_(belgeBilgi.Para * 100, 0)).ToString, 1, 12).PadLeft(12, "0"c)
            _tranPrms.ReqMem.Amount = tams
        Else
            Dim tams As String = Mid((CInt_(t.Alacak * 100, 0)).ToString, 1, 12).PadLeft(12, "0"c)
            _tranPrms.ReqMem.Amount = tams
        End If
        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
        If IsSucces() = False Then
            If SorSoru(_errorMesage, "DIKKAT", "", False, False, True, "YENIDEN_DENE", "KASA_FISINI_IPTAL_ET", 0, False) = False Then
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
    ''' Expense-slip payment with its own payment type; amount selection and the retry/cancel
    ''' pattern match _nakit.
    ''' </summary>
    Private Function _giderPusulasi(belgeBilgi As BelgeTipi, t As Tahsilat) As Boolean
        _tranPrms.ReqMem.PaymentType = "09"
        If belgeBilgi.Tipi = BelgeTipi.Tip.GIDER_PUSULASI Then
            _tranPrms.ReqMem.ProcessType = "50"
        Else
            _tranPrms.ReqMem.ProcessType = Nothing
        End If
        _tranPrms.ReqMem.CurrIndex = "00"
        If belgeBilgi.Para > t.Alacak Then
            Dim tams As String = Mid((CInt_(belgeBilgi.Para * 100, 0)).ToString, 1, 12).PadLeft(12, "0"c)
            _tranPrms.ReqMem.Amount = tams
        Else
            Dim tams As String = Mid((CInt_(t.Alacak * 100, 0)).ToString, 1, 12).PadLeft(12, "0"c)
            _tranPrms.ReqMem.Amount = tams
        End If
        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
        If IsSucces() = False Then
            If SorSoru(_errorMesage, "DIKKAT", "", False, False, True, "YENIDEN_DENE", "KASA_FISINI_IPTAL_ET", 0, False) = False Then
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
    ''' Cash payment. ProcessType "50" is added only for expense slips, and the tendered money is
    ''' sent when it exceeds the amount owed.
    ''' </summary>
    Private Function _nakit(belgeBilgi As BelgeTipi, t As Tahsilat) As Boolean
        _tranPrms.ReqMem.PaymentType = "01"
        If belgeBilgi.Tipi = BelgeTipi.Tip.GIDER_PUSULASI Then
            _tranPrms.ReqMem.ProcessType = "50"
        Else
            _tranPrms.ReqMem.ProcessType = Nothing
        End If

        _tranPrms.ReqMem.CurrIndex = "00"
        If belgeBilgi.Para > t.Alacak Then
            Dim tams As String = Mid((CInt_(belgeBilgi.Para * 100, 0)).ToString, 1, 12).PadLeft(12, "0"c)
            _tranPrms.ReqMem.Amount = tams
        Else
            Dim tams As String = Mid((CInt_(t.Alacak * 100, 0)).ToString, 1, 12).PadLeft(12, "0"c)
            _tranPrms.ReqMem.Amount = tams
        End If
        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
        If IsSucces() = False Then
            If SorSoru(_errorMesage, "DIKKAT", "", False, False, True, "YENIDEN_DENE", "KASA_FISINI_IPTAL_ET", 0, False) = False Then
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
    ''' Gift voucher collection sent with the same payment type as cash; it differs from _nakit in
    ''' being reached from KartId 119, which lets Fis mark the footer.
    ''' </summary>
    Private Function _hediyeCeki(belgeBilgi As BelgeTipi, t As Tahsilat) As Boolean
        _tranPrms.ReqMem.PaymentType = "01"
        If belgeBilgi.Tipi = BelgeTipi.Tip.GIDER_PUSULASI Then
            _tranPrms.ReqMem.ProcessType = "50"
        Else
            _tranPrms.ReqMem.ProcessType = Nothing
        End If

        _tranPrms.ReqMem.CurrIndex = "00"
        If belgeBilgi.Para > t.Alacak Then
            Dim tams As String = Mid((CInt_(belgeBilgi.Para * 100, 0)).ToString, 1, 12).PadLeft(12, "0"c)
            _tranPrms.ReqMem.Amount = tams
        Else
            Dim tams As String = Mid((CInt_(t.Alacak * 100, 0)).ToString, 1, 12).PadLeft(12, "0"c)
            _tranPrms.ReqMem.Amount = tams
        End If
        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
        If IsSucces() = False Then
            If SorSoru(_errorMesage, "DIKKAT", "", False, False, True, "YENIDEN_DENE", "KASA_FISINI_IPTAL_ET", 0, False) = False Then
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
    ''' Prepares the shared request for the begin-document command used by _fisiBaslat.
    ''' </summary>
    Private Sub _newRcptBeginTran()
        _tranPrms.ReqTag = 15
        _tranPrms.ReqMem = Nothing
        _tranPrms.RspMem = Nothing
    End Sub
    ''' <summary>
    ''' Called once per collection in Fis, so each payment starts from an empty request while
    ''' keeping the payment tag for retries.
    ''' </summary>
    Private Sub _newPaymentTran()
        _tranPrms.ReqTag = 23
        _tranPrms.ReqMem = Nothing
        _tranPrms.RspMem = Nothing
    End Sub
    ''' <summary>
    ''' Resets the request and allocates the batch array; its upper bound is the library's item
    ''' count minus one, so it holds exactly that many items. Every batch sender must call this
    ''' before filling BatchTranItems.
    ''' </summary>
    Private Sub _newBatchTran()
        _tranPrms.ReqTag = 57
        _tranPrms.ReqMem = Nothing
        _tranPrms.RspMem = Nothing
        _tranPrms.ReqMem.BatchTranItems = New PCPOSOKC.BatchTranItem(CInt_(PCPOSOKC.DATA_LEN.EDT_BATCH_ITEM_CNT_ECR, 0) - 1) {}
    End Sub
    ''' <summary>
    ''' Opens a document of the requested type; each case fills the document type, serial number and
    ''' tax id as needed. An 11-character tax number goes to Tckn and any other length to Vkn.
    ''' Returns False without sending anything when a paper invoice or waybill number is shorter
    ''' than 7 characters, and through Hata when the register rejects the command.
    ''' </summary>
    Private Function _fisiBaslat(belgeBilgi As BelgeTipi) As Boolean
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
                ' FaturaYazilacakMi is set True for FATURA and E_ARSIV_KAGIT, False for E_FATURA,
                ' E_ARSIV_ELEKTRONIK and the e-waybill types, and left unchanged for the other
                ' types.
                belgeBilgi.FaturaYazilacakMi = False
            Case BelgeTipi.Tip.FATURA
                If belgeBilgi.FisNumarasi.Length < 7 Then
                    Using msj As New BilgilendirFrm
                        msj.baslikLabel.Text = "D İ K K A T "
                        msj.metinLabel.Text = "Belge numarası en az 7 karektet olmalı ."
                        msj.ShowDialog()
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
                    Using msj As New BilgilendirFrm
                        msj.baslikLabel.Text = "D İ K K A T "
                        msj.metinLabel.Text = "Belge numarası en az 7 karektet olmalı ."
                        msj.ShowDialog()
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
            Case BelgeTipi.Tip.E_IRSALIYE, BelgeTipi.Tip.E_IRSALIYE_ARSIV
                _tranPrms.ReqMem.DocumentType = "10"
                _tranPrms.ReqMem.Irsaliye = "0"
                _tranPrms.ReqMem.BillSerialNo = "0000001"
                If belgeBilgi.VergiNumarasi.Length = 11 Then
                    _tranPrms.ReqMem.Tckn = belgeBilgi.VergiNumarasi
                Else
                    _tranPrms.ReqMem.Vkn = belgeBilgi.VergiNumarasi
                End If
                belgeBilgi.FaturaYazilacakMi = False
            Case BelgeTipi.Tip.PAREKEDE_FIS
                ' When the totals hold a meal voucher, a retail receipt becomes document type
                ' "05", titled with the voucher name.
                Dim ycLabel As String = Pos_ekrani.Toplamlar.GetYemekCekiName.Trim
                If ycLabel.ExNotEmpty Then
                    _tranPrms.ReqMem.DocumentType = "05"
                    _tranPrms.ReqMem.Title = ycLabel
                Else
                    _tranPrms.ReqMem.DocumentType = "00"
                End If
            Case BelgeTipi.Tip.GIDER_PUSULASI
                _tranPrms.ReqMem.DocumentType = "0B"
                _tranPrms.ReqMem.BillSerialNo = belgeBilgi.FisNumarasi
        End Select

        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
        If IsSucces() = False Then
            Hata(ErrorEnum.FIS_BASLAT)
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' Sends the sale lines in batches of tekSeferdeKacUrun items. Lines with negative totals are
    ''' not sent; their absolute values are added to the ByRef argument instead, e.g. -5 and -2.5
    ''' add 7.5. Returns False through Hata when a batch is rejected.
    ''' </summary>
    Private Function _urunSatirlariniEkle(ByRef satirEksiSatislar As Decimal, tekSeferdeKacUrun As Integer) As Boolean
        Dim index As Integer = 0
        _newBatchTran()
        For Each c As Satir In Pos_ekrani.urunlerPanel.Controls
            ' Unit price = price × multiplier + (extras + bundled items) ÷ quantity, rounded; the
            ' next line keeps the unrounded value to detect prices that do not round cleanly.
            Dim satirBirimFiyatı As Decimal = YuvarlaSatir((c.Fiyat * c.FiyatCarpani) + ((c.UruneklerininTutari + c.BirliketeSatilanlatTutari) / c.Miktar))
            Dim satirBirimFiyatıSifir As Decimal = ((c.Fiyat * c.FiyatCarpani) + ((c.UruneklerininTutari + c.BirliketeSatilanlatTutari) / c.Miktar))

            ' Departments are numbered from 1 locally and sent zero-based as two digits:
            ' department 3 becomes "02".
            Dim departmanSearialNo As String = Mid((c.Departman - 1).ToString, 1, 2).PadLeft(2, "0"c)
            Dim bitrimFisdeYazicakAd As String = Mid((c.AdLabel), 1, 18)
            ' Discount plus promotion; when positive, it is sent as an A3 line right after the
            ' sale line.
            Dim ikramDuzeltmeTutari As Decimal = (c.IskontoTutar + c.Promasyon)
            Dim sifrilanacakAdet As Decimal = c.Miktar
            ' When rounding changed the unit price, the line is sent as quantity 1 with amount
            ' Tutar plus the discount, and the quantity moves into the name. e.g. price 10 with
            ' extras of 1 over quantity 3 gives 10.333…, so one unit of Tutar + discount is sent,
            ' named MiktarLabel & "x" & AdLabel.
            If satirBirimFiyatı <> satirBirimFiyatıSifir Then
                satirBirimFiyatı = c.Tutar + ikramDuzeltmeTutari
                sifrilanacakAdet = 1
                If c.Miktar <> 1 Then
                    bitrimFisdeYazicakAd = "{0}{1}{2}"
                    bitrimFisdeYazicakAd = String.Format(bitrimFisdeYazicakAd, c.MiktarLabel, "x", c.AdLabel)
                End If

            End If
            If c.Tutar >= 0 Then
                ' A free line that had a price before is sold at that old price, and the A3 line
                ' takes off IkramOncesiFiyat × quantity, e.g. 15 × 2 gives a sale of 30 and a
                ' reduction of 30.
                If c.Fiyat = 0 And c.IkramOncesiFiyat > 0 Then
                    satirBirimFiyatı = c.IkramOncesiFiyat
                    ikramDuzeltmeTutari = c.IkramOncesiFiyat * c.Miktar
                End If

                ' In barcode mode each batch holds one item, so the batch is empty here, and
                ' rebuilding it after the free-text command loses nothing.
                If YazarKasaUtil.BarkodYazdir And c.Barkod.ExNotEmpty Then
                    _freeText(c.Barkod)
                    _newBatchTran()
                End If
                _tranPrms.ReqMem.BatchTranItems(index).ProcessType = "A1" 'item sale 

                _tranPrms.ReqMem.BatchTranItems(index).DepartId = departmanSearialNo
                ' Quantity below is in thousandths, 8 digits: 2.5 becomes 2500, then "00002500".
                _tranPrms.ReqMem.BatchTranItems(index).CollId = "00"
                'adet 1000 yarpmamız lazımmış 
                _tranPrms.ReqMem.BatchTranItems(index).Quantity = Mid((CInt_(sifrilanacakAdet * 1000, 0)).ToString, 1, 8).PadLeft(8, "0"c)
                _tranPrms.ReqMem.BatchTranItems(index).Barcode = Mid(c.Barkod, 1, 13)
                _tranPrms.ReqMem.BatchTranItems(index).Rate = ""
                ' ItemName below is cut to 18 characters and cleaned by TemizleKasa. Amount is the
                ' rounded unit price × quantity in hundredths, e.g. 4.75 × 2 becomes
                ' "000000000950".
                _tranPrms.ReqMem.BatchTranItems(index).UnitCode = ""

                ' 18 karakters
                _tranPrms.ReqMem.BatchTranItems(index).ItemName = TemizleKasa(Mid(bitrimFisdeYazicakAd, 1, 18).ToString, False)
                'tutar 100 ile ramiz lazımmış
                _tranPrms.ReqMem.BatchTranItems(index).Amount = Mid((CInt_(YuvarlaSatir(satirBirimFiyatı * sifrilanacakAdet) * 100, 0)).ToString, 1, 12).PadLeft(12, "0"c)
                _tranPrms.ReqMem.BatchTranItems(index).TranId = ""
                ' UnitPrice below is the rounded unit price in hundredths, e.g. 4.75 becomes
                ' "000000000475".
                _tranPrms.ReqMem.BatchTranItems(index).FreeText = ""
                'tutar 100 ile ramiz kdv dahil lazımmış
                _tranPrms.ReqMem.BatchTranItems(index).UnitPrice = Mid((CInt_(YuvarlaSatir(satirBirimFiyatı) * 100, 0)).ToString, 1, 12).PadLeft(12, "0"c)
                _tranPrms.ReqMem.BatchTranItems(index).TaxRate = ""

                ' The A3 line takes the next slot, so an item with a discount uses two slots of
                ' the batch.
                If ikramDuzeltmeTutari > 0 Then
                    index += 1
                    _tranPrms.ReqMem.BatchTranItems(index).ProcessType = "A3"
                    _tranPrms.ReqMem.BatchTranItems(index).DepartId = departmanSearialNo
                    _tranPrms.ReqMem.BatchTranItems(index).CollId = "00"
                    _tranPrms.ReqMem.BatchTranItems(index).Quantity = ""
                    _tranPrms.ReqMem.BatchTranItems(index).Barcode = ""
                    _tranPrms.ReqMem.BatchTranItems(index).Rate = ""
                    _tranPrms.ReqMem.BatchTranItems(index).UnitCode = ""
                    _tranPrms.ReqMem.BatchTranItems(index).ItemName = ""
                    _tranPrms.ReqMem.BatchTranItems(index).Amount = Mid((CInt_(ikramDuzeltmeTutari * 100, 0)).ToString, 1, 12).PadLeft(12, "0"c)
                    _tranPrms.ReqMem.BatchTranItems(index).TranId = ""
                    _tranPrms.ReqMem.BatchTranItems(index).FreeText = ""
                    _tranPrms.ReqMem.BatchTranItems(index).UnitPrice = ""
                    _tranPrms.ReqMem.BatchTranItems(index).TaxRate = ""
                End If
                index += 1
                ' The batch is sent once index reaches the per-batch count; e.g. with 39, filling
                ' the 39th slot triggers a send and a fresh batch.
                If index < tekSeferdeKacUrun Then
                Else

                    _tranPrms.ReqMem.BatchItemCnt = index.ToString

                    _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
                    If IsSucces() = False Then
                        Hata(ErrorEnum.URUN_EKLEME)
                        Return False
                    End If
                    _newBatchTran()
                    index = 0
                End If
            Else 'eksi satışlar :(tutar toplanmalı)
                satirEksiSatislar += Math.Abs(c.Tutar)
            End If

        Next
        ' Items left after the loop are sent here; when the last batch was already flushed, index
        ' is 0 and nothing more is sent.
        If index > 0 Then
            _tranPrms.ReqMem.BatchItemCnt = index.ToString
            _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
        End If

        ' Checks whatever response the last command left in _tranPrms.
        If IsSucces() = False Then
            Hata(ErrorEnum.URUN_EKLEME)
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' Prints one free-text line. The value is wrapped in '#' and cut or padded to 42 characters,
    ''' so the prefix is always "05012a" (42 = 0x2a). The result is not checked.
    ''' </summary>
    Private Sub _freeText(value As String)

        _tranPrms.ReqTag = 29
        _tranPrms.ReqMem = Nothing
        _tranPrms.RspMem = Nothing

        value = "#" & value.Trim & "#"
        value = Mid(value, 1, 42).PadRight(42, " "c)
        _tranPrms.ReqMem.FreeText = "0501" & String.Format("{0:x2}", value.Length)
        Dim arr = PCPOSOKC.Utils.GetByteArrayISO_8859_9(value)
        _tranPrms.ReqMem.FreeText &= PCPOSOKC.Utils.ByteArrayToHexString(arr, arr.Length)


        _tranPrms.ReqMem.PaperStation = "01"
        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
    End Sub
    ''' <summary>
    ''' Sums line totals per department, so negative lines reduce their department, and sends one A1
    ''' line per department with a positive total, all in one batch. Hashtable enumeration order is
    ''' not defined, so departments may print in any order. e.g. lines of 10 and 5.5 in department 1
    ''' give key "00" and amount "000000001550".
    ''' </summary>
    Private Function _urunSatirlariniDepartmanOlarakEkle() As Boolean
        _newBatchTran()
        Dim index As Integer = 0
        Dim listDep As New Hashtable
        For Each c As Satir In Pos_ekrani.urunlerPanel.Controls
            Dim departmanSearialNo As String = Mid((c.Departman - 1).ToString, 1, 2).PadLeft(2, "0"c)

            If listDep.Contains(departmanSearialNo) = False Then
                listDep.Add(departmanSearialNo, c.Tutar)
            Else
                Dim toplam As Decimal = CDec_(listDep(departmanSearialNo), 0) + c.Tutar
                listDep(departmanSearialNo) = toplam
            End If
        Next

        For Each d As DictionaryEntry In listDep
            If CDec_(d.Value, 0) > 0 Then
                ' The key is already the two-digit department code, so Mid and PadLeft leave it as
                ' it is.
                Dim departmanSearialNo As String = Mid((d.Key.ToString), 1, 2).PadLeft(2, "0"c)
                _tranPrms.ReqMem.BatchTranItems(index).ProcessType = "A1" 'item sale 
                _tranPrms.ReqMem.BatchTranItems(index).DepartId = departmanSearialNo
                _tranPrms.ReqMem.BatchTranItems(index).CollId = "00"
                _tranPrms.ReqMem.BatchTranItems(index).Quantity = ""
                _tranPrms.ReqMem.BatchTranItems(index).Barcode = ""
                _tranPrms.ReqMem.BatchTranItems(index).Rate = ""
                _tranPrms.ReqMem.BatchTranItems(index).UnitCode = ""
                _tranPrms.ReqMem.BatchTranItems(index).ItemName = "" ' 18 karakters
                ' Convert.ToInt32 rounds half to even when the hundredths value has a fraction.
                _tranPrms.ReqMem.BatchTranItems(index).Amount = Mid(Convert.ToInt32(CDec_(d.Value, 0) * 100).ToString, 1, 12).PadLeft(12, "0"c)
                _tranPrms.ReqMem.BatchTranItems(index).TranId = ""
                _tranPrms.ReqMem.BatchTranItems(index).FreeText = ""
                _tranPrms.ReqMem.BatchTranItems(index).UnitPrice = ""
                _tranPrms.ReqMem.BatchTranItems(index).TaxRate = ""
                index += 1
            End If
        Next d

        _tranPrms.ReqMem.BatchItemCnt = index.ToString

        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
        If IsSucces() = False Then
            Hata(ErrorEnum.POS_URUNLER_DEPARTMAN)
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' Sends the subtotal discount as two items: an A5 line followed by an A3 line carrying the
    ''' amount, e.g. 7.25 becomes "000000000725". A zero amount sends nothing and returns True; a
    ''' rejection reports the error, voids the receipt and returns False.
    ''' </summary>
    Private Function _altindirimleriEkle(indirimToplami As Decimal) As Boolean
        If indirimToplami = 0 Then Return True
        _newBatchTran()
        Dim index As Integer = 0
        _tranPrms.ReqMem.BatchTranItems(0).ProcessType = "A5" 'sub total indirimler (A103 tuşların karşılığı)
        _tranPrms.ReqMem.BatchTranItems(0).DepartId = "00"
        _tranPrms.ReqMem.BatchTranItems(0).CollId = "00"
        _tranPrms.ReqMem.BatchTranItems(0).Quantity = "00000001"
        _tranPrms.ReqMem.BatchTranItems(0).Barcode = ""
        _tranPrms.ReqMem.BatchTranItems(0).Rate = ""
        _tranPrms.ReqMem.BatchTranItems(0).UnitCode = ""
        _tranPrms.ReqMem.BatchTranItems(0).ItemName = "" ' 18 karakters
        _tranPrms.ReqMem.BatchTranItems(0).Amount = ""
        _tranPrms.ReqMem.BatchTranItems(0).TranId = ""
        _tranPrms.ReqMem.BatchTranItems(0).FreeText = ""
        _tranPrms.ReqMem.BatchTranItems(0).UnitPrice = ""
        _tranPrms.ReqMem.BatchTranItems(0).TaxRate = ""
        index += 1

        _tranPrms.ReqMem.BatchTranItems(1).ProcessType = "A3" 'sub total indirimler (A103 tuşların karşılığı)
        _tranPrms.ReqMem.BatchTranItems(1).DepartId = "00"
        _tranPrms.ReqMem.BatchTranItems(1).CollId = "00"
        _tranPrms.ReqMem.BatchTranItems(1).Quantity = "00000001"
        _tranPrms.ReqMem.BatchTranItems(1).Barcode = ""
        _tranPrms.ReqMem.BatchTranItems(1).Rate = ""
        _tranPrms.ReqMem.BatchTranItems(1).UnitCode = ""
        _tranPrms.ReqMem.BatchTranItems(1).ItemName = "" ' 18 karakters
        _tranPrms.ReqMem.BatchTranItems(1).Amount = Mid((CInt_(indirimToplami * 100, 0)).ToString, 1, 12).PadLeft(12, "0"c)
        _tranPrms.ReqMem.BatchTranItems(1).TranId = ""
        _tranPrms.ReqMem.BatchTranItems(1).FreeText = ""
        _tranPrms.ReqMem.BatchTranItems(1).UnitPrice = ""
        _tranPrms.ReqMem.BatchTranItems(1).TaxRate = ""
        index += 1

        _tranPrms.ReqMem.BatchItemCnt = index.ToString
        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)

        If IsSucces() = False Then
            Hata(ErrorEnum.ALT_INDIRIMI)
            KasaFisiniIptalEt(ErrorEnum.ALT_INDIRIMI)
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' Builds the bank details JSON from the bank payment response (AuthCode, ReferenceNumber), the
    ''' request's MerchantId, and the receipt and Z numbers from the begin response; it must run
    ''' right after _banka.
    ''' </summary>
    Private Function GetBankaBilsisi(fisNumarasi As Integer, zNumarasi As Integer) As String
        Dim bank As New BankaBilgileri
        bank.AuthCode = _tranPrms.RspMem.AuthCode
        bank.ReceiptNum = fisNumarasi
        bank.ZNum = zNumarasi
        bank.ReferenceNumber = _tranPrms.RspMem.ReferenceNumber
        bank.MerchantId = _tranPrms.ReqMem.MerchantId
        Return JsonConvert.SerializeObject(bank)
    End Function


    ''' <summary>
    ''' Voids the open receipt after printing "Iptal", trying the cancel twice before returning
    ''' False. Fis uses it for cancelled documents.
    ''' </summary>
    Public Function KasaFisiniIptalEtFisIptalden() As Boolean
        _freeText("Iptal")
        _fisIptal()
        If IsSucces() Then

        Else
            Hata(ErrorEnum.FIS_KASIYER_TARAFINDAN_IPTAL_EDILDI, "Fiş iptalden geldi")
            _fisIptal()
            If IsSucces() Then

            Else
                Hata(ErrorEnum.FIS_KASIYER_TARAFINDAN_IPTAL_EDILDI, "Fiş iptalden geldi DENEME 2")
                Return False
            End If
        End If

        Return True
    End Function
    ''' <summary>
    ''' Voids the open receipt after printing the reason in lower case: the given message or, when
    ''' none is given, the library text for the current response's error. The cancel is tried up to
    ''' three times, and Hata reports failed tries under hataNedeni.
    ''' </summary>
    Private Function KasaFisiniIptalEt(hataNedeni As VerifonMxMain.ErrorEnum, Optional errorMesage As String = "") As Boolean
        ' _errorMesage is read before _freeText resets the response, so the printed reason is the
        ' error that led here.
        _freeText(TemizleKasa(If(errorMesage = "", _errorMesage(), errorMesage), False).ToLower)
        _fisIptal()
        If IsSucces() Then

        Else
            Hata(hataNedeni)
            _fisIptal()
            If IsSucces() Then

            Else
                Hata(hataNedeni, "DENEME 2")
                _fisIptal()
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Cancel command with ProcessType "A7"; the caller checks the outcome with IsSucces.
    ''' </summary>
    Private Sub _fisIptal()
        _tranPrms.ReqTag = 19
        _tranPrms.ReqMem = Nothing
        _tranPrms.RspMem = Nothing
        _tranPrms.ReqMem.ProcessType = "A7"
        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem) 'Rx Sync
    End Sub

    ''' <summary>
    ''' Success means the response's internal error number equals EER_OK; every command helper
    ''' relies on this after SendCmd2ECR.
    ''' </summary>
    Private Function IsSucces() As Boolean
        Return CInt_(_tranPrms.RspMem.InternalErrNum, 0) = CInt_(ECR_ERRORS.EER_OK, 0)
    End Function
    ''' <summary>
    ''' The response arrays are allocated before sending; VB array bounds give 21 credit results, 9
    ''' VAT groups and 21 payment summaries.
    ''' </summary>
    Private Sub _CheckTahsilat() ' Yazarkasadan gelen tahsilatları alıyoruz
        _tranPrms.ReqTag = 21
        _tranPrms.ReqMem = Nothing
        _tranPrms.RspMem = New PCPOSOKC.Members
        _tranPrms.RspMem.CreditPaymentResult = New PCPOSOKC.CreditPaymentResultTable(20) {}
        _tranPrms.RspMem.VATGrpTotal = New PCPOSOKC.VATGroupTotalTable(8) {}
        _tranPrms.RspMem.PaymentSummary = New PCPOSOKC.PaymentSummaryTable(20) {}
        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem) 'Rx Sync
    End Sub


    ''' <summary>
    ''' True when the register's total equals the sum of the payments it has recorded, and always
    ''' True for documents with a meal voucher. The query is retried once after 2 seconds. e.g.
    ''' Amount 5000 with summaries 3000 and 2000 leaves 0, so True; a remainder of 500 gives False,
    ''' and Fis voids the receipt.
    ''' </summary>
    Private Function Subtotal() As Boolean
        If Pos_ekrani.Toplamlar.HasYemekCeki Then Return True
        _CheckTahsilat()
        If IsSucces() = False Then
            Threading.Thread.Sleep(2000)
            _CheckTahsilat()
            If IsSucces() = False Then
                Return False
            End If
        End If
        Dim alinanToplam As Decimal = 0
        For i = 0 To _tranPrms.RspMem.PaymentSummryCnt - 1
            ' Non-numeric summary amounts are skipped instead of failing the sum.
            If IsNumeric(_tranPrms.RspMem.PaymentSummary(i).Amount) Then
                alinanToplam += CDec_(_tranPrms.RspMem.PaymentSummary(i).Amount, 0)
            End If
        Next
        Dim ykToplami As Decimal = CDec_(_tranPrms.RspMem.Amount, 0) - alinanToplam
        Return ykToplami = 0
    End Function

    ''' <summary>
    ''' Requests a copy of the last sale receipt in mode "03"; the report type is the enum value as
    ''' three lowercase hex digits. On failure the user is asked whether the Z report was taken:
    ''' "no" shows and returns the error text, "yes" returns an empty string.
    ''' </summary>
    Public Function RaporSonZCopya() As String
        If IsConnect("03") Then
            _tranPrms.ReqTag = 31
            _tranPrms.ReqMem = Nothing
            _tranPrms.RspMem = Nothing
            _tranPrms.ReqMem.ReportType = String.Format("{0:x3}", CInt_(ECR_RPRT_TYPS.LAST_SALE_RCPY, 0))


            _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem) 'Rx Sync

            If IsSucces() = False Then
                If SorSoru("YAZARKASA_Z_RAPORUNU_CIKARDIMI", "DIKKAT", "", False, False, True, "EVET", "HAYIR", 0, False) = False Then

                    Dim explain As String =
                PCPOSOKC.EcrInterface.GetErrorExplain(Convert.ToInt32(_tranPrms.RspMem.InternalErrNum))
                    Msg.ShowMessage(MesajTuru.HATA, explain, "", False, 2000, "", "", "", MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                    Return explain
                End If

            End If
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Date-range report in mode "03", full or summary depending on detayli, with dates formatted
    ''' by DateTimePickerDateString; errors appear as a timed message.
    ''' </summary>
    Public Sub RaporTarihAralikli(t1 As DateTime, t2 As DateTime, detayli As Boolean)
        If IsConnect("03") Then
            _tranPrms.ReqTag = 31
            _tranPrms.ReqMem = Nothing
            _tranPrms.RspMem = Nothing
            _tranPrms.ReqMem.StartDate = DateTimePickerDateString(t1)
            _tranPrms.ReqMem.EndDate = DateTimePickerDateString(t2)
            If detayli Then
                _tranPrms.ReqMem.ReportType = String.Format("{0:x3}", CInt_(ECR_RPRT_TYPS.DATE_INTERVAL_REPT_FULL, 0))
            Else
                _tranPrms.ReqMem.ReportType = String.Format("{0:x3}", CInt_(ECR_RPRT_TYPS.DATE_INTERVAL_REPT, 0))
            End If

            _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem) 'Rx Sync

            If IsSucces() = False Then
                Msg.ShowMessage(MesajTuru.HATA, PCPOSOKC.EcrInterface.GetErrorExplain(Convert.ToInt32(_tranPrms.RspMem.InternalErrNum)), "", False, 2000, "", "", "", MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            End If
        End If
    End Sub
    ''' <summary>
    ''' X report in mode "03"; returns the error text on failure and an empty string otherwise,
    ''' including when the connection fails.
    ''' </summary>
    Public Function RaporX() As String
        If IsConnect("03") Then
            _tranPrms.ReqTag = 31
            _tranPrms.ReqMem = Nothing
            _tranPrms.RspMem = Nothing

            _tranPrms.ReqMem.ReportType = String.Format("{0:x3}", CInt_(ECR_RPRT_TYPS.X_REPORT, 0))

            _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem) 'Rx Sync

            If IsSucces() = False Then
                Dim explain As String =
                PCPOSOKC.EcrInterface.GetErrorExplain(Convert.ToInt32(_tranPrms.RspMem.InternalErrNum))
                Msg.ShowMessage(MesajTuru.HATA, explain, "", False, 2000, "", "", "", MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                Return explain
            End If
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Z report in mode "03". KasadanZRaporuAlindiPostanRaporAl runs after a success, or after a
    ''' failure the user confirms was a Z report already taken on the register; otherwise the error
    ''' text is shown and returned.
    ''' </summary>
    Public Function RaporZ() As String
        If IsConnect("03") Then
            _tranPrms.ReqTag = 31
            _tranPrms.ReqMem = Nothing
            _tranPrms.RspMem = Nothing
            _tranPrms.ReqMem.ReportType = String.Format("{0:x3}", CInt_(ECR_RPRT_TYPS.Z_REPORT, 0))
            _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem) 'Rx Sync

            If IsSucces() = False Then
                If SorSoru("YAZARKASA_Z_RAPORUNU_CIKARDIMI", "DIKKAT", "", False, False, True, "EVET", "HAYIR", 0, False) = False Then
                    Dim explain As String =
                PCPOSOKC.EcrInterface.GetErrorExplain(Convert.ToInt32(_tranPrms.RspMem.InternalErrNum))
                    Msg.ShowMessage(MesajTuru.HATA, explain, "", False, 2000, "", "", "", MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                    Return explain
                Else
                    KasadanZRaporuAlindiPostanRaporAl()
                End If

            Else
                KasadanZRaporuAlindiPostanRaporAl()
            End If
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Z-number range report; both numbers are left-padded with zeros to the library's Z number
    ''' width.
    ''' </summary>
    Public Sub RaporZAralikli(z1 As Integer, z2 As Integer, detayli As Boolean)
        If IsConnect("03") Then
            _tranPrms.ReqTag = 31
            _tranPrms.ReqMem = Nothing
            _tranPrms.RspMem = Nothing
            If z1.ToString.Length > 0 AndAlso z2.ToString.Length > 0 Then
                _tranPrms.ReqMem.StartZNo = z1.ToString.PadLeft(CInt_(PCPOSOKC.FIELD_WIDTH.EDT_Z_NO, 0), "0"c)
                _tranPrms.ReqMem.EndZNo = z2.ToString.PadLeft(CInt_(PCPOSOKC.FIELD_WIDTH.EDT_Z_NO, 0), "0"c)
                If detayli Then
                    _tranPrms.ReqMem.ReportType = String.Format("{0:x3}", CInt_(ECR_RPRT_TYPS.Z_REPORT_NO_INTRVL_FULL, 0))
                Else
                    _tranPrms.ReqMem.ReportType = String.Format("{0:x3}", CInt_(ECR_RPRT_TYPS.Z_REPORT_NO_INTRVL, 0))
                End If

            Else
                Msg.ShowMessage(MesajTuru.BOSGECILEMEZ, "", "", False, 2000, "", "", "", MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                Return
            End If
            _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem) 'Rx Sync


            If IsSucces() = False Then
                Msg.ShowMessage(MesajTuru.HATA, PCPOSOKC.EcrInterface.GetErrorExplain(Convert.ToInt32(_tranPrms.RspMem.InternalErrNum)), "", False, 2000, "", "", "", MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Opens the Ethernet link to the configured IP and port, then sends the pairing command. Any
    ''' failure returns False, and hatayiGoster False suppresses the dialogs so callers can retry
    ''' silently. Library logging is switched on into "Logs".
    ''' </summary>
    Private Function _connect(Optional hatayiGoster As Boolean = True) As Boolean
        If My.Computer.Network.IsAvailable Then
            _ei.SetLogStat(True, "Logs")
            Dim OkcRet As Integer
            Dim CommMedium As CommMedia = New CommMedia With
                {
                    .strServerAddr = YazarKasaUtil.Ip,
                    .iServerPort = YazarKasaUtil.Port
                }
            Try
                ' Any existing channel is closed first, so a reconnect from Hata or _ping does not
                ' leave two channels open.
                _ei.COMM_Close()
                OkcRet = _ei.COMM_Open(COMMTYPE.ctETHERNET, CommMedium)
            Catch ex As Exception
                If hatayiGoster Then
                    Hata(ErrorEnum.CONNECT, "Kasa bağlantısı yok ve/veya IP/PORT yanlış,ex")
                End If
                Return False
            End Try

            ' -1 and other non-OK codes are handled the same way; only the logged suffix differs.
            If OkcRet = -1 Then
                If hatayiGoster Then
                    Hata(ErrorEnum.CONNECT, "Kasa bağlantısı yok ve/veya IP/PORT yanlış,-1")
                End If
                Return False
            ElseIf OkcRet <> CInt_(ECR_ERRORS.EER_OK, 0) Then
                If hatayiGoster Then
                    Hata(ErrorEnum.CONNECT, "Kasa bağlantısı yok ve/veya IP/PORT yanlış-h")
                End If
                Return False
            End If

            _tranPrms.ReqTag = 3 'GMP3 Eslestir
            _tranPrms.ReqMem = Nothing
            _tranPrms.RspMem = Nothing
            _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem) 'Rx Sync
            If IsSucces() = False Then
                If hatayiGoster Then
                    Hata(ErrorEnum.CONNECT_msgREQ_GMP3Pair)
                End If
                Return False
            End If
        Else
            If hatayiGoster Then
                Hata(ErrorEnum.KASA_YEREL_AGDA_YOK, "Bilgisayarınız ağa bağlı güzükmüyor " & vbCrLf & "Ağ bağnaltınızı kotrol ediniz")
            End If
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Asks the register for its state and brings it to a usable one. It reconnects when no status
    ''' comes back, voids a receipt left from an earlier sale, logs a cashier in when none is set,
    ''' and switches to mode "02" when needed. Any exception shows a timed message and returns
    ''' False.
    ''' </summary>
    Private Function _ping() As Boolean
        Try
            _tranPrms.ReqTag = 11 'Yazarkasa Hazirmi
            _tranPrms.ReqMem = Nothing
            _tranPrms.RspMem = Nothing
            _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem) 'Rx Sync
            If IsNothing(_tranPrms.RspMem.TranStatus) Then
                ' Without a status the result is whatever the reconnect returns; no cashier or
                ' mode check follows.
                Return _connect()
            Else
                '0:no transaction in progress
                '1:transaction confirm required / transaction cancel required
                '2:payment pending / retry payment | repeat the last requested payment
                '3:receipt open
                '4:receipt closed
                Dim pingInt = CInt_(_tranPrms.RspMem.TranStatus, 0)
                If pingInt.In(3, 4) Then 'fiş bitirmeyip çıkmışlar açık fiş iptalini dene
                    KasaFisiniIptalEt(ErrorEnum.FIS_STATUS)
                    _tranPrms.ReqTag = 11 'Yazarkasa Hazirmi
                    _tranPrms.ReqMem = Nothing
                    _tranPrms.RspMem = Nothing
                    _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem) 'Rx Sync
                End If
            End If
            If IsSucces() = False Then
                Hata(ErrorEnum.PING, "Kasa ping edilemiyor / Kasayı kontrol ediniz")
                Return False
            End If

            ' "255" in CashierId is treated as no logged-in cashier.
            If _tranPrms.RspMem.CashierId = "255" Then 'Kasiyer girişi yapılmamış.
                If _kasiyerGirisi() = False Then
                    Return False
                End If
            End If
            ' Any mode other than "02" is switched before a sale continues.
            If _tranPrms.RspMem.EcrMode <> "02" Then
                If _setMode("02") = False Then
                    Return False
                End If
            End If

            Return True
        Catch ex As Exception
            Msg.ShowMessage(MesajTuru.HATA, "Kasa ping edilemiyor / Kasayı kontrol ediniz", "", False, 2000, "", "", "", MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Echo handshake: sends the pairing sequence number, the current date and time, the library
    ''' version and the pairing key check value, then reads the status register from the response.
    ''' </summary>
    Private Function _echo() As Boolean
        _tranPrms.ReqTag = 1 'Echo
        _tranPrms.ReqMem = Nothing
        _tranPrms.RspMem = Nothing
        Dim ver As String = System.Reflection.Assembly.LoadFrom("PCPOSOKC.dll").GetName().Version.ToString
        Dim arr = ver.Split("."c)
        Dim verr = arr(0) & arr(1) & arr(2) & arr(3)


        ' Sequence number from the pairing object, padded to six digits.
        _tranPrms.ReqMem.groupDF02.TraceNo = _ei.GMP3Pair.TranSeqNo.ToString.PadLeft(6, "0"c)
        ' "yyyyMMddHHmmss" cut at 2 for six characters gives yyMMdd, and cut at 8 for six gives
        ' HHmmss.
        _tranPrms.ReqMem.groupDF02.TranDate = System.DateTime.Now.ToString("yyyyMMddHHmmss").Substring(2, 6)
        _tranPrms.ReqMem.groupDF02.TranTime = System.DateTime.Now.ToString("yyyyMMddHHmmss").Substring(8, 6)
        _tranPrms.ReqMem.groupDF6F.VersionInfo = verr.PadLeft(6, "0"c)
        _tranPrms.ReqMem.groupDF6F.Kcv = PCPOSOKC.Utils.ByteArrayToHexString(_ei.GMP3Pair.getKCV, _ei.GMP3Pair.getKCV.Length)
        _tranPrms.ReqMem.groupDF6F.status = "00000000"


        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem) 'Rx Sync

        If IsSucces() = False Then
            Hata(ErrorEnum.ECHO)
            Return False
        End If
        Dim pairOK As Boolean = True
        Dim keyOK As Boolean = True
        Dim fpOK As Boolean = True

        Dim StError As BitArray
        ' The status hex is turned into bytes, and BitArray numbers bits from the lowest bit of
        ' the first byte. Without a status all three flags stay True, so no reconnect or warning
        ' follows.
        If _tranPrms.RspMem.groupDF6F.status <> Nothing AndAlso Not String.IsNullOrWhiteSpace(_tranPrms.RspMem.groupDF6F.status) Then
            StError = New BitArray(PCPOSOKC.Utils.HexStr2ByteArr(_tranPrms.RspMem.groupDF6F.status))
            pairOK = Not CBool_(StError.Get(0), False)  'Bit set to 1 if there is no GMP3 pairing 
            keyOK = Not CBool_(StError.Get(1), False)  'Bit set to 1 if there is no L1Key	
            fpOK = Not CBool_(StError.Get(4), False)
        End If


        ' When either of bits 0 and 1 is set, _connect runs and its result is returned.
        If pairOK = False OrElse keyOK = False Then
            Return _connect()
        End If


        'DEF03-AFP : 00000000 Status Register
        '0 : Set to 1 if GMP3 is not paired with ECR No: 0
        '1 : Set to 1 if L1 key is not present / corrupted
        '2 : Reserved for future use
        '3 : Set to 1 if self test failed (O means no self test run after last boot)
        '4 : Set to 1 if Configuration needed means, no Parameters loaded not yet
        '5 :  Development Mode
        '6 : Set to 1 when application is scheduled for update
        '7 : Set to 1 when a software update had been performed and validated
        If fpOK = False Then
            Hata(ErrorEnum.ECHO, "Cihaz parametreleri yüklenmemiş")
        End If
        Return True
    End Function
    ''' <summary>
    ''' Text for a receipt status number, used as the Hata caption; unlisted numbers give
    ''' "Bilinmeyen durum".
    ''' </summary>
    Private Function _statusErrorToString(value As Integer) As String
        If value = 1 Then
            Return "Fiş kapatıldı"
        ElseIf value = 2 Then
            Return "Fiş iptal edildi"
        ElseIf value = 3 Then
            Return "Fiş açık"
        ElseIf value = 4 Then
            Return "Ödeme Bekleniyor"
        ElseIf value = 1 Then
            Return "Fiş bulunamadı"
        Else
            Return "Bilinmeyen durum"
        End If

    End Function
    ''' <summary>
    ''' Opens the cash drawer, re-pairing first when the pairing is lost; the drawer command is sent
    ''' whatever the reconnect returns. Errors go through Hata.
    ''' </summary>
    Public Sub ParaCekmecesiniAc()
        If _ei.GMP3Pair.isPaired = False Then
            _connect()
        End If

        _tranPrms.ReqTag = 51

        _tranPrms.ReqMem = Nothing
        _tranPrms.RspMem = Nothing

        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem) 'Rx Async
        If IsSucces() = False Then
            Hata(ErrorEnum.CEKMECE_AC)
        End If
    End Sub
    ''' <summary>
    ''' Switches the register mode using the fixed cashier credentials; _ercMode is updated once
    ''' the register accepts the command.
    ''' </summary>
    Private Function _setMode(Optional ercMode As String = "02") As Boolean
        _tranPrms.ReqTag = 43

        _tranPrms.ReqMem = Nothing
        _tranPrms.RspMem = Nothing
        _tranPrms.ReqMem.EcrMode = ercMode
        _tranPrms.ReqMem.CashierId = "00"
        _tranPrms.ReqMem.CashierPwd = "1234"

        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem) 'Rx Async
        If IsSucces() = False Then
            Hata(ErrorEnum.MOD, "Kasa satış moduna alınamıyor")
            Return False
        End If
        _ercMode = ercMode
        Return True
    End Function
    ''' <summary>
    ''' Logs in with the fixed cashier id and password; on failure Hata runs, which for some error
    ''' numbers sends its own recovery command.
    ''' </summary>
    Private Function _kasiyerGirisi() As Boolean
        _tranPrms.ReqTag = 41
        _tranPrms.ReqMem = Nothing
        _tranPrms.RspMem = Nothing
        _tranPrms.ReqMem.CashierId = "00"
        _tranPrms.ReqMem.CashierPwd = "1234"
        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem) 'Rx Async
        If IsSucces() = False Then
            Hata(ErrorEnum.KASIYER_GIRISI, "Kasiyer girişi yapılamıyor")
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' Loads register setup. It sets the configuration flags, reads the VAT rate table, logs in,
    ''' switches to mode "03", defines one department per local tax row, then writes the receipt
    ''' header lines. A failed configuration is only reported, the rest needs a successful VAT read
    ''' and mode switch, and error 207 while defining departments or headers stops the method.
    ''' </summary>
    Public Sub KasaAyarlariYukle(Optional ByVal basliklar As ArrayList = Nothing)
        If IsConnect() Then
            Dim ulConfig As UInt64 = 0
            _tranPrms.ReqTag = 45
            _tranPrms.ReqMem = Nothing
            _tranPrms.RspMem = Nothing
            ' Flags combine as 1 | 4096 = 4097, sent as sixteen uppercase hex digits:
            ' "0000000000001001".
            ulConfig = ulConfig Or 1L
            ulConfig = ulConfig Or 4096L
            _tranPrms.ReqMem.EcrConfig = String.Format("{0:X16}", ulConfig)

            _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem) 'Rx Sync
            If IsSucces() = False Then 'SETUP CONFIG 
                Msg.ShowMessage(MesajTuru.HATA, "ERC_CONFIG_AYARLANAMADI", "", False, 2000, "", "", "", MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                Msg.ShowMessage(MesajTuru.HATA, PCPOSOKC.EcrInterface.GetErrorExplain(Convert.ToInt32(_tranPrms.RspMem.InternalErrNum)), "", False, 2000, "", "", "", MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            End If

            _tranPrms.ReqTag = 37
            _tranPrms.ReqMem = Nothing
            _tranPrms.RspMem = Nothing
            _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem) 'Rx Sync
            If Convert.ToInt32(_tranPrms.RspMem.InternalErrNum) = CInt_(ECR_ERRORS.EER_OK, 0) Then
                Dim vatRate As String = _tranPrms.RspMem.VatRates
                _tranPrms.ReqTag = 41

                _tranPrms.ReqMem = Nothing
                _tranPrms.RspMem = Nothing
                _tranPrms.ReqMem.CashierId = "00"
                _tranPrms.ReqMem.CashierPwd = "1234"

                _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem) 'Rx Async

                _tranPrms.ReqTag = 43

                _tranPrms.ReqMem = Nothing
                _tranPrms.RspMem = Nothing
                _tranPrms.ReqMem.EcrMode = "03"
                _tranPrms.ReqMem.CashierId = "00"
                _tranPrms.ReqMem.CashierPwd = "1234"

                _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem) 'Rx Async
                If IsSucces() = False Then
                    Return
                End If
                ' Builds a rate → group index table from eight two-character slices, keeping only
                ' the first group for each rate; e.g. "0110200000000000" gives "01"→0, "10"→1,
                ' "20"→2, "00"→3.
                If String.IsNullOrWhiteSpace(vatRate) = False Then

                    Dim vatGroup As New Hashtable
                    For i = 0 To 7
                        Dim vatt As String = Mid(vatRate, i * 2 + 1, 2)
                        If vatGroup.Contains(vatt) = False Then
                            vatGroup.Add(vatt, i)
                        End If
                    Next

                    Using dt As Utility.ResultDataTable = DblLocal.GetDataTable("SELECT AD, KDV_PAREKENDE,KASA_DEPARTMAN_NO FROM STOK_VERGI ")
                        If dt.NotNothing Then
                            For i = 0 To dt.Value.Rows.Count - 1
                                _tranPrms.ReqTag = 63
                                _tranPrms.ReqMem = Nothing
                                _tranPrms.RspMem = Nothing
                                ' Department ids are sent zero-based: KASA_DEPARTMAN_NO 1 becomes
                                ' "0".
                                _tranPrms.ReqMem.DepartmentId = (CInt_(dt.Value(i)("KASA_DEPARTMAN_NO"), 0) - 1).ToString
                                ' Local retail VAT as two digits, e.g. 8 becomes "08". A rate
                                ' missing from the table built above is reported and its
                                ' department is skipped.
                                Dim vvvv As String = Mid(CInt_(dt.Value(i)("KDV_PAREKENDE"), 0).ToString, 1, 2).PadLeft(2, "0"c)
                                If vatGroup.Contains(vvvv) = False Then
                                    Msg.ShowMessage(MesajTuru.HATA, "KDV oranı kasada tanımlı değil: " & vvvv & " " & dt.Value(i)("AD").ToString, "", False, 2000, "", "", "", MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                                    Continue For
                                End If
                                _tranPrms.ReqMem.VatGroup = vatGroup(vvvv).ToString
                                _tranPrms.ReqMem.ItemName = dt.Value(i)("AD").ToString
                                _tranPrms.ReqMem.Amount = "000000000000"
                                ' The department limit is the receipt limit in hundredths as 12
                                ' digits, e.g. 1000 becomes "000000100000".
                                _tranPrms.ReqMem.DepLimitAmount = CInt_(YazarKasaUtil.FisLimiti * 100, 0).ToString.PadLeft(12, "0"c)
                                _tranPrms.ReqMem.UnitCode = "ADET"

                                _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem) 'Rx Sync
                                If IsSucces() = False Then
                                    Msg.ShowMessage(MesajTuru.HATA, PCPOSOKC.EcrInterface.GetErrorExplain(Convert.ToInt32(_tranPrms.RspMem.InternalErrNum)), "", False, 2000, "", "", "", MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                                    If (Convert.ToInt32(_tranPrms.RspMem.InternalErrNum)) = 207 Then
                                        Return
                                    End If
                                End If
                            Next
                        End If
                    End Using
                End If


                _tranPrms.ReqTag = 13
                _tranPrms.ReqMem = Nothing
                _tranPrms.RspMem = Nothing
                Dim lineNUm As Integer = 0

                ' Header lines are numbered from 0 in list order; a null list sends none, and
                ' blank lines become a single space. The request is not reset between lines, so
                ' each line overwrites the previous text and number.
                For Each h As String In If(basliklar, New ArrayList)
                    _tranPrms.ReqMem.HeaderText = _trCharReplace(h)
                    If String.IsNullOrWhiteSpace(_tranPrms.ReqMem.HeaderText) Then _tranPrms.ReqMem.HeaderText = " "
                    _tranPrms.ReqMem.LineNum = lineNUm.ToString
                    lineNUm += 1

                    _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem) 'Rx Sync
                    If IsSucces() = False Then
                        Msg.ShowMessage(MesajTuru.HATA, PCPOSOKC.EcrInterface.GetErrorExplain(Convert.ToInt32(_tranPrms.RspMem.InternalErrNum)), "", False, 2000, "", "", "", MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                        If (Convert.ToInt32(_tranPrms.RspMem.InternalErrNum)) = 207 Then
                            Return
                        End If
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Ready when paired (connecting if not) and in the requested mode (switching if the cached
    ''' mode differs). OrElse short-circuits, so no command is sent when both already hold. Sales
    ''' use the default "02", reports "03".
    ''' </summary>
    Public Function IsConnect(Optional ercMode As String = "02") As Boolean
        Return (_ei.GMP3Pair.isPaired OrElse _connect()) AndAlso (_ercMode = ercMode OrElse _setMode(ercMode))
    End Function
    ''' <summary>
    ''' Checks pairing only, connecting if needed, without touching the mode.
    ''' </summary>
    Public Function IsConnectGmp3() As Boolean
        Return _ei.GMP3Pair.isPaired OrElse _connect()
    End Function
    ''' <summary>
    ''' Replaces each character of the first array with the one at the same index in the second,
    ''' e.g. "ý" becomes "ı"; used on receipt headers before they are sent.
    ''' </summary>
    Private Function _trCharReplace(str As String) As String
        Dim trc As Char() = {"ð"c, "þ"c, "ý"c, "Þ"c, "Ý"c, "Ð"c}
        Dim ltc As Char() = {"ğ"c, "ş"c, "ı"c, "Ş"c, "İ"c, "Ğ"c}
        For i = 0 To trc.Length - 1
            str = str.Replace(trc(i), ltc(i))
        Next

        Return str
    End Function
End Class
