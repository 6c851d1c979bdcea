' Sends a POS sale to a fiscal cash register through the OKC API and records the register's answer
' in the local database. Fis gathers the open document's rows, slip messages, discounts and
' payments from Pos_ekrani into one OKCSalesInfo and sends it with a single Sales call. On success
' it writes the returned Z and receipt numbers to POS_GECICI and rebuilds the payment rows from
' the register's reply. Every public device method first calls KasaHazirmi, which initialises the
' shared API instance when needed. Errors are shown in a dialog rather than rethrown.
Imports System.Data.SqlClient
Imports System.IO.Ports
Imports AxRealSvrOcxTcpLib
Imports DevExpress.Data
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports PCPOSOKC
Imports RalriVo.OKC
Imports System.Management


''' <summary>
''' Wraps one OKC API instance for the POS screen; the constructor obtains the instance, and device
''' calls are timed with the shared stopwatch.
''' </summary>
Public Class SyritraMain

    ''' <summary>
    ''' Filled by CreateAPIInstance in the constructor, so it is set before any method below uses
    ''' it.
    ''' </summary>
    Private _OKCAPI As OKCAPI = Nothing
    Private _UniqueId As Integer
    Private _EkuNo As Integer
    ''' <summary>
    ''' Restarted before and stopped after each device call; one instance is shared by all methods.
    ''' </summary>
    Private _Watch As New Stopwatch

    Sub New()
        CreateAPIInstance()
    End Sub

    ''' <summary>
    ''' Returns True once the register accepts the sale, and False when the register is not ready,
    ''' no reference number is obtained, the register reports an error, or an exception occurs; the
    ''' screen is disabled for the duration.
    ''' </summary>
    Public Function Fis(belgeBilgi As BelgeTipi) As Boolean

        Dim yazarKasaAdimiHata As Boolean = False
        Try
            Pos_ekrani.Enabled = False
            SplashScreenManagerr.OpenSplashScreen()
            ' This Return runs inside Try, so the Finally block still closes the splash screen and
            ' re-enables the screen.
            If KasaHazirmi() = False Then
                Return False
            End If
            Dim salesInfo As New OKCSalesInfo
            'Satış tipi belirleme
            Select Case belgeBilgi.Tipi
                ' A retail receipt uses sales type 0, or &H80 when the document is a cancellation;
                ' the invoice types below also fill InvoiceInfo.
                Case BelgeTipi.Tip.PAREKEDE_FIS
                    If Not belgeBilgi.Iptal Then
                        salesInfo.SalesType = 0
                    Else
                        salesInfo.SalesType = &H80
                    End If
                Case BelgeTipi.Tip.Fatura
                    salesInfo.SalesType = 1
                    salesInfo.InvoiceInfo = New OKCInvoiceInfo With {.InvoiceDate = Date.Now, .InvoiceNo = belgeBilgi.SeriNo & belgeBilgi.FisNumarasi, .IsIrsaliye = False}
                    ' An 11-character tax number is stored as TCNo, and any other length as VKNo;
                    ' the same split is repeated for each invoice type.
                    If belgeBilgi.VergiNumarasi.Length = 11 Then
                        salesInfo.InvoiceInfo.TCNo = belgeBilgi.VergiNumarasi
                    Else
                        salesInfo.InvoiceInfo.VKNo = belgeBilgi.VergiNumarasi
                    End If
                    ' FaturaYazilacakMi is True for paper invoice and paper e-archive, and False
                    ' for e-invoice and electronic e-archive.
                    belgeBilgi.FaturaYazilacakMi = True
                Case BelgeTipi.Tip.E_FATURA
                    salesInfo.SalesType = 4 'e fatura
                    salesInfo.InvoiceInfo = New OKCInvoiceInfo With {.InvoiceDate = Date.Now, .InvoiceNo = ".", .IsIrsaliye = False}
                    If belgeBilgi.VergiNumarasi.Length = 11 Then
                        salesInfo.InvoiceInfo.TCNo = belgeBilgi.VergiNumarasi
                    Else
                        salesInfo.InvoiceInfo.VKNo = belgeBilgi.VergiNumarasi
                    End If
                    belgeBilgi.FaturaYazilacakMi = False
                Case BelgeTipi.Tip.E_ARSIV_KAGIT
                    salesInfo.SalesType = 5 'e arşiv
                    salesInfo.InvoiceInfo = New OKCInvoiceInfo With {.InvoiceDate = Date.Now, .InvoiceNo = ".", .IsIrsaliye = False}
                    If belgeBilgi.VergiNumarasi.Length = 11 Then
                        salesInfo.InvoiceInfo.TCNo = belgeBilgi.VergiNumarasi
                    Else
                        salesInfo.InvoiceInfo.VKNo = belgeBilgi.VergiNumarasi
                    End If
                    belgeBilgi.FaturaYazilacakMi = True
                Case BelgeTipi.Tip.E_ARSIV_ELEKTRONIK
                    salesInfo.SalesType = 5 'e arşiv
                    salesInfo.InvoiceInfo = New OKCInvoiceInfo With {.InvoiceDate = Date.Now, .InvoiceNo = ".", .IsIrsaliye = False}
                    If belgeBilgi.VergiNumarasi.Length = 11 Then
                        salesInfo.InvoiceInfo.TCNo = belgeBilgi.VergiNumarasi
                    Else
                        salesInfo.InvoiceInfo.VKNo = belgeBilgi.VergiNumarasi
                    End If
                    belgeBilgi.FaturaYazilacakMi = False
            End Select
            ' refnumber
            If Pos_ekrani.Refnumber = 0 OrElse Pos_ekrani.Refnumber > Integer.MaxValue Then
                If Not ReferansNumarasiVer() Then
                    Return False
                End If
            End If
            salesInfo.UniqueId = Sabitler.CInt_(Pos_ekrani.Refnumber, 0)
            'iskontobilgilerini yigalim
            Dim iskontoTutar As Decimal = 0
            Dim pusulaPuanToplami As Decimal = Pos_ekrani.Toplamlar.GetPuanTotal
            Dim pusulaHediyeCekiToplami As Decimal = Pos_ekrani.Toplamlar.GetHediyeCekiTotal
            ' The count starts at 1 for the default date and time line. Each loyalty-point or
            ' gift-voucher line adds one, which decides whether the voucher goes to DownMsg1 or
            ' DownMsg2.
            Dim topMesajSatirSayisi As Integer = 1 'varsayilan mesaj olan tarih ve saat eklendigi icin bir satir var bos kalmasin diye
            If pusulaPuanToplami > 0 Then
                ' For example, 12.5 points give "Puan:" followed by the rounded 12.5, and the
                ' count becomes 2.
                salesInfo.SlipMessages.DownMsg1 = "Puan" + ":" + Sabitler.YuvarlaSatir(pusulaPuanToplami).ToString
                topMesajSatirSayisi += 1
            End If
            'Hediye Çeki Satırı
            If pusulaHediyeCekiToplami > 0 Then
                If topMesajSatirSayisi = 1 Then
                    salesInfo.SlipMessages.DownMsg1 = " " + "H.Çeki" + ":" + Sabitler.YuvarlaSatir(pusulaHediyeCekiToplami).ToString
                Else
                    salesInfo.SlipMessages.DownMsg2 = " " + "H.Çeki" + ":" + Sabitler.YuvarlaSatir(pusulaHediyeCekiToplami).ToString
                End If
                topMesajSatirSayisi += 1
            End If
            'Çağrı Nosu yazdırma
            If Sabitler.TahsilattanSonraKasayaYaz Then
                salesInfo.SlipMessages.TopMsg1 = " " + "Çağrıno" + ":" + belgeBilgi.GunNo
            End If

            ' Only when neither points nor a voucher were written is the Rpi text placed on
            ' DownMsg1.
            If topMesajSatirSayisi < 2 Then
                If topMesajSatirSayisi = 1 Then
                    salesInfo.SlipMessages.DownMsg1 = belgeBilgi.Rpi
                Else
                    salesInfo.SlipMessages.DownMsg2 = belgeBilgi.Rpi
                End If
            End If

            'urunleri ekle
            If Not Sabitler.DevamliDepartmanSat AndAlso Pos_ekrani.urunlerPanel.Controls.Count <= 99 Then
                For Each satr As Satir In Pos_ekrani.urunlerPanel.Controls
                    ' Rows with a negative Tutar are not sent as items; their absolute value is
                    ' collected in iskontoTutar and later added to the receipt-level discount, so
                    ' a row of -5 adds 5.
                    If satr.Tutar >= 0 Then
                        ' Unit price is the base price times the multiplier plus the per-unit
                        ' share of extras and bundled items, rounded by YuvarlaSatir and also kept
                        ' unrounded for comparison.
                        Dim toplam As Decimal = Sabitler.YuvarlaSatir(satr.Fiyat * satr.FiyatCarpani + (satr.UruneklerininTutari + satr.BirliketeSatilanlatTutari) / satr.Miktar)
                        Dim pToplam As Decimal = satr.Fiyat * satr.FiyatCarpani + (satr.UruneklerininTutari + satr.BirliketeSatilanlatTutari) / satr.Miktar
                        Dim dept As Integer = Sabitler.CInt_(satr.Departman, 0)
                        Dim ad As String = satr.AdLabel
                        Dim iskontoUrun As Decimal = satr.IskontoTutar + satr.Promasyon
                        Dim miktar As Decimal = satr.Miktar
                        ' When rounding changes the unit price, the row is sent as quantity 1 at
                        ' its whole amount plus discount, with the quantity label and "X" in front
                        ' of the name. For example, 31 over 3 units gives 10.333…, which a
                        ' two-place rounding would change.
                        If toplam <> pToplam Then
                            toplam = satr.Tutar + iskontoUrun
                            miktar = 1
                            If satr.Miktar <> 1 Then
                                Dim adFormat As String = "{0}{1}{2}"
                                ad = String.Format(adFormat, satr.MiktarLabel, "X", satr.AdLabel)
                            End If
                        End If
                        ' Names are cleaned by TemizleKasa and cut to the first 18 characters.
                        ad = Mid(Sabitler.TemizleKasa(ad, False), 1, 18)
                        If Sabitler.KasadanBarkodYazdir Then
                            Dim barkod As String = satr.Barkod
                        End If

                        ' Quantities above 999 are split into lines of 999 plus one remainder
                        ' line. For example, 2500 gives tamSayi 2 and kalanSayi 502, so two lines
                        ' of 999 and one of 502 are sent.
                        If miktar > 999 Then
                            Dim tamSayi As Integer = Sabitler.CInt_(miktar, 0) \ 999
                            Dim kalanSayi As Decimal = miktar - tamSayi * 999
                            ' The discount for each 999 block is the per-unit discount times 999.
                            ' The remainder line gets what is left: with 250 of discount on 2500
                            ' units, each block gets about 100 and the remainder line gets 250
                            ' minus the two blocks' share.
                            Dim iskontoTamSayi As Integer = Sabitler.CInt_((iskontoUrun / satr.Miktar) * 999, 0)
                            Dim iskontoKalanSayi As Decimal = iskontoUrun - iskontoTamSayi * tamSayi

                            For i = 1 To tamSayi
                                Dim product As New OKCProduct With {.DEPNo = dept, .ProductName = ad, .Price = toplam, .Quantity = 999}

                                product.VatRate = Sabitler.CInt_(satr.KdvParekende, 0)
                                salesInfo.AddProduct(product)
                                ' The Integer is used as a Boolean here, so any nonzero block
                                ' discount adds a discount line after each product line.
                                If iskontoTamSayi Then
                                    Dim discount As New OKCIncrease
                                    discount.DiscountType = 1
                                    discount.DiscountMethod = 2
                                    discount.Discount = iskontoTamSayi
                                    discount.Quantity = 1
                                    discount.ProductName = "İskont0"
                                    salesInfo.AddProduct(discount)
                                End If

                            Next
                            If kalanSayi > 0 Then
                                Dim product As New OKCProduct With {.DEPNo = dept, .ProductName = ad, .Price = toplam, .Quantity = kalanSayi}
                                product.VatRate = Sabitler.CInt_(satr.KdvParekende, 0)
                                salesInfo.AddProduct(product)
                                If iskontoTamSayi Then
                                    Dim discount As New OKCIncrease
                                    discount.DiscountType = 1
                                    discount.DiscountMethod = 2
                                    discount.Discount = iskontoKalanSayi
                                    discount.Quantity = 1
                                    discount.ProductName = "İskont0"
                                    salesInfo.AddProduct(discount)
                                End If
                            End If

                        Else
                            'ikram kontrolu
                            If satr.Fiyat = 0 And satr.IkramOncesiFiyat > 0 Then
                                Dim product As New OKCProduct With {.DEPNo = dept, .ProductName = ad, .Price = satr.IkramOncesiFiyat, .Quantity = satr.Miktar}
                                product.VatRate = Sabitler.CInt_(satr.KdvParekende, 0)
                                salesInfo.AddProduct(product)
                                Dim discount As New OKCIncrease
                                discount.DiscountType = 1
                                discount.DiscountMethod = 2
                                discount.Discount = satr.IkramOncesiFiyat * satr.Miktar
                                discount.Quantity = 1
                                discount.ProductName = "İskont0"
                                salesInfo.AddProduct(discount)
                            Else
                                Dim product As New OKCProduct With {.DEPNo = dept, .ProductName = ad, .Price = toplam, .Quantity = miktar}
                                product.VatRate = Sabitler.CInt_(satr.KdvParekende, 0)
                                salesInfo.AddProduct(product)
                                ' Line discount and promotion are sent together as one item-level
                                ' discount (type 1) directly after the product they belong to.
                                If iskontoUrun <> 0 Then
                                    Dim discount As New OKCIncrease
                                    discount.DiscountType = 1
                                    discount.DiscountMethod = 2
                                    discount.Discount = iskontoUrun
                                    discount.Quantity = 1
                                    discount.ProductName = "İskont0"
                                    salesInfo.AddProduct(discount)
                                End If

                            End If
                        End If

                    Else
                        iskontoTutar += Math.Abs(satr.Tutar)
                    End If
                Next
            Else
                'sadece departman bazinda topluyor
                yazarKasaAdimiHata = True
                ' Row amounts are summed per department key, including negative rows; for example,
                ' rows of 10 and 15 in one department become one entry of 25.
                Dim oBLDeptSatirlar As New Hashtable

                For Each satr As Satir In Pos_ekrani.urunlerPanel.Controls
                    If Not oBLDeptSatirlar.Contains(satr.Departman) Then
                        oBLDeptSatirlar.Add(satr.Departman, satr.Tutar)
                    Else
                        Dim toplam As Decimal = Sabitler.CDec_(oBLDeptSatirlar.Item(satr.Departman), 0) + satr.Tutar
                        oBLDeptSatirlar.Item(satr.Departman) = toplam
                    End If
                Next

                For Each deger In oBLDeptSatirlar
                    Dim de As DictionaryEntry = CType(deger, DictionaryEntry)

                    ' Each department total becomes one product of quantity 1 at the fixed VAT
                    ' rate 8.
                    Dim product As New OKCProduct With {.DEPNo = Sabitler.CInt_(de.Key, 0), .Price = Sabitler.CDec_(de.Value, 0)}
                    product.Quantity = 1
                    product.VatRate = Sabitler.CInt_(8, 0)
                    salesInfo.AddProduct(product)
                Next

            End If
            'satirardan gelen iskontlari topla
            Dim extraDiscount As Decimal
            ' Receipt-level discount is the account discount, the payment discount, the
            ' negative-row amounts and the loyalty points together, sent as one discount of type 2
            ' when positive.
            extraDiscount = Pos_ekrani.Toplamlar.CariIndirimTutari + Pos_ekrani.Toplamlar.GetTahsilatIndirimiTotal +
                iskontoTutar
            extraDiscount += pusulaPuanToplami
            If extraDiscount > 0 Then
                Dim discount As New OKCIncrease
                discount.DiscountType = 2
                discount.DiscountMethod = 2
                discount.Discount = extraDiscount
                discount.Quantity = 1
                discount.ProductName = "İskont0"
                salesInfo.AddProduct(discount)
            End If

            Dim dovizListesi As New ArrayList
            Dim nakitToplami As Decimal = 0
            Dim tahsilatIndirimi As Decimal = 0
            Dim kasaToplami As Decimal = 0
            Dim bankapayment As Decimal = 0
            Dim ozelKartFisTutari As Decimal = 0
            Dim poskoduFiskasa As Long = 0
            Dim poskoduFiskasaDescription As String = ""

            'odemeler
            If Not belgeBilgi.Iptal Then
                ' Payments are classified by KartId. The user's own cash box is checked first,
                ' then -1 for cash, then values below -1 for special cards. Any other card except
                ' the points card counts as a bank payment.
                For k = 0 To Pos_ekrani.Toplamlar.Tahsilatlar.Count - 1
                    Dim tahsilat As Tahsilat = Pos_ekrani.Toplamlar.Tahsilatlar.Item(k)
                    If tahsilat.Alacak > 0 Then
                        If tahsilat.KartId = Sabitler.KullaniciKasasi Then
                            'kasa
                            kasaToplami += tahsilat.Alacak
                        ElseIf tahsilat.KartId = -1 Then
                            'nakit
                            nakitToplami += tahsilat.Alacak
                        ElseIf tahsilat.KartId < -1 Then
                            'hediye cek puan 
                            'sadece nakit geçerli oluyor hediye çeki ile al verişte bu alanlar dolduruluyor
                            poskoduFiskasaDescription = tahsilat.Ad
                            ' A special card takes over the whole receipt: the card fields are
                            ' kept, the other totals are cleared, and the loop stops, so later
                            ' payments are ignored.
                            poskoduFiskasa = tahsilat.KartId
                            ozelKartFisTutari = Pos_ekrani.Toplamlar.GetFisTotal
                            kasaToplami = 0
                            nakitToplami = 0
                            bankapayment = 0
                            Exit For
                        Else
                            If tahsilat.KartId <> Sabitler.PuanKartId Then
                                Dim t As New TahsilatBilgi With {.Id = tahsilat.KartId, .Ad = tahsilat.Ad, .Tutar = tahsilat.Alacak}
                                dovizListesi.Add(t)
                                bankapayment += tahsilat.Alacak
                            End If
                        End If

                    End If
                Next
                ' A special-card receipt is sent as one bank payment of the full receipt total, in
                ' place of the separate bank and cash amounts.
                If ozelKartFisTutari > 0 Then
                    salesInfo.BankPayments.Add(New OKCBankPayments With {.Amount = ozelKartFisTutari, .AppId = 7})
                    salesInfo.PayWithCCard = True
                Else
                    If bankapayment > 0 Then
                        salesInfo.BankPayments.Add(New OKCBankPayments With {.Amount = bankapayment, .AppId = 7})
                        salesInfo.PayWithCCard = True
                    End If
                    ' The tendered amount Para is sent as the lira amount when it exceeds both the
                    ' cash-box total and the document total; otherwise the cash-box total is sent.
                    ' Currency code "TRY" is paired with ISO 4217 number 949.
                    If belgeBilgi.Para > kasaToplami And belgeBilgi.Para > Pos_ekrani.Toplamlar.Tutar Then
                        salesInfo.ForeignPayments.Add(New OKCForeignPayments With {.CurCode = "TRY", .LocalAmt = belgeBilgi.Para, .CurNo = 949})
                    Else
                        salesInfo.ForeignPayments.Add(New OKCForeignPayments With {.CurCode = "TRY", .LocalAmt = kasaToplami, .CurNo = 949})
                    End If
                End If
                ' Cancelled documents skip this block, so no payments are sent and the payment
                ' discount stays 0.
                tahsilatIndirimi = Pos_ekrani.Toplamlar.GetTahsilatIndirimiTotal
            End If

            ' The total is parsed from the displayed total label, falling back to 0 if it cannot
            ' be converted.
            salesInfo.TotalAmount = Sabitler.CDec_(Pos_ekrani.LabelToplam.Text, 0)
            Dim res As SalesResult = _OKCAPI.Sales(salesInfo)
            ' The reference number is written to the document note whether or not the sale
            ' succeeded.
            Notlar.NotuGuncelle(Pos_ekrani.Id, Notlar.Tip.BELGE_NOTU, "rn:" + Pos_ekrani.Refnumber.ToString)
            Pos_ekrani.BelgeNotuGuncelle()

            If Not res.HasError Then

                ' The document's existing payment rows are deleted before the register's reply
                ' replaces them.
                Pos_ekrani.Toplamlar.DeleteToDataTahsilat(Pos_ekrani.Id)
                'satılan fisin gercek fis numarasını bu alana atıyoruz
                Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET KASA_LOG = 1 ,REFNUMBER=" & Pos_ekrani.Refnumber & ",KASA_Z=" & Sabitler.CInt_(res.ZNo, 0) & "," &
                                                       "KASA_FIS=" & Sabitler.CInt_(res.ReceiptNo, 0) & " WHERE ID =" + Pos_ekrani.Id.ToString, True)
                Dim pusulaTahsilatlar As New List(Of Tahsilat)
                Dim islandi As Boolean
                If Not IsNothing(res.CCardPayments) Then
                    For tso = 0 To res.CCardPayments.Count - 1
                        islandi = False

                        Dim bankAppId As Integer = res.CCardPayments(tso).BankAppId
                        Dim bankaAdId As New AdId
                        If Sabitler.BankaAqDanId.Contains(bankAppId) Then
                            bankaAdId = TryCast(Sabitler.BankaAqDanId.Item(bankAppId), AdId)
                        End If
                        Dim tsoId As Long
                        Dim tsoAd As String
                        ' A card payment whose bank app id maps to a known account is booked
                        ' there; otherwise it falls back to the user's cash box under the cash
                        ' label.
                        If bankaAdId.Id > 0 Then
                            tsoId = bankaAdId.Id
                            tsoAd = bankaAdId.Ad
                        Else
                            tsoId = Sabitler.KullaniciKasasi
                            tsoAd = Sabitler.SabitText.Nakit
                        End If
                        Dim pusulaTahsilat As New Tahsilat With {.Id = 0, .KartId = tsoId, .Ad = tsoAd, .DovizAdAlacak = Sabitler.DovizAdId,
                                                                                          .KurAlacak = 1, .Alacak = res.CCardPayments(tso).Amount, .DovizAdBorc = Sabitler.DovizAdId,
                                                                                          .YerelBorc = 0, .Borc = 0, .Indirim = tahsilatIndirimi}
                        ' The payment discount is attached only to the first payment row created,
                        ' then cleared so it is not counted twice.
                        tahsilatIndirimi = 0
                        pusulaTahsilatlar.Add(pusulaTahsilat)

                    Next
                End If
                'nakit tahsilat satiri
                If Not IsNothing(res.CashAmt) AndAlso res.CashAmt > 0 Then
                    Dim nakitTutar As Decimal = res.CashAmt
                    If nakitTutar > 0 Then
                        islandi = False
                        Dim tsoAd As String
                        Dim tsoId As Long
                        ' Cash returned by the register is booked to the user's cash box. For a
                        ' special-card receipt it goes to that card's id and name instead.
                        If ozelKartFisTutari = 0 Then
                            tsoId = Sabitler.KullaniciKasasi
                            tsoAd = Sabitler.SabitText.Nakit
                        Else
                            tsoId = poskoduFiskasa
                            tsoAd = poskoduFiskasaDescription
                        End If
                        Dim pusulaTahsilat As New Tahsilat With {.Id = 0, .KartId = tsoId, .Ad = tsoAd, .DovizAdAlacak = Sabitler.DovizAdId,
                                                                                          .KurAlacak = 1, .Alacak = nakitTutar, .DovizAdBorc = Sabitler.DovizAdId,
                                                                                          .YerelBorc = 0, .Borc = 0, .Indirim = tahsilatIndirimi}
                        pusulaTahsilatlar.Add(pusulaTahsilat)
                    End If

                End If

                ' insert tahsilats
                If Not islandi Then
                    ' The rebuilt payment rows are pushed back through SetTahsilat in the
                    ' register's order before the document is finished.
                    For tso = 0 To pusulaTahsilatlar.Count - 1
                        Dim tahsilat As Tahsilat = pusulaTahsilatlar.Item(tso)

                        Pos_ekrani.Toplamlar.SetTahsilat = tahsilat
                    Next

                    Pos_ekrani.YazarKasaBelgesiniBitir(belgeBilgi, yazarKasaAdimiHata)
                Else
                    '' fis iptal oldu bu sekilde durumda fiş iptal et
                    If Not belgeBilgi.Iptal Then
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
            HataGoster(ex.Message, ex.Source)
            Return False
        Finally
            SplashScreenManagerr.CloseSplashScreen()
            Pos_ekrani.Enabled = True
        End Try
    End Function

    ''' <summary>
    ''' Nothing is shown when the message is Nothing, empty or whitespace; otherwise the message and
    ''' code are shown in a modal dialog, with size and br tags giving the code a smaller second
    ''' line.
    ''' </summary>
    Private Sub HataGoster(ByVal hataMetni As String, ByVal hataKodu As String)

        If Not IsNothing(hataMetni) AndAlso hataMetni.Trim <> "" Then

            Using inf As New BilgilendirFrm
                inf.baslikLabel.Text = "İ N F O T E K S"
                inf.metinLabel.Text = "<size=12>" + hataMetni + "</size><br><size=9>" + hataKodu + "</size>"
                inf.ShowDialog()
            End Using

        End If

    End Sub

    ''' <summary>
    ''' Initialises the register only on first need, so each public operation can call it before
    ''' touching the device.
    ''' </summary>
    Private Function KasaHazirmi() As Boolean
        If _OKCAPI.IsInited Then
            Return True
        End If
        Return InitOkcApi()
    End Function

    ''' <summary>
    ''' Reads the vendor serial from the OKCAPI type itself, not from the instance field.
    ''' </summary>
    Private ReadOnly Property VendorSerial As String
        Get
            Return OKCAPI.VendorSerial
        End Get
    End Property

    ''' <summary>
    ''' Creates the library's instance with two fixed strings and then fetches it through
    ''' GetInstance.
    ''' </summary>
    Private Sub CreateAPIInstance()
        OKCAPI.CreateInstnce("syritra", "410PC")
        _OKCAPI = OKCAPI.GetInstance()
    End Sub

    ''' <summary>
    ''' Init failures are shown and swallowed. Readiness is decided afterwards by IsInited and by a
    ''' current device being present, so an exception yields False.
    ''' </summary>
    Private Function InitOkcApi() As Boolean
        _Watch.Restart()
        Try
            _OKCAPI.Init("", "")
        Catch ex As OKCException
            HataGoster(ex.Message, ex.ErrorCode.ToString)
        Catch ex As Exception
            HataGoster(ex.Message, "")
        End Try
        _Watch.Stop()
        Return _OKCAPI.IsInited AndAlso _OKCAPI.CurrentOKC IsNot Nothing

    End Function

    ''' <summary>
    ''' Gets a unique id from the register and stores it in Pos_ekrani.Refnumber and in the
    ''' POS_GECICI row, so the row holds the number before the sale is sent.
    ''' </summary>
    Private Function ReferansNumarasiVer() As Boolean

        Dim uOUT As UniqueResult = Nothing

        If Not KasaHazirmi() Then
            ' When the register cannot be prepared, the reference is reset to 0, so Fis asks again
            ' on its next call.
            Pos_ekrani.Refnumber = 0
            Return False
        End If

        _Watch.Restart()
        Try
            uOUT = _OKCAPI.GetUniqueId(0)
            _Watch.Stop()

            If uOUT.HasError Then
                HataGoster("Kasadan referans numarası alınamadı", "")
                Return False
            Else
                ' The id is converted with CUInt64_, falling back to 0 when conversion fails.
                Pos_ekrani.Refnumber = Sabitler.CUInt64_(uOUT.UniqueId, 0)
                Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET REFNUMBER=" & Pos_ekrani.Refnumber & " WHERE ID=" & Pos_ekrani.Id, True)
            End If
            Return True
        Catch ex As OKCException
            HataGoster(ex.Message, ex.ErrorCode.ToString)
            Return False

        Catch ex As Exception
            HataGoster(ex.Message, "")
            Return False

        Finally
            _Watch.Stop()
        End Try

    End Function


    ''' <summary>
    ''' Prints an X report; errors are shown in the dialog and not returned to the caller.
    ''' </summary>
    Public Sub RaporX()
        If Not KasaHazirmi() Then
            Exit Sub
        End If

        _Watch.Restart()
        Try
            _OKCAPI.TakeXReport()


        Catch ex As OKCException
            HataGoster(ex.Message, ex.ErrorCode.ToString)

        Catch ex As Exception
            HataGoster(ex.Message, "")

        Finally
            _Watch.Stop()
        End Try

    End Sub


    ''' <summary>
    ''' Prints a Z report with the same readiness check and error handling as RaporX.
    ''' </summary>
    Public Sub RaporZ()

        If Not KasaHazirmi() Then
            Exit Sub
        End If

        _Watch.Restart()
        Try
            _OKCAPI.TakeZReport()


        Catch ex As OKCException
            HataGoster(ex.Message, ex.ErrorCode.ToString)
        Catch ex As Exception
            HataGoster(ex.Message, "")
        Finally
            _Watch.Stop()
        End Try

    End Sub


    ''' <summary>
    ''' Pairs with the register using two empty strings, handling errors the same way as the report
    ''' methods.
    ''' </summary>
    Public Sub Esles()

        If Not KasaHazirmi() Then
            Exit Sub
        End If

        _Watch.Restart()
        Try
            _OKCAPI.Pair("", "")

        Catch ex As OKCException
            HataGoster(ex.Message, ex.ErrorCode.ToString)

        Catch ex As Exception
            HataGoster(ex.Message, "")

        Finally
            _Watch.Stop()
        End Try

    End Sub

    Public Sub RaporTarihAralikli(ByVal t1 As Date, ByVal t2 As Date, ByVal detayli As Boolean)

        If KasaHazirmi() = False Then Exit Sub

        _Watch.Restart()
        Try

        Finally
            _Watch.Stop()
        End Try

    End Sub
    Public Sub RaporZAralikli(ByVal z1 As Integer, ByVal z2 As Integer, ByVal detayli As Boolean)

        If Not KasaHazirmi() Then
            Exit Sub
        End If

        _Watch.Restart()
        Try

        Finally
            _Watch.Stop()
        End Try

    End Sub


    ''' <summary>
    ''' Builds the register's department list from STOK_VERGI and sends it in one UpdateKISIMList
    ''' call; an empty table sends an empty list.
    ''' </summary>
    Public Sub DepartmanlariYukle()
        If Not KasaHazirmi() Then
            Exit Sub
        End If

        Dim sta As New List(Of OKCKISIM)

        Using kd As DataTable = Sabitler.DblLocal.GetDataTable("SELECT AD, KDV_PAREKENDE,KASA_DEPARTMAN_NO FROM STOK_VERGI ")

            For i = 0 To kd.Rows.Count - 1
                Dim okc As New OKCKISIM
                ' Non-numeric department numbers and VAT rates fall back to 0 through CInt_.
                okc.KISIMId = Sabitler.CInt_(kd(i)("KASA_DEPARTMAN_NO"), 0)
                okc.KISIMName = kd(i)("AD").ToString()
                ' The limit is FisLimiti times 10000; for example, a FisLimiti of 5 gives 50000.
                okc.LimitValue = Sabitler.FisLimiti * 10000
                okc.VatRate = Sabitler.CInt_(kd(i)("KDV_PAREKENDE"), 0)
                sta.Add(okc)
            Next
        End Using

        _Watch.Restart()

        Try
            _OKCAPI.UpdateKISIMList(sta)

        Catch ex As OKCException
            HataGoster(ex.Message, ex.ErrorCode.ToString)

        Catch ex As Exception
            HataGoster(ex.Message, "")

        Finally
            _Watch.Stop()
        End Try

    End Sub

End Class
