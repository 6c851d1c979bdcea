' Loads the PC_AD row for the current PC (Sabitler.PcId) into a cash-register setup form, then
' shows, hides, relabels and length-limits fields according to the brand in YazarkasaMarkasi.
' Because Load branches on that brand, it has to be assigned before the form is shown. The save,
' load-settings and pair buttons all start with Kayit, which validates through SahaControl and
' writes every field back in one UPDATE to the local database, then sends the same SQL to the
' server when synchronisation is on. A device call runs only after that save succeeds. For Vera, a
' panel of meal-voucher check boxes is built from POS_YEMEK_CEKLERI, and the ticked IDs are stored
' in YUKLU_YEMEK_CEKLERI, which is read back by splitting on commas.
Imports YazarKasaUtil

Public Class CihazTanimi
    ''' <summary>
    ''' Filled from the loaded row's ID during Load. Kayit targets Sabitler.PcId directly, not this
    ''' field.
    ''' </summary>
    Public Id As Long = 0
    ''' <summary>
    ''' Read by Load, Kayit, SahaControl and both device buttons to pick brand-specific behaviour.
    ''' Kayit writes it back as the YAZARKASA_MARKASI column.
    ''' </summary>
    Public YazarkasaMarkasi As Markalar = Markalar.None
    ''' <summary>
    ''' Holds the raw YUKLU_YEMEK_CEKLERI text and is set only in the Vera branch of Load. For other
    ''' brands it stays empty, so a save made while the panel is disabled writes an empty voucher
    ''' list.
    ''' </summary>
    Private yukluYemekCekleri As String = ""


    Private Sub CihazTanimi_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Takes Rows(0) without checking the row count, so the form expects a PC_AD row to exist
        ' for Sabitler.PcId before it opens.
        Dim drw As DataRow = Sabitler.DblLocal.GetDataTable("SELECT * FROM PC_AD WHERE ID=" & Sabitler.PcId).Value.Rows(0)
        ' Clng_ falls back to 0 when the ID column cannot be converted.
        Id = Sabitler.Clng_(drw("ID"), 0)
        AD.Text = drw("AD").ToString
        YAZARKASA_SERINO_txt.Text = drw("YAZARKASA_SERINO").ToString
        CIHAZ_MODEL_txt.Text = drw("CIHAZ_MODEL").ToString
        ISYERI_NO_txt.Text = drw("ISYERI_NO").ToString
        TERMINAL_NO_txt.Text = drw("TERMINAL_NO").ToString
        VERSIYON_txt.Text = drw("VERSIYON").ToString
        IP_txt.Text = drw("IP").ToString
        PORT_txt.Text = drw("PORT").ToString
        B1_txt.Text = drw("B1").ToString
        B2_txt.Text = drw("B2").ToString
        B3_txt.Text = drw("B3").ToString
        B4_txt.Text = drw("B4").ToString
        B5_txt.Text = drw("B5").ToString
        B6_txt.Text = drw("B6").ToString
        B7_txt.Text = drw("B7").ToString
        B8_txt.Text = drw("B8").ToString
        B9_txt.Text = drw("B9").ToString
        AB1_txt.Text = drw("AB1").ToString
        AB2_txt.Text = drw("AB2").ToString
        MAC_txt.Text = drw("MAC").ToString
        ' Flag columns go through CBool_ with False as the fallback, so a null or unreadable value
        ' shows unticked. Kayit writes them back through CInt_ of Checked.
        BANKA_VARMI_txt.Checked = Sabitler.CBool_(drw("BANKA_VARMI"), False)
        DEVAMLI_DEPARTMAN_SAT_txt.Checked = Sabitler.CBool_(drw("DEVAMLI_DEPARTMAN_SAT"), False)
        KASADAN_BARKOD_YAZDIR_txt.Checked = Sabitler.CBool_(drw("KASADAN_BARKOD_YAZDIR"), False)
        YEMEK_CEKI.Checked = Sabitler.CBool_(drw("YEMEK_CEKI"), False)
        ' Cashier fields are loaded for every brand, and Kayit saves them whether or not they are
        ' visible.
        _KASIYER_ID.Text = drw("KASIYER_ID").ToString
        _KASIYER_AD.Text = drw("KASIYER_AD").ToString
        _KASIYER_SIFRE.Text = drw("KASIYER_SIFRE").ToString
        _KASIYER_SUPER_SIFRE.Text = drw("KASIYER_SUPER_SIFRE").ToString

        ' TEK_SATIR is loaded here but hidden on the next line, and only the Inpos and Profilo
        ' branches show it again.
        TEK_SATIR.Checked = Sabitler.CBool_(drw("TEK_SATIR"), False)

        TEK_SATIR.Visible = False
        YEMEK_CEKI.Visible = True
        ' All brands start with a limit of 40 characters on the header boxes. Omni and Inpos lower
        ' it to 32 below.
        MaxLength(40)

        ' The panel must be filled before the stored IDs are ticked, because
        ' KullanilanYemekCekleriniSec only ticks check boxes that already exist. In the opposite
        ' order nothing would be selected.
        If YazarkasaMarkasi = Markalar.Vera Then
            YemekCekiFirmalari()
            KullanilanYemekCekleriniSec(drw("YUKLU_YEMEK_CEKLERI").ToString) ' Veritabanından oku seç
            yukluYemekCekleri = drw("YUKLU_YEMEK_CEKLERI").ToString
        End If
        ' Sybeno only relabels the header captions. The text boxes keep the values loaded from the
        ' row.
        If YazarkasaMarkasi = Markalar.Sybeno Then
            B1.Text = "Firma ismi 1".ToString
            B2.Text = "Firma ismi 2".ToString
            B3.Text = "Adres 1".ToString
            B4.Text = "Adres 2".ToString
            B5.Text = "Adres 3".ToString
            B6.Text = "Vergi Dairesi".ToString
            B7.Text = "Vergi numarası".ToString
            B8.Text = "Mersis no".ToString
            B9.Text = "Ticari sicil numarası".ToString
            AB1.Text = "Web adresi".ToString
        ElseIf YazarkasaMarkasi = Markalar.SybenoV2 Then
            B1.Text = "Firma ismi 1".ToString
            B2.Text = "Firma ismi 2".ToString
            B3.Text = "Adres 1".ToString
            B4.Text = "Adres 2".ToString
            B5.Text = "Adres 3".ToString
            B6.Text = "Vergi Dairesi".ToString
            B7.Text = "Vergi numarası".ToString
            B8.Text = "Mersis no".ToString
            B9.Text = "Ticari sicil numarası".ToString
            AB1.Text = "Web adresi".ToString
            ' For SybenoV2 the super password field is relabelled as the report password. It is
            ' still saved to KASIYER_SUPER_SIFRE.
            _LKASIYER_SUPER_SIFRE.Text = "Rapor şifresi"
            _LKASIYER_SUPER_SIFRE.Visible = True
            _KASIYER_SUPER_SIFRE.Visible = True
        ElseIf YazarkasaMarkasi = Markalar.Mx Then
            ' Mx overwrites the loaded port with a fixed 41200 and locks the box, so the next save
            ' stores 41200. B9 is disabled because the Mx settings upload sends only B1 to B8.
            PORT_txt.Text = "41200".ToString
            PORT_txt.Enabled = False
            B9_txt.Enabled = False
            YEMEK_CEKI.Visible = True
        ElseIf YazarkasaMarkasi = Markalar.Omni Then
            ' Omni hides the headers, serial, model, IP, port, bank and MAC fields and both device
            ' buttons. Hidden boxes still keep their loaded text, and Kayit writes them back
            ' unchanged.
            B9.Visible = False
            B9_txt.Visible = False
            MAC_txt.Visible = False

            ' With MaxLength(32) here, MaxLengtToTag later copies 32 into the header tags for this
            ' brand.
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
            Eslestir.Visible = False
            AyarYukle.Visible = False
        ElseIf YazarkasaMarkasi = Markalar.Inpos Then
            ' Inpos hides the header boxes like Omni does, but keeps serial, IP, port, bank and
            ' the settings button visible. The pair button stays hidden.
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

            ' The loaded port is replaced with 59000 every time the form opens for Inpos, and the
            ' next save stores it.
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

        ElseIf YazarkasaMarkasi = Markalar.Profilo Then
            ' Profilo shows all four cashier fields and both device buttons, and hides the
            ' barcode-printing and continuous-department options.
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
        End If
        ' Runs after every brand branch, so each header box's Tag gets its final limit: 40, or 32
        ' for Omni and Inpos. B9_txt is not touched by MaxLength, so its Tag gets its own
        ' MaxLength.
        MaxLengtToTag()

        ' The size is fixed after the layout changes, whatever the designer size is.
        Me.Width = 700
        Me.Height = 600
    End Sub
    ''' <summary>
    ''' Sets the same character limit on B1 to B8, AB1 and AB2. B9_txt is left out, so it keeps its
    ''' own limit.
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
    ''' Copies each header box's current MaxLength into its Tag, including B9 and AB2. The Tag
    ''' therefore reflects whatever MaxLength calls ran before it.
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
    ''' Doubles single quotes so text can sit inside the quoted literals Kayit builds; for example,
    ''' O'Neil becomes O''Neil. Nothing becomes an empty string.
    ''' </summary>
    Private Function SqlText(value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Returns False without writing when SahaControl fails, since that call has already shown its
    ''' own message and focused the field. Numeric fields pass through CInt_ with a 0 fallback, so a
    ''' port typed as abc is stored as 0.
    ''' </summary>
    Private Function Kayit() As Boolean
        If SahaControl() Then
            ' Concatenating the enum writes its numeric value into YAZARKASA_MARKASI. Text columns
            ' are wrapped in quotes after SqlText escaping.
            Dim SQL As String = "UPDATE PC_AD
                           SET YAZARKASA_MARKASI =" & YazarkasaMarkasi & "
                          ,YAZARKASA_SERINO = '" & SqlText(YAZARKASA_SERINO_txt.Text) & "'
                          ,CIHAZ_MODEL = '" & SqlText(CIHAZ_MODEL_txt.Text) & "'
                          ,ISYERI_NO = " & Sabitler.CInt_(ISYERI_NO_txt.Text, 0) & "
                          ,TERMINAL_NO = " & Sabitler.CInt_(TERMINAL_NO_txt.Text, 0) & "
                          ,VERSIYON = " & Sabitler.CInt_(VERSIYON_txt.Text, 0) & "
                          ,IP = '" & SqlText(IP_txt.Text) & "'
                          ,PORT = " & Sabitler.CInt_(PORT_txt.Text, 0) & "
                          ,AB1 = '" & SqlText(AB1_txt.Text) & "'
                          ,AB2 = '" & SqlText(AB2_txt.Text) & "'
                          ,BANKA_VARMI = " & Sabitler.CInt_(BANKA_VARMI_txt.Checked, 0) & "
                          ,B1 = '" & SqlText(B1_txt.Text) & "'
                          ,B2 = '" & SqlText(B2_txt.Text) & "'
                          ,B3 = '" & SqlText(B3_txt.Text) & "'
                          ,B4 = '" & SqlText(B4_txt.Text) & "'
                          ,B5 = '" & SqlText(B5_txt.Text) & "'
                          ,B6 = '" & SqlText(B6_txt.Text) & "'
                          ,B7 = '" & SqlText(B7_txt.Text) & "'
                          ,B8 = '" & SqlText(B8_txt.Text) & "'
                          ,B9 ='" & SqlText(B9_txt.Text) & "'
                          ,KASIYER_ID =" & Sabitler.CInt_(_KASIYER_ID.Text, 0) & "
                          ,KASIYER_AD ='" & SqlText(_KASIYER_AD.Text) & "'
                          ,KASIYER_SIFRE ='" & SqlText(_KASIYER_SIFRE.Text) & "'
                          ,KASIYER_SUPER_SIFRE ='" & SqlText(_KASIYER_SUPER_SIFRE.Text) & "'
                          ,DEVAMLI_DEPARTMAN_SAT = " & Sabitler.CInt_(DEVAMLI_DEPARTMAN_SAT_txt.Checked, 0) & "
                          ,KASADAN_BARKOD_YAZDIR = " & Sabitler.CInt_(KASADAN_BARKOD_YAZDIR_txt.Checked, 0) & "
                          ,YEMEK_CEKI = " & Sabitler.CInt_(YEMEK_CEKI.Checked, 0) & "
                          ,TEK_SATIR = " & Sabitler.CInt_(TEK_SATIR.Checked, 0) & "
                          ,MAC = '" & SqlText(MAC_txt.Text) & "'
                          ,YUKLU_YEMEK_CEKLERI = '" & SqlText(KullanilacakYemekCekleriniVer()) & "'
                           WHERE ID=" & Sabitler.PcId
            ' The local write decides the result. GirisKontrol and the server copy run only after
            ' it succeeds. The server write's return value is ignored, so True is returned even if
            ' that copy fails.
            If Sabitler.DblLocal.SaveRow(SQL, True) = True Then
                Giris.GirisKontrol()
                If Sabitler.HasEszamanlama Then
                    Sabitler.DblServer.SaveRow(SQL, True)
                End If
                Return True
            Else
                ' A failed local write shows KAYIT_YAPILA_MADI and returns False, so callers skip
                ' their device step.
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Saves first, so a validation error or failed local write stops the upload to the device.
    ''' </summary>
    Private Sub AyarYukle_Click(sender As Object, e As EventArgs) Handles AyarYukle.Click
        If Kayit() Then
            Select Case YazarkasaMarkasi
                Case Markalar.Vera
                    ' VERSIYON_txt is set to 1 after the save has already run, so the stored value
                    ' changes only on the next save.
                    VERSIYON_txt.Text = "1".ToString
                    ' Each brand takes a different number of headers: Vera gets nine (B1 to B9),
                    ' Mx eight (B1 to B8), and Sybeno ten (B1 to B9 plus AB1).
                    Dim basliklar = New ArrayList From {B1_txt.Text, B2_txt.Text, B3_txt.Text, B4_txt.Text, B5_txt.Text, B6_txt.Text, B7_txt.Text, B8_txt.Text, B9_txt.Text}
                    VeraMain.GetInstance.AyarlariYukle(Sabitler.CInt_(ISYERI_NO_txt.Text, 0), Sabitler.CInt_(TERMINAL_NO_txt.Text, 0), basliklar)
                Case Markalar.Mx
                    Dim basliklar = New ArrayList From {B1_txt.Text, B2_txt.Text, B3_txt.Text, B4_txt.Text, B5_txt.Text, B6_txt.Text, B7_txt.Text, B8_txt.Text}
                    VerifonMxMain.GetInstance.KasaAyarlariYukle(basliklar)
                Case Markalar.Sybeno
                    ' SybenoMain needs a String array, so the ArrayList is converted with
                    ' ToArray(GetType(String)) and cast.
                    Dim basliklar() As String = CType((New ArrayList From {B1_txt.Text, B2_txt.Text, B3_txt.Text, B4_txt.Text, B5_txt.Text, B6_txt.Text, B7_txt.Text, B8_txt.Text, B9_txt.Text, AB1_txt.Text}).ToArray(GetType(String)), String())
                    SybenoMain.GetInstance().DepartmanYolla(basliklar)
                Case Markalar.Hugin
                    HuginMain.GetInstance.AyarlariYukle()
                ' Select Case takes the first matching Case, so Vera, Mx, Sybeno and Hugin are
                ' handled above. Any other brand whose numeric value is 20 or more goes to the
                ' generic LoadSetting.
                Case Is >= CType(20, Markalar)
                    GenericCashRegister.GetInstance.LoadSetting()
            End Select


        End If

    End Sub
    ''' <summary>
    ''' Returns False at the first empty field (whitespace counts as empty), shows a message and
    ''' focuses that field. Vera, Mx and value 15 need IP, port and serial. Sybeno also needs B1
    ''' to B9. All other brands pass without checks.
    ''' </summary>
    Public Function SahaControl() As Boolean
        ' The checks run in field order, and the first empty field stops validation. For example,
        ' with IP filled and port blank, only the port message appears and the port box gets
        ' focus.
        Select Case YazarkasaMarkasi
            Case Markalar.Vera, Markalar.Mx, CType(15, Markalar)
                If String.IsNullOrWhiteSpace(IP_txt.Text) Then
                    MesajVer("IP alanı boş geçilemez")
                    IP_txt.Focus()
                    Return False
                End If
                If String.IsNullOrWhiteSpace(PORT_txt.Text) Then
                    MesajVer("Port alanı boş geçilemez")
                    PORT_txt.Focus()
                    Return False
                End If
                If String.IsNullOrWhiteSpace(YAZARKASA_SERINO_txt.Text) Then
                    MesajVer("Seri no alanı boş geçilemez")
                    YAZARKASA_SERINO_txt.Focus()
                    Return False
                End If
            ' Sybeno repeats the connection checks and then requires all nine header boxes. The
            ' messages name the field without saying it is required.
            Case YazarKasaUtil.Markalar.Sybeno
                If String.IsNullOrWhiteSpace(IP_txt.Text) Then
                    MesajVer("IP alanı boş geçilemez")
                    IP_txt.Focus()
                    Return False
                End If
                If String.IsNullOrWhiteSpace(PORT_txt.Text) Then
                    MesajVer("Port alanı boş geçilemez")
                    PORT_txt.Focus()
                    Return False
                End If
                If String.IsNullOrWhiteSpace(YAZARKASA_SERINO_txt.Text) Then
                    MesajVer("Seri no alanı boş geçilemez")
                    YAZARKASA_SERINO_txt.Focus()
                    Return False
                End If

                If String.IsNullOrWhiteSpace(B1_txt.Text) Then
                    MesajVer("Fiş başlığı 1")
                    B1_txt.Focus()
                    Return False
                End If

                If String.IsNullOrWhiteSpace(B2_txt.Text) Then
                    MesajVer("Fiş başlığı 2")
                    B2_txt.Focus()
                    Return False
                End If

                If String.IsNullOrWhiteSpace(B3_txt.Text) Then
                    MesajVer("Adres 1")
                    B3_txt.Focus()
                    Return False
                End If

                If String.IsNullOrWhiteSpace(B4_txt.Text) Then
                    MesajVer("Adres 2")
                    B4_txt.Focus()
                    Return False
                End If

                If String.IsNullOrWhiteSpace(B5_txt.Text) Then
                    MesajVer("Adres 3")
                    B5_txt.Focus()
                    Return False
                End If

                If String.IsNullOrWhiteSpace(B6_txt.Text) Then
                    MesajVer("Vergi dairesi")
                    B6_txt.Focus()
                    Return False
                End If

                If String.IsNullOrWhiteSpace(B7_txt.Text) Then
                    MesajVer("Vergi numarası")
                    B7_txt.Focus()
                    Return False
                End If

                If String.IsNullOrWhiteSpace(B8_txt.Text) Then
                    MesajVer("Mersis no")
                    B8_txt.Focus()
                    Return False
                End If

                If String.IsNullOrWhiteSpace(B9_txt.Text) Then
                    MesajVer("Ticari sicil no")
                    B9_txt.Focus()
                    Return False
                End If
        End Select
        ' Any case that did not return early, including brands with no checks, counts as valid.
        Return True
    End Function

    ''' <summary>
    ''' Every validation message goes through here as a KISITLI message shown at the top of the
    ''' screen.
    ''' </summary>
    Private Sub MesajVer(metin As String)
        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, metin, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' The success message appears only when Kayit returns True. Failure messages come from
    ''' SahaControl or Kayit.
    ''' </summary>
    Private Sub Kaydet_Click(sender As Object, e As EventArgs) Handles Kaydet.Click
        If Kayit() = True Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILDI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' End stops the whole application, not just this form.
    ''' </summary>
    Private Sub Kapat_Click(sender As Object, e As EventArgs) Handles Kapat.Click
        End
    End Sub

    ''' <summary>
    ''' Adds one check box per voucher row. Name is C followed by the ID, and Tag holds the ID
    ''' itself; for example, a row with ID 7 becomes control C7 with Tag 7. The Tag is what both
    ''' selection and saving compare against.
    ''' </summary>
    Private Sub YemekCekiFirmalari()
        Using YemekCekleri As DataTable = Sabitler.DblLocal.GetDataTable("POS_YEMEK_CEKLERI", Nothing).Value
            For Each drw As DataRow In YemekCekleri.Rows
                Dim MyRadioButton As New DevExpress.XtraEditors.CheckEdit
                MyRadioButton.Name = "C" & drw("ID").ToString
                MyRadioButton.Text = drw("AD").ToString
                MyRadioButton.Tag = drw("ID")
                ' A fixed small font and zero padding, together with AutoWidth, let each box size
                ' itself to its own name.
                MyRadioButton.Font = New Font("Segoe UI Semibold", 8, FontStyle.Regular)
                MyRadioButton.Margin = New Padding(0)
                MyRadioButton.Padding = New Padding(0)

                With MyRadioButton
                    .Properties.AutoWidth = True
                End With

                YemekCekiPanel.Controls.Add(MyRadioButton)
            Next
        End Using
        ' The label that toggles the panel is shown only when at least one voucher row exists.
        If YemekCekiPanel.Controls.Count > 0 Then
            yemekCekiUygulamalari.Visible = True
        End If
    End Sub
    Private Sub KullanilanYemekCekleriniSec(ByVal seciliYemekCekleri As String)
        ' An empty value or a lone comma leaves every box unticked.
        If seciliYemekCekleri.ExEmpty() Then Exit Sub
        If seciliYemekCekleri.Trim = "," Then Exit Sub

        ' Each comma-separated piece is compared to each box's Tag through Clng_ with a 0
        ' fallback. For example, 3,5 ticks the boxes tagged 3 and 5, and an empty piece from a
        ' trailing comma becomes 0.
        For Each ycId In seciliYemekCekleri.Split(","c)
            For Each control As DevExpress.XtraEditors.CheckEdit In YemekCekiPanel.Controls
                If Sabitler.Clng_(control.Tag, 0) = Sabitler.Clng_(ycId, 0) Then
                    control.Checked = True
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' When the panel is enabled, returns the IDs of the ticked boxes in panel order, joined by
    ''' Sabitler.ListToString. It is called from inside Kayit's SQL string, so the choice is read at
    ''' save time.
    ''' </summary>
    Private Function KullanilacakYemekCekleriniVer() As String
        ' The panel starts disabled and is enabled only by clicking the label. A save made without
        ' that click keeps the YUKLU_YEMEK_CEKLERI value loaded with the form.
        If YemekCekiPanel.Enabled = False Then Return yukluYemekCekleri
        Dim yemekCekleri = New List(Of String)
        For Each control As DevExpress.XtraEditors.CheckEdit In YemekCekiPanel.Controls
            ' Tag holds the raw ID from the voucher row, so the saved text is the ID, not the
            ' name.
            If control.Checked Then yemekCekleri.Add(control.Tag.ToString)
        Next
        Return Sabitler.ListToString(yemekCekleri)
    End Function

    ''' <summary>
    ''' Each click toggles the panel, so a second click disables it again and the next save keeps
    ''' the list loaded with the form.
    ''' </summary>
    Private Sub YemekCekiUygulamalari_Click(sender As Object, e As EventArgs) Handles yemekCekiUygulamalari.Click
        YemekCekiPanel.Enabled = Not YemekCekiPanel.Enabled
    End Sub

    ''' <summary>
    ''' Every brand saves through Kayit first, so validation failures and failed writes stop pairing
    ''' before any device is contacted.
    ''' </summary>
    Private Async Sub Eslestir_Click(sender As Object, e As EventArgs) Handles Eslestir.Click
        Try
            If Kayit() Then
                Select Case YazarkasaMarkasi
                    Case Markalar.Vera
                        ' A trimmed serial of exactly 12 characters is passed with True, along
                        ' with the untrimmed serial text. Any other length passes False and
                        ' CStr(False) in place of the serial.
                        If YAZARKASA_SERINO_txt.Text.Trim.Length = 12 Then
                            VeraMain.GetInstance.Eslestir(True, IP_txt.Text.Trim, Sabitler.CInt_(PORT_txt.Text.Trim, 0), YAZARKASA_SERINO_txt.Text)
                        Else
                            VeraMain.GetInstance.Eslestir(False, IP_txt.Text.Trim, Sabitler.CInt_(PORT_txt.Text.Trim, 0), CStr(False))
                        End If
                    Case Markalar.Sybeno
                        SybenoMain.GetInstance().Esles(False)
                    Case Markalar.Mx
                        ' For Mx, pairing is a connection check with 02, and only its Boolean
                        ' result decides which message is shown.
                        If VerifonMxMain.GetInstance.IsConnect("02") Then
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "Eşleşme başarılı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                        Else
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "Eşleşme başarısız", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                        End If
                    Case Markalar.Profilo
                        ' Profilo, SybenoV2 and Quadanex all pair through the same call. It counts
                        ' as success only when Successful is set and IsFail is not, and on failure
                        ' the device's own message is shown.
                        Dim tim = GenericCashRegister.GetInstance.ReSetInfo().Init()
                        If tim.Successful AndAlso Not tim.IsFail Then
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "Eşleşme başarılı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                        Else
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, tim.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                        End If
                    Case Markalar.SybenoV2
                        Dim tim = GenericCashRegister.GetInstance.ReSetInfo().Init()
                        If tim.Successful AndAlso Not tim.IsFail Then
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "Eşleşme başarılı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                        Else
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, tim.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                        End If
                    Case Markalar.Quadanex
                        Dim tim = GenericCashRegister.GetInstance.ReSetInfo().Init()
                        If tim.Successful AndAlso Not tim.IsFail Then
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "Eşleşme başarılı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                        Else
                            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, tim.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                        End If
                End Select
            End If
        Catch ex As Exception
            ' Exceptions from the save or the device calls are shown in a plain MsgBox.
            MsgBox(ex.Message)
        Finally
            ' Runs on both success and failure and keeps the form above other windows, which
            ' matters after device dialogs or message pop-ups.
            Me.TopMost = True
        End Try
    End Sub

End Class
