Imports System.Net.Http
Imports System.Windows.Forms
Imports CashRegister.Yazarkasa.Fiscal
Imports DevExpress.Office.Utils
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Alerter
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.TextEditController
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraTabbedMdi
Imports Entegrasyon
Imports Entegrasyon.Abstract
Imports Entegrasyon.Dto
Imports Entegrasyon.Impl.Paket
Imports Entegrasyon.Interfaces
Imports EXTERNALAPI.TestEFis.Xsd
Imports EXTERNALAPI.TestEFis.Xsd.Model
Imports Extensions.ExtensionExpressionClass
Imports ImpProSimDLLNet
Imports LibRapor
Imports PrivateCard.Dto
Imports System.Security.Cryptography
Imports System.Web.Script.Serialization

Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Leaves the sale screen. After the guard checks, it either closes an empty sale or saves the
    ''' order as a table order (type 2) or takeaway order (type 3), prints kitchen and bill slips as
    ''' settings allow, and parks the screen. cik is passed on to ParkKapat, and
    ''' adisyonYazdanmiGeldi stops the takeaway bill slip.
    ''' </summary>
    Private Async Sub CikisIslemi(Optional cik As Boolean = True, Optional adisyonYazdanmiGeldi As Boolean = False, Optional birSaniyeBekle As Boolean = False)
        Try
            ' An optional one-second pause through Bekle runs before any check.
            If birSaniyeBekle Then
                Bekle(1000)
            End If

            ' The Finally block calls ParkEnable and enables CIKIS on every path, including each
            ' early Exit Sub and any exception.
            PARK.Enabled = False
            CIKIS.Enabled = False

            ' Unless the user's rights allow closing with waiting receipts, POS_BEKLEYEN_VARMI is
            ' asked whether this PC has any. If it does, a restricted-action message is shown and
            ' the exit stops.
            If Not Sabitler.Yetki.BekleyenVarkenEkranKapanir AndAlso
                Sabitler.DblLocal.HasResult("EXEC POS_BEKLEYEN_VARMI @PC_ID=" & Sabitler.PcId).Value Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "BEKLEYEN_FISLER_VAR_CIKIS_YAPAMAZSINIZ",
                                         "", True, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                Exit Sub
            End If

            ' Reads the document state again. If the table has been closed, the exit stops here
            ' without saving.
            If KontrolMasaKapandi(BelgeDurumuOku()) Then
                Exit Sub
            End If

            ' Runs before the empty check below, which reads Toplamlar.Kalan and the panel line
            ' count.
            MasaIceriginiBaskasiDegistirmisIseIcerigiYenidenAl()

            ' Empty sale: nothing left to pay and no lines. For example, Kalan 0 with 0 lines
            ' takes this path, but Kalan 0 with 2 lines goes on to save.
            If Not (Toplamlar.Kalan > 0 OrElse urunlerPanel.Controls.Count > 0) Then
                ' A saved document (Id > 0) with no lines for a prepaid-card customer is cancelled
                ' as an empty receipt before the screen closes.
                If Id > 0 AndAlso urunlerPanel.Controls.Count = 0 AndAlso Carii.OnOdemeliKart Then
                    Kaydetiptal("BosFiş", New ArrayList, False, 0D, Nothing, False, False)
                End If
                WbKontrol()
                ParkKapat(cik)
                Exit Sub
            End If
            ' Any location chosen here lasts only for this exit, because the Finally block resets
            ' Lokasyon to LokasyonGiris.
            LokasyonSecimiIslem()
            If Sabitler.IsRestorant Then
                ' No table and no takeaway transfer means an error, PosSiparisTipi is set back to
                ' 1, and nothing is saved or closed.
                If _masa.GetId = 0 AndAlso PaketeAktarilabilirMi() = False Then
                    Msg.ShowMessage(Mesajci.MesajTuru.HATA, "CARI_MASA_SECILMEDI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                    PosSiparisTipi = 1
                Else
                    'Cari soruluyor ise sanal masaya atılıyor ve paketleri bekliyorlar ekranından devam ediliyor. 

                    If _masa.GetId = 0 And PaketeAktarilabilirMi() Then
                        ' Without a table but transferable, the order is saved as type 3. The
                        ' kitchen print, the slip and the close all happen only if Kaydet
                        ' succeeds.
                        PosSiparisTipi = 3
                        If Kaydet(0, Nothing, "CikisIslemi", Nothing, DateTime.MinValue, False) Then
                            ' The automatic kitchen print runs only at the system location. isExit
                            ' True leaves _mutfagaYazildi unset in the non-Mars path of YazMutfak.
                            If Sabitler.Yetki.MasaCikisindaMutfagaOtomatikYazdir AndAlso IsSistemLokasyonu() Then
                                'yazıldıı olarak işle demeyip işle
                                YazMutfak(True)
                            End If
                            ' The takeaway slip is awaited before the screen is parked.
                            Await PaketAlindigindaFisYaz(adisyonYazdanmiGeldi)
                            WbKontrol()
                            ParkKapat(cik)
                        Else
                            Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                        End If
                    Else
                        ' A table order is saved as type 2, followed by the kitchen print, the
                        ' bill slip and, for a new table, a service slip.
                        If _masa.GetId > 0 Then
                            'Adisyon yazmadan masa kapatılıp ürün istenmezse iptali yapılıyor.
                            'Eğer ürün istenmiş ise ürün114 lerde kalıyor ve kapatılamıyor.
                            'Kapatılması için yine geri açılıp iptal ediliyor.
                            PosSiparisTipi = 2
                            If Kaydet(0, Nothing, "CikisIslemi", Nothing, DateTime.MinValue, False) Then
                                If Sabitler.Yetki.MasaCikisindaMutfagaOtomatikYazdir AndAlso IsSistemLokasyonu() Then
                                    'yazıldıı olarak işle demeyip işle
                                    YazMutfak(True)
                                End If
                                MasaCikisindaAdisyonYaz(adisyonYazdanmiGeldi)

                                ' _masaYenimi is cleared after the service slip, so a later exit
                                ' does not print it again unless the flag is set anew.
                                If _masaYenimi AndAlso IsSistemLokasyonu() Then
                                    Sabitler.PrintFastReport.ServisYaz(Id, False)
                                    _masaYenimi = False
                                End If

                                WbKontrol()
                                ParkKapat(cik)
                            Else
                                Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                            End If
                        End If
                    End If
                End If
            Else
                'UBER paketi cıkarken eğer UBER onaylanmadıysa alınamayacaktır. 
                'Ayrıca paket UBERDE oluşmaya görünen fakat POS daha henüz onayını vermemişse 
                'Zaten ürün listesi boş olacağından paket işlemi olmayacak ancak tahsiliyorsa iste fişini kaldırabiliyor.
                If PaketeAktarilabilirMi() = False Then
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "SATIS_BITRILMEDEN_EKRANDAN_ÇIKILMAZ", "", True, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                    PosSiparisTipi = 1
                Else
                    PosSiparisTipi = 3
                    If Kaydet(0, Nothing, "CikisISlemi", Nothing, DateTime.MinValue, False) Then

                        ' Unlike the restaurant path, the slip is tried only when
                        ' KontrolAdisyonYazdirildi reports that no bill was printed.
                        If KontrolAdisyonYazdirildi(Nothing) = False Then
                            Await PaketAlindigindaFisYaz(adisyonYazdanmiGeldi)
                        End If

                        WbKontrol()
                        ParkKapat(cik)
                    Else
                        Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)

                    End If
                End If
            End If

        Catch ex As Exception
            ' Errors are logged and not rethrown, so callers of this Async Sub never see them.
            sabitler.GetLog("Pos_ekrani").WriteError("CikisIslemi", ex)
        Finally
            ParkEnable()
            CIKIS.Enabled = True
            Lokasyon = LokasyonGiris
        End Try
    End Sub
    ''' <summary>
    ''' Prints the takeaway bill slip only when this table object has not printed a bill yet, the
    ''' call did not come from the bill-print flow, the setting is on and the location is the system
    ''' location. It then sends the document to the mobile cash register and sets AdisyonYazildi, so
    ''' a repeated exit skips the slip.
    ''' </summary>
    Private Async Function PaketAlindigindaFisYaz(adisyonYazDanmiGeldi As Boolean) As Task
        If (Not _masa.AdisyonYazildi AndAlso adisyonYazDanmiGeldi = False AndAlso Sabitler.Yetki.PaketAlindigindaFisBas) AndAlso IsSistemLokasyonu() Then
            Sabitler.PrintFastReport.AdisyonYaz(Id, _masa.GetId, False, True, False, 0L, 0)
            Await MobilKasaManage.Instance.MobilPosaGonder(Id)
            _masa.AdisyonYazildi = True
        End If
    End Function

    ''' <summary>
    ''' Saves the order, then prints pending lines to the kitchen and passes the printed lines on to
    ''' be marked. It does nothing when takeaway kitchen printing is switched off for a tableless
    ''' order, the panel is empty, _mutfagaYazildi is already set, or no line is pending.
    ''' kapandiKotrol False skips the closed-table check.
    ''' </summary>
    Private Sub YazMutfak(isExit As Boolean, Optional kapandiKotrol As Boolean = True)
        ' With this setting on, orders with no table id never reach the kitchen.
        If Sabitler.PaketServisMutfagaYazilmaz AndAlso GetMasaId() = 0 Then Exit Sub
        If urunlerPanel.Controls.Count > 0 Then
            If _mutfagaYazildi = False Then
                If urunlerPanel.MutfagaYazdirilmamisUrunVarmi() Then
                    MutfakYazicisiSor()
                    MUTFAK.Enabled = False
                    Try
                        If kapandiKotrol AndAlso KontrolMasaKapandi(BelgeDurumuOku()) Then
                            Exit Sub
                        End If
                        ' Printing follows only a successful save, with the caller tag MutfagaYaz.
                        If Kaydet(0, Nothing, "MutfagaYaz", Nothing, DateTime.MinValue, False) Then
                            ' Mars path: with MarsTaMutfagaTumuUrunleriGonder on, all lines go
                            ' through MutfagaYaz first. MutfagaYazMarsVar always runs after that,
                            ' and the flag is set whatever isExit is.
                            If IsMars() Then

                                If Sabitler.MarsTaMutfagaTumuUrunleriGonder Then
                                    Dim basilanlar = Sabitler.PrintFastReport.MutfagaYaz(Id, False, 0)
                                    YazildiOlarakIsaretle(basilanlar)
                                    If Not isExit Then
                                        _mutfagaYazildi = True
                                    End If
                                End If

                                Dim varmiBasilanlar = Sabitler.PrintFastReport.MutfagaYazMarsVar(Id, False)
                                YazildiOlarakIsaretleMarsVarmi(varmiBasilanlar)

                                _mutfagaYazildi = True
                            Else
                                ' Non-Mars path: the flag is set only when this is not an exit
                                ' print, so after an exit print a later call can still print.
                                Dim basilanlar = Sabitler.PrintFastReport.MutfagaYaz(Id, False, 0)
                                YazildiOlarakIsaretle(basilanlar)
                                If Not isExit Then
                                    _mutfagaYazildi = True
                                End If
                            End If

                            ' The integration update runs on a background task that is not
                            ' awaited, so the save and the flag do not wait for its outcome.
                            Task.Run(
                               Async Function()
                                   Await ManageEntegrasyon.GetInstance.Hazirlaniyor(ENT_FIRMA_ID, ENT_ID)
                               End Function)

                        End If
                    Finally
                        MUTFAK.Enabled = True
                    End Try
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Kitchen print after payment. It follows the YazMutfak rules but does no save, no
    ''' closed-table check, no pending-line check and no button change. It passes 1 instead of 0 as
    ''' the third MutfagaYaz argument and sets _mutfagaYazildi after printing on every path.
    ''' </summary>
    Private Sub YazMutfagaTahsilatSonrasi()
        If Sabitler.PaketServisMutfagaYazilmaz AndAlso GetMasaId() = 0 Then Exit Sub

        If urunlerPanel.Controls.Count > 0 Then
            If _mutfagaYazildi = False Then
                Try
                    If IsMars() Then
                        If Sabitler.MarsTaMutfagaTumuUrunleriGonder Then
                            Dim basilanlar = Sabitler.PrintFastReport.MutfagaYaz(Id, False, 1)
                            YazildiOlarakIsaretle(basilanlar)
                            _mutfagaYazildi = True
                        End If

                        Dim varmiBasilanlar = Sabitler.PrintFastReport.MutfagaYazMarsVar(Id, False)
                        YazildiOlarakIsaretleMarsVarmi(varmiBasilanlar)
                        _mutfagaYazildi = True
                    Else
                        Dim basilanlar = Sabitler.PrintFastReport.MutfagaYaz(Id, False, 1)
                        YazildiOlarakIsaretle(basilanlar)
                        _mutfagaYazildi = True
                    End If

                    Task.Run(
                        Async Function()
                            Await ManageEntegrasyon.GetInstance.Hazirlaniyor(ENT_FIRMA_ID, ENT_ID)
                        End Function)
                Finally
                End Try
            End If
        End If
    End Sub

End Class
