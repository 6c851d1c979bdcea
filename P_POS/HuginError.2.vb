' Turns a fiscal device's pipe-separated reply into a HuginStatus and, when needed, shows its
' error and state text in a modal dialog. A single lazily built instance fills the shared code
' tables once from its constructor: Sabitler.S holds device states and Sabitler.H holds errors.
' Status then reads these tables to find a title and message for each code. After any dialog
' closes, some error codes make Status ask the HuginMain printer to clear its error.
Imports System.Linq
Imports Extensions

Public Class HuginError

	''' <summary>
	''' Lazy(Of T) in its default mode builds the instance on the first read of GetInstance and lets
	''' only one thread construct it, so the tables are filled once.
	''' </summary>
	Private Shared ReadOnly Lazy As New Lazy(Of HuginError)(Function() New HuginError())
	Public Shared ReadOnly Property GetInstance As HuginError
		Get
			Return Lazy.Value
		End Get
	End Property
	''' <summary>
	''' Private, so GetInstance is the only way to get an instance, and the tables are filled before
	''' Status can be called.
	''' </summary>
	Private Sub New()

		Doldur()

	End Sub

	''' <summary>
	''' Expects hata as "error|state|receiptNo". ekMesaj goes between the error and state lines of
	''' the dialog, yeniFis makes the state field be ignored, and mesajVer and acikBelgeKontrolu
	''' decide whether the dialog is shown.
	''' </summary>
	Public Function Status(hata As String, Optional ekMesaj As String = "", Optional yeniFis As Boolean = False, Optional acikBelgeKontrolu As Boolean = True, Optional mesajVer As Boolean = True) As HuginStatus

		Dim r As New HuginStatus()
		' Appending "|||" guarantees at least four fields, so durum(1) and durum(2) exist on short
		' or empty input. For example, "8|2|15" yields Errorr 8, Status 2 and FisNo 15, while "8"
		' yields 8, 0 and 0.
		Dim durum = Split(hata & "|||", "|")
		r.Errorr = Sabitler.CInt_(durum(0), 0)
		' State 1 and non-numeric values stay at 0, so ST_IDLE never reaches the result, and with
		' yeniFis the state is always 0.
		If Not yeniFis AndAlso IsNumeric(durum(1)) AndAlso Sabitler.CInt_(durum(1), 0) > 1 Then
			r.Status = Sabitler.CInt_(durum(1), 0)
		End If

		r.FisNo = Sabitler.CInt_(durum(2), 0)

		' With both codes at 0 no lookup or dialog happens, and the printer step below matches no
		' case.
		If r.Errorr > 0 OrElse r.Status > 0 Then

			Dim HataMesaji = String.Empty
			Dim DurumMesaj = String.Empty
			Dim BaslikTxt = String.Empty

			If Sabitler.H.Contains(r.Errorr) Then
				' Appending "=" keeps index 1 present when an entry has no "=". The text before
				' the first "=" is the title and the text up to the next "=" is the message. That
				' is why the tables write "=" inside a message as "~", which is restored here; for
				' example, entry 8's color~#00ff33 becomes color=#00ff33.
				Dim HDizi = Split(Sabitler.H(r.Errorr).ToString & "=", "=")
				HataMesaji = HDizi(1).ToString.Trim.Replace("~", "=")
				BaslikTxt = HDizi(0).ToString.Trim
			End If

			If Sabitler.S.Contains(r.Status) Then
				Dim SDizi = Split(Sabitler.S(r.Status).ToString & "=", "=")
				DurumMesaj = SDizi(1).ToString.Trim
				' A known state replaces the error title and is indented by two spaces.
				BaslikTxt = "  " & SDizi(0).ToString.Trim
			End If

			' Only the error text is stored in the result; the state text is used only in the
			' dialog.
			r.ErrorMessage = HataMesaji
			' Shown when a non-empty error text is allowed, or when there is no state text and
			' acikBelgeKontrolu is set. The second branch can show a dialog even with mesajVer
			' False, for example an error with state 0.
			If (mesajVer AndAlso HataMesaji.ExNotEmpty()) OrElse (Not DurumMesaj.ExNotEmpty() AndAlso acikBelgeKontrolu) Then

				Using frm As New BilgilendirFrm()

					' A blank title, from a code with no entry or an entry starting with "=",
					' leaves the form's own title in place.
					If Not String.IsNullOrWhiteSpace(BaslikTxt) Then
						frm.baslikLabel.Text = BaslikTxt
					End If
					frm.metinLabel.Text = HataMesaji & vbNewLine & ekMesaj & vbNewLine & DurumMesaj
					' ShowDialog blocks until the user closes the form, and Using disposes it
					' afterwards.
					frm.ShowDialog()

				End Using

			End If

		End If

		' Runs after any dialog has closed, whether or not one was shown. Each listed code asks
		' the printer to clear its error, and the Nothing check skips this when no printer object
		' exists.
		Select Case r.Errorr

			Case 7, 32, 35, 51, 134, 148

				If Not IsNothing(HuginMain.GetInstance.HPrinter) Then HuginMain.GetInstance.HPrinter.ClearError()

			' The no-paper message tells the user to touch the screen after loading paper, so
			' clearing only happens once that dialog is closed.
			Case 8  'kagıt yok

				If Not IsNothing(HuginMain.GetInstance.HPrinter) Then HuginMain.GetInstance.HPrinter.ClearError()

		End Select

		Return r

	End Function

	''' <summary>
	''' Fills the shared tables with "NAME=message" entries keyed by code. Each table is filled only
	''' while it is empty, so another call adds no duplicate keys. Codes absent from the tables,
	''' such as 10, give an empty title and message in Status.
	''' </summary>
	Private Sub Doldur()

		If Sabitler.S.Count = 0 Then

			Sabitler.S.Add(1, "ST_IDLE=ERC'NİN satış izni yok")
			Sabitler.S.Add(2, "ST_SELLING=Açık belge var")
			Sabitler.S.Add(3, "ST_SUBTOTAL=Alt toplam alındı")
			Sabitler.S.Add(4, "ST_PAYMENT=Ödeme bekliyor")
			Sabitler.S.Add(5, "ST_OPEN_SALE=Belge kapatılmayı bekliyor")
			Sabitler.S.Add(6, "ST_INFO_RCPT=Mali olmayan belge açık")
			Sabitler.S.Add(7, "ST_CUSTOM_RCPT=Mali olmayan belge modunda")
			Sabitler.S.Add(8, "ST_IN_SERVICE=Servis modunda")
			Sabitler.S.Add(9, "ST_SRV_REQUIRED=Servis gerekli")
			Sabitler.S.Add(10, "ST_LOGIN=Kasiyer girişi yapılmadı")
			Sabitler.S.Add(11, "ST_NONFISCAL=Mali olmaz")
			Sabitler.S.Add(12, "ST_ON_PWR_RCOVR=İşlem bekleyen belge var")
			Sabitler.S.Add(13, "ST_INVOICE=Fatura içinde")
			Sabitler.S.Add(14, "ST_CONFIRM_REQUIRED=Erc onay bekliyor")

		End If
		If Sabitler.H.Count = 0 Then

			Sabitler.H.Add(1, "ERR_DATA_CORRUPT=Eksik veri")
			' ERR_CRC has no message, so for code 2 the dialog opens only through the
			' no-state-text branch and shows only ekMesaj.
			Sabitler.H.Add(2, "ERR_CRC=")
			Sabitler.H.Add(3, "ERR_INVALID_STATE=Cihaz uygun durumda değil")
			Sabitler.H.Add(4, "ERR_INVALID_CMD=Bilinmeyen komut")
			Sabitler.H.Add(5, "ERR_INVALID_PRM=Bilinmeyen parametre")
			Sabitler.H.Add(6, "ERR_OPERATION_FAILED=İşlem başarısız")
			Sabitler.H.Add(7, "ERR_CLEAR_REQUIRED=Hata sonrası silme gerekiyor")
			Sabitler.H.Add(8, "ERR_NO_PAPER=Yazıcıda kağıt yok veya kapağı açık <br><b><color~#00ff33><size~24>Kasaya kağıt taktıktan sonra ekrana dokunun</size></color>")
			Sabitler.H.Add(9, "ERR_MATCH_ERROR=Cihaz işleşemedi / Yetkili servisi çağırmalısınız ")
			'------FM(Fiscal Moudule = Mali Modül)------
			Sabitler.H.Add(11, "ERR_FM_LOAD_ERROR=Mali bellek bilgisi alırken hata oluştu / Yetkili servisi çağırmalısınız")
			Sabitler.H.Add(12, "ERR_FM_REMOVED=Mali bellek bağlı değil / Yetkili servisi çağırmalısınız")
			Sabitler.H.Add(13, "ERR_FM_MISMATCH=Mali bellek uyumsuz / Yetkili servisi çağırmalısınız")
			Sabitler.H.Add(14, "ERR_NEW_FM=Mali hafızanın formatlanması gerkiyor / Yetkili servisi çağırmalısınız")
			Sabitler.H.Add(15, "ERR_FM_INIT=FM biçimlendirilirken hata oluştu / Yetkili servisi çağırmalısınız")
			Sabitler.H.Add(16, "ERR_FM_FISCALIZE=FM could Not fiscalize / Yetkili servisi çağırmalısınız")
			Sabitler.H.Add(17, "ERR_FM_DAILY_LIMIT=Günlük Z sınırı aşıldı")
			Sabitler.H.Add(18, "ERR_FM_FULL=FM dolu / Yetkili servisi çağırmalısınız")
			Sabitler.H.Add(19, "ERR_FM_FORMATTED=FM önce formatlanmalı / Yetkili servisi çağırmalısınız")
			Sabitler.H.Add(20, "ERR_FM_CLOSED=FM kapalı / Yetkili servisi çağırmalısınız")
			Sabitler.H.Add(21, "ERR_FM_INVALID=Bilinmeyen FM / Yetkili servisi çağırmalısınız")
			Sabitler.H.Add(22, "ERR_FM_SAM_CARD=SAM sertifika hatası / Yetkili servisi çağırmalısınız")
			' EJ(Gunluk_Jurnal)
			Sabitler.H.Add(31, "ERR_EJ_LOAD=EJ günlük bilgidi alınırken hata oluştu / Yetkili servisi çağırmalısınız")
			Sabitler.H.Add(32, "ERR_EJ_REMOVED=EJ silindi / Yetkili servisi çağırmalısınız")
			Sabitler.H.Add(33, "ERR_EJ_MISMATCH=Ej uyumsuzluğu / Yetkili servisi çağırmalısınız")
			Sabitler.H.Add(34, "ERR_EJ_OLD=Sadece eski EJ raporlar")
			Sabitler.H.Add(35, "ERR_NEW_EJ=Yeni EJ onay bekliyor / Yetkili servisi çağırmalısınız")
			Sabitler.H.Add(36, "ERR_EJ_ZREQUIRED=EJ değiştirilemedi Z raporu almanız bekleniyor")
			Sabitler.H.Add(37, "ERR_EJ_INIT=EJ başlatılamadı / Yetkili servisi çağırmalısınız")
			Sabitler.H.Add(38, "ERR_EJ_FULL=EJ dolu / Yetkili servisi çağırmalısınız")
			Sabitler.H.Add(39, "ERR_EJ_FORMATTED=Önce EJ formatlanmalı / Yetkili servisi çağırmalısınız")
			' RECEIPT(Fis)
			Sabitler.H.Add(51, "ERR_RCPT_TOTAL_LIMIT=Fiş limiti aşıldı")
			Sabitler.H.Add(52, "ERR_RCPT_SALE_COUNT=Satış sayısı aşıldı")
			Sabitler.H.Add(53, "ERR_INVALID_SALE=Geçersiz satış")
			Sabitler.H.Add(54, "ERR_INVALID_VOID=Bilinmeyen hata")
			Sabitler.H.Add(55, "ERR_INVALID_CORR=Geçersiz düzeltme işlemi")
			Sabitler.H.Add(56, "ERR_INVALID_ADJ=Geçersiz indirim veya ücret")
			Sabitler.H.Add(57, "ERR_INVALID_PAYMENT=Geçersiz ödeme")
			Sabitler.H.Add(58, "ERR_PAYMENT_LIMIT=Ödeme limiti aşıldı")
			Sabitler.H.Add(59, "ERR_DAILY_PLU_LIMIT=Günlük satış limiti aşıldı")
			' CONFIG(Düzeltme - Yapılandırma )
			Sabitler.H.Add(71, "ERR_VAT_NOT_DEFINED=Kdv oranı önceden tanımlanmamış")
			Sabitler.H.Add(72, "ERR_SECTION_NOT_DEFINED=Departman önceden tanımlanmamış")
			Sabitler.H.Add(73, "ERR_PLU_NOT_DEFINED=Ürün önceden tanımlanmamış")
			Sabitler.H.Add(74, "ERR_CREDIT_NOT_DEFINED=Kredi kartı bilgileri geçersiz veya eksik")
			Sabitler.H.Add(75, "ERR_CURRENCY_NOT_DEFINED=Döviz bilgileri geçersiz veya eksik")
			Sabitler.H.Add(76, "ERR_EJSEARCH_NO_RESULT=EJ da hiçbir kayıt bulunamadı")
			Sabitler.H.Add(77, "ERR_FMSEARCH_NO_RESULT=FM de kayıt bulunamadı")
			Sabitler.H.Add(78, "ERR_SUBCAT_NOT_DEFINED=Bilinmeyen alt katagori")
			Sabitler.H.Add(79, "ERR_FILESEARCH_NO_RESULT=Dosya aramasında herhangi bir sonuç bulunamadı")
			' CASHIER(Tahsildar)
			Sabitler.H.Add(91, "ERR_CASHIER_AUTH=Kasiyer yetkisi yetersiz")
			Sabitler.H.Add(92, "ERR_HAS_SALE=FPU satışa başlatı")
			Sabitler.H.Add(93, "ERR_HAS_RECEIPT=FPU fiş var Z raporu gerekli")
			Sabitler.H.Add(94, "ERR_NOT_ENOUGH_MONEY=Kasada yeterli para yok para üstünü kullanmayınız")
			Sabitler.H.Add(95, "ERR_DAILY_RCPT_COUNT=Günlük fiş limiti aşıldı")
			Sabitler.H.Add(96, "ERR_DAILY_TOTAL_LIMIT=Günlük toplam limiti aşıldı")
			Sabitler.H.Add(97, "ERR_ECR_NONFISCAL=ERC mali değil")
			' ARGUMENT(Bağımsız Değişken)
			Sabitler.H.Add(111, "ERR_LINE_LEN=Bilgi çok uzun")
			Sabitler.H.Add(112, "ERR_INVALID_VATRATE=Geçersiz kdv")
			Sabitler.H.Add(113, "ERR_INVALID_DEPTNO=Geçersiz departman")
			Sabitler.H.Add(114, "ERR_INVALID_PLUNO=Geçersiz ürün")
			Sabitler.H.Add(115, "ERR_INVALID_NAME=Geçersiz(Ürün, Deparman, KDV....)")
			Sabitler.H.Add(116, "ERR_INVALID_BARCODE= Geçersiz barkod")
			Sabitler.H.Add(117, "ERR_INVALID_OPTION=Geçersiz özellik")
			Sabitler.H.Add(119, "ERR_INVALID_QUANTITY=Geçersiz miktar")
			Sabitler.H.Add(120, "ERR_INVALID_AMOUNT=Geçersiz tutar")

			' BLOCKED(Engelli)
			Sabitler.H.Add(131, "ERR_BLK_COVER_OPEN=Cihaz kapağı açık / Yetkili servisi çağırmalısınız")
			Sabitler.H.Add(132, "ERR_BLK_FM_MESH=FM hasarlı / Yetkili servisi çağırmalısınız")
			Sabitler.H.Add(133, "ERR_BLK_HUB_MESH=HUB hasarlı / Yetkili servisi çağırmalısınız")
			Sabitler.H.Add(134, "ERR_BLK_Z_REQUIRED=Z raporu gerekiyor 24 saat sonra")
			Sabitler.H.Add(135, "ERR_BLK_EJ_INVALID=Geçersiz EJ / Kasayı yeniden başlatın")
			Sabitler.H.Add(136, "ERR_BLK_NOT\ _LOAD_CERTIFICATE=Sertifikalar yüklenemedi / Yetkili servisi çağırmalısınız")
			Sabitler.H.Add(137, "ERR_BLK_DT=tarih ve saat'i ayarla / Yetkili servisi çağırmalısınız")
			Sabitler.H.Add(138, "ERR_BLK_DAILY_FISCAL=Uyumsuz günlük FM / Yetkili servisi çağırmalısınız")
			Sabitler.H.Add(139, "ERR_BLK_DB=Database hatası / Yetkili servisi çağırmalısınız")
			Sabitler.H.Add(140, "ERR_BLK_LOG=Log hatası / Yetkili servisi çağırmalısınız")
			Sabitler.H.Add(141, "ERR_BLK_SRAM=SRAM hatası / Yetkili servisi çağırmalısınız")
			Sabitler.H.Add(142, "ERR_BLK_CERT_MISMATCH=Uyumsuz sertifika / Yetkili servisi çağırmalısınız")
			Sabitler.H.Add(143, "ERR_BLK_VERSION=Version hatalı / Yetkili servisi çağırmalısınız")
			Sabitler.H.Add(144, "ERR_BLK_DAILY_LOG_OVER=Günlük limit aşıldı")
			Sabitler.H.Add(145, "ERR_BLK_RESTART_ECR=Kasayı yeniden başlatın !!!!!!!!!")
			Sabitler.H.Add(146, "ERR_BLK_LOCK_SIGN_IN=Günlük şifre yanlış veya yetki aşımı")
			Sabitler.H.Add(148, "ERR_BLK_RETRY_TO_ CONNECT_RAD=GIB sunucusuna bağlanıladı tekrar deneyiniz")
			' EFT-POS
			Sabitler.H.Add(170, "ERR_EFT_NOT_CONNECT=EFT ' ye bağlanılamadı")
			Sabitler.H.Add(171, "ERR_EFT_INVALID_STATE=EFT-POS durumu bilinmiyor")
			Sabitler.H.Add(172, "ERR_EFT_INCORRECT_CARD=Bilinmeyen kredi kartı")
			Sabitler.H.Add(173, "ERR_EFT_DIFFERENT_AMOUNT=Farkı miktar desteklemior")
			Sabitler.H.Add(174, "ERR_EFT_NO_PROVISION=Provizyon alınamadı")
			Sabitler.H.Add(175, "ERR_EFT_UNSUPPORTED _INSTALLMENT=Desteklenmeyen taksit")
			Sabitler.H.Add(176, "ERR_EFT_VOID_FAIL=Ödeme geçersiz")

			' Codes 1000 and 1001 have no name before "=", so their dialog keeps the form's
			' default title unless a state title replaces it.
			Sabitler.H.Add(1000, "=Kasa bağlantısı yok ")
			Sabitler.H.Add(1001, "=Çözümlenmemi hata ")

		End If
	End Sub

End Class
