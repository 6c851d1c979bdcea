Imports CashRegister
Imports CashRegister.AzerNBA
Imports Extensions
Imports Newtonsoft.Json

''' <summary>
''' Singleton façade over one ICashRegister built by CashRegisterFactory from YazarKasaUtil
''' settings. The POS screen, Pos_ekrani, calls it to print, cancel and pay. It routes device
''' results into local POS_GECICI rows and payment records, and shows errors through HatayiGoster.
''' Most paths read Pos_ekrani.Id and Pos_ekrani.RefnumberText, so they act on the receipt currently
''' open on the screen.
''' </summary>
Public Class GenericCashRegister
    ''' <summary>
    ''' Built once in SetInfo and replaced only by ReSetInfo. Every public member forwards to it, so
    ''' settings changed after construction take effect only after ReSetInfo.
    ''' </summary>
    Private _icashRegister As ICashRegister

#Region "INIT"

    ''' <summary>
    ''' Lazy(Of T) with its default mode creates the instance once, even under concurrent first
    ''' access. The private constructor runs SetInfo on that first access of GetInstance.
    ''' </summary>
    Private Shared ReadOnly Lazy As New Lazy(Of GenericCashRegister)(Function() New GenericCashRegister)
    Public Shared ReadOnly Property GetInstance As GenericCashRegister
        Get
            Return Lazy.Value
        End Get
    End Property

    ''' <summary>
    ''' Set to True only after AzerNbaBaglantiKontrol has read and parsed the device status. The
    ''' connection-age warning is therefore shown at most once per instance.
    ''' </summary>
    Private getInfoAlindi As Boolean = False

    Private Sub New()
        SetInfo()
    End Sub

    ''' <summary>
    ''' Calls the factory's Disposable step before SetInfo, so the new CashRegisterFactory.Instance
    ''' call comes after it. Returns Me so a caller can chain, e.g. GetInstance.ReSetInfo().Init().
    ''' </summary>
    Public Function ReSetInfo() As GenericCashRegister
        CashRegisterFactory.Disposable()
        SetInfo()
        Return Me
    End Function

    Public Function GetInfo() As Result(Of String)
        Return _icashRegister.GetInfo()
    End Function

    Private Sub SetInfo()
        Dim model As New CashRegisterModel
        ' An empty Ip selects SerialPort and any non-empty Ip selects TcpIp. Port is still passed
        ' as text in both cases.
        model.ConnectionType = If(YazarKasaUtil.Ip.ExEmpty(), ConnectionTypes.SerialPort, ConnectionTypes.TcpIp)

        model.Ip = YazarKasaUtil.Ip
        model.BankIp = YazarKasaUtil.Mac
        model.Port = YazarKasaUtil.Port.ToString()
        model.SerialNumber = YazarKasaUtil.Serino
        model.SoftwareId = HuginSoftwareId()
        model.HardwareId = HuginHardwareId()
        ' Both flags are True only when the app setting equals "true" ignoring case. A missing key
        ' or any other value gives False.
        model.DiagEnabled = String.Equals(Configuration.ConfigurationManager.AppSettings("hugins1Diag"), "true", StringComparison.OrdinalIgnoreCase)
        model.MeasureEnabled = String.Equals(Configuration.ConfigurationManager.AppSettings("landedorOlcum"), "true", StringComparison.OrdinalIgnoreCase)
        model.AppFolder = Application.StartupPath

        model.LoginModel = New CashRegister.LoginModel(YazarKasaUtil.KasiyerId,
                                          YazarKasaUtil.KasiyerAd,
                                          YazarKasaUtil.KasiyerSifre,
                                          YazarKasaUtil.SuperSifre)
        ' Marka is turned into an integer by ExEnumInt and cast straight to CashRegisterType. The
        ' two enums must keep matching numeric values for the right device class to be chosen.
        model.CashRegisterType = CType(YazarKasaUtil.Marka.ExEnumInt(), CashRegisterType)
        model.SingleLine = YazarKasaUtil.TekSatir
        model.HasBankApp = YazarKasaUtil.BankaUygulamasiYuklu
        model.HasFoodCardApp = YazarKasaUtil.YemekCekiUygulamasiYuklu
        model.CashRegisterLimit = YazarKasaUtil.FisLimiti
        model.PrintBarcode = YazarKasaUtil.BarkodYazdir
        model.MM80 = YazarKasaUtil.DevamliDepartmanSat
        model.Model = YazarKasaUtil.CihazModel
        _icashRegister = CashRegisterFactory.Instance(model)
    End Sub

    Public Function Pair() As Result(Of String)
        ' Pairing is offered only by registers that also implement ICashRegisterPrivate. Others
        ' get a failed Result with a message instead of an exception.
        Dim pairAlabilen As ICashRegisterPrivate = TryCast(_icashRegister, ICashRegisterPrivate)
        If pairAlabilen Is Nothing Then
            Return Result(Of String).Fail("Bu kasa eşleştirme desteklemiyor")
        End If
        Return pairAlabilen._Pair()
    End Function

    ''' <summary>
    ''' Returns the trimmed "hugins1Dev" setting, or an empty string when the key is missing or only
    ''' whitespace.
    ''' </summary>
    Private Shared Function HuginSoftwareId() As String
        Dim softwareId = Configuration.ConfigurationManager.AppSettings("hugins1Dev")
        If Not String.IsNullOrWhiteSpace(softwareId) Then
            Return softwareId.Trim()
        End If
        Return ""
    End Function

    ''' <summary>
    ''' A non-blank "hugins1HardwareId" setting wins after trimming. Otherwise the local MAC address
    ''' is used, which may itself be empty.
    ''' </summary>
    Private Shared Function HuginHardwareId() As String
        Dim hardwareId = Configuration.ConfigurationManager.AppSettings("hugins1HardwareId")
        If Not String.IsNullOrWhiteSpace(hardwareId) Then
            Return hardwareId.Trim()
        End If
        Return GetLocalMacAddress()
    End Function

    ' Api server tarafinda x-hardware header'ini MAC formatinda bekliyor (or. 00:00:00:00:00:00).
    ' Bu nedenle herhangi bir hardwareId set yapilmazsa, fiziksel ag kartinin MAC'i ":" ayirici ile donduruluyor.
    Private Shared Function GetLocalMacAddress() As String
        ' Any exception while listing adapters yields an empty string, so construction never fails
        ' here.
        Try
            ' Sanal arayuzler bulunabiliyor.
            ' Bu nedenle Ethernet arayuzu tercih edilir, bulunamazsa ilk uygun arayuz kullanilir.
            Dim selected As System.Net.NetworkInformation.NetworkInterface = Nothing
            For Each nic In System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
                ' Operational olmayan arayuzleri gec.
                If nic.OperationalStatus <> Net.NetworkInformation.OperationalStatus.Up Then
                    Continue For
                End If

                Select Case nic.NetworkInterfaceType
                    Case Net.NetworkInformation.NetworkInterfaceType.Loopback
                        Continue For
                    Case Net.NetworkInformation.NetworkInterfaceType.Tunnel
                        Continue For
                End Select

                ' Only adapters that are Up, are not loopback or tunnel, and have a 6-byte
                ' physical address are candidates.
                Dim physical = nic.GetPhysicalAddress().GetAddressBytes()
                If physical Is Nothing OrElse physical.Length <> 6 Then
                    Continue For
                End If

                ' The first candidate is kept. Later ones replace it only by the rules below.
                If selected Is Nothing Then
                    selected = nic
                    Continue For
                End If

                ' An Ethernet adapter beats a non-Ethernet one. Between two of the same kind, the
                ' lower ordinal Id wins, so the choice does not depend on enumeration order.
                ' Example: a Wi-Fi adapter listed first is replaced by a later Ethernet adapter,
                ' and that one is replaced only by another Ethernet adapter with a smaller Id.
                Dim nicIsEthernet = nic.NetworkInterfaceType = Net.NetworkInformation.NetworkInterfaceType.Ethernet
                Dim selectedIsEthernet = selected.NetworkInterfaceType = Net.NetworkInformation.NetworkInterfaceType.Ethernet

                If nicIsEthernet AndAlso Not selectedIsEthernet Then
                    selected = nic
                ElseIf nicIsEthernet = selectedIsEthernet Then
                    If String.CompareOrdinal(nic.Id, selected.Id) < 0 Then
                        selected = nic
                    End If
                End If
            Next

            If selected Is Nothing Then
                Return ""
            End If

            ' Each byte is written as two uppercase hex digits, e.g. byte 10 becomes "0A", and the
            ' six parts are joined with ":".
            Dim bytes = selected.GetPhysicalAddress().GetAddressBytes()
            Dim parts(bytes.Length - 1) As String
            For i As Integer = 0 To bytes.Length - 1
                parts(i) = bytes(i).ToString("X2")
            Next
            Return String.Join(":", parts)
        Catch
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' The waiting message is closed in Finally on every path. An exception is shown to the user
    ''' and turned into a failed Result rather than rethrown.
    ''' </summary>
    Public Function Init() As Result(Of String)
        Try
            WaitingMessage.BekleyiciMessageOpen(Sabitler.Dil.Cevir("kasaileeslesiliyor", False))

            Return _icashRegister.Init()
        Catch ex As Exception
            ' HatayiGoster with the screen's Id also deletes that receipt's stored payments.
            HatayiGoster(ex.Message, Pos_ekrani.Id)
            Return New Result(Of String) With {
                                 .IsSuccess = False,
                                 .IsFail = True,
                                 .Message = ex.Message
                                 }
        Finally
            WaitingMessage.BekleyiciMessageClose()
        End Try
    End Function

    Public Sub KeyUnlock()
        _icashRegister.KeyUnlock()
    End Sub

#End Region

#Region "RECEIPT"

    ''' <summary>
    ''' Prints the temporary receipt posGecici straight to the device as one cash payment of its
    ''' grand total. It uses its own ReceiptModel wiring, not Pos_ekrani's current document.
    ''' </summary>
    Public Sub PirintCash(posGecici As Long)

        ' The local NAKIT_FIS_YAZILDI_MI procedure decides whether this receipt was already
        ' printed. If so, only a message appears, which keeps one sale from being fiscalised
        ' twice.
        If _fisOncedenKasayaYazildimi(posGecici) Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "Fiş daha önce kasaya yazılmıştır.", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            Exit Sub
        End If

        ' The cash payment is added to the recalculated totals in memory. Alacak equals
        ' GenelToplam, so no change is due.
        Dim fis = New YenidenHesapla(posGecici, False)
        Dim tahsilat As New Tahsilat
        tahsilat.Id = 0
        tahsilat.KartId = Sabitler.KullaniciKasasi
        tahsilat.Ad = "Nakit"
        tahsilat.DovizAdAlacak = 0
        tahsilat.KurAlacak = 1
        tahsilat.DovizAdBorc = 0
        tahsilat.KurBorc = 0
        tahsilat.TaksitSayisi = 0
        tahsilat.Kupon = 0
        tahsilat.Alacak = fis.Toplamlar.GenelToplam
        fis.Toplamlar.Tahsilatlar.Add(tahsilat)


        Dim masaAdi = fis.MasaAdi.ExTrimSesliKarekter()

        Dim cari = fis.Cari

        If masaAdi.ExNotEmpty() Then
            Dim masaIsimleri As String() = Split(masaAdi, "/")
            If masaIsimleri.Length > 1 Then
                masaAdi = masaIsimleri(1) & "/" & masaIsimleri(0)
            End If
        End If

        ' A receipt for the default customer with no table name is left unprinted and the method
        ' exits silently.
        If cari.Id = Sabitler.VarsayilanCari AndAlso masaAdi.ExEmpty() Then
            Exit Sub
        End If

        Dim belge As New BelgeTipi

        If cari.Id <> Sabitler.VarsayilanCari Then
            belge.Cari = cari.Id
            belge.VergiDairesi = cari.VergiDairesi
            belge.VergiNumarasi = cari.VergiNumarasi
            belge.Adres = cari.AdresString
            belge.MusteriAd = cari.Ad
        End If

        ' ReceiptDocumentNumberSet saves any number the device reports straight onto the posGecici
        ' row, not onto the screen's receipt.
        Dim receiptModel As New ReceiptModel(ReceiptType.SalesReceipt,
                                             Function(message) BankaYenidenDene(message),
                                             Function(message, soru) SoruCevap(message, soru)) With {
                                             .DocumentID = fis.RefnumberText,
                                             .PendingDocumentId = fis.RefnumberText,
                                             .ChangeWaitingMessage = Sub(message) GeciciMesaj(message),
                                             .AskChoice = Function(message, evet, hayir) SoruSecim(message, evet, hayir),
                                             .ReceiptDocumentNumberSet = Sub(number, url) SaveRefNumber(number, url, posGecici),
                                             .Roundding = Function(gelen) YuvarlaSatir(gelen)
                                             }

        MapperPosSatirToCashRegister.MapBelgeData(fis, belge, receiptModel, False)

        Try
            WaitingMessage.BekleyiciMessageOpen(Sabitler.Dil.Cevir("kasayazdiriliyor", False))


            Dim kasaResult = _icashRegister.PrintReceipt(receiptModel)
            ' Success needs Successful True and IsFail False together. Only then is the row marked
            ' KASA_LOG = 1 and given the Z number, receipt number and URL, with non-numeric values
            ' stored as 0 by CInt_.
            If kasaResult.Successful AndAlso kasaResult.IsFail = False Then

                DblLocal.SaveRow("UPDATE POS_GECICI SET " &
                                "KASA_LOG = 1 ," &
                                "REFNUMBER_TEXT='" & SqlMetni(receiptModel.DocumentID) & "'," &
                                "KASA_Z=" & CInt_(receiptModel.ZNumber, 0) & "," &
                                "KASA_FIS=" & CInt_(receiptModel.ReceiptNumber, 0) & "," &
                                "URL='" & SqlMetni(receiptModel.Url) & "' WHERE ID =" & posGecici, True)

                Application.DoEvents()
            Else
                ' Error number 9001 passes tahsilatiSil = False, so that receipt's payments are
                ' kept. Any other error deletes them.
                HatayiGoster(kasaResult.Message, posGecici, kasaResult.ErrorNumber <> 9001)
            End If


        Catch ex As Exception
            HatayiGoster(ex.Message, posGecici)
        Finally
            WaitingMessage.BekleyiciMessageClose()
        End Try

    End Sub

    ''' <summary>
    ''' True when the local procedure returns a row for this id. The query runs against the "LOCAL"
    ''' connection with a 120 timeout.
    ''' </summary>
    Private Function _fisOncedenKasayaYazildimi(id As Long) As Boolean
        Return DblLocal.Has("EXEC NAKIT_FIS_YAZILDI_MI @ID=" & id, False, 120, "LOCAL")
    End Function

    ''' <summary>
    ''' Entry point for the screen's document. Cancelled documents go to CancelReceipt and all
    ''' others to PrintReceipt. The POS screen stays disabled until Finally, which also closes the
    ''' waiting message even when the inner call returns early.
    ''' </summary>
    Public Function Print(ByVal belge As BelgeTipi) As Boolean

        Try
            WaitingMessage.BekleyiciMessageOpen(Sabitler.Dil.Cevir("kasayazdiriliyor", False))

            ' Runs before printing so an AzerNba device with a stale connection warns the user
            ' first. It does nothing for other brands or once already checked.
            AzerNbaBaglantiKontrol()

            Pos_ekrani.Enabled = False
            If belge.Iptal Then
                Return CancelReceipt(belge)
            End If
            Return PrintReceipt(belge)
        Catch ex As Exception
            HatayiGoster(ex.Message, Pos_ekrani.Id)
            Return False
        Finally
            WaitingMessage.BekleyiciMessageClose()
            Pos_ekrani.Enabled = True
        End Try
    End Function

    ''' <summary>
    ''' Only the OdeAl brand gets the extra UI handling: the active form is disabled, question and
    ''' message callbacks are wired, and a waiting message is shown. Other brands pass the model
    ''' straight to the device.
    ''' </summary>
    Public Function PrintPay(receiptModel As ReceiptModel) As Boolean

        Dim odeal = YazarKasaUtil.Marka = YazarKasaUtil.Markalar.OdeAl
        Dim aktifForm As Form = Nothing

        Try
            If odeal Then
                aktifForm = Form.ActiveForm
                If Not aktifForm Is Nothing Then
                    aktifForm.Enabled = False
                End If

                ' HoldUp and ChangeWaitingMessage are set here, so callers need not fill them for
                ' OdeAl.
                receiptModel.HoldUp = Function(message, soru) SoruCevap(message, soru)
                receiptModel.ChangeWaitingMessage = Sub(message) GeciciMesaj(message)

                WaitingMessage.BekleyiciMessageOpen(Sabitler.Dil.Cevir("kasayazdiriliyor", False))
            End If

            Dim receiptResult = _icashRegister.PrintPay(receiptModel)
            NativeMethods.BirikmisDokunuslariAt()
            If receiptResult.Successful AndAlso receiptResult.IsFail = False Then
                Return True
            End If
            HatayiGoster(receiptResult.Message, Pos_ekrani.Id)
        Catch ex As Exception
            NativeMethods.BirikmisDokunuslariAt()
            ' On an exception, whatever DocumentID and Url the model holds are still saved to the
            ' screen and database. A number produced before the failure is kept.
            SetRefNumer(receiptModel.DocumentID, receiptModel.Url)
            HatayiGoster(ex.Message, Pos_ekrani.Id)
        Finally
            If odeal Then
                WaitingMessage.BekleyiciMessageClose()
                ' The form may have been closed while the device call ran. It is re-enabled only
                ' if it still exists.
                If Not aktifForm Is Nothing AndAlso aktifForm.IsDisposed = False Then
                    aktifForm.Enabled = True
                End If
                NativeMethods.BirikmisDokunuslariAt()
            End If
        End Try
        Return False
    End Function

    ''' <summary>
    ''' bankaGunSonuDenendi is True only on the single retry after an AzerNba bank end-of-day step.
    ''' It stops a second retry loop.
    ''' </summary>
    Private Function PrintReceipt(ByVal belge As BelgeTipi, Optional bankaGunSonuDenendi As Boolean = False) As Boolean

        Dim documentID = Pos_ekrani.RefnumberText

        Dim receiptModel As ReceiptModel
        ' Unlike PirintCash, the model gets DblString and HasDb callbacks so the device layer can
        ' query the local database. Numbers reported mid-print go through SetRefNumer to the
        ' screen's receipt.
        receiptModel = New ReceiptModel(ReceiptType.SalesReceipt,
                                        Function(message) BankaYenidenDene(message),
                                        Function(message, soru) SoruCevap(message, soru)) With {
             .DocumentID = documentID,
             .ChangeWaitingMessage = Sub(message) GeciciMesaj(message),
             .AskChoice = Function(message, evet, hayir) SoruSecim(message, evet, hayir),
             .ReceiptDocumentNumberSet = Sub(number, url) SetRefNumer(number, url),
             .Roundding = Function(gelen) YuvarlaSatir(gelen),
             .DblString = Function(sql) DblStirng(sql),
             .HasDb = Function(sql) HasDb(sql)
             }

        MapperPosSatirToCashRegister.MapBelge(belge, receiptModel, False, False)

        ' AzerNba refuses an expense slip unless mapping already made it a Cancel. It returns
        ' False before any device call, and HatayiGoster deletes the screen's payments.
        If YazarKasaUtil.Marka = YazarKasaUtil.Markalar.AzerNba AndAlso belge.Tipi = BelgeTipi.Tip.GIDER_PUSULASI AndAlso receiptModel.ReceiptType <> ReceiptType.Cancel Then
            HatayiGoster("Bu ödəniş növü ilə qaytarma mümkün deyil; qaytarma edilmədi. Başqa ödəniş növü seçin.", Pos_ekrani.Id)
            Return False
        End If

        ' Marka Quadanex ise gider pusulası iade fiş olarak kesilsin.
        If YazarKasaUtil.Marka = YazarKasaUtil.Markalar.Quadanex AndAlso belge.Tipi = BelgeTipi.Tip.GIDER_PUSULASI Then
            ' Quadanex prints an expense slip as a cancel (return) receipt. AzerNba is checked first,
            ' so the two brand rules never interact.
            receiptModel.ReceiptType = ReceiptType.Cancel
        End If

        ' PosId is filled by MapBelge. The stored REFNUMBER_TEXT of that row tells the device
        ' about a document that may still be pending.
        receiptModel.PendingDocumentId = DblLocal.GetString("SELECT REFNUMBER_TEXT FROM POS_GECICI WHERE ID = " & receiptModel.PosId)

        Try
            Dim kasaResult = _icashRegister.PrintReceipt(receiptModel)
            ' Saved before checking success, so a document number returned with a failed print
            ' still reaches POS_GECICI.
            SetRefNumer(receiptModel.DocumentID, receiptModel.Url)
            If kasaResult.Successful AndAlso kasaResult.IsFail = False Then
                GeciciMesaj()
                Application.DoEvents()
                ' After a successful print, the payments and fiscal numbers are written locally
                ' and the screen document is closed. The method's result depends on that step.
                Return TahsilatariIsleFisiBitir(belge, receiptModel)
            End If
            ' AzerNba error 76 with IsFail is logged and printed as a bank error. It returns
            ' without HatayiGoster, so payments stay.
            If YazarKasaUtil.Marka = YazarKasaUtil.Markalar.AzerNba AndAlso kasaResult.IsFail AndAlso kasaResult.ErrorNumber = 76 Then
                BankaHata(kasaResult)
                Return False
            End If
            If YazarKasaUtil.Marka = YazarKasaUtil.Markalar.AzerNba AndAlso kasaResult.ErrorNumber = 9002 Then
                ' Trace: the first 9002 runs the bank end-of-day and calls PrintReceipt(belge,
                ' True). If that retry gets 9002 again, it lands here, shows the bank's message
                ' and stops.
                If bankaGunSonuDenendi Then
                    NativeMethods.BirikmisDokunuslariAt()
                    HatayiGoster("Bankın gün sonu hesabatı alındı, lakin bank qaytarmanı yenə rədd etdi: " & kasaResult.Message, Pos_ekrani.Id)
                    Return False
                End If

                Dim hata As String = Nothing
                ' On refusal or failure, hata carries the text shown to the user, and the payments
                ' are deleted by HatayiGoster's default.
                If AzerNbaBankaGunSonuAl(kasaResult.Message, hata) Then
                    Return PrintReceipt(belge, True)
                Else
                    HatayiGoster(hata, Pos_ekrani.Id)
                End If
            Else
                HatayiGoster(kasaResult.Message, Pos_ekrani.Id, kasaResult.ErrorNumber <> 9001)
            End If
        Catch ex As Exception
            SetRefNumer(receiptModel.DocumentID, receiptModel.Url)
            HatayiGoster(ex.Message, Pos_ekrani.Id)
        End Try
        Return False

    End Function

    ''' <summary>
    ''' Acts only for AzerNba. A non-null message is stored as an NBA row of type 'BH' for this PC
    ''' and printed through NbaBH.
    ''' </summary>
    Private Sub BankaHata(result As Result(Of String))
        If YazarKasaUtil.Marka <> YazarKasaUtil.Markalar.AzerNba Then
            Return
        End If

        If IsNothing(result.Message) = False Then
            DblLocal.SaveRow(
                "INSERT INTO NBA (PC_ID,TUR,VALUE) VALUES(" & Sabitler.PcId & ",'BH',N'" & SqlMetni(result.Message) & "')", True)
            FastreportClas.GetInstance.NbaBH(False)
        Else
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, result.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
        End If
    End Sub

    ''' Azerbaycan - Nba banka gün sonu alınır
    ''' Çünkü Nba da Gün sonu alınmadan iade olmuyor
    Private Function AzerNbaBankaGunSonuAl(bankaRetMetni As String, ByRef hata As String) As Boolean

        NativeMethods.BirikmisDokunuslariAt()

        ' An empty reply becomes "-". Whitespace runs collapse to one space, and text over 150
        ' characters is cut with "…". Example: a 200-character reply shows its first 150
        ' characters plus "…".
        Dim bankaYanit = If(bankaRetMetni.ExEmpty(), "-", bankaRetMetni)
        Dim bankaYanitKisa = System.Text.RegularExpressions.Regex.Replace(bankaYanit, "\s+", " ")
        If bankaYanitKisa.Length > 150 Then
            bankaYanitKisa = bankaYanitKisa.Substring(0, 150) & "…"
        End If

        ' The short reply fills the {0} slot of the question. The full, uncut reply is used in the
        ' error text when the user declines.
        If Not Sabitler.SorSoru(
                "Kartla ödənişin qaytarılması üçün əvvəlcə bankın gün sonu hesabatı alınmalıdır. " &
                "Sonra kart yenidən daxil edilməlidir. İndi alınsın?<br>Bankın cavabı: {0}", "D I K K A T ",
                bankaYanitKisa, False, False, True, "EVET", "HAYIR", 0, False) Then
            hata = "Kartla qaytarma edilmədi. Bankın cavabı: " & bankaYanit
            Return False
        End If

        ' This waiting message is not closed here. Print's Finally closes it after the retry or
        ' failure.
        WaitingMessage.BekleyiciMessageOpen("Bankın gün sonu hesabatı alınır, gözləyin...")
        Dim bankaResult As Result(Of String) = Nothing
        Try
            bankaResult = _icashRegister.BankReport()
        Catch ex As Exception
            hata = "Bankın gün sonu hesabatının nəticəsi alınmadı; kartla qaytarma edilmədi. " &
                   "Bir az sonra qaytarmanı təkrarlayın. Xəta: " & ex.Message
            Return False
        Finally
            NativeMethods.BirikmisDokunuslariAt()
        End Try
        ' A result that returns without Successful is a failure. The bank's message is appended
        ' only when it is non-empty.
        If bankaResult.Successful = False Then
            hata = "Bankın gün sonu hesabatı alına bilmədi; kartla qaytarma edilmədi." &
                   If(bankaResult.Message.ExEmpty(), "", " Bankın cavabı: " & bankaResult.Message)
            Return False
        End If

        ' The report text in Data is stored as an NBA row of type 'B' and printed by NbaB before
        ' the retry starts.
        DblLocal.SaveRow("INSERT INTO NBA (PC_ID,TUR,VALUE) VALUES(" & Sabitler.PcId & ",'B',N'" & SqlMetni(bankaResult.Data) & "')", True)

        FastreportClas.GetInstance.NbaB(False)

        WaitingMessage.BekleyiciMessageSetDescription("Hesabat alındı. Kartı yenidən daxil edin...")

        Return True
    End Function

    ''' <summary>
    ''' Handed to ReceiptModel.DblString so the device layer can read single values from the local
    ''' database.
    ''' </summary>
    Private Function DblStirng(sql As String) As String
        Return DblLocal.GetString(sql)
    End Function

    ''' <summary>
    ''' Handed to ReceiptModel.HasDb and checks against the "LOCAL" connection with a 120 timeout,
    ''' like _fisOncedenKasayaYazildimi.
    ''' </summary>
    Private Function HasDb(sql As String) As Boolean
        Return DblLocal.Has(sql, False, 120, "LOCAL")
    End Function

    ''' <summary>
    ''' Treats Nothing as empty and doubles single quotes for embedding in SQL literals, e.g. O'Neil
    ''' becomes O''Neil.
    ''' </summary>
    Private Shared Function SqlMetni(deger As String) As String
        Return If(deger, "").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Empty document numbers are ignored. Otherwise the number goes onto the screen and into the
    ''' screen receipt's row.
    ''' </summary>
    Private Sub SetRefNumer(documentID As String, url As String)
        If documentID.ExEmpty() Then
            Return
        End If
        Pos_ekrani.RefnumberText = documentID
        SaveRefNumber(documentID, url)
    End Sub

    ''' <summary>
    ''' With no message, a fixed text shows that the device has finished and data is being saved.
    ''' </summary>
    Private Shared Sub GeciciMesaj(Optional message As String = Nothing)
        WaitingMessage.BekleyiciMessageSetDescription(If(message.ExEmpty(), "Kasa işlemi bitirdi / Dataya isleniyor", message))
    End Sub

    Private Sub SaveRefNumber(documentID As String, url As String)
        SaveRefNumber(documentID, url, Pos_ekrani.Id)
    End Sub

    ''' <summary>
    ''' Empty numbers are skipped and a null url is stored as an empty string. The procedure call
    ''' includes this PC's PcId.
    ''' </summary>
    Private Sub SaveRefNumber(documentID As String, url As String, posGeciciId As Long)
        If documentID.ExEmpty() Then
            Return
        End If
        If IsNothing(url) Then url = ""
        DblLocal.SaveRow("EXEC SAVE_REF_NUMBER_TEXT @DOC='" & SqlMetni(documentID) & "' ,@URL='" & SqlMetni(url) & "' , @ID =" & posGeciciId & ",@PC=" & PcId, True)
        InposNumarasiniDigerFislerdenSil(documentID, posGeciciId)
    End Sub

    ''' <summary>
    ''' Inpos markasinda ayni belge numarasini diger fislerden siler.
    ''' </summary>
    Private Sub InposNumarasiniDigerFislerdenSil(documentID As String, posGeciciId As Long)
        ' Example: number "123" saved for row 5 clears "123" from row 4 of the same PC while row 4
        ' is not yet KASA_LOG = 1. Rows already logged to the register keep their numbers.
        If YazarKasaUtil.Marka <> YazarKasaUtil.Markalar.Inpos Then
            Return
        End If

        ' Terminalden donen deger yalnizca islem yapilan fise baglanmalidir.
        DblLocal.SaveRow("UPDATE POS_GECICI SET REFNUMBER_TEXT = '' " &
                         "WHERE REFNUMBER_TEXT = '" & SqlMetni(documentID) & "' " &
                         "AND ID <> " & posGeciciId & " " &
                         "AND PC_ID = " & Sabitler.PcId & " " &
                         "AND ISNULL(KASA_LOG, 0) <> 1", True)

        ' The screen is cleared only when it shows a different receipt that still holds the reused
        ' number.
        If Pos_ekrani.Id <> posGeciciId AndAlso
           Pos_ekrani.RefnumberText = documentID Then
            Pos_ekrani.RefnumberText = ""
        End If
    End Sub

    ''' <summary>
    ''' Yazarkasa işleminde oluşan hatayı ekranda gösterir ve loga yazar.
    ''' </summary>
    ''' <param name="ex">Hata Mesajı</param>
    ''' <param name="posId">Pos Geçici Id uygunsa</param>
    ''' <param name="tahsilatiSil">Pos geçici tahisilatı silinsin mi?</param>
    Private Sub HatayiGoster(ex As String, Optional posId As Long = 0, Optional ByVal tahsilatiSil As Boolean = True)

        ' Callers pass tahsilatiSil False only for error 9001. posId 0, as used by LoadSetting,
        ' never deletes payments.
        If posId > 0 AndAlso tahsilatiSil Then
            Pos_ekrani.Toplamlar.DeleteToDataTahsilat(posId)
        End If

        ' The exact message "Z_REPORT" opens the fiscal reports form instead of an error box.
        If ex = "Z_REPORT" Then
            Using mali = F_MALI_RAPORLARFORMU
                F_MALI_RAPORLARFORMU.ShowDialog()
            End Using
        Else
            Using hata = New BilgilendirFrm
                ' The device code InposInvalidCustomerId is shown as readable text about an
                ' invalid tax number.
                hata.metinLabel.Text = ex.Replace("InposInvalidCustomerId", "GEÇERSİZ VERGİ NUMARASI")
                hata.ShowDialog()
            End Using
        End If


        ' Every message is logged with its receipt Id, including the "Z_REPORT" case.
        Sabitler.GetLog("GenericCashRegister").WriteError("Pos Id:" & posId & vbNewLine & ex)
    End Sub

    Private Function TahsilatariIsleFisiBitir(belge As BelgeTipi, receiptModel As ReceiptModel) As Boolean

        ' With no payments from the device, nothing is saved and False is returned even though the
        ' print itself succeeded.
        If receiptModel.Payments.ExEmptyList() Then
            Return False
        End If

        Dim documentID = receiptModel.DocumentID
        Dim sortDocumentID = receiptModel.SortDocumentID

        ' Ozel notlari DB'ye isle.

        If receiptModel.Notes.ExNotEmptyList() Then
            ' Each note has the form "Prefix:value". Example: "Puan: 15" saves "15" as note type
            ' 18. Notes without ":" or with an empty value are skipped.
            For Each notMetni In receiptModel.Notes
                If notMetni.ExEmpty() OrElse Not notMetni.Contains(":") Then
                    Continue For
                End If
                Dim notHeader As String() = notMetni.Split(":"c)
                Dim notDeger = notHeader(1).Trim()
                Dim notTur As Integer = 0
                If notHeader.Length = 2 Then
                    If notHeader(0).StartsWith("Para") Then
                        notTur = 22
                    ElseIf notHeader(0).StartsWith("Çağrıno") Then
                        notTur = 21
                    ElseIf notHeader(0).StartsWith("Kupon") Then
                        notTur = 20
                    ElseIf notHeader(0).StartsWith("H.Çeki") Then
                        notTur = 19
                    ElseIf notHeader(0).StartsWith("Puan") Then
                        notTur = 18
                    Else
                        notTur = 0
                    End If
                End If
                If notTur > 0 AndAlso notDeger.ExNotEmpty() Then
                    Call (New Notlar).NewSave(receiptModel.PosId, notDeger, CType(notTur, Notlar.Tip))
                End If
            Next

        End If


        Dim bankaResponse = String.Empty
        If receiptModel.Response.ExEmpty = False Then
            bankaResponse = receiptModel.Response
        End If
        Dim bankaResponseBank = String.Empty
        If receiptModel.ResponseBank.ExEmpty = False Then
            bankaResponseBank = receiptModel.ResponseBank
        End If
        ' Marks the screen's receipt KASA_LOG = 1 and stores the bank responses, the short id in
        ' OMNI, the document number, and the Z and receipt numbers, with non-numeric values stored
        ' as 0.
        DblLocal.SaveRow("UPDATE POS_GECICI SET " &
                         "AZER = N'" & SqlMetni(bankaResponse) & "'," &
                         "AZER_BANK=N'" & SqlMetni(bankaResponseBank) & "', " &
                         "KASA_LOG = 1 ," &
                         "OMNI=N'" & SqlMetni(sortDocumentID) & "'," &
                         "REFNUMBER_TEXT='" & SqlMetni(documentID) & "'," &
                         "KASA_Z=" & CInt_(receiptModel.ZNumber, 0) & "," &
                         "KASA_FIS=" & CInt_(receiptModel.ReceiptNumber, 0) & " " &
                         "WHERE ID =" & Pos_ekrani.Id.ToString(), True)
        If Not IsNothing(receiptModel.FinancialDocument) AndAlso Not IsNothing(receiptModel.FinancialDocument.InvoiceNo) Then
            If receiptModel.ReceiptType = ReceiptType.Cancel Then
                ' For a cancel, the original receipt number is prefixed. Example: FisNumarasi
                ' "A12" and InvoiceNo "77" become "A12-77", which then replaces FisNumarasi.
                receiptModel.FinancialDocument.InvoiceNo = belge.FisNumarasi & "-" & receiptModel.FinancialDocument.InvoiceNo
            End If
            belge.FisNumarasi = receiptModel.FinancialDocument.InvoiceNo
        End If

        Dim tahsilatlar As New List(Of Tahsilat)
        ' Coupon payments already on the screen are kept ahead of the device's payments.
        Dim kuponlar = Pos_ekrani.Toplamlar.KuponTahsilatlar()
        If kuponlar.ExNotEmptyList() Then
            tahsilatlar.AddRange(kuponlar)
        End If

        ' Yemekçeki  tahsilat olarak kullanilmis ve paparaüstü verilmişse
        If IsNothing(receiptModel.CashedFooodCard) = False Then
            ' When a food card paid with change given, that single item replaces the whole device
            ' payment list.
            receiptModel.Payments = New List(Of PaymentItem) From {receiptModel.CashedFooodCard}
        End If

        ' The total payment discount goes on the first payment added and indirim is then zeroed.
        ' Example: discount 5 over cash then card gives 5 on cash and 0 on card.
        Dim indirim = Pos_ekrani.Toplamlar.ToplamTahsilatIndirimi

        For Each payment In receiptModel.Payments
            Select Case payment.PaymentType
                Case CashRegister.PaymentType.Cash
                    Dim tahsilat As New Tahsilat With {.Id = 0S,
                                                       .KartId = Sabitler.KullaniciKasasi,
                                                       .Ad = Sabitler.SabitText.Nakit,
                                                       .DovizAdAlacak = Sabitler.DovizAdId,
                                                       .DovizAdBorc = Sabitler.DovizAdId,
                                                       .KurAlacak = 1,
                                                       .KurBorc = 1,
                                                       .Alacak = payment.Amount,
                                                       .YerelBorc = 0,
                                                       .Borc = 0,
                                                       .Indirim = indirim}
                    indirim = 0
                    ' Change comes from ChangeAmount when positive. Otherwise a positive
                    ' GivenAmount is stored as ParaUstu.
                    If Not IsNothing(payment.ChangeAmount) AndAlso payment.ChangeAmount > 0 Then
                        tahsilat.ParaUstu = payment.ChangeAmount.Value
                    End If
                    If tahsilat.ParaUstu = 0 AndAlso payment.GivenAmount > 0 Then
                        tahsilat.ParaUstu = payment.GivenAmount
                    End If
                    tahsilatlar.Add(tahsilat)
                Case CashRegister.PaymentType.CreditCard

                    Dim bankaId As Integer = payment.BankId
                    Dim aq As New AdId()
                    If bankaId > 0 Then
                        aq = YazarKasaUtil.GetAQToId(bankaId)
                    End If
                    Dim id As Long
                    Dim ad As String

                    ' The card account comes from the bank mapping, then from the payment's own
                    ' reference. If neither exists, it falls back to the user's cash account.
                    If aq.Id > 0 Then
                        id = aq.Id
                        ad = aq.Ad
                    ElseIf payment.ReferansName.ExNotEmpty Then
                        id = payment.ReferansId
                        ad = payment.ReferansName
                    Else
                        id = Sabitler.KullaniciKasasi
                        ad = Sabitler.SabitText.Nakit
                    End If
                    Dim tahsilat As New Tahsilat With {.Id = 0S,
                                                       .KartId = id,
                                                       .Ad = ad,
                                                       .DovizAdAlacak = Sabitler.DovizAdId,
                                                       .KurAlacak = 1,
                                                       .KurBorc = 1,
                                                       .Alacak = payment.Amount,
                                                       .DovizAdBorc = Sabitler.DovizAdId,
                                                       .YerelBorc = 0,
                                                       .Borc = 0,
                                                       .Indirim = indirim}
                    indirim = 0
                    tahsilatlar.Add(tahsilat)

                Case CashRegister.PaymentType.CouponCard

                    Dim tutar = payment.Amount
                    Dim id As Long = 0
                    Dim ad As String = String.Empty


                    If ad.ExEmpty AndAlso payment.ReferansName.ExNotEmpty Then
                        id = payment.ReferansId
                        ad = payment.ReferansName
                    End If
                    Dim tahsilat As New Tahsilat With {.Id = 0S,
                                                       .KartId = id,
                                                       .Ad = ad,
                                                       .DovizAdAlacak = Sabitler.DovizAdId,
                                                       .KurAlacak = 1,
                                                       .KurBorc = 1,
                                                       .Alacak = tutar,
                                                       .DovizAdBorc = Sabitler.DovizAdId,
                                                       .YerelBorc = 0,
                                                       .Borc = 0,
                                                       .Indirim = indirim}
                    indirim = 0
                    tahsilatlar.Add(tahsilat)


                Case CashRegister.PaymentType.FoodCard

                    Dim tutar = payment.Amount
                    Dim id As Long = 0
                    Dim ad As String = String.Empty

                    Dim aq As AdId = Nothing

                    ' A food-card bank id is looked up in the food-card mapping. Without a match,
                    ' the payment reference and then the cash account are used.
                    If payment.BankId > 0 Then
                        aq = YazarKasaUtil.GetYemekCekiAQToId(payment.BankId)
                    End If

                    If Not IsNothing(aq) AndAlso aq.Id <> 0 Then
                        id = aq.Id
                        ad = aq.Ad
                    ElseIf ad.ExEmpty AndAlso payment.ReferansName.ExNotEmpty Then
                        id = payment.ReferansId
                        ad = payment.ReferansName
                    Else
                        id = Sabitler.KullaniciKasasi
                        ad = Sabitler.SabitText.Nakit
                    End If

                    Dim tahsilat As New Tahsilat With {.Id = 0S,
                                                       .KartId = id,
                                                       .Ad = ad,
                                                       .DovizAdAlacak = Sabitler.DovizAdId,
                                                       .KurAlacak = 1,
                                                       .KurBorc = 1,
                                                       .Alacak = tutar,
                                                       .DovizAdBorc = Sabitler.DovizAdId,
                                                       .YerelBorc = 0,
                                                       .Borc = 0,
                                                       .Indirim = indirim}
                    indirim = 0
                    tahsilatlar.Add(tahsilat)
                Case CashRegister.PaymentType.Uninvoiced, CashRegister.PaymentType.Invoiced
                    ' Invoiced and uninvoiced meal payments use the screen's food-check account.
                    ' If that is unset, YemekCekiCarisi supplies one, and failing that the cash
                    ' account is used.
                    Dim id As Long = Pos_ekrani.Toplamlar.Ozet.YemekCeki.Id
                    Dim ad As String = Pos_ekrani.Toplamlar.Ozet.YemekCeki.Ad
                    If id = 0 OrElse id.ExEmpty Then
                        Dim aq = 10
                        Dim idad = New IdAdDto
                        If aq > 0 Then
                            idad = DataDapper.GetValue(Of IdAdDto)("EXEC YemekCekiCarisi", False, 120, "LOCAL")
                        End If

                        If idad.Id > 0 Then
                            id = idad.Id
                            ad = idad.Ad
                        Else
                            id = Sabitler.KullaniciKasasi
                            ad = Sabitler.SabitText.Nakit
                        End If
                    End If
                    Dim tahsilat As New Tahsilat With {.Id = 0S,
                                                       .KartId = id,
                                                       .Ad = ad,
                                                       .DovizAdAlacak = Sabitler.DovizAdId,
                                                       .KurAlacak = 1,
                                                       .KurBorc = 1,
                                                       .Alacak = payment.Amount,
                                                       .DovizAdBorc = Sabitler.DovizAdId,
                                                       .YerelBorc = 0,
                                                       .Borc = 0,
                                                       .Indirim = indirim}
                    indirim = 0
                    tahsilatlar.Add(tahsilat)
                Case CashRegister.PaymentType.OpenAccount
                    ' Open-account sales are booked to card id -1 under the Veresiye label.
                    Dim tahsilat As New Tahsilat With {.Id = 0S,
                                                       .KartId = -1,
                                                       .Ad = Sabitler.SabitText.Veresiye,
                                                       .DovizAdAlacak = Sabitler.DovizAdId,
                                                       .KurAlacak = 1,
                                                       .KurBorc = 1,
                                                       .Alacak = payment.Amount,
                                                       .DovizAdBorc = Sabitler.DovizAdId,
                                                       .YerelBorc = 0,
                                                       .Borc = 0,
                                                       .Indirim = indirim}
                    indirim = 0
                    tahsilatlar.Add(tahsilat)
            End Select
        Next

        ' Stored payments are deleted before the rebuilt list is added, so each payment exists
        ' only once afterwards.
        Pos_ekrani.Toplamlar.DeleteToDataTahsilat(Pos_ekrani.Id)
        ' Silinen tahsilatlar geri yukleniyor

        For Each ntl In tahsilatlar
            Pos_ekrani.Toplamlar.SetTahsilat = ntl
        Next

        ' The drawer opens only with the Cekmece permission. OncelikliCekmece picks the local cash
        ' box over the device's drawer.
        If Sabitler.Yetki.Cekmece Then
            If Sabitler.Yetki.OncelikliCekmece = True Then
                Sabitler.CashBoxOpen()
            Else
                _icashRegister.CashDrawerOpen()
            End If
        End If

        ' On 507-type registers, non-cancel documents become retail receipts, and "$", "PRI:" and
        ' "€" are removed from the serial number.
        If YazarkasaMarkalariEctensions.Is507(YazarKasaUtil.Marka) Then
            If receiptModel.ReceiptType <> ReceiptType.Cancel Then
                belge.Tipi = BelgeTipi.Tip.PAREKEDE_FIS
            End If
            belge.SeriNo = belge.SeriNo.Replace("$", "").Replace("PRI:", "").Replace("€", "")
        End If

        ' The screen finalises the document with the device's department flag, financial document
        ' and close date. Its result is what Print returns.
        Return Pos_ekrani.YazarKasaBelgesiniBitir(belge, receiptModel.IsDepartman, receiptModel.FinancialDocument, receiptModel.CloseDate)
    End Function

    Public Function CancelReceipt(belge As BelgeTipi) As Boolean
        ' Built with no bank-retry or question callbacks, so prompts from the device during a
        ' cancel are wired only for OdeAl via HoldUp.
        Dim receiptModel As New ReceiptModel(ReceiptType.SalesReceipt, Nothing, Nothing)

        receiptModel.Roundding = Function(gelen) YuvarlaSatir(gelen)

        MapperPosSatirToCashRegister.MapBelge(belge, receiptModel, False, False)
        If YazarKasaUtil.Marka = YazarKasaUtil.Markalar.OdeAl Then
            ' For OdeAl, the stored REFNUMBER_TEXT of the mapped row is sent as the pending
            ' document id.
            receiptModel.PendingDocumentId = DblLocal.GetString("SELECT REFNUMBER_TEXT FROM POS_GECICI WHERE ID = " & receiptModel.PosId)
            receiptModel.HoldUp = Function(message, soru) SoruCevap(message, soru)
        End If
        ' No Try here. When called through Print, a device exception is caught and shown by Print.
        Dim kasaResult = _icashRegister.CancelReceipt(receiptModel)

        If kasaResult.Successful AndAlso kasaResult.IsFail = False Then
            Return True
        End If

        ' As elsewhere, error 9001 keeps the payments and other errors delete them.
        HatayiGoster(kasaResult.Message, Pos_ekrani.Id, kasaResult.ErrorNumber <> 9001)
        Return False


    End Function

    Public Function LoadSetting() As Boolean

        Try

            ' True only when the device accepts the mapped settings with Successful True and
            ' IsFail False. Every failure is shown without a receipt id.
            Dim kasaResult = _icashRegister.LoadSetting(MapperPosSatirToCashRegister.MapSetting())
            If kasaResult.Successful Then
                If kasaResult.IsFail Then
                    HatayiGoster(kasaResult.Message)
                Else
                    Return True
                End If
            Else
                HatayiGoster(kasaResult.Message)
            End If
        Catch ex As Exception
            HatayiGoster(ex.Message)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Sadece cekmeceyi acar
    ''' </summary>
    Public Function CashDrawerOpen() As Result(Of String)
        ' Opens the drawer through the device and does no permission check, unlike the path after
        ' a sale.
        Return _icashRegister.CashDrawerOpen()
    End Function

#End Region

#Region "X_RAPOR Z_RAPOR"

    Public Function XReport() As Result(Of String)
        Return _icashRegister.XReport()
    End Function

    Public Function ZReport() As Result(Of String)
        Return _icashRegister.ZReport()
    End Function

    Public Function ZEndReportcopy() As Result(Of String)
        Return _icashRegister.ZEndReportcopy()
    End Function

    Public Function ZReportDateBetween(startDate As Date, endDate As Date, Optional detayli As Boolean = False) As Result(Of String)
        ' The detayli flag reaches the device only if it implements IDetailedFiscalReport.
        ' Otherwise the plain range report is taken and detayli is ignored.
        Dim detayliic = TryCast(_icashRegister, IDetailedFiscalReport)

        If detayliic IsNot Nothing Then
            Return detayliic.ZReportDateBetween(startDate, endDate, detayli)
        Else
            Return _icashRegister.ZReportDateBetween(startDate, endDate)
        End If
    End Function

    Public Function ZReportNumberBetween(startDate As Integer, endDate As Integer, Optional detayli As Boolean = False) As Result(Of String)
        ' Same choice as the date range. The range here is of Z numbers, though the parameters are
        ' named as dates.
        Dim detayliic = TryCast(_icashRegister, IDetailedFiscalReport)

        If detayliic IsNot Nothing Then
            Return detayliic.ZReportNumberBetween(startDate, endDate, detayli)
        Else
            Return _icashRegister.ZReportNumberBetween(startDate, endDate)
        End If
    End Function

#End Region

#Region "BankReport"

    Public Function BankReport() As Result(Of String)
        Return _icashRegister.BankReport()
    End Function

    ''' <summary>
    ''' Callback for the device when the bank fails. The user's choice is returned as the refresh
    ''' type, and Cancel also clears the stored document number.
    ''' </summary>
    Public Function BankaYenidenDene(message As String) As BankErrorRefreshType
        Using karar = New SorBankaYeniden(message)
            karar.ShowDialog()
            If karar.RefreshType = BankErrorRefreshType.Cancel Then
                RemoveRefText()
            End If

            Return karar.RefreshType
        End Using
    End Function

    Private Sub RemoveRefText()
        ' Clears REFNUMBER_TEXT and URL both on screen and in the screen receipt's row.
        Pos_ekrani.RefnumberText = ""
        DblLocal.SaveRow("UPDATE POS_GECICI SET REFNUMBER_TEXT='' ,URL='' WHERE ID =" & Pos_ekrani.Id, True)
    End Sub

#End Region

#Region "SORU ALMA"

    Public Function SoruCevap(message As String, soru As Boolean) As Boolean
        ' SorSoru treats its text as a format template (see the {0} use in AzerNbaBankaGunSonuAl).
        ' Braces are doubled so braces in device text are not read as placeholders. soru False
        ' shows an "OK"-style box, and True shows yes/no.
        Dim mesaj = (If(message, "")).Replace("{", "{{").Replace("}", "}}")
        If soru = False Then
            Return Sabitler.SorSoru(mesaj, "D I K K A T ", "", False, False, False, "Tamam", "HAYIR", 0, False)
        End If
        Return Sabitler.SorSoru(mesaj, "D I K K A T ", "", False, False, True, "EVET", "HAYIR", 0, False)
    End Function

    Public Function SoruSecim(message As String, evetMetni As String, hayirMetni As String) As Boolean
        Dim mesaj = (If(message, "")).Replace("{", "{{").Replace("}", "}}")
        ' Same escaping as SoruCevap, with caller-given labels for the two buttons.
        Return Sabitler.SorSoru(mesaj, "D I K K A T ", "", False, False, True, evetMetni, hayirMetni, 0, False)
    End Function

#End Region

#Region "KASAYA NAKIT EKLE"

    Public Function CashIn(receipt As ReceiptModel) As Result(Of String)
        ' Passed straight to the device. The caller builds the receipt model and handles the
        ' Result.
        Return _icashRegister.CashIn(receipt)
    End Function

#End Region

#Region "KASADAN NAKIT CEKILIR"

    Public Function CashOut(receipt As ReceiptModel) As Result(Of String)
        Return _icashRegister.CashOut(receipt)
    End Function

#End Region

#Region "Kasa Kayit Duzenleme"

    Public Function CashEdit(receipt As ReceiptModel) As Result(Of String)
        Return _icashRegister.CashEdit(receipt)
    End Function

#End Region


    Private Sub AzerNbaBaglantiKontrol()
        Try

            ' Skipped for other brands or once the status has been read. A failed GetInfo leaves
            ' the flag False, so the next Print tries again.
            If getInfoAlindi OrElse YazarKasaUtil.Marka <> YazarKasaUtil.Markalar.AzerNba Then
                Return
            End If

            Dim kasaResult = _icashRegister.GetInfo()
            If kasaResult.Successful = False Then Return
            Dim kasaBilgi = JsonConvert.DeserializeObject(Of CashboxDeviceStatus)(kasaResult.Data)
            getInfoAlindi = True
            ' Whole days since the device was last online. Example: 3 days gives "3" in the
            ' warning, while a gap of 1 day or less shows nothing.
            Dim nbaBaglantiGun As Integer = CInt(DateDiff(DateInterval.Day, kasaBilgi.LastOnlineTime, DateTime.Now))

            If nbaBaglantiGun > 1 Then
                Using hata = New BilgilendirFrm
                    hata.metinLabel.Text = String.Format("Kassa cihazı {0} gün ərzində əlaqə kəsilib!", nbaBaglantiGun)
                    hata.ShowDialog()
                End Using

            End If

        Catch ex As Exception
            ' Any error here is only logged, so printing goes on even when the status cannot be
            ' read or parsed.
            Sabitler.GetLog("GenericCashRegister").WriteError("AzerNBA Bağlantı Kontrol Hatası: " & ex.Message)
        End Try

    End Sub

End Class
