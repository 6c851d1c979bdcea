Imports DevExpress.XtraEditors.Controls

''' <summary>
''' Runs the table reservation screen: a location tree is built from POS_MASA rows, and staff move
''' tables from it into the SECILANLER list, then enter the guest details and the start and end
''' times. Clicking a tree node stores that table in the masaId, bolumId, masaAd and bolumAd fields.
''' MASA_EKLE_Click reads those fields to add a list entry, and kaydet_Click later parses the
''' entries back into table ids. There are three constructors: a blank form, a form prefilled with
''' one table and a time slot, and a form that reloads an existing reservation number through Bull
''' during Load. Saving drops tables that other reservations hold at the start time and writes one
''' row per table under a fresh reservation number; the old rows of the edited number are deleted in
''' the same transaction, so they stay when nothing is written.
''' </summary>
Partial Public Class rezervasyonFrm
    ''' <summary>
    ''' These four fields hold the tree node last clicked. tw_NodeMouseClick sets them,
    ''' MASA_EKLE_Click reads them and then clears them, and Bull leaves them at the last loaded
    ''' row.
    ''' </summary>
    Dim masaId As Long
    Dim bolumId As Long
    Dim masaAd As String
    Dim bolumAd As String

    ''' <summary>
    ''' Zero means a new reservation. Any other value makes Load call Bull and makes kaydet_Click
    ''' delete that number's rows in the transaction that saves the new ones.
    ''' </summary>
    Dim rezervasyNo As Long
    ''' <summary>
    ''' Set only by the slot constructor, so that Load keeps the passed time instead of filling in
    ''' the current time.
    ''' </summary>
    Private ReadOnly saatTarihDoldurma As Boolean = False

    Public Sub New()

        ' Bu çağrı, Windows Form Tasarımcısı için gerekli.
        InitializeComponent()

        ' InitializeComponent() çağrısından sonra gerekli ilk başlatmaları yapın.

    End Sub

    ''' <summary>
    ''' The secilen string must already have the "name~masaId~bolumId" shape that kaydet_Click
    ''' splits. The end time is set to the same date and minute, one hour later.
    ''' </summary>
    Public Sub New(ByVal secilen As String, ByVal saat As Integer, ByVal dakika As Integer, ByVal tarih As Date)

        ' Bu çağrı, Windows Form Tasarımcısı için gerekli.
        InitializeComponent()
        ' InitializeComponent() çağrısından sonra gerekli ilk başlatmaları yapın.
        SECILANLER.Items.Add(secilen)
        SAAT_TXT.Value = saat
        DAKIKA_TXT.Value = dakika

        saatTarihDoldurma = True

        TARIH_TXT.EditValue = tarih

        BIT_DAKIKA_TXT.Value = dakika
        BIT_SAAT_TXT.Value = saat + 1
        BIT_TARIH_TXT.EditValue = tarih
    End Sub

    Public Sub New(ByVal rezervasyonNo As Long)
        ' Bu çağrı, Windows Form Tasarımcısı için gerekli.
        InitializeComponent()
        ' InitializeComponent() çağrısından sonra gerekli ilk başlatmaları yapın.
        Me.rezervasyNo = rezervasyonNo
    End Sub

    ''' <summary>
    ''' Load builds the tree, fills the customer lookup, defaults the times and, when editing, loads
    ''' the saved reservation. Any exception here is shown to the user and, when editing, disables saving.
    ''' </summary>
    Private Sub rezervasyon_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            CallerManeger.GetInstance.Refresh()
            Sabitler.Dil.Change(Me)


            Dim sef As TreeNode

            ' The translated root node has no ToolTipText, so clicking it gives masaId 0, and
            ' MASA_EKLE_Click then ignores it.
            sef = TW.Nodes.Add(Sabitler.Dil.Cevir("LOKASYONLAR", False))

            Sabitler.DblLocal.FillWithCache(New WorkerParameter(NesneTipi.SearchLookUpEdit) With {.Sql = "EXEC POS_FINANS_CARI @LOKASYON=" & Sabitler.Lokasyon, .Nesne = CariText})

            Dim catid As Long = 0

            RecursiveTreeAdd(sef, catid)
            TW.ExpandAll()
            TW.SelectedNode = TW.Nodes(0)

            If Not saatTarihDoldurma Then
                TARIH_TXT.EditValue = Date.Now.Date
                SAAT_TXT.Value = Hour(Date.Now)
                ' Rounds up to the next multiple of five: minute 42 gives (8+1)*5 = 45. Minute 55
                ' or later gives 60, which is clamped to 55, the control's Maximum.
                Dim k As Integer = (Minute(Date.Now) \ 5 + 1) * 5

                If k = 60 Then k = 55

                DAKIKA_TXT.Value = k

                BIT_TARIH_TXT.EditValue = Date.Now.Date
                ' At hour 23 this gives 24, which is still inside the end-hour control's Maximum
                ' of 24.
                BIT_SAAT_TXT.Value = Hour(Date.Now) + 1
                BIT_DAKIKA_TXT.Value = k
            End If



            ' A Long compared with Nothing is compared with 0, so Bull runs only for a nonzero
            ' reservation number.
            If Me.rezervasyNo <> Nothing Then
                Bull()
            End If



        Catch ex As Exception
            If Me.rezervasyNo <> 0 Then KAYIT.Enabled = False
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Reloads the customer lookup from the database, unlike the cached fill used in Load.
    ''' </summary>
    Private Sub CariDoldur()
        Sabitler.DblLocal.SetControlData("EXEC POS_FINANS_CARI @LOKASYON=" & Sabitler.Lokasyon, CariText, 0)
    End Sub

    Dim _dt As Utility.ResultDataTable

    ''' <summary>
    ''' Loads the location's table rows once per form instance and reuses them on every recursive
    ''' call.
    ''' </summary>
    Private Function Dt() As Utility.ResultDataTable

        If IsNothing(_dt) Then _dt = Sabitler.DblLocal.GetDataTable("SELECT ID, USTID,AD FROM POS_MASA  WHERE LOKASYON = " & Sabitler.Lokasyon)

        Return _dt
    End Function


    ''' <summary>
    ''' Adds each row whose USTID equals catid as a child of parentNode and then recurses with that
    ''' row's ID. Each child's Tag stores the catid it was added under, and the last-row return
    ''' hands that Tag back, so the ByRef catid is restored for the caller's remaining rows. Example
    ''' with rows (1,0,Salon), (2,1,Masa1), (3,0,Bahce): Salon is added with Tag 0 and catid becomes
    ''' 1; Masa1 is added under it with Tag 1; the inner calls return 1 and then 0, so the loop at
    ''' the root goes on to add Bahce.
    ''' </summary>
    Public Function RecursiveTreeAdd(ByRef parentNode As TreeNode, ByRef catid As Long) As Long

        If Dt.NotNothing Then
            For u As Integer = 0 To Dt.Value.Rows.Count - 1

                If Sabitler.Clng_(Dt.Value.Rows(u)("USTID"), 0) = catid Then

                    Dim txt As String = Dt.Value.Rows(u)("AD").ToString()
                    Dim newChild As TreeNode = parentNode.Nodes.Add(txt)
                    newChild.Tag = catid

                    ' Stored as "ID~USTID". tw_NodeMouseClick reads the table and section ids back
                    ' out of this text.
                    newChild.ToolTipText = Dt.Value.Rows(u)("ID").ToString + "~" + Dt.Value.Rows(u)("USTID").ToString


                    catid = Sabitler.Clng_(Dt.Value.Rows(u)("ID"), 0) 'Recursively traverse the datatable to get All childrens.
                    Dim r As Long = RecursiveTreeAdd(newChild, catid)
                    catid = r
                End If


                If u = Dt.Value.Rows.Count - 1 Then

                    Return Sabitler.Clng_(parentNode.Tag, 0)
                End If
            Next
        End If

        Return 0
    End Function

    Private Sub tw_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TW.NodeMouseClick
        On Error Resume Next
        With e
            ' The padding ensures Split always yields at least two parts. The root's empty tooltip
            ' gives "", "0", so masaId 0 and bolumId 0, while "2~1" gives masaId 2 and bolumId 1.
            Dim tan As String = .Node.ToolTipText + "~0~~~~"

            Dim wrds() As String
            wrds = Split(tan, "~")

            masaId = Sabitler.Clng_(wrds(0).ToString().Trim, 0)

            bolumId = Sabitler.Clng_(wrds(1).ToString().Trim(), 0)


            masaAd = .Node.Text
            ' For top-level locations the parent is the root node, so bolumAd is the root's
            ' translated caption. Only the root itself has no parent.
            If .Node.Parent Is Nothing Then
                bolumAd = Nothing
            Else
                bolumAd = .Node.Parent.Text
            End If

            Err.Clear()
        End With

    End Sub

    Private Sub MASA_EKLE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MASA_EKLE.Click
        On Error Resume Next
        ' A Long equal to Nothing is 0, which covers both no node clicked and the root node
        ' clicked.
        If masaId = Nothing Then Exit Sub

        ' Any row returned means the table already has a booking. Only the first row's name and
        ' time are shown, and the table is added only if the user answers yes.
        Using dt = Sabitler.DblLocal.GetDataTable("EXEC POS_REZERVARYON_MASA_KONROL @MASA=" & masaId)
            If dt.NotNothing Then
                Dim mesaj As String

                mesaj = dt.Value.Rows(0)("AD").ToString + vbCrLf +
                            dt.Value.Rows(0)("SAAT").ToString + ":" + dt.Value.Rows(0)("DAKIKA").ToString()

                mesaj &= vbCrLf & Sabitler.Dil.Cevir("REZERVASYON_VAR_DEVAM_ETMEK_ISTIYORMUSUNUZ", False)


                If Sabitler.SorSoru(mesaj, "DIKKAT", "", False, False, True, "EVET", "HAYIR", 0, False) Then
                    SECILANLER.Items.Add(TempString(bolumAd, masaAd, bolumId, masaId))
                End If
            Else
                SECILANLER.Items.Add(TempString(bolumAd, masaAd, bolumId, masaId))
            End If

        End Using

        ' Clearing the click state means each table needs a fresh tree click before it can be
        ' added again.
        masaId = Nothing
        bolumId = Nothing
        masaAd = String.Empty
        bolumAd = String.Empty
        Err.Clear()

    End Sub

    ''' <summary>
    ''' After Split on "~", index 0 is the display text, index 1 is masaId and index 2 is bolumId.
    ''' The run of spaces places the ids far to the right of the visible name.
    ''' </summary>
    Public Function TempString(ByVal bolumAd As String, ByVal masaAd As String, ByVal bolumId As Long, ByVal masaId As Long) As String

        Return bolumAd + "-->" + masaAd + "                                                                                                                                                                                                                                     ~" & masaId & "~" & bolumId
    End Function

    Private Sub MASA_CIKAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MASA_CIKAR.Click
        On Error Resume Next
        ' With nothing selected, SelectedIndex is -1 and RemoveAt raises an error, which On Error
        ' Resume Next skips.
        SECILANLER.Items.RemoveAt(SECILANLER.SelectedIndex)
        Err.Clear()
    End Sub

    Private Sub kaydet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KAYIT.Click

        On Error Resume Next

        Dim tempArr As String()
        Dim kayitdizi As New ArrayList
        kayitdizi.Clear()

        ' Saving requires a guest name and at least one table, and both failures show the same
        ' message.
        If String.IsNullOrWhiteSpace(AD_TXT.Text) _
            OrElse SECILANLER.Items.Count = 0 Then

            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "EN_AZ_BIR_MASA_SECMIS_OLMALISINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            Exit Sub
        End If

        Using DB As New LocalDataLayer


            ' Editing replaces the reservation: all rows for the old number are deleted in the
            ' transaction of DB.Save below, which saves the current list under a newly computed
            ' number, so a failed save or an emptied list keeps the old rows.
            If rezervasyNo <> Nothing Then
                Dim silSql = "DELETE FROM POS_REZERVASYON WHERE REZERVASYONNO=" & rezervasyNo
                DB.AddFirstRunSql(silSql)
            End If

LOOPBALON:

            ' Checks each table against only the start date, hour and minute; the rows of the
            ' edited reservation are not counted. A booked table is removed from the list, and GoTo
            ' restarts the loop from index 0 because the removal shifts indices and shrinks Count.
            For i As Integer = 0 To SECILANLER.Items.Count - 1
                SECILANLER.SelectedIndex = i
                tempArr = SECILANLER.SelectedItem.ToString.Split("~"c)

                Dim hsFind As New Hashtable()

                hsFind.Add("MASA", tempArr(1).Trim)
                hsFind.Add("TARIH", TARIH_TXT.EditValue)
                hsFind.Add("SAAT", SAAT_TXT.Value)
                hsFind.Add("DAKIKA", DAKIKA_TXT.Value)
                hsFind.Add("REZERVASYONNO", rezervasyNo)

                Dim doluSonuc = DB.GetDataTable("POS_REZERVASYON_DOLUMU", hsFind)
                If doluSonuc.IsError Then
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                    Exit Sub
                End If
                Dim dolu As Long = If(doluSonuc.NotNothing, Sabitler.Clng_(doluSonuc.Value.Rows(0)(0), 0L), 0L)

                If dolu > 0 Then
                    SECILANLER.Items.RemoveAt(i)
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "SAATE_REZERVASYOIN_VAR", "", False, 2000, tempArr(0).ToString(), "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                    GoTo LOOPBALON
                End If
            Next
            ' With every table booked there is nothing to save, and an edited reservation stays.
            If SECILANLER.Items.Count = 0 Then Exit Sub

            ' The new number is the table-wide maximum plus one, or 1 when the table is empty. All
            ' rows saved below share it.
            Dim hataVar As Boolean
            Dim sonNo As Long = DB.GetLong("SELECT ISNULL(MAX(REZERVASYONNO), 0) AS RN " &
                                                     " FROM " & " POS_REZERVASYON ", hataVar)
            If hataVar Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                Exit Sub
            End If
            Dim eskiNo As Long = rezervasyNo
            rezervasyNo = sonNo

            rezervasyNo += 1

            ' Builds one row per remaining table. Every row repeats the same guest, times,
            ' customer and note, and differs only in POS_MASA and USTID.
            For i As Integer = 0 To SECILANLER.Items.Count - 1
                SECILANLER.SelectedIndex = i
                tempArr = SECILANLER.SelectedItem.ToString.Split("~"c)

                Dim hs As New Collections.Hashtable

                hs.Add("ID", 0)
                hs.Add("TABLO", "POS_REZERVASYON")
                hs.Add("REZERVASYONNO", rezervasyNo)
                hs.Add("USTID", tempArr(2).ToString.Trim)
                hs.Add("POS_MASA", tempArr(1).ToString.Trim)
                hs.Add("AD", AD_TXT.Text)
                hs.Add("TELEFON", TELEFON_TXT.Text)
                hs.Add("TARIH", TARIH_TXT.EditValue)
                hs.Add("SAAT", SAAT_TXT.Value)
                hs.Add("DAKIKA", DAKIKA_TXT.Value)
                hs.Add("BIT_TARIH", BIT_TARIH_TXT.EditValue)
                hs.Add("BIT_SAAT", BIT_SAAT_TXT.Value)
                hs.Add("BIT_DAKIKA", BIT_DAKIKA_TXT.Value)
                hs.Add("CARI", Sabitler.Clng_(CariText.EditValue, 0))
                hs.Add("NOTU", NotuText.Text)
                hs.Add("IS", "S")

                kayitdizi.Add(hs)
            Next

            ' All rows go to DB.Save as one batch, and KayitDurumu reports whether that batch
            ' failed.
            DB.Save(kayitdizi, "rezervasyon_kaydet.click", Nothing)


            ' A failed save keeps the old rows, so the form keeps their number for the next try.
            If DB.KayitDurumu.Hatavarmi Then rezervasyNo = eskiNo
            If Not DB.KayitDurumu.Hatavarmi Then Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILDI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing) Else Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)

        End Using

        Err.Clear()

    End Sub

    ''' <summary>
    ''' Resets the guest fields, the start time and the list, and sets rezervasyNo to 0 so the next
    ''' save creates a new reservation. The end date and time fields keep their current values.
    ''' </summary>
    Private Sub yeni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles YENI.Click
        On Error Resume Next
        masaId = Nothing
        bolumId = Nothing
        masaAd = String.Empty
        bolumAd = String.Empty
        rezervasyNo = Nothing

        AD_TXT.Text = String.Empty
        TELEFON_TXT.Text = String.Empty
        TARIH_TXT.EditValue = Date.Now
        SAAT_TXT.Value = Hour(Date.Now)
        Dim dakika As Integer = (Minute(Date.Now) \ 5 + 1) * 5
        If dakika = 60 Then dakika = 55
        DAKIKA_TXT.Value = dakika
        NotuText.Text = String.Empty
        CariText.EditValue = 0

        SECILANLER.Items.Clear()

        Err.Clear()
    End Sub

    ''' <summary>
    ''' Each row repeats the header fields and adds one list entry for its table, in the same
    ''' "~masaId~bolumId" shape that TempString uses. The header fields end with the last row's
    ''' values.
    ''' </summary>
    Private Sub Bull()
        On Error Resume Next
        Dim hs As New Hashtable
        hs.Add("REZERVASYONNO", rezervasyNo)

        Using dt = Sabitler.DblLocal.GetDataTable("POS_REZERVASYON_BUL", hs).Value


            If dt.Rows.Count > 0 Then
                For i As Integer = 0 To dt.Rows.Count - 1
                    AD_TXT.Text = dt.Rows(i)("AD").ToString()
                    TELEFON_TXT.Text = dt.Rows(i)("TELEFON").ToString()
                    TARIH_TXT.EditValue = Sabitler.Conv.CDate_(dt.Rows(i)("TARIH"))
                    SAAT_TXT.Value = Sabitler.CDec_(dt.Rows(i)("SAAT"), 0D)
                    DAKIKA_TXT.Value = Sabitler.CDec_(dt.Rows(i)("DAKIKA"), 0D)


                    BIT_TARIH_TXT.EditValue = Sabitler.Conv.CDate_(dt.Rows(i)("BIT_TARIH"))
                    BIT_SAAT_TXT.Value = Sabitler.CDec_(dt.Rows(i)("BIT_SAAT"), 0D)
                    BIT_DAKIKA_TXT.Value = Sabitler.CDec_(dt.Rows(i)("BIT_DAKIKA"), 0D)

                    masaId = Sabitler.Clng_(dt.Rows(i)("POS_MASA"), 0)
                    bolumId = Sabitler.Clng_(dt.Rows(i)("USTID"), 0)
                    masaAd = dt.Rows(i)("MASA_AD").ToString()
                    bolumAd = dt.Rows(i)("BOLUM_AD").ToString()

                    CariText.EditValue = Sabitler.Clng_(dt.Rows(i)("CARI"), 0)
                    NotuText.Text = dt.Rows(i)("NOTU").ToString()
                    SECILANLER.Items.Add(bolumAd + "-->" + masaAd + "                                                                                                                                                   ~" & masaId & "~" & bolumId)

                Next
            End If

        End Using

        If Err.Number <> 0 Then
            Dim hata As Exception = Err.GetException()
            On Error GoTo 0
            Throw hata
        End If
        Err.Clear()

    End Sub

    Private Sub kapat_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KAPAT.Click
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub TARIH_TXT_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If String.IsNullOrWhiteSpace(TARIH_TXT.Text) OrElse CDate(TARIH_TXT.Text) <> Date.Now.Date Then
            TARIH_TXT.ForeColor = Color.Red
        Else
            TARIH_TXT.ForeColor = Color.Black
        End If
    End Sub

    Private Sub TELEFON_TXT_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TELEFON_TXT.KeyPress
        Sabitler.NumericTextKeyPress(TELEFON_TXT, e)
    End Sub

    Private Sub rezervasyonFrm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()

    End Sub

    Private Sub TW_Click(sender As Object, e As EventArgs) Handles TW.Click

        TW.SelectedNode = TW.GetNodeAt(TW.PointToClient(Cursor.Position))

    End Sub

    ''' <summary>
    ''' Layout is suspended while the user drags the window edge and resumed once at the end, so the
    ''' nested panels are laid out only when resizing finishes.
    ''' </summary>
    Protected Overrides Sub OnResizeBegin(e As EventArgs)
        SuspendLayout()
        MyBase.OnResizeBegin(e)
    End Sub

    Protected Overrides Sub OnResizeEnd(e As EventArgs)
        ResumeLayout()
        MyBase.OnResizeEnd(e)
    End Sub

    Private Sub KlayveButonu_Click(sender As Object, e As EventArgs) Handles KlayveButonu.Click
        ' Opens the on-screen keyboard with an argument naming AD_TXT, then returns focus to that
        ' box so keystrokes land in it. FormClosing ends the "osk" process.
        Sabitler.KlavyeButon.LaunchOnScreenKeyboard("false 7 " & AD_TXT.Name)
        AD_TXT.Focus()

    End Sub

    Private Sub YeniCariEklee_Click(sender As Object, e As EventArgs) Handles YeniCariEklee.Click
        ' The customer form runs modally and is disposed by Using only after CariyiSec has read
        ' its Id and text boxes. Closed without saving, it leaves Id 0 and the fields stay as they were.
        Using carilistele As New Carifrm
            carilistele.ShowDialog()
            If carilistele.Id = 0 Then Exit Sub
            If Not Sabitler.HasEszamanlama Then
                CariyiSec(carilistele)
            Else
                Sabitler.SorSoru("LISTEYIYENILE", "Dikkat", "", False, False, False, Sabitler.Dil.Cevir("tamam", False), "HAYIR", 0, False)
                CariyiSec(carilistele)
            End If

        End Using
    End Sub


    Private Sub CariyiSec(cariFrom As Carifrm)
        ' The lookup is reloaded before EditValue is set, so a customer just created in Carifrm is
        ' in the data source and can be selected.
        CariDoldur()

        CariText.EditValue = cariFrom.Id
        AD_TXT.Text = cariFrom.cariAd.Text
        TELEFON_TXT.Text = cariFrom.telefonIsTxt.Text

        TARIH_TXT.Focus()
    End Sub

    ''' <summary>
    ''' When the lookup popup closes with a value, that customer's name and phone overwrite whatever
    ''' was typed in AD_TXT and TELEFON_TXT.
    ''' </summary>
    Private Sub CariText_Closed(sender As Object, e As ClosedEventArgs) Handles CariText.Closed
        If IsNothing(CariText.EditValue) Then Exit Sub
        Using dt = Sabitler.DblLocal.GetDataTable("EXEC POS_REZERVASYON_CARI_SECILDI @ID=" & Sabitler.Clng_(CariText.EditValue, 0))
            If dt.NotNothing Then
                AD_TXT.Text = dt.Value.Rows(0)("AD").ToString()
                TELEFON_TXT.Text = dt.Value.Rows(0)("TELEFON").ToString()
            End If
        End Using

    End Sub

    Private Sub TumunuAc_Click(sender As Object, e As EventArgs) Handles TumunuAc.Click
        TW.ExpandAll()
    End Sub

    Private Sub TumunuKapat_Click(sender As Object, e As EventArgs) Handles TumunuKapat.Click
        TW.CollapseAll()
    End Sub

    ''' <summary>
    ''' Closes the on-screen keyboard that KlayveButonu_Click may have started.
    ''' </summary>
    Private Sub rezervasyonFrm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing

        KlavyeYerlestir.ProgramKapat("osk")
    End Sub
End Class
