Imports System.ComponentModel
Imports Extensions
Imports Newtonsoft.Json

''' <summary>
''' Customer data from an online order, as read by GetOrSaveCari. Coordinates are kept as strings
''' and written unchanged into ENLEM and BOYLAM.
''' </summary>
Public Class CustemerInfo
    Public Adres As String
    Public CustomerPhone As String
    Public CustomerName As String
    Public CustomerPhone2 As String
    Public CardNumber As String
    Public AdressName As String
    Public Latitude As String
    Public Longitude As String
End Class

''' <summary>
''' Process-wide connectivity check. It caches the result of a ping and pings again only after a
''' wait interval has passed. One instance is shared through GetInstance.
''' </summary>
Public Class InternetConnection

    Public Delegate Sub ConnectionChangedEventHandler(status As Boolean)

    ''' <summary>
    ''' Raised after every real ping, whether or not the result changed. It is never raised when the
    ''' cached value is returned.
    ''' </summary>
    Public Event ConnectionChanged As ConnectionChangedEventHandler

    Private _isConnet As Boolean
    Private _lastCheckTime As Date

    ' İnternet bağlantısı varken tekrar kontrol etme bekleme aralığı (saniye)
    Private Const OlumluAralikSaniye As Integer = 30

    ' İnternet bağlantısı yokken tekrar kontrol etme aralığı (saniye)
    Private Const OlumsuzAralikSaniye As Integer = 30

    ' Mükellef sorgusu yapılırken kullanılır. (Uzun süren internet kopukluklarını da yakalamak için)
    Public Const MukellefSorgusuTazelikSaniye As Integer = 5

    ' Bu değer büyüdükçe uzun süren internet kopukluklarını yakalayabiliriz.
    ' fakat, internet bağlantısı yokken uygulamanın daha çok donma ihtimali artar.
    ' Normal ping 1 saniye, uzun ping 3 saniye zaman aşımı kullanır.
    Private Const PingZamanAsimiMs As Integer = 1000
    Private Const UzunPingZamanAsimiMs As Integer = 3000

    ''' <summary>
    ''' -1 means no ping has run yet, 0 means the last ping failed and 1 means it succeeded.
    ''' Comparing this with _oldStatus limits logging to changes.
    ''' </summary>
    Private _status As Integer = -1
    Private _oldStatus As Integer = -1

    Private Shared _Instance As InternetConnection = Nothing
    Private Shared ReadOnly Instancelock As New Object

    ''' <summary>
    ''' Double-checked locking: the lock is taken only while _Instance is still Nothing. The second
    ''' check stops two threads that both passed the first check from creating two instances.
    ''' </summary>
    Public Shared Function GetInstance() As InternetConnection
        If _Instance Is Nothing Then
            SyncLock Instancelock
                If _Instance Is Nothing Then
                    _Instance = New InternetConnection()
                End If
            End SyncLock
        End If
        Return _Instance
    End Function

    Private Sub New()
        _isConnet = False
        ' MinValue makes the first call's elapsed time huge, so the first call always pings.
        _lastCheckTime = Date.MinValue
    End Sub

    ''' <summary>
    ''' İnternet bağlantısı mevcutsa True değerini döndürür, aksi halde False döndürür.
    ''' İnternet bağlantısı varsa son kontrolden bu yana OlumluAralikSaniye kadar zaman geçti mi bakacak,
    ''' o zaman bağlantıyı tekrar kontrol edecek.
    ''' İnternet bağlantısı yoksa son kontrolden bu yana OlumsuzAralikSaniye kadar zaman geçti mi bakacak,
    ''' o zaman bağlantıyı tekrar kontrol edecek.
    ''' </summary>
    ''' <param name="onbellegiAtla">True olduğunda her zaman bağlantıyı kontrol eder.</param>
    ''' <param name="azamiYasSaniye">Değer verilirse bu yaştan eski bilgiler için
    ''' bağlantı kontrolüne zorlar.</param>
    Public Function IsConnededNet(Optional onbellegiAtla As Boolean = False, Optional azamiYasSaniye As Integer = -1) As Boolean
        ' Captured before any ping so the log below fires only when this call changes _status. The
        ' first ping always logs, since _status starts at -1.
        _oldStatus = _status
        ' When the OS reports no network, no ping runs and the last cached _isConnet is returned
        ' unchanged, with no event and no log.
        If My.Computer.Network.IsAvailable Then

            ' son kontrolden bu yana geçen zamanı hesapla
            ' _lastCheckTime = date.MinValue olduğunda hiç kontrol edilmemiştir.
            Dim gecenSaniye As Long = DateDiff(DateInterval.Second, _lastCheckTime, Date.Now)

            ' azami bekleme aralığını belirle:
            Dim bekleme As Integer = If(_isConnet, OlumluAralikSaniye, OlumsuzAralikSaniye)
            ' Example: connected, last check 10 seconds ago and azamiYasSaniye 5 give bekleme =
            ' Min(30, 5) = 5. Since 10 ≥ 5, a ping runs with the 3000 ms timeout. With
            ' onbellegiAtla the wait is 0, so every call pings.
            If onbellegiAtla Then
                bekleme = 0
            ElseIf azamiYasSaniye >= 0 Then
                bekleme = Math.Min(bekleme, azamiYasSaniye)
            End If

            ' kontrol et:
            If gecenSaniye >= 0 AndAlso gecenSaniye < bekleme Then
                ' Reached only when the elapsed seconds are 0 or more and below the wait. A
                ' negative value, as after the system clock moves back, forces a new ping instead.
                Return _isConnet
            End If

            Dim result As Boolean
            ' onbellegiAtla true ise veya bir azami yaş seçilmişse zaman aşımını uzat:
            Dim timeout As Integer =
                If(onbellegiAtla OrElse azamiYasSaniye >= 0, UzunPingZamanAsimiMs, PingZamanAsimiMs)
            Try
                Using pingsender = New Net.NetworkInformation.Ping
                    ' Any exception, such as a failed name lookup, counts as no connection. The
                    ' ping blocks the caller for up to the timeout.
                    Dim chk = pingsender.Send(Configuration.ConfigurationManager.AppSettings("PingAdresi"), timeout)
                    result = (chk.Status = Net.NetworkInformation.IPStatus.Success)
                End Using
            Catch
                result = False
            End Try

            _isConnet = result
            ' The time stamp is set after the ping, so the wait is counted from the end of the
            ' check.
            _lastCheckTime = Date.Now
            RaiseEvent ConnectionChanged(_isConnet)

            _status = If(_isConnet = True, 1, 0)

        End If

        If _oldStatus <> _status Then
            If _status = 0 Then
                GetLog("InternetConnection").WriteLog("I N T E R N E T B A G L A N T I S I         Y O K")
            ElseIf _status = 1 Then
                GetLog("InternetConnection").WriteLog("I N T E R N E T B A G L A N T I S I         VAR")
            End If
        End If

        Return _isConnet
    End Function

End Class

#Region "Karta Otomatik Satirlar Barkod"

Public Class KartaOtomatikUrun

    ''' <summary>
    ''' False when the setting is missing, empty or not valid JSON, or when the list is empty. In
    ''' that case GetBarkod and HasKapama return defaults without caching.
    ''' </summary>
    Public ReadOnly Property Has As Boolean
        Get
            Return _info.ExNotEmptyList
        End Get
    End Property

    ''' <summary>
    ''' Both caches are keyed by the full card number, so each card is matched against the prefixes
    ''' only once. Entries are never removed.
    ''' </summary>
    Private ReadOnly kartBarkodlari As New Dictionary(Of String, List(Of String))
    Private ReadOnly hesapKapama As New Dictionary(Of String, Boolean)
    Private ReadOnly _info As List(Of Info)

    ''' <summary>
    ''' The first Info in list order with any matching prefix wins, and an empty prefix matches
    ''' every card. Example: with KartBaslangic ["12"], card "12345" returns that Info's Barkodlar.
    ''' The returned list is the Info's own instance, shared by all callers and cards.
    ''' </summary>
    Public Function GetBarkod(kartNo As String) As List(Of String)
        If Has Then
            If kartBarkodlari.ContainsKey(kartNo) Then
                Return kartBarkodlari(kartNo)
            Else
                For Each i In _info
                    For Each kb As String In i.KartBaslangic
                        If kartNo.StartsWith(kb) Then
                            kartBarkodlari.Add(kartNo, i.Barkodlar)
                            Return i.Barkodlar
                        End If
                    Next
                Next
            End If
            ' A card with no match is cached with an empty list, so later calls skip the scan.
            kartBarkodlari.Add(kartNo, New List(Of String))
        End If
        Return New List(Of String)
    End Function

    Public Class Info
        Public KartBaslangic As List(Of String)
        Public Barkodlar As List(Of String)
        Public AcikHesapKapat As Boolean
    End Class

    ''' <summary>
    ''' Uses the same prefix matching and order as GetBarkod, with its own cache. Unmatched cards
    ''' are stored as False.
    ''' </summary>
    Public Function HasKapama(kartNo As String) As Boolean
        If Has Then
            If hesapKapama.ContainsKey(kartNo) Then
                Return hesapKapama(kartNo)
            Else
                For Each i In _info
                    For Each kb As String In i.KartBaslangic
                        If kartNo.StartsWith(kb) Then
                            hesapKapama.Add(kartNo, i.AcikHesapKapat)
                            Return i.AcikHesapKapat
                        End If
                    Next
                Next
            End If
            hesapKapama.Add(kartNo, False)
        End If
        Return False
    End Function

    Private Shared _instance As KartaOtomatikUrun
    Private Shared ReadOnly [Lock] As New Object()

    Public Shared ReadOnly Property GetInstance() As KartaOtomatikUrun
        Get
            ' Thread güvenli Instance yapısı.
            SyncLock [Lock]
                If IsNothing(_instance) Then
                    _instance = New KartaOtomatikUrun()
                End If

                Return _instance
            End SyncLock
        End Get
    End Property

    Private Sub New()
        Try
            ' A missing key makes AppSettings return Nothing, so ToString throws, and the Catch
            ' turns that into a Nothing _info.
            Dim data = Configuration.ConfigurationManager.AppSettings("karta_otomatik_urun").ToString()
            If data.ExNotEmpty Then
                _info = JsonConvert.DeserializeObject(Of List(Of Info))(data)
            End If
        Catch ex As Exception
            _info = Nothing
        End Try
    End Sub
End Class

#End Region

Public Class MaximumSatis

    ''' <summary>
    ''' Lazy(Of T) creates the instance on first use in a thread-safe way, so the barcode query runs
    ''' once per process.
    ''' </summary>
    Private Shared ReadOnly Lazy As New Lazy(Of MaximumSatis)(Function() New MaximumSatis())

    Private ReadOnly _list As List(Of MaximumSatisAdet)

    ''' <summary>
    ''' Only the latest key is cached. A different barcode, cari or uniqId clears the cache, while
    ''' repeated calls with the same key return the same ResultMS without querying again.
    ''' </summary>
    Public Function Max(barkod As String, cariId As Long, uniqId As String) As ResultMS
        Dim r As New ResultMS
        If _list.Count = 0 Then
            Return r
        End If

        Dim key = getKey(barkod, cariId, uniqId)
        If key <> oldKey Then
            cache.Clear()
            oldKey = key
        End If

        If cache.ContainsKey(key) = False Then
            ' Every matching row is applied in turn, so if a barcode appears twice the later row
            ' wins.
            For Each item In _list
                If item.Barkod.Trim = barkod.Trim Then
                    If item.GunlukAdet > 0 And item.Gunluk AndAlso
                        cariId <> VarsayilanCari Then
                        ' The daily limit applies only when Gunluk is set and the cari is not
                        ' VarsayilanCari. Other sales fall through to the per-sale Adet.
                        Dim gunlukSatisAdeti = DblServer.GetDecimal("EXEC GUNLUK_SATIS_ADETI @CARI=" & cariId & ",@BARKOD='" & barkod.Replace("'", "''") & "',@LOKASYON=" & Lokasyon)
                        ' The remaining quantity is the daily limit minus today's count, and it
                        ' can go negative: a limit of 5 with 7 sold gives -2. CInt rounds half to
                        ' even, so 5 - 2.5 = 2.5 becomes 2.
                        r.Miktar = CInt(item.GunlukAdet - gunlukSatisAdeti)
                        r.Has = True
                    ElseIf item.Adet > 0 Then
                        r.Has = True
                        r.Miktar = item.Adet
                    End If
                End If
            Next
            cache.Add(key, r)
            Return r
        End If
        Return cache(key)
    End Function

    Private oldKey As String
    Private Shared Function getKey(barkod As String, cariId As Long, uniqId As String) As String
        Return barkod & "_" & cariId & "_" & uniqId
    End Function

    Private ReadOnly cache As New Dictionary(Of String, ResultMS)

    Public Shared ReadOnly Property GetInstance As MaximumSatis
        Get
            Return Lazy.Value
        End Get
    End Property

    Public Class MaximumSatisAdet
        Public Adet As Integer
        Public Barkod As String
        Public Gunluk As Boolean
        Public GunlukAdet As Integer
    End Class

    Private Sub New()
        ' Loaded once at construction, so limits changed in the database afterwards are not seen
        ' until restart.
        _list = DataDapper.GetList(Of MaximumSatisAdet)("SELECT BARKOD,POS_MAX_SATIS_ADETI AS ADET,GUNLUK,GUNLUK_ADET AS GunlukAdet FROM STOK_BARKOD WHERE ISNULL(GUNLUK_ADET,0) >0 OR ISNULL(POS_MAX_SATIS_ADETI,0) >0")
    End Sub
End Class

''' <summary>
''' Has False with Miktar 0 means no limit. Otherwise Miktar is the largest quantity allowed.
''' </summary>
Public Class ResultMS
    Public Property Has As Boolean
    Public Property Miktar As Integer


    Public Sub New()
        Has = False
        Miktar = 0
    End Sub
End Class
