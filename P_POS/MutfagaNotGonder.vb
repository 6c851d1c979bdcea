''' <summary>
''' Shows one button per kitchen printer; clicking one while the note has text saves the note,
''' prints it on that printer and closes the form. Cari and Masa are stored with the note, so
''' callers set them before showing the form.
''' </summary>
Public Class MutfagaNotGonder
    ''' <summary>
    ''' When True, TopMost is dropped for the duration of the print call and the flag is passed on
    ''' to MutfagaNotYaz.
    ''' </summary>
    Public Dizayn As Boolean = False
    Public Cari As String
    Public Masa As String

    Private Sub Me_Load(sender As Object, e As EventArgs) Handles Me.Load
        If Pos_Ekrani.Visible Then
            If Not Pos_Ekrani.Enabled Then Pos_Ekrani.Enabled = True
        End If
        Call WaitingMessage.BekleyiciMessageClose()
        BIR_YAZICI_SECINIZ.Text = Dil.Cevir("GONDERILECEK_NOTUNUZU_GRINIZ", False)
        ' Added on every load and removed in Me_FormClosed; keep the two paired so handlers do not
        ' pile up across openings.
        AddHandler klavye.Click, AddressOf KlavyeYerlestir.KalKlavyeClickHariciLabel
        Call YazicilariEkranaYerlestir()
        notuTxt.Focus()
    End Sub

    Private Sub YazicilariEkranaYerlestir()
        ' With a Nothing or empty list no buttons are built, so the only way out is the YAZDIRMA
        ' close label.
        If Not IsNothing(MutfakYazicilariListesi) AndAlso MutfakYazicilariListesi.Count > 0 Then
            Dim adet As Integer = MutfakYazicilariListesi.Count
            ' Hidden while the grid is rebuilt and shown again only after all buttons are added.
            Yazicilar.Visible = False
            Yazicilar.Controls.Clear()
            Yazicilar.ColumnStyles.Clear()
            Yazicilar.RowStyles.Clear()
            Yazicilar.Dock = DockStyle.Fill
            Yazicilar.CellBorderStyle = TableLayoutPanelCellBorderStyle.None
            ' The result is split on "-" into a column count and a row count; a part that CInt_
            ' cannot parse becomes 0, which adds no styles for that axis.
            Dim sonuc() As String = Split(EnBuyukOrtakBolen(adet, False), "-")
            Dim x As Integer = CInt_(sonuc(0), 0)
            Dim y As Integer = CInt_(sonuc(1), 0)
            Yazicilar.ColumnCount = x
            For xSay As Integer = 1 To x
                Yazicilar.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100.0!))
            Next
            Yazicilar.RowCount = y
            For ySay As Integer = 1 To y
                Yazicilar.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0!))
            Next

            ' Buttons are added in list order and fill the grid cells in that order.
            For Each yazici As MutfakYazici In MutfakYazicilariListesi
                Dim myButon As New Button
                With myButon
                    .Dock = DockStyle.Fill
                    .Visible = True
                    .BackColor = Color.DodgerBlue
                    .FlatAppearance.MouseOverBackColor = Color.Black
                    .FlatAppearance.MouseDownBackColor = Color.Black
                    .FlatAppearance.BorderSize = 0
                    .ForeColor = Color.White
                    .FlatStyle = FlatStyle.Flat
                    .Text = yazici.ACIKLAMA
                    ' Short captions get a larger font, e.g. "B1" is drawn at 20 pt while "Bar"
                    ' plus one more letter drops to 12 pt.
                    If .Text.Length < 4 Then
                        .Font = New Font("Segoe UI Semibold", 20, FontStyle.Bold)
                    Else
                        .Font = New Font("Segoe UI Semibold", 12, FontStyle.Bold)
                    End If
                    ' The caption shows ACIKLAMA, but Yazici_Click passes this Tag (AD) to Yaz as
                    ' the printer name.
                    .Tag = yazici.AD
                    .Margin = New Padding(0, 0, 1, 1)
                    .TabStop = False
                End With
                Yazicilar.Controls.Add(myButon)
                ' Removing first keeps the button subscribed at most once.
                RemoveHandler myButon.Click, AddressOf Yazici_Click
                AddHandler myButon.Click, AddressOf Yazici_Click
            Next
            Yazicilar.Visible = True
        End If
    End Sub

    Private Sub Yazici_Click(sender As Object, e As EventArgs)
        Dim myButon As Button = TryCast(sender, Button)
        ' With an empty note the click does nothing and the form stays open.
        If notuTxt.Text.ExNotEmpty() Then
            Call Yaz(myButon.Tag.ToString)
            Close()
        End If
    End Sub

    ''' <summary>
    ''' The note is saved first so its new record Id can be handed to MutfagaNotYaz, which is given
    ''' the Id rather than the text.
    ''' </summary>
    Private Sub Yaz(yazici As String)
        Dim row As New Hashtable
        Dim id As Long
        row.Add("TABLO", "POS_MUTFAGA_GONDERILEN_NOTLAR")
        row.Add("IS", "S")
        row.Add("ID", 0)
        row.Add("NOTU", notuTxt.Text)
        row.Add("PERSONEL", KullaniciAd)
        row.Add("CARI", Cari)
        row.Add("MASA", Masa)
        row.Add("PC_ID", PcId)
        Using lk As New LocalDataLayer
            lk.Save(New ArrayList From {
                        row
                    }, "MutfagaNotGonder", Nothing)
            ' Read inside the Using block, before the data layer is disposed.
            id = lk.KayitDurumu.Id
        End Using
        If Dizayn Then TopMost = False
        ' Either result message is shown at the top for 2000 ms.
        If PrintFastReport.MutfagaNotYaz(id, yazici, Dizayn) Then
            Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "YAZICI_KUYRIGUNA_GONDERILDI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, "YAZDIRMA_ISLEMI_BASARISIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
        End If
        If Dizayn Then TopMost = True
    End Sub

    Private Sub YAZDIRMA_Click(sender As Object, e As EventArgs) Handles YAZDIRMA.Click
        notuTxt.Text = String.Empty
        Close()
    End Sub

    Private Sub Me_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        RemoveHandler klavye.Click, AddressOf KlavyeYerlestir.KalKlavyeClickHariciLabel
        ' Runs on every close, whichever path closed the form.
        KlavyeYerlestir.ProgramKapat("osk")
    End Sub
End Class
