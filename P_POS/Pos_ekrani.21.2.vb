' Handles two register-screen flows: resolving a scanned value that matched no barcode, and
' cancelling the current receipt. An unmatched value is tried first as a serial number through a
' stored procedure, then as a member lookup through the API customer service, and only then shown
' to the operator as not found. Cancelling runs through the empty-screen, mobile collection,
' partial payment, table and permission checks. It then asks for a reason or a plain confirmation,
' saves, and either cancels the receipt or marks its lines as waste. When a fiscal register is in
' use, the cancel document is written there first, and the local step runs only if that write
' succeeds.
Imports System.Threading.Tasks
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports System.Data.SqlClient
Imports System.Management
Imports System.Text
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Runtime.CompilerServices
Imports Entegrasyon
Imports Getir
Imports Newtonsoft.Json
Imports P_POS.Paketservis
Imports SecMarket
Imports Trendyol
Imports Yazarkasa
Imports System.Net.Http
Imports Entegrasyon.ManageEntegrasyon
Imports System.Collections.Concurrent
Imports System.Windows.Forms
Imports IptalSebebi
Imports P_POS.Satir
Imports System.Linq
Imports System.Runtime.Remoting.Messaging
Imports Hugin.Common

Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

    Private Async Function GetIptalSebepleri() As Task(Of List(Of CancelDto))
        Dim sebepler As List(Of CancelDto)
        ' A positive integration firm id means reasons come from the integration, but an empty
        ' result falls back to the local POS_IPTAL_SEBEBI table, so the caller gets local reasons
        ' whenever the integration has none.
        If ENT_FIRMA_ID > 0 Then
            Dim s = Await ManageEntegrasyon.GetInstance.IptalSebebi(ENT_FIRMA_ID, ENT_ID)
            sebepler = If(s.ExEmpty(), DataDapper.GetList(Of CancelDto)("SELECT ID As Id, AD As Ad FROM POS_IPTAL_SEBEBI", True), s)
        Else
            sebepler = DataDapper.GetList(Of CancelDto)("SELECT ID As Id, AD As Ad FROM POS_IPTAL_SEBEBI", True)
        End If
        Return sebepler
    End Function

    Private Async Function BarkodBulunaMadiAsync(barkod As String) As Task
        ' Single quotes are doubled so a quote in the scanned value does not end the SQL string
        ' literal; the trimmed result is the barcode matched to that serial number, if any.
        Dim eslesenBarkod As String = DblLocal.GetString("EXEC SERI_NO_TO_BARKOD @SERI_NO='" & barkod.Replace("'", "''") & "'").Trim
        If eslesenBarkod.ExNotEmpty Then
            ' The original scanned value is passed as the last argument alongside the matched
            ' barcode.
            BarkoddanAra(eslesenBarkod, False, 0, 0, False, True, barkod)
        Else
            Await Otdu(barkod)
        End If
    End Function

    Private Async Function Otdu(barkod As String) As Task
        ' The not-found dialog is shown only when the API customer lookup reports that it did not
        ' handle the value.
        If Await ObbevexCheckApiCariAsync(barkod) = False Then
            BarkodTemizle(True)
            Using b As New BilgilendirFrm
                b.metinLabel.Text = SabitText.BarkodBulunamadi
                b.Barkod = barkod
                b.ShowDialog()
                If Not IsNothing(b.SonDorttenBarkod) Then
                    ' The dialog may hand back a SonDorttenBarkod; it is searched only when its
                    ' Aranacak flag is set, otherwise nothing further happens.
                    If b.SonDorttenBarkod.Aranacak = True Then
                        BarkoddanAra(b.SonDorttenBarkod.Barkod, False, 0, 0, False, True)
                    End If
                End If
            End Using
        End If
    End Function

    Async Function ObbevexCheckApiCariAsync(value As String) As Task(Of Boolean)
        ' Without an API instance or with an empty value the lookup is skipped and False is
        ' returned, letting the caller treat the value as not found.
        If value.ExNotEmpty AndAlso Not IsNothing(FactoryApiCari.GetInstance.Api) Then
            Dim cari As List(Of ApiCariDto) = Nothing
            Try
                WaitingMessage.BekleyiciMessageOpen("Üye bilgileri alınıyor...")
                cari = Await FactoryApiCari.GetInstance.Api.GetApiCari(value)
            Finally
                WaitingMessage.BekleyiciMessageClose()
            End Try
            If Not IsNothing(cari) AndAlso cari.Count > 0 Then
                If cari.Count = 1 Then
                    Dim apicari As ApiCariDto = cari(0)
                    SetObbevexCari(apicari)
                Else
                    ' Several matches open a selection form; if it closes with no choice, no
                    ' customer is set, yet True is still returned below, so the caller shows no
                    ' not-found dialog.
                    Using CariApiSecFrm As New CariApiSecFrm(cari)
                        CariApiSecFrm.ShowDialog()
                        Dim m As ApiCariDto = CariApiSecFrm.secilem
                        If Not IsNothing(m) Then
                            SetObbevexCari(m)
                        End If
                    End Using

                End If
                AltToplamAlGoster(True, True)
                Return True
            End If
        End If
        Return False
    End Function

    Private Async Sub FisiEptalEt(buton As Button)
        Dim butonKapatildi As Boolean = False
        Try
            ' A screen with no rows and a total of zero or less has nothing to cancel, so it is
            ' simply reset.
            If urunlerPanel.Controls.Count = 0 AndAlso Toplamlar.Tutar <= 0 Then
                Yeni()
                Return
            End If
            ' Kabul resets the screen and Red stops; any other answer continues to the cancel
            ' checks.
            Select Case MobilTahsilatCheck()
                Case TahsilatCevap.Kabul
                    Yeni()
                    Return
                Case TahsilatCevap.Red
                    Return
            End Select


            ' Disabling the button stops a second click from starting a parallel cancel while the
            ' awaits below are pending. If the button is already disabled the call returns at
            ' once, and the Finally block re-enables it on every exit path of the call that
            ' disabled it.
            If buton.Enabled Then
                buton.Enabled = False
                butonKapatildi = True
            Else
                Exit Sub
            End If

            ' A remaining amount below the total means part has been collected, e.g. total 100 and
            ' remaining 60 means 40 is paid, so cancelling is refused.
            If LabelKalan.NotEmpty AndAlso LabelKalan.NumericValue < LabelToplam.NumericValue Then
                Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "KISMI_TAHSILATVAR_IPTAL_EDEMEZSINIZ")
                Exit Sub
            End If

            If KontrolMasaKapandi() Then Exit Sub
            If KontrolAdisyonYazilmadanTahsilatYapilamaz() Then Exit Sub

            Dim yetkivarmi As Boolean = False
            ' The general receipt-cancel right wins outright; otherwise, in a restaurant whose
            ' ticket is unprinted and with the unprinted-cancel right, no extra password is needed
            ' unless a line has already gone to the kitchen printer.
            If Yetki.FisIptal Then
                yetkivarmi = True
            Else
                If IsRestorant Then
                    If _masa.AdisyonYazildi Then
                        yetkivarmi = KontrolEkSifreIleYetkisiVarmi("FIS_IPTAL", False, Yetki.FisIptal)
                    Else
                        If Yetki.FisIptalRestoranYazdirilmamis Then
                            If urunlerPanel.MutfagaYazdirilmisUrunVarmi Then
                                yetkivarmi = KontrolEkSifreIleYetkisiVarmi("FIS_IPTAL", False, Yetki.FisIptal)
                            Else
                                yetkivarmi = True
                            End If
                        Else
                            yetkivarmi = KontrolEkSifreIleYetkisiVarmi("FIS_IPTAL", False, Yetki.FisIptal)
                        End If
                    End If
                Else
                    yetkivarmi = KontrolEkSifreIleYetkisiVarmi("FIS_IPTAL", False, Yetki.FisIptal)
                End If
            End If

            If yetkivarmi = False Then
                Msg.ShowMessage(Mesajci.MesajTuru.KISITLI)
                Exit Sub
            End If

            ' Table contents are reloaded before the reason prompt, so the lines cancelled or
            ' wasted below reflect changes made elsewhere.
            MasaIceriginiBaskasiDegistirmisIseIcerigiYenidenAl()


            Dim iptalsebepleri As List(Of CancelDto) = Await GetIptalSebepleri()
            Dim iptalzayimi As Boolean = False
            Dim sebep As CancelDto = Nothing

            If Not IsNothing(iptalsebepleri) AndAlso iptalsebepleri.Count > 0 Then
                Using ip As New iptalsebebiFRM(iptalsebepleri, False)
                    ip.IptalSebepleri = iptalsebepleri
                    ip.ShowDialog()
                    If ip.DialogResult = DialogResult.OK Then
                        sebep = ip.IptalSebebi
                        ' OK without a selected reason uses the note text as the reason with an
                        ' empty Id; any other result leaves sebep Nothing and ends the cancel.
                        If IsNothing(sebep) Then
                            Dim abc As New CancelDto With {.Id = "", .Ad = ip.nottext.Text}
                            sebep = abc
                        End If
                    End If
                    If IsNothing(sebep) Then
                        Exit Sub
                    End If

                    iptalzayimi = CBool_(ip.ZAYI.Checked)
                End Using
            Else
                ' With no reasons available, only a yes/no confirmation is asked, sebep stays
                ' Nothing and iptalzayimi stays False.
                Using ipt As New SorMesajciFrm
                    ipt.MesajMetni = "IPTAL_ONAYI"
                    If ipt.ShowDialog() <> DialogResult.OK Then
                        Exit Sub
                    End If
                End Using
            End If

            ' The receipt is saved before the cancel or waste step acts on it.
            Kaydet(0, Nothing, "FisIptalClick", Nothing)

            If iptalzayimi = False Then
                If YazarKasaUtil.Marka.IsKasa Then
                    Dim b As New BelgeTipi With {.Rpi = Id.ToString, .Iptal = True, .Not1 = GetBelgeNotu(), .IptalSebebi = If(Not IsNothing(sebep), sebep.Ad, ""),
                                 .Tipi = BelgeTipi.Tip.PAREKEDE_FIS}

                    Dim YazarKasayaYazildi = Await YazarKasayaYaz(b)
                    ' If the register write fails, the receipt is left uncancelled; on success the
                    ' stored reason is prefixed with the register note.
                    If YazarKasayaYazildi Then
                        sebep = New CancelDto With {.Id = "", .Ad = "Kasada iptal edildi / " & b.IptalSebebi}
                        FisiIptalEt(sebep)
                    End If
                Else
                    ' Without a fiscal register sebep may still be Nothing here when the
                    ' confirmation path was taken.
                    FisiIptalEt(sebep)
                End If
            Else
                ' sebep is never Nothing in this branch, since iptalzayimi can be True only on the
                ' reason-form path, which exits when sebep is Nothing.
                For Each k As Satir In urunlerPanel.Controls
                    ' Rows already marked as returns are left as they are; every other row is
                    ' marked as waste with the chosen reason.
                    If Not k.IslemDurumu = Satir.SatirdakiIslem.Iade Then
                        k.Zayi(sebep.Ad)
                        k.Degisti(False)
                    End If
                Next
                ' Totals are recomputed after the rows change and before the register document is
                ' built.
                AltToplamAlGoster()
                If YazarKasaUtil.Marka.IsKasa Then
                    Dim b As New BelgeTipi With {.Rpi = Id.ToString, .Iptal = True, .Not1 = GetBelgeNotu(), .IptalSebebi = sebep.Ad,
                                 .Tipi = BelgeTipi.Tip.PAREKEDE_FIS}

                    Dim YazarKasayaYazildi = Await YazarKasayaYaz(b)
                    ' The True argument to IkramKapat marks the register path and is passed only
                    ' after a successful write; without a register False is passed.
                    If YazarKasayaYazildi Then
                        IkramKapat(True)
                    End If
                Else
                    IkramKapat(False)
                End If
            End If
        Finally
            If butonKapatildi Then buton.Enabled = True
        End Try

    End Sub


End Class
