Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.DXErrorProvider
Imports Extensions
Imports Utility

''' <summary>
''' Shows a modal form for creating or editing one customer account and saving it, with its
''' addresses and loyalty cards, to the local database. Load fills the group, district, card-type,
''' risk and price-list lookups, then Bul loads an existing record into the controls when Id is
''' above zero. OkClick runs SahaKontrol, may ask for SMS consent, and builds one list of
''' hashtables: the CARI row first, then three CARI_ADRES rows, then the non-empty CARI_PERAKENDE
''' card rows, then an optional sync row. That list goes to SaveCari in one call. The caller reads
''' DialogResult, Id and Bilgi: OK means saved or default customer chosen, Cancel means closed, and
''' Abort means back to the customer list.
''' </summary>
Partial Public Class Carifrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Result for the caller; assigned only after a successful save or by BOSALT, so it stays
    ''' Nothing after Cancel or Abort.
    ''' </summary>
    Public Bilgi As CariBilgi
    ''' <summary>
    ''' Record key; zero means a new customer. Setting it shows the installment button only for
    ''' saved records, so assigning Id after a save reveals the button without any other call.
    ''' </summary>
    Public Property Id As Long
        Get
            Return _id
        End Get
        Set(ByVal Value As Long)
            _id = Value
            If _id > 0 Then
                btnTaksitBilgileri.Visible = True
            Else
                btnTaksitBilgileri.Visible = False
            End If


        End Set
    End Property
    Dim _id As Long
    ''' <summary>
    ''' Read only in Load, so the caller must set it before the form is shown for the integration
    ''' group to apply.
    ''' </summary>
    Public Engegtasyon As Boolean = False
    ''' <summary>
    ''' Address ID the caller wants preselected; AdresiSec uses it once during the first Bul and
    ''' then resets it to zero.
    ''' </summary>
    Public TempAdres As Long = 0
    ''' <summary>
    ''' Group shown when the form opens; Load can replace it and Bul replaces it with the stored
    ''' group.
    ''' </summary>
    Private _grp As Long = Sabitler.VarsayilanCariGrup
    Private Sub Carifrm_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.SuspendLayout()
        Try

            ' The group is chosen in rising priority: the general default, then the location
            ' default if above zero, then the integration default when Engegtasyon is set and that
            ' value is above zero. For example, with location group 4 and integration group 9 and
            ' Engegtasyon True, the form opens on group 9.
            If Sabitler.VarsayilanCariGrupLokasyon > 0 Then
                _grp = Sabitler.VarsayilanCariGrupLokasyon
            End If
            If Engegtasyon AndAlso Sabitler.VarsayilanEntagrasyonCariGrubu > 0 Then
                _grp = Sabitler.VarsayilanEntagrasyonCariGrubu
            End If
            ' Only groups flagged for the POS screen and active are offered; the tree is built
            ' from ID and USTID, with _grp as the first selection.
            Sabitler.DblLocal.SetTreeListLookUpEditData("SELECT ID,AD,USTID FROM CARI_GRUP  WHERE POS_EKRANIDA_GOZUKUR=1 AND AKTIF=1 " &
                                                " ORDER BY AD", cariGrupTxt, _grp, True)
            ' Each address row has its own lookup, so the same district query runs three times,
            ' once per editor.
            Sabitler.DblLocal.SetTreeListLookUpEditData("SELECT ID,AD,USTID FROM ILILCE  " &
                                                " ORDER BY AD", ilIlce0, Sabitler.IlIlce, False)

            Sabitler.DblLocal.SetTreeListLookUpEditData("SELECT ID,AD,USTID FROM ILILCE  " &
                                                " ORDER BY AD", ilIlce1, Sabitler.IlIlce, False)
            Sabitler.DblLocal.SetTreeListLookUpEditData("SELECT ID,AD,USTID FROM ILILCE  " &
                                                " ORDER BY AD", ilIlce2, Sabitler.IlIlce, False)

            ' Card type starts with 0 and risk behaviour with 3; for new records the card type is
            ' then reset to the first row further down.
            Sabitler.DblLocal.SetControlData("SELECT ID,AD FROM FK_PUAN_KART_TURU " & " ", PUAN_KART_TURU, 0L, False)
            Sabitler.DblLocal.SetControlData("SELECT ID,AD FROM RISK_DAVRANISI " & " ", riskDavranisiTxt, 3L, False)
            ' The price list starts on the user's own price list; CariGrupSecildi and Bul may
            ' override it.
            Sabitler.DblLocal.SetControlData("SELECT ID,AD FROM STOK_FIYAT_AD", FiyatAd_txt, Sabitler.KullaniciFiyatId, False)

            ' With no POS-visible groups the form still opens, but CariGrupSecildi is not called,
            ' so risk and price list keep their lookup defaults.
            If cariGrupTxt.Properties.TreeList.Nodes.Count = 0 Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.BOSGECILEMEZ, "POS_ICIN_CARI_GRUP_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            Else
                ' Copies the group's risk and price list into the form before any stored record is
                ' loaded, so for an existing customer the values Bul reads later win.
                CariGrupSecildi()
            End If

            ' Translates all captions first; the address radios are then translated again by their
            ' control names, which overrides whatever Change gave them.
            Sabitler.Dil.Change(Me)
            adres0.Text = Sabitler.Dil.Cevir(adres0.Name, False)
            adres1.Text = Sabitler.Dil.Cevir(adres1.Name, False)
            adres2.Text = Sabitler.Dil.Cevir(adres2.Name, False)

            ' Processes pending window messages before the record is loaded from the database.
            Application.DoEvents()
            ' Passes -1 so that no address radio is forced; the radios are then set by the
            ' text-changed handlers and by AdresiSec.
            Bul(-1)


            ' Defaults for a new customer only; this relies on the card-type table having at least
            ' one row.
            If Id = 0 Then
                PUAN_KART_TURU.EditValue = TryCast(PUAN_KART_TURU.Properties.DataSource, DataTable).Rows(0)(0)
                TOPLAM_PROMASYONLARINDAN_YARALANIR.Checked = True
                URUN_PROMASYONUNDAN_YARALANIR.Checked = True
            End If


        Catch ex As Exception
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.Message)
        Finally
            ' The installment button needs the credit-sale permission and the Ts flag; without the
            ' permission it is always disabled.
            If Sabitler.Yetki.Veresiye Then
                btnTaksitBilgileri.Enabled = Sabitler.Ts
            Else
                btnTaksitBilgileri.Enabled = False
            End If
            ' Users barred from changing the risk limit can still see both risk fields but cannot
            ' edit them.
            riskDavranisiTxt.Enabled = Not Sabitler.Yetki.RiskLimitiniDegistiremez
            riskTxt.Enabled = Not Sabitler.Yetki.RiskLimitiniDegistiremez
            cariAd.Focus()
            ResumeLayout()
        End Try

    End Sub
    ''' <summary>
    ''' Runs on every activation, including a return from a child dialog, putting the caret at the
    ''' end of the name.
    ''' </summary>
    Private Sub Carifrm_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        cariAd.Focus()
        cariAd.SelectionStart = cariAd.Text.Length
    End Sub
    ''' <summary>
    ''' Fills the controls from the stored record when Id is above zero and returns True on success;
    ''' with Id zero there is nothing to load and it returns True. seciliIndex 0, 1 or 2 forces that
    ''' address radio after loading; any other value leaves the radios as the text handlers set
    ''' them.
    ''' </summary>
    Public Function Bul(Optional seciliIndex As Integer = -1) As Boolean
        If Id > 0 Then
            Try
                If Sabitler.DblLocal.HasConnetDatabase Then
                    ' The stored procedure returns the customer row; only row 0 is read.
                    Using CariBak As ResultDataTable = Sabitler.DblLocal.GetDataTable("EXEC POS_CARIFRM_BUL @ID=" & Id)
                        If CariBak.NotNothing Then
                            _grp = Sabitler.Clng_(CariBak.Value.Rows(0)("CARI_GRUP"), 0L)

                            cariGrupTxt.EditValue = _grp
                            cariAd.Text = CariBak.Value.Rows(0)("AD").ToString()

                            riskDavranisiTxt.EditValue = CariBak.Value.Rows(0)("RISK_DAVRANISI")
                            vergiDairesiTxt.Text = CariBak.Value.Rows(0)("VERGI_DAIRESI").ToString()
                            vergiNoTxt.Text = CariBak.Value.Rows(0)("VERGI_NUMARASI").ToString()
                            ' The tax-number box serves both columns; when the tax number is empty
                            ' the identity number is shown instead, mirroring how OkClick splits
                            ' them on save.
                            If vergiNoTxt.Text.ExEmpty Then
                                vergiNoTxt.Text = CariBak.Value.Rows(0)("KIMLIK_NO").ToString()
                            End If
                            emailTxt.Text = CariBak.Value.Rows(0)("EMAIL").ToString()
                            ' Set after the group change, so the stored risk replaces whatever the
                            ' group handler wrote.
                            riskTxt.Text = CariBak.Value.Rows(0)("RISK").ToString()
                            FiyatAd_txt.EditValue = Sabitler.Clng_(CariBak.Value.Rows(0)("STOK_FIYAT_AD"), 0L)
                            CARI_POS_FIS_NOTU_TXT.Text = CariBak.Value.Rows(0)("CARI_POS_FIS_NOTU").ToString()
                            EMAIL_ALMAZ.Checked = Sabitler.CBool_(CariBak.Value.Rows(0)("EMAIL_ALMAZ"), False)
                            SMS_ALMAZ.Checked = Sabitler.CBool_(CariBak.Value.Rows(0)("SMS_ALMAZ"), False)
                            ON_ODEMELI_KART.Checked = Sabitler.CBool_(CariBak.Value.Rows(0)("ON_ODEMELI_KART"), False)
                            TOPLAM_PROMASYONLARINDAN_YARALANIR.Checked = Sabitler.CBool_(CariBak.Value.Rows(0)("TOPLAM_PROMASYONLARINDAN_YARALANIR"), False)
                            URUN_PROMASYONUNDAN_YARALANIR.Checked = Sabitler.CBool_(CariBak.Value.Rows(0)("URUN_PROMASYONUNDAN_YARALANIR"), False)
                            ' At most three active addresses, oldest ID first, fill slots 0 to 2;
                            ' a row whose AKTIF is null counts as active.
                            Using AdresBak As ResultDataTable = Sabitler.DblLocal.GetDataTable("SELECT TOP 3 ID,AD,ADRES,ILILCE,TELEFON,TELEFON_CEP,TELEFON_SMS FROM CARI_ADRES WHERE ISNULL(AKTIF,1) = 1 AND CARI=" & Id & "ORDER BY ID")
                                If AdresBak.NotNothing Then
                                    Dim Son As Integer = AdresBak.Value.Rows.Count - 1
                                    For i As Integer = 0 To Son
                                        Select Case i
                                            Case 0
                                                ' The row ID is kept in the radio's Tag; OkClick
                                                ' reads it back so the save updates this row instead
                                                ' of adding one.
                                                adres0.Tag = AdresBak.Value.Rows(i)("ID").ToString
                                                adresText0.Text = AdresBak.Value.Rows(i)("ADRES").ToString
                                                ilIlce0.EditValue = AdresBak.Value.Rows(i)("ILILCE")
                                                ' Phones are read only from the first address; the
                                                ' form has one set of phone fields.
                                                telefonIsTxt.Text = AdresBak.Value.Rows(i)("TELEFON").ToString
                                                telefonCepTxt.Text = AdresBak.Value.Rows(i)("TELEFON_CEP").ToString
                                                telefonSmsTxt.Text = AdresBak.Value.Rows(i)("TELEFON_SMS").ToString
                                                adres0.Enabled = True
                                            Case 1
                                                adres1.Tag = AdresBak.Value.Rows(i)("ID").ToString
                                                ' Setting this text raises ADRES_2_TextChanged,
                                                ' which enables and checks adres1 when the text is
                                                ' not blank, so after the loop the last non-blank
                                                ' loaded address is the checked one.
                                                adresText1.Text = AdresBak.Value.Rows(i)("ADRES").ToString
                                                ilIlce1.EditValue = AdresBak.Value.Rows(i)("ILILCE")
                                                adres1.Enabled = True
                                            Case 2
                                                adres2.Tag = AdresBak.Value.Rows(i)("ID").ToString
                                                adresText2.Text = AdresBak.Value.Rows(i)("ADRES").ToString
                                                ilIlce2.EditValue = AdresBak.Value.Rows(i)("ILILCE")
                                                adres2.Enabled = True
                                        End Select
                                    Next
                                    ' Runs after the text handlers, so an explicit index overrides
                                    ' the radio they left checked.
                                    Select Case seciliIndex
                                        Case 0 : adres0.Checked = True
                                        Case 1 : adres1.Checked = True
                                        Case 2 : adres2.Checked = True
                                    End Select
                                Else
                                    ' Without an address result the method returns before
                                    ' AdresiSec and before loading the cards and dates.
                                    Return False
                                End If
                            End Using
                            ' Applies the caller's TempAdres after the radios are enabled, since
                            ' it only matches enabled radios.
                            AdresiSec()
                            ' Card rows whose number contains the closed marker are skipped; the
                            ' rest fill up to five card boxes in ID order.
                            Using OzelgunBak As ResultDataTable = Sabitler.DblLocal.GetDataTable("SELECT ID,KARTNO,DOGUMGUNU,EVLILIKGUNU,FK_PUAN_KART_TURU FROM CARI_PERAKENDE WHERE KARTNO NOT Like '%Kapalı%' AND CARI=" & Id & " ORDER BY ID")
                                If OzelgunBak.NotNothing Then
                                    ' Birthday, wedding day and card type come only from the first
                                    ' card row, matching OkClick, which sends the dates only with
                                    ' the first card.
                                    Dim _kartno As String = GetKartNo(OzelgunBak, 0)
                                    If _kartno.ExNotEmpty Then
                                        ' A blank card number leaves the Tag unchanged, so that
                                        ' slot is treated as new if text is typed into it later.
                                        kartNoTxt1.Tag = OzelgunBak.Value.Rows(0)("ID").ToString
                                        kartNoTxt1.Text = _kartno
                                    End If
                                    dogumGunuTxt.EditValue = Sabitler.CDate_(OzelgunBak.Value.Rows(0)("DOGUMGUNU"))
                                    evlilikGunuTxt.EditValue = Sabitler.CDate_(OzelgunBak.Value.Rows(0)("EVLILIKGUNU"))
                                    PUAN_KART_TURU.EditValue = Sabitler.Clng_(OzelgunBak.Value.Rows(0)("FK_PUAN_KART_TURU"), 0L)
                                    If OzelgunBak.Value.Rows.Count > 1 Then
                                        _kartno = GetKartNo(OzelgunBak, 1)
                                        If _kartno.ExNotEmpty Then
                                            kartNoTxt2.Tag = OzelgunBak.Value.Rows(1)("ID").ToString
                                            kartNoTxt2.Text = _kartno
                                        End If
                                    End If
                                    If OzelgunBak.Value.Rows.Count > 2 Then
                                        _kartno = GetKartNo(OzelgunBak, 2)
                                        If _kartno.ExNotEmpty Then
                                            kartNoTxt3.Tag = OzelgunBak.Value.Rows(2)("ID").ToString
                                            kartNoTxt3.Text = _kartno
                                        End If
                                    End If
                                    If OzelgunBak.Value.Rows.Count > 3 Then
                                        _kartno = GetKartNo(OzelgunBak, 3)
                                        If _kartno.ExNotEmpty Then
                                            kartNoTxt4.Tag = OzelgunBak.Value.Rows(3)("ID").ToString
                                            kartNoTxt4.Text = _kartno
                                        End If
                                    End If
                                    If OzelgunBak.Value.Rows.Count > 4 Then
                                        _kartno = GetKartNo(OzelgunBak, 4)
                                        If _kartno.ExNotEmpty Then
                                            kartNoTxt5.Tag = OzelgunBak.Value.Rows(4)("ID").ToString
                                            kartNoTxt5.Text = _kartno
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
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.SQL_BALANTISORUNU, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                    Return False
                End If
            Catch ex As Exception
                Return False
            End Try
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Returns the trimmed card number from the given row, or an empty string when it contains the
    ''' same closed marker the query filters on.
    ''' </summary>
    Private Function GetKartNo(ozelgun As ResultDataTable, rowNumber As Integer) As String
        GetKartNo = ozelgun.Value.Rows(rowNumber)("KARTNO").ToString.Trim
        If GetKartNo.Contains("Kapalı") Then
            GetKartNo = String.Empty
        End If
        Return GetKartNo
    End Function
    ''' <summary>
    ''' Checks the first enabled radio whose Tag equals TempAdres; with no match the current radio
    ''' stays. Whenever TempAdres was set it also reveals the list and default-customer buttons,
    ''' then clears TempAdres so later calls do nothing.
    ''' </summary>
    Private Sub AdresiSec()
        If TempAdres = 0 Then Exit Sub
        If adres0.Enabled AndAlso Sabitler.Clng_(adres0.Tag, 0L) = TempAdres Then
            adres0.Checked = True
        ElseIf adres1.Enabled AndAlso Sabitler.Clng_(adres1.Tag, 0L) = TempAdres Then
            adres1.Checked = True
        ElseIf adres2.Enabled AndAlso Sabitler.Clng_(adres2.Tag, 0L) = TempAdres Then
            adres2.Checked = True
        End If
        CARI_LISTE.Visible = True
        BOSALT.Visible = True
        TempAdres = 0
    End Sub
    ''' <summary>
    ''' Validates, optionally gathers SMS consent, builds the save packet and saves it; on success
    ''' it updates Id and Bilgi and closes the form with OK. On a failed save the form stays open.
    ''' </summary>
    Private Sub OkClick(sender As Object, e As EventArgs) Handles OK.Click


        If Not SahaKontrol() Then Exit Sub
        ' Consent is asked only for new customers and only when the setting is on.
        If Sabitler.PostanCariTanitirkenSmsOnayiAlinir AndAlso Id = 0 Then
            ' The first number that passes the mobile check wins, tried in the order SMS, mobile,
            ' then work phone; if none passes no dialog is shown and SMS_ALMAZ keeps its value.
            Dim kayitdaSMS As String = telefonSmsTxt.Text
            If Not kayitdaSMS.ExIsTelefonMobil Then
                kayitdaSMS = telefonCepTxt.Text
            End If
            If Not kayitdaSMS.ExIsTelefonMobil Then
                kayitdaSMS = telefonIsTxt.Text
            End If
            If kayitdaSMS.ExIsTelefonMobil Then

                Using s As New SmsOnayFromu(kayitdaSMS)
                    s.ShowDialog()
                    ' The dialog's status is consent, so the opt-out box is its inverse.
                    SMS_ALMAZ.Checked = Not s.Status
                End Using
            End If
        End If
        Try
            Using LocalDB As New LocalDataLayer
                If LocalDB.HasConnetDatabase Then
                    ' Each hashtable names its target table in TABLO and carries IS set to S; the
                    ' CARI row must be first in the list because the address and card rows carry
                    ' the literal FOREGEN_KEY in their CARI key.
                    Dim mainPacket As New ArrayList
                    Dim CariHash = New Hashtable()
                    CariHash.Add("ID", Id)
                    CariHash.Add("CARI_GRUP", cariGrupTxt.EditValue)
                    CariHash.Add("AD", cariAd.Text.Trim)
                    CariHash.Add("AKTIF", 1)
                    CariHash.Add("RISK_DAVRANISI", riskDavranisiTxt.EditValue)
                    CariHash.Add("VERGI_DAIRESI", vergiDairesiTxt.Text.Trim)
                    CariHash.Add("DOVIZ_AD", Sabitler.DovizAdId)
                    CariHash.Add("CARI_TAKIP_SEKLI", 1)
                    CariHash.Add("POS_EKRANIDA_GOZUKUR", 1)

                    CariHash.Add("EMAIL", emailTxt.Text.Trim)
                    CariHash.Add("STOK_FIYAT_AD", FiyatAd_txt.EditValue)
                    CariHash.Add("SMS_ALMAZ", SMS_ALMAZ.Checked)
                    CariHash.Add("EMAIL_ALMAZ", EMAIL_ALMAZ.Checked)
                    CariHash.Add("ON_ODEMELI_KART", ON_ODEMELI_KART.Checked)
                    CariHash.Add("TOPLAM_PROMASYONLARINDAN_YARALANIR", TOPLAM_PROMASYONLARINDAN_YARALANIR.Checked)
                    CariHash.Add("URUN_PROMASYONUNDAN_YARALANIR", URUN_PROMASYONUNDAN_YARALANIR.Checked)
                    ' Exactly ten trimmed characters go to the tax-number column; anything else,
                    ' including blank or eleven characters, goes to the identity-number column.
                    ' For example 1234567890 is saved as VERGI_NUMARASI and an 11-digit value as
                    ' KIMLIK_NO.
                    If vergiNoTxt.Text.Trim.Length = 10 Then
                        CariHash.Add("VERGI_NUMARASI", vergiNoTxt.Text.Trim)
                    Else
                        CariHash.Add("KIMLIK_NO", vergiNoTxt.Text.Trim)
                    End If

                    If Id = 0 Then
                        CariHash.Add("DOVIZ_KUR_SECIMI", Sabitler.DovizKurSecimiId)
                        CariHash.Add("E_FATURA_TIPI", Sabitler.VarsayilanEFaturaTipi)
                        ' The customer code is produced only for new records; existing records
                        ' keep theirs.
                        CariHash.Add("KOD", GetCariKodu())
                        CariHash.Add("CARI_TUR", 1)

                    End If
                    ' New records take risk and term settings from the group defaults; existing
                    ' records save the typed risk, or zero when it does not convert.
                    If _id = 0 Then
                        GrupVarsayilanlariniVer(CariHash)
                    Else
                        If CariHash.ContainsKey("RISK") Then
                            CariHash("RISK") = Sabitler.Conv.CDec_(riskTxt.Text.Trim, Decimal.Zero)
                        Else
                            CariHash.Add("RISK", Sabitler.Conv.CDec_(riskTxt.Text.Trim, Decimal.Zero))
                        End If
                    End If
                    ' A prepaid card forces risk to zero whatever the earlier steps stored; the
                    ' indexer adds the key when it is missing.
                    If ON_ODEMELI_KART.Checked Then
                        CariHash("RISK") = 0
                    End If
                    CariHash.Add("CARI_POS_FIS_NOTU", CARI_POS_FIS_NOTU_TXT.Text)
                    If Id = 0 Then CariHash.Add("CLIENT_ID", Guid.NewGuid.ToString)
                    CariHash.Add("TABLO", "CARI")
                    CariHash.Add("IS", "S")
                    mainPacket.Add(CariHash)
                    ' Indexes outside 0 to 2 fall back to 0, so exactly one of the three address
                    ' rows is marked VARSAYILAN.
                    Dim seciliAdres As Integer = AdresSeciliinIndexi()
                    If seciliAdres < 0 OrElse seciliAdres > 2 Then seciliAdres = 0
                    ''adres0
                    Dim _adres0ID As Long = Sabitler.Clng_(adres0.Tag, 0L)
                    Dim adresHash = New Hashtable()
                    adresHash.Add("ID", _adres0ID)
                    adresHash.Add("CARI", "FOREGEN_KEY")
                    adresHash.Add("AD", adres0.Text.Trim)
                    adresHash.Add("ADRES", adresText0.Text.Trim)
                    Dim tempId As Long = Sabitler.Clng_(ilIlce0.EditValue, 0L)
                    ' A district ID found in the IlilceUstidkontrol table is replaced by the value
                    ' mapped to it before saving.
                    If Sabitler.IlilceUstidkontrol.Contains(tempId) Then
                        tempId = Sabitler.Clng_(Sabitler.IlilceUstidkontrol(tempId), 0L)
                    End If
                    adresHash.Add("ILILCE", tempId)

                    adresHash.Add("TELEFON", telefonIsTxt.Text.Trim)
                    adresHash.Add("TELEFON_CEP", telefonCepTxt.Text.Trim)
                    adresHash.Add("TELEFON_SMS", telefonSmsTxt.Text.Trim)
                    adresHash.Add("VARSAYILAN", If(seciliAdres = 0, 1, 0))
                    adresHash.Add("GUN", 1)
                    adresHash.Add("AKTIF", 1)
                    If _adres0ID = 0 Then adresHash.Add("CLIENT_ID", Sabitler.GetGuid)
                    adresHash.Add("TABLO", "CARI_ADRES")
                    adresHash.Add("IS", "S")
                    mainPacket.Add(adresHash)
                    ''adre1
                    Dim _adres1ID As Long = Sabitler.Clng_(adres1.Tag, 0L)
                    Dim adres1Hash = New Hashtable()
                    adres1Hash.Add("ID", _adres1ID)
                    adres1Hash.Add("CARI", "FOREGEN_KEY")
                    adres1Hash.Add("AD", adres1.Text.Trim)
                    adres1Hash.Add("ADRES", adresText1.Text.Trim)
                    ' The previous address's resolved district is passed as the default, so an
                    ' address with no district selected takes the one from the address above it.
                    tempId = Sabitler.Clng_(ilIlce1.EditValue, tempId)
                    If Sabitler.IlilceUstidkontrol.Contains(tempId) Then
                        tempId = Sabitler.Clng_(Sabitler.IlilceUstidkontrol(tempId), tempId)
                    End If
                    adres1Hash.Add("ILILCE", tempId)
                    ' The second and third addresses repeat the work and mobile phones of the
                    ' first; the SMS phone is sent only with the first.
                    adres1Hash.Add("TELEFON", telefonIsTxt.Text.Trim)
                    adres1Hash.Add("TELEFON_CEP", telefonCepTxt.Text.Trim)

                    adres1Hash.Add("VARSAYILAN", If(seciliAdres = 1, 1, 0))
                    adres1Hash.Add("GUN", 1)
                    adres1Hash.Add("AKTIF", 1)
                    If _adres1ID = 0 Then adres1Hash.Add("CLIENT_ID", Sabitler.GetGuid)
                    adres1Hash.Add("TABLO", "CARI_ADRES")
                    adres1Hash.Add("IS", "S")
                    mainPacket.Add(adres1Hash)

                    ''adre2
                    Dim _adres2ID As Long = Sabitler.Clng_(adres2.Tag, 0L)
                    Dim adres2Hash = New Hashtable()
                    adres2Hash.Add("ID", _adres2ID)
                    adres2Hash.Add("CARI", "FOREGEN_KEY")
                    adres2Hash.Add("AD", adres2.Text.Trim)
                    adres2Hash.Add("ADRES", adresText2.Text.Trim)
                    tempId = Sabitler.Clng_(ilIlce2.EditValue, tempId)
                    If Sabitler.IlilceUstidkontrol.Contains(tempId) Then
                        tempId = Sabitler.Clng_(Sabitler.IlilceUstidkontrol(tempId), tempId)
                    End If
                    adres2Hash.Add("ILILCE", tempId)
                    adres2Hash.Add("TELEFON", telefonIsTxt.Text.Trim)
                    adres2Hash.Add("TELEFON_CEP", telefonCepTxt.Text.Trim)
                    adres2Hash.Add("VARSAYILAN", If(seciliAdres = 2, 1, 0))
                    adres2Hash.Add("GUN", 1)
                    adres2Hash.Add("AKTIF", 1)
                    If _adres2ID = 0 Then adres2Hash.Add("CLIENT_ID", Sabitler.GetGuid)
                    adres2Hash.Add("TABLO", "CARI_ADRES")
                    adres2Hash.Add("IS", "S")
                    mainPacket.Add(adres2Hash)
                    ' Only card boxes with text are sent; blank boxes add no row.
                    If kartNoTxt1.Text.ExNotEmpty Then
                        Dim _kartNoTxt1ID As Long = Sabitler.Clng_(kartNoTxt1.Tag, 0L)
                        Dim kartNoTxt1Hash = New Hashtable()
                        kartNoTxt1Hash.Add("ID", _kartNoTxt1ID)
                        kartNoTxt1Hash.Add("CARI", "FOREGEN_KEY")
                        kartNoTxt1Hash.Add("KARTNO", kartNoTxt1.Text.Trim)
                        ' Only the first card row carries the birthday and wedding day; every card
                        ' row gets the same card type.
                        kartNoTxt1Hash.Add("DOGUMGUNU", dogumGunuTxt.EditValue)
                        kartNoTxt1Hash.Add("EVLILIKGUNU", evlilikGunuTxt.EditValue)
                        kartNoTxt1Hash.Add("FK_PUAN_KART_TURU", PUAN_KART_TURU.EditValue)

                        kartNoTxt1Hash.Add("TABLO", "CARI_PERAKENDE")
                        kartNoTxt1Hash.Add("IS", "S")
                        If _kartNoTxt1ID = 0 Then kartNoTxt1Hash.Add("CLIENT_ID", Sabitler.GetGuid)
                        mainPacket.Add(kartNoTxt1Hash)
                    End If

                    If kartNoTxt2.Text.ExNotEmpty Then
                        Dim _kartNoTxt2ID As Long = Sabitler.Clng_(kartNoTxt2.Tag, 0L)
                        Dim kartNoTxt2Hash = New Hashtable()
                        kartNoTxt2Hash.Add("ID", _kartNoTxt2ID)
                        kartNoTxt2Hash.Add("CARI", "FOREGEN_KEY")
                        kartNoTxt2Hash.Add("KARTNO", kartNoTxt2.Text.Trim)
                        kartNoTxt2Hash.Add("FK_PUAN_KART_TURU", PUAN_KART_TURU.EditValue)

                        kartNoTxt2Hash.Add("TABLO", "CARI_PERAKENDE")
                        kartNoTxt2Hash.Add("IS", "S")
                        If _kartNoTxt2ID = 0 Then kartNoTxt2Hash.Add("CLIENT_ID", Sabitler.GetGuid)
                        mainPacket.Add(kartNoTxt2Hash)
                    End If
                    If kartNoTxt3.Text.ExNotEmpty Then
                        Dim _kartNoTxt3ID As Long = Sabitler.Clng_(kartNoTxt3.Tag, 0L)
                        Dim kartNoTxt3Hash = New Hashtable()
                        kartNoTxt3Hash.Add("ID", _kartNoTxt3ID)
                        kartNoTxt3Hash.Add("CARI", "FOREGEN_KEY")
                        kartNoTxt3Hash.Add("KARTNO", kartNoTxt3.Text.Trim)
                        kartNoTxt3Hash.Add("FK_PUAN_KART_TURU", PUAN_KART_TURU.EditValue)

                        kartNoTxt3Hash.Add("TABLO", "CARI_PERAKENDE")
                        kartNoTxt3Hash.Add("IS", "S")
                        If _kartNoTxt3ID = 0 Then kartNoTxt3Hash.Add("CLIENT_ID", Sabitler.GetGuid)
                        mainPacket.Add(kartNoTxt3Hash)
                    End If

                    If kartNoTxt4.Text.ExNotEmpty Then
                        Dim _kartNoTxt4ID As Long = Sabitler.Clng_(kartNoTxt4.Tag, 0L)
                        Dim kartNoTxt4Hash = New Hashtable()
                        kartNoTxt4Hash.Add("ID", _kartNoTxt4ID)
                        kartNoTxt4Hash.Add("CARI", "FOREGEN_KEY")
                        kartNoTxt4Hash.Add("KARTNO", kartNoTxt4.Text.Trim)
                        kartNoTxt4Hash.Add("FK_PUAN_KART_TURU", PUAN_KART_TURU.EditValue)

                        kartNoTxt4Hash.Add("TABLO", "CARI_PERAKENDE")
                        kartNoTxt4Hash.Add("IS", "S")
                        If _kartNoTxt4ID = 0 Then kartNoTxt4Hash.Add("CLIENT_ID", Sabitler.GetGuid)
                        mainPacket.Add(kartNoTxt4Hash)
                    End If

                    If kartNoTxt5.Text.ExNotEmpty Then
                        Dim _kartNoTxt5ID As Long = Sabitler.Clng_(kartNoTxt5.Tag, 0L)
                        Dim kartNoTxt5Hash = New Hashtable()
                        kartNoTxt5Hash.Add("ID", _kartNoTxt5ID)
                        kartNoTxt5Hash.Add("CARI", "FOREGEN_KEY")
                        kartNoTxt5Hash.Add("KARTNO", kartNoTxt5.Text.Trim)
                        kartNoTxt5Hash.Add("FK_PUAN_KART_TURU", PUAN_KART_TURU.EditValue)

                        kartNoTxt5Hash.Add("TABLO", "CARI_PERAKENDE")
                        kartNoTxt5Hash.Add("IS", "S")
                        If _kartNoTxt5ID = 0 Then kartNoTxt5Hash.Add("CLIENT_ID", Sabitler.GetGuid)
                        mainPacket.Add(kartNoTxt5Hash)
                    End If


                    ' Adds a server-sync queue row when syncing is enabled and the customer is new
                    ' or not already queued, so a customer is queued at most once from this form.
                    If Sabitler.HasEszamanlama AndAlso (Id = 0 OrElse (Not Sabitler.DblLocal.HasResult("SELECT ID FROM SERVERE_GONCERILECEK_CARI WHERE CARI=" & Id).Value)) Then
                        Dim ezkntHash = New Hashtable()
                        ezkntHash.Add("ID", 0)
                        ezkntHash.Add("CARI", "FOREGEN_KEY")
                        ezkntHash.Add("TABLO", "SERVERE_GONCERILECEK_CARI")
                        ezkntHash.Add("IS", "S")
                        mainPacket.Add(ezkntHash)
                    End If

                    LocalDB.SaveCari(mainPacket)
                    If LocalDB.KayitDurumu.Hatavarmi = False Then
                        ' Captured before Id is overwritten, because after the save Id is never
                        ' zero.
                        Dim yeniKayit As Boolean = Id = 0
                        ' Assigning Id also runs the setter that shows the installment button.
                        Id = LocalDB.KayitDurumu.Id

                        ' Re-checks the radio at the selected index so AdresSecilininIdsi reads
                        ' the matching Tag.
                        AdresSecIndexten(AdresSeciliinIndexi())

                        Bilgi = New CariBilgi With {.Id = Id, .Adres = AdresSecilininIdsi(), .Ad = cariAd.Text.Trim}
                        ' A new customer in a group flagged for installment sales opens the
                        ' installment screen at once, marked as newly saved.
                        If yeniKayit AndAlso LocalDB.HasResult("SELECT TAKSITLI_SATIS_CARISI FROM CARI_GRUP WHERE TAKSITLI_SATIS_CARISI = 1 AND ID =" & cariGrupTxt.EditValue.ToString).Value Then
                            TaksitBilgileriEkrani(True)
                        End If

                        ' Clears cached customer data so other screens read the saved values.
                        Cache.RemoveIn("CARI")
                        DialogResult = System.Windows.Forms.DialogResult.OK
                    End If
                Else
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.SQL_BALANTISORUNU, "MERKEZ_DATAYA_BAGLANTI_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                End If
            End Using
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Cancel tells the caller nothing was saved; Err.Clear resets the VB error object first.
    ''' </summary>
    Private Sub VAZGEC_Click(sender As Object, e As EventArgs) Handles VAZGEC.Click
        Err.Clear()
        DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
    ''' <summary>
    ''' Abort is a separate result from Cancel so the caller can tell a request for the customer
    ''' list from a plain close.
    ''' </summary>
    Private Sub CARI_LISTE_Click(sender As Object, e As EventArgs) Handles CARI_LISTE.Click
        Err.Clear()
        DialogResult = System.Windows.Forms.DialogResult.Abort
    End Sub
    ''' <summary>
    ''' Adds the group's default terms and risk to the CARI hashtable of a new customer. With no
    ''' group row, fixed defaults are used and risk comes from the text box as typed. If the
    ''' procedure returns nothing at all, no keys are added, so RISK is then absent unless the
    ''' prepaid rule adds it.
    ''' </summary>
    Private Sub GrupVarsayilanlariniVer(ByRef grupVarsayilamlari As Hashtable)
        Using grupVarsayilan As ResultDataTable = Sabitler.DblLocal.GetDataTable("EXEC POS_CARI_GRUP_VARSAYILANLARINI_VER @GRUP =" & cariGrupTxt.EditValue.ToString)
            If grupVarsayilan.NotNothing Then
                If grupVarsayilan.Value.Rows.Count = 0 Then
                    grupVarsayilamlari.Add("VADE", "0"c)
                    grupVarsayilamlari.Add("VADE_SECENEKLERI", 17) ''spc_program_degeri
                    grupVarsayilamlari.Add("RISK", riskTxt.Text.Trim)
                Else
                    ''vade                ''VADE_FARKI
                    grupVarsayilamlari.Add("VADE", grupVarsayilan.Value.Rows(0)("VADE"))
                    grupVarsayilamlari.Add("VADE_FARKI", grupVarsayilan.Value.Rows(0)("VADE_FARKI"))
                    grupVarsayilamlari.Add("VADE_SECENEKLERI", grupVarsayilan.Value.Rows(0)("VADE_SECENEKLERI")) ''spc_program_degeri
                    ' A numeric typed risk beats the group default; for example with 2500 typed
                    ' and the group's 1000, the saved RISK is 2500.
                    If IsNumeric(riskTxt.Text) Then
                        grupVarsayilamlari.Add("RISK", riskTxt.Text.Trim)
                    Else
                        grupVarsayilamlari.Add("RISK", grupVarsayilan.Value.Rows(0)("RISK"))
                    End If

                    grupVarsayilamlari.Add("ISKONTO", grupVarsayilan.Value.Rows(0)("ISKONTO"))
                    ' Sales are always allowed for customers created here, whatever the group
                    ' says; the other permissions come from the group.
                    grupVarsayilamlari.Add("SATIS_YAPILIR", 1)
                    grupVarsayilamlari.Add("ALIS_YAPILIR", grupVarsayilan.Value.Rows(0)("ALIS_YAPILIR"))
                    grupVarsayilamlari.Add("ODEME_YAPILIR", grupVarsayilan.Value.Rows(0)("ODEME_YAPILIR"))
                    grupVarsayilamlari.Add("IADE_ALINIR", grupVarsayilan.Value.Rows(0)("IADE_ALINIR"))
                    grupVarsayilamlari.Add("IADE_VERILIR", grupVarsayilan.Value.Rows(0)("IADE_VERILIR"))
                    grupVarsayilamlari.Add("SIPARIS_ZORUNLU", grupVarsayilan.Value.Rows(0)("SIPARIS_ZORUNLU"))
                End If



            End If
        End Using
    End Sub
    ''' <summary>
    ''' Returns False at the first failed check, sets the error icon on that control and focuses it.
    ''' Order: duplicate tax number, name and address when the permission requires them, group,
    ''' first district, duplicate cards within the form, then cards used by other customers.
    ''' </summary>
    Private Function SahaKontrol() As Boolean
        If VergiNoVarmi() Then
            ERRR.SetError(vergiNoTxt, Sabitler.Dil.Cevir("BU_VERGI_NUMARASI_KULLNIL_MIS", False), ErrorType.Critical)
            vergiNoTxt.Focus()
            Return False
        End If

        If Sabitler.Yetki.YeniCariAdAdresZorunlu Then
            ' With the permission on, a name and at least one of the three address texts are
            ' required.
            If String.IsNullOrWhiteSpace(cariAd.Text) Then
                ERRR.SetError(cariAd, Sabitler.SabitText.BosGecilemez, ErrorType.Critical)
                cariAd.Focus()
                Return False
            End If
            If String.IsNullOrWhiteSpace(adresText0.Text) And String.IsNullOrWhiteSpace(adresText1.Text) And String.IsNullOrWhiteSpace(adresText2.Text) Then
                ERRR.SetError(adresText0, Sabitler.SabitText.BosGecilemez, ErrorType.Critical)
                adresText0.Focus()
                Return False
            End If
        Else
            If String.IsNullOrWhiteSpace(cariAd.Text) Then
                ' Without the permission a blank name is filled from the work phone, or from the
                ' mobile phone when the work phone is empty; it can stay blank if both are.
                cariAd.Text = If(telefonIsTxt.Text.Length > 0, telefonIsTxt.Text, telefonCepTxt.Text)
            End If

        End If

        If Not IsNumeric(cariGrupTxt.EditValue) Then
            ERRR.SetError(cariGrupTxt, Sabitler.SabitText.BosGecilemez, ErrorType.Critical)
            cariGrupTxt.Focus()
            Return False
        End If
        ' The first address's district is required in every case; the other two districts are
        ' optional.
        If Not IsNumeric(ilIlce0.EditValue) Then
            ERRR.SetError(ilIlce0, Sabitler.SabitText.BosGecilemez, ErrorType.Critical)
            ilIlce0.Focus()
            Return False
        End If
        ' The first card is added without a duplicate check because the list is still empty; later
        ' boxes are checked against it.
        Dim kartlar As New List(Of String)
        If kartNoTxt1.Text.ExNotEmpty Then
            kartlar.Add(kartNoTxt1.Text.Trim)
        End If
        If Not KartAynimi(kartlar, kartNoTxt2) Then Return False
        If Not KartAynimi(kartlar, kartNoTxt3) Then Return False
        If Not KartAynimi(kartlar, kartNoTxt4) Then Return False
        If Not KartAynimi(kartlar, kartNoTxt5) Then Return False

        For Each _kart As String In kartlar
            ' Looks for the card number on any other customer; for a new record Id is zero, so all
            ' existing cards are compared. Quotes are doubled for the SQL literal.
            If Sabitler.DblLocal.HasResult("SELECT ID FROM CARI_PERAKENDE WHERE CARI <> " & Id & " AND KARTNO='" & _kart.Replace("'", "''") & "'").Value Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "BU_KARTNUMARASI_KULLANILMIS", "", False, 2000, _kart, "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                Return False
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Adds a non-empty trimmed card number to the list, or marks the box and returns False if the
    ''' number is already there; empty boxes always pass.
    ''' </summary>
    Private Function KartAynimi(kartListe As List(Of String), kartNoTxt As TextEdit) As Boolean
        If kartNoTxt.Text.ExNotEmpty Then
            If Not kartListe.Contains(kartNoTxt.Text.Trim) Then
                kartListe.Add(kartNoTxt.Text.Trim)
            Else
                ERRR.SetError(kartNoTxt, Sabitler.Dil.Cevir("AYNI_OLAMAZ", False), ErrorType.Critical)
                kartNoTxt.Focus()
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Returns True when another customer already has this value as tax or identity number, after
    ''' showing that customer's name. The eleven-ones value and blank input never count as
    ''' duplicates.
    ''' </summary>
    Private Function VergiNoVarmi() As Boolean
        Dim _vergino As String = vergiNoTxt.Text.Trim()
        If _vergino = "11111111111" Then Return False
        If _vergino.ExNotEmpty Then
            Dim sqlVergino As String = _vergino.Replace("'", "''")
            Dim cariAd As String = Sabitler.DblLocal.GetString("SELECT AD FROM CARI WHERE ID <>" & Id & " AND (VERGI_NUMARASI ='" & sqlVergino & "' OR KIMLIK_NO ='" & sqlVergino & "')")
            If cariAd.ExEmpty Then
                Return False
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "BU_VERGI_NUMARASI_KULLNIL_MIS", "", True, 2000, cariAd, "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                Return True
            End If
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Any group change, from the user or from Bul, reapplies the group's risk and price list.
    ''' </summary>
    Private Sub CARI_GRUPLE_EditValueChanged(sender As Object, e As EventArgs) Handles cariGrupTxt.EditValueChanged
        CariGrupSecildi()
    End Sub
    Private Sub CariGrupSecildi()
        Using grupBak As ResultDataTable = Sabitler.DblLocal.GetDataTable("EXEC POS_CARI_GRUP_SECILDI @GRUP=" & cariGrupTxt.EditValue.ToString)
            If grupBak.NotNothing Then
                ' Risk is replaced only for new records or when the current risk is zero, so an
                ' existing customer's limit survives a group change; for example with 5000 typed,
                ' switching group keeps 5000. The price list is always replaced.
                If Id = 0 OrElse Sabitler.CDec_(riskTxt.Text, Decimal.Zero) = 0D Then
                    riskTxt.Text = grupBak.Value.Rows(0)("RISK").ToString
                End If
                FiyatAd_txt.EditValue = Sabitler.Clng_(grupBak.Value.Rows(0)("STOK_FIYAT_AD"), 0L)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Typing a second address enables and checks its radio; clearing it disables the radio and
    ''' falls back to the first address, which has no such handler and stays enabled.
    ''' </summary>
    Private Sub ADRES_2_TextChanged(sender As Object, e As EventArgs) Handles adresText1.TextChanged
        If String.IsNullOrWhiteSpace(adresText1.Text) Then
            adres1.Enabled = False
            adres0.Checked = True
        Else
            adres1.Enabled = True
            adres1.Checked = True
        End If
    End Sub
    Private Sub ADRES_3_TextChanged(sender As Object, e As EventArgs) Handles adresText2.TextChanged
        If String.IsNullOrWhiteSpace(adresText2.Text) Then
            adres2.Enabled = False
            adres0.Checked = True
        Else
            adres2.Enabled = True
            adres2.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Escape goes through the cancel button so both paths set the same result.
    ''' </summary>
    Private Sub Carifrm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            VAZGEC.PerformClick()
        End If
    End Sub
    ''' <summary>
    ''' Tests the address texts and returns the index of the first non-blank one, or 0 if all are
    ''' blank.
    ''' </summary>
    Private Function AdresIlkDoluOlaninIndexi() As Integer
        If Not String.IsNullOrWhiteSpace(adresText0.Text) Then Return 0
        If Not String.IsNullOrWhiteSpace(adresText1.Text) Then Return 1
        If Not String.IsNullOrWhiteSpace(adresText2.Text) Then Return 2
        Return 0
    End Function
    ''' <summary>
    ''' A checked radio counts only if enabled, so a disabled address is never returned as selected.
    ''' </summary>
    Public Function AdresSeciliinIndexi() As Integer
        If adres0.Checked AndAlso adres0.Enabled Then Return 0
        If adres1.Checked AndAlso adres1.Enabled Then Return 1
        If adres2.Checked AndAlso adres2.Enabled Then Return 2

        Return AdresIlkDoluOlaninIndexi()
    End Function
    Private Sub AdresSecIndexten(I As Integer)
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
    ''' Returns the stored CARI_ADRES ID of the selected enabled address, or of the first address
    ''' when none qualifies; a radio with no Tag yields 0.
    ''' </summary>
    Public Function AdresSecilininIdsi() As Long
        If adres0.Checked AndAlso adres0.Enabled Then Return Sabitler.Clng_(adres0.Tag, 0L)
        If adres1.Checked AndAlso adres1.Enabled Then Return Sabitler.Clng_(adres1.Tag, 0L)
        If adres2.Checked AndAlso adres2.Enabled Then Return Sabitler.Clng_(adres2.Tag, 0L)
        Return Sabitler.Clng_(adres0.Tag, 0L)
    End Function
    ''' <summary>
    ''' Detaches the lookup tables from the editors as the form closes.
    ''' </summary>
    Private Sub Carifrm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        cariGrupTxt.Properties.DataSource = Nothing
        FiyatAd_txt.Properties.DataSource = Nothing
        ilIlce0.Properties.DataSource = Nothing
        ilIlce1.Properties.DataSource = Nothing
        ilIlce2.Properties.DataSource = Nothing
    End Sub
    ''' <summary>
    ''' Releases mouse capture and sends WM_NCLBUTTONDOWN with HTCAPTION, so dragging the title
    ''' label moves the form, which has no control box.
    ''' </summary>
    Private Sub FormTasi(sender As Object, e As MouseEventArgs) Handles CARI_TANITIM.MouseDown

        Me.CARI_TANITIM.Capture = False
        Dim msg As Message = Message.Create(Me.Handle, &HA1, New IntPtr(2), IntPtr.Zero)
        Me.DefWndProc(msg)

    End Sub
    Private Sub kartNoTxt_EditValueChanged(sender As Object, e As EventArgs) Handles kartNoTxt1.EditValueChanged
        KartNoKotrol()

    End Sub
    ''' <summary>
    ''' The date pickers are usable only when the first card has text, since only that card row
    ''' carries the dates on save.
    ''' </summary>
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
        ' Opens the on-screen keyboard, passing this form's Name in the argument string.
        Sabitler.KlavyeButon.LaunchOnScreenKeyboard("false 7 " & Name)
    End Sub
    ''' <summary>
    ''' Returns the configured default customer with no address and an empty name, closing with OK
    ''' without saving anything.
    ''' </summary>
    Private Sub BOSALT_Click(sender As Object, e As EventArgs) Handles BOSALT.Click
        Id = Sabitler.VarsayilanCari
        Bilgi = New CariBilgi With {.Id = Id, .Adres = 0, .Ad = String.Empty}

        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
    Private Sub btnTaksitBilgileri_Click(sender As Object, e As EventArgs) Handles btnTaksitBilgileri.Click
        TaksitBilgileriEkrani(False)
    End Sub
    ''' <summary>
    ''' Does nothing for an unsaved record; otherwise opens the installment screen for this customer
    ''' and group, flagging whether it was just created.
    ''' </summary>
    Private Sub TaksitBilgileriEkrani(Optional yeniKaydedildi As Boolean = False)
        If _id > 0 Then
            Using taksitBilgileri As New TaksitBilgileri(_id, Sabitler.Conv.Clng_(cariGrupTxt.EditValue, 0L), yeniKaydedildi)
                Call taksitBilgileri.ShowDialog()
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Hands every keypress in the tax box to the shared numeric text handler.
    ''' </summary>
    Private Sub vergiNoTxt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles vergiNoTxt.KeyPress
        Sabitler.NumberTextKeyPress(vergiNoTxt, e)
    End Sub
    ''' <summary>
    ''' Toggles the tax box between empty and the eleven-ones value that VergiNoVarmi exempts from
    ''' the duplicate check; being eleven characters, it is saved as KIMLIK_NO.
    ''' </summary>
    Private Sub bir_Click(sender As Object, e As EventArgs) Handles bir.Click
        If vergiNoTxt.Text.Trim = "11111111111" Then
            vergiNoTxt.Text = String.Empty
        Else
            vergiNoTxt.Text = "11111111111"
        End If
    End Sub
End Class
