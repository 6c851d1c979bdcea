Imports P_POS.UyumsoftGiderPusulasi
Imports System.IO
Imports System.ServiceModel
Imports System.Xml.Serialization
Imports EFaturaUtil

Public Class UyumsoftEGiderPusulasi
    Implements IEGiderPusulasi

    ''' <summary>
    ''' Status codes as the integrator reports them. DurumKoduCevir maps them to
    ''' GiderPusulasiDurumKodu, and any value not listed here becomes Bilinmiyor.
    ''' </summary>
    Const DurumTaslak As Integer = 0
    Const DurumTaslakIptal As Integer = 5
    Const DurumKuyrukta As Integer = 10
    Const DurumIsleniyor As Integer = 20
    Const DurumImzalandi As Integer = 50
    Const DurumImzaSonrasiIptal As Integer = 100
    Const DurumHata As Integer = 200
    Const DurumSilindi As Integer = 400

    Const BaglantiYokMesaji As String = "İnternet bağlantısı yok. İşlem şu an yapılamıyor; bağlantı gelince tekrar deneyin."
    Const UlasilamadiMesaji As String = "Uyumsoft'a ulaşılamadı. Tekrar deneyin; sorun sürerse yöneticinize bildirin."
    Const KabulEdilmediMesaji As String = "Uyumsoft işlemi kabul etmedi. Tekrar deneyin; sorun sürerse yöneticinize bildirin."
    Const SonucBelirsizMesaji As String = "e-Gider Pusulasının durumu kesin değil. İşleme devam etmeden yöneticinize bildirin."
    Const BelgeHazirlanamadiMesaji As String = "e-Gider Pusulası hazırlanamadı. Yöneticinize bildirin."
    Const KodOnaylanmadiMesaji As String = "Doğrulama kodu onaylanmadı. Kodu kontrol edip tekrar girin."
    Const SaglayiciYokMesaji As String = "SMS gönderen firmanın bilgisi Uyumsoft'tan gelmedi; e-Gider Pusulası düzenlenemiyor. Tekrar deneyin; sorun sürerse yöneticinize bildirin."
    Const BelgeBulunamadiMesaji As String = "Belge Uyumsoft'ta bulunamadı."

    ''' <summary>
    ''' The sender's data is fixed for the lifetime of the singleton. Its FaturaKullaniciAdi and
    ''' FaturaSifre become the credentials of every client that YeniIstemci builds.
    ''' </summary>
    Private ReadOnly _gonderici As GondericiInfo
    Private ReadOnly _istemciKilidi As New Object
    ''' <summary>
    ''' The shared WCF client. It is replaced only inside Istemci, under _istemciKilidi, so that all
    ''' operations reuse one channel.
    ''' </summary>
    Private _client As ExpenseReceiptIntegrationClient

    ''' <summary>
    ''' Created under LazyKilidi on the first GetInstance call. The factory captures the gonderici
    ''' of that first call, so later calls get the same instance whatever sender they pass.
    ''' </summary>
    Private Shared _lazy As Lazy(Of UyumsoftEGiderPusulasi) = Nothing
    Private Shared ReadOnly LazyKilidi As New Object
    ''' <summary>
    ''' Built once and shared. The framework does not cache an XmlSerializer made with an
    ''' XmlRootAttribute, so building one per receipt would generate a new serializer each time. The
    ''' root is a UBL CreditNote element, and deserialization expects that name and namespace.
    ''' </summary>
    Private Shared ReadOnly CreditNoteSerializer As New Lazy(Of XmlSerializer)(
        Function()
            Return New XmlSerializer(GetType(CreditNoteType), New XmlRootAttribute("CreditNote") With {.Namespace = "urn:oasis:names:specification:ubl:schema:xsd:CreditNote-2", .IsNullable = False})
        End Function)

    ''' <summary>
    ''' Double use of locking: SyncLock guards the assignment of _lazy, and Lazy guards
    ''' construction. Two threads racing on the first call therefore still share one instance.
    ''' </summary>
    Public Shared Function GetInstance(gonderici As GondericiInfo) As IEGiderPusulasi
        SyncLock LazyKilidi
            If IsNothing(_lazy) Then
                _lazy = New Lazy(Of UyumsoftEGiderPusulasi)(Function() New UyumsoftEGiderPusulasi(gonderici))
            End If
        End SyncLock

        Return _lazy.Value
    End Function

    ''' <summary>
    ''' Warms up ahead of the first receipt. It touches the Aritmetik singleton, forces
    ''' CreditNoteSerializer to build, and opens the client. Each step's failure is only logged, so
    ''' calling this never throws.
    ''' </summary>
    Public Shared Sub Isindir(gonderici As GondericiInfo)
        Try
            Dim _aritmetik = Utility.Aritmetik.GetInstance
        Catch ex As Exception
            Sabitler.HataYaz.Log(ex, "UyumsoftEGiderPusulasi/Isindir/Aritmetik/")
        End Try

        Try
            ' Reading Value is what triggers construction of the serializer; the Nothing test
            ' itself is only a guard.
            If CreditNoteSerializer.Value Is Nothing Then
                Return
            End If

            DirectCast(GetInstance(gonderici), UyumsoftEGiderPusulasi).IstemciyiAc()
        Catch ex As Exception
            Sabitler.HataYaz.Log(ex, "UyumsoftEGiderPusulasi/Isindir/")
        End Try
    End Sub

    Private Sub New(gonderici As GondericiInfo)
        _gonderici = gonderici
        _client = YeniIstemci()
    End Sub

    ''' <summary>
    ''' Each new client gets UyumSoftEndpointBehavior, which adds UyumSoftMessageInspector to every
    ''' call, plus the sender's user name and password.
    ''' </summary>
    Private Function YeniIstemci() As ExpenseReceiptIntegrationClient
        Dim client As New ExpenseReceiptIntegrationClient()
        client.Endpoint.Behaviors.Add(New UyumSoftEndpointBehavior())
        client.ClientCredentials.UserName.UserName = _gonderici.FaturaKullaniciAdi
        client.ClientCredentials.UserName.Password = _gonderici.FaturaSifre

        Return client
    End Function

    ''' <summary>
    ''' Returns a client ready for use. A Faulted or Closed client cannot be reused in WCF, so it is
    ''' aborted and rebuilt. A Created client is opened here, so an Open failure surfaces in the
    ''' calling operation's Try. The lock covers only this check and replacement; the service call
    ''' itself runs after the lock is released.
    ''' </summary>
    Private Function Istemci() As ExpenseReceiptIntegrationClient
        SyncLock _istemciKilidi
            If _client.State = CommunicationState.Faulted OrElse _client.State = CommunicationState.Closed Then
                _client.Abort()
                _client = YeniIstemci()
            End If
            If _client.State = CommunicationState.Created Then
                _client.Open()
            End If

            Return _client
        End SyncLock
    End Function

    Private Sub IstemciyiAc()
        Istemci()
    End Sub

    Private Shared Function BaglantiVar() As Boolean
        Return InternetConnection.GetInstance().IsConnededNet(False, -1)
    End Function

    ''' <summary>
    ''' Builds the failure result every operation returns. Nothing for ettn or mesaj becomes an
    ''' empty string. The code defaults to -1; TaslagiGonder passes -2 to mark an outcome that is
    ''' not known.
    ''' </summary>
    Private Shared Function Basarisiz(ettn As String, mesaj As String, Optional kod As Integer = -1) As EbelgeDonus
        Return New EbelgeDonus With {
            .Uid = If(ettn, String.Empty),
            .ErrorCode = kod,
            .ErrorMesage = If(mesaj, String.Empty)
        }
    End Function

    ''' <summary>
    ''' Prefers the service's own text. For example, a failed result with a blank Message yields
    ''' KabulEdilmediMesaji, while one with "X" yields "X".
    ''' </summary>
    Private Shared Function ServisMesaji(mesaj As String) As String
        Return If(String.IsNullOrWhiteSpace(mesaj), KabulEdilmediMesaji, mesaj)
    End Function

    ''' <summary>
    ''' Only a UtilityException, raised while preparing the document, has its text shown to the
    ''' cashier, cut to its first non-empty line. For example, "Tutar hatalı\r\nDetay" gives "Tutar
    ''' hatalı". A whitespace-only message falls back to BelgeHazirlanamadiMesaji. Every other
    ''' exception gets genelMesaj, which by default matches UlasilamadiMesaji.
    ''' </summary>
    Private Shared Function KasiyerMesaji(ex As Exception, Optional genelMesaj As String = "Uyumsoft'a ulaşılamadı. Tekrar deneyin; sorun sürerse yöneticinize bildirin.") As String
        If TypeOf ex Is Utility.UtilityException Then
            Dim ozet = ex.Message.Split(New String() {ControlChars.CrLf, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries).FirstOrDefault()
            Return If(String.IsNullOrWhiteSpace(ozet), BelgeHazirlanamadiMesaji, ozet)
        End If

        Return genelMesaj
    End Function

    ''' <summary>
    ''' Builds the receipt XML locally, turns it into a CreditNoteType, and saves it as a draft. On
    ''' success it returns the integrator's DocumentId (or the local ettn when that is blank) and
    ''' the receipt number. The returned Uid is what the code, submit, cancel, status and URL
    ''' methods later take as ettn.
    ''' </summary>
    Public Function TaslakKaydet(posGeciciId As Long, iade As GiderPusulasiIadeBilgisi) As EbelgeDonus Implements IEGiderPusulasi.TaslakKaydet
        Dim ettn As String = String.Empty
        ' Set just before the service is first touched. The Catch blocks use it to tell a local
        ' preparation failure from a failure talking to the integrator.
        Dim servisCagrisiYapildi As Boolean = False

        Try
            If Not BaglantiVar() Then
                Return Basarisiz(ettn, BaglantiYokMesaji)
            End If

            Dim xmlDonus As Utility.XmlDonus
            ' The builder is disposed as soon as the XML and its Uid have been read.
            Using xml = CreateXml.GetInstance.GiderPusulasiOlusturucu(posGeciciId, _gonderici)
                xmlDonus = xml.GetXmlGiderPusulasi(iade)
            End Using
            ettn = xmlDonus.Uid
            ' The Uid doubles as LocalDocumentId, so a missing XML or a blank Uid stops the save
            ' before any service call.
            If IsNothing(xmlDonus.Xml) OrElse String.IsNullOrWhiteSpace(ettn) Then
                Return Basarisiz(ettn, BelgeHazirlanamadiMesaji)
            End If

            Dim creditNote = TryCast(CreditNoteSerializer.Value.Deserialize(GetStream(xmlDonus.Xml)), CreditNoteType)
            If IsNothing(creditNote) Then
                Return Basarisiz(ettn, BelgeHazirlanamadiMesaji)
            End If

            Dim infos = New ExpenseReceiptInfo() {
                New ExpenseReceiptInfo() With {
                    .LocalDocumentId = ettn,
                    .ExpenseReceipt = creditNote
                }
            }
            ' Set before Istemci(), so a failure to open the channel is also reported as the
            ' integrator being unreachable rather than as a preparation error.
            servisCagrisiYapildi = True
            Dim result = Istemci().SaveAsDraft(infos)
            ' Only the first returned item is used, since exactly one receipt is sent. A success
            ' with no items is treated as not accepted.
            Dim value = If(result.IsSucceded AndAlso Not result.Value Is Nothing AndAlso result.Value.Length > 0, result.Value(0), Nothing)
            If IsNothing(value) Then
                Return Basarisiz(ettn, If(result.IsSucceded, KabulEdilmediMesaji, ServisMesaji(result.Message)))
            End If

            Return New EbelgeDonus With {
                .Uid = If(String.IsNullOrWhiteSpace(value.DocumentId), ettn, value.DocumentId),
                .BelgeNo = If(value.ExpenseReceiptNumber, String.Empty)
            }
        Catch ex As FaultException When servisCagrisiYapildi
            Sabitler.HataYaz.Log(ex, "UyumsoftEGiderPusulasi/TaslakKaydet/")
            Return Basarisiz(ettn, ServisMesaji(ex.Message))
        Catch ex As Exception
            Sabitler.HataYaz.Log(ex, "UyumsoftEGiderPusulasi/TaslakKaydet/")
            If servisCagrisiYapildi Then Return Basarisiz(ettn, UlasilamadiMesaji)
            Return Basarisiz(ettn, KasiyerMesaji(ex, BelgeHazirlanamadiMesaji))
        End Try
    End Function

    ''' <summary>
    ''' Asks the integrator to send the SMS code for a saved draft. Success also requires the
    ''' integrator to name the SMS provider: both its name and its VKN must be non-empty after
    ''' trimming, otherwise SaglayiciYokMesaji is set and Basarili stays false.
    ''' </summary>
    Public Function DogrulamaKoduGonder(ettn As String, telefon As String) As GiderPusulasiKodSonucu Implements IEGiderPusulasi.DogrulamaKoduGonder
        Dim sonuc As New GiderPusulasiKodSonucu()

        Try
            If Not BaglantiVar() Then
                sonuc.HataMesaji = BaglantiYokMesaji
                Return sonuc
            End If

            Dim result = Istemci().SendVerificationCode(ettn, telefon)
            If Not result.IsSucceded OrElse IsNothing(result.Value) Then
                sonuc.HataMesaji = ServisMesaji(result.Message)
                Return sonuc
            End If

            sonuc.SaglayiciAdi = If(result.Value.Name, String.Empty).Trim()
            sonuc.SaglayiciVkn = If(result.Value.Vkn, String.Empty).Trim()
            sonuc.Basarili = sonuc.SaglayiciAdi.Length > 0 AndAlso sonuc.SaglayiciVkn.Length > 0
            If Not sonuc.Basarili Then
                sonuc.HataMesaji = SaglayiciYokMesaji
            End If
        Catch ex As Exception
            Sabitler.HataYaz.Log(ex, "UyumsoftEGiderPusulasi/DogrulamaKoduGonder/")
            sonuc.HataMesaji = KasiyerMesaji(ex)
        End Try

        Return sonuc
    End Function

    ''' <summary>
    ''' The service takes the code first and the ettn second. Even a successful call counts as a
    ''' failure unless Value reports IsVerified.
    ''' </summary>
    Public Function KoduDogrula(ettn As String, kod As String) As EbelgeDonus Implements IEGiderPusulasi.KoduDogrula
        Try
            If Not BaglantiVar() Then
                Return Basarisiz(ettn, BaglantiYokMesaji)
            End If

            Dim result = Istemci().VerifyVerificationCode(kod, ettn)
            If Not result.IsSucceded Then
                Return Basarisiz(ettn, ServisMesaji(result.Message))
            End If

            If IsNothing(result.Value) OrElse Not result.Value.IsVerified Then
                Return Basarisiz(ettn, KodOnaylanmadiMesaji)
            End If

            Return New EbelgeDonus With {.Uid = ettn}
        Catch ex As Exception
            Sabitler.HataYaz.Log(ex, "UyumsoftEGiderPusulasi/KoduDogrula/")
            Return Basarisiz(ettn, KasiyerMesaji(ex))
        End Try
    End Function

    ''' <summary>
    ''' Submission is split into separate Try blocks. An exception during the connection check maps
    ''' to BaglantiYokMesaji. An exception during SendDraft, or a Nothing response, returns code -2
    ''' with SonucBelirsizMesaji, because the draft may already have been sent. A definite rejection
    ''' keeps code -1.
    ''' </summary>
    Public Function TaslagiGonder(ettn As String) As EbelgeDonus Implements IEGiderPusulasi.TaslagiGonder
        Try
            If Not BaglantiVar() Then
                Return Basarisiz(ettn, BaglantiYokMesaji)
            End If
        Catch ex As Exception
            Sabitler.HataYaz.Log(ex, "UyumsoftEGiderPusulasi/TaslagiGonder/")
            Return Basarisiz(ettn, BaglantiYokMesaji)
        End Try

        Dim result As FlagResponse
        Try
            result = Istemci().SendDraft(New String() {ettn})
        Catch ex As Exception
            'Gönderimin sonucu bilinmiyor; belge gönderilmiş olabilir.
            Sabitler.HataYaz.Log(ex, "UyumsoftEGiderPusulasi/TaslagiGonder/")
            Return Basarisiz(ettn, SonucBelirsizMesaji, -2)
        End Try

        If IsNothing(result) Then
            Return Basarisiz(ettn, SonucBelirsizMesaji, -2)
        End If

        If Not result.IsSucceded Then
            Return Basarisiz(ettn, ServisMesaji(result.Message))
        End If

        ' A successful response whose flag is False means the integrator did not accept the draft.
        If Not result.Value Then
            Return Basarisiz(ettn, KabulEdilmediMesaji)
        End If

        Return New EbelgeDonus With {.Uid = ettn}
    End Function

    ''' <summary>
    ''' Same flow as TaslagiGonder, but with no uncertain-outcome branch: any exception, including
    ''' one from CancelDraft, yields a plain failure with code -1.
    ''' </summary>
    Public Function TaslagiIptalEt(ettn As String) As EbelgeDonus Implements IEGiderPusulasi.TaslagiIptalEt
        Try
            If Not BaglantiVar() Then
                Return Basarisiz(ettn, BaglantiYokMesaji)
            End If

            Dim result = Istemci().CancelDraft(New String() {ettn})
            If Not result.IsSucceded Then
                Return Basarisiz(ettn, ServisMesaji(result.Message))
            End If

            If Not result.Value Then
                Return Basarisiz(ettn, KabulEdilmediMesaji)
            End If

            Return New EbelgeDonus With {.Uid = ettn}
        Catch ex As Exception
            Sabitler.HataYaz.Log(ex, "UyumsoftEGiderPusulasi/TaslagiIptalEt/")
            Return Basarisiz(ettn, KasiyerMesaji(ex))
        End Try
    End Function

    ''' <summary>
    ''' Queries one document and reads only the first status returned. A Nothing or empty list means
    ''' BelgeBulunamadiMesaji. The raw integrator code is kept in EntegratorDurumKodu next to the
    ''' mapped value; for example, 20 gives Bekliyor.
    ''' </summary>
    Public Function DurumSorgula(ettn As String) As GiderPusulasiDurum Implements IEGiderPusulasi.DurumSorgula
        Dim sonuc As New GiderPusulasiDurum()

        Try
            If Not BaglantiVar() Then
                sonuc.HataMesaji = BaglantiYokMesaji
                Return sonuc
            End If

            Dim result = Istemci().QueryExpenseReceiptStatus(New String() {ettn})
            If Not result.IsSucceded Then
                sonuc.HataMesaji = ServisMesaji(result.Message)
                Return sonuc
            End If

            Dim status = result.Value?.FirstOrDefault()
            If IsNothing(status) Then
                sonuc.HataMesaji = BelgeBulunamadiMesaji
                Return sonuc
            End If

            sonuc.EntegratorDurumKodu = status.StatusCode
            sonuc.Durum = DurumKoduCevir(status.StatusCode)
            sonuc.BelgeNo = If(status.ExpenseReceiptNumber, String.Empty)
        Catch ex As Exception
            Sabitler.HataYaz.Log(ex, "UyumsoftEGiderPusulasi/DurumSorgula/")
            sonuc.HataMesaji = KasiyerMesaji(ex)
        End Try

        Return sonuc
    End Function

    ''' <summary>
    ''' Requests a PDF access link for the receipt. There is no connection check, and the cashier
    ''' gets no message: every failure, whether a rejected call or an exception, returns an empty
    ''' string.
    ''' </summary>
    Public Function BelgeUrl(ettn As String) As String Implements IEGiderPusulasi.BelgeUrl
        Try
            Dim info = New DocumentAccessInfo() With {
                .DocumentId = ettn,
                .DocumentType = SystemDocumentType.ExpenseReceipt,
                .FileType = DocumentAccessFileType.Pdf
            }

            Dim result = Istemci().GenerateDocumentUrl(info)
            If Not result.IsSucceded Then
                Return String.Empty
            End If

            Return If(result.Value, String.Empty)
        Catch ex As Exception
            Sabitler.HataYaz.Log(ex, "UyumsoftEGiderPusulasi/BelgeUrl/")
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Both waiting codes, 10 and 20, map to Bekliyor, and both cancel codes, 5 and 100, map to
    ''' Iptal. An unlisted value such as 300 returns Bilinmiyor.
    ''' </summary>
    Private Shared Function DurumKoduCevir(kod As Integer) As GiderPusulasiDurumKodu
        Select Case kod
            Case DurumTaslak
                Return GiderPusulasiDurumKodu.Taslak
            Case DurumKuyrukta, DurumIsleniyor
                Return GiderPusulasiDurumKodu.Bekliyor
            Case DurumImzalandi
                Return GiderPusulasiDurumKodu.Imzalandi
            Case DurumHata
                Return GiderPusulasiDurumKodu.Hata
            Case DurumTaslakIptal, DurumImzaSonrasiIptal
                Return GiderPusulasiDurumKodu.Iptal
            Case DurumSilindi
                Return GiderPusulasiDurumKodu.Silindi
        End Select

        Return GiderPusulasiDurumKodu.Bilinmiyor
    End Function

    ''' <summary>
    ''' The XML text is encoded as UTF-8 bytes for the serializer.
    ''' </summary>
    Private Shared Function GetStream(xml As String) As Stream
        Return New MemoryStream(System.Text.Encoding.UTF8.GetBytes(xml))
    End Function
End Class

''' <summary>
''' Only the client side is hooked: every outgoing and incoming message passes through
''' UyumSoftMessageInspector. The other members do nothing.
''' </summary>
Public Class UyumSoftEndpointBehavior
    Implements System.ServiceModel.Description.IEndpointBehavior
    Public Sub Validate(endpoint As System.ServiceModel.Description.ServiceEndpoint) Implements System.ServiceModel.Description.IEndpointBehavior.Validate

    End Sub

    Public Sub ApplyDispatchBehavior(endpoint As System.ServiceModel.Description.ServiceEndpoint, endpointDispatcher As System.ServiceModel.Dispatcher.EndpointDispatcher) Implements System.ServiceModel.Description.IEndpointBehavior.ApplyDispatchBehavior

    End Sub

    Public Sub AddBindingParameters(endpoint As System.ServiceModel.Description.ServiceEndpoint, bindingParameters As System.ServiceModel.Channels.BindingParameterCollection) Implements System.ServiceModel.Description.IEndpointBehavior.AddBindingParameters

    End Sub

    Public Sub ApplyClientBehavior(endpoint As System.ServiceModel.Description.ServiceEndpoint, clientRuntime As System.ServiceModel.Dispatcher.ClientRuntime) Implements System.ServiceModel.Description.IEndpointBehavior.ApplyClientBehavior

        clientRuntime.MessageInspectors.Add(New UyumSoftMessageInspector())

    End Sub
End Class
