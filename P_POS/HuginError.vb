Imports Extensions.Extensions
''' <summary>
''' Singleton that splits the printer's pipe-separated reply and looks up texts for its error
''' and status codes. It can show those texts in BilgilendirFrm, and it clears the device error
''' for selected codes.
''' </summary>
Public Class HuginError

    ''' <summary>
    ''' Lazy(Of T) in its default thread-safe mode builds the single instance on the first use
    ''' of GetInstance, so Doldur runs once, at that moment.
    ''' </summary>
    Private Shared ReadOnly Lazy As Lazy(Of HuginError) = New Lazy(Of HuginError)(Function() New HuginError())
    Public Shared ReadOnly Property GetInstance As HuginError
        Get
            Return Lazy.Value
        End Get
    End Property

    ''' <summary>
    ''' Private, so instances come only through GetInstance; the code tables are filled before
    ''' Status can look anything up.
    ''' </summary>
    Private Sub New()
        Doldur()
    End Sub

    ''' <summary>
    ''' Status is also the implicit return variable, so Status.Status below is the result's own
    ''' property. hata is read as error|status|receipt number, and ekMesaj is placed between the
    ''' error and status texts in the dialog.
    ''' </summary>
    Public Function Status(ByVal hata As String, Optional ByVal ekMesaj As String = "", Optional ByVal yeniFis As Boolean = False, Optional ByVal acikBelgeKontrolu As Boolean = True, Optional ByVal mesajVer As Boolean = True) As HuginStatus
        Status = New HuginStatus
        ' Appending three pipes guarantees at least four parts, so indexes 0 to 2 exist even
        ' for a bare code: "8" becomes {"8","","",""}, giving Errorr from "8" and leaving
        ' Status at 0.
        Dim parcalar() As String = Split(hata & "|||", "|", ,
                                        CompareMethod.Binary)
        Status.Errorr = CInt_(parcalar(0), 0)
        ' With yeniFis set, the status part is ignored. Otherwise only numeric values above 1
        ' are kept, so status 0 or 1 leaves Status at 0 and cannot trigger the block below.
        If Not yeniFis Then
            If IsNumeric(parcalar(1)) Then
                If CInt_(parcalar(1), 0) > 1 Then
                    Status.Status = CInt_(parcalar(1), 0)
                End If
            End If
        End If
        Status.FisNo = CInt_(parcalar(2), 0)
        ' For a clean reply nothing is looked up or shown, and ErrorMessage stays Nothing.
        If Status.Errorr > 0 OrElse Status.Status > 0 Then
            Dim hMesaj As String = String.Empty
            Dim sMesaj As String = String.Empty
            Dim baslik = String.Empty
            If H.Contains(Status.Errorr) Then
                ' Each entry has the form NAME=text, and the extra = ensures paramT(1) exists
                ' even for an entry without one; NAME becomes the dialog title.
                Dim paramT() As String = Split(H(Status.Errorr).ToString & "=",
                                                "=", ,
                                                CompareMethod.Binary)
                ' Only the first two parts are read, so an error text cannot hold =; entries
                ' write ~ instead, as in code 8's markup, and it is turned back here. Code 2,
                ' and any code missing from H, yields an empty text.
                hMesaj = paramT(1).ToString.Trim.Replace("~", "=")
                baslik = paramT(0).ToString.Trim
            End If
            If S.Contains(Status.Status) Then
                Dim paramT() As String = Split(S(Status.Status).ToString & "=",
                                                "=", ,
                                                CompareMethod.Binary)
                sMesaj = paramT(1).ToString.Trim
                ' A known status overrides the error's title and gets two leading spaces;
                ' status texts get no ~ replacement.
                baslik = "  " & paramT(0).ToString.Trim
            End If
            ' Only the error text is returned, and the status text goes to the dialog alone.
            Status.ErrorMessage = hMesaj

            ' The dialog appears when mesajVer is set and there is error text, or when no
            ' status text was found and acikBelgeKontrolu is set. Example: "0|2|0" finds "Açık
            ' belge var" and shows nothing, while "3|0|0" with mesajVer False still shows the
            ' error because sMesaj is empty.
            If (mesajVer AndAlso hMesaj.ExNotEmpty) OrElse (Not sMesaj.ExNotEmpty AndAlso acikBelgeKontrolu) Then
                ' ShowDialog blocks until the cashier closes the form and Using then disposes
                ' it, so the code below runs only after the dialog is gone.
                Using frm As New BilgilendirFrm
                    If Not String.IsNullOrWhiteSpace(baslik) Then
                        frm.baslikLabel.Text = baslik
                    End If
                    ' Three lines in a fixed order: error text, ekMesaj, status text. Empty
                    ' parts still leave their line breaks.
                    frm.metinLabel.Text = hMesaj & vbNewLine & ekMesaj & vbNewLine & sMesaj
                    frm.ShowDialog()
                End Using
            End If
        End If
        ' Runs for every reply, whether or not a dialog was shown or mesajVer was set;
        ' ClearError is skipped when HuginMain has no HPrinter.
        Select Case Status.Errorr
            Case 7, 32, 35, 51, 134, 148
                If Not IsNothing(HuginMain.GetInstance.HPrinter) Then HuginMain.GetInstance.HPrinter.ClearError()

            ' For code 8 the dialog text asks the cashier to load paper and touch the screen,
            ' so when that dialog is shown, the error is cleared only after it closes.
            Case 8
                If Not IsNothing(HuginMain.GetInstance.HPrinter) Then HuginMain.GetInstance.HPrinter.ClearError() ' Hata giderildikten sonra comword siliyoruz.
        End Select
    End Function

    ''' <summary>
    ''' Fills S with status texts and H with error texts, each as NAME=text keyed by the device
    ''' code. Each table is filled only while empty, so a repeated call leaves existing entries
    ''' unchanged.
    ''' </summary>
    Private Sub Doldur()

        If S.Count = 0 Then
            S.Add(1, "ST_IDLE=ERC'NİN satış izni yok")
            S.Add(2, "ST_SELLING=Açık belge var")
            S.Add(3, "ST_SUBTOTAL=Alt toplam alındı")
            S.Add(4, "ST_PAYMENT=Ödeme bekliyor")
            S.Add(5, "ST_OPEN_SALE=Belge kapatılmayı bekliyor")
            S.Add(6, "ST_INFO_RCPT=Mali olmayan belge açık")
            S.Add(7, "ST_CUSTOM_RCPT=Mali olmayan belge modunda")
            S.Add(8, "ST_IN_SERVICE=Servis modunda")
            S.Add(9, "ST_SRV_REQUIRED=Servis gerekli")
            S.Add(10, "ST_LOGIN=Kasiyer girişi yapılmadı")
            S.Add(11, "ST_NONFISCAL=Mali olmaz")
            S.Add(12, "ST_ON_PWR_RCOVR=İşlem bekleyen belge var")
            S.Add(13, "ST_INVOICE=Fatura içinde")
            S.Add(14, "ST_CONFIRM_REQUIRED=Erc onay bekliyor")
        End If

        ' Keys are not contiguous, so an error code with no entry still reaches Status but
        ' yields no text or title.
        If H.Count = 0 Then
            H.Add(1, "ERR_DATA_CORRUPT=Eksik veri")
            H.Add(2, "ERR_CRC=")
            H.Add(3, "ERR_INVALID_STATE=Cihaz uygun durumda değil")
            H.Add(4, "ERR_INVALID_CMD=Bilinmeyen komut")
            H.Add(5, "ERR_INVALID_PRM=Bilinmeyen parametre")
            H.Add(6, "ERR_OPERATION_FAILED=İşlem başarısız")
            H.Add(7, "ERR_CLEAR_REQUIRED=Hata sonrası silme gerekiyor")
            ' The ~ signs stand in for = inside the markup and are turned back by Status, so
            ' the form receives color=#00ff33 and size=24.
            H.Add(8, "ERR_NO_PAPER=Yazıcıda kağıt yok veya kapağı açık <br><b><color~#00ff33><size~24>Kasaya kağıt taktıktan sonra ekrana dokunun</size></color>")
            H.Add(9, "ERR_MATCH_ERROR=Cihaz işleşemedi / Yetkili servisi çağırmalısınız ")
            H.Add(11, "ERR_FM_LOAD_ERROR=Mali bellek bilgisi alırken hata oluştu / Yetkili servisi çağırmalısınız")
            H.Add(12, "ERR_FM_REMOVED=Mali bellek bağlı değil / Yetkili servisi çağırmalısınız")
            H.Add(13, "ERR_FM_MISMATCH=Mali bellek uyumsuz / Yetkili servisi çağırmalısınız")
            H.Add(14, "ERR_NEW_FM=Mali hafızanın formatlanması gerkiyor / Yetkili servisi çağırmalısınız")
            H.Add(15, "ERR_FM_INIT=FM biçimlendirilirken hata oluştu / Yetkili servisi çağırmalısınız")
            H.Add(16, "ERR_FM_FISCALIZE=FM could Not fiscalize / Yetkili servisi çağırmalısınız")
            H.Add(17, "ERR_FM_DAILY_LIMIT=Günlük Z sınırı aşıldı")
            H.Add(18, "ERR_FM_FULL=FM dolu / Yetkili servisi çağırmalısınız")
            H.Add(19, "ERR_FM_FORMATTED=FM önce formatlanmalı / Yetkili servisi çağırmalısınız")
            H.Add(20, "ERR_FM_CLOSED=FM kapalı / Yetkili servisi çağırmalısınız")
            H.Add(21, "ERR_FM_INVALID=Bilinmeyen FM / Yetkili servisi çağırmalısınız")
            H.Add(22, "ERR_FM_SAM_CARD=SAM sertifika hatası / Yetkili servisi çağırmalısınız")
            H.Add(31, "ERR_EJ_LOAD=EJ günlük bilgidi alınırken hata oluştu / Yetkili servisi çağırmalısınız")
            H.Add(32, "ERR_EJ_REMOVED=EJ silindi / Yetkili servisi çağırmalısınız")
            H.Add(33, "ERR_EJ_MISMATCH=Ej uyumsuzluğu / Yetkili servisi çağırmalısınız")
            H.Add(34, "ERR_EJ_OLD=Sadece eski EJ raporlar")
            H.Add(35, "ERR_NEW_EJ=Yeni EJ onay bekliyor / Yetkili servisi çağırmalısınız")
            H.Add(36, "ERR_EJ_ZREQUIRED=EJ değiştirilemedi Z raporu almanız bekleniyor")
            H.Add(37, "ERR_EJ_INIT=EJ başlatılamadı / Yetkili servisi çağırmalısınız")
            H.Add(38, "ERR_EJ_FULL=EJ dolu / Yetkili servisi çağırmalısınız")
            H.Add(39, "ERR_EJ_FORMATTED=Önce EJ formatlanmalı / Yetkili servisi çağırmalısınız")
            H.Add(51, "ERR_RCPT_TOTAL_LIMIT=Fiş limiti aşıldı")
            H.Add(52, "ERR_RCPT_SALE_COUNT=Satış sayısı aşıldı")
            H.Add(53, "ERR_INVALID_SALE=Geçersiz satış")
            H.Add(54, "ERR_INVALID_VOID=Bilinmeyen hata")
            H.Add(55, "ERR_INVALID_CORR=Geçersiz düzeltme işlemi")
            H.Add(56, "ERR_INVALID_ADJ=Geçersiz indirim veya ücret")
            H.Add(57, "ERR_INVALID_PAYMENT=Geçersiz ödeme")
            H.Add(58, "ERR_PAYMENT_LIMIT=Ödeme limiti aşıldı")
            H.Add(59, "ERR_DAILY_PLU_LIMIT=Günlük satış limiti aşıldı")
            H.Add(71, "ERR_VAT_NOT_DEFINED=Kdv oranı önceden tanımlanmamış")
            H.Add(72, "ERR_SECTION_NOT_DEFINED=Departman önceden tanımlanmamış")
            H.Add(73, "ERR_PLU_NOT_DEFINED=Ürün önceden tanımlanmamış")
            H.Add(74, "ERR_CREDIT_NOT_DEFINED=Kredi kartı bilgileri geçersiz veya eksik")
            H.Add(75, "ERR_CURRENCY_NOT_DEFINED=Döviz bilgileri geçersiz veya eksik")
            H.Add(76, "ERR_EJSEARCH_NO_RESULT=EJ da hiçbir kayıt bulunamadı")
            H.Add(77, "ERR_FMSEARCH_NO_RESULT=FM de kayıt bulunamadı")
            H.Add(78, "ERR_SUBCAT_NOT_DEFINED=Bilinmeyen alt katagori")
            H.Add(79, "ERR_FILESEARCH_NO_RESULT=Dosya aramasında herhangi bir sonuç bulunamadı")
            H.Add(91, "ERR_CASHIER_AUTH=Kasiyer yetkisi yetersiz")
            H.Add(92, "ERR_HAS_SALE=FPU satışa başlatı")
            H.Add(93, "ERR_HAS_RECEIPT=FPU fiş var Z raporu gerekli")
            H.Add(94, "ERR_NOT_ENOUGH_MONEY=Kasada yeterli para yok para üstünü kullanmayınız")
            H.Add(95, "ERR_DAILY_RCPT_COUNT=Günlük fiş limiti aşıldı")
            H.Add(96, "ERR_DAILY_TOTAL_LIMIT=Günlük toplam limiti aşıldı")
            H.Add(97, "ERR_ECR_NONFISCAL=ERC mali değil")
            H.Add(111, "ERR_LINE_LEN=Bilgi çok uzun")
            H.Add(112, "ERR_INVALID_VATRATE=Geçersiz kdv")
            H.Add(113, "ERR_INVALID_DEPTNO=Geçersiz departman")
            H.Add(114, "ERR_INVALID_PLUNO=Geçersiz ürün")
            H.Add(115, "ERR_INVALID_NAME=Geçersiz(Ürün, Deparman, KDV....)")
            H.Add(116, "ERR_INVALID_BARCODE= Geçersiz barkod")
            H.Add(117, "ERR_INVALID_OPTION=Geçersiz özellik")
            H.Add(119, "ERR_INVALID_QUANTITY=Geçersiz miktar")
            H.Add(120, "ERR_INVALID_AMOUNT=Geçersiz tutar")
            H.Add(131, "ERR_BLK_COVER_OPEN=Cihaz kapağı açık / Yetkili servisi çağırmalısınız")
            H.Add(132, "ERR_BLK_FM_MESH=FM hasarlı / Yetkili servisi çağırmalısınız")
            H.Add(133, "ERR_BLK_HUB_MESH=HUB hasarlı / Yetkili servisi çağırmalısınız")
            H.Add(134, "ERR_BLK_Z_REQUIRED=Z raporu gerekiyor 24 saat sonra")
            H.Add(135, "ERR_BLK_EJ_INVALID=Geçersiz EJ / Kasayı yeniden başlatın")
            H.Add(136, "ERR_BLK_NOT\ _LOAD_CERTIFICATE=Sertifikalar yüklenemedi / Yetkili servisi çağırmalısınız")
            H.Add(137, "ERR_BLK_DT=tarih ve saat'i ayarla / Yetkili servisi çağırmalısınız")
            H.Add(138, "ERR_BLK_DAILY_FISCAL=Uyumsuz günlük FM / Yetkili servisi çağırmalısınız")
            H.Add(139, "ERR_BLK_DB=Database hatası / Yetkili servisi çağırmalısınız")
            H.Add(140, "ERR_BLK_LOG=Log hatası / Yetkili servisi çağırmalısınız")
            H.Add(141, "ERR_BLK_SRAM=SRAM hatası / Yetkili servisi çağırmalısınız")
            H.Add(142, "ERR_BLK_CERT_MISMATCH=Uyumsuz sertifika / Yetkili servisi çağırmalısınız")
            H.Add(143, "ERR_BLK_VERSION=Version hatalı / Yetkili servisi çağırmalısınız")
            H.Add(144, "ERR_BLK_DAILY_LOG_OVER=Günlük limit aşıldı")
            H.Add(145, "ERR_BLK_RESTART_ECR=Kasayı yeniden başlatın !!!!!!!!!")
            H.Add(146, "ERR_BLK_LOCK_SIGN_IN=Günlük şifre yanlış veya yetki aşımı")
            H.Add(148, "ERR_BLK_RETRY_TO_ CONNECT_RAD=GIB sunucusuna bağlanıladı tekrar deneyiniz")
            H.Add(170, "ERR_EFT_NOT_CONNECT=EFT ' ye bağlanılamadı")
            H.Add(171, "ERR_EFT_INVALID_STATE=EFT-POS durumu bilinmiyor")
            H.Add(172, "ERR_EFT_INCORRECT_CARD=Bilinmeyen kredi kartı")
            H.Add(173, "ERR_EFT_DIFFERENT_AMOUNT=Farkı miktar desteklemior")
            H.Add(174, "ERR_EFT_NO_PROVISION=Provizyon alınamadı")
            H.Add(175, "ERR_EFT_UNSUPPORTED _INSTALLMENT=Desteklenmeyen taksit")
            H.Add(176, "ERR_EFT_VOID_FAIL=Ödeme geçersiz")
            ' Codes 1000 and 1001 have nothing before =, so Status leaves the title empty and
            ' the form keeps its own.
            H.Add(1000, "=Kasa bağlantısı yok ")
            H.Add(1001, "=Çözümlenmemi hata ")
        End If

    End Sub

End Class
