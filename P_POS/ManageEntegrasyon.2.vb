' Keeps one shared set of handlers for food-delivery platforms, loaded from the database for this
' PC and location, and sends each order or store action to the handler whose EntInfo.Id matches
' the given entId. The instance is built lazily on first GetInstance, and Baslat must be called
' afterwards to start the handlers and pass their status changes on through StatusDegisti. When an
' accept, reject, on-the-way, delivered or cancel call fails, it is queued in a shared list. Each
' later call of one of those five kinds starts a retry pass over that queue before doing its own
' work.
Imports System.Runtime.CompilerServices
Imports Entegrasyon
Imports Extensions
Imports Yazarkasa

Public Class ManageEntegrasyon
    Public Event StatusDegisti(newStatus As EntegrasyonStatus, oldStatus As EntegrasyonStatus, firma As EntFirma)

    ''' <summary>
    ''' Lazy(Of T) with the default mode is thread-safe, so the private constructor runs once, on
    ''' the first GetInstance read. That first read also sets AnaFrm.ENT_DURUM visibility, on
    ''' whatever thread it happens on.
    ''' </summary>
    Private Shared ReadOnly Lazy As New Lazy(Of ManageEntegrasyon)(Function() New ManageEntegrasyon())

    Public Shared ReadOnly Property GetInstance As ManageEntegrasyon
        Get
            Return Lazy.Value
        End Get
    End Property
    ''' <summary>
    ''' True only when the constructor built at least one handler; records that fail their platform
    ''' flag do not count.
    ''' </summary>
    Public ReadOnly Property HasEntagrasyon As Boolean
        Get
            Return Entagrasyonlar.ExNotEmptyList
        End Get
    End Property

    ''' <summary>
    ''' Filled only in the constructor. Every routing method scans it in order and uses the first
    ''' handler whose EntInfo.Id equals entId.
    ''' </summary>
    Private ReadOnly Entagrasyonlar As List(Of IEntegrasyon)
    ''' <summary>
    ''' One DTO per handler that was added, in the same order. Status is copied at construction, so
    ''' later Ac/Kapat/Yogun changes are not reflected here.
    ''' </summary>
    Public Firmalar As New List(Of EntTypeDto)

    Private Sub New()
        Entagrasyonlar = New List(Of IEntegrasyon)
        ' PcId and LokasyonGiris are joined straight into the stored-procedure text, so both must
        ' hold values that form valid SQL.
        Dim entfirmalar = DataDapper.GetList(Of EntFirmaInfo)("POS_GET_ENTAGRASYONLAR @PCID=" & PcId & ",@LOKASYON=" & LokasyonGiris)
        ' With no records, the status indicator is hidden and the list stays empty; every routing
        ' method then falls through to its not-found result.
        If entfirmalar.ExEmptyList Then
            AnaFrm.ENT_DURUM.Visible = False
            Return
        End If

        AnaFrm.ENT_DURUM.Visible = True

        ' Each record must match a platform and, for most platforms, a feature flag; records
        ' matching no branch are skipped without logging. Where Path is empty, a default endpoint
        ' is filled in before the handler gets the record.
        For Each ent In entfirmalar
            If ent.Firma = EntFirma.YemekSepeti And Ysl Then
                If ent.Path.ExEmpty Then ent.Path = "https://dh-gateway.example:32103/api/"
                Entagrasyonlar.Add(New ManageYemekSepeti() With {.EntInfo = ent})
                Firmalar.Add(New EntTypeDto(ent.Id, ent.Firma.ToString(), ent.Status, ent.Name))

            ElseIf ent.Firma = EntFirma.Getir AndAlso Gl Then
                ' Getir takes its record through the constructor, while the other handlers get it
                ' through the EntInfo initializer.
                Dim newEntegrasyon = New ManageGetir(ent)
                Entagrasyonlar.Add(newEntegrasyon)
                Firmalar.Add(New EntTypeDto(ent.Id, ent.Firma.ToString(), ent.Status, ent.Name))

            ElseIf ent.Firma = EntFirma.Trendyol And Trnd Then
                If ent.Path.ExEmpty Then ent.Path = "https://api.trendyol.com/mealgw/suppliers/"
                Entagrasyonlar.Add(New ManageTrendyol() With {.EntInfo = ent})
                Firmalar.Add(New EntTypeDto(ent.Id, ent.Firma.ToString(), ent.Status, ent.Name))

            ElseIf ent.Firma = EntFirma.YemekSepetiOld And Ysl Then
                If ent.Path.ExEmpty Then ent.Path = "http://messaging.yemeksepeti.com/messagingwebservice/integration.asmx"
                Entagrasyonlar.Add(New ManageEskiYemekSepeti() With {.EntInfo = ent})
                Firmalar.Add(New EntTypeDto(ent.Id, ent.Firma.ToString(), ent.Status, ent.Name))

            ElseIf ent.Firma = EntFirma.Burdanbi Then
                ' The default path is written even when the login check below rejects the record,
                ' so the record is changed but no handler is added.
                If ent.Path.ExEmpty Then ent.Path = "site.burdanbi.com:33103"
                If Utility.LoginModel.GetInstance.Tanimli Then
                    Entagrasyonlar.Add(New ManageBurdanbi() With {.EntInfo = ent})
                    Firmalar.Add(New EntTypeDto(ent.Id, ent.Firma.ToString(), ent.Status, ent.Name))
                End If

            ElseIf ent.Firma = EntFirma.NorsatiaPaket Then
                ' NorsatiaPaket has no default path, so its record keeps whatever Path the
                ' database supplied.
                If NorsatiaPaketEntegrasyonuVarmi Then
                    Entagrasyonlar.Add(New ManageNorsatiaPaket() With {.EntInfo = ent})
                    Firmalar.Add(New EntTypeDto(ent.Id, ent.Firma.ToString(), ent.Status, ent.Name))
                End If

            ElseIf ent.Firma = EntFirma.MigrosYemek And Sabitler.Mgrs Then
                If ent.Path.ExEmpty Then ent.Path = "https://gourmet.migrosonline.com"
                Entagrasyonlar.Add(New ManageMigrosYemek() With {.EntInfo = ent})
                Firmalar.Add(New EntTypeDto(ent.Id, ent.Firma.ToString(), ent.Status, ent.Name))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Each handler is started, logged, and only then subscribed. Calling this a second time would
    ''' start the handlers again and add a second subscription, so each status change would be
    ''' re-raised twice.
    ''' </summary>
    Public Sub Baslat()
        If Entagrasyonlar.ExNotEmptyList Then
            For Each entegrasyon In Entagrasyonlar
                entegrasyon.Basla(Nothing)
                GetLog(NameOf(ManageEntegrasyon)).WriteLog(entegrasyon.EntInfo.ToString())
                AddHandler entegrasyon.EntInfo.StatusDegisti, AddressOf _statusDegisti
            Next
        End If
    End Sub

    ''' <summary>
    ''' The sound plays only when the status actually changed, but the event is re-raised every
    ''' time, even when the old and new status are the same.
    ''' </summary>
    Private Sub _statusDegisti(newStatus As EntegrasyonStatus, oldStatus As EntegrasyonStatus, firma As EntFirma)
        If newStatus <> oldStatus Then
            SesVerEnt.GetInstance.SesVerDing()
        End If
        RaiseEvent StatusDegisti(newStatus, oldStatus, firma)
    End Sub

    ''' <summary>
    ''' Status 0 is the value Kapat writes on success; Ac writes 1 and Yogun writes 2. Returns False
    ''' when the list is empty.
    ''' </summary>
    Public Function StatusuKapaliOlanVarmi() As Boolean
        If Entagrasyonlar.ExNotEmptyList Then
            For Each x In Entagrasyonlar
                If x.EntInfo.Status = 0 Then Return True
            Next
        End If
        Return False
    End Function

    ''' <summary>
    ''' Shared retry queue of failed responses. It is replaced with a new list rather than edited in
    ''' place when entries are removed, so a loop over an earlier reference is not disturbed.
    ''' </summary>
    Private Shared _basarisizCevaplar As New List(Of BasarisizCevap)
    ''' <summary>
    ''' Set to 1 while a retry pass is running and back to 0 when it ends; read and written only
    ''' through Interlocked.Exchange.
    ''' </summary>
    Private Shared _yenidenGonderiliyor As Integer = 0

    ''' <summary>
    ''' Removes every queued entry whose siparisId matches, whichever integration it belongs to.
    ''' Each match passes itself to RemoveCevap, and its own Sira always meets the &lt;= test.
    ''' </summary>
    Private Sub BasarisizCevaplardanSil(siparisId As String)
        Dim basarililar As New List(Of BasarisizCevap)
        For Each cevap As BasarisizCevap In _basarisizCevaplar
            If Not basarililar.Contains(cevap) Then
                If cevap.siparisId = siparisId Then
                    RemoveCevap(cevap, basarililar)
                End If
            End If
        Next
        If basarililar.Count > 0 Then
            _basarisizCevaplar = _basarisizCevaplar.Except(basarililar).ToList
        End If
    End Sub

    ''' <summary>
    ''' Collects entries for the same order and integration whose Sira is at or below the given
    ''' entry's. For example, with Kabul at Sira 1 and Yolda at Sira 2 for order A, passing Yolda
    ''' removes both, while passing Kabul removes only Kabul. The same entry can be collected more
    ''' than once, which Except ignores.
    ''' </summary>
    Private Sub RemoveCevap(ByVal cevap As BasarisizCevap, ByVal basarililar As List(Of BasarisizCevap))
        basarililar.AddRange(_basarisizCevaplar.Where(Function(item) cevap.siparisId = item.siparisId AndAlso item.entId = cevap.entId).Where(Function(item) item.Sira <= cevap.Sira))
    End Sub
    ''' <summary>
    ''' Used only to label log messages; returns an empty string when no handler has that id.
    ''' </summary>
    Private Function _getFirma(ByVal entId As Long) As String
        For Each ent In Me.Entagrasyonlar
            If ent.EntInfo.Id = entId Then Return ent.EntInfo.Firma.ToString()
        Next
        Return String.Empty
    End Function


    ''' <summary>
    ''' The retry pass is an Async Sub that is not awaited. It runs until its first await and then
    ''' carries on alongside this call. A failed accept is queued with all its arguments; a success
    ''' clears every queued entry for this order.
    ''' </summary>
    Public Async Function Kabul(entId As Long, siparisId As String, Optional kabulDakikasi As Integer = 30, Optional ileriZamanli As Boolean = False, Optional messageId As String = "") As Task(Of Boolean)
        Try
            BasarisizCevaplariYenidenGonder()

            For Each s In Entagrasyonlar
                If s.EntInfo.Id = entId Then
                    Dim kabulSonuc As Boolean = Await s.Kabul(siparisId, kabulDakikasi, ileriZamanli, messageId)
                    If Not kabulSonuc.ExTrue Then
                        _basarisizCevaplar.Add(New KabulEdildi(s) With {.entId = entId, .siparisId = siparisId, .KabulDakikasi = kabulDakikasi, .IleriZamanli = ileriZamanli, .MesssageId = messageId})
                    Else
                        BasarisizCevaplardanSil(siparisId)
                    End If
                    Return kabulSonuc
                End If
            Next
            ' No handler has this entId, which is reported as success and not queued.
            Return True
        Catch x As Exception
            GetLog(NameOf(ManageEntegrasyon)).WriteError($"{_getFirma(entId)} Kabul : {siparisId}", x)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Works like Kabul. After a successful reject, Getir and Trendyol handlers also refresh their
    ''' status; that result is discarded.
    ''' </summary>
    Public Async Function Red(entId As Long, siparisId As String, cancelDto As CancelDto, messsageId As String) As Task(Of Boolean)
        Try
            BasarisizCevaplariYenidenGonder()

            For Each s In Entagrasyonlar
                If s.EntInfo.Id = entId Then
                    Dim redSonuc As Boolean = Await s.Red(siparisId, cancelDto, messsageId)
                    If Not redSonuc.ExTrue Then
                        _basarisizCevaplar.Add(New RedEdildi(s) With {.entId = entId, .siparisId = siparisId, .CancelDto = cancelDto, .MesssageId = messsageId})
                    Else
                        If s.EntInfo.Firma.In(EntFirma.Getir, EntFirma.Trendyol) Then
                            Await s.GetStatus()
                        End If

                        BasarisizCevaplardanSil(siparisId)
                    End If
                    Return redSonuc
                End If
            Next
            Return True
        Catch x As Exception
            GetLog(NameOf(ManageEntegrasyon)).WriteError($"{_getFirma(entId)} Red : {siparisId}", x)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Works like Kabul but queues a YolaCikti entry that carries the courier id for the retry.
    ''' </summary>
    Public Async Function Yolda(entId As Long, siparisId As String, paketciId As Long) As Task(Of Boolean)
        Try
            BasarisizCevaplariYenidenGonder()

            For Each s In Entagrasyonlar
                If s.EntInfo.Id = entId Then
                    Dim yola As Boolean = Await s.Yolda(siparisId, paketciId)
                    If Not yola.ExTrue Then
                        _basarisizCevaplar.Add(New YolaCikti(s) With {.entId = entId, .siparisId = siparisId, .PaketciId = paketciId})
                    Else
                        BasarisizCevaplardanSil(siparisId)
                    End If
                    Return yola
                End If
            Next
            Return True
        Catch x As Exception
            GetLog(NameOf(ManageEntegrasyon)).WriteError($"{_getFirma(entId)} Yolda : {siparisId}", x)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Preparing notices are neither retried nor queued on failure, and they do not start a retry
    ''' pass.
    ''' </summary>
    Public Async Function Hazirlaniyor(entId As Long, siparisId As String) As Task(Of Boolean)
        Try
            For Each s In Entagrasyonlar
                If s.EntInfo.Id = entId Then Return Await s.Hazirlaniyor(siparisId)
            Next
            Return True
        Catch x As Exception
            GetLog(NameOf(ManageEntegrasyon)).WriteError($"{_getFirma(entId)} Hazirlaniyor : {siparisId}", x)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Like Hazirlaniyor: it does not queue or retry, and returns True when no handler matches.
    ''' </summary>
    Public Async Function Hazirlandi(entId As Long, siparisId As String) As Task(Of Boolean)
        Try
            For Each s In Entagrasyonlar
                If s.EntInfo.Id = entId Then Return Await s.Hazirlandi(siparisId)
            Next
            Return True
        Catch x As Exception
            GetLog(NameOf(ManageEntegrasyon)).WriteError($"{_getFirma(entId)} Hazirlaniyor : {siparisId}", x)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A failed delivery notice is queued with only the order and integration ids, since the retry
    ''' needs nothing else.
    ''' </summary>
    Public Async Function TeslimEdildi(entId As Long, siparisId As String) As Task(Of Boolean)
        Try
            BasarisizCevaplariYenidenGonder()

            For Each s In Entagrasyonlar
                If s.EntInfo.Id = entId Then
                    Dim teslim As Boolean = Await s.TeslimEdildi(siparisId)
                    If Not teslim.ExTrue Then
                        _basarisizCevaplar.Add(New TeslimEdildi(s) With {.entId = entId, .siparisId = siparisId})
                    Else
                        BasarisizCevaplardanSil(siparisId)
                    End If
                    Return teslim
                End If
            Next
            Return True
        Catch x As Exception
            GetLog(NameOf(ManageEntegrasyon)).WriteError($"{_getFirma(entId)} TeslimEdildi : {siparisId}", x)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as Red, including the status refresh for Getir and Trendyol after a success,
    ''' but no message id is stored.
    ''' </summary>
    Public Async Function Iptal(entId As Long, siparisId As String, cancelDto As CancelDto) As Task(Of Boolean)
        Try
            BasarisizCevaplariYenidenGonder()
            For Each s In Entagrasyonlar
                If s.EntInfo.Id = entId Then
                    Dim iptalSonuc As Boolean = Await s.Iptal(siparisId, cancelDto)
                    If Not iptalSonuc.ExTrue Then
                        _basarisizCevaplar.Add(New IptalEdildi(s) With {.entId = entId, .siparisId = siparisId, .CancelDto = cancelDto})
                    Else
                        If s.EntInfo.Firma.In(EntFirma.Getir, EntFirma.Trendyol) Then
                            Await s.GetStatus()
                        End If

                        BasarisizCevaplardanSil(siparisId)
                    End If
                    Return iptalSonuc
                End If
            Next
            Return True
        Catch x As Exception
            GetLog(NameOf(ManageEntegrasyon)).WriteError($"{_getFirma(entId)} Iptal : {siparisId}", x)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Has no Try block, so handler exceptions reach the caller. Returns an empty list when no
    ''' handler matches.
    ''' </summary>
    Public Async Function IptalSebebi(entId As Long, siparisId As String) As Task(Of List(Of CancelDto))
        For Each s In Me.Entagrasyonlar
            If s.EntInfo.Id = entId Then
                Return Await s.IptalSebepleri(siparisId)
            End If
        Next
        Return New List(Of CancelDto)
    End Function

    ''' <summary>
    ''' The cached status is set to 1 only when the platform confirms. A False from the platform
    ''' leaves the cached value unchanged.
    ''' </summary>
    Public Async Function Ac(entId As Long) As Task(Of Boolean)
        Try
            For Each s In Me.Entagrasyonlar
                If s.EntInfo.Id = entId Then
                    Dim acildi = Await s.Ac()
                    If acildi Then
                        s.EntInfo.Status = 1
                        Return True
                    End If
                    Return False
                End If
            Next
            Return True
        Catch x As Exception
            GetLog(NameOf(ManageEntegrasyon)).WriteError($"{_getFirma(entId)} Ac ", x)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' On confirmation, writes 0, which is the value StatusuKapaliOlanVarmi looks for.
    ''' </summary>
    Public Async Function Kapat(entId As Long) As Task(Of Boolean)
        Try
            For Each s In Me.Entagrasyonlar
                If s.EntInfo.Id = entId Then
                    Dim kapandi = Await s.Kapat()
                    If kapandi Then
                        s.EntInfo.Status = 0
                        Return True
                    End If
                    Return False
                End If
            Next
            Return True
        Catch x As Exception
            GetLog(NameOf(ManageEntegrasyon)).WriteError($"{_getFirma(entId)} Kapat ", x)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' On confirmation, writes 2 to mark the store busy.
    ''' </summary>
    Public Async Function Yogun(entId As Long) As Task(Of Boolean)
        Try
            For Each s In Me.Entagrasyonlar
                If s.EntInfo.Id = entId Then
                    Dim durum = Await s.Yogun()
                    If durum Then
                        s.EntInfo.Status = 2
                        Return True
                    End If
                    Return False
                End If
            Next
            Return True
        Catch x As Exception
            GetLog(NameOf(ManageEntegrasyon)).WriteError($"{_getFirma(entId)} Yogun ", x)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns Fail both for an unknown entId and for an exception, so callers cannot tell the two
    ''' apart.
    ''' </summary>
    Public Async Function GetStatus(entId As Long) As Task(Of ResultEntegrasyonStatus)
        Try
            For Each s In Me.Entagrasyonlar
                If s.EntInfo.Id = entId Then Return Await s.GetStatus()
            Next

            Return ResultEntegrasyonStatus.Fail()
        Catch x As Exception
            GetLog(NameOf(ManageEntegrasyon)).WriteError($"{_getFirma(entId)} GetStatus", x)
            Return ResultEntegrasyonStatus.Fail()
        End Try
    End Function

    ''' <summary>
    ''' Interlocked.Exchange returns the previous value. If a pass already holds the flag, this call
    ''' returns at once instead of running a second pass.
    ''' </summary>
    Private Async Sub BasarisizCevaplariYenidenGonder()
        If Threading.Interlocked.Exchange(_yenidenGonderiliyor, 1) = 1 Then Return
        Try
        Dim basarililar As New List(Of BasarisizCevap)
        Dim basarisizlar As New List(Of BasarisizCevap)
        ' Loops over a copy, so entries that concurrent calls add while this pass awaits do not
        ' break the loop.
        basarisizlar.AddRange(_basarisizCevaplar)
        For Each cevap As BasarisizCevap In basarisizlar
            ' Skips entries that an earlier success in this pass has already collected for
            ' removal.
            If basarililar.Contains(cevap) Then Continue For
            ' An entry is retried while DenemeSayisi is zero or more and is decremented after each
            ' try. For example, an entry arriving with 2 is tried at 2, 1 and 0, then dropped on
            ' the next pass at -1.
            If cevap.DenemeSayisi >= 0 Then
                Dim basarili As Boolean = False
                Try
                If TypeOf cevap Is KabulEdildi Then
                    ' The accept retry sends an empty message id rather than the stored
                    ' MesssageId.
                    basarili = Await cevap.Entagrasyon.Kabul(cevap.siparisId, cevap.KabulDakikasi, cevap.IleriZamanli, "")
                ElseIf TypeOf cevap Is RedEdildi Then
                    basarili = Await cevap.Entagrasyon.Red(cevap.siparisId, cevap.CancelDto, cevap.MesssageId)
                ElseIf TypeOf cevap Is YolaCikti Then
                    basarili = Await cevap.Entagrasyon.Yolda(cevap.siparisId, cevap.PaketciId)
                ElseIf TypeOf cevap Is TeslimEdildi Then
                    basarili = Await cevap.Entagrasyon.TeslimEdildi(cevap.siparisId)
                ElseIf TypeOf cevap Is IptalEdildi Then
                    basarili = Await cevap.Entagrasyon.Iptal(cevap.siparisId, cevap.CancelDto)
                End If
                Catch x As Exception
                    ' An exception only leaves basarili False, so the entry stays queued and its
                    ' count still goes down.
                    GetLog(NameOf(ManageEntegrasyon)).WriteError($"{_getFirma(cevap.entId)} BasarisizCevaplariYenidenGonder : {cevap.siparisId}", x)
                End Try

                ' Also removes lower-Sira entries for the same order and integration, since a
                ' later action has now gone through.
                If basarili Then RemoveCevap(cevap, basarililar)
                cevap.DenemeSayisi -= 1
            Else
                RemoveCevap(cevap, basarililar)
            End If
        Next

        If basarililar.Count > 0 Then
            ' Except runs against the current shared list, so entries added during this pass's
            ' awaits are kept.
            _basarisizCevaplar = _basarisizCevaplar.Except(basarililar).ToList()
        End If
        Catch x As Exception
            GetLog(NameOf(ManageEntegrasyon)).WriteError("BasarisizCevaplariYenidenGonder", x)
        Finally
            ' Released in Finally so that an unexpected error cannot block all future retry
            ' passes.
            Threading.Interlocked.Exchange(_yenidenGonderiliyor, 0)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike most routing methods, returns False when no handler has this entId.
    ''' </summary>
    Public Async Function SaveProducts(entId As Long) As Task(Of Boolean)
        Try
            For Each s In Me.Entagrasyonlar
                If s.EntInfo.Id = entId Then
                    Return Await s.SaveProducts()
                End If
            Next

            Return False
        Catch x As Exception
            GetLog(NameOf(ManageEntegrasyon)).WriteError($"{_getFirma(entId)} SaveProducts ", x)
            Return False
        End Try
    End Function
End Class
