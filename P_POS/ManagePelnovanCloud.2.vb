' Sends an open receipt to a Pelnovan cloud terminal as a payment-link request. It then polls for
' payments taken on the device and turns them into local collections that either fully close the
' receipt or record a partial payment. Every API call goes through _postApi, which logs in and
' pairs devices via _loginAndPair whenever no successful auth response is held. It also drops the
' held response on a 401, so the next call logs in again. AddAsync stores the returned link id as
' JSON in POS_GECICI.PELNOVAN_ID, and TahsilatKotrol and Remove read that column back, so a
' receipt must first be sent by AddAsync before either can reach the terminal.
Imports PelnovanCloud
Imports System.Net.Http
Imports System.Text
Imports Newtonsoft.Json
Imports Extensions
Imports System.Threading.Tasks
Imports Utility
Imports CashRegister.Pelnovan507
Public Class ManagePelnovanCloud
    Implements IMobilPos

    ''' <summary>
    ''' Built on first access to GetInstance; with the private constructor, this is the only way to
    ''' obtain an instance.
    ''' </summary>
    Private Shared ReadOnly Lazy As New Lazy(Of ManagePelnovanCloud)(Function() New ManagePelnovanCloud)

    ''' <summary>
    ''' Logs in, stores the auth response and pairs every device whose Id is 0 or less. Returns
    ''' False when PelnovanAuth is Nothing, login fails or an exception is logged. Settings are written
    ''' back only when at least one device got an Id.
    ''' </summary>
    Private Async Function _loginAndPair() As Task(Of Boolean)
        Try
            If Not IsNothing(PelnovanAuth) Then

                Dim deviceIds As List(Of PelnovanDevice)
                Dim loginModel = PelnovanAuth.GetPelnovanLoginDto
                Dim response = Await _postApiLogin(PelnovanAuth.BasePath & "/api/ApiAuthentication/Authenticate", loginModel)

                If Not response.IsSuccess Then
                    Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "Mobil pos bağlantısı kurulamadı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                    Return False
                Else
                    ' The successful response must be stored before the pairing loop, because each
                    ' pairing call goes through _postApi, which would otherwise find no auth
                    ' response and call back into this method.
                    PelnovanAuth.PelnovanAuthResponse = response
                End If

                Dim isupdate As Boolean = False

                ' This is the list held inside PelnovanAuth, so Ids assigned below change
                ' PelnovanAuth itself and are included when it is serialized.
                deviceIds = PelnovanAuth.SerialNumbers

                For Each deviceId In deviceIds
                    ' A positive Id marks a device as already paired, so each login only sends
                    ' pairing requests for serial numbers still at 0 or below.
                    If deviceId.Id > 0 Then
                        Continue For
                    End If


                    Dim pairResponse = Await _postApi(Of PelnovanPairResponse)("/api/PaymentLinkIntegration/PairingRequest", PelnovanAuth.GetPelnovanPair(deviceId.SerialNo))
                    ' Nothing from _postApi (non-200 status or exception) skips the device; its Id
                    ' stays unchanged, so it is tried again on the next login.
                    If IsNothing(pairResponse) Then Continue For
                    If pairResponse.Success() Then
                        deviceId.Id = pairResponse.Data.Id
                        isupdate = True
                        ' Shows the serial number and pairing code the operator must enter on the
                        ' device; the answer to the prompt is not used.
                        SorSoru(String.Format("SeriNo :{0} PairingCode :{1} kodu cihaza giriniz", pairResponse.Data.TargetSerialNo, pairResponse.Data.PairingCode), "Pelnovan", "", False, False, False, "OK", "HAYIR", 0)
                    End If
                Next

                If isupdate Then
                    Dim pavojson = JsonConvert.SerializeObject(PelnovanAuth)

                    ' Double quotes in the JSON are swapped for single quotes before it is written
                    ' to the PelnovanCloud setting.
                    APPSETTING_GUNCELLE("PelnovanCloud", pavojson.Replace("""", "'"), True)
                End If

                Return response.IsSuccess

            End If
        Catch ex As Exception
            Log.GetInstance().Log(ex.Message, "ManagePelnovanCloud_login_and_pair")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' A non-200 status or an exception is logged and turned into PelnovanAuthResponse.Fail(), with the
    ''' response body in the log when one was read.
    ''' </summary>
    Public Async Function _postApiLogin(url As String, obje As Object) As Task(Of PelnovanAuthResponse)
        Dim jsonResult As String = String.Empty
        Try
            Dim response As HttpResponseMessage
            Dim content As HttpContent
            ' A Nothing payload is sent as an empty string, still labelled as JSON.
            content = New StringContent(If(Not IsNothing(obje), JsonConvert.SerializeObject(obje), ""), Encoding.UTF8, "application/json")
            Using client As New HttpClient

                response = Await client.PostAsync(url, content)

                ' The body is read before the status check so that both the failure log and the
                ' exception log can include it.
                jsonResult = Await response.Content.ReadAsStringAsync

                If response.StatusCode <> Net.HttpStatusCode.OK Then
                    Log.GetInstance().Log("PelnovanCloudManage:" & If(Not IsNothing(jsonResult), jsonResult, ""), "")
                    Return PelnovanAuthResponse.Fail()
                End If

                Return JsonConvert.DeserializeObject(Of PelnovanAuthResponse)(jsonResult)

            End Using
        Catch ex As Exception
            Log.GetInstance().Log(ex.Message, "PelnovanCloudManage_postApiLogin" & If(Not IsNothing(jsonResult), jsonResult, ""))
        End Try

        Return PelnovanAuthResponse.Fail()
    End Function

    Private Async Function _postApi(Of T)(url As String, obje As Object) As Task(Of T)
        Dim jsonResult As String = String.Empty
        Try
            Dim response As HttpResponseMessage
            Dim content As HttpContent

            ' Login gate: with no held auth response, or an unsuccessful one, login and pairing
            ' run first, and a failed login makes this call return Nothing without posting.
            If IsNothing(Sabitler.PelnovanAuth.PelnovanAuthResponse) OrElse Not Sabitler.PelnovanAuth.PelnovanAuthResponse.IsSuccess Then
                Dim loginAndPair = Await _loginAndPair()
                If Not loginAndPair Then Return Nothing
            End If

            content = New StringContent(If(Not IsNothing(obje), JsonConvert.SerializeObject(obje), ""), Encoding.UTF8, "application/json")
            Using client As New HttpClient
                ' A new HttpClient is created per call, and the bearer token comes from the
                ' currently held auth response.
                client.DefaultRequestHeaders.Add("Authorization", "Bearer " & PelnovanAuth.PelnovanAuthResponse.AccessToken)
                response = Await client.PostAsync(Sabitler.PelnovanAuth.BasePath & url, content)

                If response.StatusCode <> Net.HttpStatusCode.OK Then
                    ' Clearing the auth response on 401 makes the next _postApi call log in again;
                    ' every non-200 status returns Nothing to the caller.
                    If response.StatusCode = Net.HttpStatusCode.Unauthorized Then PelnovanAuth.PelnovanAuthResponse = Nothing
                    jsonResult = Await response.Content.ReadAsStringAsync
                    Return Nothing
                End If
                ' If the body cannot be deserialized into T, the exception is caught below and the
                ' caller gets Nothing.
                Return JsonConvert.DeserializeObject(Of T)(Await response.Content.ReadAsStringAsync)
            End Using

        Catch ex As Exception
            Log.GetInstance().Log(ex.Message, "PelnovanCloudManage_postApi" & If(Not IsNothing(jsonResult), jsonResult, ""))
        End Try
        Return Nothing
    End Function

    Public ReadOnly Property Name As String Implements IMobilPos.Name
        Get
            Return "PELNOVAN"
        End Get
    End Property

    ''' <summary>
    ''' Overwrites the note text that Notlar.GetPelnovanNotu returns for this POS_GECICI row and
    ''' saves it.
    ''' </summary>
    Public Sub AddNot(posGeciciId As Long, yeniNot As String)
        Dim [not] As Notlar = Notlar.GetPelnovanNotu(posGeciciId)
        [not].Notu = yeniNot
        [not].Save()
    End Sub

    ''' <summary>
    ''' Polls the terminal for the receipt with POS_GECICI ID i. If the screen already holds
    ''' collections, it returns Devam without polling. PELNOVAN_ID is the JSON that AddAsync stored.
    ''' </summary>
    Public Function TahsilatKotrol(i As Long) As TahsilatCevap Implements IMobilPos.TahsilatKotrol
        ' When the screen already holds collections, the terminal is not queried at all.
        If (Pos_ekrani.Toplamlar.Tahsilatlar.Count > 0) Then Return TahsilatCevap.Devam


        ' PELNOVAN_ID holds the JSON written by AddAsync; the row id is concatenated into the
        ' query.
        Dim pelnovanModel As String = Sabitler.DblLocal.GetString("SELECT PELNOVAN_ID FROM POS_GECICI WHERE ID = " & i)
        Dim pelnovanId As PelnovanIdBase = JsonConvert.DeserializeObject(Of PelnovanIdBase)(pelnovanModel)

        ' The async call runs on the thread pool; v.Result below blocks this method until the call
        ' has finished.
        Dim v As Task(Of PaymentLinkRequestResponse) = Task.Run(Async Function() Await _postApi(Of PaymentLinkRequestResponse)("/api/PaymentLinkIntegration/CheckLinkRequest", pelnovanId))

        If v.IsFaulted AndAlso Not v.Exception Is Nothing Then
            Throw v.Exception
        End If

        Dim response As PaymentLinkRequestResponse = v.Result

        ' Bos means the call failed or the terminal has no response text for the link yet.
        If IsNothing(response) OrElse Not ExNotEmpty(response.Data.Response) Then
            Return TahsilatCevap.Bos
        End If

        Dim paymentResponse = JsonConvert.DeserializeObject(Of PelnovanPaymentResponse)(response.Data.Response)

        ' A response with no added payments is treated as still in progress, so Devam is returned.
        If IsNothing(paymentResponse.Data.AddedPayments) OrElse paymentResponse.Data.AddedPayments.Count = 0 Then Return TahsilatCevap.Devam

        ' If the operator declines the confirmation, Red is returned and nothing is written.
        If Not Tahsilatlar(paymentResponse) Then
            Return TahsilatCevap.Red
        End If

        Return FisiKapat(i, paymentResponse)

    End Function

    Private Function Tahsilatlar(i As PelnovanPaymentResponse) As Boolean

        Dim sb As New StringBuilder
        ' Dialog height starts at 250 and grows by 30 per non-zero payment, capped at 600. For
        ' example, 3 payments give 340, and 12 payments give 610, which is cut to 600.
        Dim yukseklik As Integer = 250

        For Each addedPayment In i.Data.AddedPayments

            ' Zero-amount payments add neither a line nor height, matching FisiKapat, which also
            ' skips them.
            If addedPayment.PaymentAmount = 0 Then Continue For

            yukseklik += 30

            ' The branches are tested in order and the first match wins: an online payment with a
            ' positive acquirer comes first, then cash, then the PaymentMediatorId values. A
            ' payment that matches none adds height but no text.
            If Not IsNothing(addedPayment.OnlinePayment) AndAlso ToInteger(addedPayment.OnlinePayment.AcquirerId) > 0 Then

                sb.Add("Kredi Kartı : <size=20>" & StringFormat(addedPayment.PaymentAmount) & "</size>")
                sb.Add("<br>")
                sb.Add("<size=10>Ödeme sağlayıcı : " & addedPayment.OnlinePayment.AcquirerName & "</size>")
                sb.Add("<br>")

            ElseIf Not IsNothing(addedPayment.CashPayment) Then

                sb.Add("Nakit : <size=20>" & StringFormat(addedPayment.PaymentAmount) & "</size>")
                sb.Add("<br>")

            ElseIf addedPayment.PaymentMediatorId = 9 Then

                sb.Add("Harici kredi kartı : <size=20>" & StringFormat(addedPayment.PaymentAmount) & "</size>")
                sb.Add("<br>")

            ElseIf addedPayment.PaymentMediatorId = 10 Then

                sb.Add("Harici yemek kartı : <size=20>" & StringFormat(addedPayment.PaymentAmount) & "</size>")
                sb.Add("<br>")

            ElseIf addedPayment.PaymentMediatorId = 29 Then

                sb.Add("Açık hesap : <size=20>" & StringFormat(addedPayment.PaymentAmount) & "</size>")
                sb.Add("<br>")

            ElseIf addedPayment.PaymentMediatorId = 27 Then

                sb.Add("<size=20>Ödemesiz olarak kapatılmış ! </size>")
                sb.Add("<br>")

            End If

        Next

        If yukseklik > 600 Then yukseklik = 600

        ' Returns the operator's choice; only "Tahsilatı işle" lets FisiKapat run.
        If SorSoru(sb.ToString, "<size=14>Mobil cihazdan yapılmış tahsilatı onaylıyormusunuz ?</size>", "", False, False, True, "Tahsilatı işle", "HAYIR", yukseklik) Then
            Return True
        Else
            Return False
        End If

    End Function


    Private Function FisiKapat(posGeciciId As Long, response As PelnovanPaymentResponse) As TahsilatCevap

        ' A fresh Toplamlar collects only this response's payments; it is separate from the
        ' screen's own totals.
        Dim t As New Toplamlar

        For Each addedPayment In response.Data.AddedPayments


            Dim tutar As Decimal = addedPayment.PaymentAmount

            If tutar = 0 Then Continue For

            If addedPayment.CashPayment IsNot Nothing Then

                ' Cash is booked against KullaniciKasasi under the SabitText.Nakit name.
                Dim idAd As New IdAdDto With {.Id = KullaniciKasasi, .Ad = SabitText.Nakit}
                SetTahsilat(t, idAd, tutar)

            Else

                If addedPayment.OnlinePayment IsNot Nothing Then

                    ' An online payment without a transaction number is dropped entirely,
                    ' including the PaymentMediatorId check further down.
                    If ExEmpty(addedPayment.OnlinePayment.TransactionNo) Then Continue For

                    If ToInteger(addedPayment.OnlinePayment.AcquirerId) > 0 Then
                        ' The acquirer id is mapped to a local bank; when no mapping is found, the
                        ' payment is skipped.
                        Dim bank = UtilitiyMobilManage.getBankIdPelnovan(addedPayment.OnlinePayment.AcquirerId)
                        If IsNothing(bank) Then Continue For
                        SetTahsilat(t, bank, tutar)
                        Continue For
                    End If

                    If ToInteger(addedPayment.OnlinePayment.PaymentMediatorId) > 0 Then
                        ' Otherwise the online payment's own mediator id is mapped to a food-card
                        ' entry, and is skipped when unmapped.
                        Dim foorId = UtilitiyMobilManage.getFoodId(addedPayment.OnlinePayment.PaymentMediatorId)
                        If IsNothing(foorId) Then Continue For
                        SetTahsilat(t, foorId, tutar)
                        Continue For
                    End If

                End If

                ' Reached for non-cash payments that have no online part, and for online payments
                ' where neither id is positive. Mediator 29 is booked as Veresiye with Id -1, but
                ' only when the screen's customer is not the default one.
                If addedPayment.PaymentMediatorId = 29 Then

                    If Pos_ekrani.Carii.Id = Sabitler.VarsayilanCari Then Continue For

                    Dim idAd As New IdAdDto With {.Id = -1, .Ad = SabitText.Veresiye}
                    SetTahsilat(t, idAd, tutar)

                End If

            End If

        Next

        ' When nothing was booked, no database work happens and Devam is returned.
        If t.Tahsilatlar.Count > 0 Then

            Dim belgetipleri As New ArrayList
            ' GetTahsilatIsSave fills belgetipleri with the records to save for this POS_GECICI
            ' row.
            t.GetTahsilatIsSave(belgetipleri, posGeciciId)

            Using connection = New LocalDataLayer

                ' Amount covered by the booked payments, net of customer discount and of
                ' collection discounts and gift vouchers.
                Dim toplamIndirimsizTutar As Decimal = t.Tutar - t.CariIndirimTutari - t.GetTahsilatIndirimiVeHediyecekiTotal
                Dim orjnalTutar As Decimal = connection.GetDecimal("SELECT TUTAR FROM POS_GECICI WHERE ID = " & posGeciciId)


                ' Compares against the larger of the stored TUTAR and the screen's discounted
                ' grand total.
                If Pos_ekrani.Toplamlar.GenelToplamTahsilatIndirimli > orjnalTutar Then
                    orjnalTutar = Pos_ekrani.Toplamlar.GenelToplamTahsilatIndirimli
                End If

                Dim fisTipi As Integer
                Dim VergiNumarasi As String = ""
                Dim Musteri_ad As String = ""
                If Not IsNothing(response.Data.FinancialDocuments) Then
                    ' DirectCast needs response.Data to be a Sale at run time; any other type
                    ' throws InvalidCastException here.
                    Musteri_ad = UtilitiyMobilManage.MusteriAdiVer(DirectCast(response.Data, CashRegister.Pelnovan507.Sale).CustomerParty.TaxNumber)
                    VergiNumarasi = DirectCast(response.Data, Sale).CustomerParty.TaxNumber
                End If

                ' Full payment closes the receipt. For example, with a stored total of 100,
                ' payments of 100 close it and return Kabul, while payments of 60 take the partial
                ' branch and return Devam.
                If orjnalTutar = toplamIndirimsizTutar Then

                    ' Only the first financial document supplies the invoice and document numbers;
                    ' with no documents, both are written as empty strings.
                    Dim fisData = If(IsNothing(response.Data.FinancialDocuments), Nothing, response.Data.FinancialDocuments(0))
                    Dim faturaNo As String = If(IsNothing(fisData), "", fisData.InvoiceNo)
                    Dim belgeNo As String = If(IsNothing(fisData), "", fisData.DocumentNo)

                    ' The closing UPDATE is queued with AddFirstRunSql and then handed to the same
                    ' Save call as the collection records.
                    connection.AddFirstRunSql("UPDATE POS_GECICI SET  ADISYON_GONDERILE_BILIR = 1 ,BELGE_NUMARASI='" & SqlMetni(faturaNo) & "', MF='" & SqlMetni(belgeNo) & "' , MUSTERI_AD ='" & SqlMetni(Musteri_ad) & "' , VERGI_NUMARASI='" & SqlMetni(VergiNumarasi) & "',  FIS_TIPI = " & fisTipi & ", PC_ID=" & Sabitler.PcId & ", KAPANIS_TARIHI=GETDATE(), KAPANDI = 1  WHERE ID=" & posGeciciId)

                    connection.Save(belgetipleri, "PELNOVAN_MOBIL_KAPAT", Nothing)

                    ' When the save reports an error, Devam is returned instead of Kabul, and the
                    ' screens are not refreshed.
                    If connection.KayitDurumu.Hatavarmi Then Return TahsilatCevap.Devam

                    UtilitiyMobilManage.EkranlariYenile()

                    Return TahsilatCevap.Kabul

                ElseIf belgetipleri.Count > 0 Then
                    connection.Save(belgetipleri, "PELNOVAN_MOBIL_KAPAT", Nothing)
                    If Not connection.KayitDurumu.Hatavarmi Then

                        Pos_ekrani.Toplamlar.SetTahsilatToDataRefres(posGeciciId)

                        Pos_ekrani.AltToplamAlGoster(True, True, 1, True)
                    End If
                End If

            End Using

        End If


        Return TahsilatCevap.Devam
    End Function

    Private Shared Function SqlMetni(deger As String) As String
        ' Nothing is passed through unchanged; otherwise single quotes are doubled for use inside
        ' SQL string literals, so O'Neil becomes O''Neil.
        If IsNothing(deger) Then Return deger
        Return deger.Replace("'", "''")
    End Function


    Private Sub SetTahsilat(toplamlar As Toplamlar, idAd As IdAdDto, tutar As Decimal)

        ' Every mobile collection is booked in DovizAdId at rate 1 on both sides, with the amount
        ' as Alacak and MobilKasa set to True.
        Dim t As New Tahsilat With {.Id = 0,
                    .KartId = idAd.Id,
                    .Ad = idAd.Ad,
                    .DovizAdAlacak = DovizAdId,
                    .KurAlacak = 1,
                    .DovizAdBorc = DovizAdId,
                    .KurBorc = 1,
                    .Alacak = tutar,
                    .Borc = 0,
                    .Indirim = 0,
                    .YerelBorc = 0,
                    .MobilKasa = True}

        toplamlar.SetTahsilat = t
        toplamlar.Tutar = tutar

    End Sub

    Public Shared ReadOnly Property GetInstance As ManagePelnovanCloud
        Get
            Return Lazy.Value
        End Get
    End Property

    ''' <summary>
    ''' Async Sub: the caller cannot await the cancel request or see its result. Nothing is sent
    ''' when value.Pelnovan is empty.
    ''' </summary>
    Public Async Sub Remove(value As PelnovanOrSybenoMobilDto) Implements IMobilPos.Remove

        If ExNotEmpty(value.Pelnovan) Then

            ' value.Pelnovan is the same JSON that AddAsync stored in PELNOVAN_ID.
            Dim pelnovanIdModel As PelnovanIdBase = JsonConvert.DeserializeObject(Of PelnovanIdBase)(value.Pelnovan)

            ' The cancel response is discarded; a failure is only visible in the log written by
            ' _postApi.
            Await _postApi(Of ResponseBase)("/api/PaymentLinkIntegration/CancelLinkRequest", pelnovanIdModel)

        End If

    End Sub

    Private Sub New()

    End Sub

    ''' <summary>
    ''' Sends a given recalculated receipt rather than the screen's one; unlike the parameterless
    ''' overload, it returns without any message when there is neither a table nor a customer.
    ''' </summary>
    Public Async Function AddAsync(fis As YenidenHesapla) As Task Implements IMobilPos.AddAsync
        Dim masaAdi = ExTrimSesliKarekter(fis.MasaAdi)
        Dim cari = fis.Cari
        If ExNotEmpty(masaAdi) Then
            Dim mas = Split(masaAdi, "/")
            ' Only the first two parts are used, in swapped order, so "A/B" becomes "B/A" and
            ' "A/B/C" becomes "B/A".
            If mas.Length > 1 Then masaAdi = mas(1) & "/" & mas(0)
        End If

        ' A receipt for the default customer with no table name is not sent.
        If cari.Id = Sabitler.VarsayilanCari AndAlso ExEmpty(masaAdi) Then
            Return
        End If

        Dim receipt As New CashRegister.ReceiptModel(Nothing, Nothing, Nothing)
        Dim bel As New BelgeTipi
        ' Customer tax and address fields are copied only for a non-default customer.
        If cari.Id <> VarsayilanCari Then
            bel.Cari = cari.Id
            bel.VergiDairesi = cari.VergiDairesi
            bel.VergiNumarasi = cari.VergiNumarasi
            bel.Adres = cari.AdresString
            bel.MusteriAd = cari.Ad
        End If

        ' MapBelgeData fills bel and receipt from fis; MapCloud then converts that receipt into
        ' the Sale that is posted.
        MapperPosSatirToCashRegister.MapBelgeData(fis, bel, receipt, False, True)

        Dim sale = New CashRegister.Pelnovan507.Sale

        CashRegister.Pelnovan507.PelnovanMapper.MapCloud(sale, receipt)

        ' PaymentLinkReference is the POS_GECICI id that the success branch updates.
        ' ApplicationName is the table name, or the customer name when there is no table.
        Dim postModel = (New PelnovanCloud.PelnovanCloudSale() With
            {
             .Request = New PelnovanCloud.Request() With {
             .Sale = sale
             },
             .PaymentLinkReference = receipt.PosId,
             .PaymentAmount = receipt.Total,
             .ApplicationName = If(ExNotEmpty(masaAdi), masaAdi, fis.Cari.Ad),
             .RequestedMethod = "P"
             })
        Dim jsonm = JsonConvert.SerializeObject(postModel)
        Dim response As PaymentLinkRequestResponse = Await _postApi(Of PaymentLinkRequestResponse)("/api/PaymentLinkIntegration/PaymentLinkRequest", postModel)

        If Not IsNothing(response) AndAlso response.Success Then

            Dim pavolink As String = JsonConvert.SerializeObject(response.Data.PelnovanId)

            ' PELNOVAN_ID is stored as JSON so TahsilatKotrol and Remove can read it back as
            ' PelnovanIdBase.
            Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET PELNOVAN_ID = '" & SqlMetni(pavolink) & "' WHERE ID = " & receipt.PosId, True)

            ' The payment code is also saved as the receipt's note through AddNot.
            AddNot(receipt.PosId, response.Data.PelnovanId.PaymentCode)


        Else
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "Adisyon kasaya gönderilemedi", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
        End If

    End Function

    ''' <summary>
    ''' Screen-driven variant: the table and customer come from Pos_ekrani, the receipt is built
    ''' with MapBelge, and the operator is told when nothing was sent.
    ''' </summary>
    Public Async Function AddAsync() As Task Implements IMobilPos.AddAsync
        Dim masaAdi = ExTrimSesliKarekter(Pos_ekrani.MasaSecBtn.Text)
        Dim cari = Pos_ekrani.Carii
        If ExNotEmpty(masaAdi) Then
            Dim mas = Split(masaAdi, "/")
            If mas.Length > 1 Then masaAdi = mas(1) & "/" & mas(0)
        End If

        If cari.Id = Sabitler.VarsayilanCari AndAlso ExEmpty(masaAdi) Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "Masa veya Cari seçilmediği için </br></br><size=18>Mobil kasaya gönderilmedi</size>", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            Return
        End If

        Dim receipt As New CashRegister.ReceiptModel(Nothing, Nothing, Nothing)
        Dim bel As New BelgeTipi
        If cari.Id <> VarsayilanCari Then
            bel.Cari = cari.Id
            bel.VergiDairesi = cari.VergiDairesi
            bel.VergiNumarasi = cari.VergiNumarasi
            bel.Adres = cari.AdresString
            bel.MusteriAd = cari.Ad
        End If

        MapperPosSatirToCashRegister.MapBelge(bel, receipt, False, True)

        Dim sale = New CashRegister.Pelnovan507.Sale

        CashRegister.Pelnovan507.PelnovanMapper.MapCloud(sale, receipt)

        Dim postModel = (New PelnovanCloud.PelnovanCloudSale() With
            {
             .Request = New PelnovanCloud.Request() With {
             .Sale = sale
             },
             .PaymentLinkReference = receipt.PosId,
             .PaymentAmount = receipt.Total,
             .ApplicationName = If(ExNotEmpty(masaAdi), masaAdi, Pos_ekrani.Carii.Ad),
             .RequestedMethod = "P"
             })

        Dim jsonm = JsonConvert.SerializeObject(postModel)
        Dim response As PaymentLinkRequestResponse = Await _postApi(Of PaymentLinkRequestResponse)("/api/PaymentLinkIntegration/PaymentLinkRequest", postModel)

        If Not IsNothing(response) AndAlso response.Success Then

            Dim pavolink As String = JsonConvert.SerializeObject(response.Data.PelnovanId)

            Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET PELNOVAN_ID = '" & SqlMetni(pavolink) & "' WHERE ID = " & receipt.PosId, True)

            AddNot(receipt.PosId, response.Data.PelnovanId.PaymentCode)

            ' Refreshes the screen's note display so the newly saved payment code appears.
            Pos_ekrani.BelgeNotuGuncelle()

        Else
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "Adisyon kasaya gönderilemedi", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
        End If

    End Function

End Class
