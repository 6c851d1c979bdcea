Imports P_POS
Imports System.Collections.Concurrent
Imports System.Configuration
Imports System.Net.Http
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Threading
Imports System.Windows.Forms
Imports Extensions
Imports Newtonsoft.Json

Namespace Global.QUALALIA
''' <summary>
''' Sends a finished point-of-sale receipt to a device reached over HTTP and, if the device accepts
''' it, records the sale's collections and closes the document. Fis is the entry point. It pairs
''' through Paring, turns the screen's totals and product rows into a Sale, and posts it through
''' CompleteSale. It then passes the parsed SaleResult to _tahsilatariIsleFisiBitir. One shared
''' instance is reached through GetInstance, so the pairing flag and the barcode unit cache last for
''' the whole process. Each request reloads the device address and serial number from the
''' application settings and stamps a TransactionHandle from a shared sequence counter.
''' </summary>
Public Class PelnovanManage
    ''' <summary>
    ''' Holds unit codes found by GetBirim, keyed by barcode. Only non-empty lookups are stored, so
    ''' a barcode with no unit is queried again on every receipt.
    ''' </summary>
    Private barkodaGoreBirimler As Dictionary(Of String, String) = New Dictionary(Of String, String)()
#Region "Çekirdek"
    ''' <summary>
    ''' The instance is built on the first read of GetInstance, and the private constructor stops
    ''' other code from creating more.
    ''' </summary>
    Private Shared ReadOnly Lazy As Lazy(Of PelnovanManage) = New Lazy(Of PelnovanManage)(Function() New PelnovanManage())

    Public Shared ReadOnly Property GetInstance As PelnovanManage
        Get
            Return Lazy.Value
        End Get
    End Property

    Private Sub New()

    End Sub

#End Region

    ''' <summary>
    ''' Rebuilds the screen's collection list from the device result and then finishes the receipt.
    ''' The total collection discount is attached only to the first collection built, because
    ''' toplamIndirim is reset to its default right after use.
    ''' </summary>
    Private Function _tahsilatariIsleFisiBitir(result As SaleResult, belge As BelgeTipi) As Boolean
        Dim tahsilats As List(Of Tahsilat) = New List(Of Tahsilat)()
        Dim toplamIndirim = Pos_ekrani.Toplamlar.ToplamTahsilatIndirimi

        If result.Data.TotalCashPayment() > 0 Then

            Dim nakitTutari = result.Data.TotalCashPayment()

            ' An amount equal to Veresiye is taken out of the cash total and recorded as a
            ' credit-account collection instead. For example, cash 100 with Veresiye 30 leaves 70
            ' for the cash entry.
            If Pos_ekrani.Toplamlar.Ozet.Veresiye > 0 Then
                nakitTutari -= Pos_ekrani.Toplamlar.Ozet.Veresiye
                Dim vTahsilat = Pos_ekrani.Toplamlar.GetVeresiyeTahsilat()
                If Not IsNothing(vTahsilat) Then
                    tahsilats.Add(vTahsilat)
                End If
            End If

            If nakitTutari > 0 Then
                Dim kartId As Long
                Dim adi As String

                ' If the screen has a meal voucher amount, the remaining cash goes to the
                ' voucher's card. Otherwise it goes to the user's cash register under the fixed
                ' cash label. Change due (ParaUstu) is recorded only on this entry.
                If Pos_ekrani.Toplamlar.Ozet.YemekCeki.Tutar > 0 Then
                    kartId = Pos_ekrani.Toplamlar.Ozet.YemekCeki.Id
                    adi = Pos_ekrani.Toplamlar.Ozet.YemekCeki.Ad
                Else
                    kartId = Sabitler.KullaniciKasasi
                    adi = Sabitler.SabitText.Nakit
                End If

                Dim tahsilat = New Tahsilat() With
                {.Id = 0, .KartId = kartId, .Ad = adi,
                .DovizAdAlacak = DovizAdId, .KurAlacak = 1, .Alacak = nakitTutari,
                .DovizAdBorc = DovizAdId, .YerelBorc = belge.ParaUstu, .Borc = 0,
                .Indirim = toplamIndirim}
                toplamIndirim = Nothing
                tahsilats.Add(tahsilat)
            End If

        End If

        Dim onlinePayments = result.Data.GetOnlinePayment()

        If (onlinePayments.Count > 0) Then
            For Each onlinePayment As OnlinePayment In onlinePayments
                ' AcquirerId falls back to 0 when it cannot be converted. An acquirer missing from
                ' BankaAqDanId, or mapped to an Id that is not positive, is booked to the user's
                ' cash register as cash.
                Dim acquirerId As Integer = Sabitler.CInt_(onlinePayment.AcquirerId, 0)
                Dim ceki = onlinePayment.GivenAmount
                Dim adId As AdId = New AdId()

                If BankaAqDanId.ContainsKey(acquirerId) Then
                    adId = TryCast(BankaAqDanId.Item(acquirerId), AdId)
                End If

                Dim kartId As Long
                Dim adi As String

                If adId.Id > 0 Then
                    kartId = adId.Id
                    adi = adId.Ad
                Else
                    kartId = Sabitler.KullaniciKasasi
                    adi = Sabitler.SabitText.Nakit
                End If

                Dim tahsilat = New Tahsilat() With
                {.Id = 0, .KartId = kartId, .Ad = adi,
                .DovizAdAlacak = DovizAdId, .KurAlacak = 1, .Alacak = ceki,
                .DovizAdBorc = DovizAdId, .YerelBorc = 0, .Borc = 0,
                .Indirim = toplamIndirim}
                toplamIndirim = Nothing
                tahsilats.Add(tahsilat)
            Next
        End If

        ' Covers credit-account sales with no cash payment. When cash was paid, Veresiye was
        ' already added above, so the two branches never both add it.
        If Pos_ekrani.Toplamlar.Ozet.Veresiye > 0 AndAlso Not result.Data.TotalCashPayment() > 0 Then
            Dim vTahsilat = Pos_ekrani.Toplamlar.GetVeresiyeTahsilat()
            If Not IsNothing(vTahsilat) Then
                tahsilats.Add(vTahsilat)
            End If
        End If

        ' Collections stored under this screen's Id are deleted before the new list is assigned
        ' one entry at a time through SetTahsilat.
        Pos_ekrani.Toplamlar.DeleteToDataTahsilat(Pos_ekrani.Id)
        For Each tahsilat As Tahsilat In tahsilats
            Pos_ekrani.Toplamlar.SetTahsilat = tahsilat
        Next


        ' Fis does not check this return value; it returns True once this method has run.
        Return Pos_ekrani.YazarKasaBelgesiniBitir(belge, False)
    End Function

    ''' <summary>
    ''' Checks the cache first, then runs the database procedure for the barcode. Single quotes in
    ''' the barcode are doubled so the barcode stays inside the SQL string literal. "C62" is
    ''' returned when the procedure gives an empty result.
    ''' </summary>
    Private Function GetBirim(urn As Satir) As String
        If barkodaGoreBirimler.ContainsKey(urn.Barkod) Then
            Return barkodaGoreBirimler.Item(urn.Barkod)
        End If

        Dim bir = DblLocal.GetString($"EXEC POS_GET_EFATURA_BIRIM_FROM_BARKOD @BARKOD =N'{urn.Barkod.Replace("'", "''")}'")
        If bir.ExNotEmpty Then
            barkodaGoreBirimler.Add(urn.Barkod, bir)
            Return bir
        Else
            Return "C62"
        End If
    End Function

    ''' <summary>
    ''' Only retail rates 0, 1, 8 and 18 have a code. Any other rate returns Nothing, which becomes
    ''' the row's TaxGroupCode.
    ''' </summary>
    Private Function GetKdv(urn As Satir) As String
        If urn.KdvParekende = 1 Then
            Return "KDV1"
        ElseIf urn.KdvParekende = 8 Then
            Return "KDV8"
        ElseIf urn.KdvParekende = 18 Then
            Return "KDV18"
        ElseIf urn.KdvParekende = 0 Then
            Return "KDV0"
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Runs at the start of every request, so the address and serial number follow the current
    ''' settings. The IP and port joined by a colon must parse as an absolute URI, because they
    ''' become the HttpClient base address.
    ''' </summary>
    Public Sub initilazeConfig()
        RouteAddresses.FlutterBaseAddress = ConfigurationSettings.AppSettings("PelnovanIP") & ":" & ConfigurationSettings.AppSettings("PelnovanPort")
        GlobalValue.SerialNumber = ConfigurationSettings.AppSettings("PelnovanSerialNumber")
    End Sub

    ''' <summary>
    ''' Interlocked.Increment advances the shared counter atomically and returns its new value, so
    ''' concurrent calls get different sequence numbers.
    ''' </summary>
    Public Shared Function getTransactionHandle() As TransactionHandle
        Return New TransactionHandle() With {
            .SerialNumber = GlobalValue.SerialNumber,
            .TransactionDate = Date.Now,
            .TransactionSequence = Interlocked.Increment(GlobalValue.transactionSequence)
        }
    End Function

    ''' <summary>
    ''' The dialog is modal and blocks until the user closes it. Using disposes it afterwards.
    ''' </summary>
    Private Sub _showMessage(mesage As String, Optional caption As String = "D İ K K A T")
        Using frm As BilgilendirFrm = New BilgilendirFrm()
            frm.baslikLabel.Text = caption
            frm.metinLabel.Text = mesage
            frm.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Once pairing succeeds this stays True, and Paring returns at once without contacting the
    ''' device. A failed pairing leaves it False, so the next call tries again.
    ''' </summary>
    Dim isParing As Boolean = False
    ''' <summary>
    ''' Returns the raw response body whatever its HTTP status. Any exception, such as a connection
    ''' failure or a bad base address, is shown to the user, logged and turned into Nothing, which
    ''' Fis treats as failure.
    ''' </summary>
    Public Async Function CompleteSale(sale As Sale) As Task(Of String)
        Using handler = New HttpClientHandler()
            initilazeConfig()
            handler.ServerCertificateCustomValidationCallback = Function(message As HttpRequestMessage, cert As X509Certificate2, chain As X509Chain, errors As Net.Security.SslPolicyErrors) True

            Using client = New HttpClient(handler)
                client.BaseAddress = New Uri(RouteAddresses.FlutterBaseAddress)

                Dim th = getTransactionHandle()
                ' Only the handle's copy changes. If the counter was 4, the increment makes it 5
                ' and 6 is sent, while the shared counter stays at 5.
                th.TransactionSequence += 1


                Dim jPostBody = JsonConvert.SerializeObject(New With {
                      .TransactionHandle = th,
                      .Sale = sale
                   })

                Dim httpContent As StringContent = New StringContent(jPostBody, Encoding.UTF8, "application/json")

                Try
                    Dim result As String = Await (Await client.PostAsync("/CompleteSale", httpContent)).Content.ReadAsStringAsync()
                    Return result
                Catch ex As Exception
                    _showMessage(ex.Message)
                    HataYaz.Log(ex, "PelnovanManege CompleteSale")
                    Return Nothing
                End Try

            End Using
        End Using
    End Function


    ''' <summary>
    ''' Sends a handle whose sequence is forced to 1. On success the shared counter is reset to 1,
    ''' so the next getTransactionHandle yields 2. Exceptions are rethrown to the caller, unlike in
    ''' CompleteSale.
    ''' </summary>
    Public Async Function Paring() As Task(Of Boolean)
        If isParing Then
            Return True
        End If

        Using handler = New HttpClientHandler()
            initilazeConfig()
            handler.ServerCertificateCustomValidationCallback = Function(message As HttpRequestMessage, cert As X509Certificate2, chain As X509Chain, errors As Net.Security.SslPolicyErrors) True

            Using client = New HttpClient(handler)
                client.BaseAddress = New Uri(RouteAddresses.FlutterBaseAddress)

                Dim th = getTransactionHandle()
                th.TransactionSequence = 1

                Dim jPostBody = JsonConvert.SerializeObject(New With {
                      .TransactionHandle = th
                   })

                Dim httpContent As StringContent = New StringContent(jPostBody, Encoding.UTF8, "application/json")

                Try
                    Dim res As HttpResponseMessage = Await client.PostAsync("/Pairing", httpContent)
                    Dim result As String = Await res.Content.ReadAsStringAsync()
                    Dim pairreresponse As PairingResponse = JsonConvert.DeserializeObject(Of PairingResponse)(result)

                    If Not pairreresponse.HasError Then
                        GlobalValue.transactionSequence = 1
                    End If

                    If Not pairreresponse.HasError Then
                        isParing = True
                        Return True
                    Else

                        isParing = False
                        Return False
                    End If
                Catch ex As Exception
                    Throw ex
                End Try

            End Using
        End Using
    End Function

    ''' <summary>
    ''' Returns True only when the device reports no error and at least one financial document.
    ''' Pairing failure, a failed post and a device error all return False.
    ''' </summary>
    Public Async Function Fis(belgeBilgi As BelgeTipi) As Task(Of Boolean)

        If Not Await Paring() Then
            Msg.Mesajiver(Mesajci.MesajTuru.HATA, "Eşlesme Hatası", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            Return False
        End If

        ' Gross adds the line discount back onto the screen total. With Tutar 90 and IskontoSatir
        ' 10, gross is 100. With other discounts of 9, the net is 100 - (9 + 10) = 81.
        Dim toplamYazarKasa As Decimal = Pos_ekrani.Toplamlar.Tutar + Pos_ekrani.Toplamlar.IskontoSatir
        Dim toplamTahsilatVeCariIndirimi = Pos_ekrani.Toplamlar.CariIndirimTutari + Pos_ekrani.Toplamlar.GetTahsilatIndirimiVeHediyecekiTotal
        Dim iskontoSatir = Pos_ekrani.Toplamlar.IskontoSatir
        Dim toplamTahsilaVeCariIndirimVeSatirIskonto = toplamTahsilatVeCariIndirimi + iskontoSatir
        Dim netTutar = toplamYazarKasa - toplamTahsilaVeCariIndirimVeSatirIskonto
        ' This is the share of the after-line-discount amount that survives the remaining
        ' discounts. In the example above it is 1 - 9/90 = 0.9.
        Dim serveIndirimSonerlerindenSonraOran = 1 - (toplamTahsilatVeCariIndirimi / (toplamYazarKasa - iskontoSatir))


        Dim sale As Sale = New Sale() With {
          .GrossPrice = toplamYazarKasa,
          .TotalPrice = netTutar,
         .AddedSaleItems = New List(Of AddedSaleItem)
         }


        ' Counts down once per row so the last row can be recognised below.
        Dim urunsay As Integer = Pos_ekrani.urunlerPanel.Controls.Count
        For Each urn As Satir In Pos_ekrani.urunlerPanel.Controls
            Dim asale As AddedSaleItem = New AddedSaleItem With {
           .IsGeneric = False,
            .UnitCode = GetBirim(urn),
            .TaxGroupCode = GetKdv(urn)
        }

            ' The unit price includes the row's extras and bundled amounts spread over its
            ' quantity. It is compared with the unrounded value to see whether rounding changed
            ' it. For example, price 10 with extras 1 over quantity 3 gives 10.333..., which
            ' rounding alters.
            Dim satirBirimFiyat As Decimal = Sabitler.YuvarlaSatir(urn.Fiyat * urn.FiyatCarpani + (urn.UruneklerininTutari + urn.BirliketeSatilanlatTutari) / urn.Miktar)
            Dim satirTutar As Decimal = urn.Fiyat * urn.FiyatCarpani + (urn.UruneklerininTutari + urn.BirliketeSatilanlatTutari) / urn.Miktar
            Dim adLabel As String = urn.AdLabel
            Dim miktar As Decimal = urn.Miktar
            ' When rounding alters the unit price, the row is sent as quantity 1 priced at its
            ' full Tutar. The quantity is then shown in the name as MiktarLabel, "x" and AdLabel
            ' whenever the quantity is not 1.
            If satirBirimFiyat <> satirTutar Then
                satirBirimFiyat = urn.Tutar
                miktar = 1
                If urn.Miktar <> 1 Then
                    adLabel = "{0}{1}{2}"
                    adLabel = String.Format(adLabel, urn.MiktarLabel, "x", urn.AdLabel)
                End If
            End If
            asale.Name = adLabel
            asale.ItemQuantity = miktar
            asale.UnitPriceAmount = satirBirimFiyat


            Dim satirSatirGrossPriceAmount As Decimal = satirBirimFiyat * miktar
            ' The row total is its Tutar scaled by the after-discount share and rounded. Gross
            ' minus this total is the discount given to the row.
            Dim satirTotalSatirPriceAmount As Decimal = Sabitler.Yuvarla(urn.Tutar * serveIndirimSonerlerindenSonraOran)

            asale.GrossPriceAmount = satirSatirGrossPriceAmount
            urunsay -= 1
            ' Each row's discount is subtracted from the overall discount total, leaving a running
            ' remainder.
            toplamTahsilaVeCariIndirimVeSatirIskonto -= (satirSatirGrossPriceAmount - satirTotalSatirPriceAmount)

            ' On the last row, any nonzero remainder is added to that row's total.
            If urunsay = 0 AndAlso Not toplamTahsilaVeCariIndirimVeSatirIskonto = 0 Then
                satirTotalSatirPriceAmount += toplamTahsilaVeCariIndirimVeSatirIskonto
            End If


            asale.TotalPriceAmount = satirTotalSatirPriceAmount

            sale.AddedSaleItems.Add(asale)

        Next

        ' An empty tax number is replaced by this fixed value. A customer party is attached only
        ' when the number differs from it.
        If belgeBilgi.VergiNumarasi.ExEmpty Then
            belgeBilgi.VergiNumarasi = "11111111111"
        End If

        If belgeBilgi.VergiNumarasi <> "11111111111" Then
            Dim cust As CustomerParty = New CustomerParty()

            ' Eleven digits are treated as a person; any other length is treated as a company
            ' under MusteriAd. For a person, the last space-separated word becomes FamilyName. If
            ' that word is empty and more words exist, the previous word is used instead. The
            ' words before it form FirstName, each with a leading space. For example, "Ali Veli
            ' Kaya" gives "Kaya" and " Ali Veli".
            If belgeBilgi.VergiNumarasi.Length = 11 Then
                cust.CustomerType = 1 ' gerçek kisi
                Dim adparcala As String() = belgeBilgi.MusteriAd.Split(" "c)
                Dim ad As Integer = adparcala.Length - 1
                Dim soyadi As String = adparcala(ad).ToString().Trim()
                If soyadi.ExEmpty AndAlso ad > 0 Then
                    ad -= 1
                    soyadi = adparcala(ad).ToString()
                End If
                Dim digerad As String = String.Empty
                For i As Integer = 0 To ad - 1
                    digerad += $" {adparcala(i)}"
                Next
                cust.FamilyName = soyadi
                cust.FirstName = digerad
            Else
                cust.CustomerType = 2 ' tüzel
                cust.CompanyName = belgeBilgi.MusteriAd
            End If
            cust.TaxNumber = belgeBilgi.VergiNumarasi
            cust.TaxOfficeCode = "001103"
            cust.Phone = belgeBilgi.Telefon
            cust.EMail = belgeBilgi.Email
            cust.Address = belgeBilgi.Adres
            cust.City = "."
            cust.District = "."
            cust.Country = belgeBilgi.UlkeAd.ExNotEmpty("Türkiye")
            sale.CustomerParty = cust
        End If

        ' Cash and credit-account amounts are both sent with Mediator 1. Each credit card amount
        ' is sent as its own entry with Mediator 2.
        sale.PaymentInformations = New List(Of PaymentInformation)
        If Pos_ekrani.Toplamlar.Ozet.Nakit > 0 Then
            sale.PaymentInformations.Add(New PaymentInformation() With {
                                      .Mediator = 1,
                                      .Amount = Pos_ekrani.Toplamlar.Ozet.Nakit
                                     })
        End If

        If Pos_ekrani.Toplamlar.Ozet.Veresiye > 0 Then
            sale.PaymentInformations.Add(New PaymentInformation() With {
                                       .Mediator = 1,
                                       .Amount = Pos_ekrani.Toplamlar.Ozet.Veresiye
                                      })
        End If

        If Pos_ekrani.Toplamlar.Ozet.KrediKartlari.Count > 0 Then
            For Each ek As TahsilatBilgi In Pos_ekrani.Toplamlar.Ozet.KrediKartlari
                sale.PaymentInformations.Add(New PaymentInformation() With {
                                          .Mediator = 2,
                                          .Amount = ek.Tutar
                                         })
            Next
        End If

        ' A Nothing ticket means CompleteSale already showed and logged the error. On success, the
        ' first document's InvoiceNo becomes the receipt number before the collections are
        ' recorded.
        Dim ticket As String = Await CompleteSale(sale)
        If Not IsNothing(ticket) Then
            Dim paravo As SaleResult = JsonConvert.DeserializeObject(Of SaleResult)(ticket)
            If Not paravo.HasError AndAlso paravo.Data.FinancialDocuments.Count > 0 Then
                belgeBilgi.FisNumarasi = paravo.Data.FinancialDocuments(0).InvoiceNo
                _tahsilatariIsleFisiBitir(paravo, belgeBilgi)
                Return True
            Else
                _showMessage(CStr(paravo.Message))
                Return False
            End If
        End If

        Return False
    End Function
End Class
End Namespace
