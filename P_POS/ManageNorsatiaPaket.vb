Imports Extensions
Imports Entegrasyon
Imports System.Threading.Tasks
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Web
Public Class ManageNorsatiaPaket
    Inherits UtilEntegrasyon
    Implements IEntegrasyon

    Public Property EntInfo As EntFirmaInfo Implements IEntegrasyon.EntInfo
    ''' <summary>
    ''' Basla both starts and re-arms polling. With no timer it creates a Windows Forms timer at 1
    ''' ms, so the first poll runs almost at once, and attaches the Tick handler a single time. When
    ''' Work hands the same timer back, an interval still at 1 becomes 30000 and any other interval
    ''' is kept.
    ''' </summary>
    Public Sub Basla(Optional timer As Object = Nothing) Implements IEntegrasyon.Basla
        If IsNothing(timer) Then
            timer = New Timer() With {.Interval = 1}
            AddHandler TryCast(timer, Timer).Tick, New EventHandler(AddressOf Timmer_Tick)
        Else
            If TryCast(timer, Timer).Interval = 1 Then TryCast(timer, Timer).Interval = 30000
        End If
        TryCast(timer, Timer).Start()
    End Sub

    ''' <summary>
    ''' The timer is stopped before Work runs, so two polls never overlap; it restarts only from the
    ''' Finally in Work.
    ''' </summary>
    Private Sub Timmer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim timer As Timer = TryCast(sender, Timer)
        timer.Stop()
        Work(timer)
    End Sub

    Private Sub Work(timer As Timer)
        Try
            Try
                ' With no connection, the interval stays as it is and the same timer simply polls
                ' again.
                If InternetConnection.GetInstance.IsConnededNet(False, -1) Then
                    Dim result = NorsatiaPaketSync.GetInstance.PaketKotrol()
                    ' Each tick handles at most one package from PaketKotrol; a result of Nothing
                    ' means there is no order waiting.
                    If SiparisVarmi(result) Then
                        If result.durum = 1 Then
                            'ONAY 
                            If Not DblLocal.HasResult($"EXEC NORSATIA_PAKET_ALINDIMI @ID={result.id}").Value Then
                                ' A package already recorded by NORSATIA_PAKET_ALINDIMI is not
                                ' imported again, and the service is only told ONAYLANDI once
                                ' more. For a new package, the raw data is written to file when
                                ' EntLog contains "E".
                                If EntLog.Contains("E") Then result.ExToFile(result.id.ToString(), "NorsatiaPaket")
                                Dim ent As EntSiparis = Map(result)
                                ' When VarsaKabulet returns False, the order is either saved
                                ' automatically when BiNorsatiaPaketOtomatikPark is set, or handed to
                                ' the caller screen under the customer's phone. Its CallerEntInfo
                                ' carries this timer.
                                If Not VarsaKabulet(ent.Id, Me) Then
                                    If BiNorsatiaPaketOtomatikPark Then
                                        'Otomatik Onay
                                        Using otomatiKayitIslemi = New OtomatiKayit(ent, Me)
                                            otomatiKayitIslemi.Kaydet(-30, True, True)
                                        End Using
                                    Else
                                        CallerManeger.GetInstance.Open(ent.Custemer.CustomerPhone, True, Nothing, Nothing, 1, New CallerEntInfo(ent, Me, timer))
                                    End If
                                End If
                            Else
                                NorsatiaPaketSync.GetInstance.SetStatus(result.id, NorsatiaPaketSync.Status.ONAYLANDI)
                            End If
                        ElseIf result.durum = 7 Then
                            'iptal 
                            If DblLocal.HasResult($"EXEC NORSATIA_PAKET_ALINDIMI @ID={result.id}").Value AndAlso Not DblLocal.HasResult($"EXEC NORSATIA_PAKET_IPTAL_EDILDIMI @ID={result.id}").Value Then
                            Else
                                ' For a package with durum 7, IPTAL_EDILDI is sent unless the
                                ' order was received locally and NORSATIA_PAKET_IPTAL_EDILDIMI does
                                ' not report it yet; in that case nothing is done here. Any other
                                ' durum value gets no action.
                                NorsatiaPaketSync.GetInstance.SetStatus(result.id, NorsatiaPaketSync.Status.IPTAL_EDILDI)
                            End If
                        End If
                        ' After a package, the next poll comes sooner: 5000 ms with auto-park,
                        ' 15000 ms otherwise, while an interval of exactly 31000 is kept. With
                        ' auto-park, three queued orders are picked up about 5 s apart, and the
                        ' first empty poll sets the interval back to 30000.
                        If timer.Interval <> 31000 Then
                            If BiNorsatiaPaketOtomatikPark Then timer.Interval = 5000 Else timer.Interval = 15000
                        End If
                    Else
                        timer.Interval = 30000
                    End If
                End If
            Catch ex As Exception
                ' Errors are only logged; the Finally below re-arms the timer, so polling
                ' continues after any exception.
                GetLog("ManageNorsatiaPaket").WriteError("BaslaAsync", ex)
            End Try
        Finally
            Basla(timer)
        End Try
    End Sub

    Private Shared Function SiparisVarmi(result As NorsatiaPaketInfo) As Boolean
        Return Not IsNothing(result)
    End Function

    Private Function Map(temp As NorsatiaPaketInfo) As EntSiparis
        ' The table details come from PosMasaAraId by the package's masa_id.
        Dim masaInfo = DataDapper.GetValue(Of MasaInfo)($"EXEC PosMasaAraId @ID={temp.masa_id}")

        ' The package id, as a string, becomes the order Id, the Kod and the customer's
        ' CardNumber; DeliveryType is left empty.
        Dim Siparis As New EntSiparis With {
            .EntragrasyonFirma = EntFirma.Norsatia_Paket,
            .EntagrasyonFirmaId = EntInfo.Id,
            .Id = temp.id.ToString,
            .Kod = temp.id.ToString,
            .DeliveryType = "",
            .MasaInfo = masaInfo,
            .Custemer = New CustemerInfo With {
                .Adres = temp.GetAdress(),
                .CustomerPhone = temp.telefon,
                .CustomerName = temp.musteri_ad,
                .AdressName = "Norsatia Paket",
                .CardNumber = temp.id.ToString()
            },
            .Products = New List(Of EntUrun)
        }
        For Each item In temp.Urunler
            AddProduct(Siparis, item)
        Next
        Return Siparis
    End Function

    Private Sub AddProduct(result As EntSiparis, item As NorsatiaPaketUrun)
        Dim sp As New SaveProduct(item.barkod, item.ad, Conv.CDec_(item.fiyat), "", EntFirma.NorsatiaPaket, EntInfo.Name)
        Dim urun As EntUrun = New EntUrun With {
            .Id = item.barkod,
            .Barkod = item.barkod,
            .Ad = item.ad,
            .Miktar = item.miktar,
            .Fiyat = item.fiyat
        }
        ' Each bundled item becomes a child line under the parent's BirlikteSatilanlar, with its
        ' barcode, name and price.
        If Not IsNothing(item.birliktesatilanlar) AndAlso item.birliktesatilanlar.Count > 0 Then
            For Each b In item.birliktesatilanlar
                Dim birlikte = New EntUrun With {
                    .Id = b.barkod,
                    .Barkod = b.barkod
                }
                birlikte.Miktar = item.miktar
                birlikte.Ad = b.ad
                birlikte.Fiyat = b.fiyat
                urun.BirlikteSatilanlar.Add(birlikte)
            Next
        End If
        ' Each note becomes one more child line with an empty Id and Barkod, the parent's
        ' quantity, and the note's name and price. For example, an item with miktar 2 and a note
        ' priced 1.5 gives a child with Miktar 2 and Fiyat 1.5.
        For Each item2 In item.notlar

            Dim notUrun = New EntUrun With {
                    .Id = "",
                    .Barkod = "",
                    .Miktar = item.miktar,
                    .Ad = item2.ad,
                    .Fiyat = item2.fiyat
                }
            urun.BirlikteSatilanlar.Add(notUrun)
        Next
        result.Products.Add(urun)
    End Sub

    Public Sub Durdur() Implements IEntegrasyon.Durdur

    End Sub

    ''' <summary>
    ''' Each order-status method only forwards one status to NorsatiaPaketSync, with the order id
    ''' converted by Conv.CInt_ with fallback 0, and always returns an already completed True.
    ''' Parameters such as kabulDakikasi, cancelDto and messageId are not used.
    ''' </summary>
    Public Function Kabul(siparisId As String, Optional kabulDakikasi As Integer = 30, Optional ileriZamanli As Boolean = False, Optional messageId As String = "") As Task(Of Boolean) Implements IEntegrasyon.Kabul
        NorsatiaPaketSync.GetInstance.SetStatus(Conv.CInt_(siparisId, 0), NorsatiaPaketSync.Status.ONAYLANDI)
        Return Task.FromResult(True)
    End Function

    Public Function Red(siparisId As String, cancelDto As CancelDto, messsageId As String) As Task(Of Boolean) Implements IEntegrasyon.Red
        NorsatiaPaketSync.GetInstance.SetStatus(Conv.CInt_(siparisId, 0), NorsatiaPaketSync.Status.REDDEDILDI)
        Return Task.FromResult(True)
    End Function

    Public Function Yolda(siparisId As String, Optional paketciId As Long = 0) As Task(Of Boolean) Implements IEntegrasyon.Yolda
        ' Yolda is the only status call that also passes the courier id, paketciId.
        NorsatiaPaketSync.GetInstance.SetStatus(Conv.CInt_(siparisId, 0), NorsatiaPaketSync.Status.YOLDA, paketciId)
        Return Task.FromResult(True)
    End Function

    Public Function TeslimEdildi(siparisId As String) As Task(Of Boolean) Implements IEntegrasyon.TeslimEdildi
        NorsatiaPaketSync.GetInstance.SetStatus(Conv.CInt_(siparisId, 0), NorsatiaPaketSync.Status.TESLIM_EDILDI)
        Return Task.FromResult(True)
    End Function

    Public Function Iptal(siparisId As String, cancelBody As CancelDto) As Task(Of Boolean) Implements IEntegrasyon.Iptal
        NorsatiaPaketSync.GetInstance.SetStatus(Conv.CInt_(siparisId, 0), NorsatiaPaketSync.Status.IPTAL_EDILDI)
        Return Task.FromResult(True)
    End Function

    Public Function Hazirlaniyor(siparisId As String) As Task(Of Boolean) Implements IEntegrasyon.Hazirlaniyor
        NorsatiaPaketSync.GetInstance.SetStatus(Conv.CInt_(siparisId, 0), NorsatiaPaketSync.Status.HAZIRLANIYOR)
        Return Task.FromResult(True)
    End Function

    ''' <summary>
    ''' The shop state is sent as CompanyStatus 2 for open, 0 for closed and 1 for busy. These codes
    ''' differ from the values EntTypeDto.SetStatus stores locally, which are 1 for open and 2 for
    ''' busy.
    ''' </summary>
    Public Function Ac() As Task(Of Boolean) Implements IEntegrasyon.Ac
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

    ''' <summary>
    ''' GetStatus never asks the service: it sets EntInfo.Status to 1 and returns
    ''' ResultEntegrasyonStatus.Fail().
    ''' </summary>
    Public Function GetStatus() As Task(Of ResultEntegrasyonStatus) Implements IEntegrasyon.GetStatus
        EntInfo.Status = 1
        Return Task.FromResult(ResultEntegrasyonStatus.Fail())
    End Function

    Public Function SaveProducts() As Task(Of Boolean) Implements IEntegrasyon.SaveProducts
        Return Task.FromResult(True)
    End Function

    Public Function IptalSebepleri(orderId As String) As Task(Of List(Of CancelDto)) Implements IEntegrasyon.IptalSebepleri
        ' Cancellation reasons come from the local POS_IPTAL_SEBEBI table, and they are the same
        ' whatever orderId is passed.
        Return Task.FromResult(DataDapper.GetList(Of CancelDto)("SELECT ID As Id, AD As Ad FROM POS_IPTAL_SEBEBI", True, 120, "LOCAL", False))
    End Function

    ''' <summary>
    ''' Hazirlandi and KuryeCagir contact nothing and always report True.
    ''' </summary>
    Public Function Hazirlandi(siparisId As String) As Task(Of Boolean) Implements IEntegrasyon.Hazirlandi
        Return Task.FromResult(True)
    End Function
    Public Function KuryeCagir(siparisId As String) As Task(Of Boolean) Implements IEntegrasyon.KuryeCagir
        Return Task.FromResult(True)
    End Function

End Class
