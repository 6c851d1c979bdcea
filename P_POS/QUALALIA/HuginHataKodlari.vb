' Turns a pipe-separated result string into an error code, a status code and a receipt number, and
' shows the user a dialog describing them. The constructor does all the work. It first has Doldur
' fill the two lookup tables, then parses the input, and calls HPrinter.ClearError for a fixed set
' of codes. Last, it looks up texts for the code and the status. Each table entry is stored as
' 'NAME=message': the part before '=' becomes the dialog title and the part after becomes the
' body. The three read-only properties expose the parsed numbers after construction.
Imports P_POS
Namespace Global.QUALALIA
''' <summary>
''' Constructing an instance has side effects beyond storing values: it may clear the device error
''' through HPrinter and may block on a modal dialog.
''' </summary>
Public Class HuginHataKodlari
    Private _FisNo As Integer
    Private _Errorr As Integer
    ''' <summary>
    ''' Stays 0 when the status field is empty, not numeric, 1 or lower, or when yeniFis is True.
    ''' </summary>
    Private _Status As Integer
    Public ReadOnly Property FisNo As Integer
        Get
            Return _FisNo
        End Get
    End Property
    Public ReadOnly Property Errorr As Integer
        Get
            Return _Errorr
        End Get
    End Property
    Public ReadOnly Property Status As Integer
        Get
            Return _Status
        End Get
    End Property
    ''' <summary>
    ''' hata is read as 'error|status|receiptNo'. ekMesaj is placed between the error text and the
    ''' status text in the dialog. yeniFis=True makes the status field be ignored entirely.
    ''' </summary>
    Sub New(ByVal hata As String, Optional ByVal ekMesaj As String = "", Optional ByVal yeniFis As Boolean = False)
        ''' ERR_BLK_COVER_OPEN cihaz kapağı açık                 131
        ''' ERR_CLEAR_REQUIRED cihaz yeniden başlatın / Resetle  7
        ''' ERR_FM_FULL FM Dolu                                 18
        ''' ERR_FM_REMOVED FM B. değil                          12
        ''' Sistemi kapatın ve Kapağı açın
        ''' Cihaz kapağının hasar gördüğü anlamına gelir        131
        ''' Yetkili servise iletin
        ''' 7 = ERR_CLEAR_REQUIRED: hata silinmeli
        Doldur()
        ' Appending '||' guarantees at least three elements, so indexes 1 and 2 always exist. For
        ' example, '1000' becomes {'1000','','',''}, and the empty fields fail IsNumeric, leaving
        ' Status and FisNo at 0.
        Dim hataAyir = Split(hata & "||", "|")
        If IsNumeric(hataAyir(0)) Then
            _Errorr = CInt_(hataAyir(0), 0)
        End If
        If Not yeniFis Then
            ' A status of 1 is never stored, so it behaves like no status at all; for example,
            ' '8|1|5' gives Errorr 8, Status 0 and FisNo 5.
            If IsNumeric(hataAyir(1)) AndAlso CInt_(hataAyir(1), 0) > 1 Then
                _Status = CInt_(hataAyir(1), 0)
            End If
        End If
        If IsNumeric(hataAyir(2)) Then
            _FisNo = CInt_(hataAyir(2), 0)
        End If
        ' Only these codes cause the device error to be cleared, and this happens before any
        ' message is shown. Every other code leaves the device state untouched here.
        Select Case Errorr
            Case 7, 8, 32, 35, 51, 134, 148
                ' When HPrinter is Nothing, clearing is skipped without any message.
                If Not IsNothing(HPrinter) Then
                    HPrinter.ClearError()
                End If
        End Select
        ' A code that is positive but absent from both tables passes this test yet shows no
        ' dialog, because both texts stay empty.
        If Errorr > 0 OrElse Status > 0 Then

            Dim hataTxt As String = ""
            Dim statusTxt As String = ""
            Dim baslik As String = ""
            If H.Contains(Errorr) Then
                ' Appending '=' keeps index 1 valid even for an entry without '='. For example,
                ' 'ERR_NO_PAPER=Yazıcıda kağıt yok...' yields title 'ERR_NO_PAPER' and that
                ' message, while '=Kasa bağlantısı yok ' yields an empty title and the trimmed
                ' text.
                Dim tmpStr = Split(H(Errorr).ToString & "=", "=")
                hataTxt = tmpStr(1).ToString.Trim()
                baslik = tmpStr(0).ToString.Trim()
            End If
            If S.Contains(Status) Then
                Dim tmpStr = Split(S(Status).ToString & "=", "=")
                statusTxt = tmpStr(1).ToString.Trim()
                ' When both the code and the status are found, the status name replaces the error
                ' name as title, prefixed with two spaces; e.g. code 8 with status 3 gives title '
                ' ST_SUBTOTAL'.
                baslik = "  " & tmpStr(0).ToString.Trim()
            End If
            ' The dialog appears only if at least one lookup produced non-empty text; a known code
            ' with an empty message, such as 2, shows nothing unless a known status accompanies
            ' it.
            If hataTxt <> "" OrElse statusTxt <> "" Then

                ' Using disposes the form after ShowDialog returns, and ShowDialog is modal, so
                ' the constructor does not finish until the user closes the dialog.
                Using bilgilen As New BilgilendirFrm()
                    ' An empty title, as for codes 1000 and 1001 without a known status, leaves
                    ' the form's own default title in place.
                    If baslik <> "" Then
                        bilgilen.BASLIK_X.Text = baslik
                    End If
                    ' The body always has three lines in this order, even when some are empty, so
                    ' blank lines can appear. For example, code 8 with status 3 shows the paper
                    ' message, then ekMesaj, then 'Alt toplam alındı'.
                    bilgilen.METIN.Text = hataTxt & vbCrLf & ekMesaj & vbCrLf & statusTxt
                    bilgilen.ShowDialog()
                End Using
            End If

        End If
    End Sub
    ''' <summary>
    ''' Adds entries only to a table whose Count is 0, so later calls leave an already filled table
    ''' unchanged. Keys are the numeric codes compared against Errorr and Status.
    ''' </summary>
    Private Sub Doldur()
        If S.Count = 0 Then
            ' Key 1 is listed, but the constructor only stores statuses above 1, so this entry is
            ' never looked up from the parsed input.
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
        ' Error keys are not contiguous: for example 10, 23 to 30, 130 and 147 are absent, so
        ' those codes produce no dialog text.
        If H.Count = 0 Then
            H.Add(1, "ERR_DATA_CORRUPT=Eksik veri")
            ' This message is empty, so code 2 alone yields no text and no dialog.
            H.Add(2, "ERR_CRC=")
            H.Add(3, "ERR_INVALID_STATE=Cihaz eşleşmeye uygun değil")
            H.Add(4, "ERR_INVALID_CMD=Bilinmeyen komut")
            H.Add(5, "ERR_INVALID_PRM=Bilinmeyen barametre")
            H.Add(6, "ERR_OPERATION_FAILED=İşlem başarısız")
            H.Add(7, "ERR_CLEAR_REQUIRED=Hata sonrası silme gerekiyor")
            H.Add(8, "ERR_NO_PAPER=Yazıcıda kağıt yok veya kapağı açık")
            H.Add(9, "ERR_MATCH_ERROR=Cihaz işleşemedi / Yetkili servisi çağırmalısınız ")

            '10 ERR_FM_MATCH_ERROR FM eşleştirme başarısız// Yetkili servisi çağırın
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

            '130 ERR_BLK_ASSEMBLY Catastrophic failure. Device is out of service ※ sistem tamir edilmeli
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
            ' These two entries have nothing before '=', which gives them an empty title in the
            ' dialog.
            H.Add(1000, "=Kasa bağlantısı yok ")
            H.Add(1001, "=Çözümlenmemi hata ")
        End If
    End Sub
End Class

End Namespace
