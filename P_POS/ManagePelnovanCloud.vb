Imports System.Net.Http
Imports CashRegister
Imports Extensions
Imports Newtonsoft.Json
Imports PelnovanCloud
Imports Utility

''' <summary>
''' Sends a bill to the PELNOVAN cloud service as a payment-link sale, then polls that link to turn
''' payments taken on a mobile terminal into local payment rows and, when they cover the bill, a
''' closed receipt. AddAsync builds the sale, posts PaymentLinkRequest and stores the returned
''' PelnovanId JSON in POS_GECICI.PELNOVAN_ID. TahsilatKotrol and TahsilatKotrolOnline read that JSON back,
''' post CheckLinkRequest, convert the reply and hand it to FisiKapat or FisiKapatOnline. Every
''' authorised call goes through _postApi, which logs in and pairs on demand and keeps the token on
''' the shared Sabitler.PelnovanCloudInfo. Callers reach one shared instance through GetInstance.
''' </summary>
Public Class ManagePelnovanCloud
    Implements IMobilPos


#Region "PropertyNames"

    Public ReadOnly Property Name As String Implements IMobilPos.Name
        Get
            Return "PELNOVAN"
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Overwrites the text of the bill's PELNOVAN note record and saves it; AddAsync uses it to keep
    ''' the returned PaymentCode with the bill.
    ''' </summary>
    Public Sub AddNot(posGeciciId As Long, yeniNot As String)

        Dim NotBase = Notlar.GetPelnovanNotu(posGeciciId)
        NotBase.Notu = yeniNot
        NotBase.Save()
    End Sub

    ''' <summary>
    ''' Background variant of the check: it shows no confirmation and has no permission or
    ''' screen-state checks, and it reports only whether FisiKapatOnline was reached.
    ''' </summary>
    Public Function TahsilatKotrolOnline(i As Long) As Boolean Implements IMobilPos.TahsilatKotrolOnline
        Dim pelnovanId = DblLocal.GetString("SELECT PELNOVAN_ID FROM POS_GECICI WHERE ID = " & i)
        ' A bill never sent to the cloud has no PELNOVAN_ID, so there is nothing to check.
        If pelnovanId.ExEmpty Then Return False
        Dim pelnovanIdVeri = JsonConvert.DeserializeObject(Of PelnovanCloud.PelnovanIdBase)(pelnovanId)
        ' Result blocks the caller until the request ends; running the async call through Task.Run
        ' keeps its awaits off the UI context, so blocking a form thread on Result does not
        ' deadlock.
        Dim kontrolGorevi = Task.Run(Async Function() Await _postApi(Of PaymentLinkRequestResponse)("/api/PaymentLinkIntegration/CheckLinkRequest", pelnovanIdVeri))
        If kontrolGorevi.IsFaulted AndAlso kontrolGorevi.Exception IsNot Nothing Then
            Return False
        End If

        Dim result = kontrolGorevi.Result
        ' _postApi returns Nothing on any failure, so a missing result, missing Data or empty
        ' Response text all mean no payment yet.
        If Not IsNothing(result) AndAlso Not IsNothing(result.Data) AndAlso result.Data.Response.ExNotEmpty Then
            Dim pelnovanPayment = ConvertPelnovanPaymentResponse(result)
            Dim sonuc = Not IsNothing(pelnovanPayment.Data.AddedPayments) AndAlso pelnovanPayment.Data.AddedPayments.Count <> 0
            ' Both at least one added payment and at least one financial document are required,
            ' because the closing step reads the first document's invoice and document numbers.
            If Not sonuc OrElse pelnovanPayment.Data.FinancialDocuments.Count = 0 Then Return False
            FisiKapatOnline(i, pelnovanPayment)
            ' True is returned once FisiKapatOnline has run, whether or not its amount check let
            ' it close the receipt.
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Interactive check for the bill on screen: Bos means no usable link, Devam means keep waiting
    ''' or partly paid, Kabul means the receipt was closed, Red means the cashier declined or lacks
    ''' permission.
    ''' </summary>
    Public Function TahsilatKotrol(i As Long) As TahsilatCevap Implements IMobilPos.TahsilatKotrol
        ' Payments already entered on the screen take priority, so the cloud is not consulted
        ' while they exist.
        If Pos_ekrani.Toplamlar.Tahsilatlar.Count > 0 Then Return TahsilatCevap.Devam
        Dim pelnovanId = DblLocal.GetString("SELECT PELNOVAN_ID FROM POS_GECICI WHERE ID = " & i)
        ' Cheap text checks reject PELNOVAN_ID values that are not a JSON object carrying both
        ' PaymentCode and PaymentLinkReference before deserialising.
        If pelnovanId.ExEmpty OrElse Not pelnovanId.Contains("{") OrElse Not pelnovanId.Contains("}") OrElse Not pelnovanId.Contains("PaymentCode") Then Return TahsilatCevap.Bos
        If Not pelnovanId.Contains("PaymentLinkReference") Then Return TahsilatCevap.Bos
        Dim pelnovanIdVeri = JsonConvert.DeserializeObject(Of PelnovanCloud.PelnovanIdBase)(pelnovanId)
        Dim kontrolGorevi = Task.Run(Async Function() Await _postApi(Of PaymentLinkRequestResponse)("/api/PaymentLinkIntegration/CheckLinkRequest", pelnovanIdVeri))
        ' Unlike the online variant, a faulted request is rethrown to the caller as the task's
        ' AggregateException.
        If kontrolGorevi.IsFaulted AndAlso kontrolGorevi.Exception IsNot Nothing Then
            Throw kontrolGorevi.Exception
        End If

        Dim result = kontrolGorevi.Result


        If Not IsNothing(result) AndAlso Not IsNothing(result.Data) AndAlso result.Data.Response.ExNotEmpty Then
            Dim pelnovanPayment = ConvertPelnovanPaymentResponse(result)
            Dim sonuc = Not IsNothing(pelnovanPayment.Data.AddedPayments) AndAlso pelnovanPayment.Data.AddedPayments.Count <> 0
            ' Payments without a financial document are treated as still in progress rather than
            ' as refused.
            If Not sonuc OrElse pelnovanPayment.Data.FinancialDocuments.Count = 0 Then Return TahsilatCevap.Devam
            ' The receipt is closed only after the cashier confirms the listed payments and has
            ' payment rights; otherwise control falls through to Red.
            If Tahsilatlar(pelnovanPayment) Then Return FisiKapat(i, pelnovanPayment)
        Else
            Return TahsilatCevap.Bos
        End If

        Return TahsilatCevap.Red
    End Function

    ''' <summary>
    ''' Parses the Response text into the typed payment reply; if that throws for any reason, it is
    ''' read again as the string-data shape and rebuilt through GetSaleData. An error in the second
    ''' parse propagates.
    ''' </summary>
    Private Function ConvertPelnovanPaymentResponse(result As PaymentLinkRequestResponse) As PelnovanCloud.PelnovanPaymentResponse
        Dim paymentResponse As PelnovanCloud.PelnovanPaymentResponse
        Try
            paymentResponse = JsonConvert.DeserializeObject(Of PelnovanCloud.PelnovanPaymentResponse)(result.Data.Response)
        Catch ex As Exception
            Dim stringResponse = JsonConvert.DeserializeObject(Of PelnovanCloud.PelnovanPaymentResponseStringData)(result.Data.Response)
            paymentResponse = New PelnovanPaymentResponse() With {.ErrorCode = stringResponse.ErrorCode, .HasError = stringResponse.HasError, .Message = stringResponse.Message, .Data = stringResponse.GetSaleData()}
        End Try
        Return paymentResponse
    End Function

    ''' <summary>
    ''' Builds a markup list of the counted payments, asks the cashier to confirm them, and returns
    ''' True only for a confirmation by a user allowed to take payments.
    ''' </summary>
    Private Function Tahsilatlar(i As PelnovanCloud.PelnovanPaymentResponse) As Boolean
        Dim metin As New Text.StringBuilder
        ' yer starts at 250 and grows by 30 per counted payment before any branch is chosen, so
        ' three payments give 340 and twelve give 610, which the cap below cuts to 600.
        Dim yer As Integer = 250
        For Each o In i.Data.AddedPayments
            If o.PaymentAmount = 0 Then Continue For
            ' Only payments with StatusId 2 or 10 and a non-zero amount are listed; FisiKapat
            ' applies the same filter so the prompt matches what gets saved.
            If Not o.StatusId = 2 AndAlso Not o.StatusId = 10 Then Continue For
            yer += 30

            ' An online payment with an acquirer wins over the cash and mediator branches; a
            ' payment matching no branch adds no text but still enlarged yer.
            If Not IsNothing(o.OnlinePayment) AndAlso o.OnlinePayment.AcquirerId.ToInteger(0) > 0 Then
                metin.Add("Kredi Kartı : <size=20>" & StringFormat(o.PaymentAmount) & "</size>")
                metin.Add("<br>")

                metin.Add("<size=10>Ödeme sağlayıcı : " & o.OnlinePayment.AcquirerName & "</size>")
                metin.Add("<br>")
            ElseIf Not IsNothing(o.CashPayment) Then
                metin.Add("Nakit : <size=20>" & StringFormat(o.PaymentAmount) & "</size>")
                metin.Add("<br>")
            ElseIf o.PaymentMediatorId = 9 Then
                metin.Add("Harici kredi kartı : <size=20>" & StringFormat(o.PaymentAmount) & "</size>")
                metin.Add("<br>")

            ElseIf o.PaymentMediatorId = 10 Then
                metin.Add("Harici yemek kartı : <size=20>" & StringFormat(o.PaymentAmount) & "</size>")
                metin.Add("<br>")
            ElseIf o.PaymentMediatorId = 29 Then
                metin.Add("Açık hesap : <size=20>" & StringFormat(o.PaymentAmount) & "</size>")
                metin.Add("<br>")
            ElseIf o.PaymentMediatorId = 27 Then
                metin.Add("<size=20>" & "Ödemesiz olarak kapatılmış ! " & "</size>")
                metin.Add("<br>")
            ElseIf o.PaymentMediatorId = 14 Then
                metin.Add("<size=20>" & "Harici ödeme olarak kapatılmış ! " & "</size>")
                metin.Add("<br>")
            End If

        Next
        If yer > 600 Then yer = 600
        If SorSoru(metin.ToString(), "<size=14>Mobil cihazdan yapılmış tahsilatı onaylıyormusunuz ?" & "</size>", "", False, False, True, "Tahsilatı işle", "HAYIR", yer, False) Then
            ' Both the application-level flag and the user's own permission must be true;
            ' confirming without them shows a message and returns False.
            If SabitlerConst.TahsilatYapabilirApp = False OrElse Yetki.Tahsilat = False Then
                Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "Tahsilat yetkiniz yok !", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                Return False
            Else
                Return True
            End If
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Maps each counted cloud payment to a local payment account, saves the payment rows and
    ''' closes the bill only when their net total equals the stored bill amount; otherwise it saves
    ''' them as partial payments.
    ''' </summary>
    Private Function FisiKapat(posGeciciId As Long, response As PelnovanCloud.PelnovanPaymentResponse) As TahsilatCevap
        Dim yeniToplamlar = New Toplamlar()
        For Each item In response.Data.AddedPayments
            Dim d = item.PaymentAmount
            If d = 0 Then Continue For
            If Not item.StatusId = 2 AndAlso Not item.StatusId = 10 Then Continue For
            ' Cash always goes to the logged-in user's cash register under the cash label.
            If Not IsNothing(item.CashPayment) Then
                Dim kasalar = New IdAdDto() With {.Id = Sabitler.KullaniciKasasi, .Ad = SabitText.Nakit}
                SetTahsilat(yeniToplamlar, kasalar, d)
            Else
                If Not IsNothing(item.OnlinePayment) Then
                    ' An online payment without a transaction number is skipped entirely, even if
                    ' it also carries a mediator id.
                    If item.OnlinePayment.TransactionNo.ExEmpty Then Continue For
                    If item.OnlinePayment.AcquirerId.ToInteger(0) > 0 Then
                        Dim bank = UtilitiyMobileManage.getBankIdWithBkmId(item.OnlinePayment.AcquirerId)
                        If Not IsNothing(bank) Then
                            ' A bank found with an empty name is saved under "FoodCard" so the
                            ' payment row always has a name.
                            If bank.Ad.ExEmpty Then bank.Ad = "FoodCard"
                            SetTahsilat(yeniToplamlar, bank, d)
                        End If
                        Continue For
                    ElseIf item.OnlinePayment.PaymentMediatorId.ToInteger(0) > 0 Then

                        Dim bank = UtilitiyMobileManage.getFoodIdWithBkmId(item.OnlinePayment.PaymentMediatorId)
                        If Not IsNothing(bank) AndAlso bank.Id > 0 Then
                            SetTahsilat(yeniToplamlar, bank, d)
                        End If
                        Continue For
                    End If
                End If
                ' Online payments with neither id fall through to these checks on the payment's
                ' own mediator id; ids not listed, including 27, add nothing.
                If item.PaymentMediatorId = 9 Then
                    Continue For
                ElseIf item.PaymentMediatorId = 10 Then
                    Dim yemeKartlari = UtilitiyMobileManage.getFoodIdWithBkmId(item.PaymentMediatorId)
                    If Not IsNothing(yemeKartlari) AndAlso yemeKartlari.Id > 0 Then
                        SetTahsilat(yeniToplamlar, yemeKartlari, d)
                    End If
                ElseIf item.PaymentMediatorId = 29 Then
                    ' The open-account payment is booked (account Id -1) only when a real customer
                    ' is selected on screen; with the default customer it is dropped.
                    If Not Pos_ekrani.Carii.Id = Sabitler.VarsayilanCari Then
                        Dim acikHesap = New IdAdDto() With {.Id = -1, .Ad = SabitText.Veresiye}
                        SetTahsilat(yeniToplamlar, acikHesap, d)
                    End If

                ElseIf item.PaymentMediatorId = 14 Then
                    ' This mediator is looked up with the fixed key 99999 rather than its own id.
                    Dim yemeKartlari = UtilitiyMobileManage.getFoodIdWithBkmId(99999)
                    If Not IsNothing(yemeKartlari) AndAlso yemeKartlari.Id > 0 Then
                        SetTahsilat(yeniToplamlar, yemeKartlari, d)
                    End If
                End If
            End If
        Next

        ' If no payment could be mapped, nothing is written and the caller keeps waiting with
        ' Devam.
        If yeniToplamlar.Tahsilatlar.Count > 0 Then
            Dim listSave As New ArrayList
            ' Fills listSave with the records for the mapped payments against this bill id.
            yeniToplamlar.GetTahsilatIsSave(listSave, posGeciciId)
            Using DbLocal = New LocalDataLayer
                ' The net paid amount is the collected total minus customer discount and payment
                ' discounts or gift vouchers.
                Dim toplam = yeniToplamlar.Tutar - yeniToplamlar.CariIndirimTutari - yeniToplamlar.GetTahsilatIndirimiVeHediyecekiTotal
                Dim tutar = DbLocal.GetDecimal("SELECT TUTAR FROM POS_GECICI WHERE ID = " & posGeciciId)
                Dim tutar2 = Pos_ekrani.Toplamlar.GenelToplamTahsilatIndirimli
                ' When the screen's discounted grand total exceeds the stored TUTAR, that total
                ' is used for the comparison instead.
                If tutar2 > tutar Then tutar = tutar2
                Dim fisTipi = 0
                Dim ekZkod As String = ""
                Dim exTaxCode As String = ""
                If Not IsNothing(response.Data.FinancialDocuments) = True Then
                    ' Data is cast to the Pelnovan507 Sale type to read the customer party; with a
                    ' party, its tax number and the name looked up for it go on the receipt,
                    ' otherwise both stay empty.
                    If Not CType(response.Data, CashRegister.Pelnovan507.Sale).CustomerParty Is Nothing Then
                        exTaxCode = UtilitiyMobileManage.GetCustomerName(CType(response.Data, CashRegister.Pelnovan507.Sale).CustomerParty.TaxNumber)
                        ekZkod = CType(response.Data, CashRegister.Pelnovan507.Sale).CustomerParty.TaxNumber
                    End If
                End If

                ' Exact equality is required: for a stored TUTAR of 150, paid totals of 100 or
                ' 150.01 both take the partial branch.
                If tutar = toplam Then
                    Dim fatura = If(IsNothing(response.Data.FinancialDocuments), Nothing, response.Data.FinancialDocuments(0))

                    ' Single quotes in each inserted value are doubled for the SQL literal, so
                    ' O'Neil is written as O''Neil; the update marks the bill closed with the
                    ' invoice data, this PC id and the current date.
                    DbLocal.AddFirstRunSql("UPDATE POS_GECICI SET  ADISYON_GONDERILE_BILIR = 1," & "BELGE_NUMARASI='" & Replace(fatura?.InvoiceNo, "'", "''") & "', MF='" &
                                      Replace(fatura?.DocumentNo, "'", "''") &
                                           "' , MUSTERI_AD ='" & Replace(exTaxCode, "'", "''") & "' , VERGI_NUMARASI='" & Replace(ekZkod, "'", "''") & "',KASA_Z=''" & " ,KASA_FIS='',  FIS_TIPI = " & fisTipi & ", PC_ID=" & Sabitler.PcId & ", KAPANIS_TARIHI=GETDATE(), KAPANDI = 1  WHERE ID=" & posGeciciId)
                    DbLocal.Save(listSave, "PELNOVAN_MOBIL_KAPAT", Nothing)
                    ' Kabul is returned only when the save reports no error; a failed save drops
                    ' to Devam.
                    If DbLocal.KayitDurumu.Hatavarmi = False Then
                        UtilitiyMobileManage.EkranlariYenile()
                        Return TahsilatCevap.Kabul
                    End If
                ElseIf listSave.Count > 0 Then
                    DbLocal.Save(listSave, "PELNOVAN_MOBIL_KAPAT", Nothing)
                    If DbLocal.KayitDurumu.Hatavarmi = False Then
                        Pos_ekrani.Toplamlar.SetTahsilatToDataRefres(posGeciciId)
                        Pos_ekrani.AltToplamAlGoster(True, True, 1, True)
                    End If
                End If
            End Using
        End If

        Return TahsilatCevap.Devam
    End Function

    ''' <summary>
    ''' Non-interactive closing: it maps fewer payment kinds than FisiKapat, applies the same StatusId
    ''' filter, and closes only when the net total matches the stored amount exactly.
    ''' </summary>
    Private Sub FisiKapatOnline(posGeciciId As Long, response As PelnovanCloud.PelnovanPaymentResponse)
        Dim yeniToplamlar = New Toplamlar()
        For Each item In response.Data.AddedPayments
            Dim d = item.PaymentAmount
            If d = 0 Then Continue For
            If Not item.StatusId = 2 AndAlso Not item.StatusId = 10 Then Continue For
            ' Cash payments and the open-account and fixed-key cases handled by FisiKapat are not
            ' mapped here, so a bill paid with them never reaches the close.
            If Not IsNothing(item.OnlinePayment) Then
                If item.OnlinePayment.TransactionNo.ExEmpty Then Continue For
                If item.OnlinePayment.AcquirerId.ToInteger(0) > 0 Then
                    Dim bank = UtilitiyMobileManage.getBankIdWithBkmId(item.OnlinePayment.AcquirerId)
                    If Not IsNothing(bank) Then
                        SetTahsilat(yeniToplamlar, bank, d)
                    End If
                    Continue For
                ElseIf item.OnlinePayment.PaymentMediatorId.ToInteger(0) > 0 Then

                    Dim bank = UtilitiyMobileManage.getFoodIdWithBkmId(item.OnlinePayment.PaymentMediatorId)
                    If Not IsNothing(bank) AndAlso bank.Id > 0 Then
                        SetTahsilat(yeniToplamlar, bank, d)
                    End If
                    Continue For
                End If
            End If
            If item.PaymentMediatorId = 9 Then
                Continue For
            ElseIf item.PaymentMediatorId = 10 Then
                Dim yemeKartlari = UtilitiyMobileManage.getFoodIdWithBkmId(item.PaymentMediatorId)
                If Not IsNothing(yemeKartlari) AndAlso yemeKartlari.Id > 0 Then
                    SetTahsilat(yeniToplamlar, yemeKartlari, d)
                End If
            End If
        Next

        If yeniToplamlar.Tahsilatlar.Count > 0 Then
            Dim listSave As New ArrayList
            yeniToplamlar.GetTahsilatIsSave(listSave, posGeciciId)
            Using DbLocal = New LocalDataLayer
                Dim toplam = yeniToplamlar.Tutar - yeniToplamlar.CariIndirimTutari - yeniToplamlar.GetTahsilatIndirimiVeHediyecekiTotal
                Dim tutar = DbLocal.GetDecimal("SELECT TUTAR FROM POS_GECICI WHERE ID = " & posGeciciId)
                ' On a mismatch nothing is saved, not even partial payments.
                If tutar <> toplam Then Exit Sub
                Dim fisTipi = 0
                Dim ekZkod As String = ""
                Dim exTaxCode As String = ""
                If Not IsNothing(response.Data.FinancialDocuments) = True Then
                    If Not CType(response.Data, CashRegister.Pelnovan507.Sale).CustomerParty Is Nothing Then
                        exTaxCode = UtilitiyMobileManage.GetCustomerName(CType(response.Data, CashRegister.Pelnovan507.Sale).CustomerParty.TaxNumber)
                        ekZkod = CType(response.Data, CashRegister.Pelnovan507.Sale).CustomerParty.TaxNumber
                    End If
                End If
                Dim fatura = If(IsNothing(response.Data.FinancialDocuments), Nothing, response.Data.FinancialDocuments(0))

                DbLocal.AddFirstRunSql("UPDATE POS_GECICI SET  ADISYON_GONDERILE_BILIR = 1," & "BELGE_NUMARASI='" & Replace(fatura?.InvoiceNo, "'", "''") & "', MF='" &
                                  Replace(fatura?.DocumentNo, "'", "''") &
                                       "' , MUSTERI_AD ='" & Replace(exTaxCode, "'", "''") & "' , VERGI_NUMARASI='" & Replace(ekZkod, "'", "''") & "',KASA_Z=''" & " ,KASA_FIS='',  FIS_TIPI = " & fisTipi & ", PC_ID=" & Sabitler.PcId & ", KAPANIS_TARIHI=GETDATE(), KAPANDI = 1  WHERE ID=" & posGeciciId)
                DbLocal.Save(listSave, "PELNOVAN_MOBIL_KAPAT_ONLINE", Nothing)
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Wraps one amount as a mobile-register credit in the local currency at rate 1, with no debit
    ''' or discount, adds it to the collector and passes the amount to its Tutar, which the closing
    ''' total later reads.
    ''' </summary>
    Private Sub SetTahsilat(toplamlar As Toplamlar, idAd As IdAdDto, tutar As Decimal)
        Dim yeniTahsilat = New Tahsilat() With {.Id = 0, .KartId = idAd.Id, .Ad = idAd.Ad, .DovizAdAlacak = Sabitler.DovizAdId, .KurAlacak = 1, .DovizAdBorc = Sabitler.DovizAdId, .KurBorc = 1, .Alacak = tutar, .Borc = 0, .Indirim = 0, .YerelBorc = 0, .MobilKasa = True}
        toplamlar.SetTahsilat = yeniTahsilat
        toplamlar.Tutar = tutar
    End Sub

#Region "InstanceCode"

    ''' <summary>
    ''' Lazy(Of T) creates the single instance on first access to GetInstance, and its default mode
    ''' makes that creation thread-safe.
    ''' </summary>
    Private Shared ReadOnly Lazy As New Lazy(Of ManagePelnovanCloud)(Function() New ManagePelnovanCloud())

    Public Shared ReadOnly Property GetInstance() As ManagePelnovanCloud
        Get
            Return Lazy.Value
        End Get
    End Property

    Private ReadOnly MobilFisNoSabiti As Long = 8000000000000000000

#End Region

    ''' <summary>
    ''' Authenticates with the configured credentials, caches the token on the shared settings and
    ''' requests pairing for each serial number not yet paired; returns False when settings are
    ''' missing, login fails or anything throws.
    ''' </summary>
    Private Async Function _loginAndPair() As Task(Of Boolean)
        Try
            If IsNothing(Sabitler.PelnovanCloudInfo) Then Return False
            Dim loginSurucu = Sabitler.PelnovanCloudInfo.GetPelnovanLoginDto()
            Dim authCevap = Await _postApiLogin($"{Sabitler.PelnovanCloudInfo.BasePath}/api/ApiAuthentication/Authenticate", loginSurucu)
            If Not authCevap.IsSuccess() Then
                Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "Mobil pos bağlantısı kurulamadı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                Return False
            End If
            Sabitler.PelnovanCloudInfo.PelnovanAuthResponse = authCevap
            Dim changed = False
            ' Serial numbers with a positive Id are treated as already paired; each new pairing
            ' stores its Id and shows the code that must be entered on the device.
            For Each item In Sabitler.PelnovanCloudInfo.SerialNumbers
                If item.Id > 0 Then Continue For
                Dim response = Await _postApi(Of PelnovanPairResponse)("/api/PaymentLinkIntegration/PairingRequest", Sabitler.PelnovanCloudInfo.GetPelnovanPair(item.SerialNo))
                If Not IsNothing(response) AndAlso response.Success Then
                    item.Id = response.Data.Id
                    changed = True
                    SorSoru($"SeriNo :{response.Data.TargetSerialNo} PairingCode :{response.Data.PairingCode} kodu cihaza giriniz", "Pelnovan", "", False, False, False, "TAMAM", "HAYIR", 0, False)
                End If
            Next
            If changed Then
                ' Changed settings are written back with double quotes turned into single quotes,
                ' so new pairing Ids survive a restart.
                Dim data = JsonConvert.SerializeObject(Sabitler.PelnovanCloudInfo)
                Sabitler.APPSETTING_GUNCELLE("PelnovanCloud", data.Replace("""", "'"), True)
            End If
            ' The result depends only on login; failed pairing requests do not make it False.
            Return authCevap.IsSuccess()

        Catch ex As Exception
            Log.GetInstance.Log(ex.Message, "ManagePelnovanCloud_login_and_pair")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Posts JSON without a token and reads the body before checking the status so it can be
    ''' logged; any non-OK status or exception yields PelnovanAuthResponse.Fail().
    ''' </summary>
    Public Async Function _postApiLogin(url As String, obje As Object) As Task(Of PelnovanAuthResponse)
        Dim errorBody = String.Empty
        Try
            Dim data = If(Not IsNothing(obje), JsonConvert.SerializeObject(obje), "")
            Dim content = New StringContent(data, Text.Encoding.UTF8, "application/json")
            Using istemci = New HttpClient()
                Dim response = Await istemci.PostAsync(url, content)
                errorBody = Await response.Content.ReadAsStringAsync()
                If response.StatusCode <> Net.HttpStatusCode.OK Then
                    Log.GetInstance.Log("PelnovanCloudManage:" & If(Not IsNothing(errorBody), errorBody, ""), "")
                    Return PelnovanAuthResponse.Fail()
                End If
                Return JsonConvert.DeserializeObject(Of PelnovanAuthResponse)(errorBody)
            End Using
        Catch ex As Exception
            Log.GetInstance.Log(ex.Message, "PelnovanCloudManage_postApiLogin" & If(Not IsNothing(errorBody), errorBody, ""))
            Return PelnovanAuthResponse.Fail()
        End Try
    End Function

    ''' <summary>
    ''' Posts JSON with the cached bearer token, logging in first when no successful auth response
    ''' is held; returns Nothing (the default of T) on login failure, non-OK status or any
    ''' exception.
    ''' </summary>
    Private Async Function _postApi(Of T)(url As String, obje As Object) As Task(Of T)
        Dim errorBody = String.Empty
        Try
            If IsNothing(Sabitler.PelnovanCloudInfo.PelnovanAuthResponse) OrElse Not Sabitler.PelnovanCloudInfo.PelnovanAuthResponse.IsSuccess() Then
                Dim yeniToken = Await _loginAndPair()
                If Not yeniToken Then Return Nothing
            End If
            Dim data = If(Not IsNothing(obje), JsonConvert.SerializeObject(obje), "")
            Dim content = New StringContent(data, Text.Encoding.UTF8, "application/json")
            Using istemci = New HttpClient()
                ' Each call uses a new HttpClient disposed at the end of the block, so the header
                ' is set per request.
                istemci.DefaultRequestHeaders.Add("Authorization", "Bearer " + Sabitler.PelnovanCloudInfo.PelnovanAuthResponse.AccessToken)
                Dim response = Await istemci.PostAsync(Sabitler.PelnovanCloudInfo.BasePath + url, content)
                If response.StatusCode <> Net.HttpStatusCode.OK Then
                    If response.StatusCode = Net.HttpStatusCode.Unauthorized Then Sabitler.PelnovanCloudInfo.PelnovanAuthResponse = Nothing
                    errorBody = Await response.Content.ReadAsStringAsync()
                    Return Nothing
                End If
                Dim responseBody = Await response.Content.ReadAsStringAsync()
                Return JsonConvert.DeserializeObject(Of T)(responseBody)
            End Using
        Catch ex As Exception
            Log.GetInstance.Log(ex.Message, "PelnovanCloudManage_postApi" & If(Not IsNothing(errorBody), errorBody, ""))
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Sends a recalculated bill to the cloud without prompts; it silently does nothing when there
    ''' is neither a customer nor a table name.
    ''' </summary>
    Public Async Function AddAsync(fis As YenidenHesapla) As Task Implements IMobilPos.AddAsync
        Dim masaAdi = fis.MasaAdi.ExTrimSesliKarekter
        Dim secilenCari = fis.Cari
        If masaAdi.ExNotEmpty Then
            ' Only the first two slash-separated parts are kept and swapped: "A/5" becomes "5/A",
            ' and "A/B/C" becomes "B/A".
            Dim masada = Split(masaAdi, "/")
            If masada.Length > 1 Then
                masaAdi = $"{masada(1)}/{masada(0)}"
            End If
        End If
        If secilenCari.Id = Sabitler.VarsayilanCari AndAlso masaAdi.ExEmpty Then Return
        Dim fisModeli As New CashRegister.ReceiptModel(0, Nothing, Nothing) With {.Roundding = Function(gelen) Sabitler.YuvarlaSatir(gelen)}
        Dim inputModel As BelgeTipi = New BelgeTipi()
        ' Customer tax data goes into the document only for a non-default customer.
        If Not secilenCari.Id = Sabitler.VarsayilanCari Then
            inputModel.Cari = secilenCari.Id
            inputModel.VergiDairesi = secilenCari.VergiDairesi
            inputModel.VergiNumarasi = secilenCari.VergiNumarasi
            inputModel.Adres = secilenCari.AdresString
            inputModel.MusteriAd = secilenCari.Ad
        End If
        MapperPosSatirToCashRegister.MapBelgeData(fis, inputModel, fisModeli, True)
        Dim sale As New CashRegister.Pelnovan507.Sale
        CashRegister.Pelnovan507.PelnovanMapper.MapCloud(sale, fisModeli)
        Dim json = New PelnovanCloud.PelnovanCloudSale With {.Request = New PelnovanCloud.Request With {.Sale = sale}}
        ' The link reference is the bill's PosId minus MobilFisNoSabiti: a PosId of
        ' 8000000000000000125 gives 125.
        json.PaymentLinkReference = fisModeli.PosId - MobilFisNoSabiti
        json.PaymentAmount = fisModeli.Total
        ' The service shows the table name when there is one, otherwise the customer's name.
        json.ApplicationName = If(masaAdi.ExNotEmpty, masaAdi, fis.Cari.Ad)
        json.RequestedMethod = "P"
        json.LinkType = Sabitler.PelnovanCloudInfo.LinkType
        json.SourceTerminalReference = ""
        ' The source fingerprint is sent only for link type "P".
        If Sabitler.PelnovanCloudInfo.LinkType = "P" Then
            json.SourceFingerPrint = Sabitler.PelnovanCloudInfo.SourceFingerPrint
        End If
        Dim body = JsonConvert.SerializeObject(json)

        Dim result = Await _postApi(Of PaymentLinkRequestResponse)("/api/PaymentLinkIntegration/PaymentLinkRequest", json)
        ' On success the PelnovanId is kept as JSON in PELNOVAN_ID, with quotes doubled, because the check
        ' methods read it back from there.
        If Not IsNothing(result) AndAlso result.Success Then
            Dim pelnovanId = JsonConvert.SerializeObject(result.Data.PelnovanId)
            DblLocal.SaveRow("UPDATE POS_GECICI SET PELNOVAN_ID = '" & Replace(pelnovanId, "'", "''") & "' WHERE ID = " & fisModeli.PosId, True)
            If result.Data.PelnovanId.PaymentCode.ExNotEmpty() Then
                AddNot(fisModeli.PosId, result.Data.PelnovanId.PaymentCode)
            End If
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "Adisyon kasaya gönderilemedi", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
        End If
    End Function

    ''' <summary>
    ''' Same sending flow for the bill open on the POS screen, taking the table and customer from
    ''' the form and warning when neither is set.
    ''' </summary>
    Public Async Function AddAsync() As Task Implements IMobilPos.AddAsync
        Dim masaAdi = Pos_ekrani.MasaSecBtn.Text.ExTrimSesliKarekter
        Dim secilenCari = Pos_ekrani.Carii
        If masaAdi.ExNotEmpty() Then
            Dim masada = Split(masaAdi, "/")
            If masada.Length > 1 Then
                masaAdi = $"{masada(1)}/{masada(0)}"
            End If
        End If
        If secilenCari.Id = Sabitler.VarsayilanCari AndAlso masaAdi.ExEmpty Then
            Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "Masa veya Cari seçilmediği için </br></br><size=18>Mobil kasaya gönderilmedi</size>", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
        Else
            Dim fisModeli As New CashRegister.ReceiptModel(0, Nothing, Nothing) With {.Roundding = Function(gelen) Sabitler.YuvarlaSatir(gelen)}
            Dim inputModel As BelgeTipi = New BelgeTipi()
            If Not secilenCari.Id = Sabitler.VarsayilanCari Then
                inputModel.Cari = secilenCari.Id
                inputModel.VergiDairesi = secilenCari.VergiDairesi
                inputModel.VergiNumarasi = secilenCari.VergiNumarasi
                inputModel.Adres = secilenCari.AdresString
                inputModel.MusteriAd = secilenCari.Ad
            End If
            MapperPosSatirToCashRegister.MapBelge(inputModel, fisModeli, False, True)
            Dim sale As New CashRegister.Pelnovan507.Sale
            CashRegister.Pelnovan507.PelnovanMapper.MapCloud(sale, fisModeli)
            Dim json = New PelnovanCloud.PelnovanCloudSale With {.Request = New PelnovanCloud.Request With {.Sale = sale}}
            json.PaymentLinkReference = fisModeli.PosId - MobilFisNoSabiti
            json.PaymentAmount = fisModeli.Total
            json.ApplicationName = If(masaAdi.ExNotEmpty(), masaAdi, Pos_ekrani.Carii.Ad)
            json.RequestedMethod = "P"
            json.LinkType = Sabitler.PelnovanCloudInfo.LinkType
            json.SourceTerminalReference = ""
            If Sabitler.PelnovanCloudInfo.LinkType = "P" Then
                json.SourceFingerPrint = Sabitler.PelnovanCloudInfo.SourceFingerPrint
            End If
            Dim body = JsonConvert.SerializeObject(json)

            Dim result = Await _postApi(Of PaymentLinkRequestResponse)("/api/PaymentLinkIntegration/PaymentLinkRequest", json)
            If Not IsNothing(result) AndAlso result.Success Then
                Dim pelnovanId = JsonConvert.SerializeObject(result.Data.PelnovanId)
                DblLocal.SaveRow("UPDATE POS_GECICI SET PELNOVAN_ID = '" & Replace(pelnovanId, "'", "''") & "' WHERE ID = " & fisModeli.PosId, True)
                If result.Data.PelnovanId.PaymentCode.ExNotEmpty() Then
                    AddNot(fisModeli.PosId, result.Data.PelnovanId.PaymentCode)
                End If
                ' Refreshes the bill note on screen so the payment code just stored with AddNot is
                ' shown.
                Pos_ekrani.BelgeNotuGuncelle()
            Else
                Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "Adisyon kasaya gönderilemedi", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            End If
        End If

    End Function

    ''' <summary>
    ''' Asks the service to cancel the link when the bill has a stored PELNOVAN id; the reply is ignored
    ''' and True is always returned.
    ''' </summary>
    Public Async Function Remove(value As MobilIdDto) As Task(Of Boolean) Implements IMobilPos.Remove
        If value.Pelnovan.ExNotEmpty Then
            Dim veri = JsonConvert.DeserializeObject(Of PelnovanCloud.PelnovanIdBase)(value.Pelnovan)
            Await _postApi(Of PelnovanCloud.ResponseBase)("/api/PaymentLinkIntegration/CancelLinkRequest", veri)
        End If
        Return True
    End Function

End Class
