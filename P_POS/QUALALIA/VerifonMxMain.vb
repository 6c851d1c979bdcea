' Drives a fiscal cash register over UDP through the EcrInterface library. Fis opens a receipt of
' the requested document type, sends its lines in batches, adds item and receipt-level discounts,
' records each payment, and then closes or discards the receipt; the report and setup methods send
' report and configuration commands. Every command goes through the one shared _tranPrms: ReqTag
' is set, ReqMem and RspMem get fresh Members, SendCmd2ECR fills RspMem, and InternalErrNum is
' compared with ECRR_OK. Baglanti opens the link and pairs, then calls Ping, which can discard a
' receipt, log the cashier in and switch the mode. Echo checks pairing from the status bits and
' reruns Baglanti when needed, while Hata and Sor turn error codes into dialogs and run a recovery
' command first for some codes, which replaces the shared response.
Imports P_POS
Imports DevExpress.XtraEditors
Imports PCPOSOKC

Namespace Global.QUALALIA
''' <summary>
''' Holds one EcrInterface connection and one request/response scratch structure, and every public
''' entry point reuses both. Two commands in flight at once on the same instance would therefore
''' overwrite each other's request and response.
''' </summary>
Public Class VerifonMxMain

    'globals
    Private _ei As New EcrInterface
    ''' <summary>
    ''' Scratch request and response for the command being sent. Each command replaces ReqMem and
    ''' RspMem with new Members, so a result that is still needed after another command has run must
    ''' be copied first, as Ping does around FisIptal.
    ''' </summary>
    Private _tranPrms As New TranParams

    ''' <summary>
    ''' Runs a whole sale on the register and returns True when the receipt was closed with a zero
    ''' subtotal, or when a cancelled document was discarded. It returns False on connection, start,
    ''' batch or payment failures, on an unpaid remainder and on any exception. The device needs
    ''' this order: start the receipt, send the item batches, send the discount batch, send the
    ''' payments, check the subtotal, then print and close. Payment failures that run out of tries
    ''' discard the receipt with FisIptal before returning.
    ''' </summary>
    Public Function Fis(ByVal belgeBilgi As BelgeTipi) As Boolean
        Try

            'baglanti yap
            Dim hataOlduFisIptalEditiMi As Boolean = False
            ' Set when an expense slip is paid through the generic payment branch. After the
            ' close, the register is then switched to mode "03" with Modmx.
            Dim isKerteriz As Boolean = False
            ' The splash screen and the disabled POS screen stay on for the whole exchange.
            ' Finally undoes both on every exit, including the Returns inside Try and any
            ' exception.
            SplashScreenManagerr.OpenSplashScreen()
            Pos_ekrani.Enabled = False
            ' A link that is already paired skips Baglanti. Ping and Echo are joined with And, not
            ' AndAlso, so Echo is sent even when Ping fails, and both must succeed before a
            ' receipt is started.
            If _ei.GMP3Pair.isPaired OrElse Baglanti() Then

                If Ping() And Echo() Then

                    ' The start-of-receipt request. DocumentType, serial and customer tax id come
                    ' from belgeBilgi.Tipi. A Tipi with no Case below sends the request with those
                    ' fields unset.
                    _tranPrms.ReqTag = Tags.Fis_Baslat
                    _tranPrms.ReqMem = New Members
                    _tranPrms.RspMem = New Members
                    Select Case belgeBilgi.Tipi
                        Case BelgeTipi.Tip.EFatura
                            _tranPrms.ReqMem.Irsaliye = "0"
                            _tranPrms.ReqMem.DocumentType = "03"
                            _tranPrms.ReqMem.BillSerialNo = "0000001"
                            ' An 11-character VergiNumarasi is sent as Tckn and any other length
                            ' as Vkn; every invoice-type branch repeats this rule. Each branch
                            ' also sets FaturaYazilacakMi for the finishing step: False for
                            ' EFatura and EArsivElektronik, True for Fatura and EArsiv.
                            If belgeBilgi.VergiNumarasi.Length = 11 Then
                                _tranPrms.ReqMem.Tckn = belgeBilgi.VergiNumarasi
                            Else
                                _tranPrms.ReqMem.Vkn = belgeBilgi.VergiNumarasi
                            End If
                            belgeBilgi.FaturaYazilacakMi = False
                        Case BelgeTipi.Tip.Fatura
                            _tranPrms.ReqMem.DocumentType = "02"
                            ' The paper invoice and the expense slip send the real FisNumarasi as
                            ' their serial. The electronic types send the fixed "0000001".
                            _tranPrms.ReqMem.BillSerialNo = belgeBilgi.FisNumarasi
                            If belgeBilgi.VergiNumarasi.Length = 11 Then
                                _tranPrms.ReqMem.Tckn = belgeBilgi.VergiNumarasi
                            Else
                                _tranPrms.ReqMem.Vkn = belgeBilgi.VergiNumarasi
                            End If
                            belgeBilgi.FaturaYazilacakMi = True

                        ' EArsiv and EArsivElektronik send identical requests ("04", Irsaliye "0",
                        ' serial "0000001"). They differ only in the FaturaYazilacakMi flag left
                        ' on belgeBilgi.
                        Case BelgeTipi.Tip.EArsiv
                            _tranPrms.ReqMem.DocumentType = "04"
                            _tranPrms.ReqMem.Irsaliye = "0"
                            _tranPrms.ReqMem.BillSerialNo = "0000001"
                            If belgeBilgi.VergiNumarasi.Length = 11 Then
                                _tranPrms.ReqMem.Tckn = belgeBilgi.VergiNumarasi
                            Else
                                _tranPrms.ReqMem.Vkn = belgeBilgi.VergiNumarasi
                            End If
                            belgeBilgi.FaturaYazilacakMi = True
                        Case BelgeTipi.Tip.EArsivElektronik
                            _tranPrms.ReqMem.DocumentType = "04"
                            _tranPrms.ReqMem.Irsaliye = "0"
                            _tranPrms.ReqMem.BillSerialNo = "0000001"
                            If belgeBilgi.VergiNumarasi.Length = 11 Then
                                _tranPrms.ReqMem.Tckn = belgeBilgi.VergiNumarasi
                            Else
                                _tranPrms.ReqMem.Vkn = belgeBilgi.VergiNumarasi
                            End If
                            belgeBilgi.FaturaYazilacakMi = False
                        Case BelgeTipi.Tip.Fis
                            ' A plain receipt becomes DocumentType "05", titled with the voucher
                            ' name, when the totals report a meal-voucher name after trimming. An
                            ' empty name keeps type "00".
                            Dim yemekcekiAdi As String = Pos_ekrani.Toplamlar.IsThereYemekCeki.Trim
                            If yemekcekiAdi <> String.Empty Then

                                _tranPrms.ReqMem.DocumentType = "05"
                                _tranPrms.ReqMem.Title = yemekcekiAdi
                            Else
                                _tranPrms.ReqMem.DocumentType = "00"
                            End If
                        Case BelgeTipi.Tip.GiderPusulasi
                            _tranPrms.ReqMem.DocumentType = "0B"
                            _tranPrms.ReqMem.BillSerialNo = belgeBilgi.FisNumarasi
                    End Select
                    ' A start failure is shown through Hata and ends the sale before any line is
                    ' sent. FisIptal is not called on this path.
                    _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)

                    If Convert.ToInt32(_tranPrms.RspMem.InternalErrNum) <> CInt_(ECR_ERRORS.ECRR_OK, 0) Then

                        Hata("FIS_BASLAT", _tranPrms.RspMem)
                        Return False

                    End If

                    'urunleri gonder
                    _tranPrms.ReqTag = Tags.MultipleItem_tran
                    _tranPrms.ReqMem = New Members
                    _tranPrms.RspMem = New Members
                    ' The batch buffer is sized from DATA_LEN.BATCH_EXT_TRAN_ITEM_MAX_NUM. i is
                    ' the next free slot; it goes back to 0 with a new buffer after each flush.
                    _tranPrms.ReqMem.BatchTranItems = New BatchTranItem(CInt_(DATA_LEN.BATCH_EXT_TRAN_ITEM_MAX_NUM, 0) - 1) {}

                    Dim i% = 0
                    Dim ikramTutar As Decimal = 0
                    ' The loyalty-point total is never sent as a payment, because the points card
                    ' is skipped in the payment loop. Instead it is added to the receipt-level
                    ' discount and printed in the closing note.
                    Dim puanTutar = Pos_ekrani.Toplamlar.GetPuanTotal
                    ' The gift-voucher total is used only in the closing note text.
                    Dim digerOdemeTutar = Pos_ekrani.Toplamlar.GetHediyeCekiTotal

                    ' kasayaLimit is the largest line count that is itemised; above it the receipt
                    ' is sent as department totals. kasayaLimitAdim is the batch size that
                    ' triggers a flush. In barcode mode both shrink (99 lines, a flush after every
                    ' line), because each line may first send a free-text command that replaces
                    ' the batch buffer.
                    Dim kasayaLimit = 199
                    Dim kasayaLimitAdim = 39

                    If KasadanBarkodYazdir Then
                        kasayaLimit = 99
                        kasayaLimitAdim = 1
                    End If

                    Dim indirim As Decimal

                    ' Counts every control in urunlerPanel; the loop below casts each one to
                    ' Satir. With the defaults, 199 lines are itemised and 200 switch to
                    ' department totals.
                    If Pos_ekrani.urunlerPanel.Controls.Count <= kasayaLimit Then 'toplam satir sayisi sınırı

                        For Each urunSatir As Satir In Pos_ekrani.urunlerPanel.Controls

                            ' btutar is the unit price after YuvarlaSatir and bfiyat is the same
                            ' value unrounded: price times multiplier, plus the line's extra-price
                            ' totals spread over the quantity. They differ when YuvarlaSatir
                            ' changes that value, for example extras of 1.00 spread over quantity
                            ' 3 give a share of 0.333…
                            Dim btutar = YuvarlaSatir(urunSatir.Fiyat * urunSatir.FiyatCarpani + (urunSatir.EkfiyatToplami + urunSatir.EkfiyatToplamiBirlikteSatilanlar) / urunSatir.Miktar)
                            Dim bfiyat = urunSatir.Fiyat * urunSatir.FiyatCarpani + (urunSatir.EkfiyatToplami + urunSatir.EkfiyatToplamiBirlikteSatilanlar) / urunSatir.Miktar
                            ' Register department ids are zero-based two-character strings.
                            ' Departman 1 gives "00" and 12 gives "11"; Mid keeps at most two
                            ' characters before the padding.
                            Dim departman As String = Mid((urunSatir.Departman - 1).ToString, 1, 2).PadLeft(2, "0")
                            ' The name is cut to 18 characters here, and again after any quantity
                            ' prefix is added below.
                            Dim adlabel As String = Mid(urunSatir.AdLabel, 1, 18)
                            Dim itemindirim = urunSatir.IskontoTutar + urunSatir.Promasyon
                            Dim miktar = urunSatir.Miktar

                            ' When rounding would change the unit price, the line is sent as a
                            ' single unit. Its amount is Tutar plus the line discount, so after
                            ' the A3 entry subtracts that discount the register's line equals
                            ' Tutar exactly. For quantities other than 1, the name becomes
                            ' MiktarLabel, "x" and the name.
                            If btutar <> bfiyat Then

                                btutar = urunSatir.Tutar + itemindirim

                                miktar = 1 ';1 adet gonderilir sonuc tutar itemtutar + indirimutar olur, ek adeta aciklamasi
                                If urunSatir.Miktar <> 1 Then
                                    adlabel = "{0}{1}{2}"

                                    adlabel = String.Format(adlabel, urunSatir.MiktarLabel, "x", urunSatir.AdLabel)

                                End If

                            End If

                            ' Lines with a negative Tutar are not sent as items. Their absolute
                            ' value builds up in ikramTutar and is given back later as part of the
                            ' receipt-level discount.
                            If urunSatir.Tutar >= 0 Then
                                ' A treated line (price 0 with a positive pre-treat price) is sent
                                ' at its pre-treat price, with its full value as its own discount,
                                ' so it prints but nets to zero. For example, IkramOncesiFiyat 25
                                ' and miktar 2 send 50.00 and a 50.00 discount.
                                If urunSatir.Fiyat = 0 And urunSatir.IkramOncesiFiyat > 0 Then
                                    btutar = urunSatir.IkramOncesiFiyat
                                    itemindirim = YuvarlaSatir(btutar * miktar)
                                End If

                                ' Barcode mode prints the barcode as a free-text line before the
                                ' item. strSec is "#barcode#" cut or space-padded to 42
                                ' characters. FreeText is "0501", then the length as two lowercase
                                ' hex digits ("2a" for 42), then the ISO-8859-9 bytes as hex. The
                                ' FreeText response is not checked.
                                If KasadanBarkodYazdir And urunSatir.Barkod.Trim <> "" Then

                                    _tranPrms.ReqTag = Tags.FreeText
                                    _tranPrms.ReqMem = New Members
                                    _tranPrms.RspMem = New Members
                                    Dim strSec = "#" & urunSatir.Barkod & "#"
                                    strSec = Mid(strSec, 1, 42).PadRight(42, " ")
                                    _tranPrms.ReqMem.FreeText = "0501" & String.Format("{0:x2}", strSec.Length)
                                    Dim bytes As Byte() = Utils.GetByteArrayISO_8859_9(strSec)
                                    _tranPrms.ReqMem.FreeText += Utils.ByteArrayToHexString(bytes, bytes.Length)

                                    _tranPrms.ReqMem.PaperStation = "01"
                                    _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)

                                    ' FreeText replaced the shared request, so a fresh item batch
                                    ' is built. kasayaLimitAdim is 1 in this mode, so the previous
                                    ' batch was already flushed and nothing queued is dropped.
                                    _tranPrms.ReqTag = Tags.MultipleItem_tran
                                    _tranPrms.ReqMem = New Members
                                    _tranPrms.RspMem = New Members
                                    _tranPrms.ReqMem.BatchTranItems = New BatchTranItem(CInt_(DATA_LEN.BATCH_EXT_TRAN_ITEM_MAX_NUM, 0) - 1) {}

                                End If


                                ' An A1 entry is one sold line. Quantity is in thousandths as 8
                                ' digits (1.5 gives "00001500"). Amount is the rounded line value
                                ' in hundredths as 12 digits (4 units at 2.50 give
                                ' "000000001000"). The barcode is cut to 13 characters and the
                                ' name goes through TemizleKasa.
                                _tranPrms.ReqMem.BatchTranItems(i).ProcessType = "A1"
                                _tranPrms.ReqMem.BatchTranItems(i).DepartId = departman

                                _tranPrms.ReqMem.BatchTranItems(i).CollId = "00"

                                _tranPrms.ReqMem.BatchTranItems(i).Quantity = Mid(CInt_(miktar * 1000, 0).ToString, 1, 8).PadLeft(8, "0")

                                _tranPrms.ReqMem.BatchTranItems(i).Barcode = Mid(urunSatir.Barkod, 1, 13)
                                _tranPrms.ReqMem.BatchTranItems(i).Rate = ""
                                _tranPrms.ReqMem.BatchTranItems(i).UnitCode = ""
                                _tranPrms.ReqMem.BatchTranItems(i).ItemName = TemizleKasa(Mid(adlabel, 1, 18).ToString, False)
                                _tranPrms.ReqMem.BatchTranItems(i).Amount = Mid(CInt_(YuvarlaSatir(btutar * miktar) * 100, 0).ToString, 1, 12).PadLeft(12, "0")
                                _tranPrms.ReqMem.BatchTranItems(i).TranId = ""
                                _tranPrms.ReqMem.BatchTranItems(i).FreeText = ""
                                _tranPrms.ReqMem.BatchTranItems(i).UnitPrice = ""
                                _tranPrms.ReqMem.BatchTranItems(i).TaxRate = ""


                                ' A positive line discount follows its line as an A3 entry in the
                                ' same department, with the amount in hundredths. It takes the
                                ' next slot, so one line can use two entries.
                                If itemindirim > 0 Then

                                    i += 1

                                    _tranPrms.ReqMem.BatchTranItems(i).ProcessType = "A3"
                                    _tranPrms.ReqMem.BatchTranItems(i).DepartId = departman

                                    _tranPrms.ReqMem.BatchTranItems(i).CollId = "00"

                                    _tranPrms.ReqMem.BatchTranItems(i).Quantity = ""
                                    _tranPrms.ReqMem.BatchTranItems(i).Barcode = ""
                                    _tranPrms.ReqMem.BatchTranItems(i).Rate = ""
                                    _tranPrms.ReqMem.BatchTranItems(i).UnitCode = ""
                                    _tranPrms.ReqMem.BatchTranItems(i).ItemName = ""
                                    _tranPrms.ReqMem.BatchTranItems(i).Amount = Mid(CInt_(itemindirim * 100, 0).ToString, 1, 12).PadLeft(12, "0")
                                    _tranPrms.ReqMem.BatchTranItems(i).TranId = ""
                                    _tranPrms.ReqMem.BatchTranItems(i).FreeText = ""
                                    _tranPrms.ReqMem.BatchTranItems(i).UnitPrice = ""
                                    _tranPrms.ReqMem.BatchTranItems(i).TaxRate = ""

                                End If

                                ' The batch is flushed once it reaches kasayaLimitAdim entries. A
                                ' discounted line adds two entries, so with 39 a batch holding 38
                                ' can be sent with 40.
                                i += 1

                                If i >= kasayaLimitAdim Then
                                    _tranPrms.ReqMem.BatchItemCnt = i.ToString

                                    _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)

                                    ' A failed batch is shown through Hata and returns False at
                                    ' once. Unlike the payment failures, no FisIptal is sent here.
                                    If Convert.ToInt32(_tranPrms.RspMem.InternalErrNum) <> CInt_(ECR_ERRORS.ECRR_OK, 0) Then
                                        Hata("POS_URUNLER", _tranPrms.RspMem)
                                        Return False
                                    End If

                                    _tranPrms.ReqTag = Tags.MultipleItem_tran
                                    _tranPrms.ReqMem = New Members
                                    _tranPrms.RspMem = New Members
                                    _tranPrms.ReqMem.BatchTranItems = New BatchTranItem(CInt_(DATA_LEN.BATCH_EXT_TRAN_ITEM_MAX_NUM, 0) - 1) {}
                                    i = 0
                                End If

                            Else

                                ' Only the itemised branch collects this. Its sum joins the
                                ' customer, payment and point discounts in indirim.
                                ikramTutar += Math.Abs(urunSatir.Tutar)

                            End If
                        Next

                        ' Sends what is left of the last partial batch. If the last flush emptied
                        ' the buffer, nothing is sent and the check below reads that flush's
                        ' response.
                        If i > 0 Then
                            _tranPrms.ReqMem.BatchItemCnt = i.ToString
                            _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)

                        End If

                        If Convert.ToInt32(_tranPrms.RspMem.InternalErrNum) <> CInt_(ECR_ERRORS.ECRR_OK, 0) Then

                            Hata("POS_URUNLER", _tranPrms.RspMem)
                            Return False

                        End If

                        ' The receipt-level discount goes in its own batch, which is sent even
                        ' when it is empty (BatchItemCnt "0").
                        _tranPrms.ReqTag = Tags.MultipleItem_tran
                        _tranPrms.ReqMem = New Members
                        _tranPrms.RspMem = New Members
                        _tranPrms.ReqMem.BatchTranItems = New BatchTranItem(CInt_(DATA_LEN.BATCH_EXT_TRAN_ITEM_MAX_NUM, 0) - 1) {}
                        i = 0

                        ' indirim adds the customer discount, the payment discount, the treat
                        ' total and the loyalty points, and is rounded once by YuvarlaSatir.
                        indirim = YuvarlaSatir(Pos_ekrani.CariIndirimTutari + Pos_ekrani.Toplamlar.GetTahsilatIndirimiTotal + ikramTutar + puanTutar)

                        ' A positive discount is sent as a pair: an A5 entry with quantity
                        ' "00000001", then an A3 entry carrying the amount in hundredths (12.34
                        ' gives "000000001234").
                        If indirim > 0 Then

                            _tranPrms.ReqMem.BatchTranItems(i).ProcessType = "A5"
                            _tranPrms.ReqMem.BatchTranItems(i).DepartId = "00"
                            _tranPrms.ReqMem.BatchTranItems(i).CollId = "00"
                            _tranPrms.ReqMem.BatchTranItems(i).Quantity = "00000001"  'CariIndirimTutari["00sayi"] ile giriliyor
                            _tranPrms.ReqMem.BatchTranItems(i).Barcode = ""
                            _tranPrms.ReqMem.BatchTranItems(i).Rate = ""
                            _tranPrms.ReqMem.BatchTranItems(i).UnitCode = ""
                            _tranPrms.ReqMem.BatchTranItems(i).ItemName = ""
                            _tranPrms.ReqMem.BatchTranItems(i).Amount = ""
                            _tranPrms.ReqMem.BatchTranItems(i).TranId = ""
                            _tranPrms.ReqMem.BatchTranItems(i).FreeText = ""
                            _tranPrms.ReqMem.BatchTranItems(i).UnitPrice = ""
                            _tranPrms.ReqMem.BatchTranItems(i).TaxRate = ""
                            i += 1
                            '
                            _tranPrms.ReqMem.BatchTranItems(i).ProcessType = "A3"
                            _tranPrms.ReqMem.BatchTranItems(i).DepartId = "00"
                            _tranPrms.ReqMem.BatchTranItems(i).CollId = "00"
                            _tranPrms.ReqMem.BatchTranItems(i).Quantity = "00000001"  'CariIndirimTutari["00sayi"] ile giriliyor
                            _tranPrms.ReqMem.BatchTranItems(i).Barcode = ""
                            _tranPrms.ReqMem.BatchTranItems(i).Rate = ""
                            _tranPrms.ReqMem.BatchTranItems(i).UnitCode = ""
                            _tranPrms.ReqMem.BatchTranItems(i).ItemName = ""
                            _tranPrms.ReqMem.BatchTranItems(i).Amount = Mid(CInt_(indirim * 100, 0).ToString, 1, 12).PadLeft(12, "0")
                            _tranPrms.ReqMem.BatchTranItems(i).TranId = ""
                            _tranPrms.ReqMem.BatchTranItems(i).FreeText = ""
                            _tranPrms.ReqMem.BatchTranItems(i).UnitPrice = ""
                            _tranPrms.ReqMem.BatchTranItems(i).TaxRate = ""
                            i += 1

                        End If
                        ' BatchItemCnt is the plain decimal count of filled slots: 0 without a
                        ' discount, 2 with one.
                        _tranPrms.ReqMem.BatchItemCnt = i.ToString

                        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)

                        If Convert.ToInt32(_tranPrms.RspMem.InternalErrNum) <> CInt_(ECR_ERRORS.ECRR_OK, 0) Then

                            Hata("POS_URUNLER", _tranPrms.RspMem)
                            Return False

                        End If
                    Else

                        ' Too many lines, so each department is sent once with its summed Tutar.
                        ' Negative lines lower their department's sum instead of feeding
                        ' ikramTutar, which stays 0 in this branch. All departments and the
                        ' discount pair go in one batch with no flush threshold, in Hashtable
                        ' order, which is not defined.
                        Dim departmandag As New Hashtable
                        hataOlduFisIptalEditiMi = True
                        For Each urunSatir As Satir In Pos_ekrani.urunlerPanel.Controls
                            Dim departman As String = Mid((urunSatir.Departman - 1).ToString, 1, 2).PadLeft(2, "0")
                            ' The key is the zero-based two-character id. Two lines of 10.00 and
                            ' 5.50 in Departman 3 give key "02" with 15.50.
                            If Not departmandag.Contains(departman) Then
                                departmandag.Add(departman, urunSatir.Tutar)
                            Else
                                Dim totaltutar As Decimal = CDec_(departmandag(departman), 0) + urunSatir.Tutar
                                departmandag(departman) = totaltutar
                            End If
                        Next
                        'departman satirlari
                        Dim sd As IDictionaryEnumerator = departmandag.GetEnumerator()

                        While sd.MoveNext()

                            Dim deger As DictionaryEntry = sd.Current
                            ' Departments whose total is zero or negative are left out. The amount
                            ' is CInt of the value in hundredths, so 15.50 gives "000000001550".
                            If CDec_(deger.Value, 0) > 0 Then

                                Dim departman As String = Mid((deger.Key.ToString), 1, 2).PadLeft(2, "0")

                                _tranPrms.ReqMem.BatchTranItems(i).ProcessType = "A1"
                                _tranPrms.ReqMem.BatchTranItems(i).DepartId = departman

                                _tranPrms.ReqMem.BatchTranItems(i).CollId = "00"

                                _tranPrms.ReqMem.BatchTranItems(i).Quantity = ""
                                _tranPrms.ReqMem.BatchTranItems(i).Barcode = ""
                                _tranPrms.ReqMem.BatchTranItems(i).Rate = ""
                                _tranPrms.ReqMem.BatchTranItems(i).UnitCode = ""
                                _tranPrms.ReqMem.BatchTranItems(i).ItemName = ""
                                _tranPrms.ReqMem.BatchTranItems(i).Amount = Mid((CInt(CDec_(deger.Value, 0) * 100).ToString), 1, 12).PadLeft(12, "0")
                                _tranPrms.ReqMem.BatchTranItems(i).TranId = ""
                                _tranPrms.ReqMem.BatchTranItems(i).FreeText = ""
                                _tranPrms.ReqMem.BatchTranItems(i).UnitPrice = ""
                                _tranPrms.ReqMem.BatchTranItems(i).TaxRate = ""

                                i += 1
                            End If
                        End While

                        ' The same discount pair as in the itemised branch, but both entries leave
                        ' Quantity empty.
                        indirim = YuvarlaSatir(Pos_ekrani.CariIndirimTutari + Pos_ekrani.Toplamlar.GetTahsilatIndirimiTotal + ikramTutar + puanTutar)

                        If indirim > 0 Then

                            _tranPrms.ReqMem.BatchTranItems(i).ProcessType = "A5"
                            _tranPrms.ReqMem.BatchTranItems(i).DepartId = "00"
                            _tranPrms.ReqMem.BatchTranItems(i).CollId = "00"
                            _tranPrms.ReqMem.BatchTranItems(i).Quantity = ""
                            _tranPrms.ReqMem.BatchTranItems(i).Barcode = ""
                            _tranPrms.ReqMem.BatchTranItems(i).Rate = ""
                            _tranPrms.ReqMem.BatchTranItems(i).UnitCode = ""
                            _tranPrms.ReqMem.BatchTranItems(i).ItemName = ""
                            _tranPrms.ReqMem.BatchTranItems(i).Amount = ""
                            _tranPrms.ReqMem.BatchTranItems(i).TranId = ""
                            _tranPrms.ReqMem.BatchTranItems(i).FreeText = ""
                            _tranPrms.ReqMem.BatchTranItems(i).UnitPrice = ""
                            _tranPrms.ReqMem.BatchTranItems(i).TaxRate = ""
                            i += 1
                            '
                            _tranPrms.ReqMem.BatchTranItems(i).ProcessType = "A3"
                            _tranPrms.ReqMem.BatchTranItems(i).DepartId = "00"
                            _tranPrms.ReqMem.BatchTranItems(i).CollId = "00"
                            _tranPrms.ReqMem.BatchTranItems(i).Quantity = ""
                            _tranPrms.ReqMem.BatchTranItems(i).Barcode = ""
                            _tranPrms.ReqMem.BatchTranItems(i).Rate = ""
                            _tranPrms.ReqMem.BatchTranItems(i).UnitCode = ""
                            _tranPrms.ReqMem.BatchTranItems(i).ItemName = ""
                            _tranPrms.ReqMem.BatchTranItems(i).Amount = Mid(CInt(indirim * 100).ToString, 1, 12).PadLeft(12, "0")
                            _tranPrms.ReqMem.BatchTranItems(i).TranId = ""
                            _tranPrms.ReqMem.BatchTranItems(i).FreeText = ""
                            _tranPrms.ReqMem.BatchTranItems(i).UnitPrice = ""
                            _tranPrms.ReqMem.BatchTranItems(i).TaxRate = ""
                            i += 1

                        End If
                        ' One send covers every department entry plus the discount pair.
                        _tranPrms.ReqMem.BatchItemCnt = i.ToString

                        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)

                        If Convert.ToInt32(_tranPrms.RspMem.InternalErrNum) <> CInt(ECR_ERRORS.ECRR_OK) Then

                            Hata("POS_URUNLER_DEPARTMAN", _tranPrms.RspMem)
                            Return False

                        End If

                    End If
                    'odeme yap
                    If Not belgeBilgi.Iptal Then

                        'fisi kapat
                        Dim odemeYapildi = False
                        ' Runs only for a document that is not cancelled; a cancelled one is
                        ' discarded in the final Else. Each Tahsilat with Alacak above 0 that is
                        ' not the points card becomes one payment, and its KartId picks the kind:
                        ' KullaniciKasasi is cash "01", -1 is "09", below -1 is "06", and anything
                        ' else goes to the bank/other branch.
                        For Each bdeger As Tahsilat In Pos_ekrani.Toplamlar.Tahsilatlar
                            'puan odemesi cihaza gitmemeli ve alacagi olmayana gitmemeli
                            If bdeger.KartId <> PuanKartId AndAlso bdeger.Alacak > 0 Then

                                If bdeger.KartId = KullaniciKasasi Then

                                    ' Retry loop: Loop Until ends once a payment is already on
                                    ' this receipt or denemesay passes 2. The first payment
                                    ' therefore gets three tries, with Hata shown after each
                                    ' failure, and later payments get one. When the tries run out,
                                    ' the receipt is discarded and False is returned.
                                    Dim denemesay = 0
                                    Dim odemeTamam = False
                                    Do
                                        _tranPrms.ReqTag = Tags.FastItemSum_Cash_payment  'nakit odeme
                                        _tranPrms.ReqMem = New Members
                                        _tranPrms.RspMem = New Members
                                        _tranPrms.ReqMem.PaymentType = "01"

                                        ' Expense slips mark every payment with ProcessType "50";
                                        ' other documents send Nothing.
                                        If belgeBilgi.Tipi = BelgeTipi.Tip.GiderPusulasi Then
                                            _tranPrms.ReqMem.ProcessType = "50"
                                        Else
                                            _tranPrms.ReqMem.ProcessType = Nothing
                                        End If

                                        _tranPrms.ReqMem.CurrIndex = "00"
                                        ' The amount sent is the larger of the tendered Para and
                                        ' this payment's Alacak, in hundredths. Alacak 47.50 with
                                        ' Para 50.00 sends "000000005000".
                                        If belgeBilgi.Para > bdeger.Alacak Then
                                            _tranPrms.ReqMem.Amount = Mid(CInt_(belgeBilgi.Para * 100, 0).ToString, 1, 12).PadLeft(12, "0")
                                        Else
                                            _tranPrms.ReqMem.Amount = Mid(CInt_(bdeger.Alacak * 100, 0).ToString, 1, 12).PadLeft(12, "0")
                                        End If

                                        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
                                        If Convert.ToInt32(_tranPrms.RspMem.InternalErrNum) <> CInt_(ECR_ERRORS.ECRR_OK, 0) Then
                                            Hata("POS_ODEME", _tranPrms.RspMem)
                                            denemesay += 1
                                        Else
                                            odemeTamam = True
                                            Exit Do

                                        End If

                                    Loop Until Not (Not odemeYapildi AndAlso denemesay <= 2)

                                    If Not odemeTamam Then

                                        FisIptal()
                                        Return False

                                    End If
                                    ' Marks that a payment is on the device. From now on, a
                                    ' failing payment is tried only once.
                                    odemeYapildi = True
                                ElseIf bdeger.KartId = -1 Then

                                    ' The same retry rule, amount choice and ProcessType rule as
                                    ' the cash payment, with payment type "09".
                                    Dim denemesay = 0
                                    Dim odemeTamam = False
                                    Do

                                        _tranPrms.ReqTag = Tags.FastItemSum_Cash_payment  'cek ile odeme
                                        _tranPrms.ReqMem = New Members
                                        _tranPrms.RspMem = New Members
                                        _tranPrms.ReqMem.PaymentType = "09"

                                        If belgeBilgi.Tipi = BelgeTipi.Tip.GiderPusulasi Then
                                            _tranPrms.ReqMem.ProcessType = "50"
                                        Else
                                            _tranPrms.ReqMem.ProcessType = Nothing
                                        End If

                                        _tranPrms.ReqMem.CurrIndex = "00"
                                        If belgeBilgi.Para > bdeger.Alacak Then
                                            _tranPrms.ReqMem.Amount = Mid(CInt_(belgeBilgi.Para * 100, 0).ToString, 1, 12).PadLeft(12, "0")
                                        Else
                                            _tranPrms.ReqMem.Amount = Mid(CInt_(bdeger.Alacak * 100, 0).ToString, 1, 12).PadLeft(12, "0")
                                        End If

                                        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
                                        If Convert.ToInt32(_tranPrms.RspMem.InternalErrNum) <> CInt_(ECR_ERRORS.ECRR_OK, 0) Then
                                            Hata("POS_ODEME", _tranPrms.RspMem)
                                            denemesay += 1
                                        Else
                                            odemeTamam = True
                                            Exit Do
                                        End If

                                    Loop Until Not (Not odemeYapildi AndAlso denemesay <= 2)
                                    If Not odemeTamam Then

                                        FisIptal()
                                        Return False

                                    End If
                                    odemeYapildi = True
                                ElseIf bdeger.KartId < -1 Then

                                    ' The same retry rule, amount choice and ProcessType rule as
                                    ' the cash payment, with payment type "06".
                                    Dim denemesay = 0
                                    Dim odemeTamam = False
                                    Do
                                        _tranPrms.ReqTag = Tags.FastItemSum_Cash_payment  'hediye cekiyle odeme
                                        _tranPrms.ReqMem = New Members
                                        _tranPrms.RspMem = New Members
                                        _tranPrms.ReqMem.PaymentType = "06"

                                        If belgeBilgi.Tipi = BelgeTipi.Tip.GiderPusulasi Then
                                            _tranPrms.ReqMem.ProcessType = "50"
                                        Else
                                            _tranPrms.ReqMem.ProcessType = Nothing
                                        End If

                                        _tranPrms.ReqMem.CurrIndex = "00"
                                        If belgeBilgi.Para > bdeger.Alacak Then
                                            _tranPrms.ReqMem.Amount = Mid(CInt_(belgeBilgi.Para * 100, 0).ToString, 1, 12).PadLeft(12, "0")
                                        Else
                                            _tranPrms.ReqMem.Amount = Mid(CInt_(bdeger.Alacak * 100, 0).ToString, 1, 12).PadLeft(12, "0")
                                        End If

                                        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
                                        If Convert.ToInt32(_tranPrms.RspMem.InternalErrNum) <> CInt_(ECR_ERRORS.ECRR_OK, 0) Then
                                            Hata("POS_ODEME", _tranPrms.RspMem)
                                            denemesay += 1
                                        Else
                                            odemeTamam = True
                                            Exit Do
                                        End If

                                    Loop Until Not (Not odemeYapildi AndAlso denemesay <= 2)
                                    If Not odemeTamam Then

                                        FisIptal()
                                        Return False

                                    End If
                                    odemeYapildi = True
                                Else


                                    ' Bank/other payments for documents that are not expense
                                    ' slips. The While loop repeats the whole exchange when the
                                    ' operator answers OK in Sor, and Exit While is reached only
                                    ' after success.
                                    If belgeBilgi.Tipi <> BelgeTipi.Tip.GiderPusulasi Then
                                        While True
                                            _tranPrms.ReqTag = Tags.FastItemSum_Cash_payment  'Pos ile odeme
                                            _tranPrms.ReqMem = New Members
                                            _tranPrms.RspMem = New Members
                                            _tranPrms.ReqMem.CurrIndex = "00"
                                            ' Only this payment's Alacak is sent here; Para is not
                                            ' considered in this branch.
                                            Dim bamount = Mid(CInt_(bdeger.Alacak * 100, 0).ToString, 1, 12).PadLeft(12, "0")

                                            _tranPrms.ReqMem.Amount = bamount
                                            _tranPrms.ReqMem.ProcessType = Nothing

                                            ' Without a bank setup, the payment is sent once as
                                            ' type "10". A failure discards the receipt without an
                                            ' error dialog. Continue For moves to the next
                                            ' Tahsilat and skips the acquirer remapping below.
                                            If Not BankaVarmi Then

                                                _tranPrms.ReqMem.PaymentType = "10"

                                                _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)

                                                If Convert.ToInt32(_tranPrms.RspMem.InternalErrNum) <> CInt_(ECR_ERRORS.ECRR_OK, 0) Then

                                                    FisIptal()
                                                    Return False

                                                End If

                                                Continue For

                                            Else

                                                ' With a bank setup, two commands run: a payment
                                                ' request of type "02" on the cash-payment tag, then
                                                ' the card payment. Both share one retry, so an OK
                                                ' from Sor restarts from the first command.
                                                Dim posBilgisi = TryCast(BankaIdDenAq(bdeger.KartId), PosBilgi)

                                                _tranPrms.ReqMem.PaymentType = "02"

                                                _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)

                                                If Convert.ToInt32(_tranPrms.RspMem.InternalErrNum) <> CInt_(ECR_ERRORS.ECRR_OK, 0) Then


                                                    If (Sor("POS_BANKA", _tranPrms.RspMem) = System.Windows.Forms.DialogResult.OK) Then Continue While
                                                    FisIptal()
                                                    Return False

                                                End If

                                                _tranPrms.ReqTag = Tags.FastItemSum_Card_payment   'Pos ile odeme
                                                _tranPrms.ReqMem = New Members
                                                _tranPrms.RspMem = New Members

                                                ' AcquirerId comes from this KartId's PosBilgi when
                                                ' its Mx is positive, padded to four digits (7 gives
                                                ' "0007"). The instalment count is "0001" on both
                                                ' paths.
                                                If Not IsNothing(posBilgisi) Then
                                                    If posBilgisi.Mx > 0 Then
                                                        _tranPrms.ReqMem.AcquirerId = posBilgisi.Mx.ToString.PadLeft(4, "0")
                                                    End If
                                                    _tranPrms.ReqMem.InstallmentCnt = "0001"
                                                Else
                                                    _tranPrms.ReqMem.InstallmentCnt = "0001"
                                                End If

                                                _tranPrms.ReqMem.TranAction = "0"
                                                _tranPrms.ReqMem.InternalErrNum = "0" 'satis

                                                _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)

                                                If Convert.ToInt32(_tranPrms.RspMem.InternalErrNum) <> CInt_(ECR_ERRORS.ECRR_OK, 0) Then

                                                    If (Sor("POS_BANKA", _tranPrms.RspMem) = System.Windows.Forms.DialogResult.OK) Then
                                                        Continue While
                                                    Else

                                                        FisIptal()
                                                        Return False

                                                    End If

                                                Else

                                                    ' Even with no transport error, a ResponseCode other
                                                    ' than Response_Code.OK leads to the same
                                                    ' ask-to-retry choice.
                                                    If Convert.ToInt32(_tranPrms.RspMem.ResponseCode) <> CInt(Response_Code.OK) Then

                                                        If (Sor("POS_BANKA", _tranPrms.ReqMem) = System.Windows.Forms.DialogResult.OK) Then
                                                            Continue While
                                                        Else

                                                            FisIptal()
                                                            Return False

                                                        End If

                                                    End If
                                                End If
                                            End If

                                            Exit While
                                        End While

                                        ' After a card payment, the acquirer the device reports is
                                        ' mapped back through BankaAqDanId. When it belongs to
                                        ' another card id, this Tahsilat's KartId and Ad are
                                        ' rewritten so the sale is recorded under that bank. An
                                        ' acquirer that is not in the map leaves the Tahsilat
                                        ' unchanged.
                                        Dim rspAq = CInt_(_tranPrms.RspMem.AcquirerId, 0)

                                        If BankaAqDanId.Contains(rspAq) Then
                                            Dim adIdBilgi = TryCast(BankaAqDanId(rspAq), AdId)
                                            If adIdBilgi.Id <> bdeger.KartId Then

                                                bdeger.KartId = adIdBilgi.Id
                                                bdeger.Ad = adIdBilgi.Ad

                                            End If


                                        End If

                                    Else


                                        ' Expense slips that reach this branch pay with type "10"
                                        ' and ProcessType "50", use the usual retry rule, and set
                                        ' isKerteriz.
                                        Dim denemesay = 0
                                        Dim odemeTamam = False
                                        Do

                                            _tranPrms.ReqTag = Tags.FastItemSum_Cash_payment
                                            _tranPrms.ReqMem = New Members
                                            _tranPrms.RspMem = New Members
                                            _tranPrms.ReqMem.PaymentType = "10"
                                            _tranPrms.ReqMem.ProcessType = "50"
                                            _tranPrms.ReqMem.CurrIndex = "00"

                                            Dim bamount = Mid(CInt_(bdeger.Alacak * 100, 0).ToString, 1, 12).PadLeft(12, "0")

                                            _tranPrms.ReqMem.Amount = bamount
                                            _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)

                                            If Convert.ToInt32(_tranPrms.RspMem.InternalErrNum) <> CInt_(ECR_ERRORS.ECRR_OK, 0) Then
                                                Hata("POS_ODEME", _tranPrms.RspMem)
                                                denemesay += 1
                                            Else
                                                odemeTamam = True
                                                Exit Do

                                            End If

                                        Loop Until Not (Not odemeYapildi AndAlso denemesay <= 2)
                                        If Not odemeTamam Then

                                            FisIptal()
                                            Return False

                                        End If
                                        odemeYapildi = True
                                        isKerteriz = True
                                    End If
                                End If
                            End If
                        Next

                        ' The receipt is closed only when Subtotal reports nothing left to pay. A
                        ' failed Subtotal returns -1 and takes the cancel path below.
                        If Subtotal() = 0 Then
                            'mesaj kasaya gider
                            Dim msz As String = ""

                            'finalize
                            _tranPrms.ReqTag = Tags.FastItemSum_print_and_close
                            _tranPrms.ReqMem = New Members
                            _tranPrms.RspMem = New Members

                            ' An optional note printed at close: points, gift-voucher total and
                            ' the day number, each added only when it applies. The header holds
                            ' the character count as two hex digits. ISO-8859-9 is a single-byte
                            ' encoding, so that count matches the hex payload that follows.
                            If puanTutar > 0 Then msz &= "Puan:" & YuvarlaSatir(puanTutar).ToString
                            If digerOdemeTutar > 0 Then msz &= "" & " H.Çeki:" & YuvarlaSatir(digerOdemeTutar).ToString
                            If TahsilattanSonraKasayaYaz Then msz &= "" & " Çağrıno:" & belgeBilgi.GunNo


                            If msz <> "" Then
                                _tranPrms.ReqMem.FreeText = "0501" & String.Format("{0:x2}", msz.Length)

                                Dim bytes As Byte() = Utils.GetByteArrayISO_8859_9(msz)
                                _tranPrms.ReqMem.FreeText += Utils.ByteArrayToHexString(bytes, bytes.Length)

                            End If

                            _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)

                            ' A close error is only shown. The drawer still opens, the sale is
                            ' finished, and True is returned.
                            If Convert.ToInt32(_tranPrms.RspMem.InternalErrNum) <> CInt_(ECR_ERRORS.ECRR_OK, 0) Then
                                Hata("POS_FIS_BITIR", _tranPrms.RspMem)
                            End If

                            ParaCekmecesiniAc()

                            Pos_ekrani.YazarKasaBelgesiniBitir(belgeBilgi, hataOlduFisIptalEditiMi)
                            ' An expense slip paid through the generic branch leaves the register
                            ' in mode "03" afterwards.
                            If isKerteriz Then Modmx("03")

                            Return True
                        Else

                            ' Unpaid remainder: the receipt is discarded with a confirmation
                            ' message. The operator then decides whether the document is also
                            ' marked cancelled and finished as such on the POS side; False is
                            ' returned either way.
                            FisIptal(True)
                            If SorSoru("FISI_IPTAL_ETMEK_ISTIYORMUSUNUZ", "D İ K K A T", "", False, False, True) Then
                                belgeBilgi.Iptal = True
                                Pos_ekrani.YazarkasaKasaBelgesiniBitirKasadanIptal(belgeBilgi)
                            End If
                            Return False

                        End If
                    Else
                        ' Cancelled document: the lines were sent but no payment. The receipt is
                        ' discarded, the POS finishes it as cancelled, and the result is reported
                        ' as True.
                        FisIptal()
                        Pos_ekrani.YazarkasaKasaBelgesiniBitirKasadanIptal(belgeBilgi)
                        Return True
                    End If

                Else

                    ' Ping or Echo failed; their own dialogs have already been shown where they
                    ' called Hata.
                    Return False

                End If
            Else

                Return False

            End If

        Catch ex As Exception

            ' Any exception ends the sale with False and no message, and no discard command is
            ' sent from here.
            Return False

        Finally
            ' Runs after every Return above as well, so the POS screen is never left disabled.
            Pos_ekrani.Enabled = True
            SplashScreenManagerr.CloseSplashScreen()
        End Try

    End Function

    ''' <summary>
    ''' Opens the UDP link to YazarkasaIp on port 41200, pairs with GMP3_Pair, then runs Ping and
    ''' returns its result. With hatamesaji False, no dialogs are shown. Ping and Echo call back
    ''' into Baglanti, and Hata does so for code 251, so a connection problem can lead to nested
    ''' reconnects that all share _tranPrms.
    ''' </summary>
    Private Function Baglanti(Optional hatamesaji As Boolean = True) As Boolean

        If My.Computer.Network.IsAvailable Then
            ' Device logging goes to the "Logs" folder. The current link is closed before it is
            ' reopened.
            _ei.SetLogStat(True, "Logs")

            Dim mx As New CommMedia
            mx.strServerAddr = YazarkasaIp
            mx.iServerPort = 41200
            Dim retval As Integer

            Try
                _ei.COMM_Close()
                retval = _ei.COMM_Open(COMMTYPE.COMM_UDP, mx)
            Catch ex As Exception
                If hatamesaji Then Hata("MX915_BAGLANTI-0", Nothing, "Kasa bağlantısı yok ve/veya IP/PORT yanlış,ex")
                Return False
            End Try

            ' COMM_Open's -1 and its other non-OK codes are kept apart only so they get different
            ' log keys; both return False.
            If retval = -1 Then
                If hatamesaji Then Hata("MX915_BAGLANTI-1", Nothing, "Kasa bağlantısı yok ve/veya IP/PORT yanlış,-1")
                Return False

            End If

            If retval <> CInt_(ECR_ERRORS.ECRR_OK, 0) Then
                If hatamesaji Then Hata("MX915_BAGLANTI-2", _tranPrms.RspMem, "Kasa bağlantısı yok ve/veya IP/PORT yanlış-h")
                Return False

            End If

            ' Pairing runs on every successful open. A failure is shown with the pairing key and
            ' returns False without pinging.
            _tranPrms.ReqTag = Tags.GMP3_Pair
            _tranPrms.ReqMem = New Members
            _tranPrms.RspMem = New Members
            _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)

            If Convert.ToInt32(_tranPrms.RspMem.InternalErrNum) <> CInt_(ECR_ERRORS.ECRR_OK, 0) Then

                If hatamesaji Then Hata("MX915_BAGLANTI_msgREQ_GMP3Pair", _tranPrms.RspMem)
                Return False

            End If
            Return Ping()
        Else

            ' No network at all: nothing is sent, and the dialog is shown unless hatamesaji is
            ' False.
            If hatamesaji Then Hata("MX_KASA_IP_PING", Nothing, "Bilgisayarınız ağa bağlı güzükmüyor " & ControlChars.NewLine & "Ağ bağnaltınızı kotrol ediniz")

            Return False

        End If

    End Function

    ''' <summary>
    ''' Shows one dialog for a register error and logs it. r only decides whether the first branch
    ''' runs; the code shown is InternalErrNum of _tranPrms.RspMem. Some codes first run a recovery
    ''' call: 9 or 219 log the cashier in, 10 sets sale mode, 201 runs Echo, 251 runs Baglanti, and
    ''' 207 opens the fiscal reports form. Those calls replace _tranPrms.RspMem, so a caller must
    ''' not read the response after Hata.
    ''' </summary>
    Private Sub Hata(ByVal nerden As String, ByVal r As Members, Optional ByVal ek As String = "", Optional ByVal statusError As Int32 = 0)

        If Not IsNothing(r) AndAlso Not IsNothing(r.InternalErrNum) Then

            Dim hataKodu = Convert.ToInt32(_tranPrms.RspMem.InternalErrNum)

            ' -12 and -15 get fixed texts; the other codes use GetErrorExplain.
            If hataKodu = -12 Then

                Using yenidenbelgeFrm As New BilgilendirFrm
                    yenidenbelgeFrm.BASLIK_X.Text = "Yeniden deneyin".ToString
                    yenidenbelgeFrm.METIN.Text = "Mesaj Ekleme Hatası".ToString
                    yenidenbelgeFrm.ShowDialog()
                End Using

            ElseIf hataKodu = -15 Then

                Using yenidenbelgeFrm As New BilgilendirFrm
                    yenidenbelgeFrm.BASLIK_X.Text = "D İ K K A T".ToString
                    yenidenbelgeFrm.METIN.Text = "İlk eşleştirme servis modundan yapılmalı".ToString
                    yenidenbelgeFrm.ShowDialog()
                End Using

            ElseIf hataKodu = 9 Or hataKodu = 219 Then

                KasiyerGirisi()

                Using yenidenbelgeFrm As New BilgilendirFrm
                    yenidenbelgeFrm.BASLIK_X.Text = "Yeniden deneyin".ToString
                    yenidenbelgeFrm.METIN.Text = EcrInterface.GetErrorExplain(CInt(hataKodu))
                    yenidenbelgeFrm.ShowDialog()
                End Using

            ElseIf hataKodu = 10 Then

                Modmx()

                Using yenidenbelgeFrm As New BilgilendirFrm
                    yenidenbelgeFrm.BASLIK_X.Text = "Yeniden deneyin".ToString
                    yenidenbelgeFrm.METIN.Text = EcrInterface.GetErrorExplain(CInt(hataKodu))
                    yenidenbelgeFrm.ShowDialog()
                End Using
            ElseIf hataKodu = 201 Then

                Echo()

                Using yenidenbelgeFrm As New BilgilendirFrm
                    yenidenbelgeFrm.BASLIK_X.Text = "Yeniden deneyin".ToString
                    yenidenbelgeFrm.METIN.Text = EcrInterface.GetErrorExplain(CInt(hataKodu))
                    yenidenbelgeFrm.ShowDialog()
                End Using
            ElseIf hataKodu = 207 Then

                ' Using on F_MALI_RAPORLARFORMU disposes that form instance once its dialog
                ' closes.
                Using F_MALI_RAPORLARFORMU
                    F_MALI_RAPORLARFORMU.ShowDialog()

                End Using

            ElseIf hataKodu = 251 Then

                Baglanti()

                Using yenidenbelgeFrm As New BilgilendirFrm
                    yenidenbelgeFrm.BASLIK_X.Text = "Yeniden deneyin".ToString
                    yenidenbelgeFrm.METIN.Text = EcrInterface.GetErrorExplain(CInt(hataKodu))
                    yenidenbelgeFrm.ShowDialog()
                End Using

            ElseIf hataKodu <> 0 Then


                ' Any other nonzero code shows the code itself as the title, with its explanation.
                Using yenidenbelgeFrm As New BilgilendirFrm
                    yenidenbelgeFrm.BASLIK_X.Text = hataKodu.ToString
                    yenidenbelgeFrm.METIN.Text = EcrInterface.GetErrorExplain(CInt(hataKodu))
                    yenidenbelgeFrm.ShowDialog()
                End Using

            ElseIf ek.Trim <> "" Then

                Using yenidenbelgeFrm As New BilgilendirFrm
                    yenidenbelgeFrm.BASLIK_X.Text = hataKodu.ToString
                    yenidenbelgeFrm.METIN.Text = ek
                    yenidenbelgeFrm.ShowDialog()
                End Using
            ElseIf statusError <> 0 Then


                Using yenidenbelgeFrm As New BilgilendirFrm
                    yenidenbelgeFrm.BASLIK_X.Text = hataKodu.ToString
                    yenidenbelgeFrm.METIN.Text = EcrInterface.GetTranStatusExplain(statusError)
                    yenidenbelgeFrm.ShowDialog()
                End Using
            End If
            ' Only a nonzero code is logged, together with its explanation and ek. ek and
            ' statusError are shown only when the code is 0.
            If hataKodu <> 0 Then Sabitler.Hata.WriteLog(hataKodu & vbNewLine & EcrInterface.GetErrorExplain(hataKodu) & vbNewLine & ek.Trim, nerden)


        ElseIf ek.Trim <> "" Then

            ' With no response (r is Nothing), only a non-empty ek is logged and shown, with an
            ' empty title; otherwise nothing happens.
            Sabitler.Hata.WriteLog(ek.Trim, nerden)

            Using yenidenbelgeFrm As New BilgilendirFrm
                yenidenbelgeFrm.BASLIK_X.Text = ""
                yenidenbelgeFrm.METIN.Text = ek
                yenidenbelgeFrm.ShowDialog()
            End Using

        End If

    End Sub

    ''' <summary>
    ''' Uses the same code-to-recovery mapping as Hata, but asks through SorMesajciFrm and returns
    ''' its DialogResult; Fis retries a card payment on OK. Code 207 shows the reports form and
    ''' falls through to Cancel. Code 0 with a ResponseCode other than OK shows that code's
    ''' explanation. No response, or code 0 with an OK ResponseCode, returns Cancel.
    ''' </summary>
    Private Function Sor(ByVal nerden As String, ByVal r As Members) As System.Windows.Forms.DialogResult

        If Not IsNothing(r) AndAlso Not IsNothing(r.InternalErrNum) Then
            Dim hataKodu = Convert.ToInt32(_tranPrms.RspMem.InternalErrNum)

            If hataKodu = -12 Then

                Using yenidenbelgeFrm As New SorMesajciFrm
                    yenidenbelgeFrm.MesajMetni = "<b><color=#00ff33><size=24>Yeniden deneyin</size></color><br>" & "Mesaj Ekleme Hatası</b>"
                    yenidenbelgeFrm.ShowDialog()
                    Return yenidenbelgeFrm.DialogResult
                End Using

            ElseIf hataKodu = -15 Then

                Using yenidenbelgeFrm As New SorMesajciFrm
                    yenidenbelgeFrm.MesajMetni = "<b><color=#00ff33><size=24>D İ K K A T</size></color><br>" & "İlk eşleştirme servis modundan yapılmalı".ToString
                    yenidenbelgeFrm.ShowDialog()
                    Return yenidenbelgeFrm.DialogResult
                End Using

            ElseIf hataKodu = 9 Or hataKodu = 219 Then

                KasiyerGirisi()

                Using yenidenbelgeFrm As New SorMesajciFrm
                    yenidenbelgeFrm.MesajMetni = "<b><color=#00ff33><size=24>Yeniden deneyin</size></color><br>" & EcrInterface.GetErrorExplain(CInt(hataKodu)).ToString
                    yenidenbelgeFrm.ShowDialog()
                    Return yenidenbelgeFrm.DialogResult
                End Using

            ElseIf hataKodu = 10 Then

                Modmx()

                Using yenidenbelgeFrm As New SorMesajciFrm
                    yenidenbelgeFrm.MesajMetni = "<b><color=#00ff33><size=24>Yeniden deneyin</size></color><br>" & EcrInterface.GetErrorExplain(CInt(hataKodu)).ToString
                    yenidenbelgeFrm.ShowDialog()
                    Return yenidenbelgeFrm.DialogResult
                End Using
            ElseIf hataKodu = 201 Then

                Echo()

                Using yenidenbelgeFrm As New SorMesajciFrm
                    yenidenbelgeFrm.MesajMetni = "<b><color=#00ff33><size=24>Yeniden deneyin</size></color><br>" & EcrInterface.GetErrorExplain(CInt(hataKodu)).ToString
                    yenidenbelgeFrm.ShowDialog()
                    Return yenidenbelgeFrm.DialogResult
                End Using
            ElseIf hataKodu = 207 Then

                Using F_MALI_RAPORLARFORMU
                    F_MALI_RAPORLARFORMU.ShowDialog()


                End Using


            ElseIf hataKodu = 251 Then

                Baglanti()

                Using yenidenbelgeFrm As New SorMesajciFrm
                    yenidenbelgeFrm.MesajMetni = "<b><color=#00ff33><size=24>Yeniden deneyin</size></color><br>" & EcrInterface.GetErrorExplain(CInt(hataKodu)).ToString
                    yenidenbelgeFrm.ShowDialog()
                    Return yenidenbelgeFrm.DialogResult
                End Using

            ElseIf hataKodu <> 0 Then


                Using yenidenbelgeFrm As New SorMesajciFrm
                    yenidenbelgeFrm.MesajMetni = "<b><color=#00ff33><size=24>Yeniden deneyin</size></color><br>" & EcrInterface.GetErrorExplain(CInt(hataKodu)).ToString
                    yenidenbelgeFrm.ShowDialog()
                    Return yenidenbelgeFrm.DialogResult
                End Using
            Else
                ' Code 0 but a rejected response code: the message is built from GetErrorExplain
                ' of the ResponseCode.
                If Convert.ToInt32(_tranPrms.RspMem.ResponseCode) <> CInt(Response_Code.OK) Then
                    Using yenidenbelgeFrm As New SorMesajciFrm
                        yenidenbelgeFrm.MesajMetni = "<b><color=#00ff33><size=24>Yeniden deneyin</size></color><br>" & EcrInterface.GetErrorExplain(Convert.ToInt32(_tranPrms.RspMem.ResponseCode)).ToString
                        yenidenbelgeFrm.ShowDialog()
                        Return yenidenbelgeFrm.DialogResult
                    End Using

                End If
            End If

            ' Every dialog branch returns early, so of the nonzero codes only 207 reaches this log
            ' line.
            If hataKodu <> 0 Then Sabitler.Hata.WriteLog(hataKodu & vbNewLine & EcrInterface.GetErrorExplain(hataKodu), nerden)

        End If
        Return DialogResult.Cancel
    End Function

    ''' <summary>
    ''' Sends CH_echo with the trace number, date, time, library version and KCV, then reads status
    ''' bits from the reply. It returns True when the register is paired and unlocked; otherwise it
    ''' re-pairs through Baglanti and returns that result. Parameters that are not loaded only raise
    ''' a warning.
    ''' </summary>
    Private Function Echo() As Boolean


        _tranPrms.ReqTag = Tags.CH_echo
        _tranPrms.ReqMem = New Members
        _tranPrms.RspMem = New Members

        'we get sw version and+ kcv, version =company id + major minor rev builss  for file version 7.11.3.359 version 711359
        'we set all nvl to ecr any parameter that is not managed by pos comes as 1 , therefore ecr must not change

        Dim asseblyVersion As String = System.Reflection.Assembly.LoadFrom("PCPOSOKC.dll").GetName.Version.ToString
        Dim asseblyVersionAry As String() = asseblyVersion.Split(".")
        Dim versionreq As String = asseblyVersionAry(0) & asseblyVersionAry(1) & asseblyVersionAry(2) & asseblyVersionAry(3)

        ' TraceNo is the pairing sequence number padded to six digits (42 gives "000042").
        ' TranDate and TranTime are yyMMdd and HHmmss cut from two separate Now readings.
        _tranPrms.ReqMem.groupDF02.TraceNo = _ei.GMP3Pair.TranSeqNo.ToString.PadLeft(6, "0"c)
        _tranPrms.ReqMem.groupDF02.TranDate = Date.Now.ToString("yyyyMMddHHmmss").Substring(2, 6)
        _tranPrms.ReqMem.groupDF02.TranTime = Date.Now.ToString("yyyyMMddHHmmss").Substring(8, 6)
        _tranPrms.ReqMem.groupDF6F.VersionInfo = versionreq.PadLeft(6, "0"c)
        _tranPrms.ReqMem.groupDF6F.Kcv = Utils.ByteArrayToHexString(_ei.GMP3Pair.getKCV(), _ei.GMP3Pair.getKCV().Length)
        'we set all nvl to ecr any parameter that is not managed by pos comes as 1 , therefore ecr must not change
        _tranPrms.ReqMem.groupDF6F.status = "00000000"
        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)


        If Convert.ToInt32(_tranPrms.RspMem.InternalErrNum) <> CInt_(ECR_ERRORS.ECRR_OK, 0) Then

            ' An echo transport error is shown and returns False, without trying to reconnect.
            Hata("ECO", _tranPrms.RspMem)
            Return False

        Else

            Dim ecrPaired As Boolean = True
            Dim ecrIsLocked As Boolean = True
            Dim kvcLoaded As Boolean = True

            ' An empty or missing status keeps the defaults: paired, unlocked, parameters loaded.
            If _tranPrms.RspMem.groupDF6F.status <> Nothing AndAlso _tranPrms.RspMem.groupDF6F.status <> "" Then
                ' BitArray numbers bits from the least significant bit of the first byte. A set bit
                ' 0 means not paired, bit 1 locked and bit 4 parameters not loaded.
                Dim cihazStatus As New BitArray(Utils.HexStr2ByteArr(_tranPrms.RspMem.groupDF6F.status))
                ecrPaired = Not CBool_(cihazStatus.Get(0), False)
                ecrIsLocked = CBool_(cihazStatus.Get(1), False)
                kvcLoaded = Not CBool_(cihazStatus.Get(4), False)
            End If

            ' Or instead of OrElse makes no difference here, since both flags are already
            ' computed. Unpaired or locked leads to a full reconnect, whose result is returned.
            If Not ecrPaired Or ecrIsLocked Then
                Return Baglanti()
            Else
                If Not kvcLoaded Then
                    Hata("ECHOO", Nothing, "Cihaz parametreleri yüklenmemiş")
                End If
                Return True
            End If

        End If

    End Function

    ''' <summary>
    ''' Sends CH_ping and brings the register to a state that can take a sale. A missing status
    ''' triggers a reconnect, TranStatus 3 or 4 discards the current receipt, cashier id "255"
    ''' triggers a login, and any mode other than "02" is switched to "02". Any exception shows a
    ''' short timed message and returns False.
    ''' </summary>
    Private Function Ping() As Boolean

        Try

            _tranPrms.ReqTag = Tags.CH_ping
            _tranPrms.ReqMem = New Members
            _tranPrms.RspMem = New Members

            _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)

            ' A reply without TranStatus is treated as a lost link. The result of a full Baglanti,
            ' which ends with another Ping, is returned.
            If IsNothing(_tranPrms.RspMem.TranStatus) Then

                Return Baglanti()

            End If

            ' FisIptal overwrites the shared response, so the ping reply is saved and restored;
            ' the checks below read its InternalErrNum, CashierId and EcrMode.
            Select Case CInt_(_tranPrms.RspMem.TranStatus, 0)

                Case 3, 4
                    Dim pingRsp As Members = _tranPrms.RspMem
                    FisIptal()
                    _tranPrms.RspMem = pingRsp

            End Select

            If Convert.ToInt32(_tranPrms.RspMem.InternalErrNum) <> CInt_(ECR_ERRORS.ECRR_OK, 0) Then

                Hata("MX_PING", _tranPrms.RspMem, "Kasa ping edilemiyor / Kasayı kontrol ediniz")
                Return False

            End If

            If _tranPrms.RspMem.CashierId = "255" Then

                If Not KasiyerGirisi() Then
                    Return False
                End If

            End If

            ' Sales need mode "02"; Modmx with no argument sets it.
            If _tranPrms.RspMem.EcrMode <> "02" Then

                If Not Modmx() Then
                    Return False
                End If


            End If

            Return True

        Catch ex As Exception

            Msg.Mesajiver(Mesajci.MesajTuru.Hata, "Kasa ping edilemiyor / Kasayı kontrol ediniz", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Opens the cash drawer; Fis calls it after closing a receipt. An unpaired link is reconnected
    ''' first, but Baglanti's result is not consulted before the command goes out. A failure is
    ''' shown through Hata.
    ''' </summary>
    Public Sub ParaCekmecesiniAc()

        If Not _ei.GMP3Pair.isPaired Then
            Baglanti()
        End If
        _tranPrms.ReqTag = Tags.GMP3_CashiDrawerCtrl

        _tranPrms.ReqMem = New Members
        _tranPrms.RspMem = New Members

        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
        If Convert.ToInt32(_tranPrms.RspMem.InternalErrNum) <> CInt_(ECR_ERRORS.ECRR_OK, 0) Then

            Hata("MX_CEKMECEAC", _tranPrms.RspMem)

        End If
    End Sub

    ''' <summary>
    ''' Discards the open receipt (FastItemSum_discard with ProcessType "A7"). A failure is shown
    ''' through Hata; with ek True, a success is also confirmed to the operator. Callers that still
    ''' need the previous response must save it first, as Ping does.
    ''' </summary>
    Private Sub FisIptal(Optional ek As Boolean = False)
        _tranPrms.ReqTag = Tags.FastItemSum_discard
        _tranPrms.ReqMem = New Members
        _tranPrms.RspMem = New Members
        _tranPrms.ReqMem.ProcessType = "A7"
        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)

        If Convert.ToInt32(_tranPrms.RspMem.InternalErrNum) <> CInt_(ECR_ERRORS.ECRR_OK, 0) Then

            Hata("MX_FIS_IPTAL_HATA", _tranPrms.RspMem)

        Else

            If ek Then Hata("MX_FIS_IPTAL_EK_MESAJ", Nothing, "Fiş iptal edildi")

        End If
    End Sub

    ''' <summary>
    ''' Sets the register mode with the fixed cashier "00". The default "02" is what Ping requires
    ''' before a sale; PingZ, the reports, IKasa_AyarlariYukle and Fis after an expense slip use
    ''' "03". A failure is shown and returns False.
    ''' </summary>
    Private Function Modmx(Optional ByVal md As String = "02") As Boolean
        _tranPrms.ReqTag = Tags.CH_set_Pos_mode
        _tranPrms.ReqMem = New Members
        _tranPrms.RspMem = New Members

        _tranPrms.ReqMem.EcrMode = md

        _tranPrms.ReqMem.CashierId = "00" 'Ünvan mx lerde meslek grupkları ile eşleştirilir
        _tranPrms.ReqMem.CashierPwd = "1234"

        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)

        If Convert.ToInt32(_tranPrms.RspMem.InternalErrNum) <> CInt_(ECR_ERRORS.ECRR_OK, 0) Then

            Hata("MX_MOD", _tranPrms.RspMem, "Kasa satış moduna alınamıyor")
            Return False

        Else

            Return True

        End If
    End Function

    ''' <summary>
    ''' Logs cashier "00" in on the register. Ping calls it when the ping reply shows cashier id
    ''' "255", and Hata and Sor call it for codes 9 and 219. A failure is shown and returns False.
    ''' </summary>
    Private Function KasiyerGirisi() As Boolean
        _tranPrms.ReqTag = Tags.CH_open_Cashier
        _tranPrms.ReqMem = New Members
        _tranPrms.RspMem = New Members

        _tranPrms.ReqMem.CashierId = "00" 'Ünvan mx lerde meslek grupkları ile eşleştirilir
        _tranPrms.ReqMem.CashierPwd = "1234"

        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)

        If Convert.ToInt32(_tranPrms.RspMem.InternalErrNum) <> CInt_(ECR_ERRORS.ECRR_OK, 0) Then

            Hata("MX_KASIYER", _tranPrms.RspMem, "Kasiyer girişi yapılamıyor")
            Return False

        Else

            Return True

        End If

    End Function

    ''' <summary>
    ''' Returns the receipt amount minus the sum of payments already on the device. 0 means fully
    ''' paid. A failed request returns -1.
    ''' </summary>
    Private Function Subtotal() As Decimal

        ' Both running sums are in the register's own units, as read from the response strings.
        Dim kasatutarKurusuz As Decimal = 0
        Dim ntutarKurusuz As Decimal = 0

        _tranPrms.ReqTag = Tags.GetTotals_subtotal 'subtotal
        _tranPrms.ReqMem = New Members

        'ilk kullanım icin diziyi init etmesi lazim 
        _tranPrms.RspMem = New Members With {.CreditPaymentResult = New CreditPaymentResultTable(20 - 1) {},
                                             .VATGrpTotal = New VATGroupTotalTable(8 - 1) {},
                                             .PaymentSummary = New PaymentSummaryTable(3 - 1) {}}


        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
        If Convert.ToInt32(_tranPrms.RspMem.InternalErrNum) <> CInt_(ECR_ERRORS.ECRR_OK, 0) Then
            Return -1
        Else

            ' Payments are summed over PaymentSummryCnt entries of PaymentSummary, skipping
            ' amounts that are not numeric, and the register's Amount minus that sum is returned.
            ' Amount "12500" with summaries "10000" and "2500" gives 0, which lets Fis close the
            ' receipt.
            For i As Integer = 0 To _tranPrms.RspMem.PaymentSummryCnt - 1
                If (IsNumeric(_tranPrms.RspMem.PaymentSummary(i).Amount)) Then
                    ntutarKurusuz += CDec_(_tranPrms.RspMem.PaymentSummary(i).Amount, 0)
                End If
            Next
            ' A non-numeric Amount counts as 0, so the result can then come out negative.
            If (IsNumeric(_tranPrms.RspMem.Amount)) Then
                kasatutarKurusuz = CDec_(_tranPrms.RspMem.Amount, 0)
            End If
            kasatutarKurusuz = kasatutarKurusuz - ntutarKurusuz
            Return (kasatutarKurusuz)
        End If
    End Function

    ''' <summary>
    ''' Shared scratch for one command: the tag plus the request and response Members. It is a
    ''' structure held in a field, so the assignments through _tranPrms change that field in place.
    ''' </summary>
    Private Structure TranParams
        Public ReqTag As Tags
        Public ReqMem As Members
        Public RspMem As Members
    End Structure

#Region "zedit"
    ''' <summary>
    ''' The same connection sequence as Baglanti, but the port comes from YazarkasaPort, dialogs are
    ''' always shown, and the final check is PingZ, which leaves the register in mode "03". RaporZ
    ''' uses it.
    ''' </summary>
    Private Function BaglantiZ() As Boolean

        If My.Computer.Network.IsAvailable Then
            _ei.SetLogStat(True, "Logs")

            Dim mx As New CommMedia
            mx.strServerAddr = YazarkasaIp
            mx.iServerPort = YazarkasaPort
            Dim retval As Integer

            Try
                _ei.COMM_Close()
                retval = _ei.COMM_Open(COMMTYPE.COMM_UDP, mx)
            Catch ex As Exception

                Hata("MX915_BAGLANTI-0", Nothing, "Kasa bağlantısı yok ve/veya IP/PORT yanlış,ex")
                Return False
            End Try

            If retval = -1 Then

                Hata("MX915_BAGLANTI-1", Nothing, "Kasa bağlantısı yok ve/veya IP/PORT yanlış,-1")
                Return False

            End If

            If retval <> CInt_(ECR_ERRORS.ECRR_OK, 0) Then

                Hata("MX915_BAGLANTI-2", _tranPrms.RspMem, "Kasa bağlantısı yok ve/veya IP/PORT yanlış-h")
                Return False

            End If

            _tranPrms.ReqTag = Tags.GMP3_Pair
            _tranPrms.ReqMem = New Members
            _tranPrms.RspMem = New Members
            _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)

            If Convert.ToInt32(_tranPrms.RspMem.InternalErrNum) <> CInt_(ECR_ERRORS.ECRR_OK, 0) Then

                Hata("MX915_BAGLANTI_msgREQ_GMP3Pair", _tranPrms.RspMem)
                Return False

            End If
            Return PingZ()
        Else

            Hata("MX_KASA_IP_PING", Nothing, "Bilgisayarınız ağa bağlı güzükmüyor " & ControlChars.NewLine & "Ağ bağnaltınızı kotrol ediniz")

            Return False

        End If


    End Function

    ''' <summary>
    ''' Like Ping, but it requires EcrMode "03" and switches to it otherwise. A missing TranStatus
    ''' reconnects through BaglantiZ. It is public, so it can also be called on its own.
    ''' </summary>
    Public Function PingZ() As Boolean

        Try

            _tranPrms.ReqTag = Tags.CH_ping
            _tranPrms.ReqMem = New Members
            _tranPrms.RspMem = New Members

            _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)

            If IsNothing(_tranPrms.RspMem.TranStatus) Then

                Return BaglantiZ()

            End If

            Select Case CInt_(_tranPrms.RspMem.TranStatus, 0)

                ' The same save-and-restore of the ping reply as in Ping, because FisIptal
                ' replaces the shared response.
                Case 3, 4
                    Dim pingRsp As Members = _tranPrms.RspMem
                    FisIptal()
                    _tranPrms.RspMem = pingRsp

            End Select

            If Convert.ToInt32(_tranPrms.RspMem.InternalErrNum) <> CInt_(ECR_ERRORS.ECRR_OK, 0) Then

                Hata("MX_PING", _tranPrms.RspMem, "Kasa ping edilemiyor / Kasayı kontrol ediniz")
                Return False

            End If

            If _tranPrms.RspMem.CashierId = "255" Then

                If Not KasiyerGirisi() Then
                    Return False
                End If

            End If

            If _tranPrms.RspMem.EcrMode <> "03" Then

                If Not Modmx("03") Then
                    Return False
                End If

            End If

            Return True

        Catch ex As Exception

            Msg.Mesajiver(Mesajci.MesajTuru.Hata, "Kasa ping edilemiyor / Kasayı kontrol ediniz", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)

            Return False

        End Try

    End Function

#End Region
    '''<summary>
    ''' 
    '''x rapor alma tuşuna Mali raporlar formundaki X Rapor Al basilirsa
    ''' 
    ''' 
    ''' </summary>

    Public Sub RaporX()

        ' Baglanti ends in Ping, which leaves mode "02", so the mode is set to "03" next; that
        ' result is not checked. ReportType is the enum value as lowercase hex of at least three
        ' digits. Errors show a timed message only.
        If Baglanti() Then
            Modmx("03")
            _tranPrms.ReqTag = Tags.CH_report

            _tranPrms.ReqMem = New Members
            _tranPrms.RspMem = New Members

            _tranPrms.ReqMem.ReportType = String.Format("{0:x3}", CInt_(ECR_RPRT_TYPS.TP_Z, 0))

            _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)

            If Convert.ToInt32(_tranPrms.RspMem.InternalErrNum) <> CInt_(ECR_ERRORS.ECRR_OK, 0) Then
                Msg.Mesajiver(Mesajci.MesajTuru.Hata, EcrInterface.GetErrorExplain(Convert.ToInt32(_tranPrms.RspMem.InternalErrNum)), "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
            End If
        End If

    End Sub
    Public Sub RaporZ()
        ' BaglantiZ already leaves mode "03", so no Modmx call is needed.
        ' KasadanZRaporuAlindiPostanRaporAl runs only when the report command succeeded.
        If BaglantiZ() Then
            _tranPrms.ReqTag = Tags.CH_report

            _tranPrms.ReqMem = New Members
            _tranPrms.RspMem = New Members

            _tranPrms.ReqMem.ReportType = String.Format("{0:x3}", CInt_(ECR_RPRT_TYPS.TP_REPORT_tip_Z, 0))

            _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)


            If Convert.ToInt32(_tranPrms.RspMem.InternalErrNum) <> CInt_(ECR_ERRORS.ECRR_OK, 0) Then
                Msg.Mesajiver(Mesajci.MesajTuru.Hata, EcrInterface.GetErrorExplain(Convert.ToInt32(_tranPrms.RspMem.InternalErrNum)), "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                Return
            End If
            KasadanZRaporuAlindiPostanRaporAl()
        End If

    End Sub
    Public Sub RaporZAralikli(ByVal z1 As Integer, ByVal z2 As Integer, ByVal detayli As Boolean)
        ' The connection and mode calls go through VerifonMx915, while the request is built in
        ' this instance's _tranPrms. Z numbers are padded to FIELD_WIDTH.MX_INT_NUM_WIDTH. The
        ' report type is the constant as lowercase hex (&H400105 gives "400105"), and detayli
        ' picks the detailed or the summary constant.
        If VerifonMx915.Baglanti() Then
            VerifonMx915.Modmx("03")
            _tranPrms.ReqTag = Tags.CH_report
            _tranPrms.ReqMem = New Members
            _tranPrms.RspMem = New Members
            If z1.ToString.Length > 0 AndAlso z2.ToString.Length > 0 Then
                _tranPrms.ReqMem.StartZNo = z1.ToString.PadLeft(CInt_(FIELD_WIDTH.MX_INT_NUM_WIDTH, 0), "0")
                _tranPrms.ReqMem.EndZNo = z2.ToString.PadLeft(CInt_(FIELD_WIDTH.MX_INT_NUM_WIDTH, 0), "0")
                If detayli Then
                    _tranPrms.ReqMem.ReportType = String.Format("{0:x3}", CInt_(CType(&H400105, ECR_RPRT_TYPS), 0)) 'Z aralikli Detaylı
                Else
                    _tranPrms.ReqMem.ReportType = String.Format("{0:x3}", CInt_(CType(&H400205, ECR_RPRT_TYPS), 0)) 'Z aralikli Ozet

                End If
            Else
                Msg.Mesajiver(Mesajci.MesajTuru.Bosgecilemez, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                Return
            End If

            VerifonMx915._ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)

            If Convert.ToInt32(_tranPrms.RspMem.InternalErrNum) <> CInt_(ECR_ERRORS.ECRR_OK, 0) Then
                Msg.Mesajiver(Mesajci.MesajTuru.Hata, EcrInterface.GetErrorExplain(Convert.ToInt32(_tranPrms.RspMem.InternalErrNum)), "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
            End If

        End If
    End Sub
    Public Sub RaporTarihAralikli(ByVal t1 As DateTime, ByVal t2 As DateTime, ByVal detayli As Boolean)
        ' The dates come from DateTimePickerDateString. The type constant is formatted the same
        ' way (&H400101 gives "400101"), and the request goes out on this instance's _ei after
        ' connecting through VerifonMx915.
        If VerifonMx915.Baglanti() Then
            VerifonMx915.Modmx("03")
            _tranPrms.ReqTag = Tags.CH_report
            _tranPrms.ReqMem = New Members
            _tranPrms.RspMem = New Members

            _tranPrms.ReqMem.StartDate = DateTimePickerDateString(t1)
            _tranPrms.ReqMem.EndDate = DateTimePickerDateString(t2)
            If detayli Then
                _tranPrms.ReqMem.ReportType = String.Format("{0:x3}", CInt_(CType(&H400101, ECR_RPRT_TYPS), 0)) 'tarih aralikli Detaylı
            Else
                _tranPrms.ReqMem.ReportType = String.Format("{0:x3}", CInt_(CType(&H400201, ECR_RPRT_TYPS), 0)) 'tarih aralikli Ozet
            End If
            _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
            If Convert.ToInt32(_tranPrms.RspMem.InternalErrNum) <> CInt_(ECR_ERRORS.ECRR_OK, 0) Then
                Msg.Mesajiver(Mesajci.MesajTuru.Hata, EcrInterface.GetErrorExplain(Convert.ToInt32(_tranPrms.RspMem.InternalErrNum)), "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
            End If

        End If
    End Sub


    ''' <summary>
    ''' Links to the register at ip unless a ping already succeeds on the current link. Otherwise it
    ''' reopens UDP on port 41200, turns logging on and requests pairing. Failures show two timed
    ''' messages and return False. Unlike Baglanti, it does not ping again afterwards.
    ''' </summary>
    Public Function Esles(ip As String) As Boolean
        _tranPrms.ReqTag = Tags.CH_ping
        _tranPrms.ReqMem = New Members
        _tranPrms.RspMem = New Members

        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)

        If Convert.ToInt32(_tranPrms.RspMem.InternalErrNum) = CInt_(ECR_ERRORS.ECRR_OK, 0) Then
            Return True
        Else
            Dim retval As Integer = CInt_(ECR_ERRORS.ECRR_OK, 0)
            Dim mx As New CommMedia
            mx.strServerAddr = ip
            mx.iServerPort = 41200
            Try
                _ei.COMM_Close()
                retval = _ei.COMM_Open(COMMTYPE.COMM_UDP, mx)
            Catch ex As Exception
                Msg.Mesajiver(Mesajci.MesajTuru.Hata, "KASA_BAGLANTINIZI_KOTROL_EDIN", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                Return False
            End Try
            If retval <> CInt_(ECR_ERRORS.ECRR_OK, 0) Then
                Msg.Mesajiver(Mesajci.MesajTuru.Hata, "KASA_BAGLANTINIZI_KOTROL_EDIN", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                Msg.Mesajiver(Mesajci.MesajTuru.Hata, EcrInterface.GetErrorExplain(Convert.ToInt32(_tranPrms.RspMem.InternalErrNum)), "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                Return False
            End If
            _ei.SetLogStat(True, "Logs")
            _tranPrms.ReqTag = Tags.GMP3_Pair
            _tranPrms.ReqMem = New Members
            _tranPrms.RspMem = New Members
            _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
            If Convert.ToInt32(_tranPrms.RspMem.InternalErrNum) <> CInt_(ECR_ERRORS.ECRR_OK, 0) Then
                Msg.Mesajiver(Mesajci.MesajTuru.Hata, "KASA_ESLESMESI_YAPILAMADI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                Msg.Mesajiver(Mesajci.MesajTuru.Hata, EcrInterface.GetErrorExplain(Convert.ToInt32(_tranPrms.RspMem.InternalErrNum)), "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                Return False
            End If
            Return True
        End If

    End Function

    ''' <summary>
    ''' Sets a register up from local data. It pairs with Esles, sets the system configuration,
    ''' reads the device VAT rates, logs the cashier in and switches to mode "03". It then assigns
    ''' each STOK_VERGI row to a department with the matching VAT group and writes the header lines.
    ''' Error 207 on a department or header stops the rest; other errors are shown and the next item
    ''' is tried.
    ''' </summary>
    Public Sub IKasa_AyarlariYukle(ip As String, Optional basliklar As ArrayList = Nothing)
        If Not Esles(ip) Then Return
        '1 =decimal
        '0 =nondecimal=hex
        '2 =2 mode
        Dim ecrconfigconfig As UInt64 = 0

        ' Only bit 0 is set. It is sent as 16 uppercase hex digits: "0000000000000001".
        _tranPrms.ReqTag = Tags.CH_set_System_Configuration
        _tranPrms.ReqMem = New Members
        _tranPrms.RspMem = New Members

        'decimal bit 0
        ecrconfigconfig = ecrconfigconfig Or 1

        'hex
        _tranPrms.ReqMem.EcrConfig = String.Format("{0:X16}", ecrconfigconfig)


        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)

        ' A configuration failure is only reported; setup continues.
        If Convert.ToInt32(_tranPrms.RspMem.InternalErrNum) <> CInt_(ECR_ERRORS.ECRR_OK, 0) Then
            Msg.Mesajiver(Mesajci.MesajTuru.Hata, "ERC_CONFIG_AYARLANAMADI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
            Msg.Mesajiver(Mesajci.MesajTuru.Hata, EcrInterface.GetErrorExplain(Convert.ToInt32(_tranPrms.RspMem.InternalErrNum)), "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
        End If


        _tranPrms.ReqTag = Tags.GetECRinfo_VatRates
        _tranPrms.ReqMem = New Members
        _tranPrms.RspMem = New Members

        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)

        ' Without VAT rates nothing else is configured, and no message is shown.
        If Convert.ToInt32(_tranPrms.RspMem.InternalErrNum) <> CInt_(ECR_ERRORS.ECRR_OK, 0) Then
            Return
        End If

        ' Copied out now, because the next commands replace the shared response.
        Dim vatRates = _tranPrms.RspMem.VatRates

        'vat ayarları
        _tranPrms.ReqTag = Tags.CH_open_Cashier
        ' The login result is not checked. The mode switch that follows is checked, and its
        ' failure ends setup without a message.
        _tranPrms.ReqMem = New Members
        _tranPrms.RspMem = New Members

        _tranPrms.ReqMem.CashierId = "00" 'Ünvan mx lerde meslek grupkları ile eşleştirilir
        _tranPrms.ReqMem.CashierPwd = "1234"

        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)

        'X moda alınıyor çünkü open cashier yapınca ECR_MODE DEĞİŞİYOR
        _tranPrms.ReqTag = Tags.CH_set_Pos_mode
        _tranPrms.ReqMem = New Members
        _tranPrms.RspMem = New Members

        _tranPrms.ReqMem.EcrMode = "03"

        _tranPrms.ReqMem.CashierId = "00" 'Ünvan mx lerde meslek grupkları ile eşleştirilir
        _tranPrms.ReqMem.CashierPwd = "1234"

        _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)

        If Convert.ToInt32(_tranPrms.RspMem.InternalErrNum) <> CInt_(ECR_ERRORS.ECRR_OK, 0) Then
            Return
        End If

        If vatRates.ToString.Trim <> "" Then


            ' Maps each two-character rate in VatRates to its zero-based group index over the
            ' first eight slices; a rate that repeats keeps its first index. If the second slice
            ' is "08", rate 8 maps to group 1.
            Dim departmandag As New Hashtable
            For j As Integer = 0 To 8 - 1
                Dim sd As String = Mid(vatRates, j * 2 + 1, 2)

                If Not departmandag.Contains(sd) Then
                    departmandag.Add(sd, j)
                End If

            Next

            ' One department assignment is sent per tax row, using its name, its retail VAT rate
            ' and its register department number.
            Using sorgu As DataTable = DblLocal.GetDataTable("SELECT AD, KDV_PAREKENDE,KASA_DEPARTMAN_NO FROM STOK_VERGI ")


                For i As Integer = 0 To sorgu.Rows.Count - 1


                    _tranPrms.ReqTag = Tags.StandInf_department_assign
                    _tranPrms.ReqMem = New Members
                    _tranPrms.RspMem = New Members
                    ' DepartmentId is KASA_DEPARTMAN_NO minus one, without padding: department 1
                    ' gives "0", unlike the two-digit DepartId on sale lines.
                    _tranPrms.ReqMem.DepartmentId = (CInt_(sorgu(i).Item("KASA_DEPARTMAN_NO"), 0) - 1).ToString
                    Dim idval As Integer = CInt_(sorgu(i).Item("KDV_PAREKENDE"), 0)
                    ' The retail VAT rate is looked up as two digits, so 8 becomes "08". A rate
                    ' that is not among the device's groups is reported and its department is
                    ' skipped.
                    Dim idstr As String = Mid(idval.ToString, 1, 2).PadLeft(2, "0"c)
                    If Not departmandag.Contains(idstr) Then
                        Msg.Mesajiver(Mesajci.MesajTuru.Hata, "KDV oranı kasada tanımlı değil: " & idstr & " " & sorgu(i).Item("AD").ToString, "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                        Continue For
                    End If
                    ' The department is created with a zero price, unit "ADET" and a limit of
                    ' FisLimiti in hundredths as 12 digits (1000 gives "000000100000").
                    _tranPrms.ReqMem.VatGroup = departmandag(idstr).ToString
                    _tranPrms.ReqMem.ItemName = sorgu(i).Item("AD").ToString
                    _tranPrms.ReqMem.Amount = "000000000000"
                    _tranPrms.ReqMem.DepLimitAmount = CInt_(FisLimiti * 100, 0).ToString.PadLeft(6 * 2, "0"c)
                    _tranPrms.ReqMem.UnitCode = "ADET"
                    _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)

                    If Convert.ToInt32(_tranPrms.RspMem.InternalErrNum) <> CInt_(ECR_ERRORS.ECRR_OK, 0) Then
                        Msg.Mesajiver(Mesajci.MesajTuru.Hata, EcrInterface.GetErrorExplain(Convert.ToInt32(_tranPrms.RspMem.InternalErrNum)), "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                    End If
                    ' Error 207 ends the whole setup, headers included. Hata is not used here, so
                    ' the reports form does not open.
                    If Convert.ToInt32(_tranPrms.RspMem.InternalErrNum) = 207 Then
                        Return
                    End If
                Next
            End Using
        End If
        ' One request object is reused for every header line, with only HeaderText and LineNum
        ' replaced. Lines are numbered from 0 in list order, an empty text is sent as a single
        ' space, and each text goes through TrCharReplace first.
        _tranPrms.ReqTag = Tags.StandInf_set_header_text
        _tranPrms.ReqMem = New Members
        _tranPrms.RspMem = New Members

        Dim i3 As Integer = 0
        If basliklar IsNot Nothing Then
            For Each basligi As String In basliklar
                _tranPrms.ReqMem.HeaderText = TrCharReplace(basligi)
                If _tranPrms.ReqMem.HeaderText = "" Then _tranPrms.ReqMem.HeaderText = " "
                _tranPrms.ReqMem.LineNum = i3.ToString
                i3 += 1

                _ei.SendCmd2ECR(_tranPrms.ReqTag, _tranPrms.ReqMem, _tranPrms.RspMem)
                If Convert.ToInt32(_tranPrms.RspMem.InternalErrNum) <> CInt_(ECR_ERRORS.ECRR_OK, 0) Then
                    Msg.Mesajiver(Mesajci.MesajTuru.Hata, EcrInterface.GetErrorExplain(Convert.ToInt32(_tranPrms.RspMem.InternalErrNum)), "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                End If
                ' As with departments, error 207 stops the remaining header lines; other errors
                ' move on to the next line.
                If Convert.ToInt32(_tranPrms.RspMem.InternalErrNum) = 207 Then
                    Return
                End If


            Next
        End If

    End Sub

    ''' <summary>
    ''' Replaces each of six characters with the character at the same index in the second array;
    ''' every other character is left as it is. Char.ConvertFromUtf32 returns a one-character
    ''' string, which becomes the Char stored in each array.
    ''' </summary>
    Private Function TrCharReplace(str As String) As String
        Dim specchars As Char() = {Char.ConvertFromUtf32(240),
                                   Char.ConvertFromUtf32(254),
                                   Char.ConvertFromUtf32(253),
                                   Char.ConvertFromUtf32(222),
                                   Char.ConvertFromUtf32(221),
                                   Char.ConvertFromUtf32(208)}

        Dim normalchar As Char() = {Char.ConvertFromUtf32(287),
                                    Char.ConvertFromUtf32(351),
                                    Char.ConvertFromUtf32(305),
                                    Char.ConvertFromUtf32(350),
                                    Char.ConvertFromUtf32(304),
                                    Char.ConvertFromUtf32(286)}

        For i As Integer = 0 To specchars.Length - 1

            ' String.Replace swaps every occurrence. The pairs are applied in order, and no
            ' replacement character is also a source, so the order does not change the result.
            str = str.Replace(specchars(i), normalchar(i))

        Next
        Return str
    End Function

End Class
End Namespace
