' Wraps a cash register driver from CashRegisterFactory in a lazily created singleton. The driver
' is built from settings values when the singleton is first created and again on ReSetInfo. Print
' shows a waiting message, disables the POS screen and sends the document either to CancelReceipt
' or to PrintReceipt. PrintReceipt maps the document into a ReceiptModel and prints it on the
' device, then stores the returned document number. On success it turns the device's payments into
' collection rows and finishes the document on the POS screen. Failures go through HatayiGoster,
' which can delete stored collections, shows a dialog and logs; report and drawer methods pass
' straight through to the driver.
Imports CashRegister
Imports Extensions

Public Class GenericCashRegister

    ''' <summary>
    ''' Driver that every operation calls. It is assigned only in SetInfo, which the constructor
    ''' runs, so it is set before GetInstance returns.
    ''' </summary>
    Private _icashRegister As ICashRegister

    ''' <summary>
    ''' Lazy(Of T) built from a factory delegate uses thread-safe execution by default, so the
    ''' private constructor, and with it the first SetInfo, runs once on the first GetInstance.
    ''' </summary>
    Private Shared ReadOnly Lazy As New Lazy(Of GenericCashRegister)(Function() New GenericCashRegister())

    Public Shared ReadOnly Property GetInstance As GenericCashRegister
        Get
            Return Lazy.Value
        End Get
    End Property

    Private Sub New()
        SetInfo()
    End Sub

    Public Function ReSetInfo() As GenericCashRegister
        ' Calls the factory's Disposable before building a new driver from the current settings.
        ' It returns the same singleton so calls can be chained, as in
        ' GetInstance.ReSetInfo().Init().
        CashRegisterFactory.Disposable()
        Call SetInfo()
        Return Me
    End Function

    Private Sub SetInfo()
        ' The connection type follows Ip alone: an empty Ip gives Serial and any other value gives
        ' Ip. Port is passed as text and Marka is converted to its Markalar enum integer.
        Dim model As New CashRegisterModel With {
            .ConnectionType = If(Ip.ExEmpty, ConnectionTypes.Serial, ConnectionTypes.Ip),
            .Ip = Ip,
            .Port = Port.ToString,
            .SerialNumber = Serino,
            .AppFolder = Application.StartupPath,
            .LoginModel = New LoginModel(KasiyerId, KasiyerAd, KasiyerSifre, SuperSifre),
            .CashRegisterType = Marka.ExEnumInt(Of Markalar),
            .SingleLine = TekSatir,
            .HasBankApp = BankaUygulamasiYuklu,
            .HasFoodCardApp = YemekCekiUygulamasiYuklu,
            .CashRegisterLimit = FisLimiti,
            .PrintBarcode = BarkodYazdir
        }
        _icashRegister = CashRegisterFactory.Instance(model)
    End Sub

    ''' <summary>
    ''' A thrown exception becomes a failed Result carrying its message. The Finally block closes
    ''' the waiting message on both the normal path and the exception path.
    ''' </summary>
    Public Function Init() As Result(Of String)
        Try
            BekleyiciMessageOpen(Dil.Cevir("kasaileeslesiliyor", False))
            Return _icashRegister.Init()
        Catch ex As Exception
            HatayiGoster(ex.Message, Pos_ekrani.Id)
            Return New Result(Of String) With {
                .IsSuccess = False,
                .IsFail = True,
                .Message = ex.Message
            }
        Finally
            BekleyiciMessageClose()
        End Try
    End Function

    ''' <summary>
    ''' Finally runs even after a Return inside Try, so the screen is always re-enabled and the
    ''' message closed. belge.Iptal alone decides between cancelling and printing.
    ''' </summary>
    Public Function Print(belge As BelgeTipi) As Boolean
        Try
            BekleyiciMessageOpen(Dil.Cevir("kasayazdiriliyor", False))
            Pos_ekrani.Enabled = False
            If belge.Iptal Then Return CancelReceipt(belge)
            Return PrintReceipt(belge)
        Catch ex As Exception
            HatayiGoster(ex.Message, Pos_ekrani.Id)
            Return False
        Finally
            BekleyiciMessageClose()
            Pos_ekrani.Enabled = True
        End Try
    End Function

    Private Function PrintReceipt(ByVal belge As BelgeTipi) As Boolean
        ' Passes two callbacks to the receipt model: the bank-retry dialog and the question prompt
        ' that the driver can use during printing. DocumentID starts from the reference number
        ' currently on the screen.
        Dim receiptModel As New ReceiptModel(ReceiptType.Sale,
                                             Function() BankaYenidenDene(),
                                             Function(message As String, soru As Boolean) SoruCevap(message, soru)) With {
            .DocumentID = Pos_ekrani.RefnumberText
        }
        With receiptModel
            .ChangeWaitingMessage = Sub(message As String) GeciciMesaj(message)
        End With
        ' Lets the driver report a document number during printing. The number is shown and saved
        ' straight away, before the print call returns.
        receiptModel.ReceiptDocumentNumberSet = Sub(number As String) SetRefNumer(number)
        MapperPosSatirToCashRegister.MapBelge(belge, receiptModel, False, False)
        Try
            Dim result = _icashRegister.PrintReceipt(receiptModel)
            ' The number in DocumentID is stored whatever the outcome, and again in Catch, so a
            ' number the device assigned is kept even when printing fails.
            SetRefNumer(receiptModel.DocumentID)
            ' Success needs both Successful true and IsFail false. Anything else shows the
            ' driver's message and deletes this record's collections.
            If result.Successful AndAlso Not result.IsFail Then
                ' With no argument, GeciciMesaj shows the default finishing text. DoEvents lets
                ' the message repaint before the database work that follows.
                GeciciMesaj()
                Application.DoEvents()
                Return TahsilatariIsleFisiBitir(belge, receiptModel)
            Else
                HatayiGoster(result.Message, Pos_ekrani.Id)
            End If
        Catch ex As Exception
            SetRefNumer(receiptModel.DocumentID)
            HatayiGoster(ex.Message, Pos_ekrani.Id)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Empty ids are ignored, so a failed or number-less print never blanks an existing reference
    ''' number.
    ''' </summary>
    Private Sub SetRefNumer(ByVal documentID As String)
        If documentID.ExEmpty Then Exit Sub
        Pos_ekrani.RefnumberText = documentID
        SaveRefNumber(documentID)
    End Sub

    Private Shared Sub GeciciMesaj(Optional ByVal message As String = Nothing)
        BekleyiciMessageSetDescription(If(message.ExEmpty, "Kasa işlemi bitirdi / Dataya isleniyor", message))
    End Sub

    Private Sub SaveRefNumber(ByVal documentID As String)
        If documentID.ExEmpty Then Exit Sub
        ' Single quotes are doubled so the SQL literal stays closed; for example A'1 is written as
        ' 'A''1'.
        DblLocal.SaveRow("UPDATE POS_GECICI SET REFNUMBER_TEXT='" & documentID.Replace("'", "''") & "' WHERE ID =" & CStr(Pos_ekrani.Id), True)
    End Sub

    ''' <summary>
    ''' Only a positive posId deletes that record's collections. LoadSetting calls without one, so
    ''' its errors leave collections alone.
    ''' </summary>
    Private Sub HatayiGoster(ex As String, Optional posId As Long = 0)
        If posId > 0 Then Pos_ekrani.Toplamlar.DeleteToDataTahsilat(posId)
        Using bilgilendir = New BilgilendirFrm()
            bilgilendir.metinLabel.Text = ex
            bilgilendir.ShowDialog()
        End Using
        GetLog("GenericCashRegister").WriteError("Pos Id:" & CStr(posId) & vbCrLf & ex)
    End Sub

    Private Function TahsilatariIsleFisiBitir(ByVal belge As BelgeTipi, receiptModel As ReceiptModel) As Boolean
        Dim doc = receiptModel.DocumentID
        ' Marks the record as processed by the register and stores its reference, Z and receipt
        ' numbers. CInt_ falls back to 0, and a Nothing DocumentID concatenates as an empty
        ' string.
        DblLocal.SaveRow("UPDATE POS_GECICI SET KASA_LOG = 1 ,REFNUMBER_TEXT='" & If(doc Is Nothing, doc, doc.Replace("'", "''")) & "',KASA_Z=" & CStr(CInt_(receiptModel.ZNumber, 0)) & ",KASA_FIS=" & CStr(CInt_(receiptModel.ReceiptNumber, 0)) & " WHERE ID =" & Pos_ekrani.Id.ToString, True)

        If Not IsNothing(receiptModel.FinancialDocument) AndAlso Not IsNothing(receiptModel.FinancialDocument.InvoiceNo) Then
            belge.FisNumarasi = receiptModel.FinancialDocument.InvoiceNo
        End If

        Dim tahsilatlar As New List(Of Tahsilat)
        ' Mobile POS collections already on the screen are placed first, ahead of the payments
        ' from the device.
        Dim mobilTahsilatlar = Pos_ekrani.Toplamlar.MobilPosTahsilatlar()
        If mobilTahsilatlar.ExNotEmptyList Then
            tahsilatlar.AddRange(mobilTahsilatlar)
        End If

        ' A cashed food card replaces the whole payment list, so it is then the only device
        ' payment recorded.
        If Not IsNothing(receiptModel.CashedFooodCard) Then
            receiptModel.Payments = New List(Of PaymentItem) From {
                receiptModel.CashedFooodCard
            }
        End If

        If receiptModel.Payments.ExNotEmptyList Then
            ' The total collection discount goes onto the first matched payment row only, because
            ' each Case resets it. For example, a discount of 5 with cash 50 and bank 30 gives
            ' Indirim 5 on cash and 0 on bank. Unmatched payment types leave it for the next
            ' match.
            Dim indirim = Pos_ekrani.Toplamlar.ToplamTahsilatIndirimi
            For Each payment As PaymentItem In receiptModel.Payments
                Select Case payment.PaymentType
                    Case PaymentType.Cash
                        Dim nakit As New Tahsilat With {
                            .Id = 0,
                            .KartId = KullaniciKasasi,
                            .Ad = SabitText.Nakit,
                            .DovizAdAlacak = DovizAdId,
                            .DovizAdBorc = DovizAdId,
                            .KurAlacak = 1,
                            .KurBorc = 1,
                            .Alacak = payment.Amount,
                            .YerelBorc = 0,
                            .Borc = 0,
                            .Indirim = indirim
                        }
                        indirim = 0
                        tahsilatlar.Add(nakit)
                    Case PaymentType.Bank
                        ' The account is chosen in this order: the bank id looked up through
                        ' YazarKasaUtil, then the payment's reference, then the user's cash box
                        ' under the cash name.
                        Dim bankId = payment.BankId
                        Dim adIdBilgi As AdId = New AdId
                        If bankId > 0 Then
                            adIdBilgi = YazarKasaUtil.GetAQToId(bankId)
                        End If
                        Dim id As Long
                        Dim adIsim As String
                        If adIdBilgi.Id > 0 Then
                            id = adIdBilgi.Id : adIsim = adIdBilgi.Ad
                        ElseIf payment.ReferansName.ExNotEmpty Then
                            id = payment.ReferansId : adIsim = payment.ReferansName
                        Else
                            id = KullaniciKasasi : adIsim = SabitText.Nakit
                        End If

                        Dim banka As New Tahsilat With {
                            .Id = 0,
                            .KartId = id,
                            .Ad = adIsim,
                            .DovizAdAlacak = DovizAdId,
                            .KurAlacak = 1,
                            .KurBorc = 1,
                            .Alacak = payment.Amount,
                            .DovizAdBorc = DovizAdId,
                            .YerelBorc = 0,
                            .Borc = 0,
                            .Indirim = indirim
                        }
                        indirim = 0
                        tahsilatlar.Add(banka)
                    Case PaymentType.KrediKarti
                        Dim mobilpostutar = payment.Amount
                        Dim mobilpostId As Long = 0
                        Dim mobilPos = String.Empty
                        ' Picks the first screen credit card that is a mobile POS with exactly
                        ' this amount, turning line breaks in its name into spaces. Without a
                        ' match, the payment's reference is used. With neither, KartId is 0 and
                        ' the name is empty.
                        For Each m As TahsilatBilgi In Pos_ekrani.Toplamlar.Ozet.KrediKartlari
                            If IsMobilPos(m.Id) AndAlso m.Tutar = mobilpostutar Then
                                mobilpostId = m.Id
                                mobilPos = m.Ad.Trim.Replace(vbCrLf, " ")
                                Exit For
                            End If
                        Next

                        If mobilPos.ExEmpty AndAlso payment.ReferansName.ExNotEmpty Then
                            mobilpostId = payment.ReferansId
                            mobilPos = payment.ReferansName
                        End If

                        Dim mobilpos1 As New Tahsilat With {
                            .Id = 0,
                            .KartId = mobilpostId,
                            .Ad = mobilPos,
                            .DovizAdAlacak = DovizAdId,
                            .KurAlacak = 1,
                            .KurBorc = 1,
                            .Alacak = mobilpostutar,
                            .DovizAdBorc = DovizAdId,
                            .YerelBorc = 0,
                            .Borc = 0,
                            .Indirim = indirim
                        }
                        indirim = 0
                        tahsilatlar.Add(mobilpos1)
                    ' Both food card types post to the food card account shown in the screen
                    ' summary.
                    Case PaymentType.YemekCeki, PaymentType.EzcardYemekCeki
                        Dim yemekceki As New Tahsilat With {
                            .Id = 0,
                            .KartId = Pos_ekrani.Toplamlar.Ozet.YemekCeki.Id,
                            .Ad = Pos_ekrani.Toplamlar.Ozet.YemekCeki.Ad,
                            .DovizAdAlacak = DovizAdId,
                            .KurAlacak = 1,
                            .KurBorc = 1,
                            .Alacak = payment.Amount,
                            .DovizAdBorc = DovizAdId,
                            .YerelBorc = 0,
                            .Borc = 0,
                            .Indirim = indirim
                        }
                        indirim = 0
                        tahsilatlar.Add(yemekceki)
                    Case PaymentType.Voucher
                        ' Voucher payments are recorded under the credit-sale name with KartId -1.
                        Dim veresiye As New Tahsilat With {
                            .Id = 0,
                            .KartId = -1,
                            .Ad = SabitText.Veresiye,
                            .DovizAdAlacak = DovizAdId,
                            .KurAlacak = 1,
                            .KurBorc = 1,
                            .Alacak = payment.Amount,
                            .DovizAdBorc = DovizAdId,
                            .YerelBorc = 0,
                            .Borc = 0,
                            .Indirim = indirim
                        }
                        indirim = 0
                        tahsilatlar.Add(veresiye)
                End Select
            Next
        End If

        ' Existing collections for this record are deleted first. The rebuilt list is then
        ' assigned one row at a time through the SetTahsilat setter, so rows are not doubled.
        Pos_ekrani.Toplamlar.DeleteToDataTahsilat(Pos_ekrani.Id)

        For Each t In tahsilatlar
            Pos_ekrani.Toplamlar.SetTahsilat = t
        Next

        ' The local cash box is opened only when both drawer permissions are set; otherwise the
        ' driver opens the drawer and its result is not checked.
        If Sabitler.Yetki.Cekmece AndAlso Sabitler.Yetki.OncelikliCekmece Then
            CashBoxOpen()
        Else
            _icashRegister.CashDrawerOpen()
        End If

        ' For this brand, any receipt other than a department receipt is finished as a retail
        ' receipt.
        If Marka.Is507 AndAlso receiptModel.ReceiptType <> ReceiptType.Departmant Then
            belge.Tipi = BelgeTipi.Tip.PAREKEDE_FIS
        End If
        Return Pos_ekrani.YazarKasaBelgesiniBitir(belge, receiptModel.IsDepartman, receiptModel.FinancialDocument)
    End Function

    ''' <summary>
    ''' Builds a model with no callbacks and has no Try of its own. Exceptions reach Print's Catch
    ''' when called from there, and direct callers must handle them themselves.
    ''' </summary>
    Public Function CancelReceipt(ByVal belge As BelgeTipi) As Boolean
        Dim model As New ReceiptModel(ReceiptType.Sale, Nothing, Nothing)
        MapperPosSatirToCashRegister.MapBelge(belge, model, False, False)
        Dim result = _icashRegister.CancelReceipt(model)
        If result.Successful AndAlso Not result.IsFail Then Return True
        HatayiGoster(result.Message, Pos_ekrani.Id)
        Return False
    End Function

    ''' <summary>
    ''' A result that is not Successful and one with IsFail set both show the message and return
    ''' False. Only a clean result returns True.
    ''' </summary>
    Public Function LoadSetting() As Boolean
        Try
            Dim result = _icashRegister.LoadSetting(MapperPosSatirToCashRegister.MapSetting())
            If Not result.Successful Then
                HatayiGoster(result.Message)
            ElseIf result.IsFail Then
                HatayiGoster(result.Message)
            Else
                Return True
            End If
        Catch ex As Exception
            HatayiGoster(ex.Message)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' These pass-throughs show no waiting message or error dialog; the driver's Result is returned
    ''' unchanged.
    ''' </summary>
    Public Function CashDrawerOpen() As Result(Of String)
        Return _icashRegister.CashDrawerOpen()
    End Function

    Public Function XReport() As Result(Of String)
        Return _icashRegister.XReport()
    End Function

    Public Function ZReport() As Result(Of String)
        Return _icashRegister.ZReport()
    End Function

    Public Function ZEndReportcopy() As Result(Of String)
        Return _icashRegister.ZEndReportcopy()
    End Function

    Public Function ZReportDateBetween(startDate As Date, endDate As Date) As Result(Of String)
        Return _icashRegister.ZReportDateBetween(startDate, endDate)
    End Function

    Public Function ZReportNumberBetween(startDate As Integer, endDate As Integer) As Result(Of String)
        Return _icashRegister.ZReportNumberBetween(startDate, endDate)
    End Function

    Public Function BankReport() As Result(Of String)
        Return _icashRegister.BankReport()
    End Function

    ''' <summary>
    ''' Supplied to the receipt model as the retry callback. The value chosen in the dialog goes
    ''' back to the driver.
    ''' </summary>
    Public Function BankaYenidenDene() As BankErrorRefreshType
        Using banka = New SorBankaYeniden()
            banka.ShowDialog()
            Return banka.RefreshType
        End Using
    End Function

    ''' <summary>
    ''' The two prompts differ in the sixth SorSoru argument and the button texts: False with
    ''' Tamam/HAYIR for a notice, and True with EVET/HAYIR for a question.
    ''' </summary>
    Public Function SoruCevap(ByVal message As String, ByVal soru As Boolean) As Boolean
        If Not soru Then
            Return SorSoru(message, "D I K K A T ", "", False, False, False, "Tamam", "HAYIR", 0)
        Else
            Return SorSoru(message, "D I K K A T ", "", False, False, True, "EVET", "HAYIR", 0)
        End If
    End Function

End Class
