Imports Entegrasyon
Imports Extensions

Public Class ManageEntegrasyon
    ''' <summary>
    ''' Holds only the integrations whose platform flag allowed them at construction. Every action
    ''' method looks an integration up here by EntInfo.Id and stops at the first match.
    ''' </summary>
    Private ReadOnly Entagrasyonlar As List(Of IEntegrasyon)

    ''' <summary>
    ''' A descriptor list kept in step with Entagrasyonlar: the constructor adds one entry here for
    ''' each integration it adds, in the same order.
    ''' </summary>
    Public Firmalar As New List(Of EntTypeDto)
    ''' <summary>
    ''' Lazy(Of T) with its default constructor builds the single instance once, even under
    ''' concurrent first access. The constructor sets a control's visibility on the main form, so
    ''' the first GetInstance read should happen on the UI thread.
    ''' </summary>
    Private Shared ReadOnly Lazy As Lazy(Of ManageEntegrasyon) = New Lazy(Of ManageEntegrasyon)(Function() New ManageEntegrasyon())

    ''' <summary>
    ''' Queue of responses that a platform answered with failure, shared by the singleton. Action
    ''' methods append to it on failure and BasarisizCevaplariYenidenGonder retries it. Both replace
    ''' the list with a filtered copy rather than removing items in place.
    ''' </summary>
    Private Shared _basarisizCevaplar As List(Of BasarisizCevap) = New List(Of BasarisizCevap)

    ''' <summary>
    ''' True while a BasarisizCevaplariYenidenGonder pass is running.
    ''' </summary>
    Private Shared _yenidenGonderiliyor As Boolean


    Public Shared ReadOnly Property GetInstance As ManageEntegrasyon
        Get
            Return Lazy.Value
        End Get
    End Property

    Public ReadOnly Property HasEntagrasyon As Boolean
        Get
            ' True only when the constructor added at least one integration. With no usable rows
            ' it stays False for the life of the instance.
            Return Entagrasyonlar.ExNotEmptyList
        End Get
    End Property

    Private Sub New()
        Entagrasyonlar = New List(Of IEntegrasyon)
        ' Platform rows come from a stored procedure filtered by this PC and the login location.
        ' Both values are concatenated straight into the command text.
        Dim EntInfos = DataDapper. _
            GetList(Of EntFirmaInfo)( _
              "POS_GET_ENTAGRASYONLAR @PCID=" & Sabitler.PcId & ",@LOKASYON=" & Sabitler.LokasyonGiris)
        ' With no rows the status indicator is hidden and the list stays empty, so every action
        ' method falls through to its not-found return.
        If EntInfos.ExEmptyList Then
            AnaFrm.ENT_DURUM.Visible = False
            Exit Sub
        End If
        AnaFrm.ENT_DURUM.Visible = True
        For Each firmaInfo As EntFirmaInfo In EntInfos
            ' A row is used only when its platform's flag in Sabitler is set. Rows for other
            ' platforms, or with the flag off, are skipped without notice. An empty Path is
            ' replaced by a fixed default base address before the manager receives the row.
            If firmaInfo.Firma = EntFirma.YemekSepeti And Sabitler.Ysl Then
                If firmaInfo.Path.ExEmpty() Then firmaInfo.Path = "https://deliveryhero-proxy.example:32103/api/"
                Entagrasyonlar.Add(New ManageYemekSepeti With {.EntInfo = firmaInfo})
                Firmalar.Add(New EntTypeDto(firmaInfo.Id, firmaInfo.Firma.ToString, firmaInfo.Status, firmaInfo.Name))
            ElseIf firmaInfo.Firma = EntFirma.Trendyol And Sabitler.Trnd Then
                If firmaInfo.Path.ExEmpty() Then firmaInfo.Path = "https://api.trendyol.com/mealgw/suppliers/"
                Entagrasyonlar.Add(New ManageTrendyol With {.EntInfo = firmaInfo})
                Firmalar.Add(New EntTypeDto(firmaInfo.Id, firmaInfo.Firma.ToString, firmaInfo.Status, firmaInfo.Name))
            ElseIf firmaInfo.Firma = EntFirma.NorsatiaPaket Then
                ' NorsatiaPaket gets no default path, so its Path is used exactly as loaded.
                If Sabitler.NorsatiaPaketEntegrasyonuVarmi Then
                    Entagrasyonlar.Add(New ManageNorsatiaPaket With {.EntInfo = firmaInfo})
                    Firmalar.Add(New EntTypeDto(firmaInfo.Id, firmaInfo.Firma.ToString, firmaInfo.Status, firmaInfo.Name))
                End If
            ElseIf firmaInfo.Firma = EntFirma.MigrosYemek And Sabitler.Mgrs Then
                If firmaInfo.Path.ExEmpty() Then firmaInfo.Path = "https://gourmet.migrosonline.com"
                Entagrasyonlar.Add(New ManageMigrosYemek With {.EntInfo = firmaInfo})
                Firmalar.Add(New EntTypeDto(firmaInfo.Id, firmaInfo.Firma.ToString, firmaInfo.Status, firmaInfo.Name))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Starts each integration, writes its info to the log and subscribes to its status event, in
    ''' that order.
    ''' </summary>
    Public Sub Baslat()
        If Entagrasyonlar.ExNotEmptyList Then
            For Each yemekSepeti As IEntegrasyon In Entagrasyonlar
                yemekSepeti.Basla(Nothing)
                Sabitler.GetLog("ManageEntegrasyon").WriteLog(yemekSepeti.EntInfo.ToString())
                ' The handler is attached after Basla returns, so a status change raised while
                ' Basla is still running is not forwarded.
                AddHandler yemekSepeti.EntInfo.StatusDegisti, AddressOf _statusDegisti
            Next
        End If
    End Sub

    Public Event StatusDegisti(newStatus As EntegrasyonStatus, oldStatus As EntegrasyonStatus, firma As EntFirma)

    Private Sub _statusDegisti(newStatus As EntegrasyonStatus, oldStatus As EntegrasyonStatus, firma As EntFirma)
        ' The ding plays only on a real change. The event below is still raised for every
        ' notification, including ones where the status stayed the same.
        If Not newStatus = oldStatus Then
            SesVerEnt.GetInstance.SesVerDing()
        End If

        RaiseEvent StatusDegisti(newStatus, oldStatus, firma)
    End Sub

    ''' <summary>
    ''' Returns True as soon as any integration is Kapali. With none loaded it returns False.
    ''' </summary>
    Public Function StatusuKapaliOlanVarmi() As Boolean
        If Entagrasyonlar.ExNotEmptyList Then
            For Each ent As IEntegrasyon In Entagrasyonlar
                If ent.EntInfo.Status = EntegrasyonStatus.Kapali Then Return True
            Next
        End If

        Return False
    End Function

    Public Function GetEntagrasyon(entId As Long) As IEntegrasyon
        ' Returns Nothing when no integration has this id.
        Return Entagrasyonlar.FirstOrDefault(Function(x) x.EntInfo.Id = entId)
    End Function

    ''' <summary>
    ''' For every queued entry of this order, collects the entries RemoveCevap matches. An entry
    ''' always matches itself, so every queued entry for the order, across all integrations, ends up
    ''' removed. Items are gathered first and the shared list is rebuilt with Except afterwards, so
    ''' the list being enumerated is never changed inside the loop.
    ''' </summary>
    Private Sub BasarisizCevaplardanSil(siparisId As String)
        Dim list As List(Of BasarisizCevap) = New List(Of BasarisizCevap)()
        For Each item As BasarisizCevap In _basarisizCevaplar
            If Not list.Contains(item) AndAlso item.siparisId = siparisId Then RemoveCevap(item, list)
        Next

        If list.Count > 0 Then _basarisizCevaplar = _basarisizCevaplar.Except(list).ToList()
    End Sub

    ''' <summary>
    ''' Adds every queued entry with the same order and integration whose Sira is less than or equal
    ''' to this one's. Example: entries with Sira 1, 2 and 3 exist for order A on integration 5.
    ''' Passing the Sira 2 entry collects 1 and 2 and leaves 3 queued.
    ''' </summary>
    Private Sub RemoveCevap(cevap As BasarisizCevap, basarililar As List(Of BasarisizCevap))
        basarililar.AddRange(_basarisizCevaplar _
                                 .Where(Function(item) cevap.siparisId = item.siparisId AndAlso item.entId = cevap.entId) _
                                 .Where(Function(item) item.Sira <= cevap.Sira))
    End Sub

    ''' <summary>
    ''' Returns an empty string for an unknown id, so the log line then starts with just the action
    ''' name.
    ''' </summary>
    Private Function _getFirma(entId As Long) As String
        For Each entegrasyon As IEntegrasyon In Entagrasyonlar
            If entegrasyon.EntInfo.Id = entId Then Return entegrasyon.EntInfo.Firma.ToString()
        Next

        Return String.Empty
    End Function

    ''' <summary>
    ''' Flushes the retry queue, then sends the accept to the matching integration. A False answer
    ''' queues a KabulEdildi for later retry, and a True answer clears every queued entry for the
    ''' order. An unknown entId returns True with nothing sent. An exception is logged and returns
    ''' False without queuing anything.
    ''' </summary>
    Public Async Function Kabul(entId As Long, siparisId As String, Optional kabulDakikasi As Integer = 30, Optional ileriZamanli As Boolean = False, Optional messageId As String = "") As Task(Of Boolean)
        Try
            ' This is an Async Sub, so it is not awaited. It runs until its first pending platform
            ' call, then control returns here, and the new action goes out while retries may still
            ' be in flight.
            BasarisizCevaplariYenidenGonder()
            For Each ent In Entagrasyonlar
                If ent.EntInfo.Id = entId Then
                    Dim result = Await ent.Kabul(siparisId, kabulDakikasi, ileriZamanli, messageId)
                    If Not result.ExTrue Then
                        ' Only the fields set here travel with the retry.
                        ' BasarisizCevaplariYenidenGonder resends the accept with an empty message
                        ' id.
                        _basarisizCevaplar.Add(New KabulEdildi(ent) With {
                                        .entId = entId,
                                    .siparisId = siparisId,
                                    .KabulDakikasi = kabulDakikasi,
                                    .IleriZamanli = ileriZamanli,
                                    .MesssageId = messageId
                                    })
                    Else
                        BasarisizCevaplardanSil(siparisId)
                    End If

                    Return result
                End If

            Next

            ' Reached only when no integration has entId.
            Return True
        Catch ex As Exception
            Sabitler.GetLog("ManageEntegrasyon").WriteError(_getFirma(entId) & " Kabul : " & siparisId, ex)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Follows the same flow as Kabul, queuing a RedEdildi entry that carries the cancel reason.
    ''' </summary>
    Public Async Function Red(entId As Long, siparisId As String, cancelDto As CancelDto, messsageId As String) As Task(Of Boolean)
        Try
            BasarisizCevaplariYenidenGonder()
            For Each ent In Entagrasyonlar
                If ent.EntInfo.Id = entId Then
                    Dim result = Await ent.Red(siparisId, cancelDto, messsageId)
                    If Not result.ExTrue Then
                        _basarisizCevaplar.Add(New RedEdildi(ent) With {
                                        .entId = entId,
                                    .siparisId = siparisId,
                                     .CancelDto = cancelDto,
                                     .MesssageId = messsageId
                                    })
                    Else
                        ' For Trendyol the status is fetched again after a successful reject. The
                        ' returned value is not used here.
                        If ent.EntInfo.Firma = EntFirma.Trendyol Then
                            Await (ent.GetStatus())
                        End If

                        BasarisizCevaplardanSil(siparisId)
                    End If

                    Return result
                End If

            Next

            Return True
        Catch ex As Exception
            Sabitler.GetLog("ManageEntegrasyon").WriteError(_getFirma(entId) & " Red : " & siparisId, ex)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Follows the same flow as Kabul. The courier id is kept on the YolaCikti entry so that a
    ''' retry sends it again.
    ''' </summary>
    Public Async Function Yolda(entId As Long, siparisId As String, paketciId As Long) As Task(Of Boolean)

        Try
            BasarisizCevaplariYenidenGonder()

            For Each ent In Entagrasyonlar
                If ent.EntInfo.Id = entId Then
                    Dim result = Await ent.Yolda(siparisId, paketciId)
                    If Not result.ExTrue Then
                        _basarisizCevaplar.Add(New YolaCikti(ent) With {
                                                   .entId = entId,
                                               .siparisId = siparisId,
                                               .PaketciId = paketciId
                                               })
                    Else
                        BasarisizCevaplardanSil(siparisId)
                    End If

                    Return result
                End If

            Next

            Return True
        Catch ex As Exception
            Sabitler.GetLog("ManageEntegrasyon").WriteError(_getFirma(entId) & " Yolda : " & siparisId, ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Unlike the other order actions, this does no retry flush and no queuing: a False result is
    ''' simply returned to the caller.
    ''' </summary>
    Public Async Function Hazirlaniyor(entId As Long, siparisId As String) As Task(Of Boolean)

        Try
            For Each ent In Entagrasyonlar
                If ent.EntInfo.Id = entId Then
                    Return Await ent.Hazirlaniyor(siparisId)
                End If

            Next

            Return True
        Catch ex As Exception
            Sabitler.GetLog("ManageEntegrasyon").WriteError(_getFirma(entId) & " Hazirlaniyor : " & siparisId, ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Works the same way as Hazirlaniyor, for the ready state.
    ''' </summary>
    Public Async Function Hazirlandi(entId As Long, siparisId As String) As Task(Of Boolean)

        Try
            For Each ent In Entagrasyonlar
                If ent.EntInfo.Id = entId Then
                    Return Await ent.Hazirlandi(siparisId)
                End If

            Next

            Return True
        Catch ex As Exception
            Sabitler.GetLog("ManageEntegrasyon").WriteError(_getFirma(entId) & " Hazirlaniyor : " & siparisId, ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Follows the same retry flow as Kabul, with a TeslimEdildi entry that holds only the order.
    ''' </summary>
    Public Async Function TeslimEdildi(entId As Long, siparisId As String) As Task(Of Boolean)
        Try
            BasarisizCevaplariYenidenGonder()
            For Each ent In Entagrasyonlar
                If ent.EntInfo.Id = entId Then
                    Dim result = Await ent.TeslimEdildi(siparisId)
                    If Not result.ExTrue Then
                        _basarisizCevaplar.Add(New TeslimEdildi(ent) With {
                                    .entId = entId,
                                .siparisId = siparisId
                                })
                    Else
                        BasarisizCevaplardanSil(siparisId)
                    End If

                    Return result
                End If

            Next

            Return True
        Catch ex As Exception
            Sabitler.GetLog("ManageEntegrasyon").WriteError(_getFirma(entId) & " TeslimEdildi : " & siparisId, ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Follows the same retry flow, with a KuryeCagir entry. On failure the log label reads
    ''' KuryeyeTeslimEdildi.
    ''' </summary>
    Public Async Function KuryeCagir(entId As Long, siparisId As String) As Task(Of Boolean)
        Try
            BasarisizCevaplariYenidenGonder()
            For Each ent In Entagrasyonlar
                If ent.EntInfo.Id = entId Then
                    Dim result = Await ent.KuryeCagir(siparisId)
                    If Not result.ExTrue Then
                        _basarisizCevaplar.Add(New KuryeCagir(ent) With {
                                    .entId = entId,
                                .siparisId = siparisId
                                })
                    Else
                        BasarisizCevaplardanSil(siparisId)
                    End If

                    Return result
                End If

            Next

            Return True
        Catch ex As Exception
            Sabitler.GetLog("ManageEntegrasyon").WriteError(_getFirma(entId) & " KuryeyeTeslimEdildi : " & siparisId, ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Follows the same flow as Red, including the Trendyol status refresh after success, with an
    ''' IptalEdildi entry.
    ''' </summary>
    Public Async Function Iptal(entId As Long, siparisId As String, cancelDto As CancelDto) As Task(Of Boolean)
        Try
            BasarisizCevaplariYenidenGonder()
            For Each ent In Entagrasyonlar
                If ent.EntInfo.Id = entId Then
                    Dim result = Await ent.Iptal(siparisId, cancelDto)
                    If Not result.ExTrue Then
                        _basarisizCevaplar.Add(New IptalEdildi(ent) With {
                                                  .entId = entId,
                                              .siparisId = siparisId,
                                             .CancelDto = cancelDto
                                              })
                    Else
                        If ent.EntInfo.Firma = EntFirma.Trendyol Then
                            Await (ent.GetStatus())
                        End If

                        BasarisizCevaplardanSil(siparisId)
                    End If

                    Return result
                End If

            Next

            Return True
        Catch ex As Exception
            Sabitler.GetLog("ManageEntegrasyon").WriteError(_getFirma(entId) & " Iptal : " & siparisId, ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Has no Try block, so an exception from the platform reaches the caller. An unknown id yields
    ''' an empty list.
    ''' </summary>
    Public Async Function IptalSebebi(entId As Long, siparisId As String) As Task(Of List(Of CancelDto))
        For Each ent In Entagrasyonlar
            If ent.EntInfo.Id = entId Then
                Return Await ent.IptalSebepleri(siparisId)
            End If
        Next

        Return New List(Of CancelDto)
    End Function

    ''' <summary>
    ''' Sets the local status to Acik only when the platform confirms. A refusal leaves the status
    ''' unchanged and returns False. An unknown id returns True.
    ''' </summary>
    Public Async Function Ac(entId As Long) As Task(Of Boolean)
        Try
            For Each ent In Entagrasyonlar
                If ent.EntInfo.Id = entId Then
                    Dim result = Await ent.Ac()
                    If result Then
                        ent.EntInfo.Status = EntegrasyonStatus.Acik
                        Return True
                    End If

                    Return False
                End If
            Next

            Return True
        Catch ex As Exception
            Sabitler.GetLog("ManageEntegrasyon").WriteError(_getFirma(entId) & " Ac ", ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Mirrors Ac but sets Kapali on confirmation, which StatusuKapaliOlanVarmi then reports.
    ''' </summary>
    Public Async Function Kapat(entId As Long) As Task(Of Boolean)
        Try
            For Each ent In Entagrasyonlar
                If ent.EntInfo.Id = entId Then
                    Dim result = Await ent.Kapat
                    If result Then
                        ent.EntInfo.Status = EntegrasyonStatus.Kapali
                        Return True
                    End If

                    Return False
                End If
            Next

            Return True
        Catch ex As Exception
            Sabitler.GetLog("ManageEntegrasyon").WriteError(_getFirma(entId) & " Kapat ", ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Mirrors Ac but sets Yogun on confirmation.
    ''' </summary>
    Public Async Function Yogun(entId As Long) As Task(Of Boolean)
        Try
            For Each ent In Entagrasyonlar
                If ent.EntInfo.Id = entId Then
                    Dim result = Await ent.Yogun
                    If result Then
                        ent.EntInfo.Status = EntegrasyonStatus.Yogun
                        Return True
                    End If

                    Return False
                End If
            Next

            Return True
        Catch ex As Exception
            Sabitler.GetLog("ManageEntegrasyon").WriteError(_getFirma(entId) & " Yogun ", ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' An unknown id and an exception both yield ResultEntegrasyonStatus.Fail().
    ''' </summary>
    Public Async Function GetStatus(entId As Long) As Task(Of ResultEntegrasyonStatus)
        Try
            For Each ent In Entagrasyonlar
                If ent.EntInfo.Id = entId Then Return Await ent.GetStatus()
            Next

            Return ResultEntegrasyonStatus.Fail()
        Catch ex As Exception
            Sabitler.GetLog("ManageEntegrasyon").WriteError(_getFirma(entId) & " GetStatus", ex)
            Return ResultEntegrasyonStatus.Fail()
        End Try
    End Function

    ''' <summary>
    ''' Each call makes one retry attempt for every queued response that still has attempts left.
    ''' A call made while an earlier pass is still running returns at once.
    ''' </summary>
    Private Async Sub BasarisizCevaplariYenidenGonder()
        If _yenidenGonderiliyor Then Exit Sub
        _yenidenGonderiliyor = True
        Dim basarisizlar As List(Of BasarisizCevap) = New List(Of BasarisizCevap)()
        Dim basarisizlarHelper = New List(Of BasarisizCevap)()
        ' Works on a snapshot because the awaits below let other action methods add to or replace
        ' _basarisizCevaplar mid-loop. The final Except runs against whatever list is current at
        ' that point, so entries added in the meantime survive.
        basarisizlarHelper.AddRange(_basarisizCevaplar)
        Dim success As Boolean
        For Each basarisiz As BasarisizCevap In basarisizlarHelper
            ' Skips entries that an earlier RemoveCevap in this pass has already collected.
            If Not basarisizlar.Contains(basarisiz) Then
                ' An entry is retried while DenemeSayisi is zero or more, and the count drops
                ' after each attempt, whether it failed or not. Once the count is negative the
                ' entry is dropped without sending. Example: an entry holding 1 is tried at 1 and
                ' at 0, then removed on the next pass.
                If basarisiz.DenemeSayisi >= 0 Then
                    ' Reset for each entry, so an entry of a type not listed below counts as
                    ' failed instead of inheriting the previous result.
                    success = False
                    Try
                    If TypeOf basarisiz Is KabulEdildi Then
                        success = Await basarisiz.Entagrasyon.Kabul(basarisiz.siparisId, basarisiz.KabulDakikasi, basarisiz.IleriZamanli, "")
                    ElseIf TypeOf basarisiz Is RedEdildi Then
                        success = Await basarisiz.Entagrasyon.Red(basarisiz.siparisId, basarisiz.CancelDto, basarisiz.MesssageId)
                    ElseIf TypeOf basarisiz Is YolaCikti Then
                        success = Await basarisiz.Entagrasyon.Yolda(basarisiz.siparisId, basarisiz.PaketciId)
                    ElseIf TypeOf basarisiz Is TeslimEdildi Then
                        success = Await basarisiz.Entagrasyon.TeslimEdildi(basarisiz.siparisId)
                    ElseIf TypeOf basarisiz Is KuryeCagir Then
                        success = Await basarisiz.Entagrasyon.KuryeCagir(basarisiz.siparisId)
                    ElseIf TypeOf basarisiz Is IptalEdildi Then
                        success = Await basarisiz.Entagrasyon.Iptal(basarisiz.siparisId, basarisiz.CancelDto)
                    End If
                    Catch ex As Exception
                        Sabitler.GetLog("ManageEntegrasyon").WriteError(_getFirma(basarisiz.entId) & " BasarisizCevaplariYenidenGonder : " & basarisiz.siparisId, ex)
                        success = False
                    End Try

                    ' A success removes this entry together with older ones for the same order and
                    ' integration, namely those whose Sira is not above it.
                    If success Then RemoveCevap(basarisiz, basarisizlar)
                    basarisiz.DenemeSayisi -= 1
                Else
                    RemoveCevap(basarisiz, basarisizlar)
                End If
            End If
        Next

        ' Skipped when nothing was collected, so the shared list is left as is.
        If basarisizlar.Count > 0 Then _basarisizCevaplar = _basarisizCevaplar.Except(basarisizlar).ToList()
        _yenidenGonderiliyor = False
    End Sub

    ''' <summary>
    ''' Returns False for an unknown id, unlike the status and order actions, which return True.
    ''' </summary>
    Public Async Function SaveProducts(entId As Long) As Task(Of Boolean)
        Try
            For Each ent In Entagrasyonlar
                If ent.EntInfo.Id = entId Then
                    Return Await ent.SaveProducts()
                End If
            Next

            Return False
        Catch ex As Exception
            Sabitler.GetLog("ManageEntegrasyon").WriteError(_getFirma(entId) & " SaveProducts ", ex)
            Return False
        End Try
    End Function
End Class
