' Lets the user type a note and send it to a kitchen printer, storing each note before it is
' printed. On load the form centers itself, places the on-screen keyboard at the note box and
' builds one button for each row of POS_YAZICI_ADLAR. A click on a button saves the note with the
' operator, Cari, Masa and PcId through DataLayer. The saved record's id and the button's printer
' name then go to FastreportClas. Closing the form passes "osk" to KlavyeYerlestir.ProgramKapat.
#Region " Imports "

Imports log4net
Imports System.Windows.Forms

#End Region

Partial Public Class MutfagaNotGonder
    ''' <summary>
    ''' When True, Yaz lowers TopMost while printing and passes this flag on to MutfagaNotYaz.
    ''' </summary>
    Public Dizayn As Boolean = False
    ''' <summary>
    ''' Cari and Masa are set by the caller before the form opens and are stored in each saved note.
    ''' </summary>
    Public Cari As String
    Public Masa As String

#Region " Form "

    Private Sub YaziciSecimi_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.TopMost = True

        If Pos_ekrani.Visible AndAlso Not Pos_ekrani.Enabled Then
            Pos_ekrani.Enabled = True
        End If

        Call SplashScreenManagerr.CloseSplashScreen()

        BIR_YAZICI_SECINIZ.Text = "     " & Dil.Cevir("GONDERILECEK_NOTUNUZU_GRINIZ", False)

        Me.TopMost = True

        ' Integer division centers the form on the screen, for example (1920 - 800) \ 2 = 560.
        Me.Location = New Point((ScreenW - Me.Width) \ 2, (ScreenH - Me.Height) \ 2)

        Call KlavyeYerlestir.nx(notuTxt)

        Listele()
    End Sub

    ''' <summary>
    ''' Printer rows are cached here, so the grid is built only once for each form instance.
    ''' </summary>
    Private t As DataTable
    Private Sub Listele()
        Dim kolon As Integer

        If IsNothing(t) Then
            t = DblLocal.GetDataTable("SELECT * FROM POS_YAZICI_ADLAR ORDER BY ACIKLAMA")
            Dim kayitAdedi As Integer = t.Rows.Count

            ' The panel stays hidden while it is cleared and filled, and is shown again after the
            ' last button is added.
            Yazicilar.Visible = False
            Yazicilar.Controls.Clear()
            Yazicilar.ColumnStyles.Clear()
            Yazicilar.RowStyles.Clear()

            Yazicilar.Dock = DockStyle.Fill
            Yazicilar.CellBorderStyle = TableLayoutPanelCellBorderStyle.None


            ' The helper result is read as "columns-rows"; a part that does not parse becomes 0.
            Dim DizayonParca() As String = Split(EnBuyukOrtakBolen(kayitAdedi, False), "-")
            Dim KolonAdedi As Integer = CInt_(DizayonParca(0), 0)
            Dim satirAdedi As Integer = CInt_(DizayonParca(1), 0)
            ' Stili Yapalım Oncelikle
            Yazicilar.ColumnCount = KolonAdedi
            For i As Integer = 1 To KolonAdedi
                ' Equal percent styles give every column, and every row below, the same share of
                ' the panel.
                Yazicilar.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
            Next
            Yazicilar.RowCount = satirAdedi
            For i As Integer = 1 To satirAdedi
                Yazicilar.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
            Next

            Dim j As Integer = -1
            Dim j2 As Integer = -1

            For Each dr As DataRow In t.Rows
                j2 = j2 + 1

                Dim Yazilacak As New Button
                With Yazilacak
                    .Dock = DockStyle.Fill
                    .Visible = True
                    .BackColor = Color.DodgerBlue
                    .FlatAppearance.MouseOverBackColor = Color.Black
                    .FlatAppearance.MouseDownBackColor = Color.Black
                    .FlatAppearance.BorderSize = 0
                    .ForeColor = Color.White
                    .FlatStyle = FlatStyle.Flat
                    .Text = dr("ACIKLAMA").ToString

                    ' Captions shorter than four characters get a larger font.
                    If .Text.Length < 4 Then
                        .Font = New Font("Segoe UI Semibold", 20, FontStyle.Bold)
                    Else
                        .Font = New Font("Segoe UI Semibold", 12, FontStyle.Bold)
                    End If
                    ' Tag keeps the printer name (AD), which BtnClick hands to Yaz.
                    .Tag = dr("AD").ToString
                    .Margin = New System.Windows.Forms.Padding(0, 0, 1, 1)
                End With

                ' Cells fill row by row: with 3 columns, rows 0–2 go to cells (0,0),(1,0),(2,0)
                ' and row 3 starts a new row at (0,1).
                If j2 Mod KolonAdedi = 0 Then
                    kolon = 0
                    j = j + 1
                End If

                Yazicilar.Controls.Add(Yazilacak, kolon, j)
                kolon = kolon + 1

                ' Removing before adding leaves exactly one Click handler on the button.
                RemoveHandler Yazilacak.Click, AddressOf BtnClick
                AddHandler Yazilacak.Click, AddressOf BtnClick


            Next
            Yazicilar.Visible = True

        End If
    End Sub


    Private Sub BtnClick(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim btn As Windows.Forms.Button = TryCast(sender, Windows.Forms.Button)
        ' Only grid buttons are wired here, so sender is always a Button.
        Yaz(btn.Tag.ToString)
    End Sub

    Private Sub Yaz(ByVal yazici As String)
        ' The keys name the target table and its columns; ID 0 is sent together with the note text
        ' and session values.
        Dim mssqlHash As Hashtable = New Hashtable From
            {
                {"TABLO", "POS_MUTFAGA_GONDERILEN_NOTLAR"},
                {"IS", "S"},
                {"ID", 0},
                {"NOTU", notuTxt.Text},
                {"PERSONEL", KullaniciAd},
                {"CARI", Cari},
                {"MASA", Masa},
                {"PC_ID", PcId}
            }

        Dim kayit_id As Long
        Using bgt As New DataLayer
            bgt.Save(New ArrayList From {mssqlHash}, "MutfagaNotGonder", Nothing)
            ' The new record's id is read after Save and is what the report prints.
            kayit_id = bgt.KayitDurumu.Id
        End Using

        If Dizayn Then
            Me.TopMost = False
        End If
        Dim fr2 = FastreportClas.GetInstance ' the one instance (FastreportClas has no public New)
            ' The return value decides whether the queued message or the failure message is shown.
            If fr2.MutfagaNotYaz(kayit_id, yazici, Dizayn) Then
                Msg.Mesajiver(Mesajci.MesajTuru.Gul, "YAZICI_KUYRIGUNA_GONDERILDI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
            Else
                Msg.Mesajiver(Mesajci.MesajTuru.Gul, "YAZDIRMA_ISLEMI_BASARISIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
            End If

        If Dizayn Then
            Me.TopMost = True
        End If
    End Sub

#End Region

    Private Sub kapat_Click(sender As System.Object, e As System.EventArgs) Handles YAZDIRMA.Click
        Me.Close()
    End Sub


    Private Sub MutfagaNotGonder_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Passes "osk" to ProgramKapat when the form closes, matching the keyboard placed on load.
        Call KlavyeYerlestir.ProgramKapat("osk")
    End Sub
End Class
