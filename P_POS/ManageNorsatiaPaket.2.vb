Imports Entegrasyon
Imports Extensions

''' <summary>
''' Polls one package at a time from NorsatiaPaketSync, turns a new one into a local order and
''' either saves it automatically or opens the caller window, then reports status changes back
''' through SetStatus and CompanyStatus. The Windows Forms timer is passed through Basla,
''' Timmer_Tick and Work. It is stopped for each pass and restarted in Work's Finally block, so only
''' one pass runs at a time.
''' </summary>
Public Class ManageNorsatiaPaket
    Inherits UtilEntegrasyon
    Implements IEntegrasyon

    Public Property EntInfo As EntFirmaInfo Implements IEntegrasyon.EntInfo

#Region "Monitoring"
    ''' <summary>
    ''' The first call creates a timer with a 1 ms interval so the first poll runs almost at once.
    ''' The Tick handler is attached only at creation, so a timer passed back in is never subscribed
    ''' twice.
    ''' </summary>
    Public Sub Basla(Optional timer As Object = Nothing) Implements IEntegrasyon.Basla
        If IsNothing(timer) Then
            timer = New Timer With {.Interval = 1}
            AddHandler TryCast(timer, Timer).Tick, AddressOf Timmer_Tick
        Else
            ' An interval still at 1 means Work never set one, for example because there was no
            ' connection, so polling falls back to every 30 seconds.
            If TryCast(timer, Timer).Interval = 1 Then
                TryCast(timer, Timer).Interval = 30000
            End If
        End If
        TryCast(timer, Timer).Start()
    End Sub
    Private Sub Timmer_Tick(sender As Object, e As EventArgs)
        Dim timer As Timer = TryCast(sender, Timer)
        ' Stopping first keeps a new tick from starting another pass while this one runs. Work
        ' restarts the timer through Basla.
        timer.Stop()
        Work(timer)
    End Sub
    Private Sub Work(timer As Timer)
        Try
            If InternetConnection.GetInstance.IsConnededNet Then
                Dim result As NorsatiaPaketInfo = NorsatiaPaketSync.GetInstance.PaketKotrol()


                ' SiparisVarmi only checks for a non-null package, so durum values other than 1
                ' and 7 still count as a successful poll and shorten the interval below.
                If SiparisVarmi(result) Then
                    If result.durum = 1 Then
                        ' NORSATIA_PAKET_ALINDIMI tells whether this package id was already taken
                        ' in locally. A package already taken in is only confirmed again as
                        ' ONAYLANDI and is not mapped a second time.
                        If Not Sabitler.DblLocal.HasResult("EXEC NORSATIA_PAKET_ALINDIMI @ID=" & result.id).Value Then
                            ' When EntLog contains "E", the raw package is written to a file named
                            ' with its id.
                            If Sabitler.EntLog.Contains("E") Then
                                result.ExToFile(result.id.ToString, "NorsatiaPaket")
                            End If
                            Dim siparis As EntSiparis = Map(result)
                            ' Map puts the package id into siparis.Id, so VarsaKabulet checks the
                            ' same id as the stored procedure above.
                            If Not VarsaKabulet(siparis.Id, Me) Then
                                If Sabitler.BiNorsatiaPaketOtomatikPark Then
                                    Using otomatiKayit As New OtomatiKayit(siparis, Me)
                                        ' The automatic path saves the order directly. The other
                                        ' path opens the caller window with the order, this
                                        ' integration and the timer.
                                        otomatiKayit.Kaydet(30, True, True)
                                    End Using
                                Else
                                    CallerManeger.GetInstance.Open(siparis.Custemer.CustomerPhone, True, Nothing, Nothing, 1, New CallerEntInfo(siparis, Me, timer))
                                End If
                            End If
                        Else
                            NorsatiaPaketSync.GetInstance.SetStatus(result.id, NorsatiaPaketSync.Status.ONAYLANDI)
                        End If
                    ElseIf result.durum = 7 Then
                        ' A package with durum 7 is reported back as IPTAL_EDILDI when it was
                        ' never taken in locally, or when it is already recorded as cancelled. A
                        ' package that was taken in but is not recorded as cancelled gets no
                        ' status call here.
                        If Not Sabitler.DblLocal.HasResult("EXEC NORSATIA_PAKET_ALINDIMI @ID=" & result.id).Value OrElse Sabitler.DblLocal.HasResult("EXEC NORSATIA_PAKET_IPTAL_EDILDIMI @ID=" & result.id).Value Then
                            NorsatiaPaketSync.GetInstance.SetStatus(result.id, NorsatiaPaketSync.Status.IPTAL_EDILDI)
                        End If
                    End If
                    ' After a non-null poll, the next interval is 5 seconds in automatic mode or
                    ' 15 seconds otherwise. An interval of 31000 is kept as it is, and a null
                    ' package backs off to 30 seconds.
                    If timer.Interval <> 31000 Then
                        If Sabitler.BiNorsatiaPaketOtomatikPark Then
                            timer.Interval = 5000
                        Else
                            timer.Interval = 15000
                        End If
                    End If
                Else
                    timer.Interval = 30000
                End If

            End If
        Catch ex As Exception
            Sabitler.GetLog("ManageNorsatiaPaket").WriteError("BaslaAsync", ex)
        Finally
            ' Finally runs after an exception too, so the timer is always restarted.
            Basla(timer)
        End Try
    End Sub

    Private Shared Function SiparisVarmi(result As NorsatiaPaketInfo) As Boolean
        Return Not IsNothing(result)
    End Function


#End Region

    Private Function Map(temp As NorsatiaPaketInfo) As EntSiparis
        ' Looks up the table by masa_id in the LOCAL database so the order carries its MasaInfo.
        Dim masa As MasaInfo = DataDapper.GetValue(Of MasaInfo)("EXEC PosMasaAraId @ID=" & temp.masa_id, False, 120, "LOCAL")
        Dim result As EntSiparis
        ' The package id fills Id, Kod and CardNumber alike.
        result = New EntSiparis With {
            .EntragrasyonFirma = EntFirma.EmekPaket,
            .EntagrasyonFirmaId = EntInfo.Id,
            .Id = temp.id.ToString,
            .Kod = temp.id.ToString,
            .DeliveryType = "",
            .MasaInfo = masa,
            .Custemer = New CustemerInfo() With {
            .Adres = temp.GetAdress,
            .CustomerPhone = temp.telefon,
            .CustomerName = temp.musteri_ad,
            .AdressName = "Norsatia Paket",
            .CardNumber = temp.id.ToString
            },
            .Products = New List(Of EntUrun)()
        }
        For Each item In temp.Urunler
            AddProduct(result, item)
        Next
        Return result
    End Function

    Private Sub AddProduct(result As EntSiparis, item As NorsatiaPaketUrun)
        Dim P As New SaveProduct(item.barkod, item.ad, Sabitler.Conv.CDec_(item.fiyat, Decimal.Zero), "", EntFirma.EmekPaket, EntInfo.Name)
        ' The package barcode serves as both Id and Barkod, so the product keeps the barcode it
        ' was sent with.
        Dim ut As New EntUrun With {
            .Id = item.barkod,
        .Barkod = item.barkod,
        .Ad = item.ad,
        .Miktar = item.miktar,
        .Fiyat = item.fiyat
        }
        ' Each bundled item takes the parent's quantity rather than its own. For example, a parent
        ' with miktar 2 gives every bundled line Miktar 2. A null or empty list adds nothing.
        If Not IsNothing(item.birliktesatilanlar) Then
            If item.birliktesatilanlar.Count > 0 Then
                For Each birt In item.birliktesatilanlar
                    Dim birunu = New EntUrun()
                    birunu.Id = birt.barkod
                    birunu.Barkod = birt.barkod
                    birunu.Miktar = item.miktar
                    birunu.Ad = birt.ad
                    birunu.Fiyat = birt.fiyat
                    ut.BirlikteSatilanlar.Add(birunu)

                Next
            End If
        End If
        ' Notes follow the bundled items in the same BirlikteSatilanlar list. They have an empty
        ' id and barcode, the parent's quantity and their own price.
        For Each not1 In item.notlar
            Dim birunu = New EntUrun()
            birunu.Id = ""
            birunu.Barkod = ""
            birunu.Miktar = item.miktar
            birunu.Ad = not1.ad
            birunu.Fiyat = not1.fiyat
            ut.BirlikteSatilanlar.Add(birunu)
        Next
        result.Products.Add(ut)
    End Sub

    ''' <summary>
    ''' The class holds no timer reference, so there is nothing here to stop.
    ''' </summary>
    Public Sub Durdur() Implements IEntegrasyon.Durdur

    End Sub
    Public Function Kabul(siparisId As String, Optional kabulDakikasi As Integer = 30, Optional ileriZamanli As Boolean = False, Optional messageId As String = "") As Task(Of Boolean) Implements IEntegrasyon.Kabul
        ' Every status method converts siparisId through CInt_ with 0 as the fallback and reports
        ' True whatever SetStatus does.
        NorsatiaPaketSync.GetInstance.SetStatus(Sabitler.Conv.CInt_(siparisId, 0), NorsatiaPaketSync.Status.ONAYLANDI)
        Return Task.FromResult(True)
    End Function
    Public Function Red(siparisId As String, cancelDto As CancelDto, messsageId As String) As Task(Of Boolean) Implements IEntegrasyon.Red
        NorsatiaPaketSync.GetInstance.SetStatus(Sabitler.Conv.CInt_(siparisId, 0), NorsatiaPaketSync.Status.REDDEDILDI)
        Return Task.FromResult(True)
    End Function

    Public Function Yolda(siparisId As String, Optional paketciId As Long = 0) As Task(Of Boolean) Implements IEntegrasyon.Yolda
        ' Yolda is the only status call that also forwards paketciId.
        NorsatiaPaketSync.GetInstance.SetStatus(Sabitler.Conv.CInt_(siparisId, 0), NorsatiaPaketSync.Status.YOLDA, paketciId)
        Return Task.FromResult(True)
    End Function

    Public Function TeslimEdildi(siparisId As String) As Task(Of Boolean) Implements IEntegrasyon.TeslimEdildi
        NorsatiaPaketSync.GetInstance.SetStatus(Sabitler.Conv.CInt_(siparisId, 0), NorsatiaPaketSync.Status.TESLIM_EDILDI)
        Return Task.FromResult(True)
    End Function


    Public Function Iptal(siparisId As String, cancelBody As CancelDto) As Task(Of Boolean) Implements IEntegrasyon.Iptal
        NorsatiaPaketSync.GetInstance.SetStatus(Sabitler.Conv.CInt_(siparisId, 0), NorsatiaPaketSync.Status.IPTAL_EDILDI)
        Return Task.FromResult(True)
    End Function

    Public Function Hazirlaniyor(siparisId As String) As Task(Of Boolean) Implements IEntegrasyon.Hazirlaniyor
        NorsatiaPaketSync.GetInstance.SetStatus(Sabitler.Conv.CInt_(siparisId, 0), NorsatiaPaketSync.Status.HAZIRLANIYOR)
        Return Task.FromResult(True)
    End Function

    Public Function Ac() As Task(Of Boolean) Implements IEntegrasyon.Ac
        ' Ac, Kapat and Yogun send CompanyStatus 2, 0 and 1 respectively, and they always report
        ' success.
        NorsatiaPaketSync.GetInstance.CompanyStatus(2)
        Return Task.FromResult(True)
    End Function

    Public Function Kapat() As Task(Of Boolean) Implements IEntegrasyon.Kapat
        NorsatiaPaketSync.GetInstance.CompanyStatus(0)
        Return Task.FromResult(True)
    End Function

    Public Function Yogun() As Task(Of Boolean) Implements IEntegrasyon.Yogun
        NorsatiaPaketSync.GetInstance.CompanyStatus(1)
        Return Task.FromResult(True)
    End Function

    Public Function GetStatus() As Task(Of ResultEntegrasyonStatus) Implements IEntegrasyon.GetStatus
        EntInfo.Status = EntegrasyonStatusType.OK
        Return Task.FromResult(ResultEntegrasyonStatus.Fail())
    End Function

    Public Function SaveProducts() As Task(Of Boolean) Implements IEntegrasyon.SaveProducts
        ' Reports success without downloading anything, so no catalogue is stored for this
        ' integration.
        Return Task.FromResult(True)

    End Function

    Public Function IptalSebepleri(orderId As String) As Task(Of List(Of CancelDto)) Implements IEntegrasyon.IptalSebepleri
        ' Cancel reasons come from the local POS_IPTAL_SEBEBI table rather than the platform.
        ' orderId is not used.
        Return Task.FromResult(DataDapper.GetList(Of CancelDto)("SELECT ID As Id, AD As Ad FROM POS_IPTAL_SEBEBI", True, 120, "LOCAL", False))
    End Function

    Public Function Hazirlandi(siparisId As String) As Task(Of Boolean) Implements IEntegrasyon.Hazirlandi
        ' Reports success at once, without contacting the platform.
        Return Task.FromResult(True)
    End Function
End Class
