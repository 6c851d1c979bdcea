Imports System.Threading
Imports ConnectDll
Imports DevExpress.XtraEditors
Imports ErgosisReader
Imports Extensions
Imports Extentions
Imports FastReport
Imports FastReport.Export.Image
Imports Hugin.POS.CompactPrinter
Imports Hugin.POS.CompactPrinter.Command.Epos
Imports Sybeno.CashRegister
Imports Sybeno.CashRegister.Config
Imports Sybeno.CashRegister.CreditCardMessages
Imports Sybeno.CashRegister.Methods
Imports Sybeno.CashRegister.Ras
Imports InposMobil
Imports IntegrationCore
Imports IniFile
Imports MigrosYemek
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Serialization
Imports P_POS.PPOS
Imports PCPOSOKC
Imports PrivateCard
Imports Utility
Imports TaxManager

Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

    'Designer tarafından gerekli
    Private components As System.ComponentModel.IContainer

    Friend WithEvents SATIS_UST_PANEL As MyTableLayoutPanel
    Friend WithEvents SolUstPanel As MyTableLayoutPanel
    Friend WithEvents SolAltPanel As MyTableLayoutPanel
    Friend WithEvents SolPanel As MyTableLayoutPanel
    Friend WithEvents SATIS_PANEL As MyTableLayoutPanel

    Friend WithEvents panelAltUstOrta As MyTableLayoutPanel
    Friend WithEvents OK_PANEL As MyTableLayoutPanel
    Friend WithEvents PANEL_CARPAN As MyTableLayoutPanel
    Friend WithEvents RAKAMLAR_PANEL As MyTableLayoutPanel
    Friend WithEvents KT_NAKIT As MyPosTahsilatButon
    Friend WithEvents ToplamPanel As MyTableLayoutPanel
    Friend WithEvents secilenToplamLbl As DevExpress.XtraEditors.LabelControl
    Friend WithEvents StarButons As System.Windows.Forms.Button
    Friend WithEvents KT_VERESIYE As MyPosTahsilatButon
    Friend WithEvents DolubeClickTimmer As System.Windows.Forms.Timer
    Friend WithEvents URUN_PANEL As MyFakePanel
    Friend WithEvents grupPanel As MyTableLayoutPanel
    Friend WithEvents teraziInfo As Label
    Friend WithEvents DEPO_SEVK As MyPosTahsilatButon
    Friend WithEvents SATIR_STAR As Button
    Friend WithEvents BEKLET As Button
    Friend WithEvents BEKLEYEN As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents BEKLEYENLER As Button

#Region "Değişkenler"
    ''' <summary>
    ''' kartOkuyucuManage is declared WithEvents, so events raised by ErgosisReader.Manage reach any
    ''' handler on this form that names it in a Handles clause.
    ''' </summary>
    Friend WithEvents kartOkuyucuManage As ErgosisReader.Manage
#Region "MobilBagli"
    ''' <summary>
    ''' The fields in this region are Public fields rather than properties, so other code can write
    ''' them directly with no checks or change notification.
    ''' </summary>
    Public MasalardanGeldi As Boolean
    Private _masa As masaBtn
    Public PuanPara As Decimal
    Public PosSiparisTipi As Long
    ''' <summary>The PosSiparisTipi values the screens set: 1 a plain ticket, 2 a table, 3 a package order.</summary>
    Public Enum PosSiparisTur
        GeciciPos = 1
        MasadakiAcMasa = 2
        PaketServisi = 3
    End Enum
    ' joined from Pos_ekrani.26.vb (left-out copy): the package order NorsatiaPakIptal opens
    Public NorsatiaPaketId As Integer = 0
    Public PakettenGelenCari As Long
    Public PakettenGelenAdres As Long
    Public PakettenGelenTelefon As String
    Public TekrarlanacakSiparisId As Long
#End Region
    ''' <summary>
    ''' Until they are assigned, these hold Visual Basic defaults: 0 for the two Decimal fields and
    ''' False for the Boolean.
    ''' </summary>
    Private _geciciPosIskontoUstLimit As Decimal
    Private _geciciPosArtirimUstLimit As Decimal
    Private _geciciPosTanimdisiIndirim As Boolean

    Private _posPaketDurumu As Integer
    Private _redSebebi As String

    Private _cevapsizSayisi As Integer

    ''' <summary>
    ''' One declaration creates two Boolean fields, and both start False.
    ''' </summary>
    Private _urunlerRemove, _urunlerAdd As Boolean

    Private _downTusuIleKimSecilmis As Integer
    Private _duzenlemeModunaGecildi As Boolean

    Public YenimiAcildi As Boolean = True
    Private _isVisibleMenuButonmuTahsilat As Boolean
    ''' <summary>
    ''' No list is created here, so this field is Nothing until code assigns one, and Add or For
    ''' Each on it before then throws NullReferenceException.
    ''' </summary>
    Private _silinecekDosyalar As List(Of String)
    ''' <summary>
    ''' ReadOnly stops the reference from being replaced after construction, but entries can still
    ''' be added, changed or removed. Reading a missing key through the indexer throws
    ''' KeyNotFoundException.
    ''' </summary>
    Private ReadOnly _islenemeyenDosyalar As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
    ''' <summary>
    ''' Being a Const, this limit of 5 is fixed and cannot be changed at run time.
    ''' </summary>
    Private Const TeraziDosyasiEnCokDeneme As Integer = 5
    Private _geciciBelgeTipiGiderPusulasimi As Boolean
    Private _geciciSandalye As Integer
    ''' <summary>
    ''' These two lists and the Boolean above are declared without New, so they are Nothing until
    ''' filled.
    ''' </summary>
    Private _isVisibleDefautButonTahsilat As List(Of MyPosTahsilatButon)
    Private _isVisibleMenuButonTahsilat As List(Of MyPosTahsilatButon)
    ''' <summary>
    ''' An auto-implemented property whose value is kept in a hidden backing field, so unlike the
    ''' fields around it, it can later gain logic in its getter or setter without changing callers.
    ''' </summary>
    Public Property YetkiDegisti As Boolean

    Private _personelIcinDegisimKotrol As FisDegisti
    Public ENT_ID As String
    Public ENT_FIRMA_ID As Long
    Private UniqId As String

    ''' <summary>
    ''' A ReadOnly Integer can be set only here or in a constructor, and it stays 0 if neither sets
    ''' it.
    ''' </summary>
    Private ReadOnly _tahsilatPanelY As Integer
#Region "Barkod"
    ''' <summary>
    ''' A Queue is first-in, first-out and has no built-in locking. Dequeue or Peek on an empty
    ''' queue throws InvalidOperationException, so Count must be checked first.
    ''' </summary>
    Private ReadOnly _enterdanAranacaklar As New Queue(Of String)
    ''' <summary>
    ''' Keys are strings that map to TableLayoutPanel RowStyle objects. Add with an existing key
    ''' throws ArgumentException, and reading an absent key throws KeyNotFoundException.
    ''' </summary>
    Private panelDictionary As New Dictionary(Of String, RowStyle)
    Private _tahsilatWidth As Integer
    Private _tahsilatHeight As Integer
    Private _barkodAskiDerinligi As Integer
    ''' <summary>
    ''' One declaration creates three Boolean fields, and all start False.
    ''' </summary>
    Private _sonaKonumlanBekliyor, _tahsilatSuruyor, _bulDanGeldi As Boolean
#End Region

    Private _ikinciEkranKurulacak As Boolean

    Private masaIceriginiBaskasiDegistirdiKoroluBekleyenYap As Boolean
    Private _sonIptalEdilen As MobilIdDto
    Public RefnumberText As String
    Public FisLimitiAsmaOnayi As Boolean
    Public MerkezId As Long
    Public Carii As Cari
    ''' <summary>
    ''' Holds Long ids. A List allows duplicates and is Nothing until one is assigned.
    ''' </summary>
    Private _birlestirilenMasalar As List(Of Long)
    Private _id As Long
    Private bolunenMasaId As Long
    Public GeciciFiyatId As Long
    Public Toplamlar As Toplamlar
    ''' <summary>
    ''' One declaration creates three Boolean fields, and all start False.
    ''' </summary>
    Private _fiyatGor, _mutfagaYazildi, _masaYenimi As Boolean
    ''' <summary>
    ''' Decimal stores base-10 values exactly, so a value such as 0.1 does not gather the rounding
    ''' error that Double would.
    ''' </summary>
    Private _geciciGarsoniye As Decimal
    Private _hasPromosyonUrun As Boolean
    Private _hasPromosyonToplam As Boolean
#End Region

    ' joined from Pos_ekrani.3.vb (left-out copy): members the built program calls
    Private WithEvents Terazi As GetTeraziValue

    ''' <summary>
    ''' Resets all per-receipt state so the same form can start a new receipt, optionally bound to a
    ''' table, customer, address or phone number passed in by the caller.
    ''' </summary>
    Public Sub Yeni(Optional masalardanSecilenMasa As masaBtn = Nothing, Optional cariId As Long = 0, Optional adresId As Long = 0, Optional geciciSandalyee As Integer = -1, Optional yenicariAd As String = "", Optional pakettenGelenTel As String = "", Optional bekleyenGirdiIslenmesin As Boolean = False)
        Try
            UniqId = Guid.NewGuid.ToString()
            ' Runs before Id is set to 0 because it uses the current receipt's Id; swapping these
            ' two lines would pass 0 instead.
            MobilKasaManage.Instance.MobilKasalardanFisiSil(Id)
            ENT_ID = String.Empty
            ENT_FIRMA_ID = 0
            Id = 0
            masaIceriginiBaskasiDegistirdiKoroluBekleyenYap = False
            GeciciFiyatId = 0

            Toplamlar = New Toplamlar
            LabelToplam.SetZero()
            LabelKalan.SetZero()
            YeniCari(cariId, adresId, yenicariAd, pakettenGelenTel)
            ' Set before YeniMasa and kept for the whole receipt; DoubleClickEngelle reads it and
            ' only guards receipts opened from the table screen.
            MasalardanGeldi = Not IsNothing(masalardanSecilenMasa)
            YeniMasa(masalardanSecilenMasa)
            KISI_SAYISI.Text = "1"
            SANDALYE_X.Text = "1"
            Refnumber = 0
            RefnumberText = ""

            FisLimitiAsmaOnayi = False

            SON_SATIR.Text = Sabitler.SabitText.FiyatGor
            FIYAT_CARPANI.Image = Nothing
            ADISYON.Image = PosResimleri.AdisyonCB
            FiyatCarpaniText("1")
            MasaSecBtn.Enabled = True
            BOL.Enabled = True
            _mutfagaYazildi = False
            ADET.SetOne()
            SetBelgeNotu(String.Empty)
            SolButonPaneliniDuzenle(1, 0)

            _birlestirilenMasalar = Nothing
            MerkezId = 0


            _posPaketDurumu = 1
            _redSebebi = String.Empty

            UrunleriTemizle()

            LabelYapilanIskonto.Text = String.Empty
            LabelIskontoOncesiToplam.Text = String.Empty
            ' Setting the row to zero height hides the discount rows cleared just above.
            TOPLAMLAR_PANEL.RowStyles(1) = New RowStyle(SizeType.Absolute, 0.0F)
            LabelBilgi.Text = String.Empty
            PERSONEL.Text = SabitText.Personel
            PERSONEL.Tag = String.Empty
            Dara = Nothing
            SCROL_BASA_KONUMLAN.Text = String.Empty
            SCROL_ORTAYA_KONUMLAN.Text = String.Empty
            SCROL_SONA_KONUMLAN.Text = String.Empty

            PuanPara = New Decimal

            _fiyatGor = False


            PakettenGelenCari = 0
            PakettenGelenAdres = 0
            PakettenGelenTelefon = String.Empty
            _geciciGarsoniye = 0.0
            GARSONIYE_UYGULA.Text = SabitText.Garsoniye

            Gosterge.GetInstance.Bekleme()
            SolPaneliAyrla(True)

            ' The order type is chosen in priority order: a table wins, then a delivery customer,
            ' then counter sale. Example: no table and Carii.Id equal to Sabitler.VarsayilanCari
            ' gives 1.
            If _masa.GetId > 0 Then
                PosSiparisTipi = 2
            ElseIf Yetki.PaketServis AndAlso Carii.Id <> 0 AndAlso Carii.Id <> Sabitler.VarsayilanCari Then
                PosSiparisTipi = 3
            Else
                PosSiparisTipi = 1
            End If

            ' An interval of 1 ms makes the main form's timer fire on the next message-loop pass
            ' after this reset.
            AnaFrm.TimmerGonger.Interval = 1
            AnaFrm.TimmerGonger.Enabled = True
            Aranan.Text = String.Empty
            _geciciBelgeTipiGiderPusulasimi = False
            UrunlerPanelZeminRengi()
            ParkEnable()
            VeresiyeButonKotrol()
            _downTusuIleKimSecilmis = -1
            YeniDigiBizerbaDosyalar()
            _geciciSandalye = geciciSandalyee


            TakipliUrunlerEkraniniYenile()

            Lokasyon = Sabitler.LokasyonGiris
            _enterdanAranacaklar.Clear()

            If Carii.Id <> Sabitler.VarsayilanCari Then CariPuanParaVeIstihbaratinaBak()


            Cache.RemoveIn("POS_STOK_ARAMA",
                           "POS_URUN_SATISA_KAPALIMI")

            ' A pending split-table id is loaded once and then cleared, so the next Yeni does not
            ' load it again.
            If bolunenMasaId > 0 Then Bul(bolunenMasaId)
            bolunenMasaId = 0
            ' DoEvents lets queued clicks and keys run before focus returns; callers pass True to
            ' stop that input from being handled here.
            If bekleyenGirdiIslenmesin = False Then
                Application.DoEvents()
            End If

            Aranan.Focus()
        Catch ex As Exception
            ' Exceptions are only logged, so a failure part-way leaves the rest of the reset
            ' undone.
            Sabitler.GetLog(Me.GetType().Name).WriteError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Calls Ekran on each tracked product button so it redraws for the new receipt.
    ''' </summary>
    Private Sub TakipliUrunlerEkraniniYenile()
        If Sabitler.TakipliUrunlerEkrandaki.Count > 0 Then
            For Each yanDonen As MyUrunButon In Sabitler.TakipliUrunlerEkrandaki
                yanDonen.Ekran()
            Next
        End If
    End Sub

    Private Function GetBelgeNotu() As String
        Return LabelBelgeNotu.Text.Trim
    End Function

    Private Sub SetBelgeNotu(ByVal gelen As String)
        LabelBelgeNotu.Text = gelen
    End Sub

    ''' <summary>
    ''' Thistle marks the expense-slip mode; every other receipt type gets white.
    ''' </summary>
    Private Sub UrunlerPanelZeminRengi()
        If _geciciBelgeTipiGiderPusulasimi Then
            urunlerPanel.BackColor = Color.Thistle
        Else
            urunlerPanel.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Processes finished scale label files. It takes the queued deletions, nulling the field so
    ''' new entries queue separately, and merges them with earlier failures and their retry counts.
    ''' Files in the Bizerba "bekleyen" folder get a ".xxx" suffix and files in the Digi folder are
    ''' deleted. The pending buttons are then rebuilt if the active group is DIGI or BIZERBA.
    ''' </summary>
    Private Sub YeniDigiBizerbaDosyalar()
        Dim tumSilinecek = _silinecekDosyalar
        _silinecekDosyalar = Nothing

        ' Copies the retry counts; the case-insensitive comparer makes paths differing only in
        ' letter case count as one file.
        Dim birlesikListe As New Dictionary(Of String, Integer)(_islenemeyenDosyalar, StringComparer.OrdinalIgnoreCase)
        _islenemeyenDosyalar.Clear()

        If Not IsNothing(tumSilinecek) Then
            For Each key In tumSilinecek
                ' New files start with count 0 and never overwrite the count of a file that is
                ' already waiting for a retry.
                If Not birlesikListe.ContainsKey(key) Then birlesikListe.Add(key, 0)
            Next
        End If

        If birlesikListe.Count = 0 Then Return

        Dim urunAraVarmi As Boolean = (Not IsNothing(tumSilinecek) AndAlso tumSilinecek.Count > 0)
        Dim bekleyenYolu As String = Nothing
        Try
            ' If the path cannot be built, bekleyenYolu stays Nothing and KlasordeMi returns False
            ' for it, so only the Digi branch can match.
            bekleyenYolu = IO.Path.Combine(Sabitler.BizerbaDosyaYolu, "bekleyen")
        Catch ex As Exception
        End Try

        For Each kv In birlesikListe
            Dim dosya As String = kv.Key
            Try
                If KlasordeMi(dosya, bekleyenYolu) Then
                    ' A file is renamed only when no ".xxx" file already exists; otherwise it
                    ' stays in place but still counts as handled.
                    If IO.File.Exists(dosya) AndAlso Not IO.File.Exists(dosya & ".xxx") Then My.Computer.FileSystem.RenameFile(dosya, IO.Path.GetFileName(dosya) & ".xxx")
                    urunAraVarmi = True
                ElseIf KlasordeMi(dosya, Sabitler.DigiDosyaYolu) Then
                    If IO.File.Exists(dosya) Then IO.File.Delete(dosya)
                    urunAraVarmi = True
                End If
            Catch ex As IO.IOException
                ' An IOException raises the file's count by one. It is logged on the first and
                ' fifth failure and kept for a retry only while the count is below 5. Example:
                ' stored 3 becomes 4 and is kept without logging; next time 4 becomes 5, is logged
                ' and dropped.
                Dim deneme As Integer = kv.Value + 1
                If deneme = 1 OrElse deneme >= 5 Then
                    Sabitler.GetLog(Me.GetType().Name).WriteError(ex)
                End If
                If deneme < 5 Then _islenemeyenDosyalar(dosya) = deneme
            Catch ex As Exception
                Sabitler.GetLog(Me.GetType().Name).WriteError(ex)
            End Try
        Next

        If Not urunAraVarmi Then Return

        Dim aktifGrup As MyGrupButton = GrupUrunYerlesim.GetInstance.AktifGrup
        If IsNothing(aktifGrup) Then Return

        Dim sbGrupBekliyor As String = aktifGrup.Text
        If sbGrupBekliyor <> "DIGI" AndAlso sbGrupBekliyor <> "BIZERBA" Then Return

        ' The panel is hidden while buttons are rebuilt, and the Finally block shows it again even
        ' if rebuilding throws.
        URUN_PANEL.Visible = False
        Try
            If sbGrupBekliyor = "DIGI" Then
                GrupUrunYerlesim.GetInstance.DigiBekleyenleriYerlestir()
            Else
                GrupUrunYerlesim.GetInstance.BizerbaBeklenleriYerlestir()
            End If
        Finally
            URUN_PANEL.Visible = True
        End Try
    End Sub

    ''' <summary>
    ''' The trailing separator makes the check need a real folder boundary. Example:
    ''' "C:\x\bekleyen2\a.txt" does not match the folder "C:\x\bekleyen". An empty argument, or a
    ''' folder path that cannot be resolved, gives False.
    ''' </summary>
    Private Shared Function KlasordeMi(dosya As String, klasor As String) As Boolean
        If String.IsNullOrWhiteSpace(klasor) OrElse String.IsNullOrWhiteSpace(dosya) Then Return False
        Dim klasorK As String
        Try
            klasorK = IO.Path.GetFullPath(klasor)
        Catch ex As Exception
            Return False
        End Try
        Dim klasorPrefix As String = klasorK.TrimEnd(IO.Path.DirectorySeparatorChar, IO.Path.AltDirectorySeparatorChar) & IO.Path.DirectorySeparatorChar
        Return IO.Path.GetFullPath(dosya).StartsWith(klasorPrefix, StringComparison.OrdinalIgnoreCase)
    End Function

    Private Sub Pos_ekrani_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ArananFocus()
    End Sub

    Private Sub ArananFocus()
        Aranan.Focus()
        ' Places the caret after the existing text so typing continues the search.
        Aranan.SelectionStart = Aranan.Text.Length + 1
    End Sub

    Public Function GeciciBelgeTipiGiderPusulasimi() As Boolean
        Return _geciciBelgeTipiGiderPusulasimi
    End Function

    ''' <summary>
    ''' The first load builds the layout. Later loads only re-apply permission-dependent parts when
    ''' YetkiDegisti is set. Both then reload the receipt, the scale groups, the scale reader and
    ''' the card reader.
    ''' </summary>
    Private Sub MeLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Control.CheckForIllegalCrossThreadCalls = False

            ' Cleared here and rebuilt in Finally with the loaded total, so it is rebuilt even if
            ' loading throws.
            _personelIcinDegisimKotrol = Nothing

            CallerManeger.GetInstance.Refresh()

            DuzenlemeModu(False)

            If YenimiAcildi Then
                SuspendLayout()

                DockYerlesim()
                YenimiAcildi = False
                FIYAT_SEC.Text = Sabitler.KullaniciFiyatAd
                GrupUrunYerlesim.GetInstance.IlkEkranYerlestir()
                If Yetki.DoubleClickEngelle Then DoubleClickEngelle()
                TahsilYerlesim()

                DIZAYN.Text = Sabitler.Dil.Cevir(DIZAYN.Text, False)
                If Yetki.UrunArama Then WB.RunWorkerAsync()
                Sabitler.Dil.Change(Me)
                If Sabitler.TempPark.ExNotEmpty Then PARK.Text = Sabitler.TempPark
                If Sabitler.TempNakit.ExNotEmpty Then KT_NAKIT.Text = Sabitler.TempNakit
                secilenToplamLbl.ForeColor = SeciliUrunRenk

                ' The popup height depends on screen height. Example: ScreenH 768 with
                ' AcilanFormTop 100 gives 593. A 600-pixel screen also gets the compact layout and
                ' uses all the remaining height. Any other height uses a fixed 450.
                Select Case ScreenH
                    Case 600
                        EkranBoyutu768DenKucuk()
                        AcilanFormHeight = ScreenH - AcilanFormTop
                    Case 768
                        AcilanFormHeight = ScreenH - AcilanFormTop - 75
                    Case Else
                        AcilanFormHeight = 450
                End Select

                ElektirikKesintisiKontrol()
                ResumeLayout()
            Else
                If Yetki.DoubleClickEngelle Then DoubleClickEngelle()
                If YetkiDegisti Then
                    _isVisibleMenuButonmuTahsilat = True
                    YetkiKontrol()
                    TahsilYerlesim()
                End If
            End If
            ' The payment panel stays disabled while AlYadaBul loads the receipt, then is enabled
            ' below.
            TAHSILAT_PANEL.Enabled = False

            _geciciBelgeTipiGiderPusulasimi = False


            AlYadaBul()
            AcilanFormLeft = DockSatis.Left
            ' If DockSatis.Left is 0, popups fall back to a left offset of 80.
            If AcilanFormLeft = 0 Then AcilanFormLeft = 80

            TAHSILAT_PANEL.Enabled = True
            URUN_PANEL.Enabled = True


            ' No product controls after loading means the table is treated as new.
            If urunlerPanel.Controls.Count = 0 Then
                _masaYenimi = True
            End If

            BekleyenBotunuRenkKotrolu()

            ' The counter is enabled only when both phone orders and delivery are allowed.
            If Yetki.TelefonSiparisiAlir AndAlso Yetki.PaketServis Then
                SAYICI.Enabled = True
            End If

            If Not IsNothing(GrupUrunYerlesim.GetInstance.AktifGrup) Then
                Dim grup As String = GrupUrunYerlesim.GetInstance.AktifGrup.Text()
                If grup = "DIGI" Then
                    GrupUrunYerlesim.GetInstance.DigiBekleyenleriYerlestir()
                ElseIf grup = "BIZERBA" Then
                    GrupUrunYerlesim.GetInstance.BizerbaBeklenleriYerlestir()
                End If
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
            _personelIcinDegisimKotrol = New FisDegisti With {.Tutar = Toplamlar.Tutar, .Kotrol = True}
        End Try
    End Sub


    ''' <summary>
    ''' Both flags must be true to use the screenless scale reader. Otherwise its label is hidden,
    ''' row 0 of grupPanel collapses and the right panel gets a 1-pixel top margin.
    ''' </summary>
    Private Sub SetTeraziEkransiz()
        If TeraziyiEkransizKullan AndAlso TeraziEkransizKullanilaBilirmi Then

            SAG_PANEL.Margin = New Padding(0, 0, 0, 0)
            ' Assigning the WithEvents field hooks Terazi_DataReceived to the shared reader before
            ' Start.
            Terazi = GetTeraziValue.GetInstance
            If Not IsNothing(Terazi) Then Terazi.Start()

        Else
            teraziInfo.Text = String.Empty
            teraziInfo.Visible = False
            grupPanel.RowStyles(0).Height = 0
            SAG_PANEL.Margin = New Padding(0, 1, 0, 0)

        End If
    End Sub
    ''' <summary>
    ''' BeginInvoke queues the label update on the form's UI thread without waiting for it, so the
    ''' reader is not blocked.
    ''' </summary>
    Private Sub Terazi_DataReceived(value As String) Handles Terazi.DataReceived
        Me.BeginInvoke(New EventHandler(
                Sub()
                    teraziInfo.Text = value
                End Sub
                ))
    End Sub



    ''' <summary>
    ''' Hides delivery controls and zeroes their column when delivery is not allowed. It then
    ''' chooses the restaurant or shop layout and applies the edit, drawer and package button
    ''' permissions.
    ''' </summary>
    Private Sub YetkiKontrol()
        If Yetki.PaketServis = False Then
            PAKET_SERVIS_SEC.Visible = False
            CARI_MASA_PANEL.ColumnStyles(2).Width = 0
        End If
        If IsRestorant = False Then
            PosIseEkran()
        Else
            RestoranIseEkran()
        End If
        SagPanelYetkiKotrol(SolUstPanel, DUZELT, Yetki.Duzelt, 3)
        CekmeceKotrol()
        PaketButonuKontrol()
        YetkiDegisti = False
    End Sub

    ''' <summary>
    ''' Acts only for restaurant receipts opened from tables and only when the mouse is right of x =
    ''' 500. It disables the product panel, and the payment panel when the pointer is below
    ''' _tahsilatPanelY. It then starts DolubeClickTimmer, whose tick enables them again.
    ''' </summary>
    Private Sub DoubleClickEngelle()
        If Yetki.DoubleClickEngelle = False Then Exit Sub
        Try
            If MousePosition.X > 500 Then
                If IsRestorant = False Then Exit Sub
                If MasalardanGeldi = False Then Exit Sub
                DolubeClickTimmer.Enabled = True
                If MousePosition.Y > _tahsilatPanelY Then TAHSILAT_PANEL.Enabled = False
                URUN_PANEL.MEnabled = False
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The Finally block always stops the timer, so each guard lasts one interval. If the
    ''' permission was removed, the tick just stops the timer without touching the panels.
    ''' </summary>
    Private Sub DolubeClickTimmer_Tick(sender As Object, e As EventArgs) Handles DolubeClickTimmer.Tick
        If Yetki.DoubleClickEngelle = False Then
            If DolubeClickTimmer.Enabled = True Then DolubeClickTimmer.Enabled = False
            Exit Sub
        End If
        Try
            URUN_PANEL.MEnabled = True
            If TAHSILAT_PANEL.Enabled = False Then
                TAHSILAT_PANEL.Enabled = True
            End If
        Catch ex As Exception

        Finally
            DolubeClickTimmer.Enabled = False
        End Try
    End Sub
End Class
