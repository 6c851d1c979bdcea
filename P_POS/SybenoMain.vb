' Drives a fiscal cash register through SybenoDLL so that a finished POS sale is printed as a
' receipt or invoice, and the payments the register reports are stored back on the sale. Fis is
' the entry point and calls the private steps in a fixed order: pairing, resuming or cancelling an
' unfinished receipt, opening the document, adding items, sending the batch, the subtotal
' discount, the payments, finishing, and recording collections. Every device reply is written into
' the one shared _result object, and each step reads its Hata and Mesaj before the next call.
' HataGosterCiksinMi turns a reply code into a dialog and tells callers whether to abort or to
' ping the device and continue. The class is a lazily created singleton, so all callers share the
' same device connection and reply state.
Imports P_POS.Sabitler
Imports GMPSmartDLLNet
Imports Extensions
Public Class SybenoMain

    ''' <summary>
    ''' Device wrapper, built once from the serial number and IP that YazarKasaUtil holds at
    ''' construction time; later changes to those settings have no effect on the existing instance.
    ''' </summary>
    Private ReadOnly _kasa As SybenoDLL
    ''' <summary>
    ''' Holds the last device reply. Every step overwrites Al and reads Hata, Mesaj or Odemeler
    ''' straight afterwards, so calls must not be interleaved.
    ''' </summary>
    Private ReadOnly _result As SybenoKasaDonus

    ''' <summary>
    ''' Created on the first GetInstance call and reused afterwards; the private constructor makes
    ''' this the only way to get an instance.
    ''' </summary>
    Private Shared Lazy As Lazy(Of SybenoMain)

#Region "Common Methods"
    ''' <summary>
    ''' Pairs with the register while a waiting message is shown. It returns True only when the
    ''' reply carries no error; errors and exceptions are logged and give False. The Finally block
    ''' closes the waiting message on every path.
    ''' </summary>
    Public Function Esles(Optional iptal As Boolean = False) As Boolean
        Try
            WaitingMessage.BekleyiciMessageOpen()
            WaitingMessage.BekleyiciMessageSetDescription("Kasa ile eşleşiliyor")
            _result.Al = _kasa.Esles(iptal).ToString()
            If _result.Hata Then
                GetLog("SybenoMain").WriteError("Esles " & _result.Mesaj)
                Return False
            End If

            Return True
        Catch ex As Exception
            GetLog("SybenoMain").WriteError("Esles", ex)
            Return False
        Finally
            WaitingMessage.BekleyiciMessageClose()
        End Try
    End Function
    ''' <summary>
    ''' Sends the department and VAT table to the register, pairing first if needed. The receipt
    ''' limit is multiplied by 100 because the device takes amounts in hundredths, so a limit of
    ''' 5000 is sent as 500000.
    ''' </summary>
    Public Function DepartmanYolla(basliklar As String()) As Boolean
        Dim dtDepartmanlar As DataTable = DblLocal.GetDataTable("SELECT AD, KDV_PAREKENDE, KASA_DEPARTMAN_NO FROM STOK_VERGI ").Value
        If Not _kasa.Eslesti Then
            Esles()
        End If
        Dim sonuc = _kasa.DepartmanGonder(dtDepartmanlar, basliklar, CInt_(YazarKasaUtil.FisLimiti, 0) * 100, "0000")
        ' The reply has the form "status|code", where status "1" marks an error. The method
        ' returns False only when the dialog for that code says to abort; otherwise it shows the
        ' completion notice and returns True.
        If sonuc.ToString.Split("|"c)(0) = "1" AndAlso HataGosterCiksinMi(sonuc.ToString.Split("|"c)(1)) Then
            Return False
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "İşlem sırası tamamlandı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
        End If
        Return True
    End Function
    ''' <summary>
    ''' Shows a dialog for a device error code and returns True when the caller should abort the
    ''' operation. It returns False when the caller may ping the device and carry on.
    ''' </summary>
    Public Function HataGosterCiksinMi(hata As String) As Boolean
        Select Case hata.ToString().Trim()
            ' Code 61447 shows the prompt to restore the register connection and returns False, so
            ' callers continue after the user closes the dialog.
            Case "61447"
                Using frm = New BilgilendirFrm()
                    frm.baslikLabel.Text = "I N G E N I C O"
                    frm.metinLabel.Text = "<size=12>Kasadan bilgi alınamıyor <br><b>lütfen <color=#ff0000>kasa bağlantısını</color> sağladıktan <br><color=#ff0000><size=24>SONRA</size></color></b><br> bu ekranı kapatınız</size>"
                    frm.ShowDialog()
                End Using
                Return False
            ' Code 32 shows the out-of-paper prompt and returns True; _urunleriKasayaYaz checks
            ' for this code to cancel the receipt and start the sale again.
            Case "32"

                Using frm = New BilgilendirFrm()
                    frm.baslikLabel.Text = "I N G E N I C O"
                    frm.metinLabel.Text = "<size=12>Kasada kağıt bitti <br><b>lütfen <color=#ff0000>KAĞIT</color> taktıktan <br><color=#ff0000><size=24>SONRA</size></color></b><br> bu ekranı kapatınız</size>"
                    frm.ShowDialog()
                End Using
                Return True
            ' Any other text, including free messages passed in by Fis, is shown as it is and
            ' treated as a reason to abort.
            Case Else
                Using frm = New BilgilendirFrm()
                    frm.baslikLabel.Text = "I N G E N I C O"
                    frm.metinLabel.Text = "<size=13>" & hata & "</size>"
                    frm.ShowDialog()
                End Using
                Return True
        End Select
    End Function

#End Region

    ''' <summary>
    ''' The IsNothing check only creates the Lazy wrapper; the instance itself is built on the first
    ''' read of Lazy.Value.
    ''' </summary>
    Public Shared Function GetInstance() As SybenoMain
        If IsNothing(Lazy) Then
            Lazy = New Lazy(Of SybenoMain)(Function() New SybenoMain())
        End If

        Return Lazy.Value
    End Function
  
    ''' <summary>
    ''' IP tabanlı çalışan singleton
    ''' </summary>
    Private Sub New()
        _result = New SybenoKasaDonus()
        _kasa = New SybenoDLL(YazarKasaUtil.Serino, YazarKasaUtil.Ip)
    End Sub

    ''' <summary>
    ''' Prints the current sale on the register and returns True when the payments were recorded.
    ''' The POS screen stays disabled for the whole run, and the Finally block re-enables it on
    ''' every exit path, including exceptions, which are logged and give False. The steps must stay
    ''' in this order because each device call depends on the state that the previous one left in
    ''' the register.
    ''' </summary>
    Public Function Fis(belge As BelgeTipi) As Boolean
        Try
            Dim hataVarmi As Boolean = False
            Pos_ekrani.Enabled = False

            If Not _kasa.Eslesti Then
                ' Pairing is done with the cancel flag only when the sale has no register
                ' reference yet, so an unfinished receipt that may still be resumed is not
                ' disturbed.
                Esles(Pos_ekrani.Refnumber = 0)
            End If

            ' After a failed pairing, _result.Mesaj still holds the pairing reply, and that reply
            ' is what the user sees.
            If Not _kasa.Eslesti Then
                HataGosterCiksinMi(_result.Mesaj)
                Return False
            End If

            ' A positive Refnumber means an earlier attempt already opened a receipt on the
            ' register for this sale, so its state is checked before anything new is started.
            If Pos_ekrani.Refnumber > 0 Then
                _BitmemisFisVarmi()
                ' Mesaj "0" with no error means the earlier receipt can be resumed: the stored
                ' reference is restored and the method goes straight to reading the payments and
                ' closing.
                If Not _result.Hata AndAlso _result.Mesaj.Equals("0") Then
                    _kasa.ReferansNumarasi = Pos_ekrani.Refnumber
                    Return _tahsilatariIsleFisiBitir(belge, hataVarmi)
                End If

                ' Mesaj "-1" means the earlier receipt already holds payments. Each one is
                ' cancelled by its index from 0 upward, then the receipt is cancelled and closed,
                ' and the user is told to remove the items added later before trying again.
                If _result.Mesaj.Equals("-1") Then
                    If _result.Odemeler.Count > 0 Then
                        Dim hata = String.Empty
                        For i As Integer = 0 To _result.Odemeler.Count - 1
                            hata = _kasa.OdemeIptal(CUShort(i)).Mesaj
                        Next
                        GetLog(GetType(SybenoMain).ToString()).WriteError(hata)
                        _kasa.FisIptal(0UL)
                        _kasa.FisiKapat(0UL)
                    End If
                    HataGosterCiksinMi("Fişte banka ödemesi var <br><b>Fişe SONRADAN eklediğiniz ürünleri<br><color=#ff0000>FİŞTEN ÇIKARINIZ<color></b>")
                    Return False
                End If

                ' Any other reply discards the old reference on both the device and the screen, so
                ' the sale is printed from the start as a new receipt.
                _kasa.ReferansNumarasi = 0

                Pos_ekrani.Refnumber = 0
            End If

            ' _fisiBaslat only writes its reply into _result, so the error check below is how a
            ' failed start is detected.
            _fisiBaslat(belge)

            If _result.Hata Then
                HataGosterCiksinMi(_result.Mesaj)
                Return False
            End If

            Dim yazarkasaSatirlariToplami As Decimal = 0D
#Region "İndirim - Puan - HediyeÇeki"
            Dim puanToplami = Pos_ekrani.Toplamlar.GetPuanTotal

            Dim hediyeCekiToplami = Pos_ekrani.Toplamlar.GetHediyeCekiTotal
            ' The new register reference is saved in POS_GECICI straight away, so a retry after a
            ' crash takes the Refnumber > 0 path above and does not open a second receipt.
            If Pos_ekrani.Refnumber = 0 Then
                Pos_ekrani.Refnumber = _kasa.ReferansNumarasi
                DblLocal.SaveRow("UPDATE POS_GECICI SET REFNUMBER=" & Pos_ekrani.Refnumber & " WHERE ID=" & Pos_ekrani.Id, True)
            End If

            Dim puanHediyeBarkoduYaz = String.Empty
            Dim footaNote = String.Empty

            ' Builds the extra receipt text: "Puan : x" and/or " H.Çeki : y" with rounded totals,
            ' for example "Puan : 5 H.Çeki : 20" when both are present.
            If puanToplami > 0 Then
                puanHediyeBarkoduYaz = "Puan : " & YuvarlaSatir(puanToplami).ToString
            End If

            If hediyeCekiToplami > 0 Then
                puanHediyeBarkoduYaz = puanHediyeBarkoduYaz & " H.Çeki : " & YuvarlaSatir(hediyeCekiToplami).ToString
            End If

            ' When collection is done before printing, the footer carries the day number.
            If TahsilattanSonraKasayaYaz Then
                footaNote = "Çağrıno: " & belge.GunNo
            End If
#End Region

            ' Items are sent either one per sale line, which also totals the negative lines into
            ' yazarkasaSatirlariToplami, or grouped per department, which sets hataVarmi to True;
            ' that flag is later passed on as the department-sale marker.
            If Not YazarKasaUtil.DevamliDepartmanSat Then
                If Not _urunleriKasaSepetineEkle(yazarkasaSatirlariToplami) Then Return False
            Else
                If Not _urunleriKasaSepetineDepartmanOlarakEkle(hataVarmi) Then Return False
            End If

            ' Items are only queued until this batch call sends them to the device.
            If Not _urunleriKasayaYaz(belge) Then Return False

            If _result.Hata Then
                HataGosterCiksinMi(_result.Mesaj)
                Return False
            End If

            ' For a cancel document the receipt is cancelled and closed right after the items, and
            ' no payments are sent.
            If belge.Iptal Then
                _kasa.FisIptal(0UL)
                _kasa.FisiKapat(0UL)
                Return True
            End If

            ' All reductions go to the register as one subtotal discount: customer discount +
            ' register discount + the total of negative lines + points. For example, 2 + 3 + 1.50
            ' + 0.50 gives 7.00.
            Dim yazarKasaIcınIslenecekIndirimTutari As Decimal = Pos_ekrani.Toplamlar.CariIndirimTutari + Pos_ekrani.Toplamlar.YazarkasaIcinIndirimToplami + yazarkasaSatirlariToplami + puanToplami

            Dim mobilTahsilatlar As List(Of Tahsilat) = New List(Of Tahsilat)()
            Dim mobilTahsilatToplami As Decimal
            ' When the bank application is installed, mobile POS collections are also taken off as
            ' discount, and they are passed to _tahsilatariIsleFisiBitir so they are still
            ' recorded as collections.
            If YazarKasaUtil.BankaUygulamasiYuklu Then
                mobilTahsilatToplami = Pos_ekrani.Toplamlar.MobilPosTahsilatiToplami()
                mobilTahsilatlar = Pos_ekrani.Toplamlar.MobilPosTahsilatlar()
            End If

            yazarKasaIcınIslenecekIndirimTutari = yazarKasaIcınIslenecekIndirimTutari + mobilTahsilatToplami

            If Not _altIndirimleriKasayaYaz(yazarKasaIcınIslenecekIndirimTutari) Then Return False

            ' A meal voucher sale sends only the voucher payment; otherwise bank, credit and cash
            ' are sent in that order, and each of them cancels the receipt itself when it aborts.
            If Pos_ekrani.Toplamlar.Ozet.YemekCeki.Tutar > 0 Then
                If Not _yemekCeki() Then
                    Return False
                End If
            Else
                If Not _banka() Then Return False
                If Not _veresiye() Then Return False
                If Not _nakit(belge) Then Return False
            End If

            ' Amounts are converted to UInteger hundredths; for example, 47.50 becomes 4750. A
            ' negative value overflows the conversion, and the outer Catch turns that into False.
            Dim toplamNakit As UInteger = Pos_ekrani.Toplamlar.Ozet.Nakit * 100
            Dim toplamOdeme As UInteger = (Pos_ekrani.Toplamlar.GenelToplam - Pos_ekrani.Toplamlar.GetTahsilatIndirimiVeHediyecekiTotal) * 100
            ' The balance text is empty unless GetBakiye finds a customer whose balance should be
            ' printed.
            Dim bakiye = GetBakiye(belge)
            ' When the cash share covers the whole payable amount, the finish call also receives
            ' the cash total; for example, 4750 = 4750 selects FisBitirNakit.
            If toplamNakit = toplamOdeme Then
                _result.Al = _kasa.FisBitirNakit(bakiye, puanHediyeBarkoduYaz, footaNote, toplamNakit.ToString()).ToString
            Else
                _result.Al = _kasa.FisBitir(bakiye, puanHediyeBarkoduYaz, footaNote).ToString()
            End If


            ' If the dialog allows continuing after a finish error, the device is pinged and asked
            ' about the unfinished receipt, and that reply replaces _result, which
            ' _tahsilatariIsleFisiBitir checks first.
            If _result.Hata Then
                If Not HataGosterCiksinMi(_result.Mesaj) Then
                    _kasa.Ping_Eco()
                    _result.Al = _kasa.BitmemisFisVarmi(Pos_ekrani.Refnumber, toplamOdeme).ToString()
                End If
            End If

            Return _tahsilatariIsleFisiBitir(belge, hataVarmi, mobilTahsilatlar)
        Catch ex As Exception
            GetLog(GetType(SybenoMain).ToString()).WriteError(ex)
            Return False
        Finally
            Pos_ekrani.Enabled = True
        End Try
    End Function

    ''' <summary>
    ''' Builds the "Son bakiye : x" line for the receipt. It is empty when synchronisation is on, or
    ''' when the customer id is 0 or the default customer.
    ''' </summary>
    Private Function GetBakiye(belgeBilgi As BelgeTipi) As String
        PosFisteSonBakiyeYazilirMi = True
        If Not HasEszamanlama AndAlso Not Pos_ekrani.Carii.Id.In(0, VarsayilanCari) Then
            If PosFisteSonBakiyeYazilirMi Then
                Dim params = New Hashtable From {
                               {"CARI", Pos_ekrani.Carii.Id},
                               {"FIS", -1}
                           }
                ' The server balance, with FIS set to -1, gets every collection with KartId -1
                ' added to it, which is the credit entry that _tahsilatariIsleFisiBitir creates.
                ' For example, a balance of 100 plus a credit of 25 gives "Son bakiye : 125".
                Dim bakiye = DblServer.GetDecimalProcedure("POS_CARI_BAKIYE", params)
                For Each eachTahsilat In Pos_ekrani.Toplamlar.Tahsilatlar
                    If eachTahsilat.KartId = -1 Then
                        bakiye = bakiye + eachTahsilat.Alacak
                    End If
                Next
                If TahsilattanSonraKasayaYaz Then
                    Return "Son bakiye : " & Yuvarla(bakiye).ToString
                Else
                    Return "Son bakiye : " & Yuvarla(bakiye).ToString
                End If
            Else
                Return ""
            End If

        End If
        Return ""
    End Function

    ''' <summary>
    ''' Sends the card payments. A mobile POS card is sent as payment type 16 only when the bank
    ''' application is not installed, and a regular card goes through the bank flow only when it is
    ''' installed. The other two combinations send nothing here; with the bank application
    ''' installed, mobile POS amounts were already taken off as discount in Fis.
    ''' </summary>
    Private Function _banka() As Boolean
        Dim toplamOdeme As UInteger
        If Pos_ekrani.Toplamlar.Ozet.KrediKartlari.Count > 0 Then
            Dim odemeSirasinaGoreEklenenOdemeler As New List(Of Integer)
            Dim odemeSira As Integer = 0
            Dim toplamKrediKarti As Integer = Pos_ekrani.Toplamlar.Ozet.KrediKartlari.Count
            For Each temp In Pos_ekrani.Toplamlar.Ozet.KrediKartlari
                ' Tutar × 100 is sent in hundredths. If the dialog says to abort, the receipt is
                ' cancelled and closed; if it says to continue, the device is pinged and the loop
                ' goes on to the next card.
                If Not YazarKasaUtil.BankaUygulamasiYuklu AndAlso YazarKasaUtil.IsMobilPos(temp.Id) Then
                    toplamOdeme = temp.Tutar * 100
                    _result.Al = _kasa.OdemeNakitDiger(toplamOdeme, CType(16, EPaymentTypes)).ToString()
                    If _result.Hata AndAlso HataGosterCiksinMi(_result.Mesaj) Then
                        _kasa.FisIptal(0UL)
                        _kasa.FisiKapat(0UL)
                        Return False
                    ElseIf _result.Hata Then
                        _kasa.Ping_Eco()
                    End If
                Else
                    ' odemeSira is passed ByRef, so the index keeps counting across cards and each
                    ' successful bank payment gets its own position in the shared list.
                    If YazarKasaUtil.BankaUygulamasiYuklu AndAlso Not YazarKasaUtil.IsMobilPos(temp.Id) Then
                        If Not _bankaTahsilat(temp, odemeSirasinaGoreEklenenOdemeler, odemeSira) Then
                            Return False
                        End If
                    End If
                End If
            Next
        End If
        Return True
    End Function

    ''' <summary>
    ''' Takes one bank card payment with its installment count. Successful payments are recorded by
    ''' their order index, so that a later abort can cancel every earlier one. For example, if cards
    ''' 0 and 1 succeed and card 2 aborts, OdemeIptal(0) and OdemeIptal(1) are sent.
    ''' </summary>
    Private Function _bankaTahsilat(temp As TahsilatBilgi, odemsilainanlar As List(Of Integer), ByRef odemeSira As Integer) As Boolean
        _result.Al = _kasa.OdemeBanka(temp.Tutar * 100, 0, temp.TaksitSayisi).ToString()
        If _result.Hata Then
            ' For reply 1803 the user chooses between retrying and cancelling the receipt.
            If _result.Mesaj.Equals("1803") Then
                If Not SorSoru(_result.Mesaj, "DIKKAT", "", False, False, True, "YENIDEN_DENE", "KASA_FISINI_IPTAL_ET", 0) Then
                    If HataGosterCiksinMi(_result.Mesaj) Then
                        If Not IsNothing(odemsilainanlar) Then
                            For Each sira In odemsilainanlar
                                _kasa.OdemeIptal(sira)
                            Next
                        End If
                        Return False
                    Else
                        _kasa.Ping_Eco()
                    End If
                Else
                    ' Choosing retry calls the method again with the same card, and the user can
                    ' retry as many times as they like.
                    Return _bankaTahsilat(temp, odemsilainanlar, odemeSira)
                End If
            Else
                If HataGosterCiksinMi(_result.Mesaj) Then
                    If Not IsNothing(odemsilainanlar) Then
                        For Each sira In odemsilainanlar
                            _kasa.OdemeIptal(sira)
                        Next
                    End If
                    Return False
                Else
                    _kasa.Ping_Eco()
                End If
            End If
        Else
            ' Only a successful payment is added to the list and advances the index; a failure
            ' that the dialog lets through adds nothing.
            odemsilainanlar.Add(odemeSira)
            odemeSira += 1
        End If
        Return True
    End Function
    ''' <summary>
    ''' Sends the cash payment as type 1. When the tendered money exceeds both the cash share and
    ''' the sale total and no cards are used, the full tendered amount is sent. For example, 50.00
    ''' against 47.50 sends 5000, which lets the register print the change.
    ''' </summary>
    Private Function _nakit(belge As BelgeTipi) As Boolean
        If belge.Para > Pos_ekrani.Toplamlar.Ozet.Nakit And belge.Para > Pos_ekrani.Toplamlar.Tutar And Pos_ekrani.Toplamlar.Ozet.KrediKartlari.Count = 0 Then
            _result.Al = _kasa.OdemeNakitDiger(belge.Para * 100, CType(1, EPaymentTypes)).ToString()
            If _result.Hata AndAlso HataGosterCiksinMi(_result.Mesaj) Then
                _kasa.FisIptal(0UL)
                _kasa.FisiKapat(0UL)
                Return False
            ElseIf _result.Hata Then
                _kasa.Ping_Eco()
            End If
        ElseIf (Pos_ekrani.Toplamlar.Ozet.Nakit > 0) Then
            ' Otherwise only the cash share is sent, and the tendered amount and change on the
            ' document are reset to zero.
            belge.Para = 0D
            belge.ParaUstu = 0D
            _result.Al = _kasa.OdemeNakitDiger(Pos_ekrani.Toplamlar.Ozet.Nakit * 100, CType(1, EPaymentTypes)).ToString()
            If _result.Hata AndAlso HataGosterCiksinMi(_result.Mesaj) Then
                _kasa.FisIptal(0UL)
                _kasa.FisiKapat(0UL)
                Return False
            ElseIf _result.Hata Then
                _kasa.Ping_Eco()
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Sends the on-credit part as payment type 8192; _tahsilatariIsleFisiBitir later turns that
    ''' type into the credit collection with KartId -1.
    ''' </summary>
    Private Function _veresiye() As Boolean
        If Pos_ekrani.Toplamlar.Ozet.Veresiye > 0 Then
            _result.Al = _kasa.OdemeNakitDiger(Pos_ekrani.Toplamlar.Ozet.Veresiye * 100, CType(8192, EPaymentTypes)).ToString()
            If _result.Hata Then
                If HataGosterCiksinMi(_result.Mesaj) Then
                    _kasa.FisIptal(0UL)
                    _kasa.FisiKapat(0UL)
                    Return False
                Else
                    _kasa.Ping_Eco()
                End If
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Sends the meal voucher payment. The voucher id is looked up by its absolute value, the same
    ''' way _fisiBaslat chooses the receipt type.
    ''' </summary>
    Private Function _yemekCeki() As Boolean
        Dim temp = Math.Abs(Pos_ekrani.Toplamlar.Ozet.YemekCeki.Id)
        ' Vouchers marked to be taken as cash are sent as cash, type 1, which matches the
        ' FisBaslat(1) choice made in _fisiBaslat.
        If YazarKasaUtil.IsNakitKesilecekYemekCeki(temp) Then
            _result.Al = _kasa.OdemeNakitDiger(Pos_ekrani.Toplamlar.Ozet.YemekCeki.Tutar * 100, CType(1, EPaymentTypes)).ToString()
            If _result.Hata Then
                If HataGosterCiksinMi(_result.Mesaj) Then
                    _kasa.FisIptal(0UL)
                    _kasa.FisiKapat(0UL)
                    Return False
                Else
                    _kasa.Ping_Eco()
                End If
            End If

        Else
            ' Default code for OdemeYemekCeki. It is replaced by the voucher's own Aq value when
            ' the voucher info is loaded and that value is positive.
            Dim yemekCekiAq As UShort = 52619
            Dim yemekCeki = YemekCekiInfo(temp)

            If yemekCeki.Yuklumu AndAlso yemekCeki.Aq > 0 Then
                yemekCekiAq = CUShort(yemekCeki.Aq)
            End If

            _result.Al = _kasa.OdemeYemekCeki(Pos_ekrani.Toplamlar.Ozet.YemekCeki.Tutar * 100, yemekCekiAq).ToString()
            If _result.Hata Then
                If HataGosterCiksinMi(_result.Mesaj) Then
                    _kasa.FisIptal(0UL)
                    _kasa.FisiKapat(0UL)
                    Return False
                Else
                    _kasa.Ping_Eco()
                End If
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Sends a single subtotal discount in hundredths; for example, a rounded total of 12.30 is
    ''' sent as 1230. A zero or negative total sends nothing and returns True.
    ''' </summary>
    Private Function _altIndirimleriKasayaYaz(indirimToplami As Decimal) As Boolean
        If indirimToplami > 0 Then
            _result.Al = _kasa.AltIndirim(CInt_(YuvarlaSatir(indirimToplami) * 100, 0)).ToString()

            If _result.Hata Then
                If HataGosterCiksinMi(_result.Mesaj) Then
                    Return False
                Else
                    _kasa.Ping_Eco()
                End If
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Flushes the queued items to the device. On an abort code 32 (out of paper), the receipt is
    ''' cancelled and closed and Fis is run again from the start, and this call still returns False.
    ''' </summary>
    Private Function _urunleriKasayaYaz(belge As BelgeTipi) As Boolean
        _result.Al = _kasa.BachYaz("YAZ", "Ürün").ToString()
        If _result.Hata Then
            If HataGosterCiksinMi(_result.Mesaj) Then
                If _result.Mesaj = "32" Then
                    _kasa.FisIptal(0UL)
                    _kasa.FisiKapat(0UL)
                    Fis(belge)
                End If
                Return False
            Else
                _result.Al = _kasa.Ping_Eco().ToString()
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Sends one line per department instead of per item, so the caller's flag is set to True
    ''' before anything else.
    ''' </summary>
    Private Function _urunleriKasaSepetineDepartmanOlarakEkle(ByRef satisDepartman As Boolean) As Boolean
        satisDepartman = True
        Dim departmanListesi = New Dictionary(Of Long, Decimal)()

        ' Sums line totals per department; for example, lines of 10.00 and 5.50 in department 3
        ' become one entry of 15.50.
        For Each temp As Satir In Pos_ekrani.urunlerPanel.Controls

            If Not departmanListesi.ContainsKey(temp.Departman) Then
                departmanListesi.Add(temp.Departman, temp.Tutar)
            Else
                departmanListesi(temp.Departman) += temp.Tutar
            End If

        Next

        Dim urunNo As UShort = 0
        For Each item In departmanListesi
            ' Departments whose total is zero or negative are skipped, and urunNo advances only
            ' for lines that were sent. Each line goes out with quantity 1 at the total × 100, for
            ' example 1550.
            If item.Value > 0 Then
                _result.Al = _kasa.UrunYaz(urunNo, CInt_(item.Key, 0), CUInt(item.Value * 100), 1, "", "", 0, 0, 0).ToString()
                If _result.Hata Then
                    HataGosterCiksinMi(_result.Mesaj)
                    Return False
                End If
                urunNo += 1
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Sends each non-negative sale line as an item. The totals of negative lines are added to
    ''' satirEksiSatislar, which Fis then includes in the subtotal discount. urunNo advances for
    ''' every line, so item numbers follow the panel order.
    ''' </summary>
    Private Function _urunleriKasaSepetineEkle(ByRef satirEksiSatislar As Decimal) As Boolean
        Dim urunNo As UShort = 0
        For Each temp As Satir In Pos_ekrani.urunlerPanel.Controls
            If temp.Tutar >= 0 Then
                ' The unit price includes each unit's share of extras and bundled items.
                ' satirFiyat is rounded while satirTutar is not, and comparing the two below shows
                ' when the unit price cannot be printed exactly.
                Dim satirFiyat As Decimal = YuvarlaSatir(temp.Fiyat * temp.FiyatCarpani + (temp.UruneklerininTutari + temp.BirliketeSatilanlatTutari) / temp.Miktar)
                Dim satirTutar As Decimal = (temp.Fiyat * temp.FiyatCarpani) + (temp.UruneklerininTutari + temp.BirliketeSatilanlatTutari) / temp.Miktar

                Dim yazarkasaDepartman As Integer = Conv.CInt_(temp.Departman, 0)
                ' The item name is cut to at most 21 characters before cleaning.
                Dim urunAdi As String = Microsoft.VisualBasic.Mid(temp.AdLabel, 1, 21)
                Dim satirIndirimTotal = (temp.IskontoTutar + temp.Promasyon)
                Dim verilenBarkod = String.Empty
                Dim toplamMIktar = temp.Miktar

                If YazarKasaUtil.BarkodYazdir Then
                    verilenBarkod = temp.Barkod
                End If

                'İrsaliye Satirlarinda UrunAdedi Virgullu buluyor 1,00 gibi yazdirma tarama barkodu ile satis yapilirsa.
                Dim miktarBasamagi As Byte = 0
                Dim fiyatBasamagi As Byte = 0
                Dim carpan As Integer = 1
                ' Weighed items, found by their barcode prefix, send the quantity × 1000 with 2
                ' quantity digits and 3 price digits; for example, 0.750 is sent as 750.
                If Sabitler.TeraziTartimBayragi.Contains(Mid(temp.Barkod, 1, 2).ToString) Then
                    miktarBasamagi = 2
                    fiyatBasamagi = 3
                    carpan = 1000
                ElseIf CInt_(toplamMIktar, 0) <> toplamMIktar Then
                    fiyatBasamagi = 2
                    carpan = 100
                End If

                ' When rounding changed the unit price, the line is sent as one unit priced at the
                ' line total plus its discount. When the quantity is not 1, the name becomes
                ' "quantity x name", so the printed total still matches the sale line.
                If satirFiyat <> satirTutar Then
                    miktarBasamagi = 0
                    fiyatBasamagi = 0
                    carpan = 1
                    satirFiyat = temp.Tutar + satirIndirimTotal
                    toplamMIktar = 1
                    If temp.Miktar <> 1 Then
                        urunAdi = "{0}{1}{2}"
                        urunAdi = String.Format(urunAdi, temp.MiktarLabel, "x", temp.AdLabel)
                    End If
                End If

                urunAdi = TemizleKasa(urunAdi, False)

                ' Free items with a known earlier price are sent at that price, with a discount
                ' equal to quantity × price, so that they print at zero.
                If temp.Fiyat = 0 And temp.IkramOncesiFiyat > 0 Then
                    _result.Al = _kasa.UrunYaz(urunNo, yazarkasaDepartman, CUInt(temp.IkramOncesiFiyat * 100), CUInt(toplamMIktar * carpan), urunAdi, verilenBarkod, miktarBasamagi, CInt_(temp.Miktar * temp.IkramOncesiFiyat * 100, 0), fiyatBasamagi).ToString()

                ElseIf temp.Fiyat = 0 Then
                    ' Other zero-price items are sent at 1 hundredth with a discount of quantity ×
                    ' 1 hundredth; for example, quantity 2 gives a discount of 2.
                    _result.Al = _kasa.UrunYaz(urunNo, yazarkasaDepartman, 1, CUInt(toplamMIktar * carpan), urunAdi, verilenBarkod, miktarBasamagi, CInt_(temp.Miktar * 0.01 * 100, 0), fiyatBasamagi).ToString()

                Else
                    _result.Al = _kasa.UrunYaz(urunNo, yazarkasaDepartman, CUInt(satirFiyat * 100), CUInt(toplamMIktar * carpan), urunAdi, verilenBarkod, miktarBasamagi, CInt_(satirIndirimTotal * 100, 0), fiyatBasamagi).ToString()
                End If

                If _result.Hata Then
                    HataGosterCiksinMi(_result.Mesaj)
                    Return False
                End If
            Else
                satirEksiSatislar += Math.Abs(temp.Tutar)
            End If
            urunNo += 1
        Next
        Return True
    End Function
    ''' <summary>
    ''' Opens a receipt or invoice on the device according to the document type and a meal voucher.
    ''' The result is left in _result.
    ''' </summary>
    Private Sub _fisiBaslat(belge As BelgeTipi)
        Pos_ekrani.Toplamlar.Ozet = Nothing
        If Pos_ekrani.Toplamlar.Ozet.YemekCeki.Tutar = 0 Then
            Select Case belge.Tipi
                'NORMAL FIS TIPLERI VERILIYOR
                Case BelgeTipi.Tip.E_ARSIV_ELEKTRONIK, BelgeTipi.Tip.E_ARSIV_KAGIT, BelgeTipi.Tip.E_IRSALIYE_ARSIV, BelgeTipi.Tip.E_YOLCU_BERABERINDE, BelgeTipi.Tip.PAREKEDE_FIS, BelgeTipi.Tip.GIDER_PUSULASI, BelgeTipi.Tip.FATURA, BelgeTipi.Tip.IRSALIYE, BelgeTipi.Tip.E_IRSALIYE, BelgeTipi.Tip.E_FATURA
                    Select Case belge.Tipi
                        Case BelgeTipi.Tip.PAREKEDE_FIS, BelgeTipi.Tip.IRSALIYE, BelgeTipi.Tip.E_IRSALIYE, BelgeTipi.Tip.E_IRSALIYE_ARSIV
                            _result.Al = _kasa.FisBaslat(1).ToString()
                            Return
                        Case BelgeTipi.Tip.FATURA
                            ' An 11-character tax number goes in the third argument and any other
                            ' length in the fourth; both forms start with the serial number
                            ' followed by the document number.
                            If belge.VergiNumarasi.Length = 11 Then
                                _result.Al = _kasa.FaturaBaslat(SybenoDLL.FaturaTipi.FATURA, belge.SeriNo & belge.FisNumarasi, belge.VergiNumarasi, "", False).ToString()
                            Else
                                _result.Al = _kasa.FaturaBaslat(SybenoDLL.FaturaTipi.FATURA, belge.SeriNo & belge.FisNumarasi, "", belge.VergiNumarasi, False).ToString()
                            End If
                            ' Only FATURA and E_ARSIV_KAGIT mark the document for invoice
                            ' printing.
                            belge.FaturaYazilacakMi = True
                            Return
                        Case BelgeTipi.Tip.E_FATURA
                            If belge.VergiNumarasi.Length = 11 Then
                                _result.Al = _kasa.FaturaBaslat(SybenoDLL.FaturaTipi.E_FATURA, belge.SeriNo & belge.FisNumarasi, belge.VergiNumarasi, "", False).ToString()
                            Else
                                _result.Al = _kasa.FaturaBaslat(SybenoDLL.FaturaTipi.E_FATURA, belge.SeriNo & belge.FisNumarasi, "", belge.VergiNumarasi, False).ToString()
                            End If
                            Return
                        Case BelgeTipi.Tip.E_ARSIV_KAGIT
                            If belge.VergiNumarasi.Length = 11 Then
                                _result.Al = _kasa.FaturaBaslat(SybenoDLL.FaturaTipi.E_ARSIV, belge.SeriNo & belge.FisNumarasi, belge.VergiNumarasi, "", False).ToString()
                            Else
                                _result.Al = _kasa.FaturaBaslat(SybenoDLL.FaturaTipi.E_ARSIV, belge.SeriNo & belge.FisNumarasi, "", belge.VergiNumarasi, False).ToString()
                            End If
                            belge.FaturaYazilacakMi = True
                            Return
                        Case BelgeTipi.Tip.E_ARSIV_ELEKTRONIK
                            If belge.VergiNumarasi.Length = 11 Then
                                _result.Al = _kasa.FaturaBaslat(SybenoDLL.FaturaTipi.E_ARSIV, belge.SeriNo & belge.FisNumarasi, belge.VergiNumarasi, "", False).ToString()
                            Else
                                _result.Al = _kasa.FaturaBaslat(SybenoDLL.FaturaTipi.E_ARSIV, belge.SeriNo & belge.FisNumarasi, "", belge.VergiNumarasi, False).ToString()
                            End If
                            Return
                    End Select
                Case Else
                    Return
            End Select
        Else
            ' Receipts that include a meal voucher open with type 1 when the voucher is taken as
            ' cash, and with type 16 otherwise.
            If YazarKasaUtil.IsNakitKesilecekYemekCeki(Math.Abs(Pos_ekrani.Toplamlar.Ozet.YemekCeki.Id)) Then
                _result.Al = _kasa.FisBaslat(1).ToString()
            Else
                _result.Al = _kasa.FisBaslat(16).ToString()
            End If
        End If
    End Sub

#Region "Bitmemiş Fiş İptal İşlemleri"

    ''' <summary>
    ''' Asks the device whether the receipt with this reference and total (× 100) is still open. If
    ''' there is no error, it pings and asks again, so Fis reads the second reply.
    ''' </summary>
    Private Sub _BitmemisFisVarmi()
        _result.Al = _kasa.BitmemisFisVarmi(Pos_ekrani.Refnumber, CUInt(Pos_ekrani.Toplamlar.GenelToplam * 100)).ToString()
        If Not _result.Hata Then
            _kasa.Ping_Eco()
            _result.Al = _kasa.BitmemisFisVarmi(Pos_ekrani.Refnumber, CUInt(Pos_ekrani.Toplamlar.GenelToplam * 100)).ToString()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Reads the payments that the device reports and stores them as sale collections, then closes
    ''' the receipt. It fails early when _result already holds an error, or when the device returned
    ''' no payments.
    ''' </summary>
    Private Function _tahsilatariIsleFisiBitir(belge As BelgeTipi, satisDepartman As Boolean, Optional mobilTahsilatlar As List(Of Tahsilat) = Nothing) As Boolean
        If _result.Hata Then
            HataGosterCiksinMi(_result.Mesaj)
            Return False
        End If

        ' Records on the sale row that the register was used, with its reference, Z number and
        ' receipt number.
        DblLocal.SaveRow("UPDATE POS_GECICI SET KASA_LOG = 1 ,REFNUMBER=" & Pos_ekrani.Refnumber & ",KASA_Z=" & CInt_(_kasa.ZNo, 0) & ",KASA_FIS=" & CInt_(_kasa.FNo, 0) & " WHERE ID =" & Pos_ekrani.Id.ToString(), True)
        Dim tahsilatlar As New List(Of Tahsilat)()

        If Not IsNothing(mobilTahsilatlar) AndAlso mobilTahsilatlar.Count > 0 Then
            tahsilatlar.AddRange(mobilTahsilatlar)
        End If

        If _result.Odemeler.Count > 0 Then
            Dim tahsilatIndirimi As Decimal = Pos_ekrani.Toplamlar.ToplamTahsilatIndirimi
            For Each tahsilat In _result.Odemeler
                ' Entries have the form "type,amount[,code]"; reading stops at the first blank
                ' entry.
                If String.IsNullOrWhiteSpace(tahsilat) Then Exit For
                Dim item = Split(tahsilat, ",")
                Dim tahsilattipi = CInt(item(0))
                Select Case tahsilattipi
                    ' For types 1 and 8 with a positive amount, the collection is the meal voucher
                    ' when there is one, and cash otherwise. For cash, the amount is the tendered
                    ' money if any was given, else the cash share, and the change goes into
                    ' YerelBorc.
                    Case 1, 8
                        If CDec_(item(1), 0) > 0 Then
                            Dim yeKartId As Long
                            Dim yeKartAd As String
                            Dim yeKartAlacak As Decimal

                            If Pos_ekrani.Toplamlar.Ozet.YemekCeki.Tutar > 0 Then
                                yeKartId = Pos_ekrani.Toplamlar.Ozet.YemekCeki.Id
                                yeKartAd = Pos_ekrani.Toplamlar.Ozet.YemekCeki.Ad
                                yeKartAlacak = Pos_ekrani.Toplamlar.Ozet.YemekCeki.Tutar
                            Else
                                yeKartId = KullaniciKasasi
                                yeKartAd = SabitText.Nakit
                                yeKartAlacak = If(belge.Para > 0, belge.Para, Pos_ekrani.Toplamlar.Ozet.Nakit)
                            End If

                            Dim tempTahsilat As New Tahsilat With {
                                .Id = 0,
                                .KartId = yeKartId,
                                .Ad = yeKartAd,
                                .DovizAdAlacak = DovizAdId,
                                .KurAlacak = 1,
                                .Alacak = yeKartAlacak,
                                .DovizAdBorc = DovizAdId,
                                .YerelBorc = belge.ParaUstu,
                                .Borc = 0D,
                                .Indirim = tahsilatIndirimi
                            }
                            ' The collection discount is attached only to the first collection
                            ' created, then reset to zero, so it is never counted twice.
                            tahsilatIndirimi = 0D
                            tahsilatlar.Add(tempTahsilat)
                        End If
                    Case 4
                        ' For type 4, the third field is the device code mapped to an account;
                        ' when there is no code or no match, the cash account is used. The amount
                        ' is given in hundredths, so 1250 becomes 12.50.
                        Dim aqValue = CInt_(item(2), 0)

                        Dim adId As AdId = New AdId()
                        If aqValue > 0 Then
                            adId = YazarKasaUtil.GetAQToId(aqValue)
                        End If

                        Dim tempTahsilatID As Long
                        Dim tempTahsilatAd As String

                        If adId.Id > 0 Then
                            tempTahsilatID = adId.Id
                            tempTahsilatAd = adId.Ad
                        Else
                            tempTahsilatID = KullaniciKasasi
                            tempTahsilatAd = SabitText.Nakit
                        End If


                        Dim tempTahsilat As New Tahsilat With {
                            .Id = 0,
                            .KartId = tempTahsilatID,
                            .Ad = tempTahsilatAd,
                            .DovizAdAlacak = DovizAdId,
                            .KurAlacak = 1,
                            .Alacak = (CDec_(item(1), 0) / 100),
                            .DovizAdBorc = DovizAdId,
                            .YerelBorc = 0,
                            .Borc = 0D,
                            .Indirim = tahsilatIndirimi
                        }
                        tahsilatIndirimi = 0D
                        tahsilatlar.Add(tempTahsilat)
                    ' The amount is matched against the mobile POS cards, and the first card with
                    ' the same amount gives the id and name. With no match, KartId stays 0 and the
                    ' name stays empty.
                    Case 16
                        Dim kredikartiTutari As Decimal = CDec_(item(1), 0) / 100
                        Dim kredikartiId As Long
                        Dim kredikartiAd As String = String.Empty

                        For Each temp In Pos_ekrani.Toplamlar.Ozet.KrediKartlari
                            If YazarKasaUtil.IsMobilPos(temp.Id) Then
                                If temp.Tutar = kredikartiTutari Then
                                    kredikartiId = temp.Id
                                    kredikartiAd = temp.Ad.Trim().Replace(vbCrLf, " ")
                                    Exit For
                                End If
                            End If
                        Next

                        Dim tempTahsilat As New Tahsilat With {
                            .Id = 0,
                            .KartId = kredikartiId,
                            .Ad = kredikartiAd,
                            .DovizAdAlacak = DovizAdId,
                            .KurAlacak = 1,
                            .Alacak = kredikartiTutari,
                            .DovizAdBorc = DovizAdId,
                            .YerelBorc = 0,
                            .Borc = 0D,
                            .Indirim = tahsilatIndirimi
                        }
                        tahsilatIndirimi = 0D
                        tahsilatlar.Add(tempTahsilat)
                    ' The credit collection takes the sale's whole credit amount, not the figure
                    ' reported by the device.
                    Case 8192
                        Dim veresiyeid As Long = -1
                        Dim veresiyeAd As String = SabitText.Veresiye

                        Dim tempTahsilat As New Tahsilat With {
                            .Id = 0,
                            .KartId = veresiyeid,
                            .Ad = veresiyeAd,
                            .DovizAdAlacak = DovizAdId,
                            .KurAlacak = 1,
                            .Alacak = Pos_ekrani.Toplamlar.Ozet.Veresiye,
                            .DovizAdBorc = DovizAdId,
                            .YerelBorc = 0,
                            .Borc = 0D,
                            .Indirim = tahsilatIndirimi
                        }
                        tahsilatIndirimi = 0D
                        tahsilatlar.Add(tempTahsilat)
                End Select
            Next
        Else
            HataGosterCiksinMi("ODEME_BILGILERI_KASADAN_ALINAMADI")
            Return False
        End If

        ' Stored collections are deleted first so that a retry or a resumed receipt does not add
        ' them twice.
        Pos_ekrani.Toplamlar.DeleteToDataTahsilat(Pos_ekrani.Id)

        For Each tahsilat As Tahsilat In tahsilatlar
            Pos_ekrani.Toplamlar.SetTahsilat = tahsilat
        Next

        ' Only a successful close opens the drawer and finishes the document on the POS screen; a
        ' failed close only shows the error.
        _result.Al = _kasa.FisiKapat(0UL).ToString()
        If _result.Hata Then
            HataGosterCiksinMi(_result.Mesaj)
        Else
            ParaCekmecesiniAc()
            Pos_ekrani.YazarKasaBelgesiniBitir(belge, satisDepartman, Nothing)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Opens the drawer only when the user has both drawer permissions. Any exception is ignored,
    ''' so a drawer fault does not affect a sale that has already completed.
    ''' </summary>
    Public Sub ParaCekmecesiniAc()
        Try
            If Yetki.Cekmece AndAlso Yetki.OncelikliCekmece Then
                CashBoxOpen()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Prints a register report. It returns False only when the device reports an error and the
    ''' dialog says to abort.
    ''' </summary>
    Public Function Raporlar(tip As Integer, Optional ilkZno As Integer = 0, Optional sonZno As Integer = 0, Optional tarihKotrolu As Boolean = False, Optional baslangicTarihi As Date = Nothing, Optional bitisTarihi As Date = Nothing) As Boolean
        Dim sifre As String = "0000"
        ' The device password comes from the SybenoSifre app setting, trimmed, with a fixed
        ' fallback.
        If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("SybenoSifre")) Then
            sifre = System.Configuration.ConfigurationManager.AppSettings("SybenoSifre").Trim()
        End If

        Dim sonuc As Object
        ' The date range is passed only when date control is requested; otherwise empty dates are
        ' sent with the flag off.
        If tarihKotrolu Then
            sonuc = _kasa.Raporlar(tip, sifre, ilkZno, sonZno, tarihKotrolu, baslangicTarihi, bitisTarihi)
        Else
            sonuc = _kasa.Raporlar(tip, sifre, ilkZno, sonZno, False, Nothing, Nothing)
        End If
        If sonuc.ToString.Split("|"c)(0) = "1" Then
            If HataGosterCiksinMi(sonuc.ToString.Split("|"c)(1)) Then
                Return False
            End If
        Else
            ' After a successful type 2 report, Sabitler.KasadanZRaporuAlindiPostanRaporAl is run.
            If tip = 2 Then Sabitler.KasadanZRaporuAlindiPostanRaporAl()
        End If
        Return True
    End Function


End Class
