' Shows a restaurant's tables, one tab per section, and opens the chosen table. On first load it
' builds a button per table from the database and places each one from yerlesim.ini. It also
' creates a grid of reusable slots that show the open tables. Every refresh goes through
' YenidenListele, which starts WB with a ParamMasalar; the DoWork handler fills it from the
' database, and the completion handler draws the charts and updates either every section plus the
' open-table slots or only the selected section. MasaControl polls a last-change id, so a refresh
' runs only when data moved. A click on a table, or a card number typed on the keyboard, is
' checked and then closes the form, opens quick operations or opens the sales screen; edit mode
' adds, sizes, drags and renames tables, then saves them.
#Region "Imports"
Imports System.IO
Imports System.Threading
Imports System.ComponentModel
Imports DevExpress.XtraTab
Imports DevExpress.XtraEditors
Imports System.Configuration
#End Region

Partial Public Class MasalarFrm

#Region "Degiskenler"

    ''' <summary>
    ''' Stored in each section tab's Tag. Id is the section's database id, and 0 for a section added
    ''' on screen. Paneli is the panel that holds the tab's table buttons, so GetPanel and
    ''' AddMasaToTabPage depend on it being set.
    ''' </summary>
    Private Class TagValue
        Public Id As Long
        Public Paneli As Panel
    End Class
    ''' <summary>
    ''' Carries one refresh between YenidenListele, the DoWork handler and the completion handler.
    ''' The data tables start empty, are filled by the worker and are disposed after the buttons are
    ''' updated. TabpageIndex records which tab was selected when the data was read, and that
    ''' decides which refresh routine runs.
    ''' </summary>
    Private Class ParamMasalar
        Public DoluMasalatDataTable As DataTable
        Public DtDoluBosKisi As DataTable
        Public MasaDataTableDoluBos As DataTable
        Public MasaDataTabaleBolumDolu As DataTable
        Public RezerveMasalar As Hashtable
        Public MasalarTutarToplami As Decimal
        Public TabpageIndex As Integer = 0
    End Class
#Region "Masa Mesaj Winmessage Hook"
#End Region
#End Region

#Region "Sabitler ve enumlar"
    ''' <summary>
    ''' Tells MeLoad which buttons to show and tells MasaTiklandi and BosaltClick whether to close
    ''' the form with MasaSecilen as the answer.
    ''' </summary>
    Public Enum FormNerdengeldi
        SATIS_EKRANINDAN_GELDI
        MASALAR_EKRANINDAN_GELDI
    End Enum
#End Region

#Region "Me Formu Load Procedure"
    ''' <summary>
    ''' The form instance is reused: the full build in MasalariSil runs only while
    ''' _masalarYenimiAcildi is True, and later loads only start a refresh. MasaSecilen is cleared
    ''' first so an earlier choice cannot leak into this visit.
    ''' </summary>
    Private Sub MeLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            MasaSecilen = Nothing
            TimerStarStop(True)
            TARIH_SAAT.Text = Date.Now.ToShortDateString & " ".ToString & Date.Now.ToShortTimeString

            ' Row 7 of DOLU_BOS_PANEL holds the total-amount box; setting its height to 0 hides
            ' the row as well as the control.
            If Not Sabitler.Yetki.MasadaTutarGozuksun Then
                DOLU_BOS_PANEL.RowStyles.Item(7).Height = 0

                TUTARR.Visible = False
            Else

                TUTARR.Visible = True
                DOLU_BOS_PANEL.RowStyles.Item(7).Height = 25

            End If

            ' Row 4 holds waiter transfer, row 5 the quick-operations toggle and row 6 the
            ' empty-table button. Coming from the sales screen shows only the empty-table row (40
            ' high); otherwise row 5 is 60 high, row 6 is closed and row 4 depends on the
            ' waiter-change permission.
            Select Case FormaNerdenGeldi

                Case FormNerdengeldi.SATIS_EKRANINDAN_GELDI

                    GARSON_DEVIR.Visible = False
                    DOLU_BOS_PANEL.RowStyles.Item(4) = New RowStyle(SizeType.Absolute, 0)
                    ADISYON_X.Visible = False
                    DOLU_BOS_PANEL.RowStyles.Item(5) = New RowStyle(SizeType.Absolute, 0)
                    BOSALT.Visible = True
                    DOLU_BOS_PANEL.RowStyles.Item(6) = New RowStyle(SizeType.Absolute, 40)
                    DOLU_BOS_PANEL.Height = Me.Height

                Case Else

                    ADISYON_X.Visible = True
                    DOLU_BOS_PANEL.RowStyles.Item(5) = New RowStyle(SizeType.Absolute, 60)
                    BOSALT.Visible = False
                    DOLU_BOS_PANEL.RowStyles.Item(6) = New RowStyle(SizeType.Absolute, 0)
                    If Sabitler.Yetki.MasaGarsonunuDegisriteBilir Then

                        GARSON_DEVIR.Visible = True
                        DOLU_BOS_PANEL.RowStyles.Item(4) = New RowStyle(SizeType.Absolute, 50)

                    Else

                        GARSON_DEVIR.Visible = False
                        DOLU_BOS_PANEL.RowStyles.Item(4) = New RowStyle(SizeType.Absolute, 0)

                    End If

                    DOLU_BOS_PANEL.Height = Me.Height


            End Select

            ' The tab control stays hidden and exit stays disabled until building ends, and
            ' DoEvents lets the form paint its frame before the database work starts.
            masalarTabControl.Visible = False

            CIKIS.Enabled = False


            Application.DoEvents()

            ' First load only: hook the search box, mark tab 0 with the blue section image, build
            ' all sections, set the edit buttons by permission and translate the form and its
            ' context menu.
            If _masalarYenimiAcildi Then

                AddHandler txtArama.TextChanged, AddressOf TxtArama_TextChanged
                masalarTabControl.TabPages.Item(0).BackColor = SystemColors.Control
                masalarTabControl.TabPages.Item(0).Image = My.Resources.bolumMavi
                _masalarYenimiAcildi = False
                MasalariSil()
                ' The add and save buttons need both the edit permission and the add permission,
                ' while the arrange, save-layout and edit-mode buttons need only the edit
                ' permission.
                If Sabitler.Yetki.MasaDozenleme Then

                    BOLUM_EKLE.Enabled = Sabitler.Yetki.MasaBolumEkleme
                    MASAEKLE.Enabled = Sabitler.Yetki.MasaBolumEkleme
                    TOPLU_MASA_EKLE.Enabled = Sabitler.Yetki.MasaBolumEkleme
                    KAYDET.Enabled = Sabitler.Yetki.MasaBolumEkleme
                    OTOMATIKYERLESTIR.Enabled = Sabitler.Yetki.MasaDozenleme
                    YERLESIMIKAYDET.Enabled = Sabitler.Yetki.MasaDozenleme
                    DUZENLEMEMODUNAGEC.Enabled = Sabitler.Yetki.MasaDozenleme

                Else

                    BOLUM_EKLE.Enabled = False
                    MASAEKLE.Enabled = False
                    TOPLU_MASA_EKLE.Enabled = False
                    KAYDET.Enabled = False
                    OTOMATIKYERLESTIR.Enabled = False
                    YERLESIMIKAYDET.Enabled = False
                    DUZENLEMEMODUNAGEC.Enabled = False

                End If

                Sabitler.Dil.Change(Me, New ArrayList From {SAG_MENU}, Nothing)

                ' Keeps ACIKMASALAR's text if Sabitler.TempAcikMasalar holds one, and otherwise
                ' leaves the designer text.
                If Not Sabitler.TempAcikMasalar = String.Empty Then

                    ACIKMASALAR.Text = Sabitler.TempAcikMasalar

                End If

                masalarTabControl.Enabled = True

            Else

                YenidenListele()

            End If

            ' The amount is shown only when the TAHSILAT setting is exactly "EVET" after trimming;
            ' any other value hides it even when the permission allows it. A missing setting
            ' leaves the permission's choice.
            If Not IsNothing(ConfigurationManager.AppSettings("TAHSILAT")) Then

                If Not ConfigurationManager.AppSettings("TAHSILAT").ToString().Trim() = "EVET" Then

                    TUTARR.Visible = False
                    DOLU_BOS_PANEL.RowStyles.Item(7).Height = 0

                End If

            End If

            masalarTabControl.Visible = True
            CIKIS.Enabled = True

            ' The search box works only on tab 0, so it gets focus only there.
            If masalarTabControl.SelectedTabPageIndex = 0 Then

                txtArama.Focus()

            End If

            ' The exit click and the Escape key are attached only after loading, so neither can
            ' close the form mid-build, and before the keyboard button, whose missing picture
            ' makes FromFile throw.
            CloseHandleEkleCikar(True)
            KlavyeButonuYetlerstir()

        Catch ex As Exception

            Sabitler.GetLog.Item(GetType(MasalarFrm).ToString).WriteError(ex)

        End Try

    End Sub

#End Region

#Region "Masalari Sil Procedure"
    ''' <summary>
    ''' Builds the screen rather than clearing it. It reads the sections for the location (or only
    ''' the user's fixed section when PersonelPosBolum is not 0), makes a tab per section, loads its
    ''' tables and places each button from yerlesim.ini. It then sizes the open-table slot grid to
    ''' the total table count and starts the first refresh.
    ''' </summary>
    Private Sub MasalariSil()
        Try
            Dim iniFilesYerlesim As New IniFiles("yerlesim.ini")
            Dim hashTable As New Hashtable From {{"LOKASYON", Sabitler.Lokasyon}}
            Dim dtBolum As DataTable

            If Sabitler.PersonelPosBolum = 0 Then
                dtBolum = Sabitler.DblLocal.GetDataTable("POS_MASA_BOLUMLERI", hashTable)
            Else
                hashTable.Add("PERSONEL_BOLUM", Sabitler.PersonelPosBolum)
                dtBolum = Sabitler.DblLocal.GetDataTable("POS_MASA_BOLUMLERI_SABIT_BOLUM", hashTable)
            End If


            Dim i As Integer
            For Each r As DataRow In dtBolum.Rows
                Dim tabpageTmp = CreateTabPage(r)
                tabpageTmp.BringToFront()
                masalarTabControl.TabPages.Add(tabpageTmp)
                masalarTabControl.Dock = DockStyle.Fill
                ' The tables of each section are read by its ID and the location.
                Dim dtMasa As DataTable = Sabitler.DblLocal.GetDataTable("POS_MASALAR", New Hashtable From {{"USTID", r.Item("ID").ToString}, {"LOKASYON", Sabitler.Lokasyon}})

                For Each y As DataRow In dtMasa.Rows
                    Dim buttonMasa As New masaBtn

                    buttonMasa.SetId(Sabitler.Clng_(y.Item("ID"), 0))
                    buttonMasa.BolumId = Sabitler.Clng_(y.Item("USTID"), 0)
                    buttonMasa.Adi = y.Item("AD").ToString
                    buttonMasa.BolumAdi = tabpageTmp.Text
                    buttonMasa.KisiSayisi = Sabitler.CInt_(y.Item("KISI_SAYISI"), 0)
                    buttonMasa.KartNo = y.Item("MASA_KART_NO").ToString
                    ' "M-" plus the id is the ini section name that YerlesimiKaydetIni writes to,
                    ' so the name must keep this form for saved placement to load.
                    buttonMasa.Name = "M-" & buttonMasa.GetId

                    ' A table with no saved entry falls back to 0,0 and a size of 225 by 85; for
                    ' example, two new tables both start at the top-left corner until they are
                    ' arranged.
                    buttonMasa.Location = New Point(iniFilesYerlesim.GetInteger(buttonMasa.Name.ToString(), "LX", 0), iniFilesYerlesim.GetInteger(buttonMasa.Name.ToString(), "LY", 0))
                    buttonMasa.Height = iniFilesYerlesim.GetInteger(buttonMasa.Name.ToString(), "PH", 85)
                    buttonMasa.Width = iniFilesYerlesim.GetInteger(buttonMasa.Name.ToString(), "PW", 225)
                    buttonMasa.Margin = New System.Windows.Forms.Padding(0, 0, 0, 0)
                    buttonMasa.Padding = New System.Windows.Forms.Padding(0, 0, 0, 0)
                    buttonMasa.DoluMasa = False
                    buttonMasa.Dolu = False
                    buttonMasa.EkranCiktisi()
                    ' Every table button routes its click to MasaClick, so clicks in normal mode
                    ' open the table.
                    AddHandler buttonMasa.Click, AddressOf MasaClick
                    AddMasaToTabPage(tabpageTmp, buttonMasa)
                    ' i counts the tables across all sections and sets how many open-table slots
                    ' are made.
                    i += 1

                Next

            Next

            OtomatikdizAciklar(i)

            Application.DoEvents()

            YenidenListele()
        Catch ex As Exception

            Sabitler.GetLog.Item(GetType(MasalarFrm).ToString).WriteError(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Requires a tab made through CreateTabPagePanel; any other tab has no TagValue with a panel
    ''' and throws here.
    ''' </summary>
    Private Sub AddMasaToTabPage(tabPage As XtraTabPage, masaa As masaBtn)

        TryCast(tabPage.Tag, TagValue).Paneli.Controls.Add(masaa)

    End Sub
#End Region

#Region "Create Tabpage Functiona"
    ''' <summary>
    ''' The "B-" plus database id name and the TagValue id link the tab back to its section when
    ''' DataKaydet saves it.
    ''' </summary>
    Private Function CreateTabPage(r As DataRow) As XtraTabPage

        Dim xtabpage1 As XtraTabPage
        xtabpage1 = New XtraTabPage With {.Text = r.Item("AD").ToString, .Name = "B-" + r.Item("ID").ToString}
        xtabpage1.Tag = New TagValue With {.Id = Sabitler.Clng_(r.Item("ID"), 0)}
        xtabpage1.AllowDrop = True
        xtabpage1.AutoScroll = True
        xtabpage1.BackColor = Color.White
        CreateTabPagePanel(xtabpage1)

        Return xtabpage1
    End Function
    ''' <summary>
    ''' Fills the page with a panel that holds its tables. A background picture is taken from the
    ''' program folder when a file named after the section exists: the name has spaces removed, is
    ''' lower-cased and passed through Turkcelestir, then ".jpg" is added.
    ''' </summary>
    Private Sub CreateTabPagePanel(bolumTabpage As XtraTabPage)
        Dim paneli As New Panel With {.Margin = New System.Windows.Forms.Padding(0, 0, 0, 0), .Dock = DockStyle.Fill}
        Dim resim As String = Application.StartupPath & "\" & Sabitler.Turkcelestir(bolumTabpage.Text.Replace(" ", "").ToString.ToLower) & ".jpg"

        If File.Exists(resim) Then

            paneli.BackgroundImageLayout = ImageLayout.Stretch
            paneli.BackgroundImage = Image.FromFile(resim)

        End If

        TryCast(bolumTabpage.Tag, TagValue).Paneli = paneli
        bolumTabpage.Controls.Add(paneli)

    End Sub
#End Region

#Region "Doly Bos Masalari Ayarla Procedure"
    ''' <summary>
    ''' Copies the open tables into the fixed slots of panelAcikMasalar in order: the first
    ''' doluMasalar.Count slots show clones and the rest are emptied and hidden. Open tables beyond
    ''' the slot count are not shown; with 60 slots, a 61st open table has no place. Filled slots
    ''' always come first, which the search filter relies on.
    ''' </summary>
    Private Sub DoluMasalariAyarla(doluMasalar As List(Of masaBtn))
        Try

            Dim masalaSayaci As Integer

            For Each mssll As masaBtn In panelAcikMasalar.Controls

                If masalaSayaci < doluMasalar.Count Then

                    doluMasalar(masalaSayaci).Clone(mssll)
                    mssll.DoluMasa = True
                    mssll.EkranCiktisi()
                    mssll.Visible = True
                    masalaSayaci += 1

                Else

                    mssll.AcikMasayiBosalt()
                    mssll.Visible = False

                End If

                ' DoEvents after each slot keeps the form painting while up to 60 slots are
                ' redrawn.
                Application.DoEvents()

            Next

        Catch ex As Exception

            Sabitler.GetLog.Item(GetType(MasalarFrm).ToString).WriteError(ex)

        End Try
    End Sub

    Private Function GetPanel(tabpage As XtraTabPage) As Panel
        Return TryCast(tabpage.Tag, TagValue).Paneli
    End Function
#End Region

#Region "Masalari Yenile Procedure"
    ''' <summary>
    ''' Full refresh for tab 0. Each button on every section panel is matched by ID against the
    ''' worker's result. A matching row fills the button and adds a clone to the open list, and a
    ''' button with no row is emptied. Reservations are applied last, and the open list is then
    ''' passed to DoluMasalariAyarla. Section panels must hold only masaBtn controls, because the
    ''' loop casts every child.
    ''' </summary>
    Private Sub MasalariYenile(dataTable As DataTable, rezerveMasalar As Hashtable)
        Try
            Dim acikMasalarListesi As New List(Of masaBtn)
            Dim guncelMasa_ As masaBtn

            For Each tabpage As XtraTabPage In masalarTabControl.TabPages

                ' The open-tables tab has no section panel, so it is skipped by name.
                If Not tabpage.Name = ACIKMASALAR.Name Then

                    For Each guncelMasa_ In GetPanel(tabpage).Controls

                        Dim rowDonen As DataRow() = dataTable.Select("ID=" & guncelMasa_.GetId)

                        If rowDonen.Length > 0 Then


                            If Not IsDBNull(rowDonen(0).Item("GARSON_ID")) Then

                                guncelMasa_.GarsonId = Sabitler.Clng_(rowDonen(0).Item("GARSON_ID"), 0)

                            Else

                                guncelMasa_.GarsonId = 0

                            End If

                            If Not IsDBNull(rowDonen(0).Item("MASA_AD")) Then

                                guncelMasa_.Adi = rowDonen(0).Item("MASA_AD").ToString

                            End If

                            ' A guest count is copied only when it is above 1, and a null count
                            ' sets 1. A count of 0 or 1 therefore leaves the button's earlier
                            ' value in place.
                            If Not IsDBNull(rowDonen(0).Item("KISI")) Then

                                If Sabitler.Clng_(rowDonen(0).Item("KISI"), 0) > 1 Then

                                    guncelMasa_.AktifKisiSayisi = Sabitler.Clng_(rowDonen(0).Item("KISI"), 0)

                                End If

                            Else

                                guncelMasa_.AktifKisiSayisi = 1

                            End If

                            If Not IsDBNull(rowDonen(0).Item("GARSON")) Then

                                guncelMasa_.GarsonAd = rowDonen(0).Item("GARSON").ToString.Trim

                            Else

                                guncelMasa_.GarsonAd = ""

                            End If

                            guncelMasa_.GunNo = rowDonen(0).Item("GUN_NO").ToString

                            If Not IsDBNull(rowDonen(0).Item("TUTAR")) AndAlso Sabitler.CDec_(rowDonen(0).Item("TUTAR"), 0) > 0 Then

                                guncelMasa_.Tutar = Sabitler.CDec_(rowDonen(0).Item("TUTAR"), 0)

                            Else

                                guncelMasa_.Tutar = 0

                            End If

                            guncelMasa_.AdisyonYazildi = Sabitler.CBool_(rowDonen(0).Item("ADISYON_YAZILDI"), False)

                            ' A table charged to an account other than the default one shows the
                            ' account name, and otherwise the free-text note.
                            If Not Sabitler.Clng_(rowDonen(0).Item("CARI_ID"), 0) = Sabitler.VarsayilanCari Then

                                guncelMasa_.Notu = rowDonen(0).Item("CARI_AD").ToString.Trim

                            Else

                                guncelMasa_.Notu = rowDonen(0).Item("NOTU").ToString.Trim

                            End If

                            ' Two ages in minutes: since TARIH and since SON_TARIH. For example,
                            ' TARIH 40 minutes ago and SON_TARIH 5 minutes ago give SonUrunGidis =
                            ' 5 and Saat = SaatToDakika(40) + "/" + SaatToDakika(5).
                            If Not IsDBNull(rowDonen(0).Item("TARIH")) Then

                                Dim yazilmasiGerekenSaat As Long = DateDiff(DateInterval.Minute, CDate(rowDonen(0).Item("TARIH").ToString), Date.Now)
                                Dim sonSaat As Long = DateDiff(DateInterval.Minute, CDate(rowDonen(0).Item("SON_TARIH").ToString), Date.Now)

                                guncelMasa_.SonUrunGidis = sonSaat
                                guncelMasa_.Saat = Sabitler.SaatToDakika(yazilmasiGerekenSaat).Trim & "/" & Sabitler.SaatToDakika(sonSaat).Trim

                            End If

                            guncelMasa_.MarslanmamisUrunSayisi = Sabitler.CInt_(rowDonen(0).Item("MARS"), 0)
                            guncelMasa_.Dolu = True
                            ' The open list holds clones, so the slots on the open-tables tab
                            ' never share controls with the section panels.
                            Dim acikMasa As New masaBtn

                            guncelMasa_.Clone(acikMasa)
                            acikMasa.EkranCiktisi()
                            acikMasalarListesi.Add(acikMasa)

                        Else

                            guncelMasa_.BolumMasasiniBosalt()

                        End If

                        ' Reservations are keyed by table id. The reservation color is set after
                        ' the fill so it wins over the filled state, and buttons without a
                        ' reservation get their tooltip cleared.
                        If rezerveMasalar.Contains(guncelMasa_.GetId) Then

                            guncelMasa_.Toltip = rezerveMasalar(guncelMasa_.GetId).ToString
                            guncelMasa_.Renk = Sabitler.MasaRenkRezervasyon

                        Else

                            guncelMasa_.Toltip = String.Empty

                        End If

                        guncelMasa_.EkranCiktisi()

                    Next

                End If

            Next

            DoluMasalariAyarla(acikMasalarListesi)
            ' Polling restarts only after the buttons are updated, so a timer tick cannot start
            ' another refresh over this one.
            TimerEnable(True)

        Catch ex As Exception

            Sabitler.GetLog.Item(GetType(MasalarFrm).ToString).WriteError(ex)

        End Try
    End Sub

#End Region

#Region "Bolum Masalarini Yenile Procedure"
    ''' <summary>
    ''' Refreshes only the tab at tabPageIndex, using the same field rules as MasalariYenile. It
    ''' builds no open list, so the open-table slots keep their last contents until a refresh runs
    ''' with tab 0 selected.
    ''' </summary>
    Private Sub BolumuYenile(dtm As DataTable, rezerveMasalar As Hashtable, tabPageIndex As Integer)
        Try

            For Each masaBtn As masaBtn In GetPanel(masalarTabControl.TabPages(tabPageIndex)).Controls

                Dim rliste As DataRow() = dtm.Select("ID=" & masaBtn.GetId)

                If rliste.Length > 0 Then

                    If Not IsDBNull(rliste(0).Item("GARSON_ID")) Then
                        masaBtn.GarsonId = Sabitler.Clng_(rliste(0).Item("GARSON_ID"), 0)
                    Else
                        masaBtn.GarsonId = 0
                    End If

                    If Not IsDBNull(rliste(0).Item("MASA_AD")) Then
                        masaBtn.Adi = rliste(0).Item("MASA_AD").ToString
                    End If

                    If Not IsDBNull(rliste(0).Item("KISI")) Then

                        If Sabitler.Clng_(rliste(0).Item("KISI"), 0) > 1 Then

                            masaBtn.AktifKisiSayisi = Sabitler.Clng_(rliste(0).Item("KISI"), 0)

                        End If

                    Else

                        masaBtn.AktifKisiSayisi = 1

                    End If

                    If Not IsDBNull(rliste(0).Item("GARSON")) Then
                        masaBtn.GarsonAd = rliste(0).Item("GARSON").ToString
                    Else
                        masaBtn.GarsonAd = ""
                    End If

                    masaBtn.GunNo = rliste(0).Item("GUN_NO").ToString

                    If Not IsDBNull(rliste(0).Item("TUTAR")) AndAlso Sabitler.CDec_(rliste(0).Item("TUTAR"), 0) > 0 Then

                        masaBtn.Tutar = Sabitler.CDec_(rliste(0).Item("TUTAR"), 0)

                    Else

                        masaBtn.Tutar = 0

                    End If

                    masaBtn.AdisyonYazildi = Sabitler.CBool_(rliste(0).Item("ADISYON_YAZILDI"), False)

                    If Not Sabitler.Clng_(rliste(0).Item("CARI_ID"), 0) = Sabitler.VarsayilanCari Then

                        masaBtn.Notu = rliste(0).Item("CARI_AD").ToString

                    Else

                        masaBtn.Notu = rliste(0).Item("NOTU").ToString

                    End If

                    If Not IsDBNull(rliste(0).Item("TARIH")) Then
                        Dim yazilmasiGerekenSaat As Long = DateDiff(DateInterval.Minute, CDate(rliste(0).Item("TARIH").ToString), Date.Now)
                        Dim sonSaat As Long = DateDiff(DateInterval.Minute, CDate(rliste(0).Item("SON_TARIH").ToString), Date.Now)
                        masaBtn.SonUrunGidis = sonSaat
                        masaBtn.Saat = Sabitler.SaatToDakika(yazilmasiGerekenSaat) & "/" & Sabitler.SaatToDakika(sonSaat)
                    End If
                    masaBtn.MarslanmamisUrunSayisi = Sabitler.CInt_(rliste(0).Item("MARS"), 0)
                    masaBtn.Dolu = True
                Else
                    masaBtn.BolumMasasiniBosalt()
                End If

                If rezerveMasalar.Contains(masaBtn.GetId) Then
                    masaBtn.Toltip = rezerveMasalar(masaBtn.GetId).ToString
                    masaBtn.Renk = Sabitler.MasaRenkRezervasyon
                Else
                    masaBtn.Toltip = String.Empty
                End If
                masaBtn.EkranCiktisi()

            Next

            Application.DoEvents()
            TimerEnable(True)

        Catch ex As Exception
            Sabitler.GetLog.Item(GetType(MasalarFrm).ToString).WriteError(ex)
        End Try

    End Sub
#End Region

#Region "Otomatik Masalari Dizelim Function"
    ''' <summary>
    ''' Creates the hidden open-table slots, capped by screen width: up to 1366 pixels wide gives a
    ''' 9 by 6 grid of at most 54 slots, and wider screens give 10 by 6 and at most 60. Each slot is
    ''' one grid cell; a panel 1350 by 600 with 9 columns and 6 rows gives slots 150 by 100.
    ''' </summary>
    Private Sub OtomatikdizAciklar(toplam As Integer)

        Try


            Dim kolon As Integer
            Dim satir As Integer

            If Sabitler.ScreenW <= 1366 Then
                If toplam > 54 Then : toplam = 54 : End If

                kolon = 9
                satir = 6

            Else

                If toplam > 60 Then : toplam = 60 : End If

                kolon = 10
                satir = 6

            End If


            ' The panel is hidden while slots are added so it is not laid out once per control.
            panelAcikMasalar.Visible = False


            Dim PanelEn As Integer = panelAcikMasalar.Width \ kolon
            Dim PanelBoy As Integer = panelAcikMasalar.Height \ satir

            For t As Integer = 1 To toplam

                Dim masa As New masaBtn With {.Margin = New System.Windows.Forms.Padding(0, 0, 0, 0), .Padding = New System.Windows.Forms.Padding(0, 0, 0, 0), .Visible = False, .Width = PanelEn, .Height = PanelBoy}

                AddHandler masa.Click, AddressOf MasaClick

                panelAcikMasalar.Controls.Add(masa)

            Next

            panelAcikMasalar.Visible = True

        Catch ex As Exception

            Sabitler.GetLog.Item(GetType(MasalarFrm).ToString).WriteError(ex)

        End Try
    End Sub
#End Region

    ''' <summary>
    ''' When one table may take orders from only one waiter, entry is allowed if the table has no
    ''' owner (0) or is owned by the current user; anyone else gets BASKA_GARSON_ACMIS. An error
    ''' during the check denies entry.
    ''' </summary>
    Private Function KullaniciMasayaGirebilirMi(masaId As Long) As Boolean

        Try

            If Not Sabitler.Yetki.MasayaBirdenFazlaGarsonSiparisi Then

                Dim garsonId As Long = Sabitler.DblLocal.GetLong("EXEC POS_MASA_KULLANINCININ_MI @MASA = " & masaId)

                If (garsonId = 0) OrElse (garsonId = Sabitler.Kullanici) Then

                    Return True

                Else

                    Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "BASKA_GARSON_ACMIS", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                    Return False

                End If

            Else

                Return True

            End If

        Catch ex As Exception

            Sabitler.GetLog.Item(GetType(MasalarFrm).ToString).WriteError(ex)
            Return False

        End Try

    End Function


#Region "Masa Click Event"
    ''' <summary>
    ''' Every table button and every open-table slot routes its click here.
    ''' </summary>
    Private Sub MasaClick(sender As Object, e As EventArgs)
        MasaTiklandi(TryCast(sender, masaBtn))
    End Sub
    ''' <summary>
    ''' Opens a table. Close handlers are removed first so exit or Escape cannot close the form
    ''' mid-dialog, and the Finally block adds them back. The clicked button is cloned into
    ''' MasaSecilen; any failed check sets it back to Nothing, so a caller that reads MasaSecilen
    ''' after the form closes sees no table.
    ''' </summary>
    Private Sub MasaTiklandi(tuslananMasa As masaBtn)
        CloseHandleEkleCikar(False)
        Try

            ' Sections listed in MasaAdiSorulacakBolumler ask for a table name before opening,
            ' unless quick-operations mode is on. A non-blank name renames the button, and Cancel
            ' stops the open.
            If Not ADISYON_X.BackColor = Color.MediumSeaGreen AndAlso Sabitler.MasaAdiSorulacakBolumler.Contains(tuslananMasa.BolumId) Then
                Using MasaAdi
                    MasaAdi.AD.Text = If(tuslananMasa.Dolu, tuslananMasa.Adi, String.Empty)
                    MasaAdi.MasaId = tuslananMasa.GetId
                    MasaAdi.MasaDolumu = tuslananMasa.Dolu
                    MasaAdi.ShowDialog()
                    If Not MasaAdi.AD.Text.Trim = String.Empty Then
                        tuslananMasa.Adi = MasaAdi.AD.Text.Trim
                        tuslananMasa.EkranCiktisi()
                    End If
                    If MasaAdi.DialogResult = System.Windows.Forms.DialogResult.Cancel Then
                        Return
                    End If
                End Using
            End If



            MasaSecilen = New masaBtn
            If Not Sabitler.DblLocal.IsConnetDatabase Then

                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.SqlBalantisorunu, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                MasaSecilen = Nothing
                Exit Sub

            End If

            tuslananMasa.Clone(MasaSecilen)

            ' An id of 0 means a button that is not saved yet or an empty slot, and such a button
            ' cannot be opened.
            If IsNothing(MasaSecilen) OrElse MasaSecilen.GetId = 0 Then
                MasaSecilen = Nothing

                Exit Sub

            End If

            If MasaSecilen.GetId = 0 Then

                MasaSecilen = Nothing
                Exit Sub

            End If

            If Sabitler.KontrolMasaAcikVeBos(MasaSecilen.GetId(), MasaSecilen.ToString) Then
                MasaSecilen = Nothing

                Exit Sub

            End If


            If Not KullaniciMasayaGirebilirMi(MasaSecilen.GetId()) Then

                MasaSecilen = Nothing
                Exit Sub

            Else

                ' Coming from the sales screen, the form only returns the choice. Timers stop, WB
                ' is cancelled and waited on, then the form closes with MasaSecilen set.
                If FormaNerdenGeldi = FormNerdengeldi.SATIS_EKRANINDAN_GELDI Then

                    TimerEnable(False)
                    WB.CancelAsync()

                    While WB.IsBusy
                        Application.DoEvents()
                    End While

                    Me.Close()

                Else

                    ' A green ADISYON_X means quick-operations mode, which opens HizliIslemler
                    ' instead of the sales screen.
                    If ADISYON_X.Visible AndAlso ADISYON_X.BackColor = Color.MediumSeaGreen Then

                        HızliIslemlerr()
                        Exit Sub

                    Else

                        ' Only a filled table is asked for a chair; an empty one passes -1. A
                        ' return of -100 from HangiSandalye cancels the open.
                        Dim sandalye As Integer = If(MasaSecilen.Dolu, HangiSandalye(MasaSecilen.GetId), -1)
                        If sandalye = -100 Then
                            MasaSecilen = Nothing
                            Exit Sub
                        End If


                        Pos_ekrani.Yeni(MasaSecilen, 0, 0, sandalye, "")

                        Pos_ekrani.ShowDialog()

                        ' After the sales screen closes, the tables are refreshed to show what
                        ' changed.
                        YenidenListele()

                        ' In restaurant mode with this permission, the password screen is shown
                        ' again on the way back; any result but OK closes both this form and
                        ' AnaFrm.
                        If Sabitler.RestorantMi AndAlso Sabitler.Yetki.MasaCikisindeSifreEkraniniAc Then

                            'burda yeniden şifre sorduruyoruz
                            Using sifreFrm As New SifreGirisFrm

                                sifreFrm.ShowDialog()

                                If Not sifreFrm.DialogResult = System.Windows.Forms.DialogResult.OK Then

                                    Me.Close()
                                    AnaFrm.Close()

                                End If

                            End Using

                        End If

                    End If

                End If

            End If

        Catch ex As Exception
            Sabitler.GetLog.Item(GetType(MasalarFrm).ToString).WriteError(ex)
        Finally
            CloseHandleEkleCikar(True)
        End Try

    End Sub
#End Region

#Region "Yani masanin Altinda birakilmis sandalyelerin listesini acariz ama cogu durumda bunu gerek olmadan bir rowsdon secip gecistiririz"

    ''' <summary>
    ''' Reads the chairs that are active on the table. With exactly one row it returns -1 without
    ''' asking. With any other count, including none, it shows MasaSandalyeleri with a "section /
    ''' table" title and returns that dialog's Sandalye.
    ''' </summary>
    Private Function HangiSandalye(masaId As Long) As Integer

        Dim dt As DataTable = Sabitler.DblLocal.GetDataTable("EXEC POS_MASADAKI_SANDALYELER @MASA=" & masaId.ToString)
        Dim secilen As Integer = -1

        If dt.Rows.Count = 1 Then

            Return secilen

        Else

            Using MasaSandalyeleri

                MasaSandalyeleri.Baslik = MasaSecilen.BolumAdi & " / " & MasaSecilen.Adi & " " & Sabitler.Dil.Cevir("ICIN_AKTIF_SANDALYELER", False)
                MasaSandalyeleri.Dt = dt
                MasaSandalyeleri.ShowDialog(Me)
                secilen = MasaSandalyeleri.Sandalye

            End Using

            Return secilen

        End If

    End Function

#End Region

#Region "Hizli Islemler Formu"
    ''' <summary>
    ''' Quick operations on the selected table need an open POS_GECICI record (KAPANDI = 0), and the
    ''' first one found is passed to HizliIslemler. With none, MASA_BOS is shown. The Finally block
    ''' always turns ADISYON_X back to Crimson, so the mode covers a single table only.
    ''' </summary>
    Private Sub HızliIslemlerr()

        Try

            Dim fiskNo As Long = Sabitler.DblLocal.GetLong("SELECT TOP 1 ID FROM POS_GECICI WHERE (MASA = " & MasaSecilen.GetId & ") And (KAPANDI = 0)")

            If fiskNo > 0 Then

                ' In restaurant mode with the open-table check on, a table that
                ' KontrolMasaAcikVeDolu reports leaves the dialog unopened.
                If Sabitler.RestorantMi AndAlso Sabitler.MasaKapatmadaAcikMasaKotrolu Then

                    If Sabitler.KontrolMasaAcikVeDolu(MasaSecilen.GetId(), MasaSecilen.ToString, "") Then

                        ADISYON_X.BackColor = Color.Crimson
                        Exit Sub

                    End If

                End If

                Using hizliFrm As New HizliIslemler
                    hizliFrm.PosGecici = fiskNo
                    hizliFrm.Masa = MasaSecilen
                    hizliFrm.ShowDialog(Me)
                End Using

                YenidenListele()

            Else

                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "MASA_BOS", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)

            End If

        Catch ex As Exception

            Sabitler.GetLog.Item(GetType(MasalarFrm).ToString).WriteError(ex)

        Finally

            ADISYON_X.BackColor = Color.Crimson

        End Try

    End Sub
#End Region

#Region "Bolum Ekle Clicki"
    ''' <summary>
    ''' Adds a section tab with id 0, named "B-" plus the tab count after the add. DataKaydet sends
    ''' the 0 id, which marks a section that is not in the database yet. Clearing _kayitYapildi
    ''' stops tab changes from refreshing over unsaved edits.
    ''' </summary>
    Private Sub BolumEkleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BOLUM_EKLE.Click

        Try
            Dim bolumAdi As String = InputBox(Sabitler.Dil.Cevir("BOLUM_ADINI_GIRINIZ", False), sender.ToString)
            If Not bolumAdi.Trim = "" Then
                Dim tabpageTmp = New XtraTabPage With {.Text = bolumAdi, .Name = "B-" & masalarTabControl.TabPages.Count + 1, .Tag = New TagValue With {.Id = 0}}
                masalarTabControl.TabPages.Add(tabpageTmp)
                CreateTabPagePanel(tabpageTmp)
                _kayitYapildi = False
            End If


        Catch ex As Exception
            Sabitler.GetLog.Item(GetType(MasalarFrm).ToString).WriteError(ex)
        End Try

    End Sub
#End Region

#Region "Masa Ekle Clicki"
    ''' <summary>
    ''' Adds one table named by the user to the selected tab in edit form. It gets id 0, 4 seats and
    ''' a size of 100 by 100, with three docked text boxes whose names start with A-, K- and S- for
    ''' name, seats and size. Their TextChanged handlers write back into the button, and the mouse
    ''' handlers let it be dragged and resized. All tables are then arranged again.
    ''' </summary>
    Private Sub MasaEkleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MASAEKLE.Click

        Try

            Dim madsaAdi As String = InputBox(Sabitler.Dil.Cevir("MASA_ADINI_GIRINIZ", False), sender.ToString)

            If Not madsaAdi.Trim = "" Then

                Dim tmpMasa As New masaBtn
                tmpMasa.SetId(0)
                tmpMasa.Adi = madsaAdi.ToString
                tmpMasa.KisiSayisi = 4
                tmpMasa.Height = 100
                tmpMasa.Width = 100

                Dim txt_Ad As New TextBox With {.Name = "A-" & tmpMasa.Adi, .Text = tmpMasa.Adi, .Dock = DockStyle.Top, .Parent = tmpMasa}
                Dim txt_KisiSayisi As New TextBox With {.Name = "K-" & tmpMasa.Adi, .Text = tmpMasa.KisiSayisi.ToString, .Dock = DockStyle.Top, .Parent = tmpMasa}
                Dim txt_BoyutlariTextBox As New TextBox With {.Name = "S-" & tmpMasa.Adi, .Text = tmpMasa.Width.ToString + ",".ToString + tmpMasa.Height.ToString, .Dock = DockStyle.Top, .Parent = tmpMasa}

                txt_Ad.Font = New Font("Segoe UI Semibold", 8, FontStyle.Bold)
                txt_KisiSayisi.Font = New Font("Segoe UI Semibold", 8, FontStyle.Bold)
                txt_BoyutlariTextBox.Font = New Font("Segoe UI Semibold", 8, FontStyle.Bold)


                tmpMasa.Controls.Add(txt_BoyutlariTextBox)
                tmpMasa.Controls.Add(txt_KisiSayisi)
                tmpMasa.Controls.Add(txt_Ad)

                tmpMasa.DuzenlemeModu()

                AddHandler txt_Ad.TextChanged, AddressOf AdTextChanged
                AddHandler txt_KisiSayisi.TextChanged, AddressOf KisiSayisiTextChanged
                AddHandler txt_BoyutlariTextBox.TextChanged, AddressOf SizeTextChanged

                AddHandler tmpMasa.MouseMove, AddressOf _MouseMove
                AddHandler tmpMasa.MouseDown, AddressOf _MouseDown

                AddMasaToTabPage(masalarTabControl.SelectedTabPage, tmpMasa)

                Otomatikdiz()

                _kayitYapildi = False

            End If


        Catch ex As Exception
            Sabitler.GetLog.Item(GetType(MasalarFrm).ToString).WriteError(ex)
        End Try

    End Sub
#End Region

#Region "Toplu Masa Ekle Click"
    ''' <summary>
    ''' Adds as many edit-form tables as the number typed, named 1 to n, to the selected tab. Text
    ''' that IsNumeric rejects adds nothing. All sections are arranged once, after the last table.
    ''' </summary>
    Private Sub TopluMasaEkleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TOPLU_MASA_EKLE.Click

        Try

            Dim x As Integer
            Dim masaa As String = InputBox(Sabitler.Dil.Cevir("MASA_SAYISINI_GIRINIZ", False), sender.ToString)

            If IsNumeric(masaa.Trim) Then

                For x = 1 To Sabitler.CInt_(masaa, 0)

                    Dim tmpMasa As New masaBtn
                    tmpMasa.SetId(0)
                    tmpMasa.Adi = x.ToString
                    tmpMasa.KisiSayisi = 4
                    tmpMasa.Height = 100
                    tmpMasa.Width = 100

                    Dim txt_Ad As New TextBox With {.Name = "A-" & x.ToString, .Text = tmpMasa.Adi, .Dock = DockStyle.Top, .Parent = tmpMasa}
                    Dim txt_KisiSayisi As New TextBox With {.Name = "K-" & x.ToString, .Text = tmpMasa.KisiSayisi.ToString, .Dock = DockStyle.Top, .Parent = tmpMasa}
                    Dim txt_BoyutlariTextBox As New TextBox With {.Name = "S-" & x.ToString, .Text = tmpMasa.Width.ToString + ",".ToString + tmpMasa.Height.ToString, .Dock = DockStyle.Top, .Parent = tmpMasa}

                    txt_Ad.Font = New Font("Segoe UI Semibold", 8, FontStyle.Bold)
                    txt_KisiSayisi.Font = New Font("Segoe UI Semibold", 8, FontStyle.Bold)
                    txt_BoyutlariTextBox.Font = New Font("Segoe UI Semibold", 8, FontStyle.Bold)

                    tmpMasa.Controls.Add(txt_BoyutlariTextBox)
                    tmpMasa.Controls.Add(txt_KisiSayisi)
                    tmpMasa.Controls.Add(txt_Ad)

                    tmpMasa.DuzenlemeModu()

                    AddHandler txt_Ad.TextChanged, AddressOf AdTextChanged
                    AddHandler txt_KisiSayisi.TextChanged, AddressOf KisiSayisiTextChanged
                    AddHandler txt_BoyutlariTextBox.TextChanged, AddressOf SizeTextChanged

                    AddHandler tmpMasa.MouseMove, AddressOf _MouseMove
                    AddHandler tmpMasa.MouseDown, AddressOf _MouseDown

                    AddMasaToTabPage(masalarTabControl.SelectedTabPage, tmpMasa)
                    _kayitYapildi = False

                Next

                Otomatikdiz()

            End If

        Catch ex As Exception

            Sabitler.GetLog.Item(GetType(MasalarFrm).ToString).WriteError(ex)

        End Try

    End Sub
#End Region

#Region "KisiSayisi TexteBox TextChanged Event"
    ''' <summary>
    ''' Non-numeric text sets the seat count to 1, so a half-typed value still leaves a usable
    ''' count; errors are ignored.
    ''' </summary>
    Private Sub KisiSayisiTextChanged(sender As Object, e As System.EventArgs)
        Try

            Dim kisi_sayisi As TextBox = TryCast(sender, TextBox)

            Dim tmpMasa As masaBtn = TryCast(kisi_sayisi.Parent, masaBtn)

            If IsNumeric(kisi_sayisi.Text) Then

                tmpMasa.KisiSayisi = Sabitler.CInt_(kisi_sayisi.Text.ToString, 0)

            Else

                tmpMasa.KisiSayisi = 1

            End If

        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "Size TextChanged Event"

    ''' <summary>
    ''' Reads "width,height" from the size box. A comma is added before splitting so datas(1) always
    ''' exists; "150,120" gives 150 by 120, and "80" gives the parts "80" and empty text. A part is
    ''' applied only when it is 100 or more, so a value below 100 leaves that side as it was.
    ''' </summary>
    Private Sub SizeTextChanged(sender As Object, e As System.EventArgs)
        Try

            Dim sizeTextBox As TextBox = TryCast(sender, TextBox)
            Dim tmpMasa As masaBtn = TryCast(sizeTextBox.Parent, masaBtn)

            Dim datas As String() = Split(sizeTextBox.Text + ",", ",")
            Dim Width As Integer = Sabitler.CInt_(datas(0).ToString, 0)
            Dim Height As Integer = Sabitler.CInt_(datas(1).ToString, 0)

            If Width >= 100 Then

                tmpMasa.Width = Width

            End If

            If Height >= 100 Then

                tmpMasa.Height = Height

            End If

        Catch ex As Exception

        End Try

    End Sub
#End Region

#Region "Masa Ad TextBox Text Changed"
    ''' <summary>
    ''' Writes the typed name into the owning table button's Adi as each character is typed.
    ''' </summary>
    Private Sub AdTextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim masaAdi As TextBox = TryCast(sender, TextBox)

        TryCast(masaAdi.Parent, masaBtn).Adi = masaAdi.Text

    End Sub
#End Region

#Region "Mouse_UP_Down_Move Event"

    ''' <summary>
    ''' Stores where inside the button the left press happened; _MouseMove uses it as the drag
    ''' offset.
    ''' </summary>
    Private Sub _MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        If e.Button = Windows.Forms.MouseButtons.Left Then

            _tempPointX = e.X
            _tempPointY = e.Y

        End If

    End Sub
    ''' <summary>
    ''' Within 10 pixels of the bottom-right corner a left drag resizes the button to the pointer
    ''' position; anywhere else it moves the button by the pointer's travel from the press point.
    ''' For a 200 by 100 button, a pointer at 195,95 resizes and one at 50,50 moves.
    ''' </summary>
    Private Sub _MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim tmpMasa As masaBtn = TryCast(sender, masaBtn)

        If (e.X > tmpMasa.Width - 10) And (e.Y > tmpMasa.Height - 10) Then

            tmpMasa.Cursor = System.Windows.Forms.Cursors.VSplit

            If e.Button = Windows.Forms.MouseButtons.Left Then

                tmpMasa.Width = e.X
                tmpMasa.Height = e.Y

                For Each ctrl In tmpMasa.Controls

                    If TypeOf ctrl Is TextBox Then

                        Dim txtB As TextBox = TryCast(ctrl, TextBox)

                        If txtB.Name.StartsWith("S-") Then

                            ' Updating the S- box raises SizeTextChanged, which applies the size
                            ' again when both parts are at least 100.
                            txtB.Text = tmpMasa.Width & ",".ToString & tmpMasa.Height

                        End If

                    End If

                Next


            End If

        Else

            tmpMasa.Cursor = Me.Cursor
            If e.Button = Windows.Forms.MouseButtons.Left Then

                tmpMasa.Location = New Point((tmpMasa.Location.X + e.X - _tempPointX), (tmpMasa.Location.Y + e.Y - _tempPointY))

            End If

        End If

    End Sub

#End Region

#Region "Kaydet Click"
    Private Sub KAYDET_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KAYDET.Click

        DataKaydet()

    End Sub
    ''' <summary>
    ''' Saves every section and its tables through DataServer.LocalToServer, one list per section:
    ''' first the section record with USTID 0, then one record per table with USTID "FOREGEN_KEY". A
    ''' table with a blank name and no open POS_GECICI record is sent with IS = D and ALAN = ID, and
    ''' every other table with IS = S. It sets _masalarYenimiAcildi so the next load rebuilds the
    ''' tabs from the saved data, then closes the form.
    ''' </summary>
    Private Sub DataKaydet()

        Try

            _masalarYenimiAcildi = True

            Dim asd As New DataServer

            For Each bBolum As XtraTabPage In masalarTabControl.TabPages

                Dim listHash As New ArrayList

                If Not bBolum.Name = ACIKMASALAR.Name Then

                    Dim bolumKayit As New Hashtable From {{"USTID", 0}, {"ID", TryCast(bBolum.Tag, TagValue).Id}, {"AD", bBolum.Text}, {"LOKASYON", Sabitler.Lokasyon}}


                    ' IS is S when the tab page has any child control, and D otherwise.
                    If bBolum.Controls.Count > 0 Then

                        bolumKayit.Add("IS", "S")

                    Else

                        bolumKayit.Add("IS", "D")

                    End If

                    bolumKayit.Add("TABLO", "POS_MASA")
                    listHash.Add(bolumKayit)

                    For Each masa As Control In GetPanel(bBolum).Controls

                        If TypeOf masa Is masaBtn Then

                            Dim masaa As masaBtn = TryCast(masa, masaBtn)
                            Dim masaKayit As New Hashtable From {{"USTID", "FOREGEN_KEY"}, {"ID", masaa.GetId}, {"AD", masaa.Adi}, {"KISI_SAYISI", masaa.KisiSayisi.ToString}, {"LOKASYON", Sabitler.Lokasyon}}

                            If masaa.Adi.Trim = "" AndAlso asd.IsFind("SELECT TOP 1 MASA FROM POS_GECICI WHERE MASA=" & masaa.GetId & " AND KAPANDI=0") = False Then
                                masaKayit.Add("ALAN", "ID")
                                masaKayit.Add("IS", "D")
                            Else
                                masaKayit.Add("IS", "S")
                            End If
                            masaKayit.Add("TABLO", "POS_MASA")
                            listHash.Add(masaKayit)

                        End If

                    Next

                    asd.LocalToServer(listHash, "MASAKAYIT", Nothing)

                End If

            Next

            _kayitYapildi = True

            Me.Close()
            Me.Dispose()

        Catch ex As Exception
            Sabitler.GetLog.Item(GetType(MasalarFrm).ToString).WriteError(ex)
        End Try

    End Sub
#End Region

#Region "Otomatik Masalari Yerlestir Click"
    ''' <summary>
    ''' Arranges each section's tables into a grid that fills the tab control.
    ''' Sabitler.EnBuyukOrtakBolen gives "columns-rows" for the table count. Tables fill rows left
    ''' to right: with 4 columns, 3 rows and a 1200 by 600 page, cells are 300 by 200, and the sixth
    ''' table (counter 5) goes to column 1, row 1, at 300,200. The loop casts every panel child to
    ''' masaBtn.
    ''' </summary>
    Private Sub Otomatikdiz()
        Try

            Dim BolumW, bolumH As Integer
            Dim x, y As Integer
            Dim x1, y2 As Integer
            Dim sayac As Integer
            Dim otomatikDuzenlemeYapArac = True
            Dim bolumH_, bolumW_ As Integer
            bolumH_ = masalarTabControl.Height
            bolumW_ = masalarTabControl.Width
            For Each bBolum As XtraTabPage In masalarTabControl.TabPages

                If Not bBolum.Name = ACIKMASALAR.Name Then
                    ' Split on "-", the first part gives the column count x and the second the row
                    ' count y.
                    Dim sonuc As String() = Split(Sabitler.EnBuyukOrtakBolen(GetPanel(bBolum).Controls.Count, True), "-")
                    x = Sabitler.CInt_(sonuc(0).ToString, 0)
                    y = Sabitler.CInt_(sonuc(1).ToString, 0)

                    x1 = 0
                    y2 = -1

                    sayac = 0
                    bBolum.Width = bolumW_
                    bBolum.Height = bolumH_
                    BolumW = bBolum.Width \ x
                    If otomatikDuzenlemeYapArac Then
                        bolumH = bBolum.Height \ y
                    Else
                        bolumH = 85
                    End If

                    For Each masa As masaBtn In GetPanel(bBolum).Controls

                        masa.Width = BolumW
                        masa.Height = bolumH

                        ' A new row starts whenever the counter is a multiple of x. y2 starts at
                        ' -1 so the first table lands on row 0.
                        If sayac Mod x = 0 Then
                            x1 = 0 : y2 = y2 + 1
                        Else
                            x1 = x1 + 1
                        End If

                        If x1 = 0 Then
                            masa.Left = 0
                        Else
                            masa.Left = x1 * BolumW
                        End If

                        If y2 = 0 Then
                            masa.Top = 0
                        Else
                            masa.Top = y2 * bolumH
                        End If

                        sayac = sayac + 1

                    Next
                End If
            Next

        Catch ex As Exception
            Sabitler.GetLog.Item(GetType(MasalarFrm).ToString).WriteError(ex)
        End Try
    End Sub

    Private Sub OtomatikYerlestirClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OTOMATIKYERLESTIR.Click

        Otomatikdiz()

    End Sub

#End Region

#Region "Duzenleme Moduna Gec Click"
    ''' <summary>
    ''' Edit mode works only after a save (_kayitYapildi True), so edits never pile up on unsaved
    ''' ones. It adds the name, seat and size boxes plus the drag handlers to every table, named by
    ''' table id. MasaControl is disabled so polling cannot refresh the tables while they are being
    ''' edited.
    ''' </summary>
    Private Sub DuzenlemeModunaGecClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DUZENLEMEMODUNAGEC.Click

        Try


            If _kayitYapildi Then

                For Each bBolum As XtraTabPage In masalarTabControl.TabPages

                    If Not bBolum.Name = ACIKMASALAR.Name Then

                        For Each masaBtn As masaBtn In GetPanel(bBolum).Controls


                            Dim txt_Ad As New TextBox With {.Name = "A-" & masaBtn.GetId, .Text = masaBtn.Adi, .Dock = DockStyle.Top, .Parent = masaBtn}
                            Dim txt_KisiSayisi As New TextBox With {.Name = "K-" & masaBtn.GetId, .Text = masaBtn.KisiSayisi.ToString, .Dock = DockStyle.Top, .Parent = masaBtn}
                            Dim txt_BoyutlariTextBox As New TextBox With {.Name = "S-" & masaBtn.GetId, .Text = masaBtn.Width.ToString + ",".ToString + masaBtn.Height.ToString, .Dock = DockStyle.Top, .Parent = masaBtn}

                            txt_Ad.Font = New Font("Segoe UI Semibold", 8, FontStyle.Bold)
                            txt_KisiSayisi.Font = New Font("Segoe UI Semibold", 8, FontStyle.Bold)
                            txt_BoyutlariTextBox.Font = New Font("Segoe UI Semibold", 8, FontStyle.Bold)


                            masaBtn.Controls.Add(txt_BoyutlariTextBox)
                            masaBtn.Controls.Add(txt_KisiSayisi)
                            masaBtn.Controls.Add(txt_Ad)

                            masaBtn.DuzenlemeModu()

                            AddHandler txt_Ad.TextChanged, AddressOf AdTextChanged
                            AddHandler txt_KisiSayisi.TextChanged, AddressOf KisiSayisiTextChanged
                            AddHandler txt_BoyutlariTextBox.TextChanged, AddressOf SizeTextChanged

                            AddHandler masaBtn.MouseMove, AddressOf _MouseMove
                            AddHandler masaBtn.MouseDown, AddressOf _MouseDown


                        Next

                    End If

                Next

                _kayitYapildi = False
                MasaControl.Enabled = False

            Else

                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Hata, "ONCEKAYITYAPMALISINZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)

            End If



        Catch ex As Exception
            Sabitler.GetLog.Item(GetType(MasalarFrm).ToString).WriteError(ex)
        End Try

    End Sub
#End Region

#Region "Bolge Yerlestirme Kaydet Click"
    Private Sub YerlesimiKaydetClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles YERLESIMIKAYDET.Click
        YerlesimiKaydetIni()
    End Sub
    ''' <summary>
    ''' Writes each table's left, top, width and height to yerlesim.ini under the button's Name,
    ''' using the LX, LY, PW and PH keys that MasalariSil reads. The form then closes; the layout
    ''' takes effect when the tables are next built.
    ''' </summary>
    Private Sub YerlesimiKaydetIni()

        Try

            Dim yerlesimiKaydetIni As New IniFiles("yerlesim.ini")

            For Each bBolum As XtraTabPage In masalarTabControl.TabPages

                If Not bBolum.Name = ACIKMASALAR.Name Then

                    For Each masaBtn As masaBtn In GetPanel(bBolum).Controls
                        yerlesimiKaydetIni.WriteInteger(masaBtn.Name.ToString(), "LX", masaBtn.Left)
                        yerlesimiKaydetIni.WriteInteger(masaBtn.Name.ToString(), "LY", masaBtn.Top)
                        yerlesimiKaydetIni.WriteInteger(masaBtn.Name.ToString(), "PW", masaBtn.Width)
                        yerlesimiKaydetIni.WriteInteger(masaBtn.Name.ToString(), "PH", masaBtn.Height)
                    Next

                End If

            Next

            Me.Close()
            Me.Dispose()
        Catch ex As Exception

            Sabitler.GetLog.Item(GetType(MasalarFrm).ToString).WriteError(ex)
        End Try

    End Sub
#End Region

#Region "Background Worker Event Region"
    ''' <summary>
    ''' Reads the data for one refresh, checking for cancellation before each query so CancelAsync
    ''' stops it between queries. e.Result is set only when every step finishes; cancellation sets
    ''' e.Cancel, and an error is logged and shown through BeginInvoke on the form's thread, leaving
    ''' e.Result empty.
    ''' </summary>
    Private Sub WB_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles WB.DoWork

        If WB.CancellationPending = False Then

            ' Polling pauses while the data is read; MasalariYenile, BolumuYenile or the
            ' completion handler turns it back on.
            TimerEnable(False)
            Dim hashTableAcikDoluMasalar As New Hashtable From {{"LOKASYON", Sabitler.Lokasyon}}

            Try

                Dim param As ParamMasalar = DirectCast(e.Argument, ParamMasalar)
                param.DtDoluBosKisi = Sabitler.DblLocal.GetDataTable("POS_DOLU_BOS_KISI", hashTableAcikDoluMasalar)

                If Not WB.CancellationPending Then

                    param.MasaDataTableDoluBos = Sabitler.DblLocal.GetDataTable("POS_DOLU_BOS_MASA", hashTableAcikDoluMasalar)
                    If Not WB.CancellationPending Then
                        param.MasaDataTabaleBolumDolu = Sabitler.DblLocal.GetDataTable("POS_BOLUM_DOLU_MASA_SAYISI", hashTableAcikDoluMasalar)

                        ' The total of open tables is read only when the permission allows it and
                        ' TAHSILAT is "EVET", and is 0 otherwise.
                        If Sabitler.Yetki.MasadaTutarGozuksun AndAlso Not IsNothing(ConfigurationManager.AppSettings("TAHSILAT")) AndAlso ConfigurationManager.AppSettings("TAHSILAT").ToString().Trim() = "EVET" Then

                            param.MasalarTutarToplami = Sabitler.DblLocal.GetDecimal("EXEC POS_ACIK_MASA_TOPLAMI @LOKASYON =" & Sabitler.Lokasyon)

                        Else

                            param.MasalarTutarToplami = 0

                        End If


                        ' GARSONIYE_BARKODU and MARS are added to the hashtable only now, so the
                        ' earlier queries receive only LOKASYON and only POS_MASALAR_KOTROL gets
                        ' all three.
                        hashTableAcikDoluMasalar.Add("GARSONIYE_BARKODU", Sabitler.PosGarsoniyeUrunu)
                        If Not WB.CancellationPending Then
                            hashTableAcikDoluMasalar.Add("MARS", Sabitler.CInt_(Sabitler.MarsVar, 0))
                            param.DoluMasalatDataTable = Sabitler.DblLocal.GetDataTable("POS_MASALAR_KOTROL", hashTableAcikDoluMasalar)
                            Sabitler.DblLocal.SetHashtableData("POS_REZERVE_MASALAR", Nothing, param.RezerveMasalar)
                            ' The selected tab is recorded with the data so the completion handler
                            ' refreshes the tab that was showing when the data was read.
                            param.TabpageIndex = masalarTabControl.SelectedTabPageIndex
                            e.Result = param
                        Else
                            e.Cancel = True
                        End If
                    Else
                        e.Cancel = True
                    End If
                Else
                    e.Cancel = True
                End If
            Catch ex As Exception
                Sabitler.GetLog.Item(GetType(MasalarFrm).ToString).WriteError(ex)
                Me.BeginInvoke(New MethodInvoker(Sub() MsgBox(ex.ToString)))
            End Try
        Else

            e.Cancel = True

        End If

    End Sub

    ''' <summary>
    ''' With a result, it writes the total and draws the KISI, MASA and BOLUM charts. The table
    ''' refresh sits in Finally, so it runs even if the charts fail, and the data tables are
    ''' disposed after it. Without a result and no cancel pending, the timers are turned back on so
    ''' polling goes on after a failed read.
    ''' </summary>
    Private Sub WB_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles WB.RunWorkerCompleted

        If (Not IsNothing(e.Result)) AndAlso Not WB.CancellationPending Then

            Dim param As ParamMasalar = DirectCast(e.Result, ParamMasalar)

            Try

                If Sabitler.Yetki.MasadaTutarGozuksun AndAlso TUTARR.Visible Then
                    ' The total is rounded with Sabitler.YuvarlaAlt; TUTARR_TextChanged blanks a
                    ' value of 0.
                    TUTARR.Text = Sabitler.YuvarlaAlt(param.MasalarTutarToplami).ToString
                End If

                'KISI GRAF YAPTIR
                GrafikYap(New CartClass With {.Cart = KISI, .Dt = param.DtDoluBosKisi, .Titles = "DOLU/BOSKISI", .SeriesName = "DOLUKISI", .AxisLabel = "KISI", .XValueMember = "DURUM", .YValueMembers = "KISI"})
                GrafikYap(New CartClass With {.Cart = MASA, .Dt = param.MasaDataTableDoluBos, .Titles = "DOLU/BOSMASA", .SeriesName = "DOLUMASA", .AxisLabel = "MASA", .XValueMember = "DURUM", .YValueMembers = "MASA"})
                GrafikYap(New CartClass With {.Cart = BOLUM, .Dt = param.MasaDataTabaleBolumDolu, .Titles = "DOLU/BOSBOLUM", .SeriesName = "DOLUBOLUM", .AxisLabel = "MASA", .XValueMember = "AD", .YValueMembers = "MASA"})

            Catch ex As Exception
                Sabitler.GetLog.Item(GetType(MasalarFrm).ToString).WriteError(ex)
            Finally

                Try

                    Application.DoEvents()

                    ' Tab 0 is the open-tables tab, and it gets the full refresh that also fills
                    ' its slots; any other index refreshes only that section.
                    If param.TabpageIndex = 0 Then

                        MasalariYenile(param.DoluMasalatDataTable, param.RezerveMasalar)

                    Else
                        BolumuYenile(param.DoluMasalatDataTable, param.RezerveMasalar, param.TabpageIndex)
                    End If

                Catch ex As Exception

                    Sabitler.GetLog.Item(GetType(MasalarFrm).ToString).WriteError(ex)

                Finally

                    If Not IsNothing(param.DoluMasalatDataTable) Then
                        param.DoluMasalatDataTable.Dispose()
                    End If

                    If Not IsNothing(param.DtDoluBosKisi) Then
                        param.DtDoluBosKisi.Dispose()
                    End If

                    If Not IsNothing(param.MasaDataTableDoluBos) Then
                        param.MasaDataTableDoluBos.Dispose()
                    End If

                    If Not IsNothing(param.MasaDataTabaleBolumDolu) Then
                        param.MasaDataTabaleBolumDolu.Dispose()
                    End If

                    If Not IsNothing(param.DoluMasalatDataTable) Then
                        param.RezerveMasalar = Nothing
                    End If


                End Try
            End Try

        ElseIf Not WB.CancellationPending Then

            TimerEnable(True)

        End If


    End Sub
#End Region

#Region "Masa Kontrol Timer + Masalariyenile ilk calisma + Masalari Yenile"
    ''' <summary>
    ''' Sabitler.DblLocal.GetId reads "POS_MASA_KOTROL_SON_ID" and its result is stored in _sonId.
    ''' The first tick always refreshes and stores it; later ticks refresh only when the returned id
    ''' differs from the stored one, so an unchanged id causes no database read beyond this call.
    ''' </summary>
    Private Sub MasaControl_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MasaControl.Tick

        If _sonId = 0 Then
            YenidenListele()
            _sonId = Sabitler.DblLocal.GetId("POS_MASA_KOTROL_SON_ID")
        Else
            Dim y = Sabitler.DblLocal.GetId("POS_MASA_KOTROL_SON_ID")

            If Not _sonId = y Then
                _sonId = y
                YenidenListele()

            End If
        End If

    End Sub

    ''' <summary>
    ''' The last id seen by MasaControl_Tick, where 0 means none seen yet.
    ''' </summary>
    Private _sonId As Long = 0
    ''' <summary>
    ''' Starts a refresh with fresh containers. While WB is busy, the request is dropped rather than
    ''' queued; the timers, restarted at the end of the running refresh, catch any later change.
    ''' </summary>
    Private Sub YenidenListele()


        If Not WB.IsBusy Then
            WB.RunWorkerAsync(New ParamMasalar With {
                                .DoluMasalatDataTable = New DataTable,
                                .DtDoluBosKisi = New DataTable,
                                .MasaDataTableDoluBos = New DataTable,
                                .MasaDataTabaleBolumDolu = New DataTable,
                                .RezerveMasalar = New Hashtable
                            })

        End If

    End Sub

#End Region

#Region "Cikis Formu Clicki"
    Private Sub Cikis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CikisIslemi()
    End Sub
    ''' <summary>
    ''' Escape exits. Enter runs the card search with the characters MasalarFrm_KeyPress collected:
    ''' they pass through Sabitler.TrimRakam, the search runs, and the buffer is cleared whether or
    ''' not a table was found.
    ''' </summary>
    Private Sub Me_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Escape Then
            CikisIslemi()
        ElseIf e.KeyCode = Keys.Enter Then

            _aranan = Sabitler.TrimRakam(_aranan)
            MasaAra()
            _aranan = String.Empty
        End If
    End Sub


    ''' <summary>
    ''' Collects typed characters into _aranan for the card search. Backspace clears the whole
    ''' buffer rather than one character. Enter adds nothing, since Me_KeyDown handles it, and "*"
    ''' is swallowed.
    ''' </summary>
    Private Sub MasalarFrm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress

        Select Case e.KeyChar

            Case ChrW(Keys.Back)
                _aranan = String.Empty
            Case ChrW(Keys.Enter)


            Case "*"c 'Barcodo okutma işaretine kotrol

                e.Handled = True

            Case Else

                _aranan += e.KeyChar.ToString

        End Select

    End Sub

#End Region

#Region "Masayi Ara Function"
    ''' <summary>
    ''' Searches by card number only when the buffer is at least 5 characters. The first match
    ''' becomes a new masaBtn that sits on no panel and goes through the same checks as a click. Its
    ''' Dolu is never set, so no chair is asked for.
    ''' </summary>
    Private Sub MasaAra()

        If _aranan.Length >= 5 Then

            Using dtMs As DataTable = Sabitler.DblLocal.GetDataTable("POS_MASAYI_KARTTAN_ARA", New Hashtable From {{"KART_NO", _aranan}})

                If Not IsNothing(dtMs) Then
                    If dtMs.Rows.Count > 0 Then
                        Dim dstmMasa As New masaBtn
                        dstmMasa.SetId(Sabitler.Clng_(dtMs.Rows(0).Item("ID"), 0))
                        dstmMasa.BolumId = Sabitler.Clng_(dtMs.Rows(0).Item("USTID"), 0)
                        dstmMasa.Adi = dtMs.Rows(0).Item("AD").ToString.Trim
                        dstmMasa.BolumAdi = dtMs.Rows(0).Item("UST_AD").ToString.Trim
                        dstmMasa.KisiSayisi = Sabitler.CInt_(dtMs.Rows(0).Item("KISI_SAYISI"), 0)
                        dstmMasa.Name = "M-" & dstmMasa.GetId
                        dstmMasa.KartNo = dtMs.Rows(0).Item("MASA_KART_NO").ToString.Trim
                        MasaTiklandi(dstmMasa)
                    End If
                End If
            End Using

        End If

    End Sub
#End Region

    ''' <summary>
    ''' True attaches the exit-button and key handlers and False detaches them. Removing before
    ''' adding keeps exactly one subscription, however often True is passed.
    ''' </summary>
    Private Sub CloseHandleEkleCikar(ekle As Boolean)

        If ekle Then
            RemoveHandler CIKIS.Click, AddressOf Cikis_Click
            RemoveHandler Me.KeyDown, AddressOf Me_KeyDown
            AddHandler CIKIS.Click, AddressOf Cikis_Click
            AddHandler Me.KeyDown, AddressOf Me_KeyDown
        Else

            RemoveHandler CIKIS.Click, AddressOf Cikis_Click
            RemoveHandler Me.KeyDown, AddressOf Me_KeyDown
        End If

    End Sub

    ''' <summary>
    ''' Clears MasaSecilen so a caller sees no choice, stops the timers, cancels WB and pumps
    ''' messages until it is no longer busy, so the completion handler has run before the form
    ''' closes.
    ''' </summary>
    Private Sub CikisIslemi()

        MasaSecilen = Nothing
        TimerEnable(False)
        WB.CancelAsync()

        While WB.IsBusy
            Application.DoEvents()
        End While

        Me.Close()

    End Sub

    ''' <summary>
    ''' Turns both timers on or off together.
    ''' </summary>
    Private Sub TimerEnable(status As Boolean)
        MasaControl.Enabled = status
        TimerSaat.Enabled = status
    End Sub

#Region "Timer Satst Stop"
    Private Sub TimerStarStop(start As Boolean)
        If start Then
            TimerSaat.Start()
            MasaControl.Start()
        Else
            TimerSaat.Stop()
            MasaControl.Stop()
        End If
    End Sub
#End Region

#Region "Bosalt Click"
    ''' <summary>
    ''' Only from the sales screen: stops refreshing and closes with a masaBtn whose Adi is "BOSALT"
    ''' as the answer. Otherwise it only stops the timers and the refresh.
    ''' </summary>
    Private Sub BosaltClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BOSALT.Click

        TimerEnable(False)
        WB.CancelAsync()

        While WB.IsBusy
            Application.DoEvents()
        End While

        If FormaNerdenGeldi = FormNerdengeldi.SATIS_EKRANINDAN_GELDI Then

            MasaSecilen = New masaBtn With {.Adi = "BOSALT"}

            Me.Close()

        End If

    End Sub
#End Region

#Region "MASALAR TAB SELECTED INDEX CHANGED"
    ''' <summary>
    ''' A tab change refreshes only when nothing is unsaved and WB is idle, so the newly shown tab
    ''' gets its own data; the tab images and search box are updated either way.
    ''' </summary>
    Private Sub MASALARTAB_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles masalarTabControl.SelectedPageChanged

        If Not WB.IsBusy AndAlso _kayitYapildi Then YenidenListele()

        BolumResminiDegis()

    End Sub
#End Region

#Region "Adisyon Click"
    ''' <summary>
    ''' ADISYON_X's color is the quick-operations switch: a click flips Crimson to MediumSeaGreen
    ''' and back, and MasaTiklandi reads the color.
    ''' </summary>
    Private Sub ADISYON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ADISYON_X.Click

        Select Case ADISYON_X.BackColor

            Case Color.Crimson

                ADISYON_X.BackColor = Color.MediumSeaGreen

            Case Color.MediumSeaGreen

                ADISYON_X.BackColor = Color.Crimson

        End Select

    End Sub
#End Region

#Region "MASAYA CIFT TIKLANINCA RELOAD=> GUNCELLE"
    ''' <summary>
    ''' Double-clicking the MASA chart forces a refresh when WB is idle.
    ''' </summary>
    Private Sub MASA_DoubleClick(sender As Object, e As System.EventArgs) Handles MASA.DoubleClick
        If Not WB.IsBusy Then YenidenListele()
    End Sub
#End Region

#Region "Garson Devirme"
    ''' <summary>
    ''' After waiter transfer the tables are refreshed, since waiter names on the buttons may have
    ''' changed.
    ''' </summary>
    Private Sub GARSON_DEVIR_Click(sender As Object, e As System.EventArgs) Handles GARSON_DEVIR.Click
        Using GarsonDevirFrm
            GarsonDevirFrm.ShowDialog()
        End Using
        If Not WB.IsBusy Then YenidenListele()
    End Sub
#End Region

#Region "Time Saat Tik"
    Private Sub TimerSaat_Tick(sender As Object, e As System.EventArgs) Handles TimerSaat.Tick
        TARIH_SAAT.Text = Date.Now.ToShortDateString & " ".ToString & Date.Now.ToShortTimeString
    End Sub
#End Region

#Region "Tutar TXT Textchanged => Deger null sa sifirla"
    ''' <summary>
    ''' A value that Sabitler.CDec_ reads as 0 is shown as an empty box.
    ''' </summary>
    Private Sub TUTARR_TextChanged(sender As Object, e As System.EventArgs) Handles TUTARR.TextChanged
        If Sabitler.CDec_(TUTARR.Text, 0) = 0 Then
            TUTARR.Text = ""
        End If
    End Sub
#End Region

#Region "Form REsize Begin End Event"
    ''' <summary>
    ''' Layout is suspended for the whole drag-resize and resumed in OnResizeEnd, so the many panels
    ''' are laid out once at the end.
    ''' </summary>
    Protected Overrides Sub OnResizeBegin(e As EventArgs)
        SuspendLayout()
        MyBase.OnResizeBegin(e)

    End Sub
    Protected Overrides Sub OnResizeEnd(e As EventArgs)
        ResumeLayout()
        MyBase.OnResizeEnd(e)

    End Sub
#End Region

#Region "MasalarFrm Closing"
    ''' <summary>
    ''' On closing, it asks KlavyeYerlestir to close "osk", clears the search buffer, turns
    ''' quick-operations mode off and stops both timers, so a reused form starts clean.
    ''' </summary>
    Private Sub MasalarFrm_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        KlavyeYerlestir.ProgramKapat("osk")
        _aranan = String.Empty
        ADISYON_X.BackColor = Color.Crimson
        TimerStarStop(False)
    End Sub
#End Region

#Region "CIKIS ENTER"
    ''' <summary>
    ''' Focus that lands on the exit button passes on to TUTARR, so the exit button never keeps
    ''' keyboard focus.
    ''' </summary>
    Private Sub CIKIS_Enter(sender As Object, e As System.EventArgs) Handles CIKIS.Enter
        TUTARR.Focus()
    End Sub
#End Region

#Region "Bolume ait tabpagelerin resimlerini duzeltir"
    ''' <summary>
    ''' Only the selected tab shows the blue section image. The search box works only on tab 0: its
    ''' TextChanged handler is attached when tab 0 is chosen and removed on any other tab.
    ''' </summary>
    Private Sub BolumResminiDegis()
        Try

            For Each t As XtraTabPage In masalarTabControl.TabPages

                If Not t.Name = masalarTabControl.SelectedTabPage.Name Then

                    t.Image = Nothing

                Else

                    masalarTabControl.SelectedTabPage.Image = My.Resources.bolumMavi

                End If

            Next

            If masalarTabControl.SelectedTabPageIndex = 0 Then

                txtArama.Text = String.Empty
                txtArama.Enabled = True
                txtArama.Focus()
                AddHandler txtArama.TextChanged, AddressOf TxtArama_TextChanged

            Else

                txtArama.Enabled = False
                RemoveHandler txtArama.TextChanged, AddressOf TxtArama_TextChanged

            End If

        Catch ex As Exception

            Sabitler.GetLog.Item(GetType(MasalarFrm).ToString).WriteError(ex)

        End Try

    End Sub

#End Region

#Region "Form Activated ve Close arama textbox temizlensin"
    ''' <summary>
    ''' Each activation clears the search text and enables and focuses the search box only on tab 0.
    ''' </summary>
    Private Sub MasalarFrm_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated

        txtArama.Text = String.Empty

        If masalarTabControl.SelectedTabPageIndex = 0 Then
            txtArama.Enabled = True
            txtArama.Focus()
        Else
            txtArama.Enabled = False
        End If

    End Sub
#End Region

#Region "Masalar Klavye"
    ''' <summary>
    ''' Adds the on-screen keyboard button inside the search box once; an existing Button child
    ''' means it is already there. The button sits at the box's right edge.
    ''' </summary>
    Private Sub KlavyeButonuYetlerstir()
        For Each c As Control In txtArama.Controls
            If TypeOf c Is Button Then Exit Sub
        Next
        Dim txt As New Button With {.Height = 28, .Width = 40, .Image = Image.FromFile(Application.StartupPath + "\resim\keyboard.png"), .ImageAlign = ContentAlignment.MiddleCenter, .Tag = 0}
        txt.Location = New Point((txtArama.Width - 40), 1)
        txt.Margin = New Padding(1, 1, 1, 2)
        txt.FlatStyle = FlatStyle.Flat
        txt.BackColor = Color.White
        txt.ForeColor = Color.White
        txt.TabStop = False
        txtArama.Controls.Add(txt)
        AddHandler txt.Click, AddressOf MasalarKlavyeClick
        txt.BringToFront()
    End Sub
    ''' <summary>
    ''' Starts the on-screen keyboard with the form's name and returns focus to the search box so
    ''' keys go there.
    ''' </summary>
    Private Sub MasalarKlavyeClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Sabitler.KlavyeButon.LaunchOnScreenKeyboard("false 7 " & Me.Name)
        txtArama.Focus()
    End Sub
#End Region

#Region "TextChanged"
    ''' <summary>
    ''' Filters the open-table slots by the upper-cased search text, hiding filled slots whose
    ''' Containss check fails. Empty text shows every filled slot again; since DoluMasalariAyarla
    ''' fills slots first, the first unfilled slot ends the loop.
    ''' </summary>
    Private Sub TxtArama_TextChanged(sender As Object, e As EventArgs)
        Dim arama As String = txtArama.Text.Trim.ToUpper
        If Not arama = String.Empty Then

            For Each x As masaBtn In panelAcikMasalar.Controls

                If x.DoluMasa Then

                    If x.Containss(arama) Then
                        x.Visible = True
                    Else
                        x.Visible = False
                    End If

                End If

            Next


        Else

            For Each x As masaBtn In panelAcikMasalar.Controls

                If x.DoluMasa Then
                    x.Visible = True
                Else

                    x.Visible = False
                    Exit Sub
                End If

            Next

        End If

    End Sub
#End Region

End Class
