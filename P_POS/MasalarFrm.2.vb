' Builds a form of masaBtn controls: one tab page for each key in MasaListesi.Liste, plus a first
' page (index 0, ACIKMASALAR) that holds a fixed grid of reusable buttons copied from the occupied
' ones. On load, Yetki flags decide which side buttons and DOLU_BOS_PANEL rows appear, the first
' load builds the pages through Olustur, and Listele then fetches occupancy synchronously. Later
' refreshes go through YenidenListele, the WB background worker and Completed, which sends index 0
' to MasalariYenile and other pages to BolumuYenile; the MasaControl and TimerSaat timers stay off
' while a fetch runs. A click passes the checks in MasaClicked and then either closes the form
' with MasaSecilen set, opens FormHizliIslemler, or opens Pos_ekrani. An edit mode adds text boxes
' and drag handlers to the buttons, and DataKaydet or KaydetYerlesim persist the changes and close
' the form.
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab
Imports Utility
Imports Extensions

Public Class MasalarFrm

    ''' <summary>
    ''' True until the first Load has built the pages; DataKaydet sets it back to True. While it is
    ''' False, a later Load skips handler wiring, permission setup and Olustur, and only calls
    ''' Listele, so buttons are not created twice on a reused form instance.
    ''' </summary>
    Private _masalarYenimiAcildi As Boolean = True
    ''' <summary>
    ''' Result the caller reads after the form closes. Nothing means no selection (exit, rejected
    ''' click or failed check), a masaBtn whose Ad is "BOSALT" comes from BosaltClick, and anything
    ''' else is a clone of the clicked button made in MasaClicked.
    ''' </summary>
    Public MasaSecilen As masaBtn = Nothing
    ''' <summary>
    ''' Typed-character buffer filled by MasalarFrm_KeyPress. On Enter, Me_KeyDown passes it through
    ''' Util.TrimRakam to MasaAra and then empties it; Backspace empties the whole buffer rather
    ''' than removing one character.
    ''' </summary>
    Private _aranan As String = String.Empty
    ''' <summary>
    ''' Set by the caller before the form is shown. SATIS_EKRANINDAN_GELDI hides GARSON_DEVIR and
    ''' ADISYON_X, shows BOSALT, and makes a successful click close the form instead of opening
    ''' Pos_ekrani.
    ''' </summary>
    Public FormaNerdenGeldi As FormNerdengeldi = FormNerdengeldi.MASALAR_EKRANINDAN_GELDI
    ''' <summary>
    ''' Mouse position inside the button at the moment the left button went down, stored by
    ''' _MouseDown. _MouseMove subtracts it so the grabbed point stays under the cursor while
    ''' dragging.
    ''' </summary>
    Private _tempPointX As Integer = 0
    Private _tempPointY As Integer = 0
    ''' <summary>
    ''' Becomes False after any structural edit or on entering edit mode, and DataKaydet sets it
    ''' back to True. While it is False, changing tabs starts no refresh and DuzenlemeModunaGecClick
    ''' refuses to run again.
    ''' </summary>
    Private _kayitYapildi As Boolean = True
    ''' <summary>
    ''' Re-entrancy guard for AcikMaslardaAra: it is cleared while a search runs and restored in its
    ''' Finally block.
    ''' </summary>
    Private _aramaBitti As Boolean = True
    ''' <summary>
    ''' Full list of occupied-button clones, kept only when there are more of them than
    ''' panelDoluMasalar has slots; otherwise it is an empty list. The search filters this list when
    ''' the grid cannot show everything.
    ''' </summary>
    Private _acikMasalarListesi As List(Of masaBtn)
    Public Enum FormNerdengeldi
        SATIS_EKRANINDAN_GELDI
        MASALAR_EKRANINDAN_GELDI
    End Enum
    ''' <summary>
    ''' Last value read from POS_MASA_KOTROL_SON_ID by MasaControl_Tick. Zero means nothing has been
    ''' read yet, so the next tick refreshes unconditionally.
    ''' </summary>
    Private _sonId As Decimal = 0
    ''' <summary>
    ''' DOLU_BOS_PANEL rows 3, 4, 5, 6 and 7 carry GARSON_DEVIR, ADISYON_X, BOSALT, TUTARR and
    ''' BtnPaketServis; a row height of 0 collapses a hidden button's space and 70 shows it. The
    ''' timers are started before the build, so MasaControl_Tick can fire once the form's message
    ''' loop runs.
    ''' </summary>
    Private Sub MeLoad(sender As Object, e As EventArgs) Handles _
        MyBase.Load
        Try
            CallerManeger.GetInstance.Refresh()
            ' The first page is the ACIKMASALAR grid, shown only to users allowed to see occupied
            ' buttons.
            masalarTabControl.TabPages(0).PageVisible = Yetki.AcikMasalariGorur
            MasaSecilen = Nothing
            SetTimerStatus(True)
            SetDateTimeValue()

            ' Row 6 holds TUTARR. This setting can be overridden further down when
            ' TahsilatYapabilirApp is False, which collapses the row regardless of
            ' MasadaTutarGozuksun.
            If Not Yetki.MasadaTutarGozuksun Then
                DOLU_BOS_PANEL.RowStyles(6).Height = 0
                TUTARR.Visible = False
            Else
                TUTARR.Visible = True
                DOLU_BOS_PANEL.RowStyles(6).Height = 70
            End If

            ' When opened from the sales screen, a click only returns a selection, so the handover
            ' and quick-operation buttons collapse and BOSALT (return an emptied selection) takes
            ' row 5.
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
                ' On the normal screen GARSON_DEVIR appears only with MasaGarsonunuDegisriteBilir;
                ' BOSALT is always hidden here.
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

            ' The tab control is hidden and CIKIS disabled while the pages are built and the first
            ' fetch runs, so no click can reach half-built pages; both come back after Listele.
            masalarTabControl.Visible = False
            CIKIS.Enabled = False

            ' Runs only on the first Load of this instance, or after DataKaydet has reset the
            ' flag.
            If _masalarYenimiAcildi Then
                ' Attached with AddHandler rather than Handles, so BolumResminiDegis can detach it
                ' when a page other than index 0 is selected.
                AddHandler txtArama.TextChanged, AddressOf TxtArama_TextChanged
                masalarTabControl.TabPages(0).BackColor = SystemColors.Control
                masalarTabControl.TabPages(0).Image = My.Resources.bolumMavi
                _masalarYenimiAcildi = False

                ' Adding pages or buttons needs MasaBolumEkleme on top of MasaDozenleme, while
                ' automatic layout, layout saving and edit mode need only MasaDozenleme.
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

                Dil.Change(Me, New ArrayList From {SAG_MENU})

                ' A non-empty TempAcikMasalar replaces the caption of the first page.
                If TempAcikMasalar.ToString.ExNotEmpty Then
                    ACIKMASALAR.Text = TempAcikMasalar
                End If
                masalarTabControl.Enabled = True
                ' Olustur must run before Listele, because every refresh walks the buttons already
                ' placed on the pages and the ACIKMASALAR grid that Olustur creates.
                Olustur()
            End If
            ' Runs the fetch synchronously on the UI thread, so the buttons show their occupancy
            ' before the form becomes visible.
            Listele()
            If Not TahsilatYapabilirApp Then
                TUTARR.Visible = False
                DOLU_BOS_PANEL.RowStyles(6).Height = 0
            End If

            masalarTabControl.Visible = True
            CIKIS.Enabled = True
            ' Keyboard focus goes to the search box only when the ACIKMASALAR page is selected,
            ' since the search works only there.
            If masalarTabControl.SelectedTabPageIndex = 0 Then
                txtArama.Focus()
            End If

            ' The exit handlers are attached first, so a missing keyboard.png, which makes
            ' FromFile throw, does not leave them detached.
            Call CloseHandleEkleCikar(True)
            ' Adds the keyboard button inside txtArama only once, even when Load runs again.
            KlavyeButonuYetlerstir()
        Catch ex As Exception
            GetLog(Me.GetType.Name).WriteError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Each MasaListesi.Liste entry becomes a tab page whose panel holds fresh masaBtn copies of
    ''' the stored items, placed and sized from Location X, Y, W and H and marked as not occupied.
    ''' The total across all pages sets how many reusable buttons OtomatikdizAciklar creates for the
    ''' first page. Example: three pages of 20 items give toplamMasa 60, which that method caps at
    ''' 54 when ScreenW is 1366 or less.
    ''' </summary>
    Private Sub Olustur()
        Try
            Dim toplamMasa As Integer
            For Each key In MasaListesi.Liste
                Dim tabPage As XtraTabPage = CreateTabPage(key.Key)
                tabPage.BringToFront()
                masalarTabControl.TabPages.Add(tabPage)

                Dim masalar = New List(Of masaBtn)

                For Each a In key.Value
                    Dim savedMasa As New masaBtn
                    savedMasa.SetId(a.Id)
                    savedMasa.UstId = a.UstId
                    savedMasa.Ad = a.Ad
                    savedMasa.UstAd = a.UstAd
                    savedMasa.KisiSayisi = a.KisiSayisi
                    savedMasa.MasaKartNo = a.MasaKartNo
                    savedMasa.Name = a.Name
                    savedMasa.Location = New Point(a.Location.X, a.Location.Y)
                    savedMasa.Height = a.Location.H
                    savedMasa.Width = a.Location.W
                    ' Both flags start False; only a refresh from DoluMasalar marks a button
                    ' occupied.
                    savedMasa.DoluMasa = False
                    savedMasa.Dolu = False
                    savedMasa.EkranCiktisi()
                    ' Every page button routes clicks through MasaClickEvent into MasaClicked.
                    AddHandler savedMasa.ClickEvent, AddressOf MasaClickEvent
                    masalar.Add(savedMasa)
                    toplamMasa += 1
                Next


                ' All buttons of a page are added in one AddRange call rather than one by one.
                AddMasaToTabPage(tabPage, masalar)

            Next
            OtomatikdizAciklar(toplamMasa)
        Catch ex As Exception
            GetLog(Me.GetType.Name).WriteError(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Both overloads need the page Tag to be a TagValue whose Paneli was set by
    ''' CreateTabPagePanel; the buttons live on that panel, not on the page itself.
    ''' </summary>
    Private Sub AddMasaToTabPage(ByVal tabPage As DevExpress.XtraTab.XtraTabPage, ByVal masalar As List(Of masaBtn))
        TryCast(tabPage.Tag, TagValue).Paneli.Controls.AddRange(masalar.ToArray)
    End Sub
    Private Sub AddMasaToTabPage(ByVal tabPage As DevExpress.XtraTab.XtraTabPage, ByVal masaa As masaBtn)
        TryCast(tabPage.Tag, TagValue).Paneli.Controls.Add(masaa)
    End Sub
    ''' <summary>
    ''' The page is named "B-" plus the key (key 5 gives "B-5"), and its Tag keeps the key as Id so
    ''' DataKaydet can write it back. The panel is created last because CreateTabPagePanel stores it
    ''' in that Tag.
    ''' </summary>
    Private Function CreateTabPage(ByVal item As KeyValuePair(Of Long, String)) As DevExpress.XtraTab.XtraTabPage
        Dim bolumTabPage As DevExpress.XtraTab.XtraTabPage = New DevExpress.XtraTab.XtraTabPage() With {.Text = item.Value, .Name = "B-" & item.Key}
        bolumTabPage.Tag = New TagValue() With {.Id = item.Key}
        bolumTabPage.AllowDrop = True
        bolumTabPage.AutoScroll = True
        bolumTabPage.BackColor = Color.White
        CreateTabPagePanel(bolumTabPage)
        Return bolumTabPage
    End Function
    ''' <summary>
    ''' The background image file comes from the page text with spaces removed, lowercased and
    ''' passed through Turkcelestir, with ".jpg" appended, in Application.StartupPath. It is loaded
    ''' only if that file exists. The panel docks Fill, so button positions are relative to it.
    ''' </summary>
    Private Sub CreateTabPagePanel(ByVal bolumTabpage As DevExpress.XtraTab.XtraTabPage)
        Dim bolumPanel As Panel = New Panel() With {.Margin = New Padding(0, 0, 0, 0), .Dock = DockStyle.Fill}
        Dim img As String = IO.Path.Combine(Application.StartupPath,
                                            Turkcelestir(bolumTabpage.Text.Replace(" ", "").ToString.ToLower) & ".jpg")
        If IO.File.Exists(img) Then
            bolumPanel.BackgroundImageLayout = ImageLayout.Stretch
            bolumPanel.BackgroundImage = Image.FromFile(img)
        End If
        TryCast(bolumTabpage.Tag, TagValue).Paneli = bolumPanel
        bolumTabpage.Controls.Add(bolumPanel)
    End Sub
    Private Sub txtArama_KeyDown(sender As Object, e As KeyEventArgs) Handles _
           txtArama.KeyDown
        ' Enter sets the guard to True and searches again, even if TextChanged has just run the
        ' same search.
        If e.KeyCode = Keys.Return Then
            _aramaBitti = True
            AcikMaslardaAra()
        End If
    End Sub
    Private Sub TxtArama_TextChanged(sender As Object, e As EventArgs)

        AcikMaslardaAra()
    End Sub
    Private Sub AcikMaslardaAra()
        'REM 07-04-2023
        'LİSTEDEN ARAMA YAPILIYOR

        If Yetki.AcikMasalariGorur AndAlso _aramaBitti Then
            ' Two strategies are used. If the full occupied list is larger than the grid, matches
            ' are collected from _acikMasalarListesi, the loop stops once they fill the grid, and
            ' the grid is redrawn without replacing the stored list. Otherwise every occupied
            ' button is already on the grid and is simply shown or hidden. Example: 54 slots, 70
            ' stored clones and the text "1" collect matches until 54 are found.
            Try
                _aramaBitti = False
                If txtArama.Text.ExNotEmpty Then
                    ' The criterion is trimmed and upper-cased; how a button matches it is decided
                    ' by masaBtn.Containss.
                    Dim aramaKriter As String = txtArama.Text.Trim.ToUpper
                    If _acikMasalarListesi.Count > panelDoluMasalar.Controls.Count Then
                        Dim result = New List(Of masaBtn)

                        For Each m As masaBtn In _acikMasalarListesi

                            If m.Containss(aramaKriter) Then
                                result.Add(m)
                            End If
                            If result.Count = panelDoluMasalar.Controls.Count Then
                                Exit For
                            End If
                        Next

                        AcimMasalariEkranaYerlestir(result, True)
                    Else
                        For Each k As masaBtn In panelDoluMasalar.Controls

                            ' Only buttons marked DoluMasa are toggled; empty slots hidden by
                            ' AcimMasalariEkranaYerlestir stay hidden.
                            If k.DoluMasa Then
                                If k.Containss(aramaKriter) Then
                                    k.Visible = True
                                Else : k.Visible = False
                                End If
                            End If
                        Next
                    End If

                Else
                    ' An empty search box restores the full view through a normal background
                    ' refresh.
                    YenidenListele()
                End If
            Catch ex As Exception
                GetLog(Me.GetType.Name).WriteError(ex)
            Finally
                ' Reset in Finally so one failed search does not block every later one. Errors in
                ' this block are logged.
                _aramaBitti = True

            End Try
        End If
    End Sub
    ''' <summary>
    ''' The controls in panelDoluMasalar are reused: the i-th control receives a copy of the i-th
    ''' list entry through Clone, is marked DoluMasa and redrawn, and every control past the list
    ''' length is hidden. Example: 54 slots and 10 entries fill 10 and hide 44. On a refresh
    ''' (aramadandimi False) the full list is kept only when it overflows the grid, which is how
    ''' AcikMaslardaAra chooses its strategy.
    ''' </summary>
    Private Sub AcimMasalariEkranaYerlestir(acikMasalar As List(Of masaBtn), Optional aramadandimi As Boolean = False)
        If Not aramadandimi Then
            Dim result As List(Of masaBtn) = acikMasalar
            If result.Count > panelDoluMasalar.Controls.Count Then
                _acikMasalarListesi = result
            Else
                _acikMasalarListesi = New List(Of masaBtn)
            End If
        End If

        If Yetki.AcikMasalariGorur Then
            Try
                ' Layout is suspended while many buttons change and is resumed in Finally, even if
                ' a copy throws.
                panelDoluMasalar.SuspendLayout()
                Dim i As Integer = 0
                For Each masa As masaBtn In panelDoluMasalar.Controls
                    If i < acikMasalar.Count Then
                        acikMasalar(i).Clone(masa)
                        masa.DoluMasa = True
                        masa.EkranCiktisi()

                        If Not masa.Visible Then
                            masa.Visible = True
                        End If
                        ' DoEvents lets each filled button paint as soon as it is filled, instead
                        ' of all at once at the end.
                        Application.DoEvents()
                    Else
                        masa.Visible = False
                    End If
                    i += 1
                Next
                Application.DoEvents()
            Catch ex As Exception
                GetLog(Me.GetType.Name).WriteError(ex)
            Finally
                panelDoluMasalar.ResumeLayout()
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Returns the button panel that CreateTabPagePanel stored in the page's TagValue.
    ''' </summary>
    Private Function GetPanel(ByVal tabpage As XtraTabPage) As Panel
        Return TryCast(tabpage.Tag, TagValue).Paneli
    End Function
    ''' <summary>
    ''' Refresh used when the ACIKMASALAR page is selected. Every other page is walked: each button
    ''' found in masalar.Liste by GetId takes the occupancy data, and the rest are emptied with
    ''' BosaltBolumMasasi. Reservation tooltips and colours are then applied and every button is
    ''' redrawn. Clones of the occupied buttons are collected for the first-page grid, because the
    ''' page buttons cannot sit on two panels at once.
    ''' </summary>
    Private Sub MasalariYenile(masalar As DoluMasalar)
        Try
            masalarTabControl.SuspendLayout()
            Dim acikmasalar As List(Of masaBtn) = New List(Of masaBtn)
            For Each dt As XtraTabPage In masalarTabControl.TabPages
                ' Pages are told apart by Name, so the grid page is never treated as a page of
                ' buttons.
                If Not dt.Name = ACIKMASALAR.Name Then
                    For Each m As masaBtn In GetPanel(dt).Controls
                        If masalar.Liste.ContainsKey(m.GetId) Then
                            Dim masa As DoluMasa = masalar.Liste(m.GetId)
                            m.GarsonId = masa.GarsonId
                            m.Ad = masa.Ad
                            ' A count above 1 is copied; exactly 1 leaves AktifKisiSayisi as it
                            ' was; 0 or less sets 1. Example: 3 gives 3, 1 keeps the previous
                            ' value, 0 gives 1.
                            If masa.KisiSayisi > 0 Then
                                If masa.KisiSayisi > 1 Then m.AktifKisiSayisi = masa.KisiSayisi
                            Else
                                m.AktifKisiSayisi = 1
                            End If

                            m.GarsonAd = masa.GarsonAd
                            m.GunNo = masa.GunNo
                            m.Tutar = masa.Tutar
                            m.AdisyonYazildi = masa.AdisyonYazildi
                            ' A non-default account shows its CariAd as the note, otherwise the
                            ' stored note is used; AidatCari is then put in front. Example:
                            ' AidatCari "X" and an empty note give "X" after the Trim.
                            If masa.CariId <> VarsayilanCari Then
                                m.Notu = masa.CariAd
                            Else
                                m.Notu = masa.Notu
                            End If

                            If masa.AidatCari.ExNotEmpty Then
                                m.Notu = (masa.AidatCari & " " & m.Notu).Trim
                            End If

                            m.SonUrunGidis = masa.SonGiris
                            m.Saat = masa.Saat
                            m.MarslanmamisUrunSayisi = masa.MasrliUrunSayisi
                            m.Dolu = True
                            ' Grid clones are made only for users who can see the first page, so
                            ' the list stays empty for everyone else.
                            If Yetki.AcikMasalariGorur Then
                                Dim yeniMasa As New masaBtn
                                m.Clone(yeniMasa)
                                yeniMasa.EkranCiktisi()
                                acikmasalar.Add(yeniMasa)
                            End If
                        Else
                            Call m.BosaltBolumMasasi()
                        End If
                        ' The reservation check runs for occupied and empty buttons alike; an
                        ' unreserved button only loses its tooltip, and its colour is left to
                        ' EkranCiktisi.
                        If masalar.RezerveMasalar.Contains(m.GetId) Then
                            m.Toltip = masalar.RezerveMasalar(m.GetId).ToString
                            m.Renk = MasaRenkRezervasyon
                        Else
                            m.Toltip = String.Empty
                        End If
                        m.EkranCiktisi()
                    Next
                End If
            Next

            ' Passed without aramadandimi, so this call also decides whether _acikMasalarListesi
            ' keeps the full list.
            Call AcimMasalariEkranaYerlestir(acikmasalar)

            ' Timers come back on only after a successful refresh; YenidenListele turned them off
            ' before the fetch.
            SetTimerStatus(True)

        Catch ex As Exception
            GetLog(Me.GetType.Name).WriteError(ex)
        Finally
            masalarTabControl.ResumeLayout()
        End Try
    End Sub
    ''' <summary>
    ''' Same per-button update as MasalariYenile, restricted to the page at masalar.TabpageIndex and
    ''' without building grid clones. The index was captured when the fetch started, so the page
    ''' refreshed is the one that was selected then.
    ''' </summary>
    Private Sub BolumuYenile(masalar As DoluMasalar)
        Try
            ' SelectedTabPageIndex is -1 when no page is selected; nothing is updated in that
            ' case.
            If masalar.TabpageIndex < 0 Then
                Exit Sub
            End If
            masalarTabControl.SuspendLayout()

            For Each m As masaBtn In GetPanel(masalarTabControl.TabPages(masalar.TabpageIndex)).Controls
                If masalar.Liste.ContainsKey(m.GetId) Then
                    Dim masa As DoluMasa = masalar.Liste(m.GetId)
                    m.GarsonId = masa.GarsonId
                    m.Ad = masa.Ad
                    If masa.KisiSayisi > 0 Then
                        If masa.KisiSayisi > 1 Then m.AktifKisiSayisi = masa.KisiSayisi
                    Else
                        m.AktifKisiSayisi = 1
                    End If
                    m.GarsonAd = masa.GarsonAd
                    m.GunNo = masa.GunNo
                    m.Tutar = masa.Tutar
                    m.AdisyonYazildi = masa.AdisyonYazildi
                    If masa.CariId <> VarsayilanCari Then
                        m.Notu = masa.CariAd
                    Else
                        m.Notu = masa.Notu
                    End If
                    If masa.AidatCari.ExNotEmpty Then
                        m.Notu = (masa.AidatCari & " " & m.Notu).Trim
                    End If

                    m.SonUrunGidis = masa.SonGiris
                    m.Saat = masa.Saat
                    m.MarslanmamisUrunSayisi = masa.MasrliUrunSayisi
                    m.Dolu = True

                Else
                    Call m.BosaltBolumMasasi()
                End If

                If masalar.RezerveMasalar.Contains(m.GetId) Then
                    m.Toltip = masalar.RezerveMasalar(m.GetId).ToString
                    m.Renk = MasaRenkRezervasyon
                Else
                    m.Toltip = String.Empty
                End If
                m.EkranCiktisi()
            Next

            ' DoEvents lets the redrawn buttons paint before the timers restart.
            Application.DoEvents()
            SetTimerStatus(True)

        Catch ex As Exception
            GetLog(Me.GetType.Name).WriteError(ex)
        Finally
            masalarTabControl.ResumeLayout()
        End Try
    End Sub
    ''' <summary>
    ''' Creates the fixed pool of hidden, empty buttons on panelDoluMasalar that
    ''' AcimMasalariEkranaYerlestir later fills. The grid is 9 by 6 when ScreenW is 1366 or less and
    ''' 10 by 6 otherwise, and the count is capped at the grid size. If fewer buttons exist overall,
    ''' only that many slots are made.
    ''' </summary>
    Private Sub OtomatikdizAciklar(ByVal toplam As Integer)

        If Yetki.AcikMasalariGorur Then
            panelDoluMasalar.SuspendLayout()
            Try
                Dim columnn As Integer
                Dim row As Integer
                If ScreenW <= 1366 Then
                    If toplam > 54 Then toplam = 54
                    columnn = 9
                    row = 6
                Else
                    If toplam > 60 Then toplam = 60
                    columnn = 10
                    row = 6
                End If

                Dim masalarListesi As List(Of masaBtn) = New List(Of masaBtn)
                panelDoluMasalar.Visible = False
                ' Integer division leaves a remainder, which the last button of each row absorbs.
                ' Example: a width of 1005 over 9 columns gives 111, and the ninth button gets
                ' 1005 - 999 + 111 - 1 = 116.
                Dim mWidth As Integer = panelDoluMasalar.Width \ columnn
                Dim mHeight As Integer = panelDoluMasalar.Height \ row
                For i As Integer = 1 To toplam
                    ' Zero margin and padding keep the summed widths equal to the panel width.
                    Dim masa = New masaBtn() With {.Margin = New Padding(0, 0, 0, 0), .Padding = New Padding(0, 0, 0, 0), .Visible = False, .Width = mWidth, .Height = mHeight}
                    AddHandler masa.ClickEvent, AddressOf MasaClickEvent
                    masalarListesi.Add(masa)
                    ' True for every columnn-th button (the 9th, 18th and so on), which is the end
                    ' of each row.
                    If i Mod columnn = 0 Then
                        masa.Width = panelDoluMasalar.Width - (columnn * mWidth) + mWidth - 1
                    End If
                Next
                panelDoluMasalar.Controls.AddRange(masalarListesi.ToArray)
                panelDoluMasalar.Visible = True
                panelDoluMasalar.ResumeLayout()
            Catch ex As Exception
                GetLog(Me.GetType.Name).WriteError(ex)
            End Try

        End If
    End Sub
    ''' <summary>
    ''' Returns True when Yetki allows several users on one button. Otherwise the stored procedure
    ''' returns the owning user: 0 (no owner) or the current Kullanici lets the user in, and any
    ''' other value shows BASKA_GARSON_ACMIS and refuses. A failed query also refuses.
    ''' </summary>
    Private Function KullaniciMasayaGirebilirMi(ByVal masaId As Int64) As Boolean
        'REM 16-08-2022
        'RESTORANT ZATEN KONTROL YAPIYOR
        'BURADA SADECE KAFELER İÇİN OLAN KONTROL KALMIŞ
        Try
            If Yetki.MasayaBirdenFazlaGarsonSiparisi Then
                Return True
            End If

            Dim p As Int64 = DblLocal.GetLong("EXEC POS_MASA_KULLANINCININ_MI @MASA = " & masaId)
            If p = 0 OrElse p = Kullanici Then Return True
            Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "BASKA_GARSON_ACMIS", , False, 2000, , , , Mesajci.MesajKonumu.USTTE, , Nothing)
            Return False
        Catch ex As Exception
            GetLog(Me.GetType.Name).WriteError(ex)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Handles ClickEvent of every button, both on the pages and on the first-page grid.
    ''' </summary>
    Private Sub MasaClickEvent(sender As Object, e As EventArgs)
        MasaClicked(TryCast(sender, masaBtn))
    End Sub
    ''' <summary>
    ''' CIKIS and Escape are detached for the whole method, so the form cannot be closed while one
    ''' of its dialogs is open; Finally reattaches them. The steps are an optional name prompt, a
    ''' database connection check, a copy into MasaSecilen, id checks, KontrolMasaAcikVeBos and
    ''' KullaniciMasayaGirebilirMi. Each failing step resets MasaSecilen to Nothing before leaving,
    ''' so the caller never sees a half-checked selection.
    ''' </summary>
    Private Sub MasaClicked(tuslananMasa As masaBtn)

        'kullanıcının bu masaya girip girmediğini kontrol et

        'kulanıcının masaya ilk olara grimesini kontrol et
        Call CloseHandleEkleCikar(False)
        Try
            ' MediumSeaGreen marks the quick-operation mode toggled by ADISYON_Click; in that mode
            ' no name is asked for.
            If ADISYON_X.BackColor <> System.Drawing.Color.MediumSeaGreen Then

                ' MasaAdiSorulacakBolumler holds the parent ids (UstId) whose buttons ask for a
                ' name before opening.
                If MasaAdiSorulacakBolumler.Contains(tuslananMasa.UstId) Then
                    Using MasaAdi
                        ' The name box is prefilled only for an occupied button, so an empty one
                        ' always starts blank.
                        MasaAdi.AD.Text = If(tuslananMasa.Dolu, tuslananMasa.Ad, String.Empty)
                        MasaAdi.MasaId = tuslananMasa.GetId
                        MasaAdi.MasaDolumu = tuslananMasa.Dolu
                        MasaAdi.ShowDialog()
                        ' A non-empty name is applied to the clicked button before the Cancel
                        ' check, so it shows on the button even when the dialog is then cancelled.
                        If MasaAdi.AD.Text.ExNotEmpty Then
                            tuslananMasa.Ad = MasaAdi.AD.Text.Trim
                            tuslananMasa.EkranCiktisi()
                        End If
                        ' Exit Sub inside Using still disposes MasaAdi, and Finally still
                        ' reattaches the exit handlers.
                        If MasaAdi.DialogResult = DialogResult.Cancel Then Exit Sub

                    End Using
                End If
            End If

            ' A fresh instance is created first because Clone below copies into it.
            MasaSecilen = New masaBtn
            If Not DblLocal.HasConnetDatabase Then
                Msg.ShowMessage(Mesajci.MesajTuru.SQL_BALANTISORUNU, , , False, 2000, , , , Mesajci.MesajKonumu.USTTE, , Nothing)
                MasaSecilen = Nothing
                Exit Sub
            End If

            tuslananMasa.Clone(MasaSecilen)
            ' Id 0 belongs to a button not yet saved to the database (added by TopluMasaEkleClick,
            ' or by MasaEkleClick before the save), and such a button cannot be opened.
            If IsNothing(MasaSecilen) OrElse MasaSecilen.GetId = 0 Then
                MasaSecilen = Nothing
                Exit Sub
            End If

            If MasaSecilen.GetId() = 0 Then
                MasaSecilen = Nothing
                Exit Sub
            End If
            ' A True result from KontrolMasaAcikVeBos ends the click without a selection.
            If KontrolMasaAcikVeBos(MasaSecilen.GetId(), MasaSecilen.ToString) Then
                MasaSecilen = Nothing
                Exit Sub
            End If

            If Not KullaniciMasayaGirebilirMi(MasaSecilen.GetId) Then
                MasaSecilen = Nothing
                Exit Sub
            End If

            ' From the sales screen the timers stop and the form closes, and the caller takes
            ' MasaSecilen.
            If FormaNerdenGeldi = FormNerdengeldi.SATIS_EKRANINDAN_GELDI Then
                SetTimerStatus(False)
                Me.Close()
            Else

                ' Quick-operation mode works only while ADISYON_X is visible, which is never the
                ' case when the form is opened from the sales screen.
                If ADISYON_X.Visible AndAlso ADISYON_X.BackColor = Color.MediumSeaGreen Then
                    HızliIslemlerr()
                Else


                    ' An empty button skips the chair query and uses -1; for an occupied one
                    ' HangiSandalye decides, and -100 ends the click without a selection.
                    Dim sandalye = If(MasaSecilen.Dolu, HangiSandalye(MasaSecilen.GetId), -1)
                    If sandalye = -100 Then
                        MasaSecilen = Nothing
                        Exit Sub
                    End If
                    ' Pos_ekrani is modal. When it closes, Listele refreshes synchronously with a
                    ' new DoluMasalar so the buttons reflect whatever changed there.
                    Pos_ekrani.Yeni(MasaSecilen, 0, 0, sandalye)
                    Pos_ekrani.ShowDialog()
                    Listele(New DoluMasalar)
                    ' In restaurant mode with MasaCikisindeSifreEkraniniAc, a password is needed
                    ' to stay; any result other than OK closes this form and AnaFrm.
                    If IsRestorant AndAlso Yetki.MasaCikisindeSifreEkraniniAc Then
                        Using s As New SifreGirisFrm(True)
                            s.ShowDialog()
                            If Not s.DialogResult = DialogResult.OK Then
                                Me.Close()
                                AnaFrm.Close()
                            End If
                        End Using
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
    ''' Returns -1 unless the stored procedure lists more than one row; then the MasaSandalyeleri
    ''' dialog lets the user choose and its Sandalye is returned. Its caption reads MasaSecilen, so
    ''' it must be called only after MasaClicked has set that field.
    ''' </summary>
    Private Function HangiSandalye(ByVal masaId As Int64) As Integer
        Dim toReturn As Integer = -1
        Using dt = DblLocal.GetDataTable("EXEC POS_MASADAKI_SANDALYELER @MASA=" & masaId.ToString)
            If dt.NotNothing AndAlso dt.Value.Rows.Count > 1 Then
                Using MasaSandalyeleri
                    MasaSandalyeleri.Baslik = MasaSecilen.UstAd & " / " & MasaSecilen.Ad & " " & Dil.Cevir("ICIN_AKTIF_SANDALYELER")
                    MasaSandalyeleri.Dt = dt.Value
                    MasaSandalyeleri.ShowDialog(Me)
                    toReturn = MasaSandalyeleri.Sandalye
                End Using
            End If
        End Using
        Return toReturn
    End Function
    ''' <summary>
    ''' Looks up the open POS_GECICI row (KAPANDI = 0) of the selected button. If one is found,
    ''' FormHizliIslemler opens for that row and a background refresh follows; if none is found,
    ''' MASA_BOS is shown. Finally always resets ADISYON_X to Crimson, so the quick-operation mode
    ''' lasts for one click only.
    ''' </summary>
    Private Sub HızliIslemlerr()

        Try

            Dim Id As Int64 = DblLocal.GetLong("SELECT TOP 1 ID FROM POS_GECICI WHERE (MASA = " & MasaSecilen.GetId() & ") And (KAPANDI = 0)")

            If Id > 0 Then

                ' In restaurant mode with MasaKapatmadaAcikMasaKotrolu set, a True result from
                ' KontrolMasaAcikVeDolu stops here before the dialog opens.
                If IsRestorant AndAlso MasaKapatmadaAcikMasaKotrolu Then
                    If KontrolMasaAcikVeDolu(MasaSecilen.GetId() _
                                      , MasaSecilen.ToString) Then
                        ADISYON_X.BackColor = Color.Crimson
                        Exit Sub
                    End If

                End If
                Using mFrm As New FormHizliIslemler With {.PosGecici = Id, .Masa = MasaSecilen}
                    mFrm.ShowDialog(Me)
                End Using
                YenidenListele()
            Else
                Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "MASA_BOS", , False, 2000, , , , Mesajci.MesajKonumu.USTTE, , Nothing)
            End If
        Catch ex As Exception
            GetLog(Me.GetType.Name).WriteError(ex)
        Finally
            ADISYON_X.BackColor = Color.Crimson
        End Try

    End Sub
    Private Sub BolumEkleClick(sender As Object, e As EventArgs) Handles _
        BOLUM_EKLE.Click

        Try
            ' The page is named from the page count plus one (four pages give "B-5") and gets Id 0
            ' in its Tag, which DataKaydet sends as the id of a new record. Clearing _kayitYapildi
            ' stops tab-change refreshes until the changes are saved.
            Dim bolumText As String = InputBox(Dil.Cevir("BOLUM_ADINI_GIRINIZ"), sender.ToString)
            If Not String.IsNullOrWhiteSpace(bolumText) Then
                Dim bolumTabPage As DevExpress.XtraTab.XtraTabPage = New DevExpress.XtraTab.XtraTabPage() With {.Text = bolumText, .Name = "B-" & masalarTabControl.TabPages.Count + 1}
                bolumTabPage.Tag = New TagValue() With {.Id = 0}
                masalarTabControl.TabPages.Add(bolumTabPage)
                CreateTabPagePanel(bolumTabPage)
                _kayitYapildi = False
            End If

        Catch ex As Exception
            GetLog(Me.GetType.Name).WriteError(ex)
        End Try

    End Sub
    Private Sub MasaEkleClick(sender As Object, e As EventArgs) Handles _
            MASAEKLE.Click
        Try
            ' The button starts at 100 by 100 with KisiSayisi 4, in edit mode, with three text
            ' boxes: "A-" for the name, "K-" for the count and "S-" for "width,height". Each box
            ' writes back to its parent button. It is saved at once through TEKE_MASA_KAYDET and,
            ' only if that save reports no error, added to the selected page with the returned id
            ' and the name "M-" plus that id.
            Dim masaText As String = InputBox(Dil.Cevir("MASA_ADINI_GIRINIZ"), sender.ToString)
            If Not String.IsNullOrWhiteSpace(masaText) Then
                Dim masa As New masaBtn
                masa.SetId(0)
                masa.Ad = masaText.ToString
                masa.KisiSayisi = 4
                masa.Height = 100
                masa.Width = 100

                ' The prefixes matter: _MouseMove finds the size box by its "S-" prefix.
                Dim txtAd As New TextBox With {.Name = "A-" & masa.Ad, .Text = masa.Ad, .Dock = DockStyle.Top, .Parent = masa}
                Dim txtKisi As New TextBox With {.Name = "K-" & masa.Ad, .Text = masa.KisiSayisi.ToString, .Dock = DockStyle.Top, .Parent = masa}
                Dim txtHeightWidth As New TextBox With {.Name = "S-" & masa.Ad, .Text = masa.Width.ToString & "," & masa.Height.ToString, .Dock = DockStyle.Top, .Parent = masa}

                txtAd.Font = New Font("Segoe UI Semibold", 8, FontStyle.Bold)
                txtKisi.Font = New Font("Segoe UI Semibold", 8, FontStyle.Bold)
                txtHeightWidth.Font = New Font("Segoe UI Semibold", 8, FontStyle.Bold)

                masa.Controls.Add(txtHeightWidth)
                masa.Controls.Add(txtKisi)
                masa.Controls.Add(txtAd)

                masa.DuzenlemeModu()

                AddHandler txtAd.TextChanged, AddressOf AdTextChanged
                AddHandler txtKisi.TextChanged, AddressOf KisiSayisiTextChanged
                AddHandler txtHeightWidth.TextChanged, AddressOf SizeTextChanged

                AddHandler masa.MouseMove, AddressOf _MouseMove
                AddHandler masa.MouseDown, AddressOf _MouseDown
                ' The new button is placed 100 pixels in from the tab control's right and bottom
                ' edges.
                masa.Left = masalarTabControl.Width - masa.Width - 100
                masa.Top = masalarTabControl.Height - masa.Height - 100


                'VERİ TABANINA EKLE
                Dim bolumId = TryCast(masalarTabControl.SelectedTabPage.Tag, TagValue).Id
                Dim bolumAd = masalarTabControl.SelectedTabPage.Text
                ' The selected page's id is passed as USTID, so the record links to that page
                ' instead of using the "FOREGEN_KEY" default.
                Dim kayit = GetMasaValue(masa, bolumId.ToString)
                Dim arrayList As New ArrayList() From {kayit}
                Dim s = New ServerDataLayer()
                s.Save(arrayList, "TEKE_MASA_KAYDET")
                If Not s.KayitDurumu.Hatavarmi Then
                    AddMasaToTabPage(masalarTabControl.SelectedTabPage, masa)
                    masa.BringToFront()
                    masa.SetId(s.KayitDurumu.Id)
                    masa.Name = "M-" & s.KayitDurumu.Id
                    masa.UstId = bolumId
                    masa.UstAd = bolumAd
                End If

                _kayitYapildi = False

            End If
        Catch ex As Exception
            GetLog(Me.GetType.Name).WriteError(ex)

        End Try
    End Sub
    Private Sub TopluMasaEkleClick(sender As Object, e As EventArgs) Handles _
        TOPLU_MASA_EKLE.Click
        Try
            ' Creates the given number of buttons named "1" to N in edit mode, with id 0 and
            ' nothing written to the database; DataKaydet saves them later. Otomatikdiz then lays
            ' out every page in a grid. Text that IsNumeric rejects adds nothing, and any
            ' exception is ignored without logging.
            Dim masaSayisi As String = InputBox(Dil.Cevir("MASA_SAYISINI_GIRINIZ"), sender.ToString)
            If IsNumeric(masaSayisi.Trim) Then
                Dim sayi As Integer = CInt_(masaSayisi, 0)
                For i As Integer = 1 To sayi

                    Dim masa As New masaBtn
                    masa.SetId(0)
                    masa.Ad = i.ToString
                    masa.KisiSayisi = 4
                    masa.Height = 100
                    masa.Width = 100

                    Dim txtAd As New TextBox With {.Name = "A-" & i.ToString, .Text = masa.Ad, .Dock = DockStyle.Top, .Parent = masa}
                    Dim txtKisi As New TextBox With {.Name = "K-" & i.ToString, .Text = masa.KisiSayisi.ToString, .Dock = DockStyle.Top, .Parent = masa}
                    Dim txtHeightWidth As New TextBox With {.Name = "S-" & i.ToString, .Text = masa.Width.ToString & "," & masa.Height.ToString, .Dock = DockStyle.Top, .Parent = masa}

                    txtAd.Font = New Font("Segoe UI Semibold", 8, FontStyle.Bold)
                    txtKisi.Font = New Font("Segoe UI Semibold", 8, FontStyle.Bold)
                    txtHeightWidth.Font = New Font("Segoe UI Semibold", 8, FontStyle.Bold)

                    masa.Controls.Add(txtHeightWidth)
                    masa.Controls.Add(txtKisi)
                    masa.Controls.Add(txtAd)

                    masa.DuzenlemeModu()

                    AddHandler txtAd.TextChanged, AddressOf AdTextChanged
                    AddHandler txtKisi.TextChanged, AddressOf KisiSayisiTextChanged
                    AddHandler txtHeightWidth.TextChanged, AddressOf SizeTextChanged

                    AddHandler masa.MouseMove, AddressOf _MouseMove
                    AddHandler masa.MouseDown, AddressOf _MouseDown

                    AddMasaToTabPage(masalarTabControl.SelectedTabPage, masa)
                    _kayitYapildi = False
                Next
                Otomatikdiz()
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub KisiSayisiTextChanged(sender As Object, e As EventArgs)
        ' A numeric text sets the count through CInt_; any other text, including an empty box,
        ' sets 1.
        Try
            Dim kisiSayisiCtrl As TextBox = TryCast(sender, TextBox)
            Dim masa As masaBtn = TryCast(kisiSayisiCtrl.Parent, masaBtn)
            If IsNumeric(kisiSayisiCtrl.Text) Then
                masa.KisiSayisi = CInt_(kisiSayisiCtrl.Text.ToString, 0)
            Else
                masa.KisiSayisi = 1
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub SizeTextChanged(sender As Object, e As EventArgs)
        ' The text has the form "width,height". The appended comma makes sure Split always gives a
        ' second element, even for text such as "150". Values below 100 are ignored, so "150,80"
        ' changes only the width.
        Try
            Dim sizeCtrl As TextBox = TryCast(sender, TextBox)
            Dim masa As masaBtn = TryCast(sizeCtrl.Parent, masaBtn)
            Dim SizeDeger As String() = Split(sizeCtrl.Text & ",", ",")
            Dim w As Integer = CInt_(SizeDeger(0).ToString, 0)
            Dim h As Integer = CInt_(SizeDeger(1).ToString, 0)
            If w >= 100 Then masa.Width = w
            If h >= 100 Then masa.Height = h
        Catch ex As Exception
        End Try
    End Sub
    Private Sub AdTextChanged(sender As Object, e As EventArgs)
        ' Copies the text straight into Ad. Clearing the box leaves Ad blank, which GetMasaValue
        ' turns into a delete when the button has no open POS_GECICI row.
        Dim adCtrl As TextBox = TryCast(sender, TextBox)
        Dim masa As masaBtn = TryCast(adCtrl.Parent, masaBtn)
        masa.Ad = adCtrl.Text
    End Sub
    Private Sub _MouseDown(sender As Object, e As MouseEventArgs)
        ' Only the left button records the press point; other buttons leave the last one in place.
        If e.Button = Windows.Forms.MouseButtons.Left Then


            _tempPointX = e.X
            _tempPointY = e.Y
        End If
    End Sub
    Private Sub _MouseMove(sender As Object, e As MouseEventArgs)
        ' Inside the 10-pixel bottom-right corner a left drag resizes the button to the cursor
        ' position and writes "w,h" into its "S-" box; that box's TextChanged then runs
        ' SizeTextChanged. Anywhere else a left drag moves the button by the distance from the
        ' press point. Example: pressed at (20,30) and now at (25,28), the button moves 5 right
        ' and 2 up.
        Dim selectedControl As masaBtn = TryCast(sender, masaBtn)

        If e.X > selectedControl.Width - 10 And e.Y > selectedControl.Height - 10 Then
            selectedControl.Cursor = Cursors.VSplit
            If e.Button = Windows.Forms.MouseButtons.Left Then
                selectedControl.Width = e.X
                selectedControl.Height = e.Y
                For Each mCtr In selectedControl.Controls
                    If TypeOf mCtr Is TextBox Then
                        Dim txt As TextBox = DirectCast(mCtr, TextBox)
                        If txt.Name.StartsWith("S-") Then

                            txt.Text = selectedControl.Width & ",".ToString & selectedControl.Height
                        End If
                    End If
                Next

            End If
        Else
            selectedControl.Cursor = Me.Cursor

            If e.Button = Windows.Forms.MouseButtons.Left Then
                selectedControl.Location = New Point(selectedControl.Location.X + e.X - _tempPointX, selectedControl.Location.Y + e.Y - _tempPointY)
            End If

        End If


    End Sub
    Private Sub KAYDET_Click(sender As Object, e As EventArgs) Handles KAYDET.Click
        DataKaydet()
    End Sub
    ''' <summary>
    ''' Each page except ACIKMASALAR is sent on its own through MasalarLocalToServer: first a
    ''' Hashtable for the page (USTID 0, its Tag Id, its text, Lokasyon), then one from GetMasaValue
    ''' for each button with the default USTID "FOREGEN_KEY". After all pages are sent, MasaListesi
    ''' is reloaded and the form closes and is disposed. _masalarYenimiAcildi is set first so the
    ''' pages are built again on the next load.
    ''' </summary>
    Private Sub DataKaydet()
        Try
            _masalarYenimiAcildi = True

            Dim sl As ServerDataLayer = New ServerDataLayer()
            For Each masaTabPage As XtraTabPage In masalarTabControl.TabPages
                Dim masaArrayList As New ArrayList
                If Not masaTabPage.Name = ACIKMASALAR.Name Then
                    'Bölüm Kaydı yapılıyor
                    Dim bolumKAyitData As New Hashtable From {
                    {"USTID", 0},
                    {"ID", TryCast(masaTabPage.Tag, TagValue).Id},
                    {"AD", masaTabPage.Text},
                    {"LOKASYON", Lokasyon}
                }
                    ' Pages built by CreateTabPage or BolumEkleClick hold their docked panel, so
                    ' their Controls.Count is at least 1 here.
                    If masaTabPage.Controls.Count > 0 Then
                        bolumKAyitData.Add("IS", "S")
                    Else
                        bolumKAyitData.Add("IS", "D")
                    End If
                    bolumKAyitData.Add("TABLO", "POS_MASA")
                    masaArrayList.Add(bolumKAyitData)
                    For Each masaa As Control In GetPanel(masaTabPage).Controls
                        If TypeOf masaa Is masaBtn Then
                            Dim m As masaBtn = TryCast(masaa, masaBtn)
                            Dim masaKayitData = GetMasaValue(m)
                            masaArrayList.Add(masaKayitData)
                        End If

                    Next
                    sl.MasalarLocalToServer(masaArrayList)
                End If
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
    ''' Builds the record for one button. IS is "D" (with ALAN "ID") when the name is blank and the
    ''' server has no open POS_GECICI row for that id; otherwise it is "S". A blank name therefore
    ''' removes a button unless it still has an open row.
    ''' </summary>
    Private Function GetMasaValue(m As masaBtn, Optional ustId As String = "FOREGEN_KEY") As Hashtable
        Dim kayit As New Hashtable From {
            {"USTID", ustId},
            {"ID", m.GetId},
            {"AD", m.Ad},
            {"KISI_SAYISI", m.KisiSayisi.ToString},
                {"LOKASYON", Lokasyon}
            }
        If String.IsNullOrWhiteSpace(m.Ad) AndAlso
            Not DblServer.Has("SELECT TOP 1 MASA FROM POS_GECICI WHERE MASA=" & m.GetId & " AND KAPANDI=0").Value Then
            kayit.Add("ALAN", "ID")
            kayit.Add("IS", "D")
        Else
            kayit.Add("IS", "S")
        End If

        kayit.Add("TABLO", "POS_MASA")
        Return kayit
    End Function
    ''' <summary>
    ''' Lays out a page's buttons in a grid whose sizes come from EnBuyukOrtakBolen as an "a-b"
    ''' string: a buttons per row and b rows. The page is first set to the tab control's size.
    ''' Buttons go row by row; the variable line holds the position within a row and column holds
    ''' the row. Example: if it returns "4-3" for 12 buttons on a width of 1000, each is 250 wide,
    ''' and the fourth of each row sits at 750 with a width of 249.
    ''' </summary>
    Private Sub BolumuDiz(bolumTabPage As DevExpress.XtraTab.XtraTabPage)
        Dim diz As Boolean = True
        If Not bolumTabPage.Name = ACIKMASALAR.Name Then
            Dim mulutiplyArray() As String = Split(EnBuyukOrtakBolen(GetPanel(bolumTabPage).Controls.Count), "-")
            Dim multiply_First As Int32 = CInt_(mulutiplyArray(0).ToString, 0)
            Dim multiply_Last As Int32 = CInt_(mulutiplyArray(1).ToString, 0)
            Dim line As Int32 = 0
            Dim column As Int32 = -1

            bolumTabPage.Width = masalarTabControl.Width
            bolumTabPage.Height = masalarTabControl.Height
            Dim masaWidth As Integer = bolumTabPage.Width \ multiply_First
            Dim masaHeight As Integer
            If diz Then
                masaHeight = bolumTabPage.Height \ multiply_Last
            Else
                masaHeight = 85
            End If

            Dim count As Integer = 0

            For Each masa As masaBtn In GetPanel(bolumTabPage).Controls
                masa.Width = masaWidth
                masa.Height = masaHeight

                ' Every a-th button starts a new row: the position resets to 0 and the row counter
                ' moves on.
                If count Mod multiply_First = 0 Then
                    line = 0
                    column += 1
                Else
                    line += 1
                End If
                If line = 0 Then
                    masa.Left = 0
                ElseIf line = multiply_First - 1 Then
                    masa.Left = (line * masaWidth)
                    ' The last button of a row takes the width left over after integer division,
                    ' minus 1 pixel.
                    masa.Width = bolumTabPage.Width - (multiply_First * masaWidth) + masaWidth - 1
                Else
                    masa.Left = (line * masaWidth)
                End If

                If column = 0 Then
                    masa.Top = 0
                Else
                    masa.Top = (column * masaHeight)
                End If
                count += 1
            Next

        End If

    End Sub
    Private Sub OtomatikYerlestirClick(sender As Object, e As EventArgs) Handles _
            OTOMATIKYERLESTIR.Click
        ' Lays out every page except ACIKMASALAR in a grid.
        Otomatikdiz()
    End Sub
    Private Sub DuzenlemeModunaGecClick(sender As Object, e As EventArgs) Handles _
            DUZENLEMEMODUNAGEC.Click
        Try
            ' Edit mode needs a saved state. Afterwards _kayitYapildi is False, so edit mode
            ' cannot be entered twice and add text boxes a second time. Each button gets "A-",
            ' "K-" and "S-" boxes named with its id (id 12 gives "A-12") plus drag handlers.
            ' MasaControl is turned off so the periodic refresh does not redraw buttons while they
            ' are being edited; TimerSaat keeps running.
            If _kayitYapildi Then

                For Each secilen As XtraTabPage In masalarTabControl.TabPages

                    If Not secilen.Name = ACIKMASALAR.Name Then
                        For Each m As masaBtn In GetPanel(secilen).Controls
                            Dim txtAd As New TextBox With {.Name = "A-" & m.GetId.ToString, .Text = m.Ad, .Dock = DockStyle.Top, .Parent = m}
                            Dim txtKisi As New TextBox With {.Name = "K-" & m.GetId.ToString, .Text = m.KisiSayisi.ToString, .Dock = DockStyle.Top, .Parent = m}
                            Dim txtHeightWidth As New TextBox With {.Name = "S-" & m.GetId.ToString, .Text = m.Width.ToString & "," & m.Height.ToString, .Dock = DockStyle.Top, .Parent = m}

                            txtAd.Font = New Font("Segoe UI Semibold", 8, FontStyle.Bold)
                            txtKisi.Font = New Font("Segoe UI Semibold", 8, FontStyle.Bold)
                            txtHeightWidth.Font = New Font("Segoe UI Semibold", 8, FontStyle.Bold)

                            m.Controls.Add(txtHeightWidth)
                            m.Controls.Add(txtKisi)
                            m.Controls.Add(txtAd)

                            m.DuzenlemeModu()

                            AddHandler txtAd.TextChanged, AddressOf AdTextChanged
                            AddHandler txtKisi.TextChanged, AddressOf KisiSayisiTextChanged
                            AddHandler txtHeightWidth.TextChanged, AddressOf SizeTextChanged

                            AddHandler m.MouseMove, AddressOf _MouseMove
                            AddHandler m.MouseDown, AddressOf _MouseDown
                        Next
                    End If

                Next
                _kayitYapildi = False
                MasaControl.Enabled = False

            Else
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, "ONCEKAYITYAPMALISINZ", , False, 2000, , , , Mesajci.MesajKonumu.USTTE, , Nothing)
            End If
        Catch ex As Exception
            GetLog(Me.GetType.Name).WriteError(ex)
        End Try
    End Sub
    Private Sub YerlesimiKaydetClick(sender As Object, e As EventArgs) Handles _
            YERLESIMIKAYDET.Click
        ' Saves positions and sizes, then closes the form.
        KaydetYerlesim()
    End Sub
    Private Sub KaydetYerlesim()
        Try
            ' The Yerlesim instance is cleared with Yeni, then gets each button's Left, Top, Width
            ' and Height keyed by its Name (for example "M-12"), and SerializeDeserialize writes
            ' the result out. The form then closes and is disposed.
            Dim y As Yerlesim = Yerlesim.GetInstance
            y.Yeni()

            For Each secilen As XtraTabPage In masalarTabControl.TabPages

                If Not secilen.Name = ACIKMASALAR.Name Then
                    For Each m As masaBtn In GetPanel(secilen).Controls
                        Dim l As New MasaLoaction With {
                                    .X = m.Left,
                                    .Y = m.Top,
                                    .W = m.Width,
                                    .H = m.Height
                                    }
                        y.Add(l, m.Name)

                        Console.WriteLine(secilen.Text & m.Name)
                    Next
                End If

            Next
            y.SerializeDeserialize()
            Me.Close()
            MyBase.Dispose()
        Catch ex As Exception
            GetLog(Me.GetType.Name).WriteError(ex)
        End Try
    End Sub
    Private Sub MasaControl_Tick(sender As Object, e As EventArgs) Handles _
            MasaControl.Tick

        ' The interval is set on each tick, so the first tick uses the designer value and every
        ' later one comes 30 seconds apart.
        MasaControl.Interval = 30000
        ' The first tick refreshes unconditionally and records the POS_MASA_KOTROL_SON_ID marker;
        ' later ticks refresh only when that marker has changed. Example: 120 then 120 does
        ' nothing, and 120 then 121 refreshes.
        If _sonId = 0 Then
            YenidenListele()
            _sonId = DblLocal.GetDecimal("POS_MASA_KOTROL_SON_ID")
        Else

            Dim _yeniId As Decimal = DblLocal.GetDecimal("POS_MASA_KOTROL_SON_ID")
            If Not _sonId = _yeniId Then
                _sonId = _yeniId

                YenidenListele()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Both timers are switched off while the worker runs. They come back on through
    ''' MasalariYenile or BolumuYenile. When DoWork returns Nothing, Completed is skipped and
    ''' the completed handler turns them back on unless a cancel is pending.
    ''' </summary>
    Private Sub YenidenListele()
        ' Only one fetch runs at a time; a request made while WB is busy is dropped, not queued.
        If Not WB.IsBusy Then
            SetTimerStatus(False)
            ' The selected index is read here on the UI thread and travels with the argument into
            ' Completed.
            WB.RunWorkerAsync(New DoluMasalar With {.TabpageIndex = masalarTabControl.SelectedTabPageIndex})
        End If
    End Sub
    ''' <summary>
    ''' Synchronous path used at load and after Pos_ekrani closes: Work and Completed both run on
    ''' the UI thread. The supplied object's TabpageIndex is overwritten with the current selection,
    ''' and Completed disposes it, so callers must not reuse it.
    ''' </summary>
    Public Sub Listele(Optional p As DoluMasalar = Nothing)
        If IsNothing(p) Then p = New DoluMasalar
        p.TabpageIndex = masalarTabControl.SelectedTabPageIndex
        Call Work(p)
        Call Completed(p)
    End Sub
    Private Sub WB_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles WB.DoWork

        ' The cancel flag is checked only before the query starts. A cancelled or failed fetch
        ' returns Nothing as its result, and exceptions are logged here instead of reaching
        ' e.Error.
        If Not WB.CancellationPending Then
            Try
                Dim p As DoluMasalar = e.Argument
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
    Private Sub Work(p As DoluMasalar)
        ' The callers store the selected tab index in p on the UI thread before the query starts,
        ' so Completed refreshes that tab even if the user switches tabs meanwhile. Index 0 is
        ' ACIKMASALAR.
        DblLocal.GetDoluMasalar(p)
    End Sub
    Private Sub WB_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles _
                                                                            WB.RunWorkerCompleted
        ' BackgroundWorker raises this event on the thread that started it, so Completed can touch
        ' the controls directly. A successful Completed turns the timers back on through
        ' MasalariYenile or BolumuYenile.
        If Not IsNothing(e.Result) Then
            Dim p As DoluMasalar = DirectCast(e.Result, DoluMasalar)
            Try
                Completed(p)
            Catch ex As Exception
                GetLog(Me.GetType.Name).WriteError(ex)
            End Try

        ElseIf Not WB.CancellationPending Then
            SetTimerStatus(True)
        End If
    End Sub
    Private Sub Completed(p As DoluMasalar)
        ' KISI and MASA are given size-tagged text that pairs the overall totals
        ' (MasalarToplamKisiSayisi, MasalarToplamMasaSayisi) with the occupied figures from this
        ' fetch (p.KisiSayisi and the number of entries in p.Liste).
        KISI.Text = "<size=16>" & Dil.Cevir("KISI") & "</size></br><size=8>" & Dil.Cevir("TOPLAM") & ":</size><size=11>" & MasalarToplamKisiSayisi & "</br><size=8>" & Dil.Cevir("DOLU") & ":</size><size=11>" & p.KisiSayisi & "</size>"
        MASA.Text = "<size=16>" & Dil.Cevir("MASA") & "</size></br><size=8>" & Dil.Cevir("TOPLAM") & ":</size><size=11>" & MasalarToplamMasaSayisi & "</br><size=8>" & Dil.Cevir("DOLU") & ":</size><size=11>" & p.Liste.Count & "</size>"

        ' Index 0 refreshes every page and the grid; a positive index refreshes only that page; a
        ' negative index leaves all buttons unchanged.
        If p.TabpageIndex = 0 Then
            MasalariYenile(p)
        ElseIf p.TabpageIndex > 0 Then
            BolumuYenile(p)
        End If

        If Yetki.MasadaTutarGozuksun AndAlso TUTARR.Visible Then
            ' The total is shown rounded through Yuvarla; TUTARR_TextChanged blanks it when it is
            ' zero.
            TUTARR.Text = Yuvarla(p.Tutar).ToString
        End If
        ' p is released here, after every use of its data.
        p.Dispose()
    End Sub
    Private Sub Cikis_Click(sender As Object, e As EventArgs)
        CikisIslemi()
    End Sub
    Private Sub Me_KeyDown(sender As Object, e As KeyEventArgs)
        ' Escape exits and Enter looks up what was typed. This handler is attached only through
        ' CloseHandleEkleCikar, so it is inactive while MasaClicked runs.
        If e.KeyCode = Keys.Escape Then
            CikisIslemi()
        ElseIf e.KeyCode = Keys.Enter Then
            _aranan = Util.TrimRakam(_aranan)
            MasaAra()
            _aranan = String.Empty
        End If

    End Sub
    Private Sub MasalarFrm_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' Backspace clears the buffer, Return is not appended, '*' is swallowed and not appended,
        ' and every other character is added.
        Select Case e.KeyChar
            Case ChrW(Keys.Back)
                _aranan = String.Empty
            Case ChrW(Keys.Return)
            Case "*"c : e.Handled = True
            Case Else
                _aranan &= e.KeyChar.ToString
        End Select
    End Sub
    Private Sub MasaAra()
        ' Lookups need at least 5 characters, so "1234" does nothing and "12345" is searched.
        ' Single quotes are doubled inside the literal. A match becomes a new masaBtn named "M-"
        ' plus its id, which then goes through the same checks as a click.
        If _aranan.Length >= 5 Then
            Dim m As MasaInfo = DataDapper.GetValue(Of MasaInfo)("EXEC PosMasaAraKartNo @KART_NO='" & _aranan.Replace("'", "''") & "'")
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

    Private Sub CloseHandleEkleCikar(ekle As Boolean)
        ' Removing before adding keeps exactly one subscription each, because RemoveHandler on a
        ' delegate that is not attached does nothing; repeated True calls therefore never stack
        ' handlers.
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
    Private Sub CikisIslemi()
        ' A Nothing selection tells the caller the user left without choosing.
        MasaSecilen = Nothing
        SetTimerStatus(False)
        Me.Close()
    End Sub
    Private Sub SetTimerStatus(ByVal status As Boolean)
        MasaControl.Enabled = status
        TimerSaat.Enabled = status
    End Sub
    Private Sub BosaltClick(sender As Object, e As EventArgs) Handles _
        BOSALT.Click
        ' The timers stop in both cases, but only the sales-screen caller gets the "BOSALT" result
        ' and a closed form; on the normal screen BOSALT is hidden by MeLoad.
        SetTimerStatus(False)
        If FormaNerdenGeldi = FormNerdengeldi.SATIS_EKRANINDAN_GELDI Then

            MasaSecilen = New masaBtn With {.Ad = "BOSALT"}

            Me.Close()
        End If

    End Sub
    Private Sub MASALARTAB_SelectedIndexChanged(sender As Object, e As EventArgs) Handles _
            masalarTabControl.SelectedPageChanged

        ' If the worker is busy, or edits are not saved yet, no new refresh starts for the newly
        ' selected tab.
        If Not WB.IsBusy AndAlso _kayitYapildi Then

            YenidenListele()

        End If

        ' The page image and the search box are updated on every change, even when no refresh
        ' starts.
        Call BolumResminiDegis()
    End Sub
    Private Sub ADISYON_Click(sender As Object, e As EventArgs) Handles _
        ADISYON_X.Click

        ' Flips between Crimson and MediumSeaGreen and leaves any other colour unchanged. The
        ' colour itself is the mode flag read by MasaClicked and reset by HızliIslemlerr and
        ' FormClosing.
        Select Case ADISYON_X.BackColor
            Case System.Drawing.Color.Crimson
                ADISYON_X.BackColor = System.Drawing.Color.MediumSeaGreen
            Case System.Drawing.Color.MediumSeaGreen
                ADISYON_X.BackColor = System.Drawing.Color.Crimson
        End Select
    End Sub
    Private Sub GARSON_DEVIR_Click(sender As Object, e As EventArgs) Handles _
        GARSON_DEVIR.Click
        ' After the modal dialog closes, a background refresh shows the reassigned buttons.
        Using GarsonDevirFrm
            GarsonDevirFrm.ShowDialog()
        End Using

        YenidenListele()

    End Sub
    Private Sub TimerSaat_Tick(sender As Object, e As EventArgs) Handles TimerSaat.Tick

        ' On each clock tick the date label is updated and expired timed items are checked.
        SetDateTimeValue()
        SureliUrunKotrol()


    End Sub
    Private Sub SureliUrunKotrol()
        ' Runs only when SureliTakip is on. Each returned row becomes one line: the Masa text when
        ' MasaAdiSorulur is set, otherwise the Cari text, followed by a <br>. The lines are shown
        ' in a modal BilgilendirFrm, and nothing is shown when no row comes back.
        If SureliTakip Then
            Dim l = DataDapper.GetList(Of SureliTakipDto)("EXEC SURESI_DOLAN_SAATLIK_URUNMLER @LOKASYON=" & LokasyonGiris)
            If l.Count > 0 Then
                Dim str = New System.Text.StringBuilder
                For Each a As SureliTakipDto In l
                    Dim mstr As String = String.Empty
                    If a.MasaAdiSorulur Then
                        ' mstr starts empty, so appending here and assigning in the other branch
                        ' give the same result.
                        mstr &= "<size =24> " & a.Masa & " </size>"
                    Else
                        mstr = "<size =20>" & a.Cari & "</size>"
                    End If
                    str.AppendLine(mstr)
                    str.AppendLine("<br>")
                Next
                Using f As New BilgilendirFrm
                    f.baslikLabel.Text = Dil.Cevir("SURESI_DOLANLAR")
                    f.metinLabel.Text = str.ToString
                    f.ShowDialog()
                End Using
            End If
        End If
    End Sub

    Private Sub TARIH_SAAT_Click(sender As Object, e As EventArgs) Handles _
        TARIH_SAAT.Click
        ' Lets the user run the timed-item check on demand instead of waiting for TimerSaat.
        SureliUrunKotrol()
    End Sub
    Private Sub SetDateTimeValue()
        ' Short date and time use the current culture and are wrapped in size tags, small date
        ' above large time.
        TARIH_SAAT.Text = "<size=9>" & Date.Now.ToShortDateString & "</size><br><size=16>" & Date.Now.ToShortTimeString & "</size>"
    End Sub
    Private Sub TUTARR_TextChanged(sender As Object, e As EventArgs) Handles _
        TUTARR.TextChanged
        ' A value that CDec_ reads as 0 is shown as blank text.
        If CDec_(TUTARR.Text, 0) = 0 Then
            TUTARR.Text = String.Empty
        End If

    End Sub
    Protected Overrides Sub OnResizeBegin(ByVal e As EventArgs)
        ' Layout is suspended while the user drags the window edge and resumed once at the end of
        ' the resize.
        Me.SuspendLayout()
        MyBase.OnResizeBegin(e)
    End Sub
    Protected Overrides Sub OnResizeEnd(ByVal e As EventArgs)
        Me.ResumeLayout()
        MyBase.OnResizeEnd(e)
    End Sub
    Private Sub MasalarFrm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles _
        Me.FormClosing
        ' On Error Resume Next lets every cleanup step run even if an earlier one throws. The
        ' timers stop, the worker is asked to cancel (DoWork checks this only before its query),
        ' the "osk" process is closed through KlavyeYerlestir, and the buffer and ADISYON_X colour
        ' are reset.
        On Error Resume Next
        SetTimerStatus(False)
        Application.DoEvents()
        WB.CancelAsync()
        Application.DoEvents()
        Call KlavyeYerlestir.ProgramKapat("osk")
        _aranan = String.Empty
        ADISYON_X.BackColor = Color.Crimson
        Err.Clear()
    End Sub
    Private Sub CIKIS_Enter(sender As Object, e As EventArgs) Handles _
        CIKIS.Enter
        ' Focus that lands on CIKIS is moved straight to TUTARR.
        TUTARR.Focus()
    End Sub
    Private Sub BolumResminiDegis()
        ' The selected page gets the bolumMavi image and every other page loses its image. For
        ' users who may see the first page, the search box is cleared, enabled and attached to its
        ' handler on page 0, and disabled and detached elsewhere.
        Try
            For Each dt As XtraTabPage In masalarTabControl.TabPages
                If Not IsNothing(masalarTabControl.SelectedTabPage) Then
                    If Not dt.Name = masalarTabControl.SelectedTabPage.Name Then
                        dt.Image = Nothing
                    Else
                        masalarTabControl.SelectedTabPage.Image = My.Resources.bolumMavi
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
    Private Sub MasalarFrm_Activated(sender As Object, e As EventArgs) Handles _
                                     MyBase.Activated
        ' Runs on every activation, including a return from a modal dialog. If the box held text
        ' and its handler is attached, this clear raises TextChanged, and the empty-text path
        ' starts a full refresh.
        txtArama.Text = String.Empty
        If masalarTabControl.SelectedTabPageIndex = 0 Then
            txtArama.Enabled = True
            txtArama.Focus()
        Else
            txtArama.Enabled = False

        End If

    End Sub
    Private Sub KlavyeButonuYetlerstir()
        ' If txtArama already contains a Button, the keyboard button was added earlier and nothing
        ' is done.
        For Each c As Control In txtArama.Controls
            If TypeOf c Is Button Then Exit Sub
        Next
        ' The image is read from resim\keyboard.png under StartupPath, and the 40-pixel button is
        ' placed against the inner right edge of the search box.
        Dim keyButton As Button = New Button() With {.Height = 28, .Width = 40, .Image = System.Drawing.Image.FromFile(Application.StartupPath & "\resim\keyboard.png"), .ImageAlign = ContentAlignment.MiddleCenter, .Tag = 0}
        keyButton.Location = New Point(txtArama.Width - 42, 1)
        keyButton.Margin = New Padding(1, 1, 1, 2)
        keyButton.FlatStyle = FlatStyle.Flat
        keyButton.BackColor = Color.White
        keyButton.ForeColor = Color.White
        keyButton.TabStop = False
        txtArama.Controls.Add(keyButton)
        AddHandler keyButton.Click, AddressOf MasalarKlavyeClick
        keyButton.BringToFront()
    End Sub
    Private Sub MasalarKlavyeClick(sender As Object, e As EventArgs)
        ' After the keyboard opens, focus goes back to the search box so the keys typed land
        ' there.
        KlavyeButon.LaunchOnScreenKeyboard("false 7 " & Me.Name)

        txtArama.Focus()
    End Sub
    Private Sub KISI_MouseClick(sender As Object, e As MouseEventArgs) Handles _
        KISI.MouseClick
        ' A right click opens SAG_MENU 100 pixels in from the screen's right edge, at the click's
        ' Y, opening to the left.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            SAG_MENU.Show(New Point(ScreenW - 100, e.Y), ToolStripDropDownDirection.Left)

        End If
    End Sub
    Private Sub BtnPaketServis_Click(sender As Object, e As EventArgs) Handles _
        BtnPaketServis.Click
        ' Opens PaketServisFrm modally; no refresh follows here.
        PaketServisFrm.ShowDialog()
    End Sub
    '8 eylül 2023
    Private Sub Otomatikdiz()
        ' BolumuDiz skips the ACIKMASALAR page by name, so every other page is laid out under one
        ' suspended layout pass.
        Try
            masalarTabControl.SuspendLayout()
            For Each bolumTabPage As DevExpress.XtraTab.XtraTabPage In masalarTabControl.TabPages
                BolumuDiz(bolumTabPage)
            Next
        Catch ex As Exception
            GetLog("MasalarFrm / Otomatikdiz").WriteError(ex)
        Finally
            masalarTabControl.ResumeLayout()
        End Try


    End Sub
    Private Sub BU_BOLUMU_OTOMATIK_OLUSTUR_Click(sender As Object, e As EventArgs) Handles _
        BU_BOLUMU_OTOMATIK_OLUSTUR.Click
        ' Lays out only the selected page, using the same grid rules as Otomatikdiz.
        Dim bolumTabPage As DevExpress.XtraTab.XtraTabPage = masalarTabControl.SelectedTabPage
        BolumuDiz(bolumTabPage)

    End Sub

    Private Sub MASA_ADI_FONTUNU_BUYULTMenuItem_Click(sender As Object, e As EventArgs) Handles _
        MASA_ADI_FONTUNU_BUYULT.Click

        ' The input is stored under MASA_ADI_FONTUNU and read back from AppSettings through CInt_
        ' with a default of 0. A result of 0 becomes 1, so the extra name-font size is never 0.
        ' The form then closes and is disposed.
        Dim multiply As String = InputBox(Dil.Cevir("KAC_BIRIM_BUYULTULECEK"), sender.ToString)
        APPSETTING_GUNCELLE("MASA_ADI_FONTUNU", multiply, True)

        If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("MASA_ADI_FONTUNU")) Then
            MasaAdiFonutuEkBuyukluk = Conv.CInt_(System.Configuration.ConfigurationManager.AppSettings("MASA_ADI_FONTUNU"), 0)
        End If
        If MasaAdiFonutuEkBuyukluk = 0 Then MasaAdiFonutuEkBuyukluk = 1
        Me.Close()
        MyBase.Dispose()

    End Sub

    ''' <summary>
    ''' Kept in each page's Tag: Id is the page key written back by DataKaydet (0 for a page added
    ''' by BolumEkleClick and not yet saved), and Paneli is the docked panel that holds the page's
    ''' buttons.
    ''' </summary>
    Private Class TagValue
        Public Id As Int64
        Public Paneli As Panel
    End Class
End Class
