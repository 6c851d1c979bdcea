Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Text
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraTab
Imports Ortak
Imports Utility

''' <summary>
''' Table buttons are built once per form instance from MasaListesi, with one tab page and one Panel
''' per dining area. The first tab instead holds a pool of reusable buttons for the occupied tables.
''' Occupancy is refreshed by polling: MasaControl detects a change, WB runs Work on a worker
''' thread, and Completed applies the DoluMasalar result to whichever tab is selected. A click
''' either returns the table to the caller through MasaSecilen, or opens the sale screen and then
''' starts a new refresh.
''' </summary>
Partial Public Class MasalarFrm

    ''' <summary>
    ''' Result read by the caller after the form closes. Nothing means no table was chosen. A button
    ''' whose Ad is "BOSALT" comes from BosaltClick rather than from a real table.
    ''' </summary>
    Public MasaSecilen As masaBtn
    ''' <summary>
    ''' Characters typed while the form has focus are collected here by MasalarFrm_KeyPress.
    ''' Me_KeyDown consumes them on Enter as a table card number and then clears the buffer.
    ''' </summary>
    Private _aranan As String = String.Empty
    ''' <summary>
    ''' Must be set before the form is shown, because MeLoad uses it to choose the side buttons and
    ''' MasaClicked uses it to choose between closing the form and opening the sale screen.
    ''' </summary>
    Public FormaNerdenGeldi As FormNerdengeldi = FormNerdengeldi.MASALAR_EKRANINDAN_GELDI
    ''' <summary>
    ''' True means the area tab pages still have to be built. MeLoad clears it after calling
    ''' Olustur, so later Loads of the same instance reuse the existing pages. DataKaydet sets it
    ''' back to True.
    ''' </summary>
    Private _masalarYenimiAcildi As Boolean = True

    ''' <summary>
    ''' Stored in the Tag of every area tab page. Id is the area id, and 0 for an area added in this
    ''' session. Paneli is the panel that holds the table buttons. GetPanel and AddMasaToTabPage
    ''' cast the Tag to this type, so the first tab, which has no such Tag, is skipped wherever
    ''' pages are looped.
    ''' </summary>
    Private Class TagValue
        Public Id As Long
        Public Paneli As Panel
    End Class

    Public Enum FormNerdengeldi
        SATIS_EKRANINDAN_GELDI
        MASALAR_EKRANINDAN_GELDI
    End Enum

    ''' <summary>
    ''' The order matters. The side-panel rows are sized by permission, the pages are built on the
    ''' first load only, Listele then fills occupancy synchronously, and only after that are the
    ''' exit handlers attached.
    ''' </summary>
    Private Sub MeLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            _kapaniyor = False
            CallerManeger.GetInstance.Refresh()
            ' The occupied-tables tab is only shown to users with AcikMasalariGorur.
            ' AcikMaslardaAra and OtomatikdizAciklar check the same permission.
            masalarTabControl.TabPages(0).PageVisible = Yetki.AcikMasalariGorur
            MasaSecilen = Nothing

            ' Both timers are started here. SetTimerStatus still keeps MasaControl off while the
            ' sale screen is open or the form is closing.
            SetTimerStatus(True)
            SetDateTimeValue()

            If Not Yetki.MasadaTutarGozuksun Then
                ' The rows of DOLU_BOS_PANEL are 0 date/time, 1 KISI, 2 MASA, 3 GARSON_DEVIR, 4
                ' ADISYON_X, 5 BOSALT, 6 TUTARR, 7 BtnPaketServis and 8 CIKIS. A control is hidden
                ' by setting both Visible and its row height to 0, so that no empty gap is left.
                DOLU_BOS_PANEL.RowStyles(6).Height = 0
                TUTARR.Visible = False
            Else
                TUTARR.Visible = True
                DOLU_BOS_PANEL.RowStyles(6).Height = 70
            End If

            ' When opened from the sale screen, a click only returns a table, so waiter handover
            ' and quick actions are hidden and Boşalt is shown. In the other case the reverse
            ' holds.
            If FormaNerdenGeldi = FormNerdengeldi.SATIS_EKRANINDAN_GELDI Then
                GARSON_DEVIR.Visible = False
                DOLU_BOS_PANEL.RowStyles(3) = New RowStyle(SizeType.Absolute, 0)
                ADISYON_X.Visible = False
                DOLU_BOS_PANEL.RowStyles(4) = New RowStyle(SizeType.Absolute, 0)
                BOSALT.Visible = True
                DOLU_BOS_PANEL.RowStyles(5) = New RowStyle(SizeType.Absolute, 70)
                DOLU_BOS_PANEL.Height = Me.Height
            Else

                ADISYON_X.Visible = True
                DOLU_BOS_PANEL.RowStyles(4) = New RowStyle(SizeType.Absolute, 70)
                BOSALT.Visible = False
                DOLU_BOS_PANEL.RowStyles(5) = New RowStyle(SizeType.Absolute, 0)

                If Yetki.MasaGarsonunuDegisriteBilir Then
                    GARSON_DEVIR.Visible = True
                    DOLU_BOS_PANEL.RowStyles(3) = New RowStyle(SizeType.Absolute, 70)
                Else
                    GARSON_DEVIR.Visible = False
                    DOLU_BOS_PANEL.RowStyles(3) = New RowStyle(SizeType.Absolute, 0)
                End If
                DOLU_BOS_PANEL.Height = Me.Height
            End If

            If Not Yetki.PaketServis Then
                BtnPaketServis.Visible = False
                DOLU_BOS_PANEL.RowStyles(7) = New RowStyle(SizeType.Absolute, 0)
            Else
                BtnPaketServis.Visible = True
                DOLU_BOS_PANEL.RowStyles(7) = New RowStyle(SizeType.Absolute, 70)
            End If

            ' The tabs are hidden and exit is disabled while pages and data are being built, so
            ' nothing half-built can be clicked. Both are restored once Listele has finished.
            masalarTabControl.Visible = False
            CIKIS.Enabled = False
            ' This block runs once per instance. The search TextChanged handler is attached in
            ' code, not with Handles, so that BolumResminiDegis can attach and detach it as tabs
            ' change.
            If _masalarYenimiAcildi Then
                AddHandler txtArama.TextChanged, AddressOf TxtArama_TextChanged
                masalarTabControl.TabPages(0).BackColor = SystemColors.Control
                masalarTabControl.TabPages(0).Image = PosResimleri.BolumMavi
                _masalarYenimiAcildi = False

                ' Adding areas, adding tables and KAYDET need both MasaDozenleme and
                ' MasaBolumEkleme. The layout items (auto arrange, save layout, edit mode) need
                ' MasaDozenleme only.
                If Yetki.MasaDozenleme Then
                    BOLUM_EKLE.Enabled = Yetki.MasaBolumEkleme
                    MASAEKLE.Enabled = Yetki.MasaBolumEkleme
                    TOPLU_MASA_EKLE.Enabled = Yetki.MasaBolumEkleme
                    KAYDET.Enabled = Yetki.MasaBolumEkleme

                    OTOMATIKYERLESTIR.Enabled = Yetki.MasaDozenleme
                    YERLESIMIKAYDET.Enabled = Yetki.MasaDozenleme
                    DUZENLEMEMODUNAGEC.Enabled = Yetki.MasaDozenleme
                Else
                    BOLUM_EKLE.Enabled = False
                    MASAEKLE.Enabled = False
                    TOPLU_MASA_EKLE.Enabled = False
                    KAYDET.Enabled = False

                    OTOMATIKYERLESTIR.Enabled = False
                    YERLESIMIKAYDET.Enabled = False
                    DUZENLEMEMODUNAGEC.Enabled = False
                End If

                ' SAG_MENU is passed in a separate list because a ContextMenuStrip is not part of
                ' the form's Controls collection.
                Dil.Change(Me, New ArrayList From {SAG_MENU})

                ' The caption of the occupied-tables tab is replaced only when TempAcikMasalar is
                ' not empty. Otherwise the designer text stays.
                If Sabitler.TempAcikMasalar.ToString.ExNotEmpty() Then ACIKMASALAR.Text = Sabitler.TempAcikMasalar
                masalarTabControl.Enabled = True
                ' Olustur runs before Listele, so that the table buttons and the occupied-table
                ' pool exist when the first occupancy data is applied.
                Olustur()
            End If

            ' This first listing runs on the UI thread, so the screen already shows occupied
            ' tables when it appears. Later refreshes go through WB in YenidenListele.
            Listele()
            ' This check runs after the permission check above, so an app that cannot take
            ' payments hides the total even for users allowed to see it.
            If Not SabitlerConst.TahsilatYapabilirApp Then
                TUTARR.Visible = False
                DOLU_BOS_PANEL.RowStyles(6).Height = 0
            End If
            masalarTabControl.Visible = True
            CIKIS.Enabled = True

            ' The focus goes to the search box only when the occupied-tables tab is selected.
            If masalarTabControl.SelectedTabPageIndex = 0 Then txtArama.Focus()

            ' CIKIS.Click and the Escape/Enter key handling become active only after loading has
            ' finished, and before the keyboard button, whose missing picture makes FromFile throw.
            CloseHandleEkleCikar(True)
            Me.KlavyeButonuYetlerstir()
        Catch ex As Exception
            GetLog(Me.GetType.Name).WriteError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Each entry of MasaListesi.Liste is keyed by (area id, area name) and holds that area's
    ''' tables. For each area a tab page with its panel is created, and one empty masaBtn is added
    ''' per table, using the stored position and size. toplam counts all tables across all areas.
    ''' </summary>
    Private Sub Olustur()
        Try
            Dim toplam As Integer
            For Each kvp As KeyValuePair(Of KeyValuePair(Of Long, String), List(Of MasaInfo)) In MasaListesi.Liste
                Dim page As XtraTabPage = CreateTabPage(kvp.Key)
                page.BringToFront()
                masalarTabControl.TabPages.Add(page)

                Dim MasaButonlari As New List(Of masaBtn)
                For Each item In kvp.Value
                    Dim mb As New masaBtn()

                    mb.SetId(item.Id)
                    mb.UstId = item.UstId
                    mb.Ad = item.Ad
                    mb.UstAd = item.UstAd
                    mb.KisiSayisi = item.KisiSayisi
                    mb.MasaKartNo = item.MasaKartNo
                    mb.Name = item.Name
                    ' Position and size come from the stored X, Y, W and H of the table, which
                    ' KaydetYerlesim writes from the same four button properties.
                    mb.Location = New Point(item.Location.X, item.Location.Y)
                    mb.Height = item.Location.H
                    mb.Width = item.Location.W
                    ' Every button starts empty. Occupancy, waiter, total and guest count are
                    ' filled in later by MasalariYenile or BolumuYenile.
                    mb.DoluMasa = False
                    mb.Dolu = False
                    mb.EkranCiktisi()
                    ' Clicks from all table buttons, and from the pooled buttons, end up in
                    ' MasaClicked.
                    AddHandler mb.ClickEvent, AddressOf MasaClickEvent
                    MasaButonlari.Add(mb)
                    toplam += 1
                Next
                AddMasaToTabPage(page, MasaButonlari)
            Next
            ' One pooled button is created per defined table. For example, 37 tables in all give
            ' 37 buttons on the occupied-tables tab.
            Call OtomatikdizAciklar(toplam)
        Catch ex As Exception
            GetLog(Me.GetType.Name).WriteError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a whole area's buttons in one AddRange call, to the panel stored in the page's TagValue
    ''' rather than to the page itself.
    ''' </summary>
    Private Sub AddMasaToTabPage(ByVal tabPage As XtraTabPage, ByVal masalar As List(Of masaBtn))
        DirectCast(tabPage.Tag, TagValue).Paneli.Controls.AddRange(masalar.ToArray)
    End Sub

    Private Sub AddMasaToTabPage(ByVal tabPage As XtraTabPage, ByVal masaa As masaBtn)
        DirectCast(tabPage.Tag, TagValue).Paneli.Controls.Add(masaa)
    End Sub

    ''' <summary>
    ''' The page Name is "B-" followed by the area id, for example "B-12" for area 12. The TagValue
    ''' keeps the id for DataKaydet and MasaEkleClick.
    ''' </summary>
    Private Function CreateTabPage(item As KeyValuePair(Of Long, String)) As XtraTabPage
        Dim newTabPage As XtraTabPage = New XtraTabPage
        newTabPage.Text = item.Value
        newTabPage.Name = "B-" & item.Key
        newTabPage.Tag = New TagValue With {.Id = item.Key}

        newTabPage.AllowDrop = True
        newTabPage.AutoScroll = True
        newTabPage.BackColor = Color.White

        Dim result = newTabPage
        CreateTabPagePanel(result)
        Return result
    End Function

    ''' <summary>
    ''' The panel fills the page and holds the table buttons. An optional background picture is
    ''' looked up in the startup folder, using the area name lowercased with spaces removed, passed
    ''' through Turkcelestir and followed by ".jpg". For example, "Teras 1" becomes "teras1" before
    ''' Turkcelestir.
    ''' </summary>
    Private Sub CreateTabPagePanel(ByVal bolumTabpage As XtraTabPage)
        Dim mainPanel As Panel = New Panel() With {.Margin = New Padding(0, 0, 0, 0), .Dock = DockStyle.Fill}

        Dim bolumResmi As String = Path.Combine(Application.StartupPath, Turkcelestir(bolumTabpage.Text.Replace(" ", "").ToString.ToLower) + ".jpg")
        If File.Exists(bolumResmi) Then
            mainPanel.BackgroundImageLayout = ImageLayout.Stretch
            mainPanel.BackgroundImage = Image.FromFile(bolumResmi)
        End If

        ' The panel is recorded in the TagValue before it is added to the page. GetPanel relies on
        ' this reference, not on the page's Controls.
        DirectCast(bolumTabpage.Tag, TagValue).Paneli = mainPanel
        bolumTabpage.Controls.Add(mainPanel)
    End Sub

    ''' <summary>
    ''' This is a re-entry guard for AcikMaslardaAra. While a search is running, further TextChanged
    ''' calls return at once. The Finally block of the search sets it back to True.
    ''' </summary>
    Private _aramaBitti As Boolean = True

    ''' <summary>
    ''' Enter forces the guard open and runs the search again, so a search that was skipped during
    ''' fast typing can be repeated.
    ''' </summary>
    Private Sub txtArama_KeyDown(sender As Object, e As KeyEventArgs) Handles txtArama.KeyDown
        If e.KeyCode = Keys.Enter Then
            _aramaBitti = True
            AcikMaslardaAra()
        End If
    End Sub

    Private Sub TxtArama_TextChanged(sender As Object, e As EventArgs)
        AcikMaslardaAra()
    End Sub

    ''' <summary>
    ''' There are two ways to search. When more tables are open than there are pooled buttons,
    ''' _acikMasalarListesi holds the full list, which is filtered and put back on the pool.
    ''' Otherwise every open table is already on a button, and only visibility is toggled. An empty
    ''' text starts a full background refresh instead.
    ''' </summary>
    Private Sub AcikMaslardaAra()
        If Not Yetki.AcikMasalariGorur OrElse Not _aramaBitti Then Return
        Try
            _aramaBitti = False
            If txtArama.Text.ExNotEmpty() Then

                Dim Ara As String = txtArama.Text.Trim.ToUpper
                ' For example, with 40 open tables and 37 pooled buttons, the stored list is
                ' filtered. With 20 open tables the stored list is empty and the else branch runs.
                If _acikMasalarListesi.Count > panelDoluMasalar.Controls.Count Then
                    Dim liste As New List(Of AcikMasaBilgi)
                    For Each masa As AcikMasaBilgi In _acikMasalarListesi
                        If masa.Containss(Ara) Then liste.Add(masa)
                        ' Filtering stops once the matches fill the pool, because more than that
                        ' could not be shown.
                        If liste.Count = panelDoluMasalar.Controls.Count Then
                            Exit For
                        End If
                    Next

                    AcimMasalariEkranaYerlestir(liste, True)
                Else

                    ' Only buttons that carry an open table are shown or hidden here. Unused pool
                    ' buttons stay hidden whatever the text is.
                    For Each item As masaBtn In panelDoluMasalar.Controls
                        If item.DoluMasa Then
                            If item.Containss(Ara) Then
                                item.Visible = True
                            Else
                                item.Visible = False
                            End If
                        End If
                    Next
                End If
            Else
                ' Clearing the text puts all open tables back through a fresh background listing,
                ' not from the buttons hidden by earlier filtering.
                Call YenidenListele()
            End If
        Catch ex As Exception
        Finally
            _aramaBitti = True
        End Try
    End Sub

    ''' <summary>
    ''' Pool button i receives acikMasalar(i) through Uygula and is shown, and every remaining
    ''' button is hidden. For example, 5 open tables and 37 buttons show buttons 0 to 4 and hide 5
    ''' to 36. On a non-search call the full list is kept only when it is larger than the pool, and
    ''' otherwise it is replaced by an empty list, which is what AcikMaslardaAra tests.
    ''' </summary>
    Private Sub AcimMasalariEkranaYerlestir(acikMasalar As List(Of AcikMasaBilgi), Optional aramadandimi As Boolean = False)
        If Not aramadandimi Then
            If acikMasalar.Count > panelDoluMasalar.Controls.Count Then
                _acikMasalarListesi = acikMasalar
            Else
                _acikMasalarListesi = New List(Of AcikMasaBilgi)
            End If
        End If

        ' The list is stored before this permission check, but the buttons are only touched for
        ' users who may see open tables.
        If Not Yetki.AcikMasalariGorur Then Return
        Try
            panelDoluMasalar.SuspendLayout()
            Dim i As Integer = 0
            For Each item As masaBtn In panelDoluMasalar.Controls
                If i < acikMasalar.Count Then
                    acikMasalar(i).Uygula(item)
                    item.DoluMasa = True
                    item.EkranCiktisi()
                    If Not item.Visible Then item.Visible = True
                Else
                    item.Visible = False
                End If
                i = i + 1
            Next
        Catch ex As Exception
            GetLog(Me.GetType.Name).WriteError(ex)
        Finally
            panelDoluMasalar.ResumeLayout()
        End Try
    End Sub

    ''' <summary>
    ''' This works only for area pages whose Tag is a TagValue. Callers skip the first tab by name
    ''' before calling it.
    ''' </summary>
    Private Function GetPanel(tabpage As XtraTabPage) As Panel
        Return DirectCast(tabpage.Tag, TagValue).Paneli
    End Function

    ''' <summary>
    ''' Used when the first tab is selected, because the open-table list needs every area. Each
    ''' table button in each area is marked occupied with the server data or emptied, and
    ''' reservations are marked. A copy of each occupied table is collected for the pool, which is
    ''' filled after all areas have been walked.
    ''' </summary>
    Private Sub MasalariYenile(masalar As DoluMasalar)
        Try
            masalarTabControl.SuspendLayout()

            Dim acikmasallar As New List(Of AcikMasaBilgi)
            For Each masaSayfasi As XtraTabPage In masalarTabControl.TabPages
                If masaSayfasi.Name = ACIKMASALAR.Name Then Continue For
                For Each gelensuankimaltabpage As Control In GetPanel(masaSayfasi).Controls
                    Dim masaa As masaBtn = CType(gelensuankimaltabpage, masaBtn)
                    ' masalar.Liste is keyed by table id. A button whose id is missing is treated
                    ' as free and reset by BosaltBolumMasasi.
                    If masalar.Liste.ContainsKey(masaa.GetId) Then
                        Dim dlmsl As DoluMasa = masalar.Liste(masaa.GetId)
                        masaa.GarsonId = dlmsl.GarsonId
                        masaa.Ad = dlmsl.Ad
                        ' The guest count follows a fixed rule: a value above 1 is copied, a value
                        ' of 0 or below sets 1, and exactly 1 leaves the previous AktifKisiSayisi
                        ' as it was. For example, 3 gives 3, 0 gives 1, and 1 changes nothing.
                        If dlmsl.KisiSayisi > 0 Then
                            If dlmsl.KisiSayisi > 1 Then
                                masaa.AktifKisiSayisi = dlmsl.KisiSayisi
                            End If
                        Else
                            masaa.AktifKisiSayisi = 1
                        End If

                        masaa.GarsonAd = dlmsl.GarsonAd
                        masaa.GunNo = dlmsl.GunNo
                        masaa.Tutar = dlmsl.Tutar
                        masaa.AdisyonYazildi = dlmsl.AdisyonYazildi
                        ' For the default account the table note is shown. For any other account
                        ' its name is shown. A non-empty AidatCari is then put in front, and Trim
                        ' removes the extra space when the note is empty.
                        If dlmsl.CariId = VarsayilanCari Then
                            masaa.Notu = dlmsl.Notu
                        Else
                            masaa.Notu = dlmsl.CariAd
                        End If
                        If dlmsl.AidatCari.ExNotEmpty Then masaa.Notu = (dlmsl.AidatCari + " " + masaa.Notu).Trim()

                        masaa.SonUrunGidis = dlmsl.SonGiris
                        masaa.Saat = dlmsl.Saat
                        masaa.MarslanmamisUrunSayisi = dlmsl.MasrliUrunSayisi
                        masaa.Dolu = True

                        ' The copy is taken after all fields are set, so each pool entry carries
                        ' the same data as its area button.
                        If Yetki.AcikMasalariGorur Then acikmasallar.Add(AcikMasaBilgi.Kopyala(masaa))
                    Else
                        masaa.BosaltBolumMasasi()
                    End If
                    ' The reservation check comes after the occupancy mapping, so a reserved table
                    ' gets the reservation colour and tooltip whether or not it is occupied. A
                    ' table that is not reserved has its tooltip cleared.
                    If masalar.RezerveMasalar.Contains(masaa.GetId) Then
                        masaa.Toltip = masalar.RezerveMasalar(masaa.GetId).ToString
                        masaa.Renk = MasaRenkRezervasyon
                    Else
                        masaa.Toltip = String.Empty
                    End If
                    ' EkranCiktisi is called once per button, after all its properties are set, so
                    ' that each table is redrawn once.
                    masaa.EkranCiktisi()
                Next
            Next

            ' The pool is filled only after all area pages have been processed, so it receives the
            ' complete list.
            AcimMasalariEkranaYerlestir(acikmasallar)
            SetTimerStatus(True)
        Catch ex As Exception
            GetLog(Me.GetType.Name).WriteError(ex)
        Finally
            masalarTabControl.ResumeLayout()
        End Try
    End Sub

    ''' <summary>
    ''' Updates only the area page whose index Work recorded when the query started, and leaves the
    ''' open-table pool alone. An index below 0 means no tab was selected, and nothing is changed.
    ''' The field mapping and the guest-count and reservation rules are the same as in
    ''' MasalariYenile.
    ''' </summary>
    Private Sub BolumuYenile(masalar As DoluMasalar)
        Try
            If masalar.TabpageIndex < 0 Then Return
            masalarTabControl.SuspendLayout()
            For Each masaa As masaBtn In GetPanel(masalarTabControl.TabPages(masalar.TabpageIndex)).Controls
                If masalar.Liste.ContainsKey(masaa.GetId) Then
                    Dim dlmsl As DoluMasa = masalar.Liste(masaa.GetId)

                    masaa.GarsonId = dlmsl.GarsonId
                    masaa.Ad = dlmsl.Ad
                    If dlmsl.KisiSayisi > 0 Then
                        If dlmsl.KisiSayisi > 1 Then
                            masaa.AktifKisiSayisi = dlmsl.KisiSayisi
                        End If
                    Else
                        masaa.AktifKisiSayisi = 1
                    End If

                    masaa.GarsonAd = dlmsl.GarsonAd
                    masaa.GunNo = dlmsl.GunNo
                    masaa.Tutar = dlmsl.Tutar
                    masaa.AdisyonYazildi = dlmsl.AdisyonYazildi
                    If dlmsl.CariId = VarsayilanCari Then
                        masaa.Notu = dlmsl.Notu
                    Else
                        masaa.Notu = dlmsl.CariAd
                    End If
                    If dlmsl.AidatCari.ExNotEmpty Then masaa.Notu = (dlmsl.AidatCari + " " + masaa.Notu).Trim()

                    masaa.SonUrunGidis = dlmsl.SonGiris
                    masaa.Saat = dlmsl.Saat
                    masaa.MarslanmamisUrunSayisi = dlmsl.MasrliUrunSayisi
                    masaa.Dolu = True
                Else
                    masaa.BosaltBolumMasasi()
                End If
                If masalar.RezerveMasalar.Contains(masaa.GetId) Then
                    masaa.Toltip = masalar.RezerveMasalar(masaa.GetId).ToString
                    masaa.Renk = MasaRenkRezervasyon
                Else
                    masaa.Toltip = String.Empty
                End If
                masaa.EkranCiktisi()
            Next
            SetTimerStatus(True)
        Catch ex As Exception
            GetLog(Me.GetType.Name).WriteError(ex)
        Finally
            masalarTabControl.ResumeLayout()
        End Try
    End Sub

    ''' <summary>
    ''' Creates toplam hidden buttons in the flow panel: 9 per row when ScreenW is 1366 or less,
    ''' otherwise 10. Each button is the panel width divided by the column count. The last button of
    ''' each row takes the remaining width minus 1, so that the row fills the panel without
    ''' wrapping.
    ''' </summary>
    Private Sub OtomatikdizAciklar(toplam As Integer)
        If Not Yetki.AcikMasalariGorur Then Return
        panelDoluMasalar.SuspendLayout()
        Try
            Dim GenislikAcikEkranda As Integer
            If ScreenW <= 1366 Then
                GenislikAcikEkranda = 9
            Else
                GenislikAcikEkranda = 10
            End If
            Dim MasalarListe As New List(Of masaBtn)
            panelDoluMasalar.Visible = False
            ' For example, a width of 938 with 10 columns gives Boyut 93. Every tenth button is
            ' then 938 - 930 + 93 - 1 = 100 wide, and a row totals 9 × 93 + 100 = 937.
            Dim Boyut As Integer = panelDoluMasalar.Width \ GenislikAcikEkranda
            ' The pooled buttons have a fixed height of 163 pixels, whatever the screen size.
            Dim YukseklikAcikEkranda As Integer = 163
            For i As Integer = 1 To toplam
                Dim m1 = New masaBtn With {
                    .Margin = New Padding(0, 0, 0, 0),
                    .Padding = New Padding(0, 0, 0, 0),
                    .Visible = False,
                    .Width = Boyut,
                    .Height = YukseklikAcikEkranda
                }
                AddHandler m1.ClickEvent, AddressOf MasaClickEvent
                MasalarListe.Add(m1)
                If i Mod GenislikAcikEkranda = 0 Then
                    m1.Width = panelDoluMasalar.Width - (GenislikAcikEkranda * Boyut) + Boyut - 1
                End If
            Next
            panelDoluMasalar.Controls.AddRange(MasalarListe.ToArray)
            panelDoluMasalar.Visible = True
            panelDoluMasalar.ResumeLayout()
        Catch ex As Exception
            GetLog(Me.GetType.Name).WriteError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Checked only when the permission forbids several waiters on one table. The stored procedure
    ''' returns the waiter owning the table: 0, meaning no owner, or the current user allows entry,
    ''' and anyone else triggers a message. Any exception denies entry.
    ''' </summary>
    Private Function KullaniciMasayaGirebilirMi(masaId As Long) As Boolean
        Try
            If Not Yetki.MasayaBirdenFazlaGarsonSiparisi Then
                Dim garsonId As Long = DblLocal.GetLong(String.Concat("EXEC POS_MASA_KULLANINCININ_MI @MASA = ", masaId))
                If garsonId = 0 OrElse garsonId = Kullanici Then
                    Return True
                Else
                    Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "BASKA_GARSON_ACMIS")
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            GetLog(Me.GetType.Name).WriteError(ex)
            Return False
        End Try
    End Function

    Private Sub MasaClickEvent(sender As Object, e As EventArgs)
        MasaClicked(TryCast(sender, masaBtn))
    End Sub

    ''' <summary>
    ''' While the click is handled, the exit click and key handlers are detached, so Escape or CIKIS
    ''' cannot close the form in the middle. The Finally block attaches them again. The clicked
    ''' button is copied into MasaSecilen, so later steps work on the copy while the button stays in
    ''' its panel.
    ''' </summary>
    Private Sub MasaClicked(tuslananMasa As masaBtn)
        Call CloseHandleEkleCikar(False)

        Try
            ' A name is asked for tables in areas listed in MasaAdiSorulacakBolumler, except in
            ' quick-action mode. A typed name is put on the button before the Cancel check, so it
            ' stays even when the dialog is cancelled.
            If ADISYON_X.BackColor <> Color.MediumSeaGreen AndAlso
                MasaAdiSorulacakBolumler.Contains(tuslananMasa.UstId) Then
                Using MasaAdi
                    MasaAdi.AD.Text = If(tuslananMasa.Dolu, tuslananMasa.Ad, String.Empty)
                    MasaAdi.MasaId = tuslananMasa.GetId
                    MasaAdi.MasaDolumu = tuslananMasa.Dolu
                    MasaAdi.ShowDialog()
                    If MasaAdi.AD.Text.ExNotEmpty Then
                        tuslananMasa.Ad = MasaAdi.AD.Text.Trim
                        tuslananMasa.EkranCiktisi()
                    End If
                    If MasaAdi.DialogResult = Windows.Forms.DialogResult.Cancel Then
                        Return
                    End If
                End Using
            End If

            MasaSecilen = New masaBtn
            ' Checking the database connection before the checks below avoids starting a sale
            ' without a connection. MasaSecilen is cleared, so the caller sees no selection.
            If Not DblLocal.HasConnetDatabase() Then
                Msg.ShowMessage(Mesajci.MesajTuru.SQL_BALANTISORUNU)
                MasaSecilen = Nothing
                Return
            End If

            tuslananMasa.Clone(MasaSecilen)

            ' An id of 0 means a button without a stored table, for example an unused pool button
            ' or an unsaved new table.
            If IsNothing(MasaSecilen) OrElse MasaSecilen.GetId = 0 Then
                MasaSecilen = Nothing
                Return
            End If
            If MasaSecilen.GetId = 0 Then
                MasaSecilen = Nothing
                Return
            End If

            ' When KontrolMasaAcikVeBos returns True, the click is abandoned and nothing is
            ' returned to the caller.
            If KontrolMasaAcikVeBos(MasaSecilen.GetId, MasaSecilen.ToString) Then
                MasaSecilen = Nothing
                Return
            End If

            If Not KullaniciMasayaGirebilirMi(MasaSecilen.GetId) Then
                MasaSecilen = Nothing
                Exit Sub
            End If

            ' From the sale screen the choice is handed back simply by closing with MasaSecilen
            ' set. The timers are stopped first, so no refresh runs while the form closes.
            If FormaNerdenGeldi = FormNerdengeldi.SATIS_EKRANINDAN_GELDI Then
                SetTimerStatus(False)
                Me.Close()
            Else
                ' The quick-action toggle is only honoured while ADISYON_X is visible, that is,
                ' when the form was not opened from the sale screen.
                If ADISYON_X.Visible AndAlso ADISYON_X.BackColor = Color.MediumSeaGreen Then
                    HızliIslemlerr()
                Else
                    ' A chair is asked for only on occupied tables, and -1 means none. When
                    ' HangiSandalye returns -100, the sale screen is not opened.
                    Dim sandalye As Integer = If(MasaSecilen.Dolu, HangiSandalye(MasaSecilen.GetId), -1)
                    If sandalye = -100 Then
                        MasaSecilen = Nothing
                    Else
                        ' While _satisEkraniAcik is True, SetTimerStatus keeps MasaControl off, so
                        ' no refresh overwrites buttons during the modal sale screen. The Finally
                        ' block clears it even if the sale screen throws.
                        _satisEkraniAcik = True
                        MasaControl.Enabled = False

                        Try
                            Pos_ekrani.Yeni(MasaSecilen, 0, 0, sandalye, "", "", False)
                            Pos_ekrani.ShowDialog()
                        Finally
                            _satisEkraniAcik = False
                            SetTimerStatus(True)
                        End Try

                        ' If a listing is already running, its result would be stale after the
                        ' sale. The flag makes WB_RunWorkerCompleted discard that result and start
                        ' another listing.
                        If WB.IsBusy Then
                            _yenidenListeleBekliyor = True
                        Else
                            Call YenidenListele()
                        End If

                        ' In restaurant mode with this permission, a password screen follows every
                        ' sale. Any result other than OK closes this form and AnaFrm.
                        If IsRestorant AndAlso Yetki.MasaCikisindeSifreEkraniniAc Then
                            Using s As New SifreGirisFrm(True)
                                s.ShowDialog()
                                If s.DialogResult = DialogResult.OK Then
                                Else
                                    Me.Close()
                                    AnaFrm.Close()
                                End If
                            End Using
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            GetLog(Me.GetType.Name).WriteError(ex)
        Finally
            Call CloseHandleEkleCikar(True)
        End Try
    End Sub

    ''' <summary>
    ''' Asks the user for a chair only when the stored procedure returns more than one row. With one
    ''' row, no rows, or no table, the result stays -1.
    ''' </summary>
    Private Function HangiSandalye(masaId As Long) As Integer
        Dim sonuc As Integer = -1
        Using dt As ResultDataTable = DblLocal.GetDataTable(String.Concat("EXEC POS_MASADAKI_SANDALYELER @MASA=", masaId.ToString))
            If dt.NotNothing Then
                If dt.Value.Rows.Count > 1 Then
                    Using MasaSandalyeleri
                        MasaSandalyeleri.Baslik = String.Concat(MasaSecilen.UstAd, " / ", MasaSecilen.Ad, " ", Dil.Cevir("ICIN_AKTIF_SANDALYELER"))
                        MasaSandalyeleri.Dt = dt.Value
                        MasaSandalyeleri.ShowDialog(Me)
                        sonuc = MasaSandalyeleri.Sandalye
                    End Using
                End If
            End If
        End Using
        Return sonuc
    End Function

    ''' <summary>
    ''' Quick actions need an open POS_GECICI row for the table, one with KAPANDI = 0. Without one,
    ''' a "MASA_BOS" message is shown. The Finally block always switches ADISYON_X back to Crimson,
    ''' so quick-action mode lasts for one click only.
    ''' </summary>
    Private Sub HızliIslemlerr()
        Try
            Dim posgecici As Long = DblLocal.GetLong(String.Concat("SELECT TOP 1 ID FROM POS_GECICI WHERE (MASA = ", MasaSecilen.GetId(), ") And (KAPANDI = 0)"))
            If posgecici > 0 Then
                ' This extra check runs only in restaurant mode with MasaKapatmadaAcikMasaKotrolu
                ' set. When it returns True, the quick-action form is not opened.
                If IsRestorant AndAlso MasaKapatmadaAcikMasaKotrolu AndAlso KontrolMasaAcikVeDolu(MasaSecilen.GetId(), MasaSecilen.ToString()) Then
                    Exit Sub
                End If
                Using frm = New P_POS.FormHizliIslemler With {.PosGecici = posgecici, .Masa = MasaSecilen}
                    frm.ShowDialog(Me)
                End Using
                Call YenidenListele()
            Else
                Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "MASA_BOS")
            End If
        Catch ex As Exception
            GetLog(Me.GetType.Name).WriteError(ex)
        Finally
            ADISYON_X.BackColor = Color.Crimson
        End Try
    End Sub

    ''' <summary>
    ''' Adds an area page that exists only on screen, with TagValue.Id 0, until KAYDET saves it. Its
    ''' Name comes from the page count, so 4 existing pages give "B-5". An empty or whitespace
    ''' answer, which is also what a cancelled InputBox returns, adds nothing.
    ''' </summary>
    Private Sub BolumEkleClick(sender As Object, e As EventArgs) Handles BOLUM_EKLE.Click
        Try
            Dim name As String = InputBox(Dil.Cevir("BOLUM_ADINI_GIRINIZ"), sender.ToString())
            If Not String.IsNullOrWhiteSpace(name) Then
                Dim newpage As XtraTabPage
                newpage = New XtraTabPage
                newpage.Text = name
                newpage.Name = "B-" & (masalarTabControl.TabPages.Count + 1)
                newpage.Tag = New TagValue With {.Id = 0}
                Dim page = newpage

                masalarTabControl.TabPages.Add(page)
                CreateTabPagePanel(page)
                ' Marks the layout as unsaved, which makes DuzenlemeModunaGecClick refuse until
                ' DataKaydet has run.
                _kayitYapildi = False
            End If
        Catch ex As Exception
            GetLog(Me.GetType.Name).WriteError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the bulk add, a single table is saved at once through TEKE_MASA_KAYDET under the
    ''' selected area's id. The button is added to the page, and takes the new server id and the
    ''' Name "M-" plus that id, only when the save reports no error.
    ''' </summary>
    Private Sub MasaEkleClick(sender As Object, e As EventArgs) Handles MASAEKLE.Click
        Try
            Dim name As String = InputBox(Dil.Cevir("MASA_ADINI_GIRINIZ"), sender.ToString())
            If Not String.IsNullOrWhiteSpace(name) Then
                Dim m1 As New masaBtn()
                m1.SetId(0)
                m1.Ad = name
                m1.KisiSayisi = 4
                m1.Height = 100
                m1.Width = 100

                ' The three edit boxes follow a naming rule: "A-" holds the name, "K-" the guest
                ' count and "S-" the text "width,height". Their TextChanged handlers write back to
                ' the parent masaBtn, and _MouseMove finds the size box by its "S-" prefix.
                Dim F = New TextBox With {
                    .Name = "A-" + m1.Ad,
                    .Text = m1.Ad,
                    .Dock = DockStyle.Top,
                    .Parent = m1
                }

                Dim K = New TextBox With {
                    .Name = "K-" + m1.Ad,
                    .Text = m1.KisiSayisi.ToString,
                    .Dock = DockStyle.Top,
                    .Parent = m1
                }

                Dim S = New TextBox With {
                    .Name = "S-" + m1.Ad,
                    .Text = m1.Width.ToString() + "," + m1.Height.ToString(),
                    .Dock = DockStyle.Top,
                    .Parent = m1
                }

                F.Font = New System.Drawing.Font("Segoe UI Semibold", 8.0!, FontStyle.Bold)
                K.Font = New System.Drawing.Font("Segoe UI Semibold", 8.0!, FontStyle.Bold)
                S.Font = New System.Drawing.Font("Segoe UI Semibold", 8.0!, FontStyle.Bold)

                m1.Controls.Add(S)
                m1.Controls.Add(K)
                m1.Controls.Add(F)
                m1.DuzenlemeModu()

                AddHandler F.TextChanged, AddressOf AdTextChanged
                AddHandler K.TextChanged, AddressOf KisiSayisiTextChanged
                AddHandler S.TextChanged, AddressOf SizeTextChanged

                AddHandler m1.MouseMove, AddressOf _MouseMove
                AddHandler m1.MouseDown, AddressOf _MouseDown

                ' A new table is placed 100 pixels in from the bottom-right of the tab control.
                ' For example, a 944 × 600 control puts it at 744, 400.
                m1.Left = masalarTabControl.Width - m1.Width - 100
                m1.Top = masalarTabControl.Height - m1.Height - 100
                Dim tabindex As Long = DirectCast(masalarTabControl.SelectedTabPage.Tag, TagValue).Id
                Dim tabadi As String = masalarTabControl.SelectedTabPage.Text

                Dim mid As Hashtable = GetMasaValue(m1, tabindex.ToString)
                Dim pi5 As New ArrayList From {mid}
                Dim insert5 As New ServerDataLayer()
                insert5.Save(pi5, "TEKE_MASA_KAYDET")
                If Not insert5.KayitDurumu.Hatavarmi Then
                    AddMasaToTabPage(masalarTabControl.SelectedTabPage, m1)
                    m1.BringToFront()
                    m1.SetId(insert5.KayitDurumu.Id)
                    m1.Name = "M-" & insert5.KayitDurumu.Id
                    m1.UstId = tabindex
                    m1.UstAd = tabadi
                End If

                _kayitYapildi = False
            End If
        Catch ex As Exception
            GetLog(Me.GetType.Name).WriteError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Creates the requested number of tables, named "1" to N with id 0, on the selected area only.
    ''' Nothing is sent to the server until KAYDET. Afterwards Otomatikdiz arranges every area page
    ''' in a grid. Input that is not numeric does nothing.
    ''' </summary>
    Private Sub TopluMasaEkleClick(sender As Object, e As EventArgs) Handles TOPLU_MASA_EKLE.Click
        Try
            Dim inputstr As String = InputBox(Dil.Cevir("MASA_SAYISINI_GIRINIZ"), sender.ToString())
            If IsNumeric(inputstr.Trim) Then
                Dim basamaSayisi As Integer = CInt_(inputstr, 0)
                For i As Integer = 1 To basamaSayisi
                    Dim m1 As New masaBtn()
                    m1.SetId(0)
                    m1.Ad = i.ToString
                    m1.KisiSayisi = 4
                    m1.Height = 100
                    m1.Width = 100

                    Dim F = New TextBox With {
                        .Name = "A-" + i.ToString,
                        .Text = m1.Ad,
                        .Dock = DockStyle.Top,
                        .Parent = m1
                    }

                    Dim K = New TextBox With {
                        .Name = "K-" + i.ToString,
                        .Text = m1.KisiSayisi.ToString,
                        .Dock = DockStyle.Top,
                        .Parent = m1
                    }

                    Dim S = New TextBox With {
                        .Name = "S-" + i.ToString,
                        .Text = m1.Width.ToString() + "," + m1.Height.ToString(),
                        .Dock = DockStyle.Top,
                        .Parent = m1
                    }

                    F.Font = New System.Drawing.Font("Segoe UI Semibold", 8.0!, System.Drawing.FontStyle.Bold)
                    K.Font = New System.Drawing.Font("Segoe UI Semibold", 8.0!, System.Drawing.FontStyle.Bold)
                    S.Font = New System.Drawing.Font("Segoe UI Semibold", 8.0!, System.Drawing.FontStyle.Bold)

                    m1.Controls.Add(S)
                    m1.Controls.Add(K)
                    m1.Controls.Add(F)
                    m1.DuzenlemeModu()

                    AddHandler F.TextChanged, AddressOf AdTextChanged
                    AddHandler K.TextChanged, AddressOf KisiSayisiTextChanged
                    AddHandler S.TextChanged, AddressOf SizeTextChanged

                    AddHandler m1.MouseMove, AddressOf _MouseMove
                    AddHandler m1.MouseDown, AddressOf _MouseDown
                    AddMasaToTabPage(masalarTabControl.SelectedTabPage, m1)
                    _kayitYapildi = False
                Next

                Call Otomatikdiz()
            End If
        Catch ex As Exception
            GetLog(Me.GetType.Name).WriteError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The guest count follows the box. Text that is not numeric, including an empty box, sets 1.
    ''' For example, "6" gives 6 and "a" gives 1.
    ''' </summary>
    Private Sub KisiSayisiTextChanged(sender As Object, e As EventArgs)
        Try
            Dim tb As TextBox = TryCast(sender, TextBox)
            Dim masaa As masaBtn = TryCast(tb.Parent, masaBtn)
            If IsNumeric(tb.Text) Then
                masaa.KisiSayisi = CInt_(tb.Text, 0)
            Else
                masaa.KisiSayisi = 1
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The box holds "width,height". Appending "," makes sure a second element exists even when no
    ''' comma was typed. A value below 100 is ignored, so tables never shrink under 100 through this
    ''' box. For example, "150,80" sets width 150 and keeps the height, and "150" sets only the
    ''' width.
    ''' </summary>
    Private Sub SizeTextChanged(sender As Object, e As EventArgs)
        Try
            Dim tb As TextBox = TryCast(sender, TextBox)
            Dim masaa As masaBtn = TryCast(tb.Parent, masaBtn)
            Dim tmp As String() = Microsoft.VisualBasic.Strings.Split(tb.Text + ",", ",")
            Dim genislik, yukseklik As Integer
            genislik = CInt_(tmp(0), 0)
            yukseklik = CInt_(tmp(1), 0)
            If Not genislik < 100 Then masaa.Width = genislik
            If Not yukseklik < 100 Then masaa.Height = yukseklik
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The table name follows the "A-" box on every keystroke. An empty name here later makes
    ''' GetMasaValue mark the table with IS "D".
    ''' </summary>
    Private Sub AdTextChanged(sender As Object, e As EventArgs)
        Dim tb As TextBox = TryCast(sender, TextBox)
        Dim masaa As masaBtn = TryCast(tb.Parent, masaBtn)
        masaa.Ad = tb.Text
    End Sub

    ''' <summary>
    ''' Cursor position inside the button at the moment of the left click. _MouseMove subtracts it
    ''' so that the button keeps the same grip point while it is dragged.
    ''' </summary>
    Private _tempPointX As Integer = 0
    Private _tempPointY As Integer = 0
    ''' <summary>
    ''' False while there are area, table or edit-mode changes not yet saved by DataKaydet.
    ''' DuzenlemeModunaGecClick will not add another set of edit boxes while it is False.
    ''' </summary>
    Private _kayitYapildi As Boolean = True

    Private Sub _MouseDown(sender As Object, e As MouseEventArgs)
        If e.Button = MouseButtons.Left Then
            _tempPointX = e.X
            _tempPointY = e.Y
        End If
    End Sub

    ''' <summary>
    ''' Within 10 pixels of the bottom-right corner the button is resized to the cursor position,
    ''' and its "S-" box is updated to match. Anywhere else a left drag moves it by the cursor
    ''' offset from the grip point. For example, a grip at (20, 30) and a cursor at (25, 28) move
    ''' the button 5 right and 2 up.
    ''' </summary>
    Private Sub _MouseMove(sender As Object, e As MouseEventArgs)
        Dim btn As masaBtn = TryCast(sender, masaBtn)
        If e.X > btn.Width - 10 And e.Y > btn.Height - 10 Then
            btn.Cursor = System.Windows.Forms.Cursors.VSplit
            If e.Button = MouseButtons.Left Then
                btn.Width = e.X
                btn.Height = e.Y
                For Each ct As Object In btn.Controls
                    If TypeOf (ct) Is TextBox Then
                        Dim t As TextBox = ct
                        If t.Name.StartsWith("S-") Then
                            t.Text = btn.Width & "," & btn.Height
                        End If
                    End If
                Next
            End If
        Else
            btn.Cursor = Me.Cursor
            If e.Button = MouseButtons.Left Then
                btn.Location = New Point(btn.Location.X + e.X - _tempPointX, btn.Location.Y + e.Y - _tempPointY)
            End If
        End If
    End Sub

    Private Sub KAYDET_Click(sender As Object, e As EventArgs) Handles KAYDET.Click
        DataKaydet()
    End Sub

    ''' <summary>
    ''' One batch is sent per area. It starts with the area row (USTID 0, its id, name and location)
    ''' and then holds one GetMasaValue row per table, passed to MasalarLocalToServer. Afterwards
    ''' MasaListesi is reloaded and the form is closed and disposed, and _masalarYenimiAcildi is
    ''' set, so the next Load rebuilds pages from the saved data.
    ''' </summary>
    Private Sub DataKaydet()
        Try
            _masalarYenimiAcildi = True
            Dim insert3 As New ServerDataLayer()
            For Each Gelensuankitabpage As XtraTabPage In masalarTabControl.TabPages
                Dim pi3 As New ArrayList
                If Gelensuankitabpage.Name = ACIKMASALAR.Name Then Continue For
                Dim mid As New Hashtable From {
                    {"USTID", 0},
                    {"ID", CType(Gelensuankitabpage.Tag, TagValue).Id},
                    {"AD", Gelensuankitabpage.Text},
                    {"LOKASYON", Lokasyon}
                }
                If Gelensuankitabpage.Controls.Count > 0 Then
                    mid.Add("IS", "S")
                Else
                    mid.Add("IS", "D")
                End If
                mid.Add("TABLO", "POS_MASA")
                pi3.Add(mid)
                For Each Gelensuankimaltabpage As Control In GetPanel(Gelensuankitabpage).Controls
                    If TypeOf (Gelensuankimaltabpage) Is masaBtn Then
                        Dim m3 As masaBtn = TryCast(Gelensuankimaltabpage, masaBtn)
                        Dim mid2 As Hashtable = GetMasaValue(m3)
                        pi3.Add(mid2)
                    End If
                Next

                insert3.MasalarLocalToServer(pi3)
            Next

            _kayitYapildi = True

            MasaListesi.ListeyiDoldur()
            Me.Close()
            MyBase.Dispose()
        Catch ex As Exception
            GetLog(Me.GetType.Name).WriteError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ustId defaults to the literal "FOREGEN_KEY" when it is not given, as in DataKaydet's batch.
    ''' MasaEkleClick passes the real area id instead. A table with a blank name and no open
    ''' POS_GECICI row gets IS "D" and ALAN "ID". Every other table gets IS "S".
    ''' </summary>
    Private Function GetMasaValue(m As masaBtn, Optional ustId As String = "FOREGEN_KEY") As Hashtable

        Dim masaValue As New Hashtable From {
         {"USTID", ustId},
         {"ID", m.GetId},
         {"AD", m.Ad},
         {"KISI_SAYISI", m.KisiSayisi.ToString},
         {"LOKASYON", Lokasyon}
         }
        If String.IsNullOrWhiteSpace(m.Ad) AndAlso Not DblServer.Has("SELECT TOP 1 MASA FROM POS_GECICI WHERE MASA=" & m.GetId & " AND KAPANDI=0").Value Then
            masaValue.Add("ALAN", "ID")
            masaValue.Add("IS", "D")
        Else
            masaValue.Add("IS", "S")
        End If
        masaValue.Add("TABLO", "POS_MASA")
        Return masaValue
    End Function

    ''' <summary>
    ''' Lays out one area as a grid. EnBuyukOrtakBolen returns "columns-rows" for the table count,
    ''' and each button gets the page width divided by the columns and the page height divided by
    ''' the rows. The last column takes the leftover width minus 1. For example, "4-3" on a 940 ×
    ''' 560 page gives 235 × 186 cells. The fifth table goes to row 1, column 0, at top 186, and
    ''' last-column buttons are 234 wide.
    ''' </summary>
    Private Sub BolumuDiz(bolumTabPage As XtraTabPage)
        Dim diz As Boolean = True
        If bolumTabPage.Name = ACIKMASALAR.Name Then Return
        Dim tmp As String() = Microsoft.VisualBasic.Strings.Split(EnBuyukOrtakBolen(GetPanel(bolumTabPage).Controls.Count), "-")
        Dim kolonAdedi, satirAdedi As Integer
        kolonAdedi = CInt_(tmp(0), 0)
        satirAdedi = CInt_(tmp(1), 0)
        Dim sutun, satir As Integer
        sutun = 0
        satir = -1
        ' The page is sized to the tab control first, so that the cell sizes are computed from the
        ' visible area.
        bolumTabPage.Width = masalarTabControl.Width
        bolumTabPage.Height = masalarTabControl.Height
        Dim butongenisligi As Integer = bolumTabPage.Width \ kolonAdedi
        Dim butonyuksekligi As Integer
        If diz Then
            butonyuksekligi = bolumTabPage.Height \ satirAdedi
        Else
            butonyuksekligi = 85
        End If
        Dim i As Integer = 0
        For Each Gelensuankimaltabpage As masaBtn In GetPanel(bolumTabPage).Controls
            Gelensuankimaltabpage.Width = butongenisligi
            Gelensuankimaltabpage.Height = butonyuksekligi
            ' A new row starts at every multiple of the column count. satir starts at -1 so that
            ' the first table lands in row 0.
            If i Mod kolonAdedi = 0 Then
                sutun = 0
                satir += 1
            Else
                sutun += 1
            End If
            If sutun = 0 Then
                Gelensuankimaltabpage.Left = 0
            ElseIf sutun = kolonAdedi - 1 Then
                Gelensuankimaltabpage.Left = sutun * butongenisligi
                Gelensuankimaltabpage.Width = bolumTabPage.Width - (kolonAdedi * butongenisligi) + butongenisligi - 1
            Else
                Gelensuankimaltabpage.Left = sutun * butongenisligi
            End If
            If satir = 0 Then
                Gelensuankimaltabpage.Top = 0
            Else
                Gelensuankimaltabpage.Top = satir * butonyuksekligi
            End If
            i = i + 1
        Next
    End Sub

    Private Sub OtomatikYerlestirClick(sender As Object, e As EventArgs) Handles OTOMATIKYERLESTIR.Click
        Otomatikdiz()
    End Sub

    ''' <summary>
    ''' Only allowed when the layout has been saved. It gives every table on every area page its
    ''' three edit boxes and drag and resize handlers, and switches the table to DuzenlemeModu.
    ''' MasaControl is stopped so that no refresh redraws the buttons being edited. The box names
    ''' use the table id, for example "A-57".
    ''' </summary>
    Private Sub DuzenlemeModunaGecClick(sender As Object, e As EventArgs) Handles DUZENLEMEMODUNAGEC.Click
        Try
            If _kayitYapildi Then
                For Each Gelensuankitabpage As XtraTabPage In masalarTabControl.TabPages
                    If Gelensuankitabpage.Name = ACIKMASALAR.Name Then Continue For
                    For Each Gelensuankimaltabpage As Control In GetPanel(Gelensuankitabpage).Controls
                        Dim m1 As masaBtn = CType(Gelensuankimaltabpage, masaBtn)
                        Dim F = New TextBox With {
                .Name = "A-" & m1.GetId,
                .Text = m1.Ad,
                .Dock = DockStyle.Top,
                .Parent = m1
            }

                        Dim K = New TextBox With {
                .Name = "K-" & m1.GetId,
                .Text = m1.KisiSayisi.ToString,
                .Dock = DockStyle.Top,
                .Parent = m1
            }

                        Dim S = New TextBox With {
                .Name = "S-" & m1.GetId,
                .Text = m1.Width.ToString() + "," + m1.Height.ToString(),
                .Dock = DockStyle.Top,
                .Parent = m1
            }

                        F.Font = New System.Drawing.Font("Segoe UI Semibold", 8.0!, FontStyle.Bold)
                        K.Font = New System.Drawing.Font("Segoe UI Semibold", 8.0!, FontStyle.Bold)
                        S.Font = New System.Drawing.Font("Segoe UI Semibold", 8.0!, FontStyle.Bold)

                        m1.Controls.Add(S)
                        m1.Controls.Add(K)
                        m1.Controls.Add(F)
                        m1.DuzenlemeModu()

                        AddHandler F.TextChanged, AddressOf AdTextChanged
                        AddHandler K.TextChanged, AddressOf KisiSayisiTextChanged
                        AddHandler S.TextChanged, AddressOf SizeTextChanged
                        AddHandler m1.MouseMove, AddressOf _MouseMove
                        AddHandler m1.MouseDown, AddressOf _MouseDown
                    Next
                Next
                _kayitYapildi = False
                MasaControl.Enabled = False
            Else
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, "ONCEKAYITYAPMALISINZ")
            End If
        Catch ex As Exception
            GetLog(Me.GetType.Name).WriteError(ex)
        End Try
    End Sub

    Private Sub YerlesimiKaydetClick(sender As Object, e As EventArgs) Handles YERLESIMIKAYDET.Click
        KaydetYerlesim()
    End Sub

    ''' <summary>
    ''' Gathers the left, top, width and height of each table, keyed by its Name, into the Yerlesim
    ''' instance after Yeni has cleared it. SerializeDeserialize then stores them. Only positions
    ''' and sizes are written here, while DataKaydet sends names and guest counts. The form closes
    ''' afterwards.
    ''' </summary>
    Private Sub KaydetYerlesim()
        Try
            Dim facade As Yerlesim = Yerlesim.GetInstance
            facade.Yeni()
            For Each Gelensuankitabpage As XtraTabPage In masalarTabControl.TabPages
                If Gelensuankitabpage.Name = ACIKMASALAR.Name Then Continue For
                For Each Gelensuankimaltabpage As masaBtn In GetPanel(Gelensuankitabpage).Controls
                    Dim m1 As masaBtn = Gelensuankimaltabpage
                    Dim mt As New MasaLoaction With {
                        .X = m1.Left,
                        .Y = m1.Top,
                        .W = m1.Width,
                        .H = m1.Height
                    }
                    facade.Add(mt, m1.Name)
                    Console.WriteLine(Gelensuankitabpage.Text + m1.Name)
                Next
            Next
            facade.SerializeDeserialize()
            Me.Close()
            MyBase.Dispose()
        Catch ex As Exception
            GetLog(Me.GetType.Name).WriteError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' After the first tick the interval drops to 30 seconds. The first tick always refreshes and
    ''' records POS_MASA_KOTROL_SON_ID. Later ticks refresh only when that value has changed. For
    ''' example, 1500 followed by 1500 does nothing, and 1500 followed by 1503 refreshes.
    ''' </summary>
    Private Sub MasaControl_Tick(sender As Object, e As EventArgs) Handles MasaControl.Tick
        MasaControl.Interval = 30000

        If _sonId = 0 Then
            YenidenListele()
            _sonId = DblLocal.GetDecimal("POS_MASA_KOTROL_SON_ID")
        Else
            Dim newSonId As Decimal = DblLocal.GetDecimal("POS_MASA_KOTROL_SON_ID")
            If _sonId <> newSonId Then
                _sonId = newSonId
                YenidenListele()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Last seen change marker from POS_MASA_KOTROL_SON_ID. A value of 0 means it has not been read
    ''' yet.
    ''' </summary>
    Private _sonId As Decimal
    Private _satisEkraniAcik As Boolean = False
    Private _yenidenListeleBekliyor As Boolean = False
    ''' <summary>
    ''' Set by FormClosing and cleared when the form becomes visible again. While it is True,
    ''' SetTimerStatus will not start timers and worker results are dropped.
    ''' </summary>
    Private _kapaniyor As Boolean = False

    ''' <summary>
    ''' Only one listing runs at a time, and a call while WB is busy is simply dropped. MasaControl
    ''' stays off until the completed handler turns it on again.
    ''' </summary>
    Private Sub YenidenListele()
        If WB.IsBusy Then Return

        MasaControl.Enabled = False
        Dim p As New DoluMasalar
        p.TabpageIndex = masalarTabControl.SelectedTabPageIndex
        WB.RunWorkerAsync(p)
    End Sub

    ''' <summary>
    ''' Synchronous form of the same Work and Completed pair that WB runs, so both paths update the
    ''' screen in the same way.
    ''' </summary>
    Public Sub Listele(Optional p As DoluMasalar = Nothing)
        If IsNothing(p) Then p = New DoluMasalar()
        p.TabpageIndex = masalarTabControl.SelectedTabPageIndex
        Work(p)
        Completed(p)
    End Sub

    ''' <summary>
    ''' Runs off the UI thread. Any exception is logged and the result is set to Nothing, which
    ''' makes the completed handler skip applying data but still restart the timers.
    ''' </summary>
    Private Sub WB_DoWork(sender As Object, e As DoWorkEventArgs) Handles WB.DoWork
        If WB.CancellationPending = False Then
            Try
                Dim p As DoluMasalar = CType(e.Argument, DoluMasalar)
                Work(p)
                e.Result = p
            Catch ex As Exception
                GetLog(Me.GetType.Name).WriteError(ex)
                e.Result = Nothing
            End Try
        Else
            e.Result = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The caller records the selected tab index in p on the UI thread, so that BolumuYenile later
    ''' updates the page the data was fetched for. GetDoluMasalar fills p's occupied tables,
    ''' reservations, guest count and total.
    ''' </summary>
    Private Sub Work(p As DoluMasalar)
        DblLocal.GetDoluMasalar(p)
    End Sub

    ''' <summary>
    ''' Runs on the UI thread. Nothing is done once the form is closing or disposed. When a
    ''' re-listing is pending, this result is dropped and a new listing starts. Otherwise the data
    ''' is applied and the timers are restarted if the form is visible.
    ''' </summary>
    Private Sub WB_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles WB.RunWorkerCompleted
        If _kapaniyor OrElse Me.IsDisposed Then Return

        If _yenidenListeleBekliyor Then
            _yenidenListeleBekliyor = False
            YenidenListele()
        Else
            If Not IsNothing(e.Result) Then
                Dim p As DoluMasalar = CType(e.Result, DoluMasalar)
                Try
                    Completed(p)
                Catch ex As Exception
                    GetLog(Me.GetType.Name).WriteError(ex)
                End Try
            End If

            If Me.Visible Then SetTimerStatus(True)
        End If
    End Sub

    ''' <summary>
    ''' The KISI and MASA labels show the overall totals against the occupied counts in HTML size
    ''' tags. For example, the table label reads "Toplam:120 Dolu:18". The first tab gets a full
    ''' refresh and other tabs an area refresh, while an index of -1 gets neither. p is disposed at
    ''' the end, so it must not be used after this call.
    ''' </summary>
    Private Sub Completed(p As DoluMasalar)
        KISI.Text = "<size=16>" & Dil.Cevir("KISI") & "</size></br><size=8>" & Dil.Cevir("TOPLAM") & ":</size><size=11>" & MasalarToplamKisiSayisi & "</br><size=8>" & Dil.Cevir("DOLU") & ":</size><size=11>" & p.KisiSayisi & "</size>"
        MASA.Text = "<size=16>" & Dil.Cevir("MASA") & "</size></br><size=8>" & Dil.Cevir("TOPLAM") & ":</size><size=11>" & MasalarToplamMasaSayisi & "</br><size=8>" & Dil.Cevir("DOLU") & ":</size><size=11>" & p.Liste.Count & "</size>"
        If p.TabpageIndex = 0 Then
            MasalariYenile(p)
        ElseIf p.TabpageIndex > 0 Then
            BolumuYenile(p)
        End If
        If Yetki.MasadaTutarGozuksun AndAlso TUTARR.Visible Then
            TUTARR.Text = Yuvarla(p.Tutar).ToString
        End If
        p.Dispose()
    End Sub

    Private Sub Cikis_Click(sender As Object, e As EventArgs)
        CikisIslemi()
    End Sub

    Private Sub Me_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Escape Then
            CikisIslemi()
        ElseIf e.KeyCode = Keys.Enter Then
            ' The Enter key ends card-number entry. The buffer collected by KeyPress is trimmed
            ' with Util.TrimRakam, looked up, and then cleared whether or not a table was found.
            _aranan = Util.TrimRakam(_aranan)
            MasaAra()
            _aranan = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' The form has KeyPreview set, so keys typed in child controls are collected too. '*' is
    ''' swallowed, backspace clears the whole buffer, and Enter is left to Me_KeyDown.
    ''' </summary>
    Private Sub MasalarFrm_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Select Case e.KeyChar
            Case "*"c
                e.Handled = True
            Case Chr(8)
                _aranan = String.Empty
            Case Chr(13)
            Case Else
                _aranan &= e.KeyChar.ToString()
        End Select
    End Sub

    ''' <summary>
    ''' Card numbers shorter than 5 characters are ignored. Single quotes are doubled before the
    ''' text goes into the SQL string. A found table is wrapped in a temporary masaBtn, named "M-"
    ''' plus its id, and handled exactly as if it had been tapped.
    ''' </summary>
    Private Sub MasaAra()
        If _aranan.Length >= 5 Then
            Dim m As MasaInfo = DataDapper.GetValue(Of MasaInfo)("EXEC PosMasaAraKartNo @KART_NO='" & _aranan.Replace("'", "''") & "'", False, 120, "LOCAL")
            If Not IsNothing(m) Then
                Dim masa As New masaBtn
                masa.SetId(m.Id)
                masa.UstId = m.UstId
                masa.Ad = m.Ad
                masa.UstAd = m.UstAd
                masa.KisiSayisi = m.KisiSayisi
                masa.Name = "M-" & masa.GetId
                masa.MasaKartNo = m.MasaKartNo
                MasaClicked(masa)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handlers are always removed before being added, so calling this with True several times
    ''' attaches each handler only once.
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
    ''' MasaSecilen is cleared so that a caller expecting a table sees that none was chosen.
    ''' </summary>
    Private Sub CikisIslemi()
        MasaSecilen = Nothing
        SetTimerStatus(False)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Timers are never started while the form is closing or disposed. MasaControl also stays off
    ''' during the sale screen, while the clock timer is not affected by that flag.
    ''' </summary>
    Private Sub SetTimerStatus(status As Boolean)
        If status AndAlso (_kapaniyor OrElse Me.IsDisposed) Then
            status = False
        End If
        MasaControl.Enabled = status AndAlso Not _satisEkraniAcik
        TimerSaat.Enabled = status
    End Sub

    ''' <summary>
    ''' A form hidden and shown again must be able to restart its timers and accept worker results,
    ''' so the closing and pending flags are cleared.
    ''' </summary>
    Private Sub MasalarFrm_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
        If Me.Visible Then
            _kapaniyor = False
            _yenidenListeleBekliyor = False
        End If
    End Sub

    ''' <summary>
    ''' Only meaningful when the form was opened from the sale screen. It returns a button whose Ad
    ''' is "BOSALT" so that the caller can tell it apart from a real table. The timers are stopped
    ''' in either case.
    ''' </summary>
    Private Sub BosaltClick(sender As Object, e As EventArgs) Handles BOSALT.Click
        SetTimerStatus(False)
        If FormaNerdenGeldi = FormNerdengeldi.SATIS_EKRANINDAN_GELDI Then
            MasaSecilen = New masaBtn With {.Ad = "BOSALT"}
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Holds every open table only when their number exceeds the pooled buttons. Otherwise it is an
    ''' empty list, and AcikMaslardaAra then toggles visibility instead.
    ''' </summary>
    Private _acikMasalarListesi As List(Of AcikMasaBilgi)

    ''' <summary>
    ''' Switching tabs starts a listing for the newly selected page, or marks one to follow when a
    ''' listing is running, unless edits are not saved yet, and then updates the tab icons and the
    ''' search box.
    ''' </summary>
    Private Sub MASALARTAB_SelectedIndexChanged(sender As Object, e As TabPageChangedEventArgs) Handles masalarTabControl.SelectedPageChanged
        If _kayitYapildi AndAlso Not WB.IsBusy Then
            YenidenListele()
        ElseIf _kayitYapildi Then
            _yenidenListeleBekliyor = True
        End If
        BolumResminiDegis()
    End Sub

    ''' <summary>
    ''' Toggles quick-action mode: Crimson is normal and MediumSeaGreen is quick actions.
    ''' MasaClicked and HızliIslemlerr read the colour, so any other colour leaves the mode
    ''' unchanged.
    ''' </summary>
    Private Sub ADISYON_Click(sender As Object, e As EventArgs) Handles ADISYON_X.Click
        Select Case ADISYON_X.BackColor
            Case Color.Crimson
                ADISYON_X.BackColor = Color.MediumSeaGreen
            Case Color.MediumSeaGreen
                ADISYON_X.BackColor = Color.Crimson
        End Select
    End Sub

    ''' <summary>
    ''' After the handover dialog, a listing is started so that the buttons show the new waiters.
    ''' </summary>
    Private Sub GARSON_DEVIR_Click(sender As Object, e As EventArgs) Handles GARSON_DEVIR.Click
        Using GarsonDevirFrm
            GarsonDevirFrm.ShowDialog()
        End Using
        Call YenidenListele()
    End Sub

    ''' <summary>
    ''' Every minute the clock text is refreshed and expired timed products are checked.
    ''' </summary>
    Private Sub TimerSaat_Tick(sender As Object, e As EventArgs) Handles TimerSaat.Tick
        SetDateTimeValue()
        SureliUrunKotrol()
    End Sub

    ''' <summary>
    ''' Shared, so that only one expiry dialog can be open at a time, even if ticks, clicks or
    ''' several form instances overlap. It is cleared in Finally so that a failing dialog cannot
    ''' block future warnings.
    ''' </summary>
    Private Shared _sureliUyariAcik As Boolean = False

    ''' <summary>
    ''' Runs only when SureliTakip is on and no warning is already open. Each expired item adds one
    ''' HTML line: the table name when the table is asked by name, otherwise the account. The dialog
    ''' is shown only when at least one item came back.
    ''' </summary>
    Private Sub SureliUrunKotrol()
        If Not Sabitler.SureliTakip Then Return
        If _sureliUyariAcik Then Return
        Dim liste As List(Of SureliTakipDto) = DataDapper.GetList(Of SureliTakipDto)("EXEC SURESI_DOLAN_SAATLIK_URUNMLER @LOKASYON=" & LokasyonGiris)
        If liste Is Nothing Then Return

        If liste.Count > 0 Then
            Dim msj As New StringBuilder()
            For Each u In liste
                Dim m As String = String.Empty
                If u.MasaAdiSorulur Then
                    m &= "<size =24> " & u.Masa & " </size>"
                Else
                    m = String.Concat("<size =20>", u.Cari, "</size>")
                End If
                msj.AppendLine(m)
                msj.AppendLine("<br>")
            Next
            _sureliUyariAcik = True
            Try
                Using frm As New BilgilendirFrm()
                    frm.baslikLabel.Text = Sabitler.Dil.Cevir("SURESI_DOLANLAR")
                    frm.metinLabel.Text = msj.ToString
                    frm.ShowDialog()
                End Using
            Finally
                _sureliUyariAcik = False
            End Try
        End If
    End Sub

    Private Sub TARIH_SAAT_Click(sender As Object, e As EventArgs) Handles TARIH_SAAT.Click
        SureliUrunKotrol()
    End Sub

    ''' <summary>
    ''' TARIH_SAAT has AllowHtmlString enabled, so the size tags render the date small above a
    ''' larger time.
    ''' </summary>
    Private Sub SetDateTimeValue()
        TARIH_SAAT.Text = "<size=9>" + DateTime.Now.ToShortDateString + "</size><br><size=16>" + DateTime.Now.ToShortTimeString + "</size>"
    End Sub

    ''' <summary>
    ''' A zero or unreadable total is shown as a blank label instead of "0".
    ''' </summary>
    Private Sub TUTARR_TextChanged(sender As Object, e As EventArgs) Handles TUTARR.TextChanged
        If CDec_(TUTARR.Text, 0) = 0 Then TUTARR.Text = String.Empty
    End Sub

    ''' <summary>
    ''' Layout is suspended while a resize is in progress and resumed in OnResizeEnd, so the many
    ''' table controls are laid out once at the end.
    ''' </summary>
    Protected Overrides Sub OnResizeBegin(ByVal e As EventArgs)
        Me.SuspendLayout()
        MyBase.OnResizeBegin(e)
    End Sub

    Protected Overrides Sub OnResizeEnd(ByVal e As EventArgs)
        Me.ResumeLayout()
        MyBase.OnResizeEnd(e)
    End Sub


    ''' <summary>
    ''' _kapaniyor is set first, so a worker finishing during shutdown is ignored and SetTimerStatus
    ''' cannot restart timers. The worker is asked to cancel, the on-screen keyboard is closed, and
    ''' quick-action mode is reset. On Error Resume Next keeps any failure here from blocking the
    ''' close.
    ''' </summary>
    Private Sub MasalarFrm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        _kapaniyor = True
        SetTimerStatus(False)
        Application.DoEvents()
        WB.CancelAsync()
        Application.DoEvents()
        Call KlavyeYerlestir.ProgramKapat("osk")
        _aranan = String.Empty
        ADISYON_X.BackColor = Color.Crimson
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Moves focus from the exit label to the total label as soon as the exit label receives it.
    ''' </summary>
    Private Sub CIKIS_Enter(sender As Object, e As EventArgs) Handles CIKIS.Enter
        TUTARR.Focus()
    End Sub

    ''' <summary>
    ''' Only the selected tab shows the area icon. The search box is enabled and wired to
    ''' TextChanged only on the first tab, and disabled and unwired elsewhere, so typing on other
    ''' tabs starts no search.
    ''' </summary>
    Private Sub BolumResminiDegis()
        Try
            For Each Gelensuankitabpage As XtraTabPage In masalarTabControl.TabPages
                If Not IsNothing(masalarTabControl.SelectedTabPage) Then
                    If Gelensuankitabpage.Name <> masalarTabControl.SelectedTabPage.Name Then
                        Gelensuankitabpage.Image = Nothing
                    Else
                        Me.masalarTabControl.SelectedTabPage.Image = PosResimleri.BolumMavi
                    End If
                End If
            Next
            If Yetki.AcikMasalariGorur Then
                If masalarTabControl.SelectedTabPageIndex = 0 Then
                    txtArama.Text = String.Empty
                    txtArama.Enabled = True
                    txtArama.Focus()
                    AddHandler txtArama.TextChanged, AddressOf TxtArama_TextChanged
                Else
                    txtArama.Enabled = False
                    RemoveHandler txtArama.TextChanged, AddressOf TxtArama_TextChanged
                End If
            End If
        Catch ex As Exception
            GetLog(Me.GetType.Name).WriteError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Each time the form is activated, for example after a modal sale screen closes, the search
    ''' text is cleared so that the occupied list is not left filtered.
    ''' </summary>
    Private Sub MasalarFrm_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        txtArama.Text = String.Empty
        If masalarTabControl.SelectedTabPageIndex = 0 Then
            txtArama.Enabled = True
            txtArama.Focus()
        Else
            txtArama.Enabled = False
        End If
    End Sub

    Private _klavyeButonuEklendi As Boolean = False

    ''' <summary>
    ''' Places a keyboard button inside the right edge of the search box, 42 pixels from its end.
    ''' The picture is loaded from the resim folder under the startup path.
    ''' </summary>
    Private Sub KlavyeButonuYetlerstir()
        If _klavyeButonuEklendi Then Return
        _klavyeButonuEklendi = True
        Dim masalarKlavyeButton As New Button With {.Height = 28, .Width = 40, .Image = Image.FromFile(Application.StartupPath & "\resim\keyboard.png"), .ImageAlign = Drawing.ContentAlignment.MiddleCenter, .Tag = 0}
        With masalarKlavyeButton
            .Location = New System.Drawing.Point(txtArama.Width - 42, 1)
            .Margin = New System.Windows.Forms.Padding(1, 1, 1, 2)
            .FlatStyle = FlatStyle.Flat
            .BackColor = Color.White
            .ForeColor = Color.White
            .TabStop = False
            txtArama.Controls.Add(masalarKlavyeButton)
            AddHandler .Click, AddressOf MasalarKlavyeClick
            .BringToFront()
        End With
    End Sub

    ''' <summary>
    ''' Starts the on-screen keyboard with this form's name in its arguments, then gives the focus
    ''' back to the search box.
    ''' </summary>
    Private Sub MasalarKlavyeClick(sender As Object, e As EventArgs)
        KlavyeButon.LaunchOnScreenKeyboard("false 7 " & Me.Name)
        txtArama.Focus()
    End Sub

    ''' <summary>
    ''' A right-click on the guest count label is the way to open the layout menu. It opens near the
    ''' right screen edge at the click's vertical position.
    ''' </summary>
    Private Sub KISI_MouseClick(sender As Object, e As MouseEventArgs) Handles KISI.MouseClick
        If e.Button = MouseButtons.Right Then
            SAG_MENU.Show(New Point(ScreenW - 100, e.Y), ToolStripDropDownDirection.Left)
        End If
    End Sub

    Private Sub BtnPaketServis_Click(sender As Object, e As EventArgs) Handles BtnPaketServis.Click
        PaketServisFrm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Applies the grid layout of BolumuDiz to every area page. BolumuDiz returns early for the
    ''' first tab, so it is safely skipped.
    ''' </summary>
    Private Sub Otomatikdiz()
        Try
            masalarTabControl.SuspendLayout()
            For Each Gelensuankitabpage As XtraTabPage In masalarTabControl.TabPages
                BolumuDiz(Gelensuankitabpage)
            Next
        Catch ex As Exception
            GetLog("MasalarFrm / Otomatikdiz").WriteError(ex)
        Finally
            masalarTabControl.ResumeLayout()
        End Try
    End Sub

    ''' <summary>
    ''' Applies the grid layout to the selected page only.
    ''' </summary>
    Private Sub BU_BOLUMU_OTOMATIK_OLUSTUR_Click(sender As Object, e As EventArgs) Handles BU_BOLUMU_OTOMATIK_OLUSTUR.Click
        Dim b As XtraTabPage = masalarTabControl.SelectedTabPage
        BolumuDiz(b)
    End Sub

    ''' <summary>
    ''' Stores the extra font size for table names in the app settings and reads it back. A missing
    ''' or zero value becomes 1. The form is closed so that the next open builds its buttons with
    ''' the new size.
    ''' </summary>
    Private Sub MASA_ADI_FONTUNU_BUYULTMenuItem_Click(sender As Object, e As EventArgs) Handles MASA_ADI_FONTUNU_BUYULT.Click
        Dim inputstr As String = InputBox(Dil.Cevir("KAC_BIRIM_BUYULTULECEK"), sender.ToString())
        APPSETTING_GUNCELLE("MASA_ADI_FONTUNU", inputstr, True)
        If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("MASA_ADI_FONTUNU")) Then MasaAdiFonutuEkBuyukluk = Conv.CInt_(System.Configuration.ConfigurationManager.AppSettings("MASA_ADI_FONTUNU"), 0)
        If MasaAdiFonutuEkBuyukluk = 0 Then MasaAdiFonutuEkBuyukluk = 1
        Me.Close()
        MyBase.Dispose()
    End Sub

End Class
