' The partial form class resets the point-of-sale screen for a new receipt, prepares the form each
' time it loads, and applies scale and permission settings to the layout. Yeni clears the receipt
' identity, totals, customer, table and on-screen fields. It then chooses an order type from the
' table and customer it has just set, and returns focus to the search box. MeLoad builds the
' layout only on the first open; on later loads it reapplies permissions when YetkiDegisti is set.
' It ends, in a Finally block, by recording the current total in _personelIcinDegisimKotrol. Scale
' readings are passed to the form's thread with BeginInvoke.
Imports System.IO
Imports System.Threading
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Net.Http
Imports System.Web
Imports Dapper
Imports DevExpress.Utils.DragDrop
Imports DevExpress.XtraRichEdit.Model
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports Extensions
Imports System.Net.NetworkInformation
Imports System.Data.SqlClient
Imports Hugin.POS.CompactPrinter.FP300

Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

    Public Property Id As Long
        Get
            Return _id
        End Get
        Set(value As Long)
            _id = value
            ' Every assignment is pushed to the CallerState singleton, including the reset to 0
            ' inside Yeni.
            Call CallerState.GetInstance.SetState(Id)
        End Set
    End Property


    Public Property YetkiDegisti As Boolean
        Get
            Return _YetkiDegisti
        End Get
        Set(value As Boolean)
            Me._YetkiDegisti = value
        End Set
    End Property
    ''' <summary>
    ''' The whole reset runs inside one Try; an exception is only logged, so a failure partway
    ''' through leaves the screen partly reset.
    ''' </summary>
    Public Sub Yeni(Optional masalardanSecilenMasa As masaBtn = Nothing,
                    Optional cariId As Long = 0,
                    Optional adresId As Long = 0,
                    Optional geciciSandalyee As Integer = -1,
                    Optional yenicariAd As String = "",
                    Optional pakettenGelenTelefon As String = "")
        Try
            ' This must run before Id is set to 0 below, because it is the only step that still
            ' receives the old receipt id.
            Call MobilKasalardanFisiSil(Me.Id)
            ENT_ID = String.Empty
            ENT_FIRMA_ID = 0

            Id = 0
            masaIceriginiBaskasiDegistirdiKoroluBekleyenYap = False
            GeciciFiyatId = 0

            Toplamlar = New Toplamlar
            Call LabelToplam.SetZero()
            Call LabelKalan.SetZero()

            ' The customer must be set before the order-type choice further down, which reads
            ' Carii.Id.
            Call YeniCari(cariId, adresId, yenicariAd, pakettenGelenTelefon)

            ' This is true only when a table object was passed in; the default Nothing gives
            ' False.
            MasalardanGeldi = Not IsNothing(masalardanSecilenMasa)
            Call YeniMasa(masalardanSecilenMasa)

            KISI_SAYISI.Text = "1".ToString
            SANDALYE_X.Text = "1".ToString

            Refnumber = 0
            RefnumberText = ""

            FisLimitiAsmaOnayi = False
            SON_SATIR.Text = Sabitler.SabitText.FiyatGor
            FIYAT_CARPANI.Image = Nothing
            ADISYON.Image = My.Resources.Resources.adisyonCB
            Call FiyatCarpaniText("1")
            MasaSecBtn.Enabled = True
            BOL.Enabled = True
            _mutfagaYazildi = False
            Call ADET.SetOne()


            Call SetBelgeNotu(String.Empty)
            Call SolButonPaneliniDuzenle(1, 0)
            _birlestirilenMasalar = Nothing
            MerkezId = 0
            _posPaketDurumu = 1
            _redSebebi = String.Empty
            UrunleriTemizle()

            LabelYapilanIskonto.Text = String.Empty
            LabelIskontoOncesiToplam.Text = String.Empty

            TOPLAMLAR_PANEL.RowStyles(1) = New RowStyle(SizeType.Absolute, 0)

            LabelBilgi.Text = String.Empty

            PERSONEL.Text = Sabitler.SabitText.Personel
            PERSONEL.Tag = String.Empty

            Sabitler.Dara = 0
            SCROL_BASA_KONUMLAN.Text = String.Empty
            SCROL_ORTAYA_KONUMLAN.Text = String.Empty
            SCROL_SONA_KONUMLAN.Text = String.Empty

            PuanPara = 0
            _fiyatGor = False

            PakettenGelenCari = 0
            PakettenGelenAdres = 0
            PakettenGelenTelefon = String.Empty

            _geciciGarsoniye = 0
            GARSONIYE_UYGULA.Text = Sabitler.SabitText.Garsoniye

            Call Gosterge.GetInstance.Bekleme()
            Call SolPaneliAyrla(True)
            ' Order type is 2 when the table has a positive id. It is 3 when there is no table,
            ' package service is allowed and the customer is neither 0 nor the default customer.
            ' Otherwise it is 1. Example: no table, Carii.Id = 5, default customer 1, PaketServis
            ' true gives 3.
            If _masa.GetId() > 0 Then
                PosSiparisTipi = 2
            Else
                If Sabitler.Yetki.PaketServis AndAlso Carii.Id <> 0 AndAlso Carii.Id <> Sabitler.VarsayilanCari Then
                    PosSiparisTipi = 3
                Else
                    PosSiparisTipi = 1
                End If
            End If
            ' A 1 ms interval makes the timer tick almost at once after the reset.
            AnaFrm.TimmerGonger.Interval = 1
            AnaFrm.TimmerGonger.Enabled = True
            Aranan.Text = String.Empty
            _geciciBelgeTipiGiderPusulasimi = False

            Call UrunlerPanelZeminRengi()
            Call ParkEnable()
            Call VeresiyeButonKotrol()
            _downTusuIleKimSecilmis = -1

            Call YeniDigiBizerbaDosyalar()

            _geciciSandalye = geciciSandalyee

            Call TakipliUrunlerEkraniniYenile()

            Sabitler.Lokasyon = Sabitler.LokasyonGiris

            Call _enterdanAranacaklar.Clear()
            ' Dropping these cache keys forces the stock-search and closed-for-sale lookups to be
            ' read again for the new receipt.
            Call Utility.Cache.RemoveIn({"POS_STOK_ARAMA", "POS_URUN_SATISA_KAPALIMI"})
            ' Pending window messages are processed first so that the focus call acts on the
            ' updated screen.
            Call System.Windows.Forms.Application.DoEvents()
            Call Aranan.Focus()
        Catch ex As Exception
            Sabitler.GetLog(Me.GetType().Name).WriteError(ex)
        End Try
    End Sub

    Private Sub TakipliUrunlerEkraniniYenile()
        If Sabitler.TakipliUrunlerEkrandaki.Count > 0 Then
            For Each button In Sabitler.TakipliUrunlerEkrandaki
                Call button.Ekran()
            Next
        End If
    End Sub

    Private Function GetBelgeNotu() As String
        ' Surrounding spaces are trimmed, so a note made only of spaces reads back as empty.
        Return LabelBelgeNotu.Text.Trim()
    End Function

    Private Sub SetBelgeNotu(gelen As String)
        LabelBelgeNotu.Text = gelen
    End Sub

    Private Sub UrunlerPanelZeminRengi()
        ' A Thistle background shows that the receipt is in expense-voucher mode; white is the
        ' normal sale.
        If _geciciBelgeTipiGiderPusulasimi Then
            urunlerPanel.BackColor = Color.Thistle
        Else
            urunlerPanel.BackColor = Color.White
        End If
    End Sub
    ''' <summary>
    ''' Pending scale files are handled only when the active group's text is exactly DIGI or
    ''' BIZERBA. DIGI files are deleted. BIZERBA files are renamed in place. The matching placement
    ''' routine of the singleton then runs. The product panel is hidden while this happens and shown
    ''' again in Finally.
    ''' </summary>
    Private Sub YeniDigiBizerbaDosyalar()
        URUN_PANEL.Visible = False
        Try
            If Not IsNothing(_silinecekDosyalar) Then
                If _silinecekDosyalar.Count > 0 Then

                    If GrupUrunYerlesim.GetInstance.AktifGrup.Text = "DIGI".ToString Then
                        For Each dosya As String In _silinecekDosyalar
                            If IO.File.Exists(dosya) Then
                                Call IO.File.Delete(dosya)
                            End If
                        Next
                        Call GrupUrunYerlesim.GetInstance.DigiBekleyenleriYerlestir()

                    ElseIf GrupUrunYerlesim.GetInstance.AktifGrup.Text = "BIZERBA".ToString Then 'bizerba
                        For Each dosya As String In _silinecekDosyalar
                            If IO.File.Exists(dosya) Then
                                Dim dosyaAdi As String
                                Dim ss() As String
                                ' RenameFile takes a bare new name, not a path, so the last
                                ' backslash segment is taken. Example: C:\x\a.dat becomes
                                ' a.dat.xxx in the same folder.
                                ss = Split(dosya, "\")
                                dosyaAdi = ss(ss.Count - 1)
                                My.Computer.FileSystem.RenameFile(dosya, dosyaAdi & ".xxx")

                            End If
                        Next

                        Call GrupUrunYerlesim.GetInstance.BizerbaBeklenleriYerlestir()
                    End If

                End If
            End If
            ' The list is cleared even when the group matched neither name, so those files are
            ' dropped without any action.
            _silinecekDosyalar = Nothing
        Finally
            URUN_PANEL.Visible = True
        End Try
    End Sub

    Private Sub Pos_ekrani_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ArananFocus()
    End Sub

    Private Sub ArananFocus()
        Aranan.Focus()
        ' The caret is moved past the existing text so that new keystrokes append to the search.
        Aranan.SelectionStart = Aranan.Text.Length + 1
    End Sub

    Public Function GeciciBelgeTipiGiderPusulasimi() As Boolean
        Return _geciciBelgeTipiGiderPusulasimi
    End Function

    Private Sub MeLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Windows.Forms.Control.CheckForIllegalCrossThreadCalls = False
            _personelIcinDegisimKotrol = Nothing
            Call CallerManeger.GetInstance.Refresh()
            Call DuzenlemeModu(False)
            ' Docking, group placement, language and screen-size settings run only on the first
            ' load, and the flag is cleared so that later loads skip them.
            If YenimiAcildi Then
                Me.SuspendLayout()
                Call DockYerlesim()
                YenimiAcildi = False
                FIYAT_SEC.Text = Sabitler.KullaniciFiyatAd
                Call GrupUrunYerlesim.GetInstance.IlkEkranYerlestir()
                If Sabitler.Yetki.DoubleClickEngelle Then
                    Call DoubleClickEngelle()
                End If
                Call TahsilYerlesim()

                DIZAYN.Text = Sabitler.Dil.Cevir(DIZAYN.Text, False)
                If Sabitler.Yetki.UrunArama Then Call WB.RunWorkerAsync()

                Call Sabitler.Dil.Change(Me)

                If Sabitler.TempPark.ExNotEmpty() Then PARK.Text = Sabitler.TempPark
                If Sabitler.TempNakit.ExNotEmpty() Then KT_NAKIT.Text = Sabitler.TempNakit

                secilenToplamLbl.ForeColor = Sabitler.SeciliUrunRenk

                ' Example: with ScreenH 768 and AcilanFormTop 100, the height is 768 - 100 - 75 =
                ' 593. Heights other than 600 and 768 get a fixed 450.
                Select Case Sabitler.ScreenH
                    Case 600
                        Call EkranBoyutu768DenKucuk()
                        Sabitler.AcilanFormHeight = Sabitler.ScreenH - Sabitler.AcilanFormTop
                    Case 768
                        Sabitler.AcilanFormHeight = Sabitler.ScreenH - Sabitler.AcilanFormTop - 75
                    Case Else
                        Sabitler.AcilanFormHeight = 450
                End Select

                Call ElektirikKesintisiKontrol()

                Me.ResumeLayout()
            Else
                If Sabitler.Yetki.DoubleClickEngelle Then
                    Call DoubleClickEngelle()
                End If
                ' Permissions are reapplied only after they change; YetkiKontrol clears the flag
                ' again.
                If YetkiDegisti Then
                    _isVisibleMenuButonmuTahsilat = True
                    Call YetkiKontrol()
                    Call TahsilYerlesim()
                End If
            End If

            ' The collection panel stays disabled while AlYadaBul runs. It is enabled again below,
            ' or in the Catch if an error occurs, so it cannot stay locked.
            TAHSILAT_PANEL.Enabled = False


            _geciciBelgeTipiGiderPusulasimi = False
            Call AlYadaBul()
            Sabitler.AcilanFormLeft = DockSatis.Left
            ' A dock left of 0 is replaced by 80 so that forms opened later still get a left
            ' offset.
            If Sabitler.AcilanFormLeft = 0 Then
                Sabitler.AcilanFormLeft = 80
            End If

            TAHSILAT_PANEL.Enabled = True
            URUN_PANEL.Enabled = True
            If urunlerPanel.Controls.Count = 0 Then
                ' An empty product panel marks the table as new.
                _masaYenimi = True
            End If
            Call BekleyenBotunuRenkKotrolu()
            If Sabitler.Yetki.TelefonSiparisiAlir AndAlso Sabitler.Yetki.PaketServis Then
                SAYICI.Enabled = True
            End If

            If Not IsNothing(GrupUrunYerlesim.GetInstance.AktifGrup) Then


                ' As in YeniDigiBizerbaDosyalar, only the group texts DIGI and BIZERBA trigger a
                ' placement of pending scale items.
                Select Case GrupUrunYerlesim.GetInstance.AktifGrup.Text
                    Case "DIGI".ToString
                        Call GrupUrunYerlesim.GetInstance.DigiBekleyenleriYerlestir()

                    Case "BIZERBA".ToString
                        Call GrupUrunYerlesim.GetInstance.BizerbaBeklenleriYerlestir()
                End Select
            End If

            VeresiyeButonKotrol()

            ParkEnable()
            SetTeraziEkransiz()

            OpenKartOkuyucu()
            Aranan.Focus()

        Catch ex As Exception
            Sabitler.GetLog(Me.GetType().Name).WriteError(ex)
            TAHSILAT_PANEL.Enabled = True
        Finally
            ' The Finally block records the total as it stands after loading, with Kotrol set,
            ' whether or not loading succeeded.
            _personelIcinDegisimKotrol = New FisDegisti With {.Tutar = Toplamlar.Tutar, .Kotrol = True}
        End Try
    End Sub

    Private Sub SetTeraziEkransiz()
        ' Headless scale mode needs both flags. Without it, the scale info label is hidden and
        ' grid row 0 collapses to zero height.
        If Sabitler.TeraziyiEkransizKullan AndAlso Sabitler.TeraziEkransizKullanilaBilirmi Then
            SAG_PANEL.Margin = New Padding(0, 0, 0, 0)
            ' The scale reader is a shared instance and is started only when one is returned.
            Terazi = GetTeraziValue.GetInstance()
            If Not IsNothing(Terazi) Then
                Call Terazi.Start()
            End If
        Else
            teraziInfo.Text = String.Empty
            teraziInfo.Visible = False
            grupPanel.RowStyles(0).Height = 0
            SAG_PANEL.Margin = New Padding(0, 1, 0, 0)
        End If
    End Sub
    Private Sub Terazi_DataReceived(value As String) Handles Terazi.DataReceived
        ' BeginInvoke queues the text update on the form's thread and returns without waiting, so
        ' the event raiser is not blocked.
        Call Me.BeginInvoke(New EventHandler(Sub() Call TeraziTextChange(value)))
    End Sub

    Private Sub YetkiKontrol()
        If Not Sabitler.Yetki.PaketServis Then
            PAKET_SERVIS_SEC.Visible = False
            ' Setting the column width to zero collapses the space the hidden package-service
            ' button used.
            CARI_MASA_PANEL.ColumnStyles(2).Width = 0
        End If

        ' Retail and restaurant screens use different layouts, chosen by the IsRestorant setting.
        If Not Sabitler.IsRestorant Then
            Call PosIseEkran()
        Else
            Call RestoranIseEkran()
        End If
        SagPanelYetkiKotrol(SolUstPanel, DUZELT, Sabitler.Yetki.Duzelt, 3)

        CekmeceKotrol()
        PaketButonuKontrol()
        ' Clearing the flag stops MeLoad from repeating this work until the permissions change
        ' again.
        YetkiDegisti = False
    End Sub

End Class
