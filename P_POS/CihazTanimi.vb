Imports CashRegister
Imports Extensions

''' <summary>
''' Edits the single PC_AD row for the current PcId through a form whose fields are reused
''' differently for each register brand. On load it fills every editor from that row, then the brand
''' in YazarkasaMarkasi decides which fields show, how they are labelled, and which length limits
''' are copied into the editors' Tag values. Save, settings upload and pairing all run Kayit first,
''' which validates through SahaControl and then writes one UPDATE to the local database and, when
''' HasEszamanlama is on, repeats it on the server. For Vera, meal-voucher check boxes are built
''' from POS_YEMEK_CEKLERI, ticked from the stored ID list, and written back by
''' KullanilacakYemekCekleriniVer. Callers must set YazarkasaMarkasi before the form loads, because
''' Load reads it and never takes it from the row.
''' </summary>
Public Class CihazTanimi
    ''' <summary>
    ''' Receives the ID column of the loaded row, falling back to 0 when it cannot be converted; the
    ''' saves below address the row by PcId, not by this field.
    ''' </summary>
    Public Id As Long = 0
    ''' <summary>
    ''' Chooses the layout in Load, the checks in SahaControl and the device calls in the button
    ''' handlers; left at None, no brand branch applies and SahaControl accepts any input.
    ''' </summary>
    Public YazarkasaMarkasi As YazarKasaUtil.Markalar = YazarKasaUtil.Markalar.None
    ''' <summary>
    ''' Runs in three steps: copy the stored values into the editors, apply the default limits and
    ''' visibility, then let the brand branch change them. MaxLengtToTag runs last so the Tag values
    ''' record the final limits.
    ''' </summary>
    Private Sub CihazTanimi_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Expects a PC_AD row for PcId to exist; Rows(0) throws when the query returns no rows.
        Dim dt As DataTable = dblLocal.GetDataTable($"SELECT * FROM PC_AD WHERE ID={PcId}").Value
        Dim dr As DataRow = dt.Rows(0)
        Id = CLng_(dr("ID"), 0L)
        AD.Text = dr("AD").ToString
        YAZARKASA_SERINO_txt.Text = dr("YAZARKASA_SERINO").ToString
        CIHAZ_MODEL_txt.Text = dr("CIHAZ_MODEL").ToString
        ISYERI_NO_txt.Text = dr("ISYERI_NO").ToString
        TERMINAL_NO_txt.Text = dr("TERMINAL_NO").ToString
        VERSIYON_txt.Text = dr("VERSIYON").ToString
        IP_txt.Text = dr("IP").ToString
        PORT_txt.Text = dr("PORT").ToString
        B1_txt.Text = dr("B1").ToString
        B2_txt.Text = dr("B2").ToString
        B3_txt.Text = dr("B3").ToString
        B4_txt.Text = dr("B4").ToString
        B5_txt.Text = dr("B5").ToString
        B6_txt.Text = dr("B6").ToString
        B7_txt.Text = dr("B7").ToString
        B8_txt.Text = dr("B8").ToString
        B9_txt.Text = dr("B9").ToString
        AB1_txt.Text = dr("AB1").ToString
        AB2_txt.Text = dr("AB2").ToString
        MAC_txt.Text = dr("MAC").ToString
        ' CBool_ with False as the default, so a NULL or unconvertible flag column leaves its
        ' check box unticked.
        BANKA_VARMI_txt.Checked = CBool_(dr("BANKA_VARMI"), False)
        DEVAMLI_DEPARTMAN_SAT_txt.Checked = CBool_(dr("DEVAMLI_DEPARTMAN_SAT"), False)
        KASADAN_BARKOD_YAZDIR_txt.Checked = CBool_(dr("KASADAN_BARKOD_YAZDIR"), False)
        YEMEK_CEKI.Checked = CBool_(dr("YEMEK_CEKI"), False)
        _KASIYER_ID.Text = dr("KASIYER_ID").ToString
        _KASIYER_AD.Text = dr("KASIYER_AD").ToString
        _KASIYER_SIFRE.Text = dr("KASIYER_SIFRE").ToString
        _KASIYER_SUPER_SIFRE.Text = dr("KASIYER_SUPER_SIFRE").ToString
        TEK_SATIR.Checked = CBool_(dr("TEK_SATIR"), False)
        ' Hidden by default; only the Inpos and Profilo branches show it again, though its stored
        ' value is still loaded and saved for every brand.
        TEK_SATIR.Visible = False
        YEMEK_CEKI.Visible = True

        ' AB1_txt and AB2_txt get no MaxLength in the designer, so this call is what first limits
        ' them to 40 characters; Omni and Inpos later lower the same fields to 32.
        MaxLength(40)

        ' The voucher boxes must exist before KullanilanYemekCekleriniSec runs, because it only
        ' ticks controls already in YemekCekiPanel, so these two calls keep this order.
        If YazarkasaMarkasi = YazarKasaUtil.Markalar.Vera Then
            YemekCekiFirmalari()

            KullanilanYemekCekleriniSec(dr("YUKLU_YEMEK_CEKLERI").ToString)
        End If

        ' Only the captions change here; the fields still save to the same B1 to B9 and AB1
        ' columns, so the stored meaning of each column depends on the brand.
        If YazarkasaMarkasi = YazarKasaUtil.Markalar.SybenoV2 Then
            YAZARKASA_SERINO.Text = "Yazarkasa sicil No"
            B1.Text = "Firma ismi 1"
            B2.Text = "Firma ismi 2"
            B3.Text = "Adres 1"
            B4.Text = "Adres 2"
            B5.Text = "Adres 3"
            B6.Text = "Vergi Dairesi"
            B7.Text = "Vergi numarası"
            B8.Text = "Mersis no"
            B9.Text = "Ticari sicil numarası"
            AB1.Text = "Web adresi"
            ' The super-password field is shown for this brand under a different caption and still
            ' saves to KASIYER_SUPER_SIFRE.
            _LKASIYER_SUPER_SIFRE.Text = "Rapor şifresi"
            _LKASIYER_SUPER_SIFRE.Visible = True
            _KASIYER_SUPER_SIFRE.Visible = True
        ElseIf YazarkasaMarkasi = YazarKasaUtil.Markalar.Mx Then
            ' Overwrites whatever port was loaded and locks the field. Because Kayit reads
            ' PORT_txt, the next save writes 41200 even if the row held another value.
            PORT_txt.Text = "41200"
            PORT_txt.Enabled = False
            B9_txt.Enabled = False
            YEMEK_CEKI.Visible = True
        ElseIf YazarkasaMarkasi.In(YazarKasaUtil.Markalar.Omni) Then
            B9.Visible = False
            B9_txt.Visible = False
            MAC_txt.Visible = False

            ' Overrides the earlier limit of 40. For example, a 35-character B3 loaded from the
            ' row stays in the editor, but typing is now capped at 32 and MaxLengtToTag records 32
            ' in the Tag.
            MaxLength(32)

            B1.Visible = False
            B2.Visible = False
            B3.Visible = False
            B4.Visible = False
            B5.Visible = False
            B6.Visible = False
            B7.Visible = False
            B8.Visible = False
            B9.Visible = False
            AB1.Visible = False
            B1_txt.Visible = False
            B2_txt.Visible = False
            B3_txt.Visible = False
            B4_txt.Visible = False
            B5_txt.Visible = False
            B6_txt.Visible = False
            B7_txt.Visible = False
            B8_txt.Visible = False
            B9_txt.Visible = False
            AB1_txt.Visible = False
            AB2_txt.Visible = False
            KASADAN_BARKOD_YAZDIR_txt.Visible = False
            DEVAMLI_DEPARTMAN_SAT_txt.Visible = False
            YAZARKASA_SERINO.Visible = False
            YAZARKASA_SERINO_txt.Visible = False
            CIHAZ_MODEL.Visible = False
            CIHAZ_MODEL_txt.Visible = False
            ISYERI_NO.Visible = False
            itvnPanel.Visible = False
            IP.Visible = False
            IP_PANEL.Visible = False
            PORT.Visible = False
            PORT_txt.Visible = False
            YAZARKASA_SERINO_txt.Visible = False
            YAZARKASA_SERINO.Visible = False
            CIHAZ_MODEL.Visible = False
            CIHAZ_MODEL_txt.Visible = False
            ISYERI_NO.Visible = False
            ISYERI_NO_txt.Visible = False
            BANKA_VARMI_txt.Visible = False
            ' With both device buttons hidden, Kaydet is the only action left for this brand.
            Eslestir.Visible = False
            AyarYukle.Visible = False
        ElseIf YazarkasaMarkasi = YazarKasaUtil.Markalar.Inpos Then
            B9.Visible = False
            B9_txt.Visible = False
            MAC_txt.Visible = False

            MaxLength(32)

            B1.Visible = False
            B2.Visible = False
            B3.Visible = False
            B4.Visible = False
            B5.Visible = False
            B6.Visible = False
            B7.Visible = False
            B8.Visible = False
            B9.Visible = False
            AB1.Visible = False
            B1_txt.Visible = False
            B2_txt.Visible = False
            B3_txt.Visible = False
            B4_txt.Visible = False
            B5_txt.Visible = False
            B6_txt.Visible = False
            B7_txt.Visible = False
            B8_txt.Visible = False
            B9_txt.Visible = False
            AB1_txt.Visible = False
            AB2_txt.Visible = False
            KASADAN_BARKOD_YAZDIR_txt.Visible = False
            DEVAMLI_DEPARTMAN_SAT_txt.Visible = False
            YAZARKASA_SERINO.Visible = True
            YAZARKASA_SERINO_txt.Visible = True
            CIHAZ_MODEL.Visible = False
            CIHAZ_MODEL_txt.Visible = False
            ISYERI_NO.Visible = True
            itvnPanel.Visible = True
            IP.Visible = True
            IP_PANEL.Visible = True
            PORT.Visible = True
            PORT_txt.Visible = True
            ' Forced on every load, unlike HuginS1, which fills its port only when it is empty.
            PORT_txt.Text = "59000"
            YAZARKASA_SERINO_txt.Visible = True
            YAZARKASA_SERINO.Visible = True
            CIHAZ_MODEL.Visible = False
            CIHAZ_MODEL_txt.Visible = False
            ISYERI_NO.Visible = True
            ISYERI_NO_txt.Visible = True
            BANKA_VARMI_txt.Visible = True
            Eslestir.Visible = False
            AyarYukle.Visible = True
            YEMEK_CEKI.Visible = True
            TEK_SATIR.Visible = True
        ElseIf YazarkasaMarkasi = YazarKasaUtil.Markalar.Profilo Then
            KASADAN_BARKOD_YAZDIR_txt.Visible = False
            YEMEK_CEKI.Visible = True
            Eslestir.Visible = True
            AyarYukle.Visible = True
            TEK_SATIR.Visible = True
            _KASIYER_ID.Visible = True
            _LKASIYER_ID.Visible = True
            _LKASIYER_AD.Visible = True
            _KASIYER_AD.Visible = True
            _KASIYER_SIFRE.Visible = True
            _LKASIYER_SIFRE.Visible = True

            _KASIYER_SUPER_SIFRE.Visible = True
            _LKASIYER_SUPER_SIFRE.Visible = True

            DEVAMLI_DEPARTMAN_SAT_txt.Visible = False

        ElseIf YazarkasaMarkasi = YazarKasaUtil.Markalar.Pelnovan Then
            ' Only the text shown next to the check box changes; the box still saves to
            ' DEVAMLI_DEPARTMAN_SAT.
            DEVAMLI_DEPARTMAN_SAT_txt.Text = "80mm"
            TERMINAL_NO_txt.Visible = False
            VERSIYON_txt.Visible = False
            MAC_txt.Visible = False
        ElseIf YazarkasaMarkasi = YazarKasaUtil.Markalar.AzerNba Then
            _LKASIYER_AD.Text = "Role"
            _LKASIYER_AD.Visible = True
            _KASIYER_AD.Visible = True
            ' Replaces the loaded KASIYER_AD with the fixed text user on every load, so a saved
            ' role value is overwritten on screen.
            _KASIYER_AD.Text = "user"
            _KASIYER_SIFRE.Visible = True
            _LKASIYER_SIFRE.Visible = True
            _LKASIYER_SIFRE.Text = "Pin"
            _KASIYER_SUPER_SIFRE.Visible = True
            _LKASIYER_SIFRE.Visible = True
            _LKASIYER_SUPER_SIFRE.Visible = True
            _LKASIYER_SUPER_SIFRE.Text = "Bank api key"
            ' Raises the Tag values from the designer's 5 to 200 for these two fields. These are
            ' Integers, while the designer Tag values are strings.
            _KASIYER_SUPER_SIFRE.Tag = 200
            _KASIYER_SIFRE.Tag = 200

        ElseIf YazarkasaMarkasi = YazarKasaUtil.Markalar.HuginS1 Then
            ' Network pairing layout: serial number, IP and port are shown, and all receipt header
            ' fields are hidden.
            YAZARKASA_SERINO.Visible = True
            YAZARKASA_SERINO_txt.Visible = True
            CIHAZ_MODEL.Visible = False
            CIHAZ_MODEL_txt.Visible = False
            ISYERI_NO.Visible = False
            ISYERI_NO_txt.Visible = False
            TERMINAL_NO_txt.Visible = False
            VERSIYON_txt.Visible = False
            MAC_txt.Visible = False
            IP.Visible = True
            IP_PANEL.Visible = True
            PORT.Visible = True
            PORT_txt.Visible = True
            ' Supplies 4443 only when the stored port is empty, so a port the user saved is kept.
            If PORT_txt.Text.ExEmpty Then PORT_txt.Text = "4443"
            BANKA_VARMI_txt.Visible = True
            KASADAN_BARKOD_YAZDIR_txt.Visible = False
            DEVAMLI_DEPARTMAN_SAT_txt.Visible = False

            B1.Visible = False
            B1_txt.Visible = False
            B2.Visible = False
            B2_txt.Visible = False
            B3.Visible = False
            B3_txt.Visible = False
            B4.Visible = False
            B4_txt.Visible = False
            B5.Visible = False
            B5_txt.Visible = False
            B6.Visible = False
            B6_txt.Visible = False
            B7.Visible = False
            B7_txt.Visible = False
            B8.Visible = False
            B8_txt.Visible = False
            B9.Visible = False
            B9_txt.Visible = False
            AB1.Visible = False
            AB1_txt.Visible = False
            AB2_txt.Visible = False
            Eslestir.Visible = True
            AyarYukle.Visible = True
            YEMEK_CEKI.Visible = True

        ElseIf YazarkasaMarkasi = YazarKasaUtil.Markalar.Landedor Then
            ' Like HuginS1 but without a port, which matches SahaControl, where Landedor requires
            ' only the IP.
            YAZARKASA_SERINO.Visible = True
            YAZARKASA_SERINO_txt.Visible = True
            CIHAZ_MODEL.Visible = False
            CIHAZ_MODEL_txt.Visible = False
            ISYERI_NO.Visible = False
            ISYERI_NO_txt.Visible = False
            TERMINAL_NO_txt.Visible = False
            VERSIYON_txt.Visible = False
            MAC_txt.Visible = False
            IP.Visible = True
            IP_PANEL.Visible = True
            PORT.Visible = False
            PORT_txt.Visible = False
            BANKA_VARMI_txt.Visible = True
            KASADAN_BARKOD_YAZDIR_txt.Visible = False
            DEVAMLI_DEPARTMAN_SAT_txt.Visible = False

            B1.Visible = False
            B1_txt.Visible = False
            B2.Visible = False
            B2_txt.Visible = False
            B3.Visible = False
            B3_txt.Visible = False
            B4.Visible = False
            B4_txt.Visible = False
            B5.Visible = False
            B5_txt.Visible = False
            B6.Visible = False
            B6_txt.Visible = False
            B7.Visible = False
            B7_txt.Visible = False
            B8.Visible = False
            B8_txt.Visible = False
            B9.Visible = False
            B9_txt.Visible = False
            AB1.Visible = False
            AB1_txt.Visible = False
            AB2_txt.Visible = False
            Eslestir.Visible = True
            AyarYukle.Visible = True
            YEMEK_CEKI.Visible = True

            _LKASIYER_AD.Visible = True
            _KASIYER_AD.Visible = True
            _LKASIYER_SIFRE.Visible = True
            _KASIYER_SIFRE.Visible = True
            ' Lets the password field hold 20 in its Tag instead of the designer's 5; the masked
            ' input hides the stored value on screen.
            _KASIYER_SIFRE.Tag = 20
            _KASIYER_SIFRE.Properties.UseSystemPasswordChar = True
        ElseIf YazarkasaMarkasi = YazarKasaUtil.Markalar.OdeAl Then
            IP.Text = "Ödeal ortamı / cihaz kodu"
            IP.Visible = True
            IP_PANEL.Visible = True
            ' The prompt appears only while the field is empty, so an empty value, meaning the
            ' live environment, is still explained to the user.
            IP_txt.Properties.NullValuePrompt = "Boş: canlı, TEST: test ortamı"
            IP_txt.Properties.NullValuePromptShowForEmptyValue = True
            MAC_txt.Visible = True
            MAC_txt.Properties.NullValuePrompt = "Cihaz kodu (Ödeal: Menü → Cihazlarım)"
            MAC_txt.Properties.NullValuePromptShowForEmptyValue = True
            PORT.Visible = False
            PORT_txt.Visible = False
            YAZARKASA_SERINO.Text = "Yazarkasa seri no"
            YAZARKASA_SERINO.Visible = True
            YAZARKASA_SERINO_txt.Visible = True
            ' The model field now holds the province and keeps being saved to the CIHAZ_MODEL
            ' column.
            CIHAZ_MODEL.Text = "İl"
            CIHAZ_MODEL.Visible = True
            CIHAZ_MODEL_txt.Visible = True
            ISYERI_NO.Visible = False
            itvnPanel.Visible = False

            _LKASIYER_AD.Text = "İlçe"
            _LKASIYER_AD.Visible = True
            _KASIYER_AD.Visible = True

            _LKASIYER_SIFRE.Text = "Merchant key"
            _LKASIYER_SIFRE.Visible = True
            _KASIYER_SIFRE.Visible = True

            _LKASIYER_SUPER_SIFRE.Text = "Secret key"
            _LKASIYER_SUPER_SIFRE.Visible = True
            _KASIYER_SUPER_SIFRE.Visible = True

            ' Both keys get 200 in their Tag and masked input, since they are checked as ASCII
            ' text in SahaControl.
            _KASIYER_SIFRE.Tag = 200
            _KASIYER_SUPER_SIFRE.Tag = 200
            _KASIYER_SIFRE.Properties.UseSystemPasswordChar = True
            _KASIYER_SUPER_SIFRE.Properties.UseSystemPasswordChar = True

            BANKA_VARMI_txt.Visible = False
            YEMEK_CEKI.Visible = False
            KASADAN_BARKOD_YAZDIR_txt.Visible = False
            DEVAMLI_DEPARTMAN_SAT_txt.Visible = False

            B1.Visible = False
            B1_txt.Visible = False
            B2.Visible = False
            B2_txt.Visible = False
            B3.Visible = False
            B3_txt.Visible = False
            B4.Visible = False
            B4_txt.Visible = False
            B5.Visible = False
            B5_txt.Visible = False
            B6.Visible = False
            B6_txt.Visible = False
            B7.Visible = False
            B7_txt.Visible = False
            B8.Visible = False
            B8_txt.Visible = False
            B9.Visible = False
            B9_txt.Visible = False
            AB1.Visible = False
            AB1_txt.Visible = False
            AB2_txt.Visible = False
            Eslestir.Visible = True
            AyarYukle.Visible = False
        End If

        ' Must come after every branch so each Tag holds the limit the brand left in place, either
        ' 40 or 32.
        MaxLengtToTag()
        ' Fixed size applied after the brand layout is done, matching the designer's client area.
        Me.Width = 700
        Me.Height = 600

    End Sub
    ''' <summary>
    ''' Applies one limit to the receipt header fields. B9_txt is not included and keeps its
    ''' designer limit of 40.
    ''' </summary>
    Private Sub MaxLength(lengt As Integer)
        B1_txt.Properties.MaxLength = lengt
        B2_txt.Properties.MaxLength = lengt
        B3_txt.Properties.MaxLength = lengt
        B4_txt.Properties.MaxLength = lengt
        B5_txt.Properties.MaxLength = lengt
        B6_txt.Properties.MaxLength = lengt
        B7_txt.Properties.MaxLength = lengt
        B8_txt.Properties.MaxLength = lengt
        AB1_txt.Properties.MaxLength = lengt
        AB2_txt.Properties.MaxLength = lengt
    End Sub
    ''' <summary>
    ''' Copies each header field's current MaxLength into its Tag as a number. Unlike MaxLength,
    ''' this includes B9_txt.
    ''' </summary>
    Private Sub MaxLengtToTag()
        B1_txt.Tag = B1_txt.Properties.MaxLength
        B2_txt.Tag = B2_txt.Properties.MaxLength
        B3_txt.Tag = B3_txt.Properties.MaxLength
        B4_txt.Tag = B4_txt.Properties.MaxLength
        B5_txt.Tag = B5_txt.Properties.MaxLength
        B6_txt.Tag = B6_txt.Properties.MaxLength
        B7_txt.Tag = B7_txt.Properties.MaxLength
        B8_txt.Tag = B8_txt.Properties.MaxLength
        B9_txt.Tag = B9_txt.Properties.MaxLength
        AB1_txt.Tag = AB1_txt.Properties.MaxLength
        AB2_txt.Tag = AB2_txt.Properties.MaxLength
    End Sub

    ''' <summary>
    ''' Doubles single quotes so text can sit inside a quoted SQL literal, turning Nothing into an
    ''' empty string; for example O'Neil becomes O''Neil.
    ''' </summary>
    Private Shared Function SqlEsc(deger As String) As String
        If deger Is Nothing Then Return ""
        Return deger.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Returns True only when validation passes and the local UPDATE succeeds. Validation messages
    ''' come from SahaControl; a failed local write shows its own message here.
    ''' </summary>
    Private Function Kayit() As Boolean
        If SahaControl() = True Then
            ' One statement updates every column for every brand, hidden fields included, so a
            ' hidden field's value is written back unchanged. Text columns go through SqlEsc and
            ' numeric ones through CInt_ with 0 as the fallback, so a blank port is stored as 0.
            Dim sqlCmd As String = "UPDATE PC_AD
                           SET YAZARKASA_MARKASI =" & YazarkasaMarkasi & "
                          ,YAZARKASA_SERINO = '" & SqlEsc(YAZARKASA_SERINO_txt.Text) & "'
                          ,CIHAZ_MODEL = '" & SqlEsc(CIHAZ_MODEL_txt.Text) & "'
                          ,ISYERI_NO = " & CInt_(ISYERI_NO_txt.Text, 0) & "
                          ,TERMINAL_NO = " & CInt_(TERMINAL_NO_txt.Text, 0) & "
                          ,VERSIYON = " & CInt_(VERSIYON_txt.Text, 0) & "
                          ,IP = '" & SqlEsc(IP_txt.Text) & "'
                          ,PORT = " & CInt_(PORT_txt.Text, 0) & "
                          ,AB1 = '" & SqlEsc(AB1_txt.Text) & "'
                          ,AB2 = '" & SqlEsc(AB2_txt.Text) & "'
                          ,BANKA_VARMI = " & CInt_(BANKA_VARMI_txt.Checked, 0) & "
                          ,B1 = '" & SqlEsc(B1_txt.Text) & "'
                          ,B2 = '" & SqlEsc(B2_txt.Text) & "'
                          ,B3 = '" & SqlEsc(B3_txt.Text) & "'
                          ,B4 = '" & SqlEsc(B4_txt.Text) & "'
                          ,B5 = '" & SqlEsc(B5_txt.Text) & "'
                          ,B6 = '" & SqlEsc(B6_txt.Text) & "'
                          ,B7 = '" & SqlEsc(B7_txt.Text) & "'
                          ,B8 = '" & SqlEsc(B8_txt.Text) & "'
                          ,B9 ='" & SqlEsc(B9_txt.Text) & "'
                          ,KASIYER_ID =" & CInt_(_KASIYER_ID.Text, 0) & "
                          ,KASIYER_AD ='" & SqlEsc(_KASIYER_AD.Text) & "'
                          ,KASIYER_SIFRE ='" & SqlEsc(_KASIYER_SIFRE.Text) & "'
                          ,KASIYER_SUPER_SIFRE ='" & SqlEsc(_KASIYER_SUPER_SIFRE.Text) & "'
                          ,DEVAMLI_DEPARTMAN_SAT = " & CInt_(DEVAMLI_DEPARTMAN_SAT_txt.Checked, 0) & "
                          ,KASADAN_BARKOD_YAZDIR = " & CInt_(KASADAN_BARKOD_YAZDIR_txt.Checked, 0) & "
                          ,YEMEK_CEKI = " & CInt_(YEMEK_CEKI.Checked, 0) & "
                          ,TEK_SATIR = " & CInt_(TEK_SATIR.Checked, 0) & "
                          ,MAC = '" & SqlEsc(MAC_txt.Text) & "'
                          ,YUKLU_YEMEK_CEKLERI = '" & SqlEsc(KullanilacakYemekCekleriniVer()) & "'
                           WHERE ID=" & PcId
            ' The local write alone decides the result: the server copy runs only after it
            ' succeeds, and its outcome is not checked.
            If dblLocal.SaveRow(sqlCmd, True) = True Then
                ' Called only after a successful local write, before any server copy is made.
                Giris.GirisKontrol()
                ' Sends the same SQL text to the server, so the row there is matched by the same
                ' PcId.
                If HasEszamanlama Then
                    dblServer.SaveRow(sqlCmd, True)
                End If
                Return True
            Else
                Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                Return False
            End If
        Else
            Return False

        End If
    End Function
    ''' <summary>
    ''' Saves first; if validation or the local write fails, nothing is sent to the device.
    ''' </summary>
    Private Sub AyarYukle_Click(sender As Object, e As EventArgs) Handles AyarYukle.Click
        If Kayit() = True Then
            Select Case YazarkasaMarkasi
                Case YazarKasaUtil.Markalar.Vera
                    ' Set after Kayit has written the row, so the 1 appears on screen while the
                    ' saved VERSIYON stays as it was until the next save.
                    VERSIYON_txt.Text = "1"
                    Dim basliklar As New ArrayList
                    basliklar.Add(B1_txt.Text) 'BilgiSatiri1
                    basliklar.Add(B2_txt.Text) 'BilgiSatiri2
                    basliklar.Add(B3_txt.Text) 'BilgiSatiri3
                    basliklar.Add(B4_txt.Text) 'BilgiSatiri4
                    basliklar.Add(B5_txt.Text) 'BilgiSatiri5
                    basliklar.Add(B6_txt.Text) 'BilgiSatiri6
                    basliklar.Add(B7_txt.Text) 'BilgiSatiri7
                    basliklar.Add(B8_txt.Text) 'BilgiSatiri8
                    basliklar.Add(B9_txt.Text) 'BilgiSatiri9
                    ' Vera receives nine header lines, B1 to B9, along with the workplace and
                    ' terminal numbers parsed with 0 as the fallback.
                    VeraMain.GetInstance.AyarlariYukle(CInt_(ISYERI_NO_txt.Text, 0), CInt_(TERMINAL_NO_txt.Text, 0), basliklar)
                Case YazarKasaUtil.Markalar.Mx
                    ' The Mx list stops at B8; B9_txt is disabled for this brand in Load.
                    Dim basliklar As New ArrayList()
                    basliklar.Add(B1_txt.Text)
                    basliklar.Add(B2_txt.Text)
                    basliklar.Add(B3_txt.Text)
                    basliklar.Add(B4_txt.Text)
                    basliklar.Add(B5_txt.Text)
                    basliklar.Add(B6_txt.Text)
                    basliklar.Add(B7_txt.Text)
                    basliklar.Add(B8_txt.Text)
                    VerifonMxMain.GetInstance.KasaAyarlariYukle(basliklar)
                ' Hugin takes no arguments here; the form passes it no field values.
                Case YazarKasaUtil.Markalar.Hugin
                    HuginMain.GetInstance.AyarlariYukle()
                Case Else
                    ' Brands not listed above with a value of 20 or more go to the generic
                    ' register; lower values do nothing.
                    If YazarkasaMarkasi >= 20 Then
                        GenericCashRegister.GetInstance.LoadSetting()
                    End If
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Checks the required fields for the current brand. It stops at the first missing field, shows
    ''' a message, focuses that field and returns False; brands not listed always pass.
    ''' </summary>
    Public Function SahaControl() As Boolean
        Select Case YazarkasaMarkasi
            ' Landedor needs only the IP, matching the layout where its port is hidden.
            Case YazarKasaUtil.Markalar.Landedor
                If String.IsNullOrWhiteSpace(IP_txt.Text) = True Then
                    MesajVer("IP alanı boş geçilemez")
                    IP_txt.Focus()
                    Return False
                End If
            ' The AndAlso chain stops at the first failure, so the order of messages is:
            ' environment, device code, serial, province, district, merchant key, then secret key.
            ' AlanBos returns True when a field is empty, hence the Not.
            Case YazarKasaUtil.Markalar.OdeAl
                ' MAC_txt = Cihaz kodu
                If OdealOrtamiGecerli() AndAlso Not AlanBos(MAC_txt, "Cihaz kodu") AndAlso
                   Not AlanBos(YAZARKASA_SERINO_txt, "Seri no") AndAlso
                   Not AlanBos(CIHAZ_MODEL_txt, "İl") AndAlso
                   Not AlanBos(_KASIYER_AD, "İlçe") AndAlso
                   Not AlanBos(_KASIYER_SIFRE, "Merchant key") AndAlso
                   Not AlanBos(_KASIYER_SUPER_SIFRE, "Secret key") Then
                    ' Turkce / gorunmez karakter kontrolu
                    If OdealAlaniAsciiDegil(MAC_txt, "Cihaz kodu") Then Return False
                    ' The ASCII checks run only after every required field is present; the secret
                    ' key's check follows after the If block, so all three keys are covered before
                    ' True is returned.
                    If OdealAlaniAsciiDegil(_KASIYER_SIFRE, "Merchant key") Then Return False
                Else
                    Return False
                End If

                If OdealAlaniAsciiDegil(_KASIYER_SUPER_SIFRE, "Secret key") Then Return False

            ' The serial number is required after IP and port for these brands.
            Case YazarKasaUtil.Markalar.Vera,
                 YazarKasaUtil.Markalar.Mx,
                 CType(15, YazarKasaUtil.Markalar),
                 YazarKasaUtil.Markalar.HuginS1
                If String.IsNullOrWhiteSpace(IP_txt.Text) = True Then
                    MesajVer("IP alanı boş geçilemez")
                    IP_txt.Focus()
                    Return False
                End If

                If String.IsNullOrWhiteSpace(PORT_txt.Text) = True Then
                    MesajVer("Port alanı boş geçilemez")
                    PORT_txt.Focus()
                    Return False
                End If

                If String.IsNullOrWhiteSpace(YAZARKASA_SERINO_txt.Text) = True Then
                    MesajVer("Seri no alanı boş geçilemez")
                    YAZARKASA_SERINO_txt.Focus()
                    Return False
                End If

            ' Besides the connection fields, all nine receipt header lines are required. The
            ' message names the missing line only by its label, such as Adres 1.
            Case CType(6, YazarKasaUtil.Markalar)
                If String.IsNullOrWhiteSpace(IP_txt.Text) = True Then
                    MesajVer("IP alanı boş geçilemez")
                    IP_txt.Focus()
                    Return False
                End If

                If String.IsNullOrWhiteSpace(PORT_txt.Text) = True Then
                    MesajVer("Port alanı boş geçilemez")
                    PORT_txt.Focus()
                    Return False
                End If

                If String.IsNullOrWhiteSpace(YAZARKASA_SERINO_txt.Text) = True Then
                    MesajVer("Seri no alanı boş geçilemez")
                    YAZARKASA_SERINO_txt.Focus()
                    Return False
                End If
                ' B1 to B9 are checked in order, so only the first empty one is reported and
                ' focused.
                If String.IsNullOrWhiteSpace(B1_txt.Text) = True Then
                    MesajVer("Fiş başlığı 1")
                    B1_txt.Focus()
                    Return False
                End If
                If String.IsNullOrWhiteSpace(B2_txt.Text) = True Then
                    MesajVer("Fiş başlığı 2")
                    B2_txt.Focus()
                    Return False
                End If
                If String.IsNullOrWhiteSpace(B3_txt.Text) = True Then
                    MesajVer("Adres 1")
                    B3_txt.Focus()
                    Return False
                End If
                If String.IsNullOrWhiteSpace(B4_txt.Text) = True Then
                    MesajVer("Adres 2")
                    B4_txt.Focus()
                    Return False
                End If
                If String.IsNullOrWhiteSpace(B5_txt.Text) = True Then
                    MesajVer("Adres 3")
                    B5_txt.Focus()
                    Return False
                End If
                If String.IsNullOrWhiteSpace(B6_txt.Text) = True Then
                    MesajVer("Vergi dairesi")
                    B6_txt.Focus()
                    Return False
                End If
                If String.IsNullOrWhiteSpace(B7_txt.Text) = True Then
                    MesajVer("Vergi numarası")
                    B7_txt.Focus()
                    Return False
                End If
                If String.IsNullOrWhiteSpace(B8_txt.Text) = True Then
                    MesajVer("Mersis no")
                    B8_txt.Focus()
                    Return False
                End If
                If String.IsNullOrWhiteSpace(B9_txt.Text) = True Then
                    MesajVer("Ticari sicil no")
                    B9_txt.Focus()
                    Return False
                End If
        End Select

        ' Reached only when every check for the brand passed, or when the brand has no checks.
        Return True
    End Function

    Private Function OdealOrtamiGecerli() As Boolean
        ' IP_txt Odeal kesiminde ortam bilgisi tutar: Bos/TEST = gecerli (canli/test).
        Dim ortam As String = IP_txt.Text.Trim
        If ortam.Length = 0 _
           OrElse ortam.Equals("TEST", StringComparison.OrdinalIgnoreCase) _
           OrElse ortam.StartsWith("http://", StringComparison.OrdinalIgnoreCase) _
           OrElse ortam.StartsWith("https://", StringComparison.OrdinalIgnoreCase) Then
            Return True
        End If
        MesajVer("Ödeal ortamı geçersiz (" & ortam & "). Canlı ortam için boş bırakın, test ortamı için TEST yazın.")
        IP_txt.Focus()
        Return False
    End Function

    ''' <summary>
    ''' Returns True when the field is invalid and has already been reported. Leading and trailing
    ''' spaces are trimmed first, so only inner characters are checked.
    ''' </summary>
    Private Function OdealAlaniAsciiDegil(alan As DevExpress.XtraEditors.TextEdit, alanAdi As String) As Boolean
        ' Cihaz kodu / api key alanlari yalnizca Ingilizce (ASCII) karakter icerebilir.
        ' Turkce karakter veya gorunmez kopyala-yapistir karakteri varsa kaydetme.
        Dim deger As String = alan.Text.Trim
        ' Allows only characters from space through tilde, the printable ASCII range. abc 123
        ' passes, ABÇ1 fails on Ç, and an inner tab fails too. An empty value passes, because All
        ' is True for an empty sequence.
        If deger.All(Function(c) c >= " "c AndAlso c <= "~"c) Then Return False
        Dim metin As String = alanAdi & " alanı yalnız İngilizce harf, rakam, boşluk ve klavyedeki işaretleri içerebilir (Türkçe harf ya da görünmez karakter olamaz)."
        ' Compares references to choose the hint: the device-code field gets a different follow-up
        ' than the two keys.
        If alan Is MAC_txt Then
            metin &= " Cihaz kodunu hem burada hem Ödeal cihazında (Menü → Cihazlarım) değiştirin."
        Else
            metin &= " Anahtarı Ödeal'in verdiği metinden yeniden kopyalayın."
        End If
        MesajVer(metin)
        alan.Focus()
        Return True
    End Function

    ''' <summary>
    ''' Returns True when the field is empty or only whitespace, after showing a message built from
    ''' the field name and moving focus to it.
    ''' </summary>
    Private Function AlanBos(alan As DevExpress.XtraEditors.TextEdit, alanAdi As String) As Boolean
        If String.IsNullOrWhiteSpace(alan.Text) = True Then
            MesajVer(alanAdi & " alanı boş geçilemez")
            alan.Focus()
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' All validation messages go through here, so they share the same message type, flags and
    ''' position.
    ''' </summary>
    Private Sub MesajVer(metin As String)
        Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, metin, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Shows only the success message; failure messages are already shown inside Kayit or
    ''' SahaControl.
    ''' </summary>
    Private Sub Kaydet_Click(sender As Object, e As EventArgs) Handles Kaydet.Click
        If Kayit() Then
            Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILDI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' End stops the whole application process at once, not just this form.
    ''' </summary>
    Private Sub Kapat_Click(sender As Object, e As EventArgs) Handles Kapat.Click
        End
    End Sub
    ''' <summary>
    ''' Builds one check box per row of POS_YEMEK_CEKLERI. Each box's Tag keeps the row ID, which
    ''' later drives both ticking and saving. Rows added earlier are not cleared, so calling this
    ''' twice would add duplicate boxes.
    ''' </summary>
    Private Sub YemekCekiFirmalari()
        Using dt As DataTable = dblLocal.GetDataTable("POS_YEMEK_CEKLERI", Nothing).Value
            For Each dr As DataRow In dt.Rows
                Dim chk = New DevExpress.XtraEditors.CheckEdit
                chk.Name = "C" & dr("ID").ToString
                chk.Text = dr("AD").ToString
                ' The raw ID value is stored here; the code that matches ticks converts it with
                ' CLng_, and the code that saves uses ToString.
                chk.Tag = dr("ID")
                chk.Font = New Font("Segoe UI Semibold", 8, FontStyle.Regular)
                chk.Margin = New Padding(0)
                chk.Padding = New Padding(0)
                chk.Properties.AutoWidth = True
                YemekCekiPanel.Controls.Add(chk)
            Next
        End Using
        ' The heading label, which toggles the panel when clicked, appears only when at least one
        ' voucher app exists.
        If YemekCekiPanel.Controls.Count > 0 Then
            yemekCekiUygulamalari.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Parses a comma-separated ID list such as 3,7 and ticks the boxes whose Tag matches 3 and 7.
    ''' An empty value or a lone comma changes nothing.
    ''' </summary>
    Private Sub KullanilanYemekCekleriniSec(seciliYemekCekleri As String)
        If seciliYemekCekleri.ExEmpty() OrElse seciliYemekCekleri.Trim = "," Then Exit Sub
        Dim sy() As String = seciliYemekCekleri.Split(","c)
        For Each sye As String In sy
            For Each C As DevExpress.XtraEditors.CheckEdit In YemekCekiPanel.Controls
                ' Parts that cannot be parsed, including blanks, become 0 through CLng_ and can
                ' tick a box whose ID is 0.
                If Clng_(C.Tag, 0L) = Clng_(sye, 0L) Then
                    C.Checked = True
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Builds the stored list from the ticked boxes' Tag values.
    ''' </summary>
    Private Function KullanilacakYemekCekleriniVer() As String
        ' The panel starts disabled and is enabled only by clicking its heading; the ticked boxes
        ' are read either way, and an empty panel writes an empty YUKLU_YEMEK_CEKLERI.
        Dim yeliste As New List(Of String)
        For Each C As DevExpress.XtraEditors.CheckEdit In YemekCekiPanel.Controls
            If C.Checked Then
                yeliste.Add(C.Tag.ToString())
            End If
        Next
        Return ListToString(yeliste)
    End Function
    ''' <summary>
    ''' Each click flips the panel between locked and editable; KullanilacakYemekCekleriniVer
    ''' returns the ticked IDs in either state.
    ''' </summary>
    Private Sub YemekCekiUygulamalari_Click(sender As Object, e As EventArgs) Handles yemekCekiUygulamalari.Click
        YemekCekiPanel.Enabled = Not YemekCekiPanel.Enabled
    End Sub
    ''' <summary>
    ''' Saves before pairing, so the device uses the values just validated. Errors are caught and
    ''' shown, and the form is set TopMost again at the end.
    ''' </summary>
    Private Async Sub Eslestir_Click(sender As Object, e As EventArgs) Handles Eslestir.Click
        Try
            If Kayit() = False Then Exit Sub
            Select Case YazarkasaMarkasi
                Case YazarKasaUtil.Markalar.Vera
                    ' A trimmed serial of exactly 12 characters selects the overload that passes
                    ' the serial; any other length pairs with False in its place.
                    If YAZARKASA_SERINO_txt.Text.Trim.Length = 12 Then
                        VeraMain.GetInstance.Eslestir(True, IP_txt.Text.Trim, CInt_(PORT_txt.Text.Trim, 0), YAZARKASA_SERINO_txt.Text)
                    Else
                        VeraMain.GetInstance.Eslestir(False, IP_txt.Text.Trim, CInt_(PORT_txt.Text.Trim, 0), False)
                    End If
                Case YazarKasaUtil.Markalar.Mx
                    ' The connection test itself decides the message here; no settings are sent.
                    If VerifonMxMain.GetInstance.IsConnect("02") Then
                        Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "Eşleşme başarılı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                    Else
                        Msg.ShowMessage(Mesajci.MesajTuru.HATA, "Eşleşme başarısız", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                    End If
                Case YazarKasaUtil.Markalar.Profilo
                    ' Reloads the stored info into the generic register before Init. Success needs
                    ' Successful to be True and IsFail to be False; otherwise the register's own
                    ' message is shown.
                    Dim r = GenericCashRegister.GetInstance.ReSetInfo().Init()
                    If r.Successful AndAlso r.IsFail = False Then
                        Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "Eşleşme başarılı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                    Else
                        Msg.ShowMessage(Mesajci.MesajTuru.HATA, r.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                    End If
                Case YazarKasaUtil.Markalar.SybenoV2
                    Dim r = GenericCashRegister.GetInstance.ReSetInfo().Init()
                    If r.Successful AndAlso r.IsFail = False Then
                        Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "Eşleşme başarılı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                    Else
                        Msg.ShowMessage(Mesajci.MesajTuru.HATA, r.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                    End If
                Case YazarKasaUtil.Markalar.Quadanex
                    Dim r = GenericCashRegister.GetInstance.ReSetInfo().Init()
                    If r.Successful AndAlso r.IsFail = False Then
                        Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "Eşleşme başarılı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                    Else
                        Msg.ShowMessage(Mesajci.MesajTuru.HATA, r.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                    End If
                Case YazarKasaUtil.Markalar.OdeAl
                    Dim r = GenericCashRegister.GetInstance.ReSetInfo().Init()
                    If r.Successful AndAlso r.IsFail = False Then
                        ' On success Ödeal shows the returned Data rather than a fixed success
                        ' text.
                        Msg.ShowMessage(Mesajci.MesajTuru.DIGER, r.Data, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                    Else
                        Msg.ShowMessage(Mesajci.MesajTuru.HATA, r.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                    End If
                Case YazarKasaUtil.Markalar.HuginS1
                    ' Pairing starts only after the user confirms that the device is in pairing
                    ' mode; Cancel does nothing.
                    If MsgBox("Cihaz ekranından PC-Link 'Eşleşme bekleniyor' moduna alın, sonra Tamam'a basın.", vbInformation + vbOKCancel, "Eşleştirme") = vbOK Then
                        Dim r = GenericCashRegister.GetInstance.ReSetInfo().Pair()
                        If r.Successful AndAlso r.IsFail = False Then
                            ' Fills the serial from the device only when the field is empty. Kayit
                            ' has already run, so this serial is shown on screen but saved only at
                            ' the next save.
                            If r.Data.ExEmpty = False AndAlso YAZARKASA_SERINO_txt.Text.Trim.ExEmpty Then YAZARKASA_SERINO_txt.Text = r.Data.Trim
                            Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "Eşleşme başarılı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                        Else
                            Msg.ShowMessage(Mesajci.MesajTuru.HATA, r.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                        End If
                    End If
                Case YazarKasaUtil.Markalar.Landedor
                    If MsgBox("Cihazda Servis Menü → Harici Entegrasyon ekranını açın, sonra Tamam'a basın.", vbInformation + vbOKCancel, "Eşleştirme") = vbOK Then
                        Dim r = GenericCashRegister.GetInstance.ReSetInfo().Pair()
                        If r.Successful AndAlso r.IsFail = False Then
                            If r.Data.ExEmpty = False AndAlso YAZARKASA_SERINO_txt.Text.Trim.ExEmpty Then YAZARKASA_SERINO_txt.Text = r.Data.Trim
                            Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "Eşleşme başarılı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                        Else
                            Msg.ShowMessage(Mesajci.MesajTuru.HATA, r.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                        End If
                    End If

                Case YazarKasaUtil.Markalar.AzerNba
                    Dim r = GenericCashRegister.GetInstance.GetInfo()
                    ' Doubles quotes and writes the info as a Unicode literal into the INFO column
                    ' of the local row only; a Nothing Data becomes an empty string.
                    Dim infoSql = If(r.Data, "").Replace("'", "''")
                    dblLocal.SaveRow($"UPDATE PC_AD SET INFO=N'{infoSql}' WHERE ID={PcId}", True)

                ' Neither Inpos nor Pelnovan does anything beyond the save above.
                Case YazarKasaUtil.Markalar.Inpos
                Case YazarKasaUtil.Markalar.Pelnovan
            End Select


        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            ' Runs after success, failure or an exception, putting the form back on top after any
            ' message boxes.
            TopMost = True
        End Try
    End Sub

End Class
