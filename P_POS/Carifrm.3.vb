''' <summary>
''' Lets a point-of-sale user create or edit a customer with up to three addresses and an optional
''' loyalty-card record, then returns the saved customer to the caller. On load it fills lookup
''' lists from the local database and, when Id is above zero, loads the customer, its addresses and
''' card data from the server through Bul. Saving validates the fields and packs one Hashtable per
''' target row into a list for a single LocalToServer call. It then reloads through Bul to pick up
''' server ids. The three adres controls hold the address state: Enabled marks a usable slot, Tag
''' holds the row id and Checked marks the chosen one.
''' </summary>
Public Class Carifrm
    ''' <summary>
    ''' Filled only after a successful save, with the server id, the chosen address id and the
    ''' trimmed name, for the caller to read once DialogResult is OK.
    ''' </summary>
    Public Bilgi As CariBilgi
    ''' <summary>
    ''' Zero means a new customer, and Bul then loads nothing. A caller sets it above zero to edit
    ''' an existing record. After a save it holds the id reported by the server.
    ''' </summary>
    Public Id As Int64 = 0
    ''' <summary>
    ''' Address id to preselect when the customer loads. AdresiSec applies it once and resets it to
    ''' zero, so later reloads keep the user's choice.
    ''' </summary>
    Public TempAdres As Int64 = 0
    ''' <summary>
    ''' Starting selection for the group lookup. Bul overwrites it with the loaded customer's
    ''' CARI_GRUP before the editor is set.
    ''' </summary>
    Private _grp As Int64 = Sabitler.VarsayilanCariGrup
    Private Sub Carifrm_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Try

            ' The lookup lists come from the local database, while the customer itself is read
            ' from the server in Bul. Only groups flagged as active and visible on the POS screen
            ' are offered.
            Sabitler.DblLocal.SetTreeListLookUpEditData("SELECT ID,AD,USTID FROM CARI_GRUP " & _
                                  " WHERE POS_EKRANIDA_GOZUKUR=1 AND AKTIF=1 " & _
                                 " ORDER BY AD", cariGrupTxt, _grp, True)
            Sabitler.DblLocal.SetTreeListLookUpEditData("SELECT ID,AD,USTID FROM ILILCE  " & _
                                " ORDER BY AD", ilIlce0, Sabitler.IlIlce, False)
            Sabitler.DblLocal.SetTreeListLookUpEditData("SELECT ID,AD,USTID FROM ILILCE  " & _
                                " ORDER BY AD", ilIlce1, Sabitler.IlIlce, False)
            Sabitler.DblLocal.SetTreeListLookUpEditData("SELECT ID,AD,USTID FROM ILILCE  " & _
                                " ORDER BY AD", ilIlce2, Sabitler.IlIlce, False)

            ' The third argument is the initial selection for each list. Risk behaviour starts at
            ' 3 and the price list at the user's default, until group defaults or loaded data
            ' replace them.
            Sabitler.DblLocal.SetControlData("SELECT ID,AD FROM FK_PUAN_KART_TURU  ", PUAN_KART_TURU, 0, False)
            Sabitler.DblLocal.SetControlData("SELECT ID,AD FROM RISK_DAVRANISI  ", riskDavranisiTxt, 3, False)
            Sabitler.DblLocal.SetControlData("SELECT ID,AD FROM STOK_FIYAT_AD", FiyatAd_txt, Sabitler.KullaniciFiyatId, False)
            ' With no selectable group the form cannot be saved, because Saha_korol requires a
            ' numeric group. Otherwise the current group's risk and price-list defaults are
            ' applied before any customer data is loaded.
            If cariGrupTxt.Properties.TreeList.Nodes.Count = 0 Then
                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Bosgecilemez, "POS_ICIN_CARI_GRUP_YOK")
            Else
                CariGrupSecildi()
            End If
            ' The address captions are translated from their control names. These captions are
            ' later saved as each address's AD value, so the stored names follow the UI language.
            Sabitler.Dil.Change(Me)
            adres0.Text = Sabitler.Dil.Cevir(adres0.Name)
            adres1.Text = Sabitler.Dil.Cevir(adres1.Name)
            adres2.Text = Sabitler.Dil.Cevir(adres2.Name)
            ' Lets the form paint before the possibly slow server reads start.
            Application.DoEvents()
            Dim sonuc As Boolean
            ' Makes up to three attempts to load the customer. Bul returns True at once when Id is
            ' 0, so a new customer needs no server call.
            For i As Integer = 0 To 2
                sonuc = Bul()
                If sonuc Then Exit For
            Next
            If Not sonuc Then
                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.SqlBalantisorunu)
            End If

            ' A new customer gets the first point-card type in the list. This relies on that list
            ' holding at least one row.
            If Id = 0 Then
                PUAN_KART_TURU.EditValue = TryCast(PUAN_KART_TURU.Properties.DataSource, DataTable).Rows(0).Item(0)
            End If
        Catch
        Finally
            cariAd.Focus()
        End Try
    End Sub

    ''' <summary>
    ''' Focus returns to the name box with the caret at its end each time the form is activated, so
    ''' typing continues after the existing text.
    ''' </summary>
    Private Sub Carifrm_Activated(sender As System.Object, e As System.EventArgs) Handles Me.Activated
        cariAd.Focus()
        cariAd.SelectionStart = cariAd.Text.Length
    End Sub

    ''' <summary>
    ''' Loads the customer with the current Id into the editors and returns True on success or when
    ''' there is nothing to load (Id 0). It returns False when the server is unreachable, the
    ''' customer query or the address query returns Nothing, or any exception occurs. A customer
    ''' query with zero rows still returns True. seciliIndex picks which loaded address is checked,
    ''' and -1 leaves the selection to the text-change handlers and AdresiSec.
    ''' </summary>
    Public Function Bul(Optional ByVal seciliIndex As Int32 = -1) As Boolean
        If Id > 0 Then
            Try
                If Sabitler.DblServer.IsConnetDatabase Then
                    Dim dtCari As DataTable = Sabitler.DblServer.GetDataTableServer(("SELECT AD,CARI_GRUP,RISK_DAVRANISI,VERGI_DAIRESI,VERGI_NUMARASI,EMAIL,RISK," & _
                                                             "STOK_FIYAT_AD,CARI_POS_FIS_NOTU,EMAIL_ALMAZ,SMS_ALMAZ,ON_ODEMELI_KART FROM CARI WHERE ID=" & Id), "Cari form bul")
                    If Not IsNothing(dtCari) Then
                        If dtCari.Rows.Count > 0 Then
                            ' Setting the group editor can raise its EditValueChanged handler,
                            ' which overwrites the risk and price list with group defaults. Those
                            ' values are set again right below, so the stored values win.
                            _grp = Sabitler.Clng_(dtCari.Rows(0).Item("CARI_GRUP"))
                            cariGrupTxt.EditValue = _grp
                            cariAd.Text = dtCari.Rows(0).Item("AD").ToString
                            riskDavranisiTxt.EditValue = dtCari.Rows(0).Item("RISK_DAVRANISI")
                            vergiDairesiTxt.Text = dtCari.Rows(0).Item("VERGI_DAIRESI").ToString
                            vergiNoTxt.Text = dtCari.Rows(0).Item("VERGI_NUMARASI").ToString
                            emailTxt.Text = dtCari.Rows(0).Item("EMAIL").ToString
                            riskTxt.Text = dtCari.Rows(0).Item("RISK").ToString
                            FiyatAd_txt.EditValue = Sabitler.Clng_(dtCari.Rows(0).Item("STOK_FIYAT_AD"), 0)
                            CARI_POS_FIS_NOTU_TXT.Text = dtCari.Rows(0).Item("CARI_POS_FIS_NOTU").ToString
                            EMAIL_ALMAZ.Checked = Sabitler.CBool_(dtCari.Rows(0).Item("EMAIL_ALMAZ"), False)
                            SMS_ALMAZ.Checked = Sabitler.CBool_(dtCari.Rows(0).Item("SMS_ALMAZ"), False)
                            ON_ODEMELI_KART.Checked = Sabitler.CBool_(dtCari.Rows(0).Item("ON_ODEMELI_KART"), False)
                            Dim dtAdres As DataTable = Sabitler.DblServer.GetDataTableServer(("SELECT ID,AD,ADRES,ILILCE,TELEFON,TELEFON_CEP FROM CARI_ADRES WHERE  CARI=" & Id), "Cari form adres bul")
                            If Not IsNothing(dtAdres) Then
                                If dtAdres.Rows.Count > 0 Then
                                    ' Only the first three address rows fill the three slots, in
                                    ' the order the query returns them, and any further rows are
                                    ' ignored. Phone numbers are read only from the first row.
                                    For i As Int32 = 0 To dtAdres.Rows.Count - 1
                                        Select Case i

                                            Case 0
                                                ' The row id kept in Tag is sent back as the ID on
                                                ' save, so an existing address is updated rather
                                                ' than added again.
                                                adres0.Tag = dtAdres.Rows(i).Item("ID").ToString
                                                adresText0.Text = dtAdres.Rows(i).Item("ADRES").ToString
                                                ilIlce0.EditValue = dtAdres.Rows(i).Item("ILILCE")
                                                telefonIsTxt.Text = dtAdres.Rows(i).Item("TELEFON").ToString
                                                telefonCepTxt.Text = dtAdres.Rows(i).Item("TELEFON_CEP").ToString
                                                adres0.Enabled = True

                                            Case 1
                                                adres1.Tag = dtAdres.Rows(i).Item("ID").ToString
                                                ' Setting this text triggers ADRES_2_TextChanged,
                                                ' which enables and checks slot 1. The seciliIndex
                                                ' selection below runs afterwards and overrides it.
                                                adresText1.Text = dtAdres.Rows(i).Item("ADRES").ToString
                                                ilIlce1.EditValue = dtAdres.Rows(i).Item("ILILCE")
                                                adres1.Enabled = True
                                            Case 2
                                                adres2.Tag = dtAdres.Rows(i).Item("ID").ToString
                                                adresText2.Text = dtAdres.Rows(i).Item("ADRES").ToString
                                                ilIlce2.EditValue = dtAdres.Rows(i).Item("ILILCE")
                                                adres2.Enabled = True
                                        End Select
                                    Next

                                    ' Runs after all slots are filled, so the caller's index beats
                                    ' the checks made by the text-change handlers. Any value
                                    ' outside 0 to 2 (the default -1) changes nothing here.
                                    Select Case seciliIndex
                                        Case 0
                                            adres0.Checked = True
                                        Case 1
                                            adres1.Checked = True
                                        Case 2
                                            adres2.Checked = True
                                    End Select
                                End If
                            Else
                                Return False
                            End If


                            ' Runs after seciliIndex, so a pending TempAdres has the last word on
                            ' which address is checked.
                            AdresiSec()

                            dtAdres = Sabitler.DblServer.GetDataTableServer(("SELECT ID,KARTNO,DOGUMGUNU,EVLILIKGUNU,FK_PUAN_KART_TURU FROM CARI_PERAKENDE WHERE CARI=" & Id), "Cari form önemli gün bul")
                            If Not IsNothing(dtAdres) Then
                                If dtAdres.Rows.Count > 0 Then
                                    kartNoTxt.Tag = dtAdres.Rows(0).Item("ID").ToString
                                    kartNoTxt.Text = dtAdres.Rows(0).Item("KARTNO").ToString
                                    ' A database null clears the date editor instead of failing
                                    ' the Date conversion.
                                    dogumGunuTxt.EditValue = If(IsDBNull(dtAdres.Rows(0).Item("DOGUMGUNU")), Nothing, CObj(CType(dtAdres.Rows(0).Item("DOGUMGUNU"), Date)))
                                    evlilikGunuTxt.EditValue = If(IsDBNull(dtAdres.Rows(0).Item("EVLILIKGUNU")), Nothing, CObj(CType(dtAdres.Rows(0).Item("EVLILIKGUNU"), Date)))
                                    PUAN_KART_TURU.EditValue = Sabitler.Clng_(dtAdres.Rows(0).Item("FK_PUAN_KART_TURU"))
                                End If

                            End If
                        End If
                        Return True
                    Else
                        Return False
                    End If
                Else

                    ' When the connection check fails the user is told here, and the False below
                    ' lets the callers' retry loops try again.
                    Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.SqlBalantisorunu)
                End If
                Return False
            Catch ex As Exception

                Return False
            End Try
        End If
        Return True
    End Function

    ''' <summary>
    ''' Checks the enabled slot whose Tag matches TempAdres. If none match, the selection stays as
    ''' it is. Either way it shows CARI_LISTE and clears TempAdres so it is applied only once.
    ''' </summary>
    Private Sub AdresiSec()
        If TempAdres = 0 Then Exit Sub
        If adres0.Enabled AndAlso Sabitler.Clng_(adres0.Tag) = TempAdres Then
            adres0.Checked = True
        ElseIf adres1.Enabled AndAlso Sabitler.Clng_(adres1.Tag) = TempAdres Then
            adres1.Checked = True
        ElseIf adres2.Enabled AndAlso Sabitler.Clng_(adres2.Tag) = TempAdres Then
            adres2.Checked = True
        End If
        CARI_LISTE.Visible = True
        TempAdres = 0
    End Sub

    ''' <summary>
    ''' Saves the form. It validates first, then builds the CARI row, three CARI_ADRES rows and an
    ''' optional CARI_PERAKENDE row, and sends them in one call. On success it reloads to get
    ''' server-assigned ids before closing with OK.
    ''' </summary>
    Private Sub AKTAR_Click(sender As System.Object, e As System.EventArgs) Handles OK.Click
        If Not Saha_korol() Then
            Exit Sub
        End If

        Using dtsr As New DataServer
            If dtsr.IsConnetDatabase Then

                'Cari Bilgileri
                Dim tabOgeleri As New Collections.ArrayList
                ' The customer code comes from CARI_NO_VER, which asks the server for the next
                ' number and returns an empty string when it cannot build one.
                Dim hshTablo As New Collections.Hashtable From {{"ID", Id}, {"KOD", CARI_NO_VER()}, {"CARI_TUR", 1}, {"CARI_GRUP", cariGrupTxt.EditValue},
                                                       {"AD", cariAd.Text.Trim}, {"AKTIF", 1}, {"RISK_DAVRANISI", riskDavranisiTxt.EditValue},
                                                           {"VERGI_DAIRESI", vergiDairesiTxt.Text.Trim}, {"VERGI_NUMARASI", vergiNoTxt.Text.Trim},
                                                            {"DOVIZ_AD", Sabitler.DovizAdId}, {"CARI_TAKIP_SEKLI", 1}, {"POS_EKRANIDA_GOZUKUR", 1},
                                                            {"EMAIL", emailTxt.Text.Trim}, {"STOK_FIYAT_AD", FiyatAd_txt.EditValue}, {"SMS_ALMAZ", SMS_ALMAZ.Checked},
                                                            {"EMAIL_ALMAZ", EMAIL_ALMAZ.Checked}, {"ON_ODEMELI_KART", ON_ODEMELI_KART.Checked}}

                ' Adds the group's term, risk and permission defaults to the same table. It must
                ' run before the RISK override below, because the indexer assignment replaces the
                ' value that Add put there.
                GrupVarsayilanlariniVer(hshTablo)
                If ON_ODEMELI_KART.Checked Then
                    ' A prepaid card forces the risk limit to zero, whatever was typed or
                    ' inherited from the group.
                    hshTablo("RISK") = 0
                End If
                hshTablo.Add("CARI_POS_FIS_NOTU", CARI_POS_FIS_NOTU_TXT.Text)
                hshTablo.Add("TABLO", "CARI")
                hshTablo.Add("IS", "S")
                tabOgeleri.Add(hshTablo)

                'İş Adres bilgileri
                hshTablo = New Collections.Hashtable From {{"ID", Sabitler.Clng_(adres0.Tag)}, {"CARI", "FOREGEN_KEY"}, {"AD", adres0.Text.Trim},
                                                           {"ADRES", adresText0.Text.Trim}}
                ' If the chosen district id is a key in IlilceUstidkontrol, the mapped value is
                ' stored instead of the id picked in the editor.
                Dim ilIlce As Int64 = Sabitler.Clng_(ilIlce0.EditValue)
                If Sabitler.IlilceUstidkontrol.Contains(ilIlce) Then
                    ilIlce = Sabitler.Clng_(Sabitler.IlilceUstidkontrol(ilIlce))
                End If
                hshTablo.Add("ILILCE", ilIlce)
                hshTablo.Add("TELEFON", telefonIsTxt.Text.Trim)
                hshTablo.Add("TELEFON_CEP", telefonCepTxt.Text.Trim)
                ' Only the first address is flagged as default (VARSAYILAN 1). The other two are
                ' sent with 0.
                hshTablo.Add("VARSAYILAN", 1)
                hshTablo.Add("GUN", 1)
                hshTablo.Add("TABLO", "CARI_ADRES")
                hshTablo.Add("IS", "S")
                tabOgeleri.Add(hshTablo)

                'ev Adres bilgileri
                hshTablo = New Collections.Hashtable From {{"ID", Sabitler.Clng_(adres1.Tag)}, {"CARI", "FOREGEN_KEY"}, {"AD", adres1.Text.Trim},
                                                           {"ADRES", adresText1.Text.Trim}}

                ' Unlike the first address, the district already computed for the previous slot is
                ' passed as Clng_'s second argument. That value then takes part in this row's
                ' district.
                ilIlce = Sabitler.Clng_(ilIlce1.EditValue, ilIlce)
                If Sabitler.IlilceUstidkontrol.Contains(ilIlce) Then
                    ilIlce = Sabitler.Clng_(Sabitler.IlilceUstidkontrol(ilIlce), ilIlce)
                End If
                hshTablo.Add("ILILCE", ilIlce)
                ' This row takes the same phone numbers as the first address, read from the shared
                ' phone editors.
                hshTablo.Add("TELEFON", telefonIsTxt.Text.Trim)
                hshTablo.Add("TELEFON_CEP", telefonCepTxt.Text.Trim)
                hshTablo.Add("VARSAYILAN", 0)
                hshTablo.Add("GUN", 1)
                hshTablo.Add("TABLO", "CARI_ADRES")
                hshTablo.Add("IS", "S")
                tabOgeleri.Add(hshTablo)

                'diger adres bilgisi
                hshTablo = New Collections.Hashtable From {{"ID", Sabitler.Clng_(adres2.Tag)}, {"CARI", "FOREGEN_KEY"}, {"AD", adres2.Text.Trim},
                                                           {"ADRES", adresText2.Text.Trim}}

                ilIlce = Sabitler.Clng_(ilIlce2.EditValue, ilIlce)
                If Sabitler.IlilceUstidkontrol.Contains(ilIlce) Then
                    ilIlce = Sabitler.Clng_(Sabitler.IlilceUstidkontrol(ilIlce), ilIlce)
                End If
                hshTablo.Add("ILILCE", ilIlce)
                hshTablo.Add("TELEFON", telefonIsTxt.Text.Trim)
                hshTablo.Add("TELEFON_CEP", telefonCepTxt.Text.Trim)
                hshTablo.Add("VARSAYILAN", 0)
                hshTablo.Add("GUN", 1)
                hshTablo.Add("TABLO", "CARI_ADRES")
                hshTablo.Add("IS", "S")
                tabOgeleri.Add(hshTablo)

                ' The card record is sent only when a card number was entered. This matches
                ' KartNoKotrol, which enables the date editors only when the card box has text.
                If Not String.IsNullOrWhiteSpace(kartNoTxt.Text.Trim) Then
                    hshTablo = New Collections.Hashtable From {{"ID", kartNoTxt.Tag.ToString}, {"CARI", "FOREGEN_KEY"}, {"KARTNO", kartNoTxt.Text.Trim},
                                                               {"DOGUMGUNU", dogumGunuTxt.EditValue}, {"EVLILIKGUNU", evlilikGunuTxt.EditValue},
                                                               {"FK_PUAN_KART_TURU", PUAN_KART_TURU.EditValue},
                                                             {"TABLO", "CARI_PERAKENDE"},
                                                             {"IS", "S"}}
                    tabOgeleri.Add(hshTablo)
                End If

                ' All rows go to the server in one call under the YENI_CARI label. KayitDurumu
                ' then reports whether it failed and, if not, the resulting customer id.
                dtsr.LocalToServer(tabOgeleri, "YENI_CARI", Nothing)

                If Not dtsr.KayitDurumu.Hatavarmi Then
                    Id = dtsr.KayitDurumu.Id
                    Dim sonuc As Boolean
                    ' The selected slot is captured before the reload, because Bul rewrites the
                    ' address texts and their handlers change the checks.
                    Dim iSeciliAdresIndexi As Int32 = AdresSeciliinIndexi()
                    ' Up to four reload attempts, 25 ms apart. Success is needed to fill the
                    ' address Tags with the new ids before Bilgi is built.
                    For i As Integer = 0 To 3
                        sonuc = Bul(iSeciliAdresIndexi)
                        If sonuc Then Exit For
                        Threading.Thread.Sleep(25)
                    Next
                    If Not sonuc Then
                        Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.SqlBalantisorunu)
                    Else
                        ' Re-applies the selection after reloading. AdresSecilininIdsi then reads
                        ' the id of an address that now has a server row.
                        AdresSecIndexten(AdresSeciliinIndexi())
                        Bilgi = New CariBilgi With {.Id = Id,
                                .Adres = AdresSecilininIdsi(),
                                .Ad = cariAd.Text.Trim}
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                    End If
                End If
            Else
                ' Without a server connection nothing is saved and the form stays open.
                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.SqlBalantisorunu, "MERKEZ_DATAYA_BAGLANTI_YOK")
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Cancel and Abort (CARI_LISTE) close the form with different results, so the caller can tell
    ''' a plain cancel from the list request.
    ''' </summary>
    Private Sub VAZGEC_Click(sender As System.Object, e As System.EventArgs) Handles VAZGEC.Click
        Err.Clear()
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub CARI_LISTE_Click(sender As Object, e As EventArgs) Handles CARI_LISTE.Click
        Err.Clear()
        Me.DialogResult = Windows.Forms.DialogResult.Abort
    End Sub

    ''' <summary>
    ''' Adds the selected group's defaults to the customer table with Add. Any key already present
    ''' would make Add throw, so it must run before those keys are set elsewhere. With no row, it
    ''' adds only VADE, VADE_SECENEKLERI and RISK. Otherwise it copies the group's terms and
    ''' permissions and always sets SATIS_YAPILIR to 1.
    ''' </summary>
    Private Sub GrupVarsayilanlariniVer(ByRef grupVarsayilamlari As Collections.Hashtable)
        Using dtGrupVarsayilan As DataTable = Sabitler.DblLocal.GetDataTable("EXEC POS_CARI_GRUP_VARSAYILANLARINI_VER @GRUP =" & Sabitler.Clng_(cariGrupTxt.EditValue, 0).ToString)
            If IsNothing(dtGrupVarsayilan) OrElse dtGrupVarsayilan.Rows.Count = 0 Then
                grupVarsayilamlari.Add("VADE", "0"c)
                grupVarsayilamlari.Add("VADE_SECENEKLERI", 17)
                grupVarsayilamlari.Add("RISK", riskTxt.Text.Trim)
                Exit Sub
            End If
            grupVarsayilamlari.Add("VADE", dtGrupVarsayilan.Rows(0).Item("VADE"))
            grupVarsayilamlari.Add("VADE_FARKI", dtGrupVarsayilan.Rows(0).Item("VADE_FARKI"))
            grupVarsayilamlari.Add("VADE_SECENEKLERI", dtGrupVarsayilan.Rows(0).Item("VADE_SECENEKLERI"))
            ' A numeric risk the user typed beats the group's default risk, and anything
            ' non-numeric falls back to the group value.
            If IsNumeric(riskTxt.Text) Then
                grupVarsayilamlari.Add("RISK", riskTxt.Text.Trim)
            Else
                grupVarsayilamlari.Add("RISK", dtGrupVarsayilan.Rows(0).Item("RISK"))
            End If
            grupVarsayilamlari.Add("ISKONTO", dtGrupVarsayilan.Rows(0).Item("ISKONTO"))
            grupVarsayilamlari.Add("SATIS_YAPILIR", 1)
            grupVarsayilamlari.Add("ALIS_YAPILIR", dtGrupVarsayilan.Rows(0).Item("ALIS_YAPILIR"))
            grupVarsayilamlari.Add("ODEME_YAPILIR", dtGrupVarsayilan.Rows(0).Item("ODEME_YAPILIR"))
            grupVarsayilamlari.Add("IADE_ALINIR", dtGrupVarsayilan.Rows(0).Item("IADE_ALINIR"))
            grupVarsayilamlari.Add("IADE_VERILIR", dtGrupVarsayilan.Rows(0).Item("IADE_VERILIR"))
            grupVarsayilamlari.Add("SIPARIS_ZORUNLU", dtGrupVarsayilan.Rows(0).Item("SIPARIS_ZORUNLU"))
        End Using

    End Sub

    ''' <summary>
    ''' Checks fields in order and stops at the first failure, marking that editor and focusing it.
    ''' The name is required, at least one of the three address texts must be non-blank, the group
    ''' must be numeric, and the first address's district must be numeric even when only another
    ''' address is filled.
    ''' </summary>
    Private Function Saha_korol() As Boolean
        If cariAd.Text.Trim = "" Then
            ERRR.SetError(cariAd, Sabitler.SabitText.BosGecilemez, DevExpress.XtraEditors.DXErrorProvider.ErrorType.Critical)
            cariAd.Focus()
            Return False
        End If
        If adresText0.Text.Trim = "" And adresText1.Text.Trim = "" And adresText2.Text.Trim = "" Then
            ERRR.SetError(adresText0, Sabitler.SabitText.BosGecilemez, DevExpress.XtraEditors.DXErrorProvider.ErrorType.Critical)
            adresText0.Focus()
            Return False
        End If

        If Not IsNumeric(cariGrupTxt.EditValue) Then
            ERRR.SetError(cariGrupTxt, Sabitler.SabitText.BosGecilemez, DevExpress.XtraEditors.DXErrorProvider.ErrorType.Critical)
            cariGrupTxt.Focus()
            Return False
        End If


        If Not IsNumeric(ilIlce0.EditValue) Then
            ERRR.SetError(ilIlce0, Sabitler.SabitText.BosGecilemez, DevExpress.XtraEditors.DXErrorProvider.ErrorType.Critical)
            ilIlce0.Focus()
            Return False
        End If
        Return True
    End Function

    Private Sub CARI_GRUPLE_EditValueChanged(sender As Object, e As EventArgs) Handles cariGrupTxt.EditValueChanged
        CariGrupSecildi()
    End Sub

    ''' <summary>
    ''' Applies the selected group's defaults. The risk is replaced only for a new customer, or when
    ''' the current risk is zero or cannot be read as a decimal. The price list is always replaced.
    ''' </summary>
    Private Sub CariGrupSecildi()
        Using dt As DataTable = Sabitler.DblLocal.GetDataTable("EXEC POS_CARI_GRUP_SECILDI @GRUP=" & Sabitler.Clng_(cariGrupTxt.EditValue, 0).ToString)
            If Not IsNothing(dt) Then
                If Id = 0 OrElse Sabitler.CDec_(riskTxt.Text, 0) = 0 Then
                    riskTxt.Text = dt.Rows(0).Item("RISK").ToString
                End If
                FiyatAd_txt.EditValue = Sabitler.Clng_(dt.Rows(0).Item("STOK_FIYAT_AD"), 0)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Turns a series template into a code prefix. The last character is kept as a separator only
    ''' when it is "." or "-". The part before it picks a pattern: "dd/mm/yyyy." gives two-digit
    ''' day, two-digit month and four-digit year followed by ".", and "hm-" at 9:07 gives "0907-". A
    ''' template such as "ABC" matches no pattern and comes back unchanged, and so does "dd/mm/yyyy"
    ''' with no final character to drop.
    ''' </summary>
    Private Function SERI_URET(ByVal seri As String) As String
        Dim tarihSeri As String = ""
        Dim girilenSeri As String = ""
        If seri.Length > 0 Then
            girilenSeri = Mid(seri, 1, seri.Length - 1).Trim
        End If
        tarihSeri = seri.Substring(seri.Length - 1, 1)

        If tarihSeri <> "." AndAlso tarihSeri <> "-" Then
            tarihSeri = ""
        End If

        Select Case girilenSeri
            Case "dd/mm/yyyy"
                Return Date.Now.Day.ToString.PadLeft(2, "0"c) & Date.Now.Month.ToString().PadLeft(2, "0"c) & Date.Now.Year & tarihSeri
            Case "yyyy/mm/dd"
                Return Date.Now.Year & Date.Now.Month.ToString().PadLeft(2, "0"c) & Date.Now.Day.ToString.PadLeft(2, "0"c) & tarihSeri
            Case "hm"
                Return Date.Now.Hour.ToString.PadLeft(2, "0"c) & Date.Now.Minute.ToString().PadLeft(2, "0"c) & tarihSeri

            Case Else
                Return seri
        End Select
    End Function

    ''' <summary>
    ''' Builds the next customer code. It reads the series and first number for document type 26
    ''' from KOD_BELGE_VER, expands the series with SERI_URET, and asks CARI_NO_VER for the last
    ''' code under that series. With no earlier code the first number is appended. Any failure or
    ''' missing data yields an empty string.
    ''' </summary>
    Public Function CARI_NO_VER() As String
        Try
            If Sabitler.DblServer.IsConnetDatabase Then
                Dim hshdegiskenler As New Collections.Hashtable From {{"FIS_TURU", 26}, {"PC_ID", Sabitler.PcId}}
                Using dtSeri As DataTable = Sabitler.DblServer.GetDataTableServer("KOD_BELGE_VER", hshdegiskenler)

                    If Not IsNothing(dtSeri) AndAlso dtSeri.Rows.Count > 0 Then
                        hshdegiskenler.Clear()
                        Dim seri As String = SERI_URET(dtSeri.Rows(0).Item("SERI").ToString.Trim)
                        hshdegiskenler.Add("SERI", seri)

                        Dim yeniKod As String = Sabitler.DblServer.Degerver("CARI_NO_VER", hshdegiskenler)
                        If yeniKod = "" Then
                            Return seri & dtSeri.Rows(0).Item("ILK_NO").ToString.Trim
                        End If
                        ' The numeric part is what follows seri at the start of the last code.
                        Dim sonKodStr As String = If(yeniKod.StartsWith(seri, StringComparison.Ordinal), yeniKod.Substring(seri.Length), yeniKod)
                        If IsNumeric(sonKodStr) Then
                            ' Increments while keeping the width. With seri "C" and last code
                            ' "C0099", the number part "0099" becomes 100 and is padded to "0100",
                            ' giving "C0100". From "C999" it grows to "C1000", because padding
                            ' only happens when the old part is longer.
                            Dim sirdaktiNo As String = (Sabitler.Clng_(sonKodStr) + 1).ToString
                            Return seri & If(sonKodStr.Length > sirdaktiNo.Length, sirdaktiNo.PadLeft(sonKodStr.Length, "0"c), sirdaktiNo)
                        Else

                            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Hata, "KOD_YAPISI_BOZUK", yeniKod.ToString)

                            Return ""
                        End If
                    End If
                    Return ""
                End Using


            End If
            Return ""
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Slots 1 and 2 follow their text. Clearing the text disables the slot and moves the check to
    ''' slot 0. Typing enables and checks it. Because a disabled slot is ignored by the selection
    ''' helpers, an emptied address can never be the chosen one.
    ''' </summary>
    Private Sub ADRES_2_TextChanged(sender As Object, e As EventArgs) Handles adresText1.TextChanged
        If adresText1.Text.Trim = "" Then
            adres1.Enabled = False
            adres0.Checked = True
        Else
            adres1.Enabled = True
            adres1.Checked = True
        End If

    End Sub

    Private Sub ADRES_3_TextChanged(sender As Object, e As EventArgs) Handles adresText2.TextChanged
        If adresText2.Text.Trim = "" Then
            adres2.Enabled = False
            adres0.Checked = True
        Else
            adres2.Enabled = True
            adres2.Checked = True
        End If
    End Sub

    Private Sub Carifrm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            VAZGEC.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Fallback for AdresSeciliinIndexi: the first slot with non-blank text, or 0 when all are
    ''' blank.
    ''' </summary>
    Private Function AdresIlkDoluOlaninIndexi() As Int32
        If adresText0.Text.Trim <> "" Then
            Return 0
        ElseIf adresText1.Text.Trim <> "" Then
            Return 1
        ElseIf adresText2.Text.Trim <> "" Then
            Return 2
        End If
        Return 0
    End Function

    ''' <summary>
    ''' A slot counts as selected only when it is both checked and enabled. If none is, the first
    ''' filled slot is used.
    ''' </summary>
    Public Function AdresSeciliinIndexi() As Int32
        If adres0.Checked AndAlso adres0.Enabled Then
            Return 0
        ElseIf adres1.Checked AndAlso adres1.Enabled Then
            Return 1
        ElseIf adres2.Checked AndAlso adres2.Enabled Then
            Return 2
        End If
        Return AdresIlkDoluOlaninIndexi()
    End Function

    Private Sub AdresSecIndexten(ByVal I As Int32)
        Select Case I
            Case 0
                adres0.Checked = True
            Case 1
                adres1.Checked = True
            Case 2
                adres2.Checked = True
            Case Else
                adres0.Checked = True
        End Select
    End Sub
    ''' <summary>
    ''' Returns the Tag of the checked, enabled slot, or slot 0's Tag when none qualifies. For a new
    ''' customer this is meaningful only after Bul has reloaded the Tags.
    ''' </summary>
    Public Function AdresSecilininIdsi() As Int64
        If adres0.Checked AndAlso adres0.Enabled Then
            Return Sabitler.Clng_(adres0.Tag)
        ElseIf adres1.Checked AndAlso adres1.Enabled Then
            Return Sabitler.Clng_(adres1.Tag)
        ElseIf adres2.Checked AndAlso adres2.Enabled Then
            Return Sabitler.Clng_(adres2.Tag)
        End If
        Return Sabitler.Clng_(adres0.Tag)
    End Function

    ''' <summary>
    ''' Detaches the lookup editors from their data tables as the form closes.
    ''' </summary>
    Private Sub Carifrm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        cariGrupTxt.Properties.DataSource = Nothing
        FiyatAd_txt.Properties.DataSource = Nothing
        ilIlce0.Properties.DataSource = Nothing
        ilIlce1.Properties.DataSource = Nothing
        ilIlce2.Properties.DataSource = Nothing
    End Sub

    ''' <summary>
    ''' Releases the mouse capture and sends the form a non-client left-button-down on its caption
    ''' (0xA1 with hit-test 2). Windows then moves the form while the header is dragged.
    ''' </summary>
    Private Sub FormTasi(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CARI_TANITIM.MouseDown
        CARI_TANITIM.Capture = False
        Dim Msg As Message = Message.Create(Me.Handle, &HA1, New IntPtr(2), IntPtr.Zero)
        Me.DefWndProc(Msg)
    End Sub

    Private Sub kartNoTxt_EditValueChanged(sender As Object, e As EventArgs) Handles kartNoTxt.EditValueChanged
        KartNoKotrol()
    End Sub

    ''' <summary>
    ''' The date editors are enabled only while a card number is present, because the dates are
    ''' saved only as part of the card record.
    ''' </summary>
    Private Sub KartNoKotrol()
        If kartNoTxt.Text = "" Then
            dogumGunuTxt.Enabled = False
            evlilikGunuTxt.Enabled = False
        Else
            dogumGunuTxt.Enabled = True
            evlilikGunuTxt.Enabled = True
        End If
    End Sub

    Private Sub klvyy_Click(sender As Object, e As EventArgs) Handles klvyy.Click
        ' Opens the on-screen keyboard with a fixed argument string ending in this form's name.
        Sabitler.KlavyeButon.LaunchOnScreenKeyboard("false 7 " & Me.Name)
    End Sub
End Class
