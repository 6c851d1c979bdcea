' Lets the user type a note and send it to one of the kitchen printers. On load it builds a grid
' with one button per entry in MutfakYazicilariListesi. Clicking a button saves the note together
' with the caller-set Cari and Masa, prints the saved record on that printer and closes the form.
' Closing the form removes the keyboard click handler and calls KlavyeYerlestir.ProgramKapat with
' "osk".
Imports DevExpress.XtraEditors
Imports Extensions
Public Class MutfagaNotGonder
    Public Dizayn As Boolean = False
    Public Cari As String
    Public Masa As String
    Private Sub Me_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Pos_ekrani is re-enabled here if it is visible but disabled, so this form never leaves
        ' it locked.
        If Pos_ekrani.Visible AndAlso Not Pos_ekrani.Enabled Then
            Pos_ekrani.Enabled = True
        End If
        WaitingMessage.BekleyiciMessageClose()
        BIR_YAZICI_SECINIZ.Text = Dil.Cevir("GONDERILECEK_NOTUNUZU_GRINIZ")
        AddHandler klavye.Click, AddressOf KlavyeYerlestir.KalKlavyeClickHariciLabel
        YazicilariEkranaYerlestir()
        notuTxt.Focus()
    End Sub
    Private Sub YazicilariEkranaYerlestir()
        ' When the printer list is Nothing or empty, nothing is built and no printer button
        ' appears.
        If Not IsNothing(MutfakYazicilariListesi) AndAlso MutfakYazicilariListesi.Count > 0 Then
            Dim yazicilarSayisi As Integer = MutfakYazicilariListesi.Count
            ' The panel stays hidden while it is cleared and refilled, and is shown again only
            ' after every button has been added.
            Yazicilar.Visible = False
            Yazicilar.Controls.Clear()
            Yazicilar.ColumnStyles.Clear()
            Yazicilar.RowStyles.Clear()
            Yazicilar.Dock = DockStyle.Fill
            Yazicilar.CellBorderStyle = TableLayoutPanelCellBorderStyle.None
            ' EnBuyukOrtakBolen returns a "columns-rows" string. The first part gives the column
            ' count and the second the row count.
            Dim columnRow As String() = Split(EnBuyukOrtakBolen(yazicilarSayisi), "-")
            Dim columnSayisi As Integer = CInt_(columnRow(0))
            Dim rowSayisi As Integer = CInt_(columnRow(1))
            Yazicilar.ColumnCount = columnSayisi
            For i As Integer = 1 To columnSayisi
                ' Every column and row gets the same 100 percent weight, so all cells share the
                ' panel evenly.
                Yazicilar.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
            Next
            Yazicilar.RowCount = rowSayisi
            For i As Integer = 1 To rowSayisi
                Yazicilar.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
            Next
            For Each yazici As MutfakYazici In MutfakYazicilariListesi
                Dim btn As New Button
                With btn
                    .Dock = DockStyle.Fill
                    .Visible = True
                    .BackColor = Color.DodgerBlue
                    .FlatAppearance.MouseOverBackColor = Color.Black
                    .FlatAppearance.MouseDownBackColor = Color.Black
                    .FlatAppearance.BorderSize = 0
                    .ForeColor = Color.White
                    .FlatStyle = FlatStyle.Flat
                    .Text = yazici.ACIKLAMA
                    ' Labels shorter than four characters get a 20 pt font and longer ones get 12
                    ' pt.
                    If .Text.Length < 4 Then
                        .Font = New Font("Segoe UI Semibold", 20, FontStyle.Bold)
                    Else
                        .Font = New Font("Segoe UI Semibold", 12, FontStyle.Bold)
                    End If
                    ' The button shows ACIKLAMA, but Tag keeps AD, which is the value Yaz receives
                    ' as the printer.
                    .Tag = yazici.AD
                    .Margin = New Padding(0, 0, 1, 1)
                    .TabStop = False
                End With
                Yazicilar.Controls.Add(btn)
                ' Removing the handler before adding it keeps exactly one Click handler on each
                ' button.
                RemoveHandler btn.Click, AddressOf Yazici_Click
                AddHandler btn.Click, AddressOf Yazici_Click
            Next
            Yazicilar.Visible = True
        End If
    End Sub
    Private Sub Yazici_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim btn As Button = TryCast(sender, Button)
        ' With an empty note, a printer click does nothing and the form stays open.
        If notuTxt.Text.ExNotEmpty Then
            Yaz(btn.Tag.ToString)
            Close()
        End If
    End Sub
    Private Sub Yaz(ByVal yazici As String)
        Dim tb As New Hashtable From {
                    {"TABLO", "POS_MUTFAGA_GONDERILEN_NOTLAR"},
                    {"IS", "S"},
                    {"ID", 0},
                    {"NOTU", notuTxt.Text},
                    {"PERSONEL", kullaniciAd},
                    {"CARI", Cari},
                    {"MASA", Masa},
                    {"PC_ID", PcId}
                }
        Dim sonID As Long
        Using DL = New LocalDataLayer
            DL.Save(New ArrayList From {tb}, "MutfagaNotGonder")
            ' The Id from KayitDurumu after Save identifies the saved note, and MutfagaNotYaz
            ' prints that record.
            sonID = DL.KayitDurumu.Id
        End Using
        ' In Dizayn mode, TopMost is turned off around printing and its message, then turned back
        ' on.
        If Dizayn Then TopMost = False
        If PrintFastReport.MutfagaNotYaz(sonID, yazici, Dizayn) Then
            Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "YAZICI_KUYRIGUNA_GONDERILDI", "")
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, "YAZDIRMA_ISLEMI_BASARISIZ", "")
        End If
        If Dizayn Then TopMost = True
    End Sub
    Private Sub YAZDIRMA_Click(sender As Object, e As EventArgs) Handles YAZDIRMA.Click
        ' The cancel button clears the note and closes the form without saving or printing.
        notuTxt.Text = String.Empty
        Close()
    End Sub
    Private Sub Me_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' This detaches the handler that Me_Load attached to klavye.
        RemoveHandler klavye.Click, AddressOf KlavyeYerlestir.KalKlavyeClickHariciLabel
        KlavyeYerlestir.ProgramKapat("osk")
    End Sub
End Class
