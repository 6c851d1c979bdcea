' Edits the current PC's cash-register settings, one row of PC_AD keyed by Sabitler.PcId. Load
' copies the row into the editors, then uses the integer code in YazarkasaMarkasiTxt to relabel,
' lock or hide fields. That code must be set before the form loads. Save, pair and load-settings
' all go through Kayit, which validates with SahaControl, writes the row locally and, when sync is
' on, repeats the same SQL on the server. Pairing and settings upload then dispatch on the same
' code to device objects kept on Sabitler and created on first use. Meal-voucher checkboxes exist
' only for code 1; their IDs round-trip as one comma-separated column.
Imports DevExpress.XtraEditors

Partial Public Class CihazTanimi
    ''' <summary>
    ''' Filled from the row's ID at load, but Kayit's WHERE clause uses Sabitler.PcId directly, not
    ''' this field.
    ''' </summary>
    Public Id As Long = 0
    ''' <summary>
    ''' Device-type code that picks the Load branch, the SahaControl rules and the
    ''' Eslestir/AyarYukle case. It is also saved as YAZARKASA_MARKASI. At its default 0 no branch
    ''' or case matches, so the layout stays as designed and validation always passes.
    ''' </summary>
    Public YazarkasaMarkasiTxt As Integer = 0
    ''' <summary>
    ''' Voucher IDs as read from YUKLU_YEMEK_CEKLERI. This is set only when the code is 1 and stays
    ''' empty otherwise. KullanilacakYemekCekleriniVer returns it unchanged while the panel is
    ''' disabled.
    ''' </summary>
    Private YukluYemekCekleri As String = ""

    Private Sub CihazTanimi_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim row As DataRow
        ' Only the first row is used; if no row has this ID, Rows(0) throws before any editor is
        ' filled.
        row = Sabitler.DblLocal.GetDataTable("SELECT * FROM PC_AD WHERE ID=" & Sabitler.PcId).Rows(0)
        Id = Sabitler.Clng_(row("ID"), 0L)
        AD.Text = row("AD").ToString
        YAZARKASA_SERINO_txt.Text = row("YAZARKASA_SERINO").ToString
        CIHAZ_MODEL_txt.Text = row("CIHAZ_MODEL").ToString
        ISYERI_NO_txt.Text = row("ISYERI_NO").ToString
        TERMINAL_NO_txt.Text = row("TERMINAL_NO").ToString
        VERSIYON_txt.Text = row("VERSIYON").ToString
        IP_txt.Text = row("IP").ToString
        PORT_txt.Text = row("PORT").ToString
        B1_txt.Text = row("B1").ToString
        B2_txt.Text = row("B2").ToString
        B3_txt.Text = row("B3").ToString
        B4_txt.Text = row("B4").ToString
        B5_txt.Text = row("B5").ToString
        B6_txt.Text = row("B6").ToString
        B7_txt.Text = row("B7").ToString
        B8_txt.Text = row("B8").ToString
        B9_txt.Text = row("B9").ToString
        AB1_txt.Text = row("AB1").ToString
        AB2_txt.Text = row("AB2").ToString
        MAC_txt.Text = row("MAC").ToString
        ' Every field is loaded before the branches below hide any of them. Hidden editors
        ' therefore still hold their stored values, and Kayit writes them back unchanged.
        BANKA_VARMI_txt.Checked = Sabitler.CBool_(row("BANKA_VARMI"), False)
        DEVAMLI_DEPARTMAN_SAT_txt.Checked = Sabitler.CBool_(row("DEVAMLI_DEPARTMAN_SAT"), False)
        KASADAN_BARKOD_YAZDIR_txt.Checked = Sabitler.CBool_(row("KASADAN_BARKOD_YAZDIR"), False)

        ' The default limit of 40 is set before the branches so that code 4 can lower it to 32
        ' afterwards. B9_txt is not covered by MaxLength and keeps its designer limit.
        MaxLength(40)

        ' Voucher checkboxes must exist before KullanilanYemekCekleriniSec runs, because it only
        ' ticks controls already in the panel.
        If YazarkasaMarkasiTxt = 1 Then
            YemekCekiFirmalari()
            YukluYemekCekleri = row("YUKLU_YEMEK_CEKLERI").ToString
            KullanilanYemekCekleriniSec(YukluYemekCekleri)
        End If


        ' Code 6 keeps all header fields and only relabels B1–B9 and AB1–AB2. SahaControl later
        ' requires B1–B9 for this code.
        If YazarkasaMarkasiTxt = 6 Then
            B1.Text = ("Firma ismi 1").ToString
            B2.Text = ("Firma ismi 2").ToString
            B3.Text = ("Adres 1").ToString
            B4.Text = ("Adres 2").ToString
            B5.Text = ("Adres 3").ToString
            B6.Text = ("Vergi Dairesi").ToString
            B7.Text = ("Vergi numarası").ToString
            B8.Text = ("Mersis no").ToString
            B9.Text = ("Ticari sicil numarası").ToString
            AB1.Text = ("Web adresi").ToString
            AB2.Text = ("Alt başlık").ToString
        ElseIf YazarkasaMarkasiTxt = 5 Then
            ' This replaces whatever port was loaded, so a different stored port is shown as 41200
            ' and is saved as 41200 on the next Kayit.
            PORT_txt.Text = ("41200").ToString
            PORT_txt.Enabled = False
            B9_txt.Enabled = False
        ElseIf YazarkasaMarkasiTxt = 2 Then
            ' Code 2 hides the pairing and settings buttons, bank, IP, port, MAC and every header
            ' field. Eslestir_Click and AyarYukle_Click do nothing for this code anyway.
            Eslestir.Visible = False
            AyarYukle.Visible = False
            BANKA_VARMI_txt.Visible = False
            PORT.Visible = False
            PORT_txt.Visible = False
            MAC_txt.Visible = False
            IP.Visible = False
            IP_txt.Visible = False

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
            AB2.Visible = False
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
        ElseIf YazarkasaMarkasiTxt = 3 Then
            ' Code 3 hides the same buttons and header fields as code 2 but leaves IP, port, MAC
            ' and the bank checkbox visible.
            Eslestir.Visible = False
            AyarYukle.Visible = False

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
            AB2.Visible = False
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
        ElseIf YazarkasaMarkasiTxt = 7 Then
            ' Code 7 hides the header fields plus serial, model, workplace number and the IP and
            ' port areas. Its pairing and settings calls take no values from this form.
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
            AB2.Visible = False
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
        ElseIf YazarkasaMarkasiTxt = 4 Then
            ' Code 4 sends only B1–B8 in AyarYukle_Click, so B9 is hidden here and the other
            ' header limits drop to 32.
            B9.Visible = False
            B9_txt.Visible = False
            MAC_txt.Visible = False
            MaxLength(32)
        End If

        ' Runs after every branch, so each editor's Tag holds its final limit, including code 4's
        ' 32 and B9_txt's designer value.
        MaxLengtToTag()

    End Sub

    ''' <summary>
    ''' Sets the character limit for B1–B8 and AB1–AB2; B9_txt is left out.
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
    ''' Doubles single quotes so text stays inside its SQL literal: a'b becomes a''b.
    ''' </summary>
    Private Function SqlMetin(deger As String) As String
        Return Replace(deger, "'", "''")
    End Function

    ''' <summary>
    ''' Returns True only when validation passes and the local save succeeds. Each caller relies on
    ''' this to save before talking to a device.
    ''' </summary>
    Private Function Kayit() As Boolean
        If SahaControl() Then
            ' Text fields are quoted through SqlMetin. Numeric fields and checkbox states go
            ' through Sabitler.CInt_ with a fallback of 0 and are written without quotes.
            Dim Sql As String = "UPDATE PC_AD
                           SET YAZARKASA_MARKASI =" & YazarkasaMarkasiTxt & "
                          ,YAZARKASA_SERINO = '" & SqlMetin(YAZARKASA_SERINO_txt.Text) & "'
                          ,CIHAZ_MODEL = '" & SqlMetin(CIHAZ_MODEL_txt.Text) & "'
                          ,ISYERI_NO = " & Sabitler.CInt_(ISYERI_NO_txt.Text, 0) & "
                          ,TERMINAL_NO = " & Sabitler.CInt_(TERMINAL_NO_txt.Text, 0) & "
                          ,VERSIYON = " & Sabitler.CInt_(VERSIYON_txt.Text, 0) & "
                          ,IP = '" & SqlMetin(IP_txt.Text) & "'
                          ,PORT = " & Sabitler.CInt_(PORT_txt.Text, 0) & "
                          ,AB1 = '" & SqlMetin(AB1_txt.Text) & "'
                          ,AB2 = '" & SqlMetin(AB2_txt.Text) & "'
                          ,BANKA_VARMI = " & Sabitler.CInt_(BANKA_VARMI_txt.Checked, 0) & "
                          ,B1 = '" & SqlMetin(B1_txt.Text) & "'
                          ,B2 = '" & SqlMetin(B2_txt.Text) & "'
                          ,B3 = '" & SqlMetin(B3_txt.Text) & "'
                          ,B4 = '" & SqlMetin(B4_txt.Text) & "'
                          ,B5 = '" & SqlMetin(B5_txt.Text) & "'
                          ,B6 = '" & SqlMetin(B6_txt.Text) & "'
                          ,B7 = '" & SqlMetin(B7_txt.Text) & "'
                          ,B8 = '" & SqlMetin(B8_txt.Text) & "'
                          ,B9 ='" & SqlMetin(B9_txt.Text) & "'
                          ,DEVAMLI_DEPARTMAN_SAT = " & Sabitler.CInt_(DEVAMLI_DEPARTMAN_SAT_txt.Checked, 0) & "
                          ,KASADAN_BARKOD_YAZDIR = " & Sabitler.CInt_(KASADAN_BARKOD_YAZDIR_txt.Checked, 0) & "
                          ,MAC = '" & SqlMetin(MAC_txt.Text) & "'
                          ,YUKLU_YEMEK_CEKLERI = '" & SqlMetin(KullanilacakYemekCekleriniVer()) & "'
                           WHERE ID=" & Sabitler.PcId

            ' Cached values on Sabitler are updated only after the local write succeeds. The
            ' server copy runs afterwards, and its result does not change what this method
            ' returns.
            If Sabitler.DblLocal.SaveRow(Sql, True) Then
                Sabitler.YazarkasaSerino = YAZARKASA_SERINO_txt.Text
                Sabitler.YazarkasaPort = Sabitler.CInt_(PORT_txt.Text, 0)
                Sabitler.YazarkasaIp = IP_txt.Text
                If Sabitler.EszamanlamaVarmi Then
                    Sabitler.DblServer.SaveRow(Sql)
                End If
                Return True
            Else
                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kayityapilamadi, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Nothing is paired unless Kayit succeeds, so the device gets the values that were just
    ''' stored. Codes 2, 3 and 4 match empty cases and do nothing after saving.
    ''' </summary>
    Private Sub Eslestir_Click(sender As Object, e As EventArgs) Handles Eslestir.Click
        If Kayit() Then
            Select Case YazarkasaMarkasiTxt
                Case 2
                Case 7
                    If IsNothing(Sabitler.Infotext) Then Sabitler.Infotext = New SyritraMain
                    Sabitler.Infotext.Esles()
                Case 3
                Case 4
                Case 1
                    ' This instance is shared with AyarYukle_Click, which constructs it with
                    ' False. Whichever handler runs first decides the constructor argument for the
                    ' rest of the session.
                    If IsNothing(Sabitler.Vera) Then Sabitler.Vera = New VeraMain(True)
                    ' The serial is passed only when its trimmed length is exactly 12. Otherwise
                    ' the flag is False and the serial argument is the text of False.
                    If YAZARKASA_SERINO_txt.Text.Trim.Length = 12 Then
                        Sabitler.Vera.Eslestir(True, IP_txt.Text.Trim, Sabitler.CInt_(PORT_txt.Text.Trim, 0), YAZARKASA_SERINO_txt.Text)
                    Else
                        Sabitler.Vera.Eslestir(False, IP_txt.Text.Trim, Sabitler.CInt_(PORT_txt.Text.Trim, 0), CStr(False))
                    End If

                Case 6
                    If IsNothing(Sabitler.Sybeno) Then Sabitler.Sybeno = New SybenoMain
                    Sabitler.Sybeno.Esles(False)
                Case 5
                    If IsNothing(Sabitler.VerifonMx915) Then Sabitler.VerifonMx915 = New VerifonMxMain()
                    ' Esles returns a Boolean, and both outcomes are shown with the same message
                    ' type and only different text.
                    If Sabitler.VerifonMx915.Esles(IP_txt.Text.Trim) Then
                        Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Gul, "Eşleşme başarılı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                    Else
                        Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Gul, "Eşleşme başarısız", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                    End If
            End Select
        End If

    End Sub

    Private Sub AyarYukle_Click(sender As Object, e As EventArgs) Handles AyarYukle.Click
        If Kayit() Then
            Select Case YazarkasaMarkasiTxt

                Case 2
                Case 3
                Case 1
                    ' Kayit has already written the row, so this 1 appears on screen but is stored
                    ' only on the next save.
                    VERSIYON_txt.Text = ("1").ToString
                    If IsNothing(Sabitler.Vera) Then Sabitler.Vera = New VeraMain(False)
                    ' Codes 1 and 6 send nine header fields, B1–B9. Codes 5 and 4 send eight,
                    ' B1–B8.
                    Sabitler.Vera.AyarlariYukle(Sabitler.CInt_(ISYERI_NO_txt.Text, 0), Sabitler.CInt_(TERMINAL_NO_txt.Text, 0), New ArrayList From {B1_txt.Text, B2_txt.Text, B3_txt.Text, B4_txt.Text, B5_txt.Text, B6_txt.Text, B7_txt.Text, B8_txt.Text, B9_txt.Text})
                Case 5
                    If IsNothing(Sabitler.VerifonMx915) Then Sabitler.VerifonMx915 = New VerifonMxMain()
                    Sabitler.VerifonMx915.IKasa_AyarlariYukle(IP_txt.Text, New ArrayList From {B1_txt.Text, B2_txt.Text, B3_txt.Text, B4_txt.Text, B5_txt.Text, B6_txt.Text, B7_txt.Text, B8_txt.Text})
                Case 6
                    If IsNothing(Sabitler.Sybeno) Then Sabitler.Sybeno = New SybenoMain
                    ' Sybeno receives B1–B9 plus AB1 as a string array. AB2 is not sent.
                    Dim siparis As String() = New ArrayList From {B1_txt.Text, B2_txt.Text, B3_txt.Text, B4_txt.Text, B5_txt.Text, B6_txt.Text, B7_txt.Text, B8_txt.Text, B9_txt.Text, AB1_txt.Text}.ToArray(GetType(String))
                    Sabitler.Sybeno.DepartmanYolla(siparis)
                Case 4
                    If IsNothing(Sabitler.Arcelik) Then Sabitler.Arcelik = New BekoMain
                    Sabitler.Arcelik.AyarlariYukle(New ArrayList From {B1_txt.Text, B2_txt.Text, B3_txt.Text, B4_txt.Text, B5_txt.Text, B6_txt.Text, B7_txt.Text, B8_txt.Text})
                Case 7
                    If IsNothing(Sabitler.Infotext) Then Sabitler.Infotext = New SyritraMain
                    ' The department load for code 7 takes no values from this form.
                    Sabitler.Infotext.DepartmanlariYukle()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' The first empty required field, in the order checked, gets a message and focus, and the
    ''' method returns False. The test is for exactly "", so a field holding only spaces passes.
    ''' Codes other than 1, 5 and 6 always pass.
    ''' </summary>
    Function SahaControl() As Boolean
        Select Case YazarkasaMarkasiTxt
            Case 1, 5
                If IP_txt.Text = "" Then
                    MesajVer("IP alanı boş geçilemez")
                    IP_txt.Focus()
                    Return False
                ElseIf PORT_txt.Text = "" Then
                    MesajVer("Port alanı boş geçilemez")
                    PORT_txt.Focus()
                    Return False
                ElseIf YAZARKASA_SERINO_txt.Text = "" Then
                    MesajVer("Seri no alanı boş geçilemez")
                    YAZARKASA_SERINO_txt.Focus()
                    Return False
                End If
            ' Code 6 needs everything code 1 and 5 need, plus all nine header fields. The messages
            ' name only the field.
            Case 6
                If IP_txt.Text = "" Then
                    MesajVer("IP alanı boş geçilemez")
                    IP_txt.Focus()
                    Return False
                ElseIf PORT_txt.Text = "" Then
                    MesajVer("Port alanı boş geçilemez")
                    PORT_txt.Focus()
                    Return False
                ElseIf YAZARKASA_SERINO_txt.Text = "" Then
                    MesajVer("Seri no alanı boş geçilemez")
                    YAZARKASA_SERINO_txt.Focus()
                    Return False
                ElseIf B1_txt.Text = "" Then
                    MesajVer("Fiş başlığı 1")
                    B1_txt.Focus()
                    Return False
                ElseIf B2_txt.Text = "" Then
                    MesajVer("Fiş başlığı 2")
                    B2_txt.Focus()
                    Return False
                ElseIf B3_txt.Text = "" Then
                    MesajVer("Adres 1")
                    B3_txt.Focus()
                    Return False
                ElseIf B4_txt.Text = "" Then
                    MesajVer("Adres 2")
                    B4_txt.Focus()
                    Return False
                ElseIf B5_txt.Text = "" Then
                    MesajVer("Adres 3")
                    B5_txt.Focus()
                    Return False
                ElseIf B6_txt.Text = "" Then
                    MesajVer("Vergi dairesi")
                    B6_txt.Focus()
                    Return False
                ElseIf B7_txt.Text = "" Then
                    MesajVer("Vergi numarası")
                    B7_txt.Focus()
                    Return False
                ElseIf B8_txt.Text = "" Then
                    MesajVer("Mersis no")
                    B8_txt.Focus()
                    Return False
                ElseIf B9_txt.Text = "" Then
                    MesajVer("Ticari sicil no")
                    B9_txt.Focus()
                    Return False
                End If
        End Select
        Return True
    End Function


    ''' <summary>
    ''' Shared by every SahaControl failure; each call shows the same restricted-type message and
    ''' passes 2000 as the duration argument.
    ''' </summary>
    Private Sub MesajVer(metin As String)
        Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, metin, "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
    End Sub


    Private Sub Kaydet_Click(sender As Object, e As EventArgs) Handles Kaydet.Click
        If Kayit() Then
            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Kayityapildi, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
        End If
    End Sub

    ''' <summary>
    ''' End stops the whole application at once, not only this form.
    ''' </summary>
    Private Sub Kapat_Click(sender As Object, e As EventArgs) Handles Kapat.Click
        End
    End Sub


    ''' <summary>
    ''' Adds one checkbox per row of POS_YEMEK_CEKLERI. A row with ID 3 becomes a box named C3 with
    ''' Tag 3 and the row's AD as its text. The caption control is shown only if at least one box
    ''' was added.
    ''' </summary>
    Private Sub YemekCekiFirmalari()
        Using degerler As DataTable = Sabitler.DblLocal.GetDataTable("POS_YEMEK_CEKLERI", Nothing)
            For Each dr As DataRow In degerler.Rows
                Dim chckEdt As New CheckEdit With {
                    .Name = "C" & dr.Item("ID").ToString,
                    .Text = dr.Item("AD").ToString,
                    .Tag = dr.Item("ID"),
                    .Font = New Font("Segoe UI Semibold", 8, FontStyle.Regular),
                    .Margin = New Padding(0),
                    .Padding = New Padding(0)
                }
                chckEdt.Properties.AutoWidth = True
                YemekCekiPanel.Controls.Add(chckEdt)
            Next
        End Using
        If YemekCekiPanel.Controls.Count > 0 Then yemekCekiUygulamalari.Visible = True
    End Sub

    ''' <summary>
    ''' A value of "3,5" ticks the boxes whose Tag equals 3 or 5. Codes are matched after
    ''' Sabitler.Clng_ conversion, with 0 as the fallback, and a code with no matching box is
    ''' skipped. The loop casts each panel child to CheckEdit, so the panel must hold only
    ''' checkboxes.
    ''' </summary>
    Private Sub KullanilanYemekCekleriniSec(seciliYemekCekleri As String)
        If seciliYemekCekleri.Trim = String.Empty OrElse seciliYemekCekleri.Trim = "," Then Exit Sub
        Dim cek As String() = seciliYemekCekleri.Split(","c)
        For Each kod As String In cek
            For Each chckPanel As CheckEdit In YemekCekiPanel.Controls
                If (Sabitler.Clng_(chckPanel.Tag, 0L)) = Sabitler.Clng_(kod, 0L) Then
                    chckPanel.Checked = True
                End If
            Next
        Next
    End Sub
    Private Function KullanilacakYemekCekleriniVer() As String
        ' The panel is disabled at design time and is enabled only by clicking the caption. Until
        ' then, saving writes back the selections that were loaded.
        If YemekCekiPanel.Enabled = False Then
            Return YukluYemekCekleri
        End If
        ' IDs are collected in panel order, which is the table's row order, not the order they
        ' were loaded in.
        Dim cek As New List(Of String)
        For Each chckPanel As CheckEdit In YemekCekiPanel.Controls
            If chckPanel.Checked Then
                cek.Add(chckPanel.Tag.ToString)
            End If
        Next
        Return Sabitler.ListToString(cek)
    End Function

    ''' <summary>
    ''' Each click flips the panel between locked and editable. While it is locked, a save keeps the
    ''' loaded voucher list, whatever boxes are ticked.
    ''' </summary>
    Private Sub YemekCekiUygulamalari_Click(sender As Object, e As EventArgs) Handles yemekCekiUygulamalari.Click
        YemekCekiPanel.Enabled = Not YemekCekiPanel.Enabled
    End Sub
End Class
