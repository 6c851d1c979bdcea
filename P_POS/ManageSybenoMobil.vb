Imports SybenoMobil
Imports Extensions
Imports System.Text
Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Newtonsoft.Json

Public Class ManageSybenoMobil
    Implements IMobilPos
    ''' <summary>
    ''' Offset between a local POS_GECICI ID and the Int32 bill number sent to the service. AddAsync
    ''' subtracts it, and FisiKapat and FisiKapatOnline add it back. For example, ID
    ''' 8000000000000000123 becomes bill 123, and bill 123 maps back to that ID. The round trip only
    ''' holds while ID minus this offset fits in an Int32.
    ''' </summary>
    Private ReadOnly MobilFisNoSabiti As Int64 = 8000000000000000000
    ''' <summary>
    ''' Bill number from the last AddAsync call; it is written to ING_MOBIL_FIS_NO once the post
    ''' succeeds.
    ''' </summary>
    Private MobilFisNo As Int32
    ''' <summary>
    ''' Local receipt ID from the last AddAsync(fis) call, used as the key of that ING_MOBIL_FIS_NO
    ''' update.
    ''' </summary>
    Private FisNo As Int64
    ''' <summary>
    ''' Service root read from settings during _login and prefixed to the relative paths in
    ''' _postApi, _getApi and _deleteApi, so it stays empty until a login has run.
    ''' </summary>
    Private basepath As String
    ''' <summary>
    ''' Session cookie in the form "name=value;" captured by _postApiLogin. An empty value means no
    ''' session, and every API helper then calls _login before its request.
    ''' </summary>
    Private _token As String = String.Empty
    Public ReadOnly Property Name As String Implements IMobilPos.Name
        Get
            Return "SYBENO"
        End Get
    End Property
    ''' <summary>
    ''' Polls the service for the bill of receipt i and closes it without asking the cashier. The
    ''' receipt must still be open and have a stored bill number above 0, otherwise the result is
    ''' False. Returns True whenever the service returns a non-empty list, even if FisiKapatOnline
    ''' saved nothing because the amounts did not match.
    ''' </summary>
    Public Function TahsilatKotrolOnline(i As Int64) As Boolean Implements IMobilPos.TahsilatKotrolOnline
        Dim bl As Int32 = Sabitler.DblLocal.GetInt($"SELECT ING_MOBIL_FIS_NO FROM POS_GECICI WHERE ID = {i} AND KAPANDI = 0")
        Dim secilen As Int32
        If bl > 0 Then
            ' The bill number is derived from the ID rather than taken from bl; for example, ID
            ' 8000000000000000123 gives 123.
            secilen = Sabitler.CInt_(Conv.Clng_(i, 0) - MobilFisNoSabiti, 0)
            Dim _api = $"/adisyondurum?status=3&ids={secilen}"
            ' The request runs on the thread pool, and reading Result below blocks the calling
            ' thread until it has finished.
            Dim apiTask = Task.Run(Async Function() Await _getApi(Of List(Of BillReq))(_api))
            If apiTask.IsFaulted AndAlso apiTask.Exception IsNot Nothing Then
                Throw apiTask.Exception
            End If
            Dim fisler = apiTask.Result
            If fisler.ExNotEmptyList Then
                For Each billReq In fisler
                    If billReq.ReceiptsSerialized_.ExNotEmptyList Then
                        For Each rs In billReq.ReceiptsSerialized_
                            If rs.PaymentList.ExNotEmptyList Then
                                ' Every receipt with payments in every returned bill is handed on;
                                ' nothing stops after the first one.
                                FisiKapatOnline(secilen, rs)
                            End If
                        Next
                    End If
                Next
                Return True
            Else
                Return False
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Interactive check used from the POS screen. Returns Devam without a request when the screen
    ''' already holds collections or the receipt has no bill number, and Bos when the service
    ''' returns nothing. Returns Red when no receipt with payments was accepted by the cashier.
    ''' Otherwise it returns whatever FisiKapat gives for the first accepted receipt.
    ''' </summary>
    Public Function TahsilatKotrol(i As Int64) As TahsilatCevap Implements IMobilPos.TahsilatKotrol
        ' Collections already entered on the screen take precedence, so no remote payment is
        ' fetched on top of them.
        If pos_ekrani.Toplamlar.Tahsilatlar.Count > 0 Then
            Return TahsilatCevap.Devam
        End If
        Dim bl As Int32 = Sabitler.DblLocal.GetInt($"SELECT ING_MOBIL_FIS_NO FROM POS_GECICI WHERE ID = {i} AND KAPANDI = 0")
        Dim secilen As Int32
        If bl > 0 Then
            secilen = Sabitler.CInt_(Conv.Clng_(i, 0) - MobilFisNoSabiti, 0)
            Dim _api = $"/adisyondurum?status=3&ids={secilen}"
            Dim apiTask = Task.Run(Async Function() Await _getApi(Of List(Of BillReq))(_api))
            If apiTask.IsFaulted AndAlso apiTask.Exception IsNot Nothing Then
                Throw apiTask.Exception
            End If
            Dim fisler = apiTask.Result
            If fisler.ExNotEmptyList Then
                For Each billReq In fisler
                    If billReq.ReceiptsSerialized_.ExNotEmptyList Then
                        For Each rs In billReq.ReceiptsSerialized_
                            If rs.PaymentList.ExNotEmptyList Then
                                ' Tahsilatlar shows the payments and asks the cashier. Only the
                                ' first accepted receipt is closed, because the Return leaves both
                                ' loops.
                                If Tahsilatlar(rs) Then
                                    Return FisiKapat(secilen, rs, False)
                                End If
                            End If
                        Next
                    End If
                Next
            Else
                Return TahsilatCevap.Bos
            End If
            Return TahsilatCevap.Red
        End If
        Return TahsilatCevap.Devam
    End Function
    ''' <summary>
    ''' Builds a summary with one labelled amount per payment and asks the cashier to accept it.
    ''' Returns True only if the cashier accepts and both the application setting and the user's
    ''' rights allow collections. A refusal for lack of rights shows a message and returns False.
    ''' </summary>
    Private Function Tahsilatlar(i As ReceiptsSerialized) As Boolean
        Dim sb As New StringBuilder
        ' Dialog height is 250 plus 30 per payment, capped at 600 below. For example, 3 payments
        ' give 340, and 12 payments give 610, which is cut to 600.
        Dim yukseklik As Int32 = 250
        For Each odeme In i.PaymentList
            yukseklik += 30
            Select Case odeme.paymentType
                Case PaymentType.Creditcard
                    sb.Add($"Kredi Kartı : <size=20>{StringFormat(odeme.Amount)}</size>")
                    sb.Add("<br>")
                    sb.Add($"<size=10>BkmId : {odeme.BankBKMID}</size>")
                    sb.Add("<br>")
                Case PaymentType.Cash
                    sb.Add($"Nakit : <size=20>{StringFormat(odeme.Amount)}</size>")
                    sb.Add("<br>")
                Case PaymentType.TicketRestaurant
                    sb.Add($"Yemek Çeki : <size=20>{StringFormat(odeme.Amount)}</size>")
                    sb.Add("<br>")
                    sb.Add($"<size=10>BkmId : {odeme.BankBKMID}</size>")
                    sb.Add("<br>")
                ' Raw paymentType values that have no enum member are matched as numbers, and any
                ' value not listed falls to the Else label.
                Case 8192
                    sb.Add($"Açık hesap : <size=20>{StringFormat(odeme.Amount)}</size>")
                    sb.Add("<br>")
                Case 2048
                    sb.Add($"Banka Transferi : <size=20>{StringFormat(odeme.Amount)}</size>")
                    sb.Add("<br>")
                Case 128
                    sb.Add($"Ödemesiz : <size=20>{StringFormat(odeme.Amount)}</size>")
                    sb.Add("<br>")
                Case 512
                    sb.Add($"Puan : <size=20>{StringFormat(odeme.Amount)}</size>")
                    sb.Add("<br>")
                Case PaymentType.GiftCard
                    sb.Add($"Hediye çeki : <size=20>{StringFormat(odeme.Amount)}</size>")
                    sb.Add("<br>")
                Case PaymentType.Promotion
                    sb.Add($"İkram : <size=20>{StringFormat(odeme.Amount)}</size>")
                    sb.Add("<br>")
                Case 1024
                    sb.Add($"Gider pusulası : <size=20>{StringFormat(odeme.Amount)}</size>")
                    sb.Add("<br>")
                Case Else
                    sb.Add($"Diğer : <size=20>{StringFormat(odeme.Amount)}</size>")
                    sb.Add("<br>")
            End Select
        Next
        If yukseklik > 600 Then
            yukseklik = 600
        End If
        ' The markup built in sb becomes the dialog body, and the last argument passes the
        ' computed height.
        If SorSoru(sb.ToString, "<size=14>Mobil cihazdan yapılmış tahsilatı onaylıyormusunuz ?</size>", "", False, False, True, "Tahsilatı işle", "HAYIR", yukseklik) Then
            If Not SabitlerConst.TahsilatYapabilirApp OrElse Not Yetki.Tahsilat Then
                Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "Tahsilat yetkiniz yok !")
                Return False
            End If
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Turns the payments of receipt j into collections for local receipt i plus the offset and
    ''' saves them. Only card payments, cash, meal vouchers with a nonzero BankBKMID, and type 8192
    ''' while a non-default customer is on screen can become collections. When the collections equal
    ''' the receipt amount, the receipt is closed and Kabul is returned; otherwise, unless otomatik, they are saved as
    ''' partial and the screen totals are refreshed. Every other outcome, including nothing mappable
    ''' or a failed save, returns Devam.
    ''' </summary>
    Private Function FisiKapat(i As Int32, j As ReceiptsSerialized, otomatik As Boolean) As TahsilatCevap
        Dim _toplamlar As New Toplamlar
        Dim fisId As Long = i + MobilFisNoSabiti
        For Each odeme In j.PaymentList
            Dim idAd As IdAdDto = Nothing
            If odeme.paymentType = PaymentType.Creditcard Then
                ' getBankId maps the card payment to a bank record, and a Nothing result drops
                ' that payment.
                idAd = UtilitiyMobileManage.getBankId(odeme)
            ElseIf odeme.paymentType = PaymentType.Cash Then
                ' Cash is booked to the current user's till.
                idAd = New IdAdDto With {.Id = Sabitler.KullaniciKasasi, .Ad = Sabitler.SabitText.Nakit}
            ElseIf odeme.paymentType = PaymentType.TicketRestaurant AndAlso odeme.BankBKMID <> 0 Then
                idAd = UtilitiyMobileManage.getFoodId(odeme)
            ElseIf odeme.paymentType = 8192 AndAlso pos_ekrani.Carii.Id <> Sabitler.VarsayilanCari Then
                ' Id -1 marks a customer-account entry.
                idAd = New IdAdDto With {.Id = -1, .Ad = Sabitler.SabitText.Veresiye}
            End If
            If Not IsNothing(idAd) Then
                SetTahsilat(_toplamlar, idAd, odeme.Amount)
            End If
        Next
        If _toplamlar.Tahsilatlar.Count > 0 Then

            Dim a As New ArrayList
            ' Fills a with the save commands for the collections, tied to fisId.
            _toplamlar.GetTahsilatIsSave(a, fisId)
            Using ld As New LocalDataLayer
                ' y is the amount the collections settle: their total less the customer discount
                ' and the collection discount and gift voucher total of _toplamlar.
                Dim y = _toplamlar.Tutar - _toplamlar.CariIndirimTutari - _toplamlar.GetTahsilatIndirimiVeHediyecekiTotal
                Dim s As Decimal = ld.GetDecimal($"SELECT TUTAR FROM POS_GECICI WHERE ID = {fisId}")
                ' In the manual path, when the screen's discounted total exceeds the stored
                ' amount, that total is compared instead. This checks a receipt edited on
                ' screen against its current amount. The timer path (otomatik True) always uses
                ' the stored amount.
                Dim u = pos_ekrani.Toplamlar.GenelToplamTahsilatIndirimli
                If Not otomatik AndAlso u > s Then
                    s = u
                End If
                Dim fisTipi As Int32 = 0
                Dim vergiNo As String = ""
                Dim musteriAd As String = ""
                ' Customer and invoice details are copied only for ticketType 13 with an invoice.
                ' invoiceType 0, 1 and 2 become FIS_TIPI 1, 3 and 4, and any other value keeps 0.
                If Not IsNothing(j.invoice) AndAlso j.ticketType = 13 Then
                    musteriAd = UtilitiyMobileManage.GetCustomerName(j.invoice.TCKN_VKN)
                    If j.invoice.invoiceType = 0 Then
                        fisTipi = 1
                    ElseIf j.invoice.invoiceType = 1 Then
                        fisTipi = 3
                    ElseIf j.invoice.invoiceType = 2 Then
                        fisTipi = 4
                    End If
                    vergiNo = j.invoice.TCKN_VKN
                End If
                ' Exact decimal equality decides the branch. With no discounts, a single card
                ' payment of 100.00 against a stored 100.00 closes the receipt, while 60.00
                ' against 100.00 goes to the partial branch.
                If s = y Then
                    ' The closing UPDATE is queued on ld so that Save runs it along with the
                    ' collection commands. Quotes in EkuNo, the customer name and the tax number
                    ' are doubled for the SQL literals.
                    ld.AddFirstRunSql($"UPDATE POS_GECICI Set ADISYON_GONDERILE_BILIR = 1  , MF='{$"{j.EkuNo}".Replace("'", "''")}' , MUSTERI_AD ='{If(musteriAd, "").Replace("'", "''")}' , VERGI_NUMARASI='{If(vergiNo, "").Replace("'", "''")}',  FIS_TIPI = {fisTipi}, PC_ID={PcId}, KAPANIS_TARIHI=GETDATE(), KAPANDI = 1 ,KASA_Z={j.zNo},KASA_FIS={j.receiptNo} WHERE ID={fisId}")
                    ld.Save(a, $"SYBENO_MOBIL_KAPAT")
                    If Not ld.KayitDurumu.Hatavarmi Then
                        ' Screens are refreshed only after an error-free save; on an error the
                        ' method falls through to Devam.
                        UtilitiyMobileManage.EkranlariYenile()
                        Return TahsilatCevap.Kabul
                    End If
                ElseIf Not otomatik Then
                    ld.Save(a, $"SYBENO_MOBIL_KAPAT")
                    If Not ld.KayitDurumu.Hatavarmi Then
                        ' Partial payments are reloaded into the screen totals so the cashier can
                        ' collect the rest.
                        pos_ekrani.Toplamlar.SetTahsilatToDataRefres(fisId)
                        pos_ekrani.AltToplamAlGoster(True, True, 1, True)
                    End If
                End If
            End Using
        End If
        Return TahsilatCevap.Devam
    End Function
    ''' <summary>
    ''' Unattended variant of FisiKapat used by TahsilatKotrolOnline. Only card payments and type 8
    ''' payments with a nonzero BankBKMID become collections, and nothing is asked or shown.
    ''' Collections are saved only when they settle the stored amount exactly.
    ''' </summary>
    Private Sub FisiKapatOnline(i As Int32, j As ReceiptsSerialized)
        Dim _toplamlar As New Toplamlar
        Dim fisId As Long = i + MobilFisNoSabiti
        For Each odeme In j.PaymentList
            Dim idAd As IdAdDto = Nothing
            If odeme.paymentType = PaymentType.Creditcard Then
                idAd = UtilitiyMobileManage.getBankId(odeme)
            ElseIf odeme.paymentType = 8 AndAlso odeme.BankBKMID <> 0 Then
                idAd = UtilitiyMobileManage.getFoodId(odeme)
            End If
            If Not IsNothing(idAd) Then
                SetTahsilat(_toplamlar, idAd, odeme.Amount)
            End If
        Next
        If _toplamlar.Tahsilatlar.Count > 0 Then
            Dim a As New ArrayList
            _toplamlar.GetTahsilatIsSave(a, fisId)
            Using ld As New LocalDataLayer
                Dim y = _toplamlar.Tutar - _toplamlar.CariIndirimTutari - _toplamlar.GetTahsilatIndirimiVeHediyecekiTotal
                Dim s As Decimal = ld.GetDecimal($"SELECT TUTAR FROM POS_GECICI WHERE ID = {fisId}")

                ' A mismatch returns before anything is saved, so partial payments are never
                ' recorded on this path.
                If s <> y Then Return

                Dim fisTipi As Int32 = 0
                Dim vergiNo As String = ""
                Dim musteriAd As String = ""
                If Not IsNothing(j.invoice) AndAlso j.ticketType = 13 Then
                    musteriAd = UtilitiyMobileManage.GetCustomerName(j.invoice.TCKN_VKN)
                    If j.invoice.invoiceType = 0 Then
                        fisTipi = 1
                    ElseIf j.invoice.invoiceType = 1 Then
                        fisTipi = 3
                    ElseIf j.invoice.invoiceType = 2 Then
                        fisTipi = 4
                    End If
                    vergiNo = j.invoice.TCKN_VKN
                End If
                ld.AddFirstRunSql($"UPDATE POS_GECICI Set ADISYON_GONDERILE_BILIR = 1  , MF='{$"{j.EkuNo}".Replace("'", "''")}' , MUSTERI_AD ='{If(musteriAd, "").Replace("'", "''")}' , VERGI_NUMARASI='{If(vergiNo, "").Replace("'", "''")}',  FIS_TIPI = {fisTipi}, PC_ID={PcId}, KAPANIS_TARIHI=GETDATE(), KAPANDI = 1 ,KASA_Z={j.zNo},KASA_FIS={j.receiptNo} WHERE ID={fisId}")
                ' Unlike FisiKapat, the save result is not checked and no screen is refreshed.
                ld.Save(a, $"SYBENO_MOBIL_KAPAT_ONLINE")
            End Using
        End If
    End Sub
    ''' <summary>
    ''' Wraps one payment as a collection in the local currency at rate 1, with the amount as Alacak
    ''' and marked as a mobile-till collection. It then hands both the collection and its amount to
    ''' hedef.
    ''' </summary>
    Private Sub SetTahsilat(hedef As Toplamlar, idAd As IdAdDto, tutar As Decimal)
        Dim yeniTahsilat As New Tahsilat With {
            .Id = 0,
            .KartId = idAd.Id,
            .Ad = idAd.Ad,
            .DovizAdAlacak = Sabitler.DovizAdId,
            .KurAlacak = 1,
            .DovizAdBorc = Sabitler.DovizAdId,
            .KurBorc = 1,
            .Alacak = tutar,
            .Borc = 0,
            .Indirim = 0,
            .MobilKasa = True
            }
        hedef.SetTahsilat = yeniTahsilat
        hedef.Tutar = tutar
    End Sub

    ''' <summary>
    ''' Bill numbers of all open receipts in the current location that were sent to the service;
    ''' this list drives each timer pass.
    ''' </summary>
    Private Shared Function GetList() As List(Of Int32)
        Return DataDapper.GetList(Of Int32)($"SELECT ING_MOBIL_FIS_NO FROM POS_GECICI WHERE LOKASYON= {Sabitler.Lokasyon} AND KAPANDI =0 AND ISNULL(ING_MOBIL_FIS_NO,0) > 0", False, 120, "LOCAL", False)
    End Function
    ''' <summary>
    ''' Single shared instance, created on first access by the Lazy below; the private constructor
    ''' makes this the only way to get one.
    ''' </summary>
    Public Shared ReadOnly Property GetInstance() As ManageSybenoMobil
        Get
            Return Lazy.Value
        End Get
    End Property
    ''' <summary>
    ''' Lazy(Of T) in its default mode is thread safe, so concurrent first calls still build a
    ''' single instance.
    ''' </summary>
    Private Shared ReadOnly Lazy As New Lazy(Of ManageSybenoMobil)(Function() New ManageSybenoMobil())
    Private Sub New()

    End Sub
    ''' <summary>
    ''' Stops the timer before polling, so a new tick cannot start a second pass while this one is
    ''' awaiting.
    ''' </summary>
    Private Async Sub Timmer_Tick(sender As Object, e As EventArgs)
        Dim time As Timer = TryCast(sender, Timer)
        time.Stop()
        ' An Async Sub passes no exception back to the timer, so Work catches and logs its own.
        Await Work(time)
        time.Start()
    End Sub
    ''' <summary>
    ''' One polling pass: for each open receipt with a bill number, it fetches the paid status and
    ''' closes every paid receipt through FisiKapat in automatic mode. Requests run one after
    ''' another. Any exception ends the whole pass, and only its message is logged.
    ''' </summary>
    Private Async Function Work(zamanlayici As Timer) As Task
        Try
            Dim fisNolar As List(Of Int32) = GetList()
            If fisNolar.ExNotEmptyList Then
                For Each secilen As Int32 In fisNolar
                    Dim _api = $"/adisyondurum?status=3&ids={secilen}"
                    Dim lst = Await _getApi(Of List(Of BillReq))(_api)
                    If lst.ExNotEmptyList Then
                        For Each billReq In lst
                            If billReq.ReceiptsSerialized_.ExNotEmptyList Then
                                For Each rs In billReq.ReceiptsSerialized_
                                    If rs.PaymentList.ExNotEmptyList Then
                                        ' secilen is already the bill number, so FisiKapat adds
                                        ' the offset to find the local ID; its return value is
                                        ' ignored here.
                                        FisiKapat(secilen, rs, True)
                                    End If
                                Next
                            End If
                        Next
                    End If
                Next
            End If
        Catch ex As Exception
            Dim x = ex.Message

            Utility.Log.GetInstance.Log(x, "ManageSybenoMobilWork")
        End Try
    End Function
    ''' <summary>
    ''' Logs in with the configured email and password and stores the base path. Returns False
    ''' silently when no settings exist, and False with a message to the user when the login fails.
    ''' Exceptions are logged and also return False.
    ''' </summary>
    Private Async Function _login() As Task(Of Boolean)
        Try
            If Not IsNothing(Sabitler.SybenoMobilInfo) Then
                Dim obje As New DeliveryHero.LoginDto With {.e = Sabitler.SybenoMobilInfo.email, .p = Sabitler.SybenoMobilInfo.password}
                ' basepath is set before the request, so it is filled even if the login then
                ' fails.
                basepath = Sabitler.SybenoMobilInfo.basePath
                ' The login posts to the full path from settings, not to basepath.
                Dim l As Boolean = Await _postApiLogin(Sabitler.SybenoMobilInfo.path, obje)
                If Not l Then
                    Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "Mobil pos bağlantısı kurulamadı", "")
                End If
                Return l
            End If
        Catch ex As Exception
            Utility.Log.GetInstance.Log(ex.Message, "ManageSybenoMobil_login")
            Return False
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Posts the credentials as JSON and, on HTTP 200, keeps the first Set-Cookie header up to its
    ''' first semicolon as _token. For example, "sid=x; Path=/" becomes "sid=x;". Any other status
    ''' logs the body and returns False.
    ''' </summary>
    Private Async Function _postApiLogin(url As String, obje As Object) As Task(Of Boolean)
        Dim resultJson = String.Empty
        Try
            Dim jsondata As String = If(Not IsNothing(obje), JsonConvert.SerializeObject(obje), "")
            ' StringContent given only an encoding is sent as text/plain.
            Dim mediaData = New StringContent(jsondata, Encoding.UTF8)
            Using client = New HttpClient()
                Dim response As HttpResponseMessage
                client.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))
                response = Await client.PostAsync(url, mediaData)
                resultJson = Await response.Content.ReadAsStringAsync()
                If response.StatusCode <> HttpStatusCode.OK Then
                    Dim err As String = $"ManageSybenoMobil:{If(Not IsNothing(resultJson), resultJson, "")}"
                    Utility.Log.GetInstance.Log(err, "")
                    Return False
                Else

                    ' GetValues throws when no Set-Cookie header is present, and the catch below
                    ' then logs and returns False.
                    Dim cki = response.Headers.GetValues("set-cookie").ElementAtOrDefault(0).Split(";"c)(0)
                    _token = $"{cki};"
                End If
            End Using
        Catch ex As Exception
            Utility.Log.GetInstance.Log(ex.Message, $"ManageSybenoMobil_postApiLogin{If(Not IsNothing(resultJson), resultJson, "")}")
            Return False
        End Try

        Return True
    End Function
    ''' <summary>
    ''' Posts obje as JSON to basepath plus url with the session cookie, logging in first when no
    ''' cookie is held. Returns True only for HTTP 200. Other statuses return False without a log
    ''' entry, and exceptions are logged.
    ''' </summary>
    Private Async Function _postApi(url As String, obje As Object) As Task(Of Boolean)
        Dim resultJson = String.Empty
        Try
            If _token.ExEmpty Then
                Dim l = Await _login()
                If Not l Then
                    Return False
                End If
            End If
            Dim jsondata As String = If(Not IsNothing(obje), JsonConvert.SerializeObject(obje), "")
            Dim mediaData = New StringContent(jsondata, Encoding.UTF8)

            ' With UseCookies off, the handler ignores its own cookie container and sends the
            ' manual Cookie header below as written.
            Dim hndlr = New HttpClientHandler With {.UseCookies = False}

            Using client = New HttpClient(hndlr)
                Dim response As HttpResponseMessage
                client.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("text/plain"))
                client.DefaultRequestHeaders.Add("User-Agent", "pcpos")
                ' Joining a one-element array yields _token unchanged.
                client.DefaultRequestHeaders.Add("Cookie", String.Join(";", {_token}))
                response = Await client.PostAsync($"{basepath}{url}", mediaData)
                If response.StatusCode <> HttpStatusCode.OK Then
                    resultJson = Await response.Content.ReadAsStringAsync()
                    _token = String.Empty
                    Return False
                Else
                    Return True
                End If
            End Using
        Catch ex As Exception
            Utility.Log.GetInstance.Log(ex.Message, $"ManageSybenoMobil_postApi{If(Not IsNothing(resultJson), resultJson, "")}")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Sends a DELETE to basepath plus url with the session cookie. A non-200 status or an
    ''' exception is only logged, and the caller gets no outcome.
    ''' </summary>
    Private Async Function _deleteApi(ByVal url As String) As Task
        Dim resultJson As String = String.Empty
        Try
            If _token.ExEmpty Then
                Await _login()
            End If
            Dim hndlr = New HttpClientHandler With {.UseCookies = False}
            Using client = New HttpClient(hndlr)
                Dim response As HttpResponseMessage
                client.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("text/plain"))
                client.DefaultRequestHeaders.Add("User-Agent", "pcpos")
                client.DefaultRequestHeaders.Add("Cookie", String.Join(";", {_token}))
                response = Await client.DeleteAsync($"{basepath}{url}")
                resultJson = Await response.Content.ReadAsStringAsync()
                If response.StatusCode <> HttpStatusCode.OK Then
                    Dim err As String = $"ManageSybenoMobil:{If(Not IsNothing(resultJson), resultJson, "")}"
                    Utility.Log.GetInstance.Log(err, "")
                End If
            End Using
        Catch ex As Exception
            Dim err As String = ex.Message
            Utility.Log.GetInstance.Log(err, $"ManageSybenoMobil_getApi{If(Not IsNothing(resultJson), resultJson, "")}")
        End Try
    End Function

    ''' <summary>
    ''' GETs basepath plus url with the session cookie and deserializes the JSON body into T. A
    ''' non-200 status or any exception is logged and yields Nothing.
    ''' </summary>
    Private Async Function _getApi(Of T)(ByVal url As String) As Task(Of T)
        Dim resultJson As String = String.Empty
        Try
            If _token.ExEmpty Then
                Await _login()
            End If
            Dim hndlr = New HttpClientHandler With {.UseCookies = False}
            Using client = New HttpClient(hndlr)
                Dim response As HttpResponseMessage
                client.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("text/plain"))
                client.DefaultRequestHeaders.Add("User-Agent", "pcpos")
                client.DefaultRequestHeaders.Add("Cookie", String.Join(";", {_token}))
                response = Await client.GetAsync($"{basepath}{url}")
                resultJson = Await response.Content.ReadAsStringAsync()
                If response.StatusCode <> HttpStatusCode.OK Then
                    Dim err As String = $"ManageSybenoMobil:{If(Not IsNothing(resultJson), resultJson, "")}"
                    Utility.Log.GetInstance.Log(err, "")
                    _token = String.Empty
                    Return Nothing
                Else


                    Return JsonConvert.DeserializeObject(Of T)(resultJson)
                End If

            End Using
        Catch ex As Exception
            Dim err As String = ex.Message
            Utility.Log.GetInstance.Log(err, $"ManageSybenoMobil_getApi{If(Not IsNothing(resultJson), resultJson, "")}")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Sends a stored receipt as a bill, and skips it silently when it has neither a non-default
    ''' customer nor a table. Amounts go in hundredths, and lines that are complimentary or have a
    ''' zero amount are left out. On success, the bill number is written to ING_MOBIL_FIS_NO, which
    ''' makes the receipt eligible for polling. On failure, the cashier is told.
    ''' </summary>
    Public Async Function AddAsync(ByVal fis As YenidenHesapla) As Task Implements IMobilPos.AddAsync
        Dim secilenCari = fis.Cari
        Dim masa As String = fis.MasaAdi.ExTrimSesliKarekter()
        If masa.ExNotEmpty Then
            ' A table name with a slash is swapped around it, keeping only the first two parts.
            ' For example, "A/5" becomes "5/A", and "A/5/x" also becomes "5/A".
            Dim a = Split(masa, "/")
            If a.Length > 1 Then
                masa = $"{a(1)}/{a(0)}"
            End If
        End If
        If secilenCari.Id = Sabitler.VarsayilanCari AndAlso masa.ExEmpty Then
            Exit Function
        End If
        FisNo = fis.Id
        ' Uses the same offset rule as the field: ID 8000000000000000123 gives bill 123.
        MobilFisNo = Conv.CInt_(fis.Id - MobilFisNoSabiti, 0)
        Dim bill As New BillSummary With {
                        .Detail = New BillDetail,
                        .BillNr = MobilFisNo,
                        .BillId = MobilFisNo,
                        .TableNr = masa
                        }
        ' A named customer adds a bill title and its tax number for invoicing.
        If secilenCari.Id <> Sabitler.VarsayilanCari Then
            bill.Title = secilenCari.Ad
            bill.Detail.InvoiceInfo = New InvoiceInfo With {
                .TaxNr = secilenCari.VergiNumarasi
                }
        End If
        Dim fisToplamlar = fis.Toplamlar
        ' Amounts are sent in hundredths, so a GenelToplam of 12.34 becomes 1234.
        bill.NetAmount = Conv.Clng_(fisToplamlar.GenelToplam * 100, 0)
        bill.TotalAmount = Conv.Clng_(fisToplamlar.Tutar * 100, 0)
        bill.Detail.Discounts = New List(Of Discount)
        bill.Detail.TicketType = 1
        If fisToplamlar.CariIndirimTutari > 0 Then
            ' The customer discount is sent as one bill-level discount entry in hundredths.
            bill.Detail.Discounts.Add(New Discount With {.ItemIndex = 65535, .Type = "0", .Value = Conv.Clng_(fisToplamlar.CariIndirimTutari * 100, 0)})
        End If
        bill.Detail.SaleItems = New List(Of SaleItem)
        For Each ur As SatirClas In fis.Satirlar
            If ur.IkramOncesiFiyat > 0 Then Continue For
            Dim ad As String = ur.Ad
            ' Convert.ToInt16 rounds, so a fractional quantity never equals its Int16 form and is
            ' sent as a single unit whose title carries the real quantity. For example, Miktar 1.5
            ' with Tutar 30 gives miktar 2, which differs from 1.5, so the line goes out as title
            ' "1.5 X 20 name", Quantity 1 and UnitAmount 3000.
            Dim miktar As Int16 = Convert.ToInt16(ur.Miktar)
            If Not miktar = ur.Miktar Then
                ad = $"{ur.Miktar} X {ur.Tutar / ur.Miktar} {ur.Ad}"
                miktar = 1
            End If
            ' The department is set before the zero-amount check, so it runs for every
            ' non-complimentary line.
            BolumDepartmanDegisim.GetInstance.SetDepartman(ur, fis.Masa, fis.Cari.Id)
            If ur.Tutar = 0 Then Continue For
            bill.Detail.SaleItems.Add(New SaleItem With {
                                  .Barcode = ur.Barkod,
                                  .TaxRate = Convert.ToInt16(ur.KdvParekende * 100),
                                  .Title = ad,
                                  .DepartmentId = Sabitler.CInt_(ur.Departman, 0),
                                  .QuantityType = 1,
                                  .Quantity = miktar,
                                  .UnitAmount = Conv.Clng_((ur.Tutar / miktar) * 100, 0)
                                  })
        Next
        ' This check only decides whether to stop early, since _postApi would log in on its own
        ' anyway.
        If _token.ExEmpty Then
            Dim l = Await _login()
            If Not l Then
                Exit Function
            End If
        End If
        Dim gonderildi As Boolean = Await _postApi($"/adisyon", bill)
        If gonderildi Then
            ' Marks the receipt as sent; GetList and the TahsilatKotrol methods only pick up
            ' receipts whose column is above 0.
            DblLocal.SaveRow($"UPDATE POS_GECICI SET ING_MOBIL_FIS_NO = {bill.BillNr} WHERE ID = {fis.Id}", True)
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "Adisyon kasaya gönderilemedi")
        End If
    End Function
    ''' <summary>
    ''' Same as AddAsync(fis), but it reads the receipt, customer, table button and product rows
    ''' from the POS screen. It tells the cashier when neither a table nor a customer is set. Rows
    ''' with a negative amount are not sent as items but added to the sent customer discount,
    ''' and so end up in the single bill-level discount.
    ''' </summary>
    Public Async Function AddAsync() As Task Implements IMobilPos.AddAsync
        Dim secilenCari = pos_ekrani.Carii
        Dim fisId As Long = pos_ekrani.Id
        Dim masa As String = pos_ekrani.MasaSecBtn.Text.ExTrimSesliKarekter()
        If masa.ExNotEmpty Then
            Dim a = Split(masa, "/")
            If a.Length > 1 Then
                masa = a(1) & "/" & a(0)
            End If
        End If
        If secilenCari.Id = Sabitler.VarsayilanCari AndAlso masa.ExEmpty Then
            Msg.ShowMessage(Mesajci.MesajTuru.DIGER, $"Masa veya Cari seçilmediği için </br></br><size=18>Mobil kasaya gönderilmedi</size>")
            Exit Function
        End If
        MobilFisNo = Conv.CInt_(pos_ekrani.Id - MobilFisNoSabiti, 0)
        Dim bill As New BillSummary With {
                        .Detail = New BillDetail,
                        .BillNr = MobilFisNo,
                        .BillId = MobilFisNo,
                        .TableNr = masa
                        }
        If secilenCari.Id <> Sabitler.VarsayilanCari Then
            bill.Title = secilenCari.Ad
            bill.Detail.InvoiceInfo = New InvoiceInfo With {
                .TaxNr = secilenCari.VergiNumarasi
                }
        End If
        Dim ekranToplamlar = pos_ekrani.Toplamlar
        bill.NetAmount = Conv.Clng_(ekranToplamlar.GenelToplam * 100, 0)
        bill.TotalAmount = Conv.Clng_(ekranToplamlar.Tutar * 100, 0)
        bill.Detail.Discounts = New List(Of Discount)
        bill.Detail.TicketType = 1
        bill.Detail.SaleItems = New List(Of SaleItem)
        Dim satirIndirimi As Decimal = 0
        For Each urunSatiri As Satir In pos_ekrani.urunlerPanel.Controls
            If urunSatiri.IkramOncesiFiyat > 0 Then Continue For
            If urunSatiri.Tutar < 0 Then
                ' For example, a row of -5.00 adds 5.00 to the discount sent below.
                satirIndirimi += urunSatiri.Tutar * -1
                Continue For
            End If
            If urunSatiri.Tutar = 0 Then Continue For
            Dim ad As String = urunSatiri.Ad
            Dim miktar As Int16 = Convert.ToInt16(urunSatiri.Miktar)
            If Not miktar = urunSatiri.Miktar Then
                ad = urunSatiri.Miktar & " X " & urunSatiri.Tutar / urunSatiri.Miktar & " " & urunSatiri.Ad
                miktar = 1
            End If
            BolumDepartmanDegisim.GetInstance.SetDepartman(urunSatiri)
            bill.Detail.SaleItems.Add(New SaleItem With {
                                  .Barcode = urunSatiri.Barkod,
                                  .TaxRate = Convert.ToInt16(urunSatiri.KdvParekende * 100),
                                  .Title = ad,
                                  .DepartmentId = Sabitler.CInt_(urunSatiri.Departman, 0),
                                  .QuantityType = 1,
                                  .Quantity = miktar,
                                  .UnitAmount = Conv.Clng_((urunSatiri.Tutar / miktar) * 100, 0)
                                  })
        Next
        ' Checked after the loop so that the negative rows collected above are included.
        Dim indirimToplami As Decimal = ekranToplamlar.CariIndirimTutari + satirIndirimi
        If indirimToplami > 0 Then
            bill.Detail.Discounts.Add(New Discount With {.ItemIndex = 65535, .Type = "0", .Value = Conv.Clng_(indirimToplami * 100, 0)})
        End If
        If _token.ExEmpty Then
            Dim l = Await _login()
            If Not l Then
                Exit Function
            End If
        End If
        Dim gonderildi As Boolean = Await _postApi($"/adisyon", bill)
        If gonderildi Then
            DblLocal.SaveRow("UPDATE POS_GECICI SET ING_MOBIL_FIS_NO = " & bill.BillNr & " WHERE ID = " & fisId, True)
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "Adisyon kasaya gönderilemedi")
        End If
    End Function

    ''' <summary>
    ''' Asks the service to delete the bill with the given number. Always returns True, because
    ''' _deleteApi reports no outcome and only logs failures.
    ''' </summary>
    Public Async Function Remove(value As MobilIdDto) As Task(Of Boolean) Implements IMobilPos.Remove
        Await _deleteApi($"/adisyon?bill={value.Sybeno}")
        Return True
    End Function

End Class
