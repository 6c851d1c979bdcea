' Creates or edits one account: its group, tax and contact fields, up to three addresses and up to
' five card numbers. The caller sets Id, and may set TempAdres and Engegtasyon, before the form
' loads, because Load reads them. Load fills the lookups and applies group defaults, then Bul
' copies a stored account into the controls. OkClick validates through SahaKontrol and builds a
' list of hashtables: the account row, three address rows, one row per filled card and an optional
' sync row, each tagged with TABLO. It hands the list to SaveCari, reloads through Bul and exposes
' the result in Bilgi with DialogResult OK.
Imports Extensions

Public Class Carifrm
    ''' <summary>
    ''' Set only after a successful save or by BOSALT; the caller reads it once the dialog returns
    ''' OK.
    ''' </summary>
    Public Bilgi As CariBilgi
    Private _id As Int64
    ''' <summary>
    ''' A positive value shows the installment button and zero or below hides it. Whether that
    ''' button is enabled is decided separately by the permission checks in Load. Assigning the
    ''' returned ID after a first save is what makes the button appear for a new account.
    ''' </summary>
    Public Property Id() As Int64
        Get
            Return _id
        End Get
        Set(ByVal value As Int64)
            _id = value
            If (_id > 0) Then
                Me.btnTaksitBilgileri.Visible = True
            Else
                Me.btnTaksitBilgileri.Visible = False
            End If
        End Set
    End Property
    ''' <summary>
    ''' When True and a positive integration default group is configured, that group replaces the
    ''' location default in Load, so it must be set before the form is shown.
    ''' </summary>
    Public Engegtasyon As Boolean = False
    ''' <summary>
    ''' Steps run in a fixed order: pick _grp, fill the lookups with it preselected, apply group
    ''' defaults, translate captions, then let Bul overwrite everything with stored values for an
    ''' existing account. Example: the field default is 1, the location default is 4, Engegtasyon is
    ''' True and the integration default is 7, so the group becomes 7. ResumeLayout sits in Finally,
    ''' so layout resumes even when loading throws.
    ''' </summary>
    Private Sub Carifrm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.SuspendLayout()
        Try
            If Sabitler.VarsayilanCariGrupLokasyon > 0 Then
                _grp = Sabitler.VarsayilanCariGrupLokasyon
            End If
            If Engegtasyon And (Sabitler.VarsayilanEntagrasyonCariGrubu > 0) Then
                _grp = Sabitler.VarsayilanEntagrasyonCariGrubu
            End If
            ' Only groups flagged for the POS screen and marked active are offered, with _grp
            ' preselected.
            Sabitler.DblLocal.SetTreeListLookUpEditData("SELECT ID,AD,USTID FROM CARI_GRUP  WHERE POS_EKRANIDA_GOZUKUR=1 AND AKTIF=1  ORDER BY AD", cariGrupTxt, _grp, True)
            ' Each address slot gets its own copy of the same province/district tree, preselected
            ' with the configured default.
            Sabitler.DblLocal.SetTreeListLookUpEditData("SELECT ID,AD,USTID FROM ILILCE   ORDER BY AD", ilIlce0, Sabitler.IlIlce, False)
            Sabitler.DblLocal.SetTreeListLookUpEditData("SELECT ID,AD,USTID FROM ILILCE   ORDER BY AD", ilIlce1, Sabitler.IlIlce, False)
            Sabitler.DblLocal.SetTreeListLookUpEditData("SELECT ID,AD,USTID FROM ILILCE   ORDER BY AD", ilIlce2, Sabitler.IlIlce, False)

            Sabitler.DblLocal.SetControlData("SELECT ID,AD FROM FK_PUAN_KART_TURU  ", PUAN_KART_TURU, 0, False)
            Sabitler.DblLocal.SetControlData("SELECT ID,AD FROM RISK_DAVRANISI  ", riskDavranisiTxt, 3, False)
            Sabitler.DblLocal.SetControlData("SELECT ID,AD FROM STOK_FIYAT_AD", FiyatAd_txt, Sabitler.KullaniciFiyatId, False)

            ' An empty group tree shows a message and skips CariGrupSecildi, which would otherwise
            ' query using an empty edit value.
            If cariGrupTxt.Properties.TreeList.Nodes.Count = 0 Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.BOSGECILEMEZ, "POS_ICIN_CARI_GRUP_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            Else
                ' Group risk and price list are filled before Bul, so an existing account's stored
                ' values replace them afterwards.
                CariGrupSecildi()
            End If
            Sabitler.Dil.Change(Me)
            ' The address radios take translated captions keyed by control name, and OkClick saves
            ' these captions as each address row's AD.
            adres0.Text = Sabitler.Dil.Cevir(adres0.Name, False)
            adres1.Text = Sabitler.Dil.Cevir(adres1.Name, False)
            adres2.Text = Sabitler.Dil.Cevir(adres2.Name, False)
            ' Lets queued window messages run, including any raised by the fills above, before Bul
            ' loads data.
            Application.DoEvents()
            ' -1 matches no case in Bul's selection switch, so no address is forced; only
            ' TempAdres, through AdresiSec, can choose one here. For a new account (Id 0) Bul
            ' returns at once.
            Bul(-1)
            ' A new account gets the first card type in the table. Rows(0) needs at least one row;
            ' otherwise the exception reaches the empty Catch. The permission steps still run in
            ' Finally.
            If Id = 0 Then
                Me.PUAN_KART_TURU.EditValue = TryCast(Me.PUAN_KART_TURU.Properties.DataSource, DataTable).Rows(0)(0)
                Me.TOPLAM_PROMASYONLARINDAN_YARALANIR.Checked = True
                Me.URUN_PROMASYONUNDAN_YARALANIR.Checked = True
            End If
        Catch ex As Exception
        Finally
            ' The permission steps sit in Finally, so they apply even after a failed load. The
            ' installment button is enabled only when the credit permission and Sabitler.Ts are
            ' both true.
            If Sabitler.Yetki.Veresiye Then
                btnTaksitBilgileri.Enabled = Sabitler.Ts
            Else
                btnTaksitBilgileri.Enabled = False
            End If
            ' When Yetki.RiskLimitiniDegistiremez is set, both the risk behaviour and the risk
            ' amount are locked.
            riskDavranisiTxt.Enabled = Not Sabitler.Yetki.RiskLimitiniDegistiremez
            riskTxt.Enabled = Not Sabitler.Yetki.RiskLimitiniDegistiremez
            Me.cariAd.Focus()
            Me.ResumeLayout()
        End Try
    End Sub
    ''' <summary>
    ''' Runs every time the form is activated, not just the first time, and puts the caret after any
    ''' existing name.
    ''' </summary>
    Private Sub Carifrm_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        cariAd.Focus()
        cariAd.SelectionStart = cariAd.Text.Length
    End Sub
    ''' <summary>
    ''' Returns True without touching controls when Id is zero or below. For a positive Id it
    ''' returns True after loading. It returns False when there is no connection (a message is
    ''' shown), when the account or address query yields nothing, or when any exception is
    ''' swallowed. Controls filled before a failure keep their new values. seciliIndex 0 to 2 checks
    ''' the matching address radio; any other value leaves the selection alone.
    ''' </summary>
    Public Function Bul(Optional seciliIndex As Integer = -1) As Boolean
        If Id > 0 Then
            Try
                If (Sabitler.DblLocal.HasConnetDatabase) Then
                    Using ozelgun = Sabitler.DblLocal.GetDataTable("EXEC POS_CARIFRM_BUL @ID=" & Id)
                        If (ozelgun.NotNothing) Then
                            ' _grp is updated as well as the editor. Setting cariGrupTxt fires
                            ' CariGrupSecildi through EditValueChanged, which can rewrite risk and
                            ' price list. Risk and price list are therefore assigned after this
                            ' line, so the stored values are the ones that remain.
                            _grp = Sabitler.Clng_(ozelgun.Value.Rows(0)("CARI_GRUP"), 0)
                            cariGrupTxt.EditValue = _grp
                            cariAd.Text = ozelgun.Value.Rows(0)("AD").ToString
                            riskDavranisiTxt.EditValue = ozelgun.Value.Rows(0)("RISK_DAVRANISI")
                            vergiDairesiTxt.Text = ozelgun.Value.Rows(0)("VERGI_DAIRESI").ToString
                            vergiNoTxt.Text = ozelgun.Value.Rows(0)("VERGI_NUMARASI").ToString

                            emailTxt.Text = ozelgun.Value.Rows(0)("EMAIL").ToString
                            riskTxt.Text = ozelgun.Value.Rows(0)("RISK").ToString
                            FiyatAd_txt.EditValue = Sabitler.Clng_(ozelgun.Value.Rows(0)("STOK_FIYAT_AD"), 0)

                            CARI_POS_FIS_NOTU_TXT.Text = ozelgun.Value.Rows(0)("CARI_POS_FIS_NOTU").ToString
                            EMAIL_ALMAZ.Checked = Sabitler.CBool_(ozelgun.Value.Rows(0)("EMAIL_ALMAZ"), False)
                            SMS_ALMAZ.Checked = Sabitler.CBool_(ozelgun.Value.Rows(0)("SMS_ALMAZ"), False)
                            ON_ODEMELI_KART.Checked = Sabitler.CBool_(ozelgun.Value.Rows(0)("ON_ODEMELI_KART"), False)
                            TOPLAM_PROMASYONLARINDAN_YARALANIR.Checked = Sabitler.CBool_(ozelgun.Value.Rows(0)("TOPLAM_PROMASYONLARINDAN_YARALANIR"), False)
                            URUN_PROMASYONUNDAN_YARALANIR.Checked = Sabitler.CBool_(ozelgun.Value.Rows(0)("URUN_PROMASYONUNDAN_YARALANIR"), False)
                            ' The three oldest active addresses by ID fill slots 0, 1 and 2 in
                            ' that order. Only slot 0 reads the phone columns, because the form
                            ' has a single set of phone fields. A slot with no matching row keeps
                            ' its previous Tag, text and enabled state.
                            Using ozelgunAdres = Sabitler.DblLocal.GetDataTable("SELECT TOP 3 ID,AD,ADRES,ILILCE,TELEFON,TELEFON_CEP,TELEFON_SMS FROM CARI_ADRES WHERE ISNULL(AKTIF,1) = 1 AND CARI=" & Id & "ORDER BY ID")
                                If (ozelgunAdres.NotNothing) Then
                                    For a = 0 To ozelgunAdres.Value.Rows.Count - 1
                                        Select Case a
                                            Case 0
                                                adres0.Tag = ozelgunAdres.Value.Rows(a)("ID").ToString
                                                adresText0.Text = ozelgunAdres.Value.Rows(a)("ADRES").ToString
                                                ilIlce0.EditValue = ozelgunAdres.Value.Rows(a)("ILILCE")
                                                telefonIsTxt.Text = ozelgunAdres.Value.Rows(a)("TELEFON").ToString
                                                telefonCepTxt.Text = ozelgunAdres.Value.Rows(a)("TELEFON_CEP").ToString
                                                telefonSmsTxt.Text = ozelgunAdres.Value.Rows(a)("TELEFON_SMS").ToString
                                                ' An enabled radio marks a slot as holding a real
                                                ' address; AdresSeciliinIndexi and
                                                ' AdresSecilininIdsi ignore disabled ones. The text
                                                ' writes for slots 1 and 2 also fire their
                                                ' TextChanged handlers, which enable and check those
                                                ' radios as the rows load.
                                                adres0.Enabled = True
                                            Case 1
                                                adres1.Tag = ozelgunAdres.Value.Rows(a)("ID").ToString
                                                adresText1.Text = ozelgunAdres.Value.Rows(a)("ADRES").ToString
                                                ilIlce1.EditValue = ozelgunAdres.Value.Rows(a)("ILILCE")
                                                adres1.Enabled = True
                                            Case 2
                                                adres2.Tag = ozelgunAdres.Value.Rows(a)("ID").ToString
                                                adresText2.Text = ozelgunAdres.Value.Rows(a)("ADRES").ToString
                                                ilIlce2.EditValue = ozelgunAdres.Value.Rows(a)("ILILCE")
                                                adres2.Enabled = True
                                        End Select
                                    Next
                                    ' Applied after the loop, so an explicit index takes priority
                                    ' over whatever the text-change handlers checked during
                                    ' loading.
                                    Select Case seciliIndex
                                        Case 0
                                            adres0.Checked = True
                                        Case 1
                                            adres1.Checked = True
                                        Case 2
                                            adres2.Checked = True
                                    End Select
                                Else
                                    ' Returning from inside the nested Using blocks still disposes
                                    ' both results.
                                    Return False
                                End If
                            End Using
                            ' Runs after the Tags hold the stored IDs, so TempAdres can be matched
                            ' against them.
                            AdresiSec()
                            ' Lists cards for this account in ID order, excluding rows whose
                            ' number contains the marker text "Kapalı". Only the first five are
                            ' shown. GetKartNo blanks that marker again as a second check.
                            Using ozelgunPerek = Sabitler.DblLocal.GetDataTable("SELECT ID,KARTNO,DOGUMGUNU,EVLILIKGUNU,FK_PUAN_KART_TURU FROM CARI_PERAKENDE WHERE KARTNO NOT Like '%Kapalı%' AND CARI=" & Id & " ORDER BY ID")
                                ' The first card row supplies the birth date, marriage date and
                                ' card type for the whole form. The later rows only fill card
                                ' number text and Tag.
                                If (ozelgunPerek.NotNothing) AndAlso ozelgunPerek.Value.Rows.Count > 0 Then

                                    Dim kartNo As String = GetKartNo(ozelgunPerek, 0)
                                    If kartNo.ExNotEmpty Then
                                        kartNoTxt1.Tag = ozelgunPerek.Value.Rows(0)("ID").ToString
                                        kartNoTxt1.Text = kartNo
                                    End If

                                    dogumGunuTxt.EditValue = Sabitler.CDate_(ozelgunPerek.Value.Rows(0)("DOGUMGUNU"))
                                    evlilikGunuTxt.EditValue = Sabitler.CDate_(ozelgunPerek.Value.Rows(0)("EVLILIKGUNU"))

                                    ' A stored card type replaces the first-type default that Load
                                    ' chose for new accounts.
                                    PUAN_KART_TURU.EditValue = Sabitler.Clng_(ozelgunPerek.Value.Rows(0)("FK_PUAN_KART_TURU"), 0)
                                    If (ozelgunPerek.Value.Rows.Count > 1) Then
                                        kartNo = GetKartNo(ozelgunPerek, 1)
                                        If kartNo.ExNotEmpty Then
                                            kartNoTxt2.Tag = ozelgunPerek.Value.Rows(1)("ID").ToString
                                            kartNoTxt2.Text = kartNo
                                        End If
                                    End If
                                    If (ozelgunPerek.Value.Rows.Count > 2) Then
                                        kartNo = GetKartNo(ozelgunPerek, 2)
                                        If kartNo.ExNotEmpty Then
                                            kartNoTxt3.Tag = ozelgunPerek.Value.Rows(2)("ID").ToString
                                            kartNoTxt3.Text = kartNo
                                        End If
                                    End If
                                    If (ozelgunPerek.Value.Rows.Count > 3) Then
                                        kartNo = GetKartNo(ozelgunPerek, 3)
                                        If kartNo.ExNotEmpty Then
                                            kartNoTxt4.Tag = ozelgunPerek.Value.Rows(3)("ID").ToString
                                            kartNoTxt4.Text = kartNo
                                        End If
                                    End If
                                    If (ozelgunPerek.Value.Rows.Count > 4) Then
                                        kartNo = GetKartNo(ozelgunPerek, 4)
                                        If kartNo.ExNotEmpty Then
                                            kartNoTxt5.Tag = ozelgunPerek.Value.Rows(4)("ID").ToString
                                            kartNoTxt5.Text = kartNo
                                        End If
                                    End If
                                End If
                            End Using
                            Return True
                        Else
                            Return False
                        End If
                    End Using
                Else
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.SQL_BALANTISORUNU, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                    Return False
                End If
            Catch
                Return False
            End Try
        Else
            ' A new account has nothing to load, so it counts as success and the form stays blank.
            Return True
        End If


    End Function
    ''' <summary>
    ''' Trims the number and turns any value containing the marker text into an empty string.
    ''' Callers skip empty results, so that slot's Tag and text stay untouched.
    ''' </summary>
    Private Function GetKartNo(ozelgun As Utility.ResultDataTable, rowNumber As Integer) As String
        Dim kartno As String = ozelgun.Value.Rows(rowNumber)("KARTNO").ToString().Trim()
        If (kartno.Contains("Kapalı")) Then
            kartno = String.Empty
        End If
        Return kartno
    End Function
    ''' <summary>
    ''' TempAdres is a one-shot address ID supplied by the caller. It is compared with the Tags of
    ''' enabled slots in order 0, 1, 2, and the first match is checked. Example: TempAdres 42 with
    ''' adres1.Tag "42" checks adres1. The list and clear buttons become visible whether or not a
    ''' slot matched. Resetting TempAdres to 0 stops later Bul calls, such as the reload after
    ''' saving, from applying it again.
    ''' </summary>
    Private Sub AdresiSec()
        If TempAdres = 0 Then
            Exit Sub
        End If
        If adres0.Enabled AndAlso Sabitler.Clng_(adres0.Tag, 0) = TempAdres Then
            adres0.Checked = True
        ElseIf adres1.Enabled AndAlso Sabitler.Clng_(adres1.Tag, 0) = TempAdres Then
            adres1.Checked = True
        ElseIf adres2.Enabled AndAlso Sabitler.Clng_(adres2.Tag, 0) = TempAdres Then
            adres2.Checked = True
        End If
        CARI_LISTE.Visible = True
        BOSALT.Visible = True
        TempAdres = 0
    End Sub
    ''' <summary>
    ''' Read during Load through Bul, so it must be set before the form is shown.
    ''' </summary>
    Public TempAdres As Int64 = 0
    ''' <summary>
    ''' Set from the global default when the form is created; Load may replace it before the group
    ''' lookup is filled.
    ''' </summary>
    Private _grp As Int64 = Sabitler.VarsayilanCariGrup

    ''' <summary>
    ''' Validates the fields, optionally takes SMS consent, builds the row list, saves it, then
    ''' reloads and returns OK. When validation or the save fails, the form stays open.
    ''' </summary>
    Private Sub OkClick(sender As System.Object, e As System.EventArgs) Handles OK.Click
        If SahaKontrol() = False Then
            Exit Sub
        End If
        ' Runs only for new accounts when the setting is on. The phone is chosen from the SMS,
        ' mobile and work fields, in that order, using the first that passes ExIsTelefonMobil.
        ' With no valid number, no dialog opens and SMS_ALMAZ keeps its value; otherwise it
        ' becomes the inverse of the dialog's Status.
        If Sabitler.PostanCariTanitirkenSmsOnayiAlinir Then
            If Id = 0 Then
                Dim original As String = telefonSmsTxt.Text
                If Not original.ExIsTelefonMobil Then
                    original = telefonCepTxt.Text
                End If
                If Not original.ExIsTelefonMobil Then
                    original = telefonIsTxt.Text
                End If
                If original.ExIsTelefonMobil Then
                    Using sms As New SmsOnayFromu(original)
                        sms.ShowDialog()
                        SMS_ALMAZ.Checked = Not sms.Status
                    End Using
                End If
            End If
        End If

        ' The save uses its own LocalDataLayer instance, disposed when the handler ends, rather
        ' than the shared Sabitler.DblLocal.
        Using ct As New LocalDataLayer
            If ct.HasConnetDatabase Then
                Dim dcari As New ArrayList
                Dim dcariTable As New Hashtable
                dcariTable.Add("ID", Id)
                dcariTable.Add("CARI_GRUP", cariGrupTxt.EditValue)

                dcariTable.Add("AD", cariAd.Text.Trim)
                dcariTable.Add("AKTIF", 1)
                dcariTable.Add("RISK_DAVRANISI", riskDavranisiTxt.EditValue)

                dcariTable.Add("VERGI_DAIRESI", vergiDairesiTxt.Text.Trim)
                dcariTable.Add("DOVIZ_AD", Sabitler.DovizAdId)

                dcariTable.Add("CARI_TAKIP_SEKLI", 1)
                dcariTable.Add("POS_EKRANIDA_GOZUKUR", 1)
                dcariTable.Add("EMAIL", emailTxt.Text.Trim)

                dcariTable.Add("VERGI_NUMARASI", vergiNoTxt.Text.Trim)
                dcariTable.Add("STOK_FIYAT_AD", FiyatAd_txt.EditValue)

                dcariTable.Add("SMS_ALMAZ", SMS_ALMAZ.Checked)
                dcariTable.Add("EMAIL_ALMAZ", EMAIL_ALMAZ.Checked)
                dcariTable.Add("ON_ODEMELI_KART", ON_ODEMELI_KART.Checked)
                dcariTable.Add("TOPLAM_PROMASYONLARINDAN_YARALANIR", TOPLAM_PROMASYONLARINDAN_YARALANIR.Checked)
                dcariTable.Add("URUN_PROMASYONUNDAN_YARALANIR", URUN_PROMASYONUNDAN_YARALANIR.Checked)


                ' These fields are added only for a new account. An update leaves them out of the
                ' row, so their stored values are not sent.
                If Id = 0 Then
                    dcariTable.Add("DOVIZ_KUR_SECIMI", Sabitler.DovizKurSecimiId)
                    dcariTable.Add("E_FATURA_TIPI", Sabitler.VarsayilanEFaturaTipi)
                    dcariTable.Add("KOD", GetCariKodu())

                    dcariTable.Add("CARI_TUR", 1)
                End If
                ' A new account takes group defaults, which also supply RISK. An existing account
                ' sends the risk text parsed as a decimal, with 0 when it does not parse.
                If _id = 0 Then
                    GrupVarsayilanlariniVer(dcariTable)
                Else
                    If dcariTable.ContainsKey("RISK") Then
                        dcariTable.Item("RISK") = Sabitler.Conv.CDec_(riskTxt.Text.Trim, 0D)
                    Else
                        dcariTable.Add("RISK", Sabitler.Conv.CDec_(riskTxt.Text.Trim, 0D))
                    End If
                End If
                ' The indexer adds RISK when it is missing. Example: a new account whose group
                ' risk is 500 with the prepaid box checked is saved with risk 0.
                If ON_ODEMELI_KART.Checked Then
                    dcariTable.Item("RISK") = 0
                End If
                dcariTable.Add("CARI_POS_FIS_NOTU", CARI_POS_FIS_NOTU_TXT.Text)
                If Id = 0 Then
                    ' A CLIENT_ID GUID is sent only for inserts; child rows below follow the same
                    ' rule using their own ID of 0.
                    dcariTable.Add("CLIENT_ID", Guid.NewGuid.ToString)
                End If
                dcariTable.Add("TABLO", "CARI")
                dcariTable.Add("IS", "S")
                dcari.Add(dcariTable)

                ' Exactly one of the three address rows gets VARSAYILAN 1; an out-of-range index
                ' falls back to slot 0.
                Dim adresindex As Integer = AdresSeciliinIndexi()
                If adresindex < 0 Or adresindex > 2 Then
                    adresindex = 0
                End If

                ' Tag holds the stored address ID, and an empty or non-numeric Tag gives 0, which
                ' marks the row as new.
                Dim adres0Id = Sabitler.Clng_(adres0.Tag, 0)
                Dim adres0Table As New Hashtable
                adres0Table.Add("ID", adres0Id)
                adres0Table.Add("CARI", "FOREGEN_KEY")


                adres0Table.Add("AD", adres0.Text.Trim)
                adres0Table.Add("ADRES", adresText0.Text.Trim)
                ' A province/district ID listed as a key in IlilceUstidkontrol is replaced by its
                ' mapped value. l0 carries over to the next slots as their fallback. Example: slot
                ' 0 resolves to 34 and slot 1's editor is empty, so slot 1 is also sent with 34.
                Dim l0 = Sabitler.Clng_(ilIlce0.EditValue, 0)
                If Sabitler.IlilceUstidkontrol.Contains(l0) Then
                    l0 = Sabitler.Clng_(Sabitler.IlilceUstidkontrol(l0), 0)
                End If
                adres0Table.Add("ILILCE", l0)
                adres0Table.Add("TELEFON", telefonIsTxt.Text.Trim)
                adres0Table.Add("TELEFON_CEP", telefonCepTxt.Text.Trim)
                adres0Table.Add("TELEFON_SMS", telefonSmsTxt.Text.Trim)
                adres0Table.Add("VARSAYILAN", If(adresindex = 0, 1, 0))
                adres0Table.Add("GUN", 1)
                adres0Table.Add("AKTIF", 1)
                If adres0Id = 0 Then
                    adres0Table.Add("CLIENT_ID", Sabitler.GetGuid)
                End If
                adres0Table.Add("TABLO", "CARI_ADRES")
                adres0Table.Add("IS", "S")
                dcari.Add(adres0Table)


                ' All three address rows are added on every save, including slots whose address
                ' text is empty.
                Dim adres1Id = Sabitler.Clng_(adres1.Tag, 0)
                Dim adres1Table As New Hashtable
                adres1Table.Add("ID", adres1Id)
                adres1Table.Add("CARI", "FOREGEN_KEY")
                adres1Table.Add("AD", adres1.Text.Trim)
                adres1Table.Add("ADRES", adresText1.Text.Trim)
                l0 = Sabitler.Clng_(ilIlce1.EditValue, l0)
                If Sabitler.IlilceUstidkontrol.Contains(l0) Then
                    l0 = Sabitler.Clng_(Sabitler.IlilceUstidkontrol(l0), l0)
                End If
                adres1Table.Add("ILILCE", l0)
                ' Slots 1 and 2 repeat the work and mobile phones from the shared fields and send
                ' no TELEFON_SMS key.
                adres1Table.Add("TELEFON", telefonIsTxt.Text.Trim)
                adres1Table.Add("TELEFON_CEP", telefonCepTxt.Text.Trim)
                adres1Table.Add("VARSAYILAN", If(adresindex = 1, 1, 0))
                adres1Table.Add("GUN", 1)
                adres1Table.Add("AKTIF", 1)
                If adres1Id = 0 Then
                    adres1Table.Add("CLIENT_ID", Sabitler.GetGuid)
                End If
                adres1Table.Add("TABLO", "CARI_ADRES")
                adres1Table.Add("IS", "S")
                dcari.Add(adres1Table)


                Dim adres2Id = Sabitler.Clng_(adres2.Tag, 0)
                Dim adres2Table As New Hashtable
                adres2Table.Add("ID", adres2Id)
                adres2Table.Add("CARI", "FOREGEN_KEY")
                adres2Table.Add("AD", adres2.Text.Trim)
                adres2Table.Add("ADRES", adresText2.Text.Trim)
                l0 = Sabitler.Clng_(ilIlce2.EditValue, l0)
                If Sabitler.IlilceUstidkontrol.Contains(l0) Then
                    l0 = Sabitler.Clng_(Sabitler.IlilceUstidkontrol(l0), l0)
                End If
                adres2Table.Add("ILILCE", l0)
                adres2Table.Add("TELEFON", telefonIsTxt.Text.Trim)
                adres2Table.Add("TELEFON_CEP", telefonCepTxt.Text.Trim)
                adres2Table.Add("VARSAYILAN", If(adresindex = 2, 1, 0))
                adres2Table.Add("GUN", 1)
                adres2Table.Add("AKTIF", 1)
                If adres2Id = 0 Then
                    adres2Table.Add("CLIENT_ID", Sabitler.GetGuid)
                End If
                adres2Table.Add("TABLO", "CARI_ADRES")
                adres2Table.Add("IS", "S")

                dcari.Add(adres2Table)

                ' A card row is added only for a non-blank number. Only the first card carries the
                ' birth and marriage dates.
                If kartNoTxt1.Text.ExNotEmpty Then
                    Dim kartNo1Id = Sabitler.Clng_(kartNoTxt1.Tag, 0)
                    Dim kart0Table As New Hashtable
                    kart0Table.Add("ID", kartNo1Id)
                    kart0Table.Add("CARI", "FOREGEN_KEY")
                    kart0Table.Add("KARTNO", kartNoTxt1.Text.Trim)
                    kart0Table.Add("DOGUMGUNU", dogumGunuTxt.EditValue)
                    kart0Table.Add("EVLILIKGUNU", evlilikGunuTxt.EditValue)
                    kart0Table.Add("FK_PUAN_KART_TURU", PUAN_KART_TURU.EditValue)
                    If kartNo1Id = 0 Then
                        kart0Table.Add("CLIENT_ID", Sabitler.GetGuid)
                    End If
                    kart0Table.Add("TABLO", "CARI_PERAKENDE")
                    kart0Table.Add("IS", "S")
                    dcari.Add(kart0Table)
                End If
                If kartNoTxt2.Text.ExNotEmpty Then
                    Dim kartNo2Id = Sabitler.Clng_(kartNoTxt2.Tag, 0)
                    Dim kart1Table As New Hashtable
                    kart1Table.Add("ID", kartNo2Id)
                    kart1Table.Add("CARI", "FOREGEN_KEY")
                    kart1Table.Add("KARTNO", kartNoTxt2.Text.Trim)
                    ' Every card row gets the single card type chosen on the form.
                    kart1Table.Add("FK_PUAN_KART_TURU", PUAN_KART_TURU.EditValue)
                    If kartNo2Id = 0 Then
                        kart1Table.Add("CLIENT_ID", Sabitler.GetGuid)
                    End If
                    kart1Table.Add("TABLO", "CARI_PERAKENDE")
                    kart1Table.Add("IS", "S")
                    dcari.Add(kart1Table)
                End If
                If kartNoTxt3.Text.ExNotEmpty Then
                    Dim kartNo3Id = Sabitler.Clng_(kartNoTxt3.Tag, 0)
                    Dim kart2Table As New Hashtable
                    kart2Table.Add("ID", kartNo3Id)
                    kart2Table.Add("CARI", "FOREGEN_KEY")
                    kart2Table.Add("KARTNO", kartNoTxt3.Text.Trim)
                    kart2Table.Add("FK_PUAN_KART_TURU", PUAN_KART_TURU.EditValue)
                    If kartNo3Id = 0 Then
                        kart2Table.Add("CLIENT_ID", Sabitler.GetGuid)
                    End If
                    kart2Table.Add("TABLO", "CARI_PERAKENDE")
                    kart2Table.Add("IS", "S")
                    dcari.Add(kart2Table)
                End If
                If kartNoTxt4.Text.ExNotEmpty Then
                    Dim kaortNo4Id = Sabitler.Clng_(kartNoTxt4.Tag, 0)
                    Dim kart3Table As New Hashtable
                    kart3Table.Add("ID", kaortNo4Id)
                    kart3Table.Add("CARI", "FOREGEN_KEY")
                    kart3Table.Add("KARTNO", kartNoTxt4.Text.Trim)
                    kart3Table.Add("FK_PUAN_KART_TURU", PUAN_KART_TURU.EditValue)
                    If kaortNo4Id = 0 Then
                        kart3Table.Add("CLIENT_ID", Sabitler.GetGuid)
                    End If
                    kart3Table.Add("TABLO", "CARI_PERAKENDE")
                    kart3Table.Add("IS", "S")
                    dcari.Add(kart3Table)
                End If
                If kartNoTxt5.Text.ExNotEmpty Then
                    Dim kartNo5Id = Sabitler.Clng_(kartNoTxt5.Tag, 0)
                    Dim kart4Table As New Hashtable
                    kart4Table.Add("ID", kartNo5Id)
                    kart4Table.Add("CARI", "FOREGEN_KEY")
                    kart4Table.Add("KARTNO", kartNoTxt5.Text.Trim)
                    kart4Table.Add("FK_PUAN_KART_TURU", PUAN_KART_TURU.EditValue)
                    If kartNo5Id = 0 Then
                        kart4Table.Add("CLIENT_ID", Sabitler.GetGuid)
                    End If
                    kart4Table.Add("TABLO", "CARI_PERAKENDE")
                    kart4Table.Add("IS", "S")
                    dcari.Add(kart4Table)
                End If
                ' With synchronisation on, a queue row is added for a new account, or for an
                ' existing one that has no queued row yet, so an existing entry is not duplicated.
                If Sabitler.HasEszamanlama Then
                    If Id = 0 OrElse Not Sabitler.DblLocal.HasResult("SELECT ID FROM SERVERE_GONCERILECEK_CARI WHERE CARI=" & Id).Value Then
                        Dim eszamanSayaciTablosu As New Hashtable
                        eszamanSayaciTablosu.Add("ID", 0)
                        eszamanSayaciTablosu.Add("CARI", "FOREGEN_KEY")
                        eszamanSayaciTablosu.Add("TABLO", "SERVERE_GONCERILECEK_CARI")
                        eszamanSayaciTablosu.Add("IS", "S")
                        dcari.Add(eszamanSayaciTablosu)
                    End If
                End If
                ' The outcome comes back through KayitDurumu. When Hatavarmi is True, this handler
                ' shows nothing and the form stays open.
                ct.SaveCari(dcari)
                If ct.KayitDurumu.Hatavarmi = False Then
                    ' Newness must be captured before Id takes the returned ID. That assignment
                    ' also shows the installment button.
                    Dim yeniagirildiMi As Boolean = (Id = 0)
                    Id = ct.KayitDurumu.Id

                    ' The selection is read before Bul, because Bul's address load fires the
                    ' text-change handlers and can move the check. Passing the index into Bul and
                    ' then applying it again with AdresSecIndexten restores the user's choice.
                    Dim seciliAdresIndexi As Integer = AdresSeciliinIndexi()
                    Bul(seciliAdresIndexi)
                    AdresSecIndexten(seciliAdresIndexi)
                    ' Tags now hold stored IDs after the reload, so a just-inserted address is
                    ' returned with its real ID.
                    Bilgi = New CariBilgi With {.Id = Id, .Adres = AdresSecilininIdsi, .Ad = cariAd.Text.Trim}
                    If yeniagirildiMi Then
                        ' A new account whose group is flagged for installment sales goes straight
                        ' to the installment screen, told it was just created.
                        If (ct.HasResult("SELECT TAKSITLI_SATIS_CARISI FROM CARI_GRUP WHERE TAKSITLI_SATIS_CARISI = 1 AND ID =" & cariGrupTxt.EditValue.ToString).Value) Then
                            TaksitBilgileriEkrani(True)
                        End If
                    End If
                    ' Runs only after a successful save, before the dialog result closes the form.
                    Utility.Cache.RemoveIn({"CARI"})

                    Me.DialogResult = DialogResult.OK
                    Exit Sub
                End If
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.SQL_BALANTISORUNU, "MERKEZ_DATAYA_BAGLANTI_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' The Escape key reaches this handler through Carifrm_KeyDown.
    ''' </summary>
    Private Sub VAZGEC_Click(sender As System.Object, e As System.EventArgs) Handles VAZGEC.Click
        Err.Clear()
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    ''' <summary>
    ''' Abort lets the caller tell a request for the account list apart from a plain cancel. The
    ''' button is shown only when AdresiSec ran with a TempAdres.
    ''' </summary>
    Private Sub CARI_LISTE_Click(sender As System.Object, e As System.EventArgs) Handles CARI_LISTE.Click
        Err.Clear()
        Me.DialogResult = Windows.Forms.DialogResult.Abort
    End Sub
    ''' <summary>
    ''' Called only for new accounts, and adds keys with Add, which throws on duplicates; RISK is
    ''' not in the table yet at that point. With no group row, fixed fallbacks are used and RISK is
    ''' the raw textbox text. With a row, RISK is the textbox text when numeric, otherwise the group
    ''' value. Example: "abc" with group risk 1000 gives 1000. If the query returns nothing at all,
    ''' no keys are added.
    ''' </summary>
    Private Sub GrupVarsayilanlariniVer(ByRef grupVarsayilamlari As Hashtable)
        Using grupozelgun = Sabitler.DblLocal.GetDataTable("EXEC POS_CARI_GRUP_VARSAYILANLARINI_VER @GRUP =" & cariGrupTxt.EditValue.ToString)
            If (grupozelgun.NotNothing) Then
                If grupozelgun.Value.Rows.Count = 0 Then
                    grupVarsayilamlari.Add("VADE", "0"c)
                    grupVarsayilamlari.Add("VADE_SECENEKLERI", 17)
                    grupVarsayilamlari.Add("RISK", riskTxt.Text.Trim)
                Else
                    grupVarsayilamlari.Add("VADE", grupozelgun.Value.Rows(0)("VADE"))
                    grupVarsayilamlari.Add("VADE_FARKI", grupozelgun.Value.Rows(0)("VADE_FARKI"))
                    grupVarsayilamlari.Add("VADE_SECENEKLERI", grupozelgun.Value.Rows(0)("VADE_SECENEKLERI"))
                    If IsNumeric(riskTxt.Text) Then
                        grupVarsayilamlari.Add("RISK", riskTxt.Text.Trim)
                    Else
                        grupVarsayilamlari.Add("RISK", grupozelgun.Value.Rows(0)("RISK"))
                    End If

                    grupVarsayilamlari.Add("ISKONTO", grupozelgun.Value.Rows(0)("ISKONTO"))
                    grupVarsayilamlari.Add("SATIS_YAPILIR", 1)
                    grupVarsayilamlari.Add("ALIS_YAPILIR", grupozelgun.Value.Rows(0)("ALIS_YAPILIR"))
                    grupVarsayilamlari.Add("ODEME_YAPILIR", grupozelgun.Value.Rows(0)("ODEME_YAPILIR"))

                    grupVarsayilamlari.Add("IADE_ALINIR", grupozelgun.Value.Rows(0)("IADE_ALINIR"))
                    grupVarsayilamlari.Add("IADE_VERILIR", grupozelgun.Value.Rows(0)("IADE_VERILIR"))
                    grupVarsayilamlari.Add("SIPARIS_ZORUNLU", grupozelgun.Value.Rows(0)("SIPARIS_ZORUNLU"))
                End If
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Checks run in order and stop at the first failure, which sets an error icon and focuses the
    ''' control: tax number, then name and address when required, then group, first
    ''' province/district and cards. When name is not required and blank, it is filled from the work
    ''' phone, or the mobile phone when the work phone is empty.
    ''' </summary>
    Private Function SahaKontrol() As Boolean
        If VergiNoVarmi() Then
            ERRR.SetError(vergiNoTxt, Sabitler.Dil.Cevir("BU_VERGI_NUMARASI_KULLNIL_MIS", False), DevExpress.XtraEditors.DXErrorProvider.ErrorType.Critical)
            vergiNoTxt.Focus()
            Return False
        End If

        If Sabitler.Yetki.YeniCariAdAdresZorunlu Then
            If String.IsNullOrWhiteSpace(cariAd.Text) Then
                ERRR.SetError(cariAd, Sabitler.SabitText.BosGecilemez, DevExpress.XtraEditors.DXErrorProvider.ErrorType.Critical)
                cariAd.Focus()
                Return False
            End If
            ' Passes as long as any one of the three address texts is non-blank.
            If String.IsNullOrWhiteSpace(adresText0.Text) And String.IsNullOrWhiteSpace(adresText1.Text) And String.IsNullOrWhiteSpace(adresText2.Text) Then
                ERRR.SetError(adresText0, Sabitler.SabitText.BosGecilemez, DevExpress.XtraEditors.DXErrorProvider.ErrorType.Critical)
                adresText0.Focus()
                Return False
            End If
        Else
            If String.IsNullOrWhiteSpace(cariAd.Text) Then
                cariAd.Text = If(telefonIsTxt.Text.Length > 0, telefonIsTxt.Text, telefonCepTxt.Text)
            End If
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
        ' Collects trimmed, non-blank card numbers; KartAynimi appends to this same list, so each
        ' card is compared with all cards before it.
        Dim kartlist As New List(Of String)
        If kartNoTxt1.Text.ExNotEmpty Then
            kartlist.Add(kartNoTxt1.Text.Trim)
        End If

        If Not KartAynimi(kartlist, kartNoTxt2) Then
            Return False
        End If
        If Not KartAynimi(kartlist, kartNoTxt3) Then
            Return False
        End If
        If Not KartAynimi(kartlist, kartNoTxt4) Then
            Return False
        End If
        If Not KartAynimi(kartlist, kartNoTxt5) Then
            Return False
        End If

        For Each e As String In kartlist
            ' Each number is checked against other accounts' cards only (CARI differs from Id),
            ' with quotes doubled for the SQL literal. The message names the conflicting number.
            If Sabitler.DblLocal.HasResult("SELECT ID FROM CARI_PERAKENDE WHERE CARI <> " & Id & " AND KARTNO='" & e.Replace("'", "''") & "'").Value Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "BU_KARTNUMARASI_KULLANILMIS", "", False, 2000, e, "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                Return False
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' A blank card passes. A number already in the list fails with an error on this box. Otherwise
    ''' the number is added to the caller's list. Example: card 1 "123" and card 3 "123" flag
    ''' kartNoTxt3.
    ''' </summary>
    Private Function KartAynimi(ByVal kartListe As List(Of String), ByVal kartNoTxt As DevExpress.XtraEditors.TextEdit) As Boolean
        If kartNoTxt.Text.ExNotEmpty Then
            If kartListe.Contains(kartNoTxt.Text.Trim) = False Then
                kartListe.Add(kartNoTxt.Text.Trim)
                Return True
            Else
                ERRR.SetError(kartNoTxt, Sabitler.Dil.Cevir("AYNI_OLAMAZ", False), DevExpress.XtraEditors.DXErrorProvider.ErrorType.Critical)
                kartNoTxt.Focus()
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' True means another account already uses this number, which blocks the save. The fixed value
    ''' that the bir button toggles, and a blank value, skip the lookup. The number is compared with
    ''' both tax and identity numbers of other accounts, and the matching account's name is shown.
    ''' </summary>
    Private Function VergiNoVarmi() As Boolean
        Dim yenivergino As String = vergiNoTxt.Text.Trim
        If yenivergino = "11111111111" Then
            Return False
        End If
        If yenivergino.ExNotEmpty Then
            Dim aranacakVergino As String = yenivergino.Replace("'", "''")
            Dim alinanVergino As String = Sabitler.DblLocal.GetString("SELECT AD FROM CARI WHERE ID <>" & Id & " AND (VERGI_NUMARASI ='" & aranacakVergino & "' OR KIMLIK_NO ='" & aranacakVergino & "')")
            If alinanVergino.ExEmpty Then
                Return False
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "BU_VERGI_NUMARASI_KULLNIL_MIS", "", True, 2000, alinanVergino, "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                Return True
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Every group change reapplies group risk and price list, including the change that Bul
    ''' causes.
    ''' </summary>
    Private Sub CARI_GRUPLE_EditValueChanged(sender As Object, e As EventArgs) Handles cariGrupTxt.EditValueChanged
        CariGrupSecildi()
    End Sub
    ''' <summary>
    ''' Risk is replaced only for a new account or when the current risk parses as 0. Example: an
    ''' existing account showing "750" keeps it, while "0" or blank takes the group risk. The price
    ''' list is always replaced.
    ''' </summary>
    Private Sub CariGrupSecildi()
        Using ct = Sabitler.DblLocal.GetDataTable("EXEC POS_CARI_GRUP_SECILDI @GRUP=" & cariGrupTxt.EditValue.ToString)
            If (ct.NotNothing) Then
                If Id = 0 OrElse Sabitler.CDec_(riskTxt.Text, 0D) = 0 Then
                    riskTxt.Text = ct.Value.Rows(0)("RISK").ToString
                End If
                FiyatAd_txt.EditValue = Sabitler.Clng_(ct.Value.Rows(0)("STOK_FIYAT_AD"), 0)
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Clearing slot 1's text disables it and moves the check to slot 0; typing into it enables and
    ''' checks it. Slot 2's handler below behaves the same way.
    ''' </summary>
    Private Sub ADRES_2_TextChanged(sender As System.Object, e As System.EventArgs) Handles adresText1.TextChanged
        If String.IsNullOrWhiteSpace(adresText1.Text) Then
            adres1.Enabled = False
            adres0.Checked = True
        Else
            adres1.Enabled = True
            adres1.Checked = True
        End If
    End Sub
    Private Sub ADRES_3_TextChanged(sender As System.Object, e As System.EventArgs) Handles adresText2.TextChanged
        If String.IsNullOrWhiteSpace(adresText2.Text) Then
            adres2.Enabled = False
            adres0.Checked = True
        Else
            adres2.Enabled = True
            adres2.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Escape behaves like the cancel button and returns Cancel.
    ''' </summary>
    Private Sub Carifrm_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            VAZGEC.PerformClick()
        End If
    End Sub
    'bu yordam adres seçenekleri degistirilmeyip, ilk girilen adres en üstte kullaniyor olmak için yapildi
    Private Function AdresIlkDoluOlaninIndexi() As Integer
        If Not String.IsNullOrWhiteSpace(adresText0.Text) Then
            Return 0
        ElseIf Not String.IsNullOrWhiteSpace(adresText1.Text) Then
            Return 1
        ElseIf Not String.IsNullOrWhiteSpace(adresText2.Text) Then
            Return 2
        End If
        Return 0
    End Function
    ''' <summary>
    ''' The first radio that is both checked and enabled wins, in order 0, 1, 2. OkClick uses the
    ''' result to mark the default address.
    ''' </summary>
    Public Function AdresSeciliinIndexi() As Integer
        If adres0.Checked AndAlso adres0.Enabled Then
            Return 0
        ElseIf adres1.Checked AndAlso adres1.Enabled Then
            Return 1
        ElseIf adres2.Checked AndAlso adres2.Enabled Then
            Return 2
        End If
        Return AdresIlkDoluOlaninIndexi()
    End Function
    ''' <summary>
    ''' Any value outside 0 to 2 checks slot 0.
    ''' </summary>
    Private Sub AdresSecIndexten(ByVal I As Integer)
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
    ''' Same order as AdresSeciliinIndexi, but falls back to slot 0's Tag even when that slot is
    ''' disabled. An empty Tag yields 0.
    ''' </summary>
    Public Function AdresSecilininIdsi() As Int64
        If adres0.Checked AndAlso adres0.Enabled Then
            Return Sabitler.Clng_(adres0.Tag, 0)
        ElseIf adres1.Checked AndAlso adres1.Enabled Then
            Return Sabitler.Clng_(adres1.Tag, 0)
        ElseIf adres2.Checked AndAlso adres2.Enabled Then
            Return Sabitler.Clng_(adres2.Tag, 0)
        End If
        Return Sabitler.Clng_(adres0.Tag, 0)
    End Function
    ''' <summary>
    ''' Releases the lookup data sources when the form closes.
    ''' </summary>
    Private Sub Carifrm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        cariGrupTxt.Properties.DataSource = Nothing
        FiyatAd_txt.Properties.DataSource = Nothing
        ilIlce0.Properties.DataSource = Nothing
        ilIlce1.Properties.DataSource = Nothing
        ilIlce2.Properties.DataSource = Nothing
    End Sub
    ''' <summary>
    ''' Releasing mouse capture and sending a non-client left-button-down on the caption area to the
    ''' default window procedure lets the user drag the form by this header control.
    ''' </summary>
    Private Sub FormTasi(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CARI_TANITIM.MouseDown
        Const WM_NCLBUTTONDOWN As Int32 = &HA1
        Const HTCAPTION As Int32 = 2

        CARI_TANITIM.Capture = False
        Dim msg As System.Windows.Forms.Message = System.Windows.Forms.Message.Create(Me.Handle, WM_NCLBUTTONDOWN, New IntPtr(HTCAPTION), IntPtr.Zero)
        Me.DefWndProc(msg)
    End Sub
    ''' <summary>
    ''' Only the first card enables the date fields, matching OkClick, where only the first card row
    ''' sends dates.
    ''' </summary>
    Private Sub kartNoTxt_EditValueChanged(sender As Object, e As EventArgs) Handles kartNoTxt1.EditValueChanged
        KartNoKotrol()
    End Sub
    Private Sub KartNoKotrol()
        If String.IsNullOrWhiteSpace(kartNoTxt1.Text) Then
            dogumGunuTxt.Enabled = False
            evlilikGunuTxt.Enabled = False
        Else
            dogumGunuTxt.Enabled = True
            evlilikGunuTxt.Enabled = True
        End If
    End Sub

    Private Sub klvyy_Click(sender As Object, e As EventArgs) Handles klvyy.Click
        Sabitler.KlavyeButon.LaunchOnScreenKeyboard("false 7 " & Me.Name)
    End Sub

    ''' <summary>
    ''' Returns the configured default account with no address and an empty name, without saving
    ''' anything.
    ''' </summary>
    Private Sub BOSALT_Click(sender As Object, e As EventArgs) Handles BOSALT.Click
        Id = Sabitler.VarsayilanCari
        Bilgi = New CariBilgi With {.Id = Id, .Adres = 0, .Ad = String.Empty}
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnTaksitBilgileri_Click(sender As Object, e As EventArgs) Handles btnTaksitBilgileri.Click
        TaksitBilgileriEkrani(False)
    End Sub
    ''' <summary>
    ''' Does nothing until the account has a saved ID. The group ID is passed as 0 when the editor
    ''' value does not convert.
    ''' </summary>
    Private Sub TaksitBilgileriEkrani(Optional ByVal yeniKaydedildi As Boolean = False)
        If _id > 0 Then
            Using frm = New TaksitBilgileri(_id, Sabitler.Conv.Clng_(cariGrupTxt.EditValue, 0), yeniKaydedildi)
                frm.ShowDialog()
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Key input for the tax number goes through the shared numeric key handler.
    ''' </summary>
    Private Sub vergiNoTxt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles vergiNoTxt.KeyPress
        Sabitler.NumberTextKeyPress(Me.vergiNoTxt, e)
    End Sub

    ''' <summary>
    ''' Toggles the tax field between empty and this fixed value; VergiNoVarmi skips the duplicate
    ''' lookup for exactly this value.
    ''' </summary>
    Private Sub bir_Click(sender As Object, e As EventArgs) Handles bir.Click
        Dim bozgu As String = "11111111111"
        If (vergiNoTxt.Text.Trim = bozgu) Then
            vergiNoTxt.Text = String.Empty
        Else
            vergiNoTxt.Text = bozgu
        End If
    End Sub
End Class
