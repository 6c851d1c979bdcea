' Lets the user build a table reservation. The tree is built from POS_MASA rows for the current
' location, and the node last clicked is held in the four selection fields. MASA_EKLE turns that
' node into a list entry whose text carries the table and section ids after "~" separators. KAYIT
' parses the entries back into one POS_REZERVASYON row per table. An edit opens through the
' reservation-number constructor: Load then calls Bull to refill the fields and list, and a
' successful save replaces the old rows under a fresh number. Clashes are checked per table when
' it is added and per entry at the chosen date and time when saving.
Imports DevExpress.XtraEditors.Controls

Public Class rezervasyonFrm

    ''' <summary>
    ''' _masaId, _bolumId, _masaAd and _bolumAd hold the last clicked node: its ID, its USTID, its
    ''' text and its parent's text. MASA_EKLE reads them and then clears them, and Bull leaves them
    ''' on the last loaded table.
    ''' </summary>
    Private _masaId As Long
    Private _bolumId As Long
    Private _masaAd As String
    Private _bolumAd As String
    ''' <summary>
    ''' Zero means a new reservation. Non-zero makes Load call Bull and makes the save delete the
    ''' old rows first; after a successful save it holds the newly assigned number.
    ''' </summary>
    Private _rezervasyNo As Long
    ''' <summary>
    ''' Set only by the table-and-time constructor, so that Load keeps the given date and time
    ''' instead of applying the current-time defaults.
    ''' </summary>
    Private ReadOnly _saatTarihDoldurma As Boolean = False
    ''' <summary>
    ''' Filled once by Dt and kept for the form's lifetime, so the tree reads POS_MASA only once.
    ''' </summary>
    Private _dt As Utility.ResultDataTable


    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
    End Sub


    ''' <summary>
    ''' The given text goes into the list unchanged, so it must already follow the TempString layout
    ''' for kaydet_Click to split out the table and section ids.
    ''' </summary>
    Sub New(secilen As String, saat As Integer, dakika As Integer, tarih As Date)
        InitializeComponent()
        SECILANLER.Items.Add(secilen)
        SAAT_TXT.Value = saat
        DAKIKA_TXT.Value = dakika
        _saatTarihDoldurma = True
        TARIH_TXT.EditValue = tarih
    End Sub

    ''' <summary>
    ''' Only stores the number; the rows are read by Bull when Load runs.
    ''' </summary>
    Sub New(rezervasyonNo As Long)
        InitializeComponent()
        _rezervasyNo = rezervasyonNo
    End Sub

    Private Sub rezervasyon_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            CallerManeger.GetInstance.Refresh()
            Dim mainNode As TreeNode
            Sabitler.Dil.Change(Me)
            mainNode = TW.Nodes.Add(Sabitler.Dil.Cevir("LOKASYONLAR", False))
            Sabitler.DblLocal.FillWithCache(New WorkerParameter(NesneTipi.SearchLookUpEdit) With {.Sql = "EXEC POS_FINANS_CARI @LOKASYON=" & Sabitler.Lokasyon,
                                     .Nesne = CariText})
            Dim catid As Long = 0 ' This will hold category id of nested categories 
            ' catid starts at zero, so the top-level nodes come from rows whose USTID converts to
            ' 0.
            Call RecursiveTreeAdd(mainNode, catid) ' Populating the complete tree 

            TW.ExpandAll()
            TW.SelectedNode = TW.Nodes(0)

            If Not _saatTarihDoldurma Then
                TARIH_TXT.EditValue = Date.Now.Date
                SAAT_TXT.Value = Hour(Date.Now)
                ' Minutes round up to the next multiple of five, and an exact multiple still moves
                ' on: 13 and 10 both give 15. Minutes 55 to 59 would give 60, which is held at 55
                ' within the same hour.
                Dim aralik = Minute(Date.Now) \ 5 + 1
                Dim dk As Integer = aralik * 5
                If dk = 60 Then
                    dk = 55
                End If
                DAKIKA_TXT.Value = dk
            End If

            If _rezervasyNo <> 0 Then
                Bull()
            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub CariDoldur()
        Sabitler.DblLocal.SetControlData("EXEC POS_FINANS_CARI @LOKASYON=" & Sabitler.Lokasyon, CariText, 0)
    End Sub

    Private Function Dt() As Utility.ResultDataTable
        If IsNothing(_dt) Then
            _dt = Sabitler.DblLocal.GetDataTable("SELECT ID, USTID,AD FROM POS_MASA  WHERE LOKASYON = " & Sabitler.Lokasyon)
        End If
        Return _dt
    End Function
    ''' <summary>
    ''' Adds under parentNode every row whose USTID equals catid, recursing into each one with catid
    ''' set to that row's ID. Each node's Tag keeps its parent id, and the recursive call returns
    ''' its node's Tag, so the caller gets its own catid back and keeps matching siblings. Example:
    ''' rows 5 (USTID 0) and 9 (USTID 5) give root, then 5, then 9.
    ''' </summary>
    Public Function RecursiveTreeAdd(ByRef parentNode As TreeNode, ByRef catid As Long) As Long


        If Dt.NotNothing Then
            Dim node As TreeNode
            Dim nodename As String
            Dim oid, id As Long
            Dim i As Integer = 0
            While i <= Dt.Value.Rows.Count - 1
                If Sabitler.Clng_(Dt.Value.Rows(i)("USTID"), 0) = catid Then
                    nodename = Dt.Value.Rows(i)("AD").ToString()
                    node = parentNode.Nodes.Add(nodename)
                    node.Tag = catid
                    ' The "ID~USTID" tooltip is the only place the ids are kept; tw_NodeMouseClick
                    ' splits it back into the table and section ids.
                    node.ToolTipText = Dt.Value.Rows(i)("ID").ToString() & "~" & Dt.Value.Rows(i)("USTID").ToString
                    catid = Sabitler.Clng_(Dt.Value.Rows(i)("ID"), 0)
                    oid = RecursiveTreeAdd(node, catid)
                    catid = oid
                End If
                If i = Dt.Value.Rows.Count - 1 Then
                    ' On the last row the return value is taken from parentNode.Tag; the root node
                    ' has no Tag, so the top call returns 0.
                    id = Sabitler.Clng_(parentNode.Tag, 0)
                    Exit While
                End If
                i += 1
            End While
            Return id
        Else
            Return 0
        End If

    End Function

    Private Sub tw_NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles TW.NodeMouseClick
        On Error Resume Next
        ' Padding with "~0~~~~" guarantees at least two fields. The root node has no tooltip, so
        ' it yields table id 0, which MASA_EKLE ignores.
        Dim SA As String = e.Node.ToolTipText & "~0~~~~"
        Dim sL() = Split(SA, "~")
        _masaId = Sabitler.Clng_(sL(0).ToString.Trim, 0)
        _bolumId = Sabitler.Clng_(sL(1).ToString.Trim, 0)
        _masaAd = e.Node.Text
        ' The root node has no parent, so the section name becomes Nothing.
        _bolumAd = e.Node.Parent?.Text
        Err.Clear()
    End Sub

    Private Sub MASA_EKLE_Click(sender As Object, e As EventArgs) Handles MASA_EKLE.Click
        On Error Resume Next
        If _masaId <> 0 Then
            Using sorgu As Utility.ResultDataTable = Sabitler.DblLocal.GetDataTable("EXEC POS_REZERVARYON_MASA_KONROL @MASA=" & _masaId)
                If sorgu.NotNothing Then
                    ' Only the first returned booking is shown, and the table is added only when
                    ' the user answers yes.
                    If Sabitler.SorSoru(sorgu.Value.Rows(0)("AD").ToString & vbNewLine _
                        & sorgu.Value.Rows(0)("SAAT").ToString & ":" & sorgu.Value.Rows(0)("DAKIKA").ToString & vbNewLine _
                        & Sabitler.Dil.Cevir("REZERVASYON_VAR_DEVAM_ETMEK_ISTIYORMUSUNUZ", False), "DIKKAT", "", False, False, True, "EVET", "HAYIR", 0) Then
                        SECILANLER.Items.Add(TempString(_bolumAd, _masaAd, _bolumId, _masaId))
                    End If
                Else
                    SECILANLER.Items.Add(TempString(_bolumAd, _masaAd, _bolumId, _masaId))
                End If
            End Using
            ' Clearing the selection means a table is added again only after its node is clicked
            ' again.
            _masaId = 0
            _bolumId = 0
            _masaAd = String.Empty
            _bolumAd = String.Empty
        End If
        Err.Clear()
    End Sub


    Function TempString(bolumAd As String, masaAd As String, bolumId As Long, masaId As Long) As String
        ' Splitting on "~" gives the display text, then the table id, then the section id, at
        ' indices 0, 1 and 2, which kaydet_Click relies on. The spaces push the ids away from the
        ' names. Example: "A-->B" followed by spaces, then "~12~4".
        Return bolumAd & "-->" & masaAd & "                                                                                                                                                                                                                                     ~" & masaId & "~" & bolumId
    End Function
    Private Sub MASA_CIKAR_Click(sender As Object, e As EventArgs) Handles MASA_CIKAR.Click
        On Error Resume Next
        ' With nothing selected, SelectedIndex is -1; RemoveAt then throws, and On Error Resume
        ' Next passes over it.
        SECILANLER.Items.RemoveAt(SECILANLER.SelectedIndex)
        Err.Clear()
    End Sub

    Private Sub kaydet_Click(sender As Object, e As EventArgs) Handles KAYIT.Click
        On Error Resume Next
        Dim veri As String()
        Dim al As New ArrayList
        Dim Ht As Hashtable

        al.Clear()
        ' Both a name and at least one table are required, though the message key mentions only
        ' the table.
        If String.IsNullOrWhiteSpace(AD_TXT.Text) OrElse SECILANLER.Items.Count = 0 Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "EN_AZ_BIR_MASA_SECMIS_OLMALISINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            Exit Sub
        End If
        Dim sql As String
        Using db As New LocalDataLayer
            ' The existing rows are deleted in the transaction of db.Save below, so a failed save or
            ' an emptied list keeps them; the clash check does not count them.
            If _rezervasyNo <> 0 Then
                sql = "DELETE FROM POS_REZERVASYON WHERE REZERVASYONNO=" & _rezervasyNo
                db.AddFirstRunSql(sql)
            End If
TEKRAR:
            ' Each entry is checked against existing bookings at the chosen date, hour and minute,
            ' passing the current number. A clash removes the entry and jumps back to the start,
            ' since RemoveAt shifts the indices under the For loop.
            For i = 0 To SECILANLER.Items.Count - 1
                ' Items are read through SelectedItem, so the list selection moves through every
                ' entry and ends on the last one.
                SECILANLER.SelectedIndex = i
                veri = SECILANLER.SelectedItem.ToString.Split("~"c)
                Dim dic As New Hashtable
                dic("MASA") = veri(1).Trim
                dic("TARIH") = TARIH_TXT.EditValue
                dic("SAAT") = SAAT_TXT.Value
                dic("DAKIKA") = DAKIKA_TXT.Value
                dic("REZERVASYONNO") = _rezervasyNo
                If db.GetLong("POS_REZERVASYON_DOLUMU", dic) > 0 Then
                    SECILANLER.Items.RemoveAt(i)
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "SAATE_REZERVASYOIN_VAR", "", False, 2000, veri(0).ToString, "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                    GoTo TEKRAR
                End If
            Next
            ' With every table booked there is nothing to save, and an edited reservation stays.
            If SECILANLER.Items.Count = 0 Then Exit Sub

            Dim eskiNo As Long = _rezervasyNo
            ' The new number is the maximum plus one across all reservations, even when editing.
            ' With a highest number of 41 the save uses 42, and an empty table gives 1.
            _rezervasyNo = Sabitler.CInt_(db.GetString("SELECT ISNULL(MAX(REZERVASYONNO), 0) AS RN  FROM  POS_REZERVASYON ").ToString, 0) + 1

            For i = 0 To SECILANLER.Items.Count - 1
                SECILANLER.SelectedIndex = i
                veri = SECILANLER.SelectedItem.ToString.Split("~"c)
                Ht = New Hashtable
                Ht.Add("ID", 0)
                Ht.Add("TABLO", "POS_REZERVASYON")
                Ht.Add("REZERVASYONNO", _rezervasyNo)
                ' USTID takes the section id from field 2, and POS_MASA takes the table id from
                ' field 1.
                Ht.Add("USTID", veri(2).ToString.Trim)
                Ht.Add("POS_MASA", veri(1).ToString.Trim)
                Ht.Add("AD", AD_TXT.Text)
                Ht.Add("TELEFON", TELEFON_TXT.Text)
                Ht.Add("TARIH", TARIH_TXT.EditValue)
                Ht.Add("SAAT", SAAT_TXT.Value)
                Ht.Add("DAKIKA", DAKIKA_TXT.Value)
                Ht.Add("CARI", Sabitler.Clng_(CariText.EditValue, 0))
                Ht.Add("NOTU", NotuText.Text)
                Ht.Add("IS", "S")
                ' Every entry becomes one hashtable with the same name, phone, time, account and
                ' note, and all of them go to a single db.Save call.
                al.Add(Ht)
            Next

            db.Save(al, "rezervasyon_kaydet.click", Nothing)
            If Not db.KayitDurumu.Hatavarmi Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILDI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KAYIT_YAPILA_MADI, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                ' The old rows were kept, so the form keeps their number for the next try.
                _rezervasyNo = eskiNo
            End If
        End Using
        Err.Clear()
    End Sub

    Private Sub yeni_Click(sender As Object, e As EventArgs) Handles YENI.Click
        On Error Resume Next
        ' Returns the form to a new reservation, so the next save deletes nothing. The date keeps
        ' the time of day, unlike Load, which sets only the date.
        _masaId = 0
        _bolumId = 0
        _masaAd = String.Empty
        _bolumAd = String.Empty
        _rezervasyNo = 0
        AD_TXT.Text = String.Empty
        TELEFON_TXT.Text = String.Empty
        TARIH_TXT.EditValue = Date.Now
        SAAT_TXT.Value = Hour(Date.Now)
        Dim n = Minute(Date.Now) \ 5 + 1
        Dim dk As Integer = n * 5
        If dk = 60 Then
            dk = 55
        End If
        DAKIKA_TXT.Value = dk
        NotuText.Text = String.Empty
        CariText.EditValue = 0

        SECILANLER.Items.Clear()
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Each POS_REZERVASYON_BUL row is one table of the reservation. The shared fields are
    ''' rewritten from every row, so the last row's values remain, and each row adds one list entry
    ''' in the TempString layout with shorter padding.
    ''' </summary>
    Private Sub Bull()
        On Error Resume Next
        Dim i As Integer
        Dim Ht As Hashtable
        Ht = New Hashtable
        Ht.Add("REZERVASYONNO", _rezervasyNo)
        Using bl As DataTable = Sabitler.DblLocal.GetDataTable("POS_REZERVASYON_BUL", Ht).Value

            If bl.Rows.Count > 0 Then

                For i = 0 To bl.Rows.Count - 1
                    AD_TXT.Text = bl.Rows(i)("AD").ToString
                    TELEFON_TXT.Text = bl.Rows(i)("TELEFON").ToString
                    TARIH_TXT.EditValue = Sabitler.Conv.CDate_(bl.Rows(i)("TARIH"))
                    SAAT_TXT.Value = Sabitler.CDec_(bl.Rows(i)("SAAT"), Decimal.Zero)
                    DAKIKA_TXT.Value = Sabitler.CDec_(bl.Rows(i)("DAKIKA"), Decimal.Zero)
                    _masaId = Sabitler.Clng_(bl.Rows(i)("POS_MASA"), 0)
                    _bolumId = Sabitler.Clng_(bl.Rows(i)("USTID"), 0)
                    _masaAd = bl.Rows(i)("MASA_AD").ToString
                    _bolumAd = bl.Rows(i)("BOLUM_AD").ToString
                    CariText.EditValue = Sabitler.Clng_(bl.Rows(i)("CARI"), 0)
                    NotuText.Text = bl.Rows(i)("NOTU").ToString
                    SECILANLER.Items.Add(_bolumAd & "-->" & _masaAd & "                                                                                                                                                   ~" & _masaId & "~" & _bolumId)
                Next
            End If
        End Using
        Err.Clear()
    End Sub

    Private Sub kapat_Click_1(sender As Object, e As EventArgs) Handles KAPAT.Click
        ' Dispose follows Close, so the form cannot be shown again after this button.
        Me.Close()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Wired to TextChanged. The date shows red whenever it is not today; the text is parsed
    ''' with the current culture.
    ''' </summary>
    Private Sub TARIH_TXT_EditValueChanged(sender As Object, e As EventArgs) Handles TARIH_TXT.TextChanged
        Dim girilen As Date
        If String.IsNullOrWhiteSpace(TARIH_TXT.Text) OrElse Not Date.TryParse(TARIH_TXT.Text, girilen) OrElse girilen <> Date.Now.Date Then
            TARIH_TXT.ForeColor = Color.Red
        Else
            TARIH_TXT.ForeColor = Color.Black
        End If
    End Sub

    Private Sub TELEFON_TXT_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TELEFON_TXT.KeyPress
        Sabitler.NumericTextKeyPress(TELEFON_TXT, e)
    End Sub

    Private Sub rezervasyonFrm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape closes the form the same way as KAPAT, minus the Dispose; FormClosing still runs.
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub TW_Click(sender As Object, e As EventArgs) Handles TW.Click
        ' Makes the node under the mouse the selected one; a click on empty space leaves no node
        ' selected.
        TW.SelectedNode = TW.GetNodeAt(TW.PointToClient(Cursor.Position))
    End Sub

    Protected Overrides Sub OnResizeBegin(e As EventArgs)
        ' Pairs with ResumeLayout in OnResizeEnd, so layout is held off for the whole drag.
        Me.SuspendLayout()
        MyBase.OnResizeBegin(e)
    End Sub
    Protected Overrides Sub OnResizeEnd(e As EventArgs)
        Me.ResumeLayout()
        MyBase.OnResizeEnd(e)
    End Sub


    Private Sub KlayveButonu_Click(sender As Object, e As EventArgs) Handles KlayveButonu.Click
        Sabitler.KlavyeButon.LaunchOnScreenKeyboard("false 7 " & AD_TXT.Name)
        ' Focus goes back to AD_TXT, the name passed in the launch argument, so typed keys land
        ' there.
        AD_TXT.Focus()
    End Sub

    Private Sub YeniCariEklee_Click(sender As Object, e As EventArgs) Handles YeniCariEklee.Click
        Using f As New Carifrm
            f.ShowDialog()
            If Sabitler.HasEszamanlama Then
                ' The answer is not used; this only shows the LISTEYIYENILE notice when
                ' HasEszamanlama is set.
                Sabitler.SorSoru("LISTEYIYENILE", "Dikkat", "", False, False, False, Sabitler.Dil.Cevir("tamam", False), "HAYIR", 0)
            End If
            ' A zero Id means no account was saved, so the current fields stay.
            If Sabitler.Clng_(f.Id, 0) <> 0 Then
                CariyiSec(f)
            End If
        End Using
    End Sub

    Private Sub CariyiSec(cariFrom As Carifrm)
        ' The lookup is reloaded before its value is set, so an account just created in Carifrm is
        ' in its data when its Id is assigned.
        CariDoldur()
        CariText.EditValue = cariFrom.Id
        AD_TXT.Text = cariFrom.cariAd.Text
        TELEFON_TXT.Text = cariFrom.telefonIsTxt.Text
        TARIH_TXT.Focus()
    End Sub
    Private Sub CariText_Closed(sender As Object, e As ClosedEventArgs) Handles CariText.Closed
        ' Runs whenever the popup closes with a value. Name and phone are overwritten from the
        ' chosen account, and an empty result leaves them as they were.
        If Not IsNothing(CariText.EditValue) Then
            Dim prm As New Hashtable
            prm.Add("ID", CariText.EditValue)
            Using s As Utility.ResultDataTable = Sabitler.DblLocal.GetDataTable("POS_REZERVASYON_CARI_SECILDI", prm)
                If s.NotNothing Then
                    AD_TXT.Text = s.Value.Rows(0)("AD").ToString
                    TELEFON_TXT.Text = s.Value.Rows(0)("TELEFON").ToString
                End If
            End Using
        End If
    End Sub
    Private Sub TumunuAc_Click(sender As Object, e As EventArgs) Handles TumunuAc.Click
        TW.ExpandAll()
    End Sub
    Private Sub TumunuKapat_Click(sender As Object, e As EventArgs) Handles TumunuKapat.Click
        TW.CollapseAll()
    End Sub
    Private Sub rezervasyonFrm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Called on every close, whether or not the keyboard button was used.
        KlavyeYerlestir.ProgramKapat("osk")
    End Sub
End Class
