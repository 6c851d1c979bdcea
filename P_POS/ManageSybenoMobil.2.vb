' Connects the POS screen to a remote mobile-payment service over HTTP. AddAsync turns a bill into
' a BillSummary and posts it, and on success writes ING_MOBIL_FIS_NO on the bill's POS_GECICI row
' to mark it as sent. Payments made on the mobile side come back through status queries.
' TahsilatKotrol asks the cashier to confirm them, while Work polls each open, sent bill of this
' location and closes it without asking; both end in FisiKapat, which writes the collections and
' closes the row when the totals match. All HTTP calls share one cookie token, which _login
' fetches when needed and which is cleared after a non-OK reply.
Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Text
Imports Extensions
Imports SybenoMobil
Imports DeliveryHero

Public Class ManageSybenoMobil
    Implements IMobilPos

    ''' <summary>
    ''' Offset between POS bill ids and the bill numbers sent to the mobile side. The mobile number
    ''' is the id minus this value, and FisiKapat adds it back. For example, id 8000000000000000042
    ''' is sent as 42.
    ''' </summary>
    Private ReadOnly MobilFisNoSabiti As Long = 8000000000000000000
    ''' <summary>
    ''' Set by each AddAsync call; the summary that AddAsync builds takes BillNr and BillId from it.
    ''' </summary>
    Private MobilFisNo As Integer
    ''' <summary>
    ''' Assigned only by AddAsync(fis), from the bill id.
    ''' </summary>
    Private FisNo As Long
    ''' <summary>
    ''' Prefix for every service request except login. _login fills it, so it stays empty until a
    ''' login has run.
    ''' </summary>
    Private basepath As String

    Public ReadOnly Property Name As String Implements IMobilPos.Name
        Get
            Return "SYBENO"
        End Get
    End Property

    ''' <summary>
    ''' Sends a DELETE for the bill through _deleteApi, which is an Async Sub. This call returns
    ''' before the request finishes, and failures are only logged.
    ''' </summary>
    Public Sub Remove(value As PelnovanOrSybenoMobilDto) Implements IMobilPos.Remove
        _deleteApi("/adisyon?bill=" & value.Sybeno)
    End Sub

    ''' <summary>
    ''' Decides what to do with a bill's mobile-side payments before the cashier takes payment on
    ''' screen. It returns Devam when the screen already holds collections or the bill was never
    ''' sent, and Bos when the service lists nothing. It returns the FisiKapat result for the first
    ''' receipt the cashier confirms, and Red when no receipt is confirmed.
    ''' </summary>
    Public Function TahsilatKotrol(i As Long) As TahsilatCevap Implements IMobilPos.TahsilatKotrol
        If Pos_ekrani.Toplamlar.Tahsilatlar.Count > 0 Then Return TahsilatCevap.Devam
        ' AddAsync sets a positive ING_MOBIL_FIS_NO on an open row (KAPANDI = 0) only after a
        ' successful post.
        Dim ingMobilFisNo = Sabitler.DblLocal.GetInt("SELECT ING_MOBIL_FIS_NO FROM POS_GECICI WHERE ID = " & i & " AND KAPANDI = 0")
        If ingMobilFisNo <= 0 Then Return TahsilatCevap.Devam
        ' Rebuilds the mobile number from the id instead of reading the stored column; AddAsync
        ' produced both by the same subtraction.
        Dim gg = Sabitler.Conv.Clng_(i) - MobilFisNoSabiti
        Dim mufisNo = Sabitler.CInt_(gg)
        Dim url = "/adisyondurum?status=3&ids=" & mufisNo
        ' The async request runs on the thread pool, and Result below blocks the caller until it
        ' completes, so this method stays synchronous.
        Dim gorev = Task.Run(Async Function() Await _getApi(Of List(Of BillReq))(url))
        If gorev.IsFaulted AndAlso gorev.Exception IsNot Nothing Then Throw gorev.Exception
        Dim masalar = gorev.Result
        If masalar.ExNotEmptyList Then
            For Each masa As BillReq In masalar
                If masa.ReceiptsSerialized_.ExNotEmptyList = False Then Continue For
                For Each serialized As ReceiptsSerialized In masa.ReceiptsSerialized_
                    If serialized.PaymentList.ExNotEmptyList = False Then Continue For
                    ' Shows the payments and asks for confirmation; a refused receipt is skipped
                    ' and the next one is offered.
                    If Tahsilatlar(serialized) = False Then Continue For
                    Return FisiKapat(mufisNo, serialized, False)
                Next
            Next
        Else
            Return TahsilatCevap.Bos
        End If
        Return TahsilatCevap.Red
    End Function

    ''' <summary>
    ''' Builds tagged text for each payment for the confirmation dialog and returns the cashier's
    ''' answer. cc starts at 250, grows by 30 per payment, is capped at 600 and goes to SorSoru as
    ''' its last argument. Three payments give 340; twelve would give 610 and are cut to 600.
    ''' </summary>
    Private Function Tahsilatlar(i As ReceiptsSerialized) As Boolean
        Dim paymentList As New StringBuilder
        Dim cc = 250
        For Each pa As SybenoMobil.PaymentList In i.PaymentList
            cc += 30
            If pa.paymentType = SybenoMobil.PaymentType.CreditCard Then
                paymentList.Add("Kredi Kartı : <size=20>" & Sabitler.StringFormat(pa.Amount) & "</size>")
                paymentList.Add("<br>")
                ' Card and meal-voucher lines also show the bank id; the other types show only the
                ' amount.
                paymentList.Add("<size=10>BkmId : " & pa.BankBKMID & "</size>")
                paymentList.Add("<br>")
            ElseIf pa.paymentType = SybenoMobil.PaymentType.Cash Then
                paymentList.Add("Nakit : <size=20>" & Sabitler.StringFormat(pa.Amount) & "</size>")
                paymentList.Add("<br>")
            ElseIf pa.paymentType = SybenoMobil.PaymentType.Food Then
                paymentList.Add("Yemek Çeki : <size=20>" & Sabitler.StringFormat(pa.Amount) & "</size>")
                paymentList.Add("<br>")
                paymentList.Add("<size=10>BkmId : " & pa.BankBKMID & "</size>")
                paymentList.Add("<br>")
            ElseIf pa.paymentType = SybenoMobil.PaymentType.BackToOwner Then
                paymentList.Add("Açık hesap : <size=20>" & Sabitler.StringFormat(pa.Amount) & "</size>")
                paymentList.Add("<br>")
            ElseIf pa.paymentType = SybenoMobil.PaymentType.Transfer Then
                paymentList.Add("Banka Transferi : <size=20>" & Sabitler.StringFormat(pa.Amount) & "</size>")
                paymentList.Add("<br>")
            ElseIf pa.paymentType = SybenoMobil.PaymentType.Voucher Then
                paymentList.Add("Ödemesiz : <size=20>" & Sabitler.StringFormat(pa.Amount) & "</size>")
                paymentList.Add("<br>")
            ElseIf pa.paymentType = SybenoMobil.PaymentType.Points Then
                paymentList.Add("Puan : <size=20>" & Sabitler.StringFormat(pa.Amount) & "</size>")
                paymentList.Add("<br>")
            ElseIf pa.paymentType = SybenoMobil.PaymentType.Gift Then
                paymentList.Add("Hediye çeki : <size=20>" & Sabitler.StringFormat(pa.Amount) & "</size>")
                paymentList.Add("<br>")
            ElseIf pa.paymentType = SybenoMobil.PaymentType.Discount Then
                paymentList.Add("İkram : <size=20>" & Sabitler.StringFormat(pa.Amount) & "</size>")
                paymentList.Add("<br>")
            ElseIf pa.paymentType = SybenoMobil.PaymentType.ExpenseList Then
                paymentList.Add("Gider pusulası : <size=20>" & Sabitler.StringFormat(pa.Amount) & "</size>")
                paymentList.Add("<br>")
            Else
                ' Types not listed above are still shown under a generic label, so the dialog
                ' lists every payment of the receipt.
                paymentList.Add("Diğer : <size=20>" & Sabitler.StringFormat(pa.Amount) & "</size>")
                paymentList.Add("<br>")
            End If
        Next
        If cc > 600 Then cc = 600

        If Sabitler.SorSoru(paymentList.ToString, "<size=14>Mobil cihazdan yapılmış tahsilatı onaylıyormusunuz ?</size>", , , , True, "Tahsilatı işle", "HAYIR", cc) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Turns confirmed mobile payments into collections for bill fisId and saves them. i is the
    ''' mobile number, so the POS id is rebuilt by adding the offset. otomatik is True when Work
    ''' calls; then only an exact total closes the bill, and nothing is written otherwise. When
    ''' otomatik is False, a mismatch saves the payments as partial and refreshes the screen.
    ''' Returns Kabul only after a successful close and Devam in every other case.
    ''' </summary>
    Private Function FisiKapat(i As Integer, j As ReceiptsSerialized, otomatik As Boolean) As TahsilatCevap
        Dim toplamlar = New Toplamlar
        Dim fisId = i + MobilFisNoSabiti
        ' Only four payment types become collections: card, cash, meal voucher with a non-zero
        ' bank id, and open account when the screen's customer is not the default one. Other
        ' payments add nothing, so a receipt paid only in those ways leaves toplamlar empty and
        ' returns Devam.
        For Each pa As SybenoMobil.PaymentList In j.PaymentList
            Dim idAd As IdAdDto = Nothing
            If pa.paymentType = SybenoMobil.PaymentType.CreditCard Then
                idAd = UtilitiyMobilManage.getBankId(pa)
            ElseIf pa.paymentType = SybenoMobil.PaymentType.Cash Then
                ' Cash goes to the current user's till (Sabitler.KullaniciKasasi).
                idAd = New IdAdDto With {.Id = Sabitler.KullaniciKasasi, .Ad = Sabitler.SabitText.Nakit}
            ElseIf pa.paymentType = SybenoMobil.PaymentType.Food AndAlso pa.BankBKMID <> 0 Then
                idAd = UtilitiyMobilManage.getFoodId(pa)
            ElseIf pa.paymentType = SybenoMobil.PaymentType.BackToOwner AndAlso Pos_ekrani.Carii.Id <> Sabitler.VarsayilanCari Then
                idAd = New IdAdDto With {.Id = -1, .Ad = Sabitler.SabitText.Veresiye}
            End If

            If Not IsNothing(idAd) Then
                SetTahsilat(toplamlar, idAd, pa.Amount)
            End If
        Next

        If toplamlar.Tahsilatlar.Count > 0 Then
            Dim sqls As New ArrayList
            ' Fills sqls with the statements for the collected payments, keyed to fisId; db.Save
            ' below runs them.
            toplamlar.GetTahsilatIsSave(sqls, fisId)
            Using db = New LocalDataLayer
                ' Expected total: the collected amount less the customer discount, less payment
                ' discounts and gift vouchers.
                Dim genelToplam = toplamlar.Tutar - toplamlar.CariIndirimTutari - toplamlar.GetTahsilatIndirimiVeHediyecekiTotal
                ' Stored bill total; it is compared with genelToplam below to choose between a
                ' full close and a partial payment.
                Dim clc = db.GetDecimal("SELECT TUTAR FROM POS_GECICI WHERE ID = " & fisId)
                Dim ekranToplami = Pos_ekrani.Toplamlar.GenelToplamTahsilatIndirimli
                ' A higher screen total replaces the stored one only on manual confirmation;
                ' automatic closing relies on the stored total alone.
                If otomatik = False AndAlso ekranToplami > clc Then
                    clc = ekranToplami
                End If
                Dim efisTipi = 0
                Dim vergino = ""
                Dim adi = ""
                ' Invoice data counts only when an invoice exists and ticketType is 13. Then the
                ' tax number fills VERGI_NUMARASI and the invoice type sets FIS_TIPI: EFatura
                ' gives 1, EArsiv 3, NORMAL 4. Otherwise the row is closed with FIS_TIPI 0 and an
                ' empty name and tax number.
                If IsNothing(j.invoice) = False Then
                    If j.ticketType = 13 Then
                        adi = UtilitiyMobilManage.MusteriAdiVer(j.invoice.TCKN_VKN)
                        If j.invoice.invoiceType = InvoiceType.EFatura Then
                            efisTipi = 1
                        ElseIf j.invoice.invoiceType = InvoiceType.EArsiv Then
                            efisTipi = 3
                        ElseIf j.invoice.invoiceType = InvoiceType.NORMAL Then
                            efisTipi = 4
                        End If
                        vergino = j.invoice.TCKN_VKN
                    End If
                End If
                ' The bill is closed only when the confirmed payments equal the stored total
                ' exactly. Otherwise, unless otomatik, the payments are saved as a partial payment
                ' and the bill stays open (KAPANDI = 0), so polling keeps picking it up.
                If clc = genelToplam Then
                    ' Closes the row with KAPANDI = 1, the closing time, the PC, the Z and receipt
                    ' numbers and the invoice fields. Each text value has its single quotes
                    ' doubled so that a quote inside it cannot end the SQL literal.
                    db.AddFirstRunSql("UPDATE POS_GECICI Set ADISYON_GONDERILE_BILIR = 1  , MF='" & Replace(j.EkuNo, "'", "''") & "' , MUSTERI_AD ='" & Replace(adi, "'", "''") & "' , VERGI_NUMARASI='" & Replace(vergino, "'", "''") & "',  FIS_TIPI = " & efisTipi & ", PC_ID=" & Sabitler.PcId & ", KAPANIS_TARIHI=GETDATE(), KAPANDI = 1 ,KASA_Z=" & Sabitler.Conv.Clng_(j.zNo) & ",KASA_FIS=" & Sabitler.Conv.Clng_(j.receiptNo) & " WHERE ID=" & fisId)
                    ' Types 3 and 4 also need a document series number. The generated statement
                    ' carries the FOREGEN_KEY token, which is replaced with the bill id.
                    If efisTipi.In({3, 4}) Then
                        Dim Inststr As String
                        Dim ht As New Hashtable
                        Inststr = EfisBelgeNo.GetEfisSeriNo(ht, efisTipi, vergino)
                        If Inststr.ExNotEmpty Then
                            Inststr = Inststr.Replace("FOREGEN_KEY", fisId)
                            db.AddSql(Inststr)
                        End If
                    End If
                    db.Save(sqls, "SYBENO_MOBIL_KAPAT")
                    ' On a save error the method returns Devam before any screen refresh.
                    If db.KayitDurumu.Hatavarmi Then Return TahsilatCevap.Devam
                    UtilitiyMobilManage.EkranlariYenile()
                    Return TahsilatCevap.Kabul
                ElseIf Not otomatik Then
                    db.Save(sqls, "SYBENO_MOBIL_KAPAT")
                    If db.KayitDurumu.Hatavarmi Then Return TahsilatCevap.Devam
                    ' Partial payment: the row stays open, and the screen's totals are reloaded
                    ' from the saved collections for fisId and redrawn.
                    Pos_ekrani.Toplamlar.SetTahsilatToDataRefres(fisId)
                    Pos_ekrani.AltToplamAlGoster(True, True, 1, True)
                End If
            End Using
        End If
        Return TahsilatCevap.Devam
    End Function

    ''' <summary>
    ''' Wraps one payment as a Tahsilat with Alacak equal to the amount and Borc zero, in currency
    ''' Sabitler.DovizAdId at rate 1, flagged MobilKasa, and hands it to toplamlar.
    ''' </summary>
    Private Sub SetTahsilat(toplamlar As Toplamlar, idAd As IdAdDto, tutar As Decimal)
        Dim tahsilat As New Tahsilat With {.Id = 0, .KartId = idAd.Id, .Ad = idAd.Ad, .DovizAdAlacak = Sabitler.DovizAdId, .KurAlacak = 1D _
                                  , .DovizAdBorc = Sabitler.DovizAdId, .KurBorc = 1D,
                 .Alacak = tutar, .Borc = 0D, .Indirim = 0D, .MobilKasa = True}
        toplamlar.SetTahsilat = tahsilat
        toplamlar.Tutar = tutar
    End Sub

    ''' <summary>
    ''' Mobile numbers of this location's open bills that have been sent; Work polls exactly these.
    ''' </summary>
    Private Shared Function GetList() As List(Of Integer)
        Return DataDapper.GetList(Of Integer)("SELECT ING_MOBIL_FIS_NO FROM POS_GECICI WHERE LOKASYON= " & Sabitler.Lokasyon & " AND KAPANDI =0 AND ISNULL(ING_MOBIL_FIS_NO,0) > 0", False, 120, "LOCAL", False)
    End Function

    ''' <summary>
    ''' Lazy creates the single instance on first access to GetInstance. The constructor is private,
    ''' so _token, basepath and the bill-number fields are shared by every caller.
    ''' </summary>
    Private Shared ReadOnly Lazy As New Lazy(Of ManageSybenoMobil)(Function() New ManageSybenoMobil)
    Public Shared ReadOnly Property GetInstance As ManageSybenoMobil
        Get
            Return Lazy.Value
        End Get
    End Property
    Private Sub New()
    End Sub

#Region "Webservice"
    ''' <summary>
    ''' Session cookie for the service; empty means not logged in. Every request method logs in
    ''' first when it finds the token empty, and _getApi and _postApi clear it after a non-OK reply
    ''' so that the next call logs in again.
    ''' </summary>
    Private _token As String = String.Empty

    ''' <summary>
    ''' Stops the timer while Work runs and starts it again afterwards, so ticks cannot overlap
    ''' during a slow poll. Work catches its own exceptions, so the restart is always reached.
    ''' </summary>
    Private Async Sub Timmer_Tick(sender As Object, e As EventArgs)
        Dim timer = TryCast(sender, Timer)
        timer.Stop()
        Await Work(timer)
        timer.Start()
    End Sub

    ''' <summary>
    ''' Polls each sent, open bill and closes it automatically from its paid receipts. An exception
    ''' on any bill is logged and ends the whole pass; the remaining bills wait for the next tick.
    ''' </summary>
    Private Async Function Work(timer As Timer) As Task
        Try
            Dim masalar = GetList()
            If masalar.ExNotEmptyList = False Then Exit Try
            For Each masa As Integer In masalar

                ' Same status=3 query that TahsilatKotrol uses for a single bill.
                Dim url = "/adisyondurum?status=3&ids=" & masa
                Dim listadisyon = Await _getApi(Of List(Of BillReq))(url)
                If listadisyon.ExNotEmptyList Then
                    For Each adisyon In listadisyon
                        If adisyon.ReceiptsSerialized_.ExNotEmptyList = False Then Continue For
                        For Each serialized As ReceiptsSerialized In adisyon.ReceiptsSerialized_
                            If serialized.PaymentList.ExNotEmptyList = False Then Continue For
                            ' Automatic close: no confirmation dialog is shown and the return
                            ' value is ignored. Closing happens without the cashier; partial
                            ' payments are not saved on this path.
                            FisiKapat(masa, serialized, True)
                        Next
                    Next
                End If
            Next

        Catch ex As Exception
            Utility.Log.GetInstance.Log(ex.Message, "ManageSybenoMobilWork")
        End Try

    End Function

    ''' <summary>
    ''' Reads the credentials from Sabitler.LoginSybenoMobilInfo, stores basePath for later requests
    ''' and posts the login to its path. Returns False when no login info is set, when the login
    ''' request fails (after a message to the user), or on an exception.
    ''' </summary>
    Private Async Function _login() As Task(Of Boolean)
        Try
            If IsNothing(Sabitler.LoginSybenoMobilInfo) Then
                Return False
            End If

            Dim lginfo = New LoginDto With {.e = Sabitler.LoginSybenoMobilInfo.email, .p = Sabitler.LoginSybenoMobilInfo.password}
            basepath = Sabitler.LoginSybenoMobilInfo.basePath
            If Await _postApiLogin(Sabitler.LoginSybenoMobilInfo.path, lginfo) = False Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "Mobil pos bağlantısı kurulamadı")
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Utility.Log.GetInstance.Log(ex.Message, "ManageSybenoMobil_login")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Posts JSON to the full login URL. A non-OK reply is logged with its body. On OK, the first
    ''' Set-Cookie value is cut at its first ';' and a ';' is appended, so 'sid=abc; path=/' becomes
    ''' 'sid=abc;'. A reply without Set-Cookie makes GetValues throw inside the try, which is logged
    ''' and returns False.
    ''' </summary>
    Private Async Function _postApiLogin(url As String, obje As Object) As Task(Of Boolean)
        Dim mesaj As String = String.Empty
        Try
            Dim respons As HttpResponseMessage
            ' A Nothing object is sent as an empty body.
            Dim content As HttpContent = New StringContent(If(Not IsNothing(obje), Newtonsoft.Json.JsonConvert.SerializeObject(obje), ""), Encoding.UTF8)
            Using client = New HttpClient
                client.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))
                respons = Await client.PostAsync(url, content)
                mesaj = Await respons.Content.ReadAsStringAsync
                If respons.StatusCode <> HttpStatusCode.OK Then
                    Utility.Log.GetInstance.Log("ManageSybenoMobil:" & If(Not IsNothing(mesaj), mesaj, ""))
                    Return False
                End If
                _token = respons.Headers.GetValues("set-cookie").ElementAtOrDefault(0).Split(";"c)(0) & ";"
            End Using
            Return True
        Catch ex As Exception
            Utility.Log.GetInstance.Log(ex.Message, "ManageSybenoMobil_postApiLogin" & If(Not IsNothing(mesaj), mesaj, ""))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Posts JSON to basepath &amp; url with the stored cookie, logging in first when no token is
    ''' held. Only an OK reply counts as success; any other status clears the token and returns
    ''' False.
    ''' </summary>
    Private Async Function _postApi(url As String, obje As Object) As Task(Of Boolean)
        Dim mesaj As String = String.Empty
        Try
            If _token.ExEmpty Then
                If Await _login() = False Then
                    Return False
                End If
            End If
            Dim respons As HttpResponseMessage
            Dim content As HttpContent = New StringContent(If(Not IsNothing(obje), Newtonsoft.Json.JsonConvert.SerializeObject(obje), ""), Encoding.UTF8)
            ' Cookie handling is turned off on the handler because HttpClientHandler with
            ' UseCookies on ignores a manually set Cookie header.
            Dim httpClientHandler = New HttpClientHandler With {.UseCookies = False}
            Using Client = New HttpClient(httpClientHandler)
                Client.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("text/plain"))
                Client.DefaultRequestHeaders.Add("User-Agent", "pcpos")
                Client.DefaultRequestHeaders.Add("Cookie", String.Join(";", _token))
                respons = Await Client.PostAsync(basepath & url, content)
                If respons.StatusCode = HttpStatusCode.OK Then Return True
                mesaj = Await respons.Content.ReadAsStringAsync
                _token = String.Empty
                Return False
            End Using
        Catch ex As Exception
            Utility.Log.GetInstance.Log(ex.Message, "ManageSybenoMobil_postApi" & If(Not IsNothing(mesaj), mesaj, ""))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sends a DELETE with the stored cookie. It logs in first when no token is held, but goes on
    ''' even if that login fails. Non-OK replies are only logged, and the token is kept.
    ''' </summary>
    Private Async Sub _deleteApi(url As String)
        Dim mesaj As String = String.Empty
        Try
            If _token.ExEmpty Then
                Await _login()
            End If
            Dim respons As HttpResponseMessage
            Dim httpClientHandler = New HttpClientHandler With {.UseCookies = False}
            Using Client = New HttpClient(httpClientHandler)
                Client.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("text/plain"))
                Client.DefaultRequestHeaders.Add("User-Agent", "pcpos")
                Client.DefaultRequestHeaders.Add("Cookie", String.Join(";", _token))
                respons = Await Client.DeleteAsync(basepath & url)
                mesaj = Await respons.Content.ReadAsStringAsync
                If respons.StatusCode <> HttpStatusCode.OK Then
                    Utility.Log.GetInstance.Log("ManageSybenoMobil:" & If(Not IsNothing(mesaj), mesaj, ""))
                End If
            End Using
        Catch ex As Exception
            Utility.Log.GetInstance.Log(ex.Message, "ManageSybenoMobil_getApi" & If(Not IsNothing(mesaj), mesaj, ""))
        End Try
    End Sub

    ''' <summary>
    ''' GETs basepath &amp; url and deserializes an OK body into T. Any other status logs the body,
    ''' clears the token and returns Nothing, as does an exception, so callers get Nothing instead
    ''' of an error.
    ''' </summary>
    Private Async Function _getApi(Of T)(url As String) As Task(Of T)
        Dim mesaj As String = String.Empty
        Try
            If _token.ExEmpty Then
                Await _login()
            End If
            Dim respons As HttpResponseMessage
            Dim httpClientHandler = New HttpClientHandler With {.UseCookies = False}
            Using Client = New HttpClient(httpClientHandler)
                Client.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("text/plain"))
                Client.DefaultRequestHeaders.Add("User-Agent", "pcpos")
                Client.DefaultRequestHeaders.Add("Cookie", String.Join(";", _token))
                respons = Await Client.GetAsync(basepath & url)
                mesaj = Await respons.Content.ReadAsStringAsync
                If respons.StatusCode = HttpStatusCode.OK Then
                    Return Newtonsoft.Json.JsonConvert.DeserializeObject(Of T)(mesaj)
                End If
                Utility.Log.GetInstance.Log("ManageSybenoMobil:" & If(Not IsNothing(mesaj), mesaj, ""))
                _token = String.Empty
                Return Nothing
            End Using
        Catch ex As Exception
            Utility.Log.GetInstance.Log(ex.Message, "ManageSybenoMobil_getApi" & If(Not IsNothing(mesaj), mesaj, ""))
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Sends a stored bill to the mobile side and, on success, records its mobile number in
    ''' ING_MOBIL_FIS_NO so that TahsilatKotrol and Work pick it up. Nothing is sent when the bill
    ''' has neither a table nor a non-default customer. The steps match the screen-based AddAsync
    ''' below, but this version uses the bill's own lines and shows no message for the skipped case.
    ''' </summary>
    Public Async Function AddAsync(fis As YenidenHesapla) As Task Implements IMobilPos.AddAsync
        Dim cari = fis.Cari
        Dim masa = fis.MasaAdi.ExTrimSesliKarekter
        If masa.ExNotEmpty Then
            ' When a table name has a '/', its first two parts are swapped: 'A/B' becomes 'B/A'.
            ' With more parts the rest is dropped, so 'A/B/C' also becomes 'B/A'.
            Dim sp = Split(masa, "/")
            If sp.Length > 1 Then
                masa = sp(1) & "/" & sp(0)
            End If
        End If
        If cari.Id = Sabitler.VarsayilanCari AndAlso masa.ExEmpty Then
            Return
        End If
        Dim toplamlar = fis.Toplamlar
        FisNo = fis.Id
        ' The id minus MobilFisNoSabiti, converted to Integer, serves as both BillNr and BillId.
        MobilFisNo = Sabitler.Conv.CInt_(fis.Id - MobilFisNoSabiti)
        Dim BillInfo As New BillSummary With {
            .Detail = New BillDetail(),
            .BillNr = MobilFisNo,
            .BillId = MobilFisNo,
            .TableNr = masa
        }
        If cari.Id <> Sabitler.VarsayilanCari Then
            BillInfo.Title = cari.Ad
            BillInfo.Detail.InvoiceInfo = New InvoiceInfo With {.TaxNr = cari.VergiNumarasi}
        End If
        ' Amounts are sent as whole hundredths, so 12.50 becomes 1250.
        BillInfo.NetAmount = Sabitler.Conv.Clng_(toplamlar.GenelToplam * 100)
        BillInfo.TotalAmount = Sabitler.Conv.Clng_(toplamlar.Tutar * 100)
        BillInfo.Detail.Discounts = New List(Of Discount)

        BillInfo.Detail.TicketType = 1
        If toplamlar.CariIndirimTutari > 0 Then
            ' The customer discount goes as one entry with ItemIndex UShort.MaxValue and its
            ' amount in hundredths.
            BillInfo.Detail.Discounts.Add(New Discount With {.ItemIndex = UShort.MaxValue, .Type = "0", .Value = Sabitler.Conv.Clng_(toplamlar.CariIndirimTutari * 100)})
        End If
        BillInfo.Detail.SaleItems = New List(Of SaleItem)
        For Each itm In fis.Satirlar
            If itm.IkramOncesiFiyat > 0 Then Continue For
            Dim urunAdi = itm.Ad
            ' Convert.ToInt16 rounds to the nearest integer, with halves going to even. When that
            ' changes the quantity, the line is sent as one unit priced at the whole line amount,
            ' and the title carries quantity and unit price. For example, Miktar 1.5 and Tutar 30
            ' round to 2, so the title becomes '1.5 X 20 name' in the current culture's number
            ' format, with Quantity 1 and UnitAmount 3000.
            Dim qty As Short = Convert.ToInt16(itm.Miktar)
            If CDec(qty) <> itm.Miktar Then
                urunAdi = itm.Miktar & " X " & itm.Tutar / itm.Miktar & " " & itm.Ad
                qty = 1
            End If
            BolumDepartmanDegisim.GetInstance.SetDepartman(itm, fis.Masa, fis.Cari.Id)
            ' UnitAmount is the line amount per unit in hundredths, so Tutar 45 over Quantity 3
            ' gives 1500. TaxRate is KdvParekende times 100, as Int16.
            BillInfo.Detail.SaleItems.Add(New SaleItem With {.Barcode = itm.Barkod, .TaxRate = Convert.ToInt16(itm.KdvParekende * 100), .Title = urunAdi, .DepartmentId = Sabitler.CInt_(itm.Departman), .QuantityType = 1, .Quantity = qty, .UnitAmount = Sabitler.Conv.Clng_((itm.Tutar / qty) * 100)})
        Next
        ' A failed login ends the call without a further message; _login may already have shown
        ' its own.
        If _token.ExEmpty Then
            If Await _login() = False Then
                Return
            End If
        End If

        If Await _postApi("/adisyon", BillInfo) Then
            ' ING_MOBIL_FIS_NO is written only after an OK reply.
            Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET ING_MOBIL_FIS_NO = " & BillInfo.BillNr & " WHERE ID = " & fis.Id)
        Else
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "Adisyon kasaya gönderilemedi")
        End If
    End Function

    ''' <summary>
    ''' Screen-based variant that reads the customer, table and lines from Pos_ekrani. It warns the
    ''' cashier when neither a table nor a non-default customer is chosen. Unlike AddAsync(fis), it
    ''' also skips zero-amount lines and leaves FisNo unchanged.
    ''' </summary>
    Public Async Function AddAsync() As Task Implements IMobilPos.AddAsync
        Dim cari = Pos_ekrani.Carii
        Dim posFisNo = Pos_ekrani.Id
        Dim masa = Pos_ekrani.MasaSecBtn.Text.ExTrimSesliKarekter
        If masa.ExNotEmpty Then
            Dim sp = Split(masa, "/")
            If sp.Length > 1 Then
                masa = sp(1) & "/" & sp(0)
            End If
        End If
        If cari.Id = Sabitler.VarsayilanCari AndAlso masa.ExEmpty Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "Masa veya Cari seçilmediği için </br></br><size=18>Mobil kasaya gönderilmedi</size>")
            Return
        End If
        Dim toplamlar = Pos_ekrani.Toplamlar
        MobilFisNo = Sabitler.Conv.CInt_(Pos_ekrani.Id - MobilFisNoSabiti)
        Dim BillInfo As New BillSummary With {
            .Detail = New BillDetail(),
            .BillNr = MobilFisNo,
            .BillId = MobilFisNo,
            .TableNr = masa
        }
        If cari.Id <> Sabitler.VarsayilanCari Then
            BillInfo.Title = cari.Ad
            BillInfo.Detail.InvoiceInfo = New InvoiceInfo With {.TaxNr = cari.VergiNumarasi}
        End If
        BillInfo.NetAmount = Sabitler.Conv.Clng_(toplamlar.GenelToplam * 100)
        BillInfo.TotalAmount = Sabitler.Conv.Clng_(toplamlar.Tutar * 100)
        BillInfo.Detail.Discounts = New List(Of Discount)

        BillInfo.Detail.TicketType = 1
        If toplamlar.CariIndirimTutari > 0 Then
            BillInfo.Detail.Discounts.Add(New Discount With {.ItemIndex = UShort.MaxValue, .Type = "0", .Value = Sabitler.Conv.Clng_(toplamlar.CariIndirimTutari * 100)})
        End If
        BillInfo.Detail.SaleItems = New List(Of SaleItem)
        ' Each control in urunlerPanel is taken as a Satir. Fractional quantities follow the same
        ' rule as in AddAsync(fis).
        For Each itm As Satir In Pos_ekrani.urunlerPanel.Controls
            If itm.IkramOncesiFiyat > 0 Then Continue For
            If itm.Tutar = 0 Then Continue For
            Dim urunAdi = itm.Ad
            Dim qty As Short = Convert.ToInt16(itm.Miktar)
            If CDec(qty) <> itm.Miktar Then
                urunAdi = itm.Miktar & " X " & itm.Tutar / itm.Miktar & " " & itm.Ad
                qty = 1
            End If
            BolumDepartmanDegisim.GetInstance.SetDepartman(itm)
            BillInfo.Detail.SaleItems.Add(New SaleItem With {.Barcode = itm.Barkod, .TaxRate = Convert.ToInt16(itm.KdvParekende * 100), .Title = urunAdi, .DepartmentId = Sabitler.CInt_(itm.Departman), .QuantityType = 1, .Quantity = qty, .UnitAmount = Sabitler.Conv.Clng_((itm.Tutar / qty) * 100)})
        Next
        If _token.ExEmpty Then
            If Await _login() = False Then
                Return
            End If
        End If

        If Await _postApi("/adisyon", BillInfo) Then
            ' The row is keyed by posFisNo, captured before the awaits, so the update targets the
            ' bill that was sent even if the screen's bill changes meanwhile.
            Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET ING_MOBIL_FIS_NO = " & BillInfo.BillNr & " WHERE ID = " & posFisNo)
        Else
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "Adisyon kasaya gönderilemedi")
        End If
    End Function
#End Region

End Class
