#Disable Warning BC42105 ' Return değeri için işlev yolu mevcut değil
#Disable Warning BC42105 ' Return değeri için işlev yolu mevcut değil
Imports System.Net
Imports System.Net.Http
Imports System.Runtime.Caching
Imports System.Text
Imports Extensions
Imports InposMobil
Imports Newtonsoft.Json
Imports Utility

''' <summary>
''' Connects the till to a cloud mobile-terminal service over HTTP. AddAsync builds a receipt
''' from the open screen or from a given order, posts it to /api/addOrder and stores the
''' returned id in POS_GECICI.INPOS_ID. TahsilatKotrol and TahsilatKotrolOnline later read that
''' id back and fetch the order with getOrderById. If the device has recorded payments, they
''' turn them into Tahsilat rows and close the receipt through FisiKapat or FisiKapatOnline.
''' Every HTTP call shares the cached _loginResponse token, and _postApi and _getApi log in
''' lazily when it is missing; GetInstance hands out one lazily built instance, though the
''' public constructor also allows others.
''' </summary>
Public Class ManageInpos
    Implements IMobilPos

    ''' <summary>
    ''' Holds whatever _postApiLogin returned, including LoginResponse.Fail; callers log in
    ''' again only while this is null or its AccessToken is empty.
    ''' </summary>
    Private _loginResponse As LoginResponse

    ''' <summary>
    ''' Lazy(Of T) in its default mode builds the instance once, even when several threads read
    ''' GetInstance at the same time.
    ''' </summary>
    Private Shared ReadOnly Lazy As Lazy(Of ManageInpos) =
                New Lazy(Of ManageInpos)(Function() New ManageInpos())

    Public ReadOnly Property Name As String Implements IMobilPos.Name
        Get
            Return "INPOS"
        End Get
    End Property

    ''' <summary>
    ''' Returns Devam when the screen already holds collections or the device order has no
    ''' payments yet, and Bos when there is no terminal id or no usable response. It returns Red
    ''' when the cashier declines or lacks permission; otherwise it passes on the result of
    ''' FisiKapat.
    ''' </summary>
    Public Function TahsilatKotrol(posGecici As Long) As TahsilatCevap Implements IMobilPos.TahsilatKotrol
        ' Skips the remote check entirely whenever the open screen already carries
        ' collections.
        If My.Forms.Pos_ekrani.Toplamlar.Tahsilatlar.Count > 0 Then
            Return TahsilatCevap.Devam
        End If
        ' INPOS_ID is written by _send after a successful addOrder, so an empty value means
        ' this receipt was never sent to the terminals.
        Dim inposId = Sabitler.DblLocal.GetString($"SELECT INPOS_ID FROM POS_GECICI WHERE ID = {posGecici}")
        If inposId.ExEmpty Then Return TahsilatCevap.Bos
        ' Task.Run moves the async call onto the thread pool, and reading Result below blocks
        ' this thread until it finishes. The csn query lists every configured register joined
        ' by commas, e.g. registers A and B give csn=A,B.
        Dim taskDoi = Task.Run(Async Function() Await _getApi(Of InposMobil.SaleResponse)($"/api/getOrderById?id={inposId}&csn={String.Join(",", Sabitler.InposMobilInfo.Kasalar)}"))
        ' _getApi catches its own exceptions and returns Nothing, so a failed request usually
        ' shows up as a null result rather than as a faulted task.
        If taskDoi.IsFaulted AndAlso taskDoi.Exception IsNot Nothing Then
            Throw taskDoi.Exception
        End If
        Dim inposInfo = taskDoi.Result
        ' A null response and an order with an empty Id are both reported as Bos.
        If Not IsNothing(inposInfo) AndAlso inposInfo.Id.ExNotEmpty Then
            ' Devam here means the order exists but nothing has been paid on the device yet.
            If IsNothing(inposInfo.Payments) OrElse inposInfo.Payments.Count = 0 Then
                Return TahsilatCevap.Devam
            End If

            ' Nothing is written unless the cashier confirms and the permission checks pass.
            Dim res = Tahsilatlar(inposInfo)
            If res Then
                ' otomatik False lets FisiKapat also weigh the total shown on the screen.
                Return FisiKapat(posGecici, inposInfo, False)
            Else
                Return TahsilatCevap.Red
            End If

        Else
            Return TahsilatCevap.Bos
        End If
    End Function

    ''' <summary>
    ''' Builds a summary of the device payments, asks the cashier to confirm it, and returns
    ''' true only on confirmation when both the app-level and the user-level collection
    ''' permissions are set.
    ''' </summary>
    Private Function Tahsilatlar(i As InposMobil.SaleResponse) As Boolean
        Dim fisGosterStr As New System.Text.StringBuilder

        ' Dialog height starts at 250 and grows by 30 per non-zero payment, capped at 600
        ' below; e.g. 3 payments give 340, and 12 payments would give 610 and are clamped to
        ' 600.
        Dim yukseklik As Integer = 250
        For Each item In i.Payments
            ' Zero amounts are neither listed nor counted toward the height.
            If item.Amount = 0 Then Continue For
            yukseklik += 30
            ' The first matching branch wins; a payment type that matches none of them still
            ' adds 30 to the height but contributes no text.
            If item.IsCreditCardPayment Then
                ' The <size> and <br> tags in these strings are handed to SorSoru as markup
                ' for the dialog text.
                fisGosterStr.Add("Kredi Kartı : <size=20>" & Sabitler.StringFormat(item.Amount) & "</size>")
                fisGosterStr.Add("<br>")
                fisGosterStr.Add("<size=10>Ödeme sağlayıcı : " & item.Details.Acquirer.Name & "</size>")
                fisGosterStr.Add("<br>")
            ElseIf item.IsCashPayment Then
                fisGosterStr.Add("Nakit : <size=20>" & Sabitler.StringFormat(item.Amount) & "</size>")
                fisGosterStr.Add("<br>")
            ElseIf item.IsFoodCardPayment Then
                fisGosterStr.Add("Harici kredi kartı : <size=20>" & Sabitler.StringFormat(item.Amount) & "</size>")
                fisGosterStr.Add("<br>")
            ElseIf item.IsCreditPayment Then
                fisGosterStr.Add("Açık hesap : <size=20>" & Sabitler.StringFormat(item.Amount) & "</size>")
                fisGosterStr.Add("<br>")
            ElseIf item.Type = "MealCardPayment" Then
                If Not IsNothing(item.Details) Then
                    fisGosterStr.Add("Yemek kartı : <size=20>" & Sabitler.StringFormat(item.Amount) & "</size>")
                    fisGosterStr.Add("<br>")
                    fisGosterStr.Add("<size=10>Ödeme sağlayıcı : " & item.Details.Acquirer.Name & "</size>")
                    fisGosterStr.Add("<br>")
                End If
            ElseIf item.Type = "MoneyTransfer" Then
                ' Transfers carry no acquirer, so a fixed provider label is shown instead.
                fisGosterStr.Add("Havale : <size=20>" & Sabitler.StringFormat(item.Amount) & "</size>")
                fisGosterStr.Add("<br>")
                fisGosterStr.Add("<size=10>Ödeme sağlayıcı : MoneyTransfer</size>")
                fisGosterStr.Add("<br>")
            End If

        Next

        If yukseklik > 600 Then yukseklik = 600
        ' The dialog gets the summary, the question, the two button captions and the computed
        ' height; a true result means the cashier chose to process the collection.
        If Sabitler.SorSoru(fisGosterStr.ToString, "<size=14>Mobil cihazdan yapılmış tahsilatı onaylıyormusunuz ?</size>",
                        "", False, False, True, "Tahsilatı işle", "HAYIR", yukseklik, False) Then
            ' Permission is checked only after the cashier confirms. A missing permission
            ' shows a short message and returns false, which TahsilatKotrol turns into Red.
            If SabitlerConst.TahsilatYapabilirApp = False OrElse Sabitler.Yetki.Tahsilat = False Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "Tahsilat yetkiniz yok !", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                Return False
            End If
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Builds one collection line in the local currency at rate 1, with the whole amount on the
    ''' credit side and no discount.
    ''' </summary>
    Private Sub SetTahsilat(toplamlar As Toplamlar, idAd As IdAdDto, tutar As Decimal)
        Dim tahsilat = New Tahsilat() With {
            .Id = 0L,
            .KartId = idAd.Id,
            .Ad = idAd.Ad,
            .DovizAdAlacak = Sabitler.DovizAdId,
            .KurAlacak = 1D,
            .DovizAdBorc = Sabitler.DovizAdId,
            .KurBorc = 1D,
            .Alacak = tutar,
            .Borc = 0D,
            .Indirim = 0D,
            .YerelBorc = 0D,
            .MobilKasa = True
           }

        ' What these setters accumulate is decided inside Toplamlar; FisiKapat reads the
        ' outcome back through Tahsilatlar, Tutar and GetTahsilatIsSave.
        toplamlar.SetTahsilat = tahsilat
        toplamlar.Tutar = tutar

    End Sub

    ''' <summary>
    ''' Maps each device payment to a local account and saves the collections. When the
    ''' collected total equals the stored receipt total, it also closes the receipt. It returns
    ''' Kabul only after that full save succeeds; every other path returns Devam.
    ''' </summary>
    Private Function FisiKapat(posGeciciId As Long, response As InposMobil.SaleResponse, otomatik As Boolean) As TahsilatCevap
        Dim toplamlar As New Toplamlar

        For Each item In response.Payments

            Dim idAdDto As IdAdDto = Nothing
            ' Card and food-card payments are resolved by acquirer id, cash goes to the user's
            ' till, and transfers use a fixed lookup key. Payments without a match leave
            ' idAdDto as Nothing and are skipped silently.
            If item.IsCreditCardPayment Then
                idAdDto = UtilitiyMobileManage.getBankIdWithBkmId(item.Details.Acquirer.Id)
            ElseIf item.IsCashPayment Then
                idAdDto = New IdAdDto() With {.Id = Sabitler.KullaniciKasasi, .Ad = Sabitler.SabitText.Nakit}
            ElseIf item.IsFoodCardPayment Then
                idAdDto = UtilitiyMobileManage.getFoodIdWithBkmId(item.Details.Acquirer.Id)
            ElseIf item.IsCreditPayment AndAlso Not My.Forms.Pos_ekrani.Carii.Id = Sabitler.VarsayilanCari Then
                idAdDto = New IdAdDto() With {.Id = -1, .Ad = Sabitler.SabitText.Veresiye}
            ElseIf item.Type = "MealCardPayment" AndAlso Not IsNothing(item.Details) Then
                idAdDto = UtilitiyMobileManage.getFoodIdWithBkmId(item.Details.Acquirer.Id)
            ElseIf item.Type = "MoneyTransfer" Then
                idAdDto = UtilitiyMobileManage.getBankIdWithBkmId(99999)
            End If

            If Not IsNothing(idAdDto) Then
                SetTahsilat(toplamlar, idAdDto, item.Amount.Value)
            End If
        Next

        ' If no payment could be mapped, nothing is written and Devam is returned.
        If toplamlar.Tahsilatlar.Count > 0 Then
            Dim Sorgular As New ArrayList
            ' Sorgular is filled here and only executed by Lcl.Save further down.
            toplamlar.GetTahsilatIsSave(Sorgular, posGeciciId)

            Using Lcl = New LocalDataLayer()
                ' Net collected amount after customer and collection discounts; e.g. 100
                ' collected with no discounts gives 100, which is compared with TUTAR stored
                ' for the receipt.
                Dim toplamTutar = toplamlar.Tutar - toplamlar.CariIndirimTutari - toplamlar.GetTahsilatIndirimiVeHediyecekiTotal
                Dim dbToplam = Lcl.GetDecimal($"SELECT TUTAR FROM POS_GECICI WHERE ID = {posGeciciId}")


                ' On a manual check, if the screen's discounted grand total exceeds the stored
                ' total, the screen's Tutar replaces dbToplam. For example, with 80 stored and
                ' 100 on screen, the comparison is made against the screen's Tutar.
                Dim TahsilatiOnceStr = My.Forms.Pos_ekrani.Toplamlar.GenelToplamTahsilatIndirimli
                If Not otomatik AndAlso TahsilatiOnceStr > dbToplam Then
                    dbToplam = My.Forms.Pos_ekrani.Toplamlar.Tutar
                End If

                ' fisTipi stays 0 unless the device issued a document of one of the three
                ' listed types.
                Dim fisTipi As Integer = 0
                Dim mustIdVKN = ""
                Dim AdSoyad = ""

                If Not IsNothing(response.DeviceDocument) Then
                    If response.DeviceDocument.Type = "EFatura" Then
                        fisTipi = 3
                    ElseIf response.DeviceDocument.Type = "EArsiv" Then
                        fisTipi = 4
                    ElseIf response.DeviceDocument.Type = "Fatura" Then
                        fisTipi = 1
                    End If
                    ' The customer name is looked up locally from the tax number; an empty tax
                    ' number leaves the name empty.
                    mustIdVKN = response.DeviceDocument.TaxNo
                    If mustIdVKN.ExNotEmpty Then
                        AdSoyad = UtilitiyMobileManage.GetCustomerName(mustIdVKN)
                    End If
                End If

                ' Exact decimal equality decides the path. A full payment closes the receipt,
                ' while any difference, e.g. 60 paid of 100, only saves the collections and
                ' refreshes the screen.
                If dbToplam = toplamTutar Then
                    ' Queued on Lcl instead of being run at once, so the Save call below
                    ' writes it together with Sorgular. Single quotes in device strings are
                    ' doubled to keep the SQL literals intact.
                    Lcl.AddFirstRunSql($"UPDATE POS_GECICI Set ADISYON_GONDERILE_BILIR = 1  , MF='{Replace(response.Receipt.EruNo, "'", "''")}' , MUSTERI_AD ='{Replace(AdSoyad, "'", "''")}' , VERGI_NUMARASI='{Replace(mustIdVKN, "'", "''")}',  FIS_TIPI = {fisTipi}, PC_ID={Sabitler.PcId}, KAPANIS_TARIHI=GETDATE(), KAPANDI = 1 ,KASA_Z={response.Receipt.ZNo},KASA_FIS={response.Receipt.No} WHERE ID={posGeciciId}")

                    Lcl.Save(Sorgular, "INPOS_MOBIL_KAPAT", Nothing)
                    ' On a save error the method falls through to Devam, so the receipt stays
                    ' open.
                    If Not Lcl.KayitDurumu.Hatavarmi Then
                        UtilitiyMobileManage.EkranlariYenile()
                        Return TahsilatCevap.Kabul
                    End If
                Else

                    Lcl.Save(Sorgular, "INPOS_MOBIL_KAPAT", Nothing)

                    If Not Lcl.KayitDurumu.Hatavarmi Then
                        ' Reloads this receipt's collections into the screen's totals and
                        ' redraws the subtotal so the rest can be taken.
                        My.Forms.Pos_ekrani.Toplamlar.SetTahsilatToDataRefres(posGeciciId)
                        My.Forms.Pos_ekrani.AltToplamAlGoster(True, True, 1, True)
                    End If

                End If
            End Using
        End If
        ' Devam covers no mapped payments, partial payment and failed saves alike.
        Return TahsilatCevap.Devam
    End Function

    ''' <summary>
    ''' Repeats the lookup of TahsilatKotrol without looking at the screen, asking the cashier
    ''' or checking permissions. It returns true whenever the order has payments, whether or not
    ''' FisiKapatOnline actually closed the receipt.
    ''' </summary>
    Public Function TahsilatKotrolOnline(posGecici As Long) As Boolean Implements IMobilPos.TahsilatKotrolOnline
        Dim inposId = Sabitler.DblLocal.GetString($"SELECT INPOS_ID FROM POS_GECICI WHERE ID = {posGecici}")
        If inposId.ExEmpty Then Return False

        Dim taskDoi = Task.Run(Async Function() Await _getApi(Of InposMobil.SaleResponse)($"/api/getOrderById?id={inposId}&csn={String.Join(",", Sabitler.InposMobilInfo.Kasalar)}"))
        If taskDoi.IsFaulted AndAlso taskDoi.Exception IsNot Nothing Then
            Throw taskDoi.Exception
        End If
        Dim inposInfo = taskDoi.Result
        If Not IsNothing(inposInfo) AndAlso inposInfo.Id.ExNotEmpty Then
            If IsNothing(inposInfo.Payments) OrElse inposInfo.Payments.Count = 0 Then
                Return False
            End If

            FisiKapatOnline(posGecici, inposInfo)

            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Only card and food-card payments are mapped here; cash, open-account, meal card and
    ''' transfer payments are ignored.
    ''' </summary>
    Private Sub FisiKapatOnline(posGeciciId As Long, response As InposMobil.SaleResponse)
        Dim toplamlar As New Toplamlar

        For Each item In response.Payments

            Dim idAdDto As IdAdDto = Nothing
            If item.IsCreditCardPayment Then
                idAdDto = UtilitiyMobileManage.getBankIdWithBkmId(item.Details.Acquirer.Id)

            ElseIf item.IsFoodCardPayment Then
                idAdDto = UtilitiyMobileManage.getFoodIdWithBkmId(item.Details.Acquirer.Id)
            End If

            If Not IsNothing(idAdDto) Then
                SetTahsilat(toplamlar, idAdDto, item.Amount.Value)
            End If
        Next

        If toplamlar.Tahsilatlar.Count > 0 Then
            Dim Sorgular As New ArrayList
            toplamlar.GetTahsilatIsSave(Sorgular, posGeciciId)

            Using Lcl = New LocalDataLayer()
                Dim toplamTutar = toplamlar.Tutar - toplamlar.CariIndirimTutari - toplamlar.GetTahsilatIndirimiVeHediyecekiTotal
                Dim dbToplam = Lcl.GetDecimal($"SELECT TUTAR FROM POS_GECICI WHERE ID = {posGeciciId}")
                Dim yeniToplam = My.Forms.Pos_ekrani.Toplamlar.GenelToplamTahsilatIndirimli


                ' A mismatch leaves before anything is saved, so a partial payment writes no
                ' collection rows on this path.
                If dbToplam <> toplamTutar Then Exit Sub


                Dim fisTipi As Integer = 0
                Dim mustIdVKN = ""
                Dim AdSoyad = ""

                If Not IsNothing(response.DeviceDocument) Then
                    If response.DeviceDocument.Type = "EFatura" Then
                        fisTipi = 3
                    ElseIf response.DeviceDocument.Type = "EArsiv" Then
                        fisTipi = 4
                    ElseIf response.DeviceDocument.Type = "Fatura" Then
                        fisTipi = 1
                    End If
                    mustIdVKN = response.DeviceDocument.TaxNo
                    If mustIdVKN.ExNotEmpty Then
                        AdSoyad = UtilitiyMobileManage.GetCustomerName(mustIdVKN)
                    End If
                End If

                If dbToplam = toplamTutar Then
                    Lcl.AddFirstRunSql($"UPDATE POS_GECICI Set ADISYON_GONDERILE_BILIR = 1  , MF='{Replace(response.Receipt.EruNo, "'", "''")}' , MUSTERI_AD ='{Replace(AdSoyad, "'", "''")}' , VERGI_NUMARASI='{Replace(mustIdVKN, "'", "''")}',  FIS_TIPI = {fisTipi}, PC_ID={Sabitler.PcId}, KAPANIS_TARIHI=GETDATE(), KAPANDI = 1 ,KASA_Z={response.Receipt.ZNo},KASA_FIS={response.Receipt.No} WHERE ID={posGeciciId}")

                    ' Same queued close and save as in FisiKapat, under a different save
                    ' label.
                    Lcl.Save(Sorgular, "INPOS_KAPAT", Nothing)
                    If Not Lcl.KayitDurumu.Hatavarmi Then
                        UtilitiyMobileManage.EkranlariYenile()
                    End If
                End If
            End Using
        End If
    End Sub


    Public Shared ReadOnly Property GetInstance() As ManageInpos
        Get
            Return Lazy.Value
        End Get
    End Property

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Takes its credentials from InposMobilInfo; it returns true whenever _postApiLogin yields
    ''' a non-null object, and that object becomes the cached token for later calls.
    ''' </summary>
    Public Async Function LoginAsync() As Task(Of Boolean)
        Dim obje = New With {.email = Sabitler.InposMobilInfo.Email, .password = Sabitler.InposMobilInfo.Password}
        _loginResponse = Await _postApiLogin("/api/login", obje)
        Return Not IsNothing(_loginResponse)
    End Function

    ''' <summary>
    ''' Sends obje as JSON with the bearer header and deserialises a 200 body into T. Any other
    ''' status or any exception gives Nothing.
    ''' </summary>
    Private Async Function _postApi(Of T)(url As String, obje As Object) As Task(Of T)
        Dim posStr = String.Empty
        Try
            ' A cached non-empty token is reused as is; login runs only when none is held.
            If IsNothing(_loginResponse) OrElse _loginResponse.AccessToken.ExEmpty Then
                Dim basarili = Await LoginAsync()
                If Not basarili Then
                    Return Nothing
                End If
            End If

            ' A null obje posts an empty body.
            Dim data As String = If(Not IsNothing(obje), JsonConvert.SerializeObject(obje), "")
            Dim content As HttpContent = New StringContent(data, Encoding.UTF8, "application/json")
            Using httpClient As HttpClient = New HttpClient()

                httpClient.DefaultRequestHeaders.Add("Authorization", "Bearer " + _loginResponse.AccessToken)
                Dim response As HttpResponseMessage = Await httpClient.PostAsync(Sabitler.InposMobilInfo.BaseUrl + url, content)
                If Not response.StatusCode = HttpStatusCode.OK Then
                    If response.StatusCode = HttpStatusCode.Unauthorized Then _loginResponse = Nothing
                    posStr = Await response.Content.ReadAsStringAsync

                    ' On a non-200 reply the body is read as ApiError, and details ending in
                    ' CLOSED or LOCKED are shown to the cashier.
                    Dim err = JsonConvert.DeserializeObject(Of ApiError)(posStr)
                    If Not IsNothing(err) AndAlso Not IsNothing(err.Detail) AndAlso (err.Detail.EndsWith("CLOSED") OrElse err.Detail.EndsWith("LOCKED")) Then
                        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.DIGER, err.Detail, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                    End If
                    Return Nothing
                End If
                Dim resStr = Await response.Content.ReadAsStringAsync
                Return JsonConvert.DeserializeObject(Of T)(resStr)
            End Using
        Catch ex As Exception

            ' posStr is filled only on the non-200 path, so the log carries the server's error
            ' body when there was one.
            Log.GetInstance.Log(ex.Message, "ManageInpos_postApi" & If(Not IsNothing(posStr), posStr, ""))

            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' GET counterpart of _postApi, with the same lazy login, bearer header and Nothing on
    ''' failure.
    ''' </summary>
    Private Async Function _getApi(Of T)(url As String) As Task(Of T)
        Dim posStr = String.Empty
        Try
            If IsNothing(_loginResponse) OrElse _loginResponse.AccessToken.ExEmpty Then
                Dim basarili = Await LoginAsync()
                If Not basarili Then
                    Return Nothing
                End If
            End If


            ' This handler neither stores nor sends cookies, so the bearer header is the only
            ' credential on the request.
            Dim handler = New HttpClientHandler() With {
                  .UseCookies = False
            }
            Using httpClient As HttpClient = New HttpClient(handler)


                httpClient.DefaultRequestHeaders.Accept.Add(New Headers.MediaTypeWithQualityHeaderValue("text/plain"))

                httpClient.DefaultRequestHeaders.Add("Authorization", "Bearer " + _loginResponse.AccessToken)
                Dim response As HttpResponseMessage = Await httpClient.GetAsync(Sabitler.InposMobilInfo.BaseUrl + url)
                ' The body is read before the status check, so a failure is logged with the
                ' server's text.
                posStr = Await response.Content.ReadAsStringAsync

                If Not response.StatusCode = HttpStatusCode.OK Then
                    If response.StatusCode = HttpStatusCode.Unauthorized Then _loginResponse = Nothing
                    Log.GetInstance.Log("ManageInpos_getApi:" & If(Not IsNothing(posStr), posStr, ""), "")
                    Return Nothing
                End If

                Return JsonConvert.DeserializeObject(Of T)(posStr)
            End Using
        Catch ex As Exception
            Log.GetInstance.Log(ex.Message, "ManageInpos_getApi" & If(Not IsNothing(posStr), posStr, ""))
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Posts without an Authorization header; a non-200 reply and an exception both return
    ''' LoginResponse.Fail rather than Nothing.
    ''' </summary>
    Public Async Function _postApiLogin(url As String, obje As Object) As Task(Of LoginResponse)
        Dim posStr = String.Empty
        Try

            Dim data As String = If(Not IsNothing(obje), JsonConvert.SerializeObject(obje), "")
            Dim content As HttpContent = New StringContent(data, Encoding.UTF8, "application/json")
            Using httpClient As HttpClient = New HttpClient()

                Dim response As HttpResponseMessage = Await httpClient.PostAsync(Sabitler.InposMobilInfo.BaseUrl + url, content)
                posStr = Await response.Content.ReadAsStringAsync
                If Not response.StatusCode = HttpStatusCode.OK Then
                    Log.GetInstance.Log("ManageInpos:" & If(Not IsNothing(posStr), posStr, ""), "")

                    Return LoginResponse.Fail
                End If
                Return JsonConvert.DeserializeObject(Of LoginResponse)(posStr)

            End Using
        Catch ex As Exception

            Log.GetInstance.Log(ex.Message, "ManageInpos_postApiLogin" & If(Not IsNothing(posStr), posStr, ""))

            Return LoginResponse.Fail
        End Try
    End Function


    ''' <summary>
    ''' Returns quietly without a message when there is no customer, or when the customer is the
    ''' default one and there is no table name.
    ''' </summary>
    Public Async Function AddAsync(fis As YenidenHesapla) As Task Implements IMobilPos.AddAsync
        Dim masaAdi = fis.MasaAdi.ExTrimSesliKarekter()
        Dim Cari = fis.Cari
        If masaAdi.ExNotEmpty Then
            ' Swaps the first two slash-separated parts, e.g. "Salon/5" is sent as "5/Salon";
            ' a third part is dropped.
            Dim sart = Strings.Split(masaAdi, "/")
            If sart.Length > 1 Then
                masaAdi = sart(1) & "/" & sart(0)
            End If
        End If

        If IsNothing(Cari) OrElse (Cari.Id = Sabitler.VarsayilanCari AndAlso masaAdi.ExEmpty) Then
            Exit Function
        End If
        Await _send(masaAdi, Cari, fis.Id, True, fis)

    End Function

    ''' <summary>
    ''' Reads the table name and customer from the open screen, and shows a message instead of
    ''' sending when neither is set.
    ''' </summary>
    Public Async Function AddAsync() As Task Implements IMobilPos.AddAsync
        Dim masaAdi = My.Forms.Pos_ekrani.MasaSecBtn.Text.ExTrimSesliKarekter()
        Dim Cari = My.Forms.Pos_ekrani.Carii
        If masaAdi.ExNotEmpty Then
            Dim sart = Strings.Split(masaAdi, "/")
            If sart.Length > 1 Then
                masaAdi = sart(1) & "/" & sart(0)
            End If
        End If

        If (Cari.Id = Sabitler.VarsayilanCari AndAlso masaAdi.ExEmpty) Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "Masa veya Cari seçilmediği için </br></br><size=18>Mobil kasaya gönderilmedi</size>", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            Exit Function
        End If
        Await _send(masaAdi, Cari, My.Forms.Pos_ekrani.Id, False, Nothing)

    End Function

    ''' <summary>
    ''' data True maps the given YenidenHesapla into the receipt, and False maps the open
    ''' screen. The receipt lines are then copied into a Sale and posted to addOrder.
    ''' </summary>
    Private Async Function _send(masa As String, cari As Cari, id As Long, Optional data As Boolean = False, Optional fis As YenidenHesapla = Nothing) As Task
        ' Each line amount passes through Sabitler.YuvarlaSatir via this delegate.
        Dim receipt = New CashRegister.ReceiptModel() With {.Roundding = Function(gelen) Sabitler.YuvarlaSatir(gelen)}
        Dim belgeTipi As BelgeTipi = New BelgeTipi()
        ' Customer details go into BelgeTipi only for a non-default customer.
        If cari.Id <> Sabitler.VarsayilanCari Then
            belgeTipi.Cari = cari.Id
            belgeTipi.VergiDairesi = cari.VergiDairesi
            belgeTipi.VergiNumarasi = cari.VergiNumarasi
            belgeTipi.Adres = cari.AdresString
            belgeTipi.MusteriAd = cari.Ad
        End If

        If data Then
            MapperPosSatirToCashRegister.MapBelgeData(fis, belgeTipi, receipt, False)
        Else
            MapperPosSatirToCashRegister.MapBelge(belgeTipi, receipt, False, False)
        End If

        Dim odeme1 = New InposMobil.Sale() With {.Items = New List(Of InposMobil.Item)}
        ' Receipt lines are copied one to one, with DepId going into Section.
        For Each dto In receipt.Items
            Dim localItem As New InposMobil.Item
            localItem.Name = dto.Name
            localItem.UnitPrice = dto.Price
            localItem.Vat = dto.Vat
            localItem.Quantity = dto.Quantity
            localItem.DiscountAmount = dto.DiscountTotal
            localItem.Section = dto.DepId
            odeme1.Items.Add(localItem)
        Next

        odeme1.Name = masa
        ' The table name is preferred, and the customer name is used when there is no table.
        If masa.ExEmpty AndAlso Not IsNothing(cari) Then
            odeme1.Name = cari.Ad
        End If
        odeme1.MatchId = Sabitler.InposMobilInfo.MatchId
        odeme1.Csn = Sabitler.InposMobilInfo.Kasalar
        odeme1.No = UtilitiyMobileManage.getDayNo(id)
        odeme1.TotalAmount = receipt.Total
        ' The subtotal is the amount before discount; e.g. Total 90 with SubDiscountTotal 10
        ' gives SubtotalAmount 100 and DiscountAmount 10.
        odeme1.SubtotalAmount = receipt.Total + receipt.SubDiscountTotal
        odeme1.DiscountAmount = receipt.SubDiscountTotal
        odeme1.Document = New InposMobil.Document()

        Dim re = Await _postApi(Of InposMobil.SaleResponse)("/api/addOrder", odeme1)

        If Not IsNothing(re) AndAlso re.Id.ExNotEmpty Then
            ' The returned id is stored against receipt.PosId, the id the mapper set on the
            ' receipt; TahsilatKotrol reads this link back later.
            Sabitler.DblLocal.SaveRow($"UPDATE POS_GECICI SET INPOS_ID = '{Replace(re.Id, "'", "''")}' WHERE ID = {receipt.PosId}", True)
        Else
            ' On failure INPOS_ID keeps its old value and the cashier sees a short message.
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "Adisyon kasaya gönderilemedi", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
        End If
    End Function


    ''' <summary>
    ''' Posts deleteOrder for value.Inpos and returns True whatever the service answers.
    ''' </summary>
    Public Async Function Remove(value As MobilIdDto) As Task(Of Boolean) Implements IMobilPos.Remove
        Dim obje = New a(Of String)(value.Inpos)
        Dim posStr = Await _postApi(Of String)("/api/deleteOrder", obje)
        Return True
    End Function

    ''' <summary>
    ''' Request body that carries one order id, e.g. {"id":"..."} for deleteOrder.
    ''' </summary>
    Private Class a(Of T)
        <JsonProperty("id")>
        Public Property Id As T

        Public Sub New(id As T)
            Me.Id = id
        End Sub
    End Class

End Class
