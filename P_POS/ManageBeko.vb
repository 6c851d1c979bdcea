Imports System.Net
Imports System.Text
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraVerticalGrid
Imports DevExpress.XtraTreeList
Imports Newtonsoft.Json
Imports System.Linq
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports CashRegister.Beko
Imports CashRegister.Beko.Cloud
Imports InposMobil
Imports Extensions
Imports Utility

Public Class ManageBeko
    Implements IMobilPos

    ''' <summary>
    ''' Offset subtracted from the local ticket id to form the basket check number in _send. For
    ''' example, a PosId of 8000000000000000123 gives the check number "123". A PosId below the
    ''' offset gives a negative number.
    ''' </summary>
    Private ReadOnly MobilFisNoSabiti As Long = 8000000000000000000
    ''' <summary>
    ''' Token from the last LoginAsync. The three request helpers log in again when it is Nothing,
    ''' its access token is empty or it reports itself expired. It is shared by every call made on
    ''' the instance.
    ''' </summary>
    Private _loginResponse As CashRegister.Beko.Cloud.LoginResponse
    ''' <summary>
    ''' Backing store for GetInstance. The instance is built on first access, and every later read
    ''' returns that same object.
    ''' </summary>
    Private Shared ReadOnly Lazy As Lazy(Of ManageBeko) =
            New Lazy(Of ManageBeko)(Function() New ManageBeko())
    ''' <summary>
    ''' Reads the cloud basket tied to a local ticket. If the device has recorded payments, it asks
    ''' the cashier to confirm them and then closes the ticket. It returns Devam when payments are
    ''' already entered on screen, Bos when there is no basket id or no payment, and Red when the
    ''' cashier declines or lacks permission. Otherwise it returns whatever FisiKapat returns.
    ''' </summary>
    Public Function TahsilatKotrol(posGecici As Long) As TahsilatCevap Implements IMobilPos.TahsilatKotrol
        ' Payments already entered on the POS screen take precedence, so the cloud is not queried
        ' at all.
        If Pos_ekrani.Toplamlar.Tahsilatlar.Count > 0 Then Return TahsilatCevap.Devam
        ' BEKO_ID is written by _send after a successful upload. An empty value means this ticket
        ' was never sent as a basket.
        Dim id = Sabitler.DblLocal.GetString("SELECT BEKO_ID FROM POS_GECICI WHERE ID = " & posGecici)
        If id.ExEmpty Then Return TahsilatCevap.Bos
        ' The call runs on a thread-pool task and is then waited on synchronously through Result.
        ' Keeping the awaited work off the UI synchronization context lets that blocking wait
        ' finish.
        Dim addAsync = Task.Run(Async Function() As Task(Of BasketResponse)
                                    Return Await _getApi(Of BasketResponse)($"/dtokc/integration/v1/basket/{id}")
                                End Function)
        ' _getApi catches its own exceptions and returns Nothing, so a failed request normally
        ' shows up below as a Nothing response rather than as a faulted task.
        If addAsync.IsFaulted AndAlso addAsync.Exception IsNot Nothing Then
            Throw addAsync.Exception
        End If
        Dim response = addAsync.Result
        ' A missing result, a missing sale or an empty payment list means the device has taken no
        ' payment yet. Zero-amount items still count as present here, although Tahsilatlar leaves
        ' them out of the dialog.
        If Not IsNothing(response) AndAlso Not IsNothing(response.Result) AndAlso Not IsNothing(response.Result.Sale) AndAlso Not response.Result.Sale.PaymentItems.ExEmptyList Then
            If Tahsilatlar(response.Result.Sale.PaymentItems) Then
                ' Passing otomatik as False lets FisiKapat use the on-screen total as the target
                ' when it is larger than the stored one.
                Return FisiKapat(posGecici, response, False)
            End If
        Else
            Return TahsilatCevap.Bos
        End If
        Return TahsilatCevap.Red
    End Function

    ''' <summary>
    ''' Builds a rich-text summary of the device payments and shows a yes/no dialog. Returns True
    ''' only if the cashier accepts and both the app-level and user-level payment permissions are
    ''' on. Payment types other than 1, 3, 7 and 17 add height to the dialog but no text line.
    ''' </summary>
    Private Function Tahsilatlar(i As List(Of PaymentItem)) As Boolean
        Dim html = New StringBuilder
        ' Dialog height is 250 plus 30 per non-zero payment, capped at 600. For example, three
        ' payments give 340, and twelve would give 610, which is clipped to 600.
        Dim boyut = 250
        For Each item In i
            If item.amount = 0 Then
                Continue For
            End If
            boyut += 30
            If item.type = 3 Then
                html.Add("Kredi Kartı : <size=20>" & Sabitler.StringFormat(item.getAmount) & "</size>")
                html.Add("<br>")
                ' Card payments also show the provider description in small text under the amount.
                html.Add("<size=10>Ödeme sağlayıcı : " & item.description & "</size>")
                html.Add("<br>")
            ElseIf item.type = 1 Then
                html.Add("Nakit : <size=20>" & Sabitler.StringFormat(item.getAmount) & "</size>")
                html.Add("<br>")
            ElseIf item.type = 7 Then
                html.Add("Yemek kartı : <size=20>" & Sabitler.StringFormat(item.getAmount) & "</size>")
                html.Add("<br>")
            ElseIf item.type = 17 Then
                html.Add("Açık hesap : <size=20>" & Sabitler.StringFormat(item.getAmount) & "</size>")
                html.Add("<br>")
            End If
        Next
        If boyut > 600 Then
            boyut = 600
        End If
        If Sabitler.SorSoru(html.ToString, "<size=14>Mobil cihazdan yapılmış tahsilatı onaylıyormusunuz ?</size>", "", False, False, True, "Tahsilatı işle", "HAYIR", boyut) Then
            ' Permissions are checked only after the cashier accepts, so a user without rights
            ' still sees the dialog and then gets the refusal message.
            If Not SabitlerConst.TahsilatYapabilirApp OrElse Not Sabitler.Yetki.Tahsilat Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "Tahsilat yetkiniz yok !")
                Return False
            End If
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Builds a local-currency receipt line with a rate of 1 on both sides that credits the given
    ''' account with the amount and is flagged MobilKasa. It is handed to toplamlar through its
    ''' SetTahsilat property. Each call adds the amount to Tutar, whose setter keeps a running sum,
    ''' and FisiKapat later reads Tutar back to compare it with the ticket.
    ''' </summary>
    Private Sub SetTahsilat(toplamlar As Toplamlar, idAd As IdAdDto, tutar As Decimal)
        Dim tahsilat = New Tahsilat With {
         .Id = 0,
         .KartId = idAd.Id,
         .Ad = idAd.Ad,
         .DovizAdAlacak = Sabitler.DovizAdId,
         .KurAlacak = 1D,
         .DovizAdBorc = Sabitler.DovizAdId,
         .KurBorc = 1D,
         .Alacak = tutar,
         .Borc = 0,
         .Indirim = 0,
         .YerelBorc = 0,
         .MobilKasa = True
     }
        toplamlar.SetTahsilat = tahsilat
        toplamlar.Tutar = tutar
    End Sub
    ''' <summary>
    ''' Turns device payments into local receipts and saves them against the ticket. If they exactly
    ''' cover the target amount, the ticket is also closed. If not, they are saved as partial
    ''' payments and the screen totals are refreshed. It returns Kabul only after an error-free
    ''' close; every other path returns Devam.
    ''' </summary>
    Private Function FisiKapat(posGeciciId As Long, response As BasketResponse, otomatik As Boolean) As TahsilatCevap
        Dim toplamlar = New Toplamlar
        For Each payment In response.Result.Sale.PaymentItems
            Dim cari As IdAdDto = Nothing
            If payment.type = 3 Then
                ' A card payment with operator id 0 is looked up as 9999 instead. The change is
                ' written into the payment item of the response itself.
                If payment.operatorId = 0 Then payment.operatorId = 9999
                ' The bank account comes from the operator id. A Nothing result leaves cari empty,
                ' and that payment is then skipped.
                cari = UtilitiyMobileManage.getBankIdWithBkmId(payment.operatorId)
            ElseIf payment.type = 1 Then
                ' Cash is booked to the current user's cash account.
                cari = New IdAdDto With {.Id = Sabitler.KullaniciKasasi, .Ad = Sabitler.SabitText.Nakit}
            ElseIf payment.type = 7 AndAlso payment.operatorId.In({1001, 1002, 1003, 1004, 1005, 1006}) Then
                cari = UtilitiyMobileManage.getFoodIdWithBkmId(payment.operatorId)
            End If
            If Not IsNothing(cari) Then
                SetTahsilat(toplamlar, cari, payment.getAmount)
            End If
        Next
        ' If no payment could be mapped to an account, nothing is saved and the method returns
        ' Devam.
        If toplamlar.Tahsilatlar.Count > 0 Then
            Dim liste = New ArrayList
            ' Fills liste with the save commands for these receipts, tied to the ticket id.
            toplamlar.GetTahsilatIsSave(liste, posGeciciId)
            Using dbl = New LocalDataLayer
                ' Net amount covered by the device: the payment total less the account discount
                ' and the receipt discount and gift-voucher totals.
                Dim toplamIndirimiz = toplamlar.Tutar - toplamlar.CariIndirimTutari - toplamlar.GetTahsilatIndirimiVeHediyecekiTotal
                Dim posGeciciTutar = dbl.GetDecimal("SELECT TUTAR FROM POS_GECICI WHERE ID = " & posGeciciId)
                Dim posToplamTutar = Pos_ekrani.Toplamlar.GenelToplamTahsilatIndirimli
                ' In interactive use, a discounted on-screen total larger than the stored ticket
                ' amount switches the target to the screen's Tutar. For example, with 100 stored
                ' and 120 on screen, the target becomes Pos_ekrani.Toplamlar.Tutar.
                If Not otomatik AndAlso posToplamTutar > posGeciciTutar Then
                    posGeciciTutar = Pos_ekrani.Toplamlar.Tutar
                End If
                Dim fisTip = 0
                Dim musteriAd = ""
                Dim vergiNo = ""
                ' The sale document type sets the local ticket type: 9005 gives 1, 9006 gives 3
                ' and 9007 gives 4. Any other value leaves it at 0.
                If response.Result.Sale.DocumentType = 9005 Then
                    fisTip = 1
                ElseIf response.Result.Sale.DocumentType = 9006 Then
                    fisTip = 3
                ElseIf response.Result.Sale.DocumentType = 9007 Then
                    fisTip = 4
                End If
                ' The tax id, when the sale carries customer info, is used to look up the customer
                ' name.
                If Not IsNothing(response.Result.Sale.CustomerInfo) Then vergiNo = response.Result.Sale.CustomerInfo.taxID
                If vergiNo.ExNotEmpty Then musteriAd = UtilitiyMobileManage.GetCustomerName(vergiNo)
                ' Closing needs exact equality. For example, a target of 150.00 against 100.00 of
                ' device payments takes the partial branch.
                If posGeciciTutar = toplamIndirimiz Then
                    ' The closing update is queued on dbl rather than run on this line. It marks
                    ' the ticket closed with the server time and stores the Z and receipt numbers
                    ' from the device and LockedBy into MF. Single quotes in text values are
                    ' doubled, and numeric values are inserted as they are.
                    dbl.AddFirstRunSql($"UPDATE POS_GECICI Set ADISYON_GONDERILE_BILIR = 1  , MF='{Replace(response.Result.LockedBy, "'", "''")}' , MUSTERI_AD ='{Replace(musteriAd, "'", "''")}' , VERGI_NUMARASI='{Replace(vergiNo, "'", "''")}',  FIS_TIPI = {fisTip}, PC_ID={Sabitler.PcId}, KAPANIS_TARIHI=GETDATE(), KAPANDI = 1 ,KASA_Z={response.Result.Sale.ZNo},KASA_FIS={response.Result.Sale.ReceiptNo} WHERE ID={posGeciciId}")
                    dbl.Save(liste, "BEKO_MOBIL_KAPAT")
                    ' If the save reports an error, control leaves the Using block and Devam is
                    ' returned, so the ticket stays open.
                    If Not dbl.KayitDurumu.Hatavarmi Then
                        UtilitiyMobileManage.EkranlariYenile()
                        Return TahsilatCevap.Kabul
                    End If
                Else
                    ' Partial path: the receipts are saved but the ticket stays open. The screen
                    ' then reloads this ticket's receipts and redraws its subtotal.
                    dbl.Save(liste, "BEKO_MOBIL_KAPAT")
                    If Not dbl.KayitDurumu.Hatavarmi Then
                        Pos_ekrani.Toplamlar.SetTahsilatToDataRefres(posGeciciId)
                        Pos_ekrani.AltToplamAlGoster()
                    End If
                End If
            End Using
        End If
        Return TahsilatCevap.Devam
    End Function
    ''' <summary>
    ''' Decides whether the cloud basket of a ticket may be deleted, looking for the basket id first
    ''' on live tickets and then on cancelled ones. With no id found it returns False. It returns
    ''' True when the basket is read with a result that is not locked, or when the reply's
    ''' Description is "Payment not completed". A failed read or a locked basket gives False.
    ''' </summary>
    Public Function FisSiliebilir(posGecici As Long) As Boolean
        Dim id = Sabitler.DblLocal.GetString("SELECT BEKO_ID FROM POS_GECICI WHERE ID = " & posGecici)
        If id.ExEmpty Then
            id = Sabitler.DblLocal.GetString("SELECT BEKO_ID FROM POS_GECICI_IPTAL WHERE ID = " & posGecici)
            If id.ExEmpty Then Return False
        End If
        ' GetAwaiter().GetResult blocks like Result but rethrows the original exception instead of
        ' an AggregateException.
        Dim response = Task.Run(Async Function() As Task(Of BasketResponse)
                                    Return Await _getApi(Of BasketResponse)($"/dtokc/integration/v1/basket/{id}")
                                End Function).GetAwaiter().GetResult()
        If Not (IsNothing(response) OrElse IsNothing(response.Result) OrElse response.Result.IsLocked) OrElse (Not IsNothing(response) AndAlso response.Description = "Payment not completed") Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Non-interactive counterpart of TahsilatKotrol: there is no dialog, no permission check and
    ''' no partial save. It returns True whenever the basket holds payments, whether or not
    ''' FisiKapatOnline actually closed the ticket.
    ''' </summary>
    Public Function TahsilatKotrolOnline(posGecici As Long) As Boolean Implements IMobilPos.TahsilatKotrolOnline
        Dim id = Sabitler.DblLocal.GetString("SELECT BEKO_ID FROM POS_GECICI WHERE ID = " & posGecici)
        If id.ExEmpty Then Return False
        Dim addAsync = Task.Run(Async Function() As Task(Of BasketResponse)
                                    Return Await _getApi(Of BasketResponse)($"/dtokc/integration/v1/basket/{id}")
                                End Function)
        If addAsync.IsFaulted AndAlso addAsync.Exception IsNot Nothing Then
            Throw addAsync.Exception
        End If
        Dim response = addAsync.Result
        If Not IsNothing(response) AndAlso Not IsNothing(response.Result) AndAlso Not IsNothing(response.Result.Sale) AndAlso Not response.Result.Sale.PaymentItems.ExEmptyList Then
            FisiKapatOnline(posGecici, response)
            Return True
        End If
        Return False
    End Function

    Private Sub FisiKapatOnline(posGeciciId As Long, response As BasketResponse)
        Dim toplamlar = New Toplamlar
        For Each payment In response.Result.Sale.PaymentItems
            Dim cari As IdAdDto = Nothing
            If payment.type = 3 Then
                If payment.operatorId = 0 Then payment.operatorId = 9999
                cari = UtilitiyMobileManage.getBankIdWithBkmId(payment.operatorId)
            ElseIf payment.type = 1 Then
                cari = New IdAdDto With {.Id = Sabitler.KullaniciKasasi, .Ad = Sabitler.SabitText.Nakit}
            ElseIf payment.type = 7 Then
                ' In this path, food-card payments are booked only for operators outside 1001 to
                ' 1005.
                If Not payment.operatorId.In({1001, 1002, 1003, 1004, 1005}) Then
                    cari = UtilitiyMobileManage.getFoodIdWithBkmId(payment.operatorId)
                End If
            End If
            If Not IsNothing(cari) Then
                SetTahsilat(toplamlar, cari, payment.getAmount)
            End If
        Next
        If toplamlar.Tahsilatlar.Count > 0 Then
            Dim liste = New ArrayList
            toplamlar.GetTahsilatIsSave(liste, posGeciciId)
            Using dbl = New LocalDataLayer
                Dim toplamIndirimiz = toplamlar.Tutar - toplamlar.CariIndirimTutari - toplamlar.GetTahsilatIndirimiVeHediyecekiTotal
                Dim posGeciciTutar = dbl.GetDecimal("SELECT TUTAR FROM POS_GECICI WHERE ID = " & posGeciciId)
                Dim posToplamTutar = Pos_ekrani.Toplamlar.GenelToplamTahsilatIndirimli
                ' On any mismatch the method returns before anything is saved, so the device
                ' payments stay only in the cloud.
                If posGeciciTutar <> toplamIndirimiz Then Return
                Dim fisTip = 0
                Dim musteriAd = ""
                Dim vergiNo = ""
                ' Here 9005 gives 1, 9006 gives 3 and 9007 gives 4. Any other value leaves it at
                ' 0.
                If response.Result.Sale.DocumentType = 9005 Then
                    fisTip = 1
                ElseIf response.Result.Sale.DocumentType = 9006 Then
                    fisTip = 3
                ElseIf response.Result.Sale.DocumentType = 9007 Then
                    fisTip = 4
                End If

                If Not IsNothing(response.Result.Sale.CustomerInfo) Then vergiNo = response.Result.Sale.CustomerInfo.taxID
                If vergiNo.ExNotEmpty Then musteriAd = UtilitiyMobileManage.GetCustomerName(vergiNo)

                If posGeciciTutar = toplamIndirimiz Then
                    ' Same closing update and save as in FisiKapat. On a save error nothing
                    ' further happens, and the caller has still returned True.
                    dbl.AddFirstRunSql($"UPDATE POS_GECICI Set ADISYON_GONDERILE_BILIR = 1  , MF='{Replace(response.Result.LockedBy, "'", "''")}' , MUSTERI_AD ='{Replace(musteriAd, "'", "''")}' , VERGI_NUMARASI='{Replace(vergiNo, "'", "''")}',  FIS_TIPI = {fisTip}, PC_ID={Sabitler.PcId}, KAPANIS_TARIHI=GETDATE(), KAPANDI = 1 ,KASA_Z={response.Result.Sale.ZNo},KASA_FIS={response.Result.Sale.ReceiptNo} WHERE ID={posGeciciId}")
                    dbl.Save(liste, "BEKO_MOBIL_KAPAT")
                    If Not dbl.KayitDurumu.Hatavarmi Then
                        UtilitiyMobileManage.EkranlariYenile()
                    End If
                End If
            End Using
        End If
    End Sub
    ''' <summary>
    ''' Shared access point that returns the same instance every time.
    ''' </summary>
    Public Shared ReadOnly Property GetInstance() As ManageBeko
        Get
            Return Lazy.Value
        End Get
    End Property
    Public ReadOnly Property Name As String Implements IMobilPos.Name
        Get
            Return "BEKO"
        End Get
    End Property

    ''' <summary>
    ''' Ignores the receipt and always reports success.
    ''' </summary>
    Public Function CariTahsilat(receiptModel As CashRegister.ReceiptModel) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Fetches a new token and then registers client settings with it. It returns True only when
    ''' both succeed. When _setClient returns Nothing, it is read here as False.
    ''' </summary>
    Public Async Function LoginAsync() As Task(Of Boolean)
        _loginResponse = Await _postApiLogin()
        If IsNothing(_loginResponse) Then Return False
        Return Await _setClient()
    End Function

    ''' <summary>
    ''' Posts obje as JSON, or an empty body when obje is Nothing, with a bearer token and a
    ''' branch-id header. On 200 or 201 the body is deserialized into T. Otherwise the service error
    ''' detail is shown to the user and Nothing is returned. Exceptions and failed logins also give
    ''' Nothing.
    ''' </summary>
    Private Async Function _postApi(Of T)(url As String, obje As Object) As Task(Of T)
        Dim result As String = String.Empty
        Try
            ' If _loginResponse exists but its Result is Nothing, this check throws, and the Catch
            ' below logs it.
            If IsNothing(_loginResponse) OrElse _loginResponse.Result.AccessToken.ExEmpty OrElse _loginResponse.Result.IsExpired Then
                Dim loginResult = Await LoginAsync()
                If Not loginResult Then
                    Return Nothing
                End If
            End If
            Dim jsonstring = If(IsNothing(obje), "", JsonConvert.SerializeObject(obje))
            Dim content = New StringContent(jsonstring, Encoding.UTF8, "application/json")
            Using httpClient = New HttpClient()
                httpClient.DefaultRequestHeaders.Add("Authorization", $"Bearer {_loginResponse.Result.AccessToken}")
                httpClient.DefaultRequestHeaders.Add("branch-id", Sabitler.BekoMobilInfo.BranchId)
                Dim response = Await httpClient.PostAsync($"{Sabitler.BekoMobilInfo.BaseUrl}{url}", content)

                ' A non-success body is parsed as ApiError. If it does not parse, the resulting
                ' exception is caught and logged together with that body.
                If Not response.StatusCode.In({HttpStatusCode.OK, HttpStatusCode.Created}) Then
                    result = Await response.Content.ReadAsStringAsync()
                    Dim error1 As InposMobil.ApiError = JsonConvert.DeserializeObject(Of ApiError)(result)
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.DIGER, error1.Detail)
                    Return Nothing
                Else
                    Dim resultx = Await response.Content.ReadAsStringAsync()
                    Return JsonConvert.DeserializeObject(Of T)(resultx)
                End If
            End Using
        Catch ex As Exception
            Log.GetInstance().Log(ex.Message, "ManageInpos_postApi" & If(Not IsNothing(result), result, ""))
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Sends a GET with the bearer token but, unlike _postApi, no branch-id header. A 409 Conflict
    ''' body is deserialized just like a success, which lets callers read fields such as Description
    ''' from it. Any other non-200 status is logged and returns Nothing.
    ''' </summary>
    Private Async Function _getApi(Of T)(url As String) As Task(Of T)
        Dim result As String = String.Empty
        Try
            If IsNothing(_loginResponse) OrElse _loginResponse.Result.AccessToken.ExEmpty OrElse _loginResponse.Result.IsExpired Then
                Dim loginResult = Await LoginAsync()
                If Not loginResult Then
                    Return Nothing
                End If
            End If
            Dim handler = New HttpClientHandler
            ' Cookies are off, so the request is authenticated only through the Authorization
            ' header.
            handler.UseCookies = False
            Using client = New HttpClient(handler)
                client.DefaultRequestHeaders.Accept.Add(
     New MediaTypeWithQualityHeaderValue("text/plain"))

                client.DefaultRequestHeaders.Add("Authorization", $"Bearer {_loginResponse.Result.AccessToken}")
                Dim response As HttpResponseMessage = Await client.GetAsync($"{Sabitler.BekoMobilInfo.BaseUrl}{url}")
                result = Await response.Content.ReadAsStringAsync()
                If response.StatusCode = System.Net.HttpStatusCode.Conflict Then
                    Return JsonConvert.DeserializeObject(Of T)(result)
                End If
                If response.StatusCode <> HttpStatusCode.OK Then
                    Log.GetInstance.Log("ManageBeko_getApi:" & If(Not IsNothing(result), result, ""))
                    Return Nothing
                End If
                Return JsonConvert.DeserializeObject(Of T)(result)
            End Using
        Catch ex As Exception
            Log.GetInstance().Log(ex.Message, "ManageInpos_getApi" & If(Not IsNothing(result), result, ""))
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' DELETE counterpart of _getApi, where only 200 counts as success and 409 gets no special
    ''' handling. Failures are logged under the same labels as _getApi.
    ''' </summary>
    Private Async Function _deleteApi(Of T)(url As String) As Task(Of T)
        Dim result As String = String.Empty
        Try
            If IsNothing(_loginResponse) OrElse _loginResponse.Result.AccessToken.ExEmpty OrElse _loginResponse.Result.IsExpired Then
                Dim loginResult = Await LoginAsync()
                If Not loginResult Then
                    Return Nothing
                End If
            End If
            Dim handler = New HttpClientHandler
            handler.UseCookies = False
            Using client = New HttpClient(handler)
                client.DefaultRequestHeaders.Accept.Add(
     New MediaTypeWithQualityHeaderValue("text/plain"))

                client.DefaultRequestHeaders.Add("Authorization", $"Bearer {_loginResponse.Result.AccessToken}")
                Dim response As HttpResponseMessage = Await client.DeleteAsync($"{Sabitler.BekoMobilInfo.BaseUrl}{url}")
                result = Await response.Content.ReadAsStringAsync()
                If response.StatusCode <> HttpStatusCode.OK Then
                    Log.GetInstance.Log("ManageBeko_getApi:" & If(Not IsNothing(result), result, ""))
                    Return Nothing
                End If
                Return JsonConvert.DeserializeObject(Of T)(result)
            End Using
        Catch ex As Exception
            Log.GetInstance().Log(ex.Message, "ManageInpos_getApi" & If(Not IsNothing(result), result, ""))
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Encodes ClientId:ClientSecret as UTF-8 Base64 into a Basic header and posts an empty JSON
    ''' body to the token endpoint. It returns the parsed LoginResponse, or Nothing on a non-2xx
    ''' status or an exception. Storing the result is left to LoginAsync.
    ''' </summary>
    Public Async Function _postApiLogin() As Task(Of CashRegister.Beko.Cloud.LoginResponse)
        Dim resultString As String = String.Empty
        Try
            Using client As New HttpClient()

                Dim authHeaderValue As String = Convert.ToBase64String(Text.Encoding.UTF8.GetBytes($"{Sabitler.BekoMobilInfo.ClientId}:{Sabitler.BekoMobilInfo.ClientSecret}"))
                client.DefaultRequestHeaders.Authorization = New AuthenticationHeaderValue("Basic", authHeaderValue)

                Dim body As New StringContent(String.Empty, Encoding.UTF8, "application/json")
                Dim response As HttpResponseMessage = Await client.PostAsync($"{Sabitler.BekoMobilInfo.BaseUrl}/app-store/external/v1/auth/token", body)
                resultString = Await response.Content.ReadAsStringAsync()
                If Not response.IsSuccessStatusCode Then
                    Log.GetInstance.Log("Auth Fail: " & response.StatusCode & " - " & resultString)
                    Return Nothing
                End If
                Return JsonConvert.DeserializeObject(Of CashRegister.Beko.Cloud.LoginResponse)(resultString)
            End Using
        Catch ex As Exception
            Log.GetInstance.Log(ex.Message, $"Auth_PostApiLogin: {resultString}")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Posts a default ClientSettingsRequest with the current token, so _loginResponse must already
    ''' be set. Otherwise reading the token throws and the Catch returns Nothing. It returns True on
    ''' a 2xx status, and callers read the Nothing returned on failure as False.
    ''' </summary>
    Public Async Function _setClient() As Task(Of Boolean)
        Dim resultString As String = String.Empty
        Try
            Using client As New HttpClient()
                Dim clientSettingsRequest = New ClientSettingsRequest()
                Dim jsonstring = JsonConvert.SerializeObject(clientSettingsRequest)
                client.DefaultRequestHeaders.Add("Authorization", $"Bearer {_loginResponse.Result.AccessToken}")

                Dim body As New StringContent(jsonstring, Encoding.UTF8, "application/json")
                Dim response As HttpResponseMessage = Await client.PostAsync($"{Sabitler.BekoMobilInfo.BaseUrl}/dtokc/integration/v1/client-settings", body)
                resultString = Await response.Content.ReadAsStringAsync()
                If Not response.IsSuccessStatusCode Then
                    Log.GetInstance.Log("Auth Fail: " & response.StatusCode & " - " & resultString)
                    Return Nothing
                End If
            End Using
            Return True
        Catch ex As Exception
            Log.GetInstance.Log(ex.Message, $"Auth_PostApiLogin: {resultString}")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Sends a recalculated ticket as a basket without prompting. When the default account is
    ''' selected and there is no table, it returns silently.
    ''' </summary>
    Public Async Function AddAsync(fis As YenidenHesapla) As Task Implements IMobilPos.AddAsync
        Dim masaAdi As String = fis.MasaAdi
        Dim cari = fis.Cari
        If masaAdi.ExNotEmpty Then
            ' A table name "A/B" is swapped to "B/A" and only the first two parts are kept. For
            ' example, "Salon/5" becomes "5/Salon", and "A/B/C" becomes "B/A".
            Dim splt = Split(masaAdi, "/")
            If splt.Length > 1 Then
                masaAdi = splt(1) & "/" & splt(0)
            End If
        End If
        If cari.Id = Sabitler.VarsayilanCari AndAlso masaAdi.ExEmpty Then Return
        Await _send(masaAdi, cari, True, fis)
    End Function
    ''' <summary>
    ''' Same as the overload above, but it takes the table text and account from the POS screen and
    ''' tells the user when there is nothing to send.
    ''' </summary>
    Public Async Function AddAsync() As Task Implements IMobilPos.AddAsync
        Dim masaAdi As String = Pos_ekrani.MasaSecBtn.Text
        Dim cari = Pos_ekrani.Carii
        If masaAdi.ExNotEmpty Then
            Dim splt = Split(masaAdi, "/")
            If splt.Length > 1 Then
                masaAdi = splt(1) & "/" & splt(0)
            End If
        End If
        If cari.Id = Sabitler.VarsayilanCari AndAlso masaAdi.ExEmpty Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "Masa veya Cari seçilmediği için </br></br><size=18>Mobil kasaya gönderilmedi</size>")
            Return
        End If
        Await _send(masaAdi, cari)
    End Function
    ''' <summary>
    ''' Maps the ticket into a ReceiptModel, taken from fis when data is True and from the current
    ''' screen otherwise. It converts the model to a cloud basket and posts it. On status 0 it
    ''' stores the basket id on the ticket row so the check and delete methods can find it.
    ''' </summary>
    Private Async Function _send(masa As String, cari As Cari, Optional data As Boolean = False, Optional fis As YenidenHesapla = Nothing) As Task
        ' Line amounts are rounded with the POS line-rounding rule during mapping.
        Dim newModel = New CashRegister.ReceiptModel() With {.Roundding = Function(gelen) Sabitler.YuvarlaSatir(gelen)}
        Dim belgeTipi = New BelgeTipi()
        ' Account and tax details go on the document only for an account other than the default
        ' one.
        If cari.Id <> Sabitler.VarsayilanCari Then
            belgeTipi.Cari = cari.Id
            belgeTipi.VergiDairesi = cari.VergiDairesi
            belgeTipi.VergiNumarasi = cari.VergiNumarasi
            belgeTipi.Adres = cari.AdresString
            belgeTipi.MusteriAd = cari.Ad
        End If
        If data Then
            MapperPosSatirToCashRegister.MapBelgeData(fis, belgeTipi, newModel)
        Else
            MapperPosSatirToCashRegister.MapBelge(belgeTipi, newModel)
        End If
        Dim basket = BekoMapper.MapCloud(newModel)
        basket.CheckNumber = (newModel.PosId - MobilFisNoSabiti).ToString()
        ' After the swap in AddAsync, part 1 becomes the filter and part 0 the title. For example,
        ' "5/Salon" gives Filter "Salon" and Title "5". Without a table, the basket is filed under
        ' "Cari" with the account name as title.
        Dim splt = masa.Split("/")
        If splt.Length > 1 Then
            basket.Filter = splt(1)
            basket.Title = splt(0)
        Else
            basket.Filter = "Cari"
            basket.Title = cari.Ad
        End If
        Dim response = Await _postApi(Of ApiResponse)("/dtokc/integration/v1/basket", basket)
        If Not IsNothing(response) AndAlso response.Status = 0 Then
            ' The id saved is the one on the mapped basket, not one read from the response.
            ' newModel.PosId is used as the ticket row id.
            Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET BEKO_ID = '" & Replace(basket.BasketID, "'", "''") & "' WHERE ID = " & newModel.PosId)
        Else
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "Adisyon kasaya gönderilemedi")
        End If
    End Function

    ''' <summary>
    ''' Deletes the cloud basket when FisSiliebilir allows it. It returns False only when deletion
    ''' is not allowed, and True otherwise even if the DELETE fails.
    ''' </summary>
    Public Async Function Remove(value As MobilIdDto) As Task(Of Boolean) Implements IMobilPos.Remove
        If Not FisSiliebilir(value.PosGecicId) Then Return False
        Dim response = Await _deleteApi(Of ApiResponse)("/dtokc/integration/v1/basket/" & value.Beko)
        If Not IsNothing(response) AndAlso response.Status = 0 Then
            ' On status 0 the stored basket id is cleared on the row whose id is value.PosGecicId.
            Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET BEKO_ID = '' WHERE ID = " & value.PosGecicId)
        End If
        Return True
    End Function
End Class
