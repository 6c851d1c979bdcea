Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports Newtonsoft.Json
Imports DevExpress.XtraTreeList.Columns
Imports Entegrasyon
Imports Entegrasyon.Trendyol
Imports System.Text
Imports System.Net.Http
Imports Entegrasyon.CanliYemekSiparis
Imports DeliveryHero

Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form


    Private Async Sub SatirIptal_Click(sender As Object, e As EventArgs) Handles SATIR_IPTAL.Click
        ' Stop before any permission prompt if the document is closed for editing, or if the
        ' cancel/complimentary check refuses; that check also sets isIkramIptal for the branches
        ' below.
        If KontrolBelgeIslemeKapadi(False) Then Exit Sub
        Dim isIkramIptal As Boolean
        If KontrolIptalIkramBol("SON_URUN_IPTALI", isIkramIptal, True) Then Exit Sub


        Dim YetkiVar As Boolean
        ' Outside restaurant mode, and for complimentary cancels, the extra-password check for
        ' SatirIptal always runs. Otherwise it runs only when MutfagaYazilmamisIptal is not
        ' already granted.
        If Not Sabitler.IsRestorant Then
            YetkiVar = KontrolEkSifreIleYetkisiVarmi("SATIR_IPTAL", True, Sabitler.Yetki.SatirIptal, "")
        Else
            If isIkramIptal Then
                YetkiVar = KontrolEkSifreIleYetkisiVarmi("SATIR_IPTAL", True, Sabitler.Yetki.SatirIptal, "")
            Else
                If Not Sabitler.Yetki.MutfagaYazilmamisIptal Then
                    YetkiVar = KontrolEkSifreIleYetkisiVarmi("MUTFAGA_YAZILMAMIS_IPTAL", True, Sabitler.Yetki.MutfagaYazilmamisIptal, "")
                Else
                    YetkiVar = True
                End If
            End If
        End If
        If YetkiVar = False Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "IPTAL_YEKINIZ_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            Exit Sub
        End If
        Dim sebep As String = String.Empty
        Dim zayisebeb As Boolean
        ' Only complimentary cancels ask for a reason. If the reason list is empty, sebep stays
        ' empty and the rows are still cancelled below.
        If isIkramIptal Then
            Dim list = Await GetIptalSebepleri()

            If Not IsNothing(list) AndAlso list.Count > 0 Then

                Using f As New iptalsebebiFRM(list, True)
                    f.ShowDialog()
                    If f.DialogResult = System.Windows.Forms.DialogResult.OK Then
                        sebep = f.nottext.Text
                        zayisebeb = f.ZAYI.Checked
                    End If

                    ' A cancelled dialog or a blank note both leave sebep empty, so the selection
                    ' is cleared and nothing is cancelled.
                    If sebep.ExEmpty Then
                        SecimiKaldir()
                        Exit Sub
                    End If
                End Using
            End If
        End If
        Dim recas As New ArrayList
        Dim satirIptalBakiye As Decimal
        ' The loop walks from last to first, so removing a row inside it does not shift the
        ' indices still to be visited.
        For i = urunlerPanel.Controls.Count - 1 To 0 Step -1
            Dim sat = TryCast(urunlerPanel.Controls.Item(i), Satir)
            If sat.Secilimi Then
                ' A row that is already written (Yazildi) and is the only row on the panel is
                ' never cancelled. It is deselected and an error is shown instead.
                If sat.Yazildi AndAlso urunlerPanel.Controls.Count = 1 Then
                    sat.Secilimi = False
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "SON_URUN_IPTALI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                Else
                    ' sebep is shared across the loop, so each row's terminal reason and waiter
                    ' name are appended to it. Later rows, and the final Kaydetiptal call, carry
                    ' all earlier additions.
                    If sat.TerminalIptalSepep.ExNotEmpty Then
                        sebep = sebep & " " & sat.TerminalIptalSepep
                        If sat.TerminalIptalGarsonAd.ExNotEmpty Then
                            sebep = sebep & " " & sat.TerminalIptalGarsonAd
                        End If
                    End If

                    ' With the waste box checked, rows are marked as waste and kept on the panel.
                    ' Rows whose IslemDurumu is 1 are refused and deselected.
                    If zayisebeb Then
                        If Not sat.IslemDurumu = 1 Then
                            sat.Zayi(sebep)
                            sat.Degisti(False)
                        Else
                            sat.Secilimi = False
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "IKRAM_URUNU_ZAYI_ISARETLENEMEZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                        End If
                    Else
                        ' Only a row whose Sil returns True adds to the cancelled amount and the
                        ' cancel record list. For example, rows of 12.50 and 7.50 give
                        ' satirIptalBakiye 20.00.
                        If sat.Sil(New DeleteInfo(sebep, "SatirIptal")) Then
                            satirIptalBakiye += sat.Tutar
                            recas.Add(sat.KayitSetiVerIptal())
                            UrunDispose(sat)
                        End If
                    End If
                End If
            End If
        Next
        ' After the loop, totals are refreshed, the selection count is reset and the left buttons
        ' are rearranged. The collected records and amount are then passed to Kaydetiptal.
        AltToplamAlGoster(True, True, 1, True)
        urunlerPanel.SeciliUrunSayisi = 0
        SolButonPaneliniDuzenle(1, 0)
        Kaydetiptal(sebep, recas, True, satirIptalBakiye, Nothing, False, False)
    End Sub

    ''' <summary>
    ''' When ENT_FIRMA_ID is positive, reasons come from the integration for that firm. If that list
    ''' is empty, the local POS_IPTAL_SEBEBI table is read instead.
    ''' </summary>
    Private Async Function GetIptalSebepleri() As Task(Of List(Of CancelDto))
        Dim list As List(Of CancelDto)
        If ENT_FIRMA_ID > 0 Then
            list = Await ManageEntegrasyon.GetInstance.IptalSebebi(ENT_FIRMA_ID, ENT_ID)

            If list.ExEmpty Then
                list = DataDapper.GetList(Of CancelDto)("SELECT ID As Id, AD As Ad FROM POS_IPTAL_SEBEBI", True, 120, "LOCAL", False)

            End If
        Else
            list = DataDapper.GetList(Of CancelDto)("SELECT ID As Id, AD As Ad FROM POS_IPTAL_SEBEBI", True, 120, "LOCAL", False)

        End If
        Return list
    End Function


    ''' <summary>
    ''' Unlocks the current table. Kabul starts a new document, Red aborts, and any other answer
    ''' falls through to the permission check.
    ''' </summary>
    Private Async Sub MasaKilidiniAc()

        Dim itraz = MobilTahsilatCheck()

        If (itraz = TahsilatCevap.Kabul) Then
            Yeni(Nothing, 0, 0, -1, "", "", False)
            Exit Sub

        ElseIf (itraz = TahsilatCevap.Red) Then
            Exit Sub

        End If
        If KontrolEkSifreIleYetkisiVarmi("MASA_KILIDI_ACABILIR", False, Sabitler.Yetki.MasaKilidiAcabilir, "") Then

            ' After the remote unlock is awaited, the local document lock is released and
            ' _sonIptalEdilen is cleared.
            Dim issue = Await MobilKasaManage.Instance.MasaKilidiKaldir(Id)

            AdisyonKilidiniAc()
            _sonIptalEdilen = Nothing

        End If

    End Sub

    ''' <summary>
    ''' A null barcode becomes an empty string, and single quotes are doubled before the text is
    ''' placed in the SQL. A non-empty result is searched as a barcode, with the original scan
    ''' passed along. Otherwise the member lookup runs.
    ''' </summary>
    Private Async Function BarkodBulunaMadiAsync(barkod As String) As Task
        Dim ky_name = Sabitler.DblLocal.GetString("EXEC SERI_NO_TO_BARKOD @SERI_NO='" & If(barkod, "").Replace("'", "''") & "'").Trim()

        If (ky_name.ExNotEmpty()) Then
            BarkoddanAra(ky_name, False, 0D, 0D, False, True, barkod)
        Else
            Await Sydarel(barkod)
        End If
    End Function

    Private Async Function Sydarel(barkod As String) As Task

        Dim isStock = Await ObbevexCheckApiCariAsync(barkod)
        ' The not-found dialog appears only when the member lookup returns False. The dialog can
        ' hand back a barcode to search, when its Aranacak flag is set.
        If Not isStock Then

            BarkodTemizle(True)
            Using otraz As New BilgilendirFrm
                otraz.metinLabel.Text = Sabitler.SabitText.BarkodBulunamadi
                otraz.Barkod = barkod
                otraz.ShowDialog()
                If Not IsNothing(otraz.SonDorttenBarkod) AndAlso otraz.SonDorttenBarkod.Aranacak = True Then
                    BarkoddanAra(otraz.SonDorttenBarkod.Barkod, False, 0D, 0D, False, True, "")
                End If
            End Using
        End If
    End Function

    Public Async Function ObbevexCheckApiCariAsync(value As String) As Task(Of Boolean)
        ' Returns False without calling anything when the value is empty or no API is configured.
        If Not value.ExNotEmpty OrElse IsNothing(FactoryApiCari.GetInstance.Api) Then Return False
        Dim list As List(Of ApiCariDto) = Nothing
        Try
            WaitingMessage.BekleyiciMessageOpen("Üye bilgileri alınıyor...")
            list = Await FactoryApiCari.GetInstance.Api.GetApiCari(value)
        Finally
            WaitingMessage.BekleyiciMessageClose()
        End Try

        If Not IsNothing(list) AndAlso list.Count > 0 Then
            ' A single match is applied directly, and several matches open a picker. The function
            ' returns True whenever the list is non-empty, even if nothing is picked, so the
            ' not-found dialog is skipped.
            If list.Count = 1 Then
                Dim selected = list(0)
                SetObbevexCari(selected)
            Else
                Using tuyeSec As New CariApiSecFrm(list)
                    tuyeSec.ShowDialog()
                    Dim selected = tuyeSec.secilem
                    If Not IsNothing(selected) Then SetObbevexCari(selected)
                End Using
            End If
            AltToplamAlGoster(True, True, 1, True)
            Return True
        End If
        Return False
    End Function
End Class
