' A form for one table where the user writes a note for the table's waiter, or prints that table's
' bill or kitchen summary. On load it reads predefined notes from the local database into a grid
' of buttons. Each button appends its text to the note box and disables itself; editing the note
' re-enables buttons whose text is gone and toggles the send button. Sending saves one record
' through LocalDataLayer and closes the form. The caller must set Masa and PosGecici before the
' form loads, because loading, sending and both print paths read them.
Imports Extensions

Public Class FormHizliIslemler
    ''' <summary>
    ''' Supplies the label text, the waiter id for the note record, and the table id used in every
    ''' print query.
    ''' </summary>
    Public Masa As masaBtn
    ''' <summary>
    ''' Passed to both print calls and YenidenHesapla, and stored in POS_YAZ_KONTROL when no printer
    ''' is found.
    ''' </summary>
    Public PosGecici As Long
    Private Sub Vazgec_Click(sender As Object, e As EventArgs) Handles CANCEL.Click
        Me.Close()
    End Sub

    Private Sub Sec_Click(sender As Object, e As EventArgs) Handles GARSONA_NOT.Click
        ' One record is a hashtable keyed by column name, with TABLO naming its target table;
        ' MUTFAK joins the table label and the note with " / ", e.g. "Garden/12 / no ice".
        Dim e_ADET As System.Collections.Hashtable = New System.Collections.Hashtable
        e_ADET.Add("ID", 0)
        e_ADET.Add("GARSON", Masa.GarsonId)
        e_ADET.Add("MUTFAK", Me.MasaAdi.Text & " / " & nottext.Text)
        e_ADET.Add("PC_ID", Sabitler.PcId)
        e_ADET.Add("DURUM", 0)
        e_ADET.Add("TABLO", "POS_GECICI_GARSON_CAGIR")
        e_ADET.Add("IS", "S")
        Dim L1 As System.Collections.ArrayList = New System.Collections.ArrayList
        L1.Add(e_ADET)
        Dim Tablo As String = "HizliISlemlerGarsonGagri"
        Dim PosDepo As LocalDataLayer = New LocalDataLayer
        PosDepo.Save(L1, Tablo)
        Me.Close()
    End Sub

    Private Sub MeFormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Runs on every close path, including after sending or printing.
        KlavyeYerlestir.ProgramKapat("osk")
    End Sub

    Private Sub MeLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        Sabitler.Dil.Change(Me)
        Listele()
        ' Joins the parent name and the table name with "/", e.g. "Garden" and "12" give
        ' "Garden/12".
        Me.MasaAdi.Text = Masa.UstAd & "/".ToString & Masa.Ad
        ADISYON.Enabled = Sabitler.Yetki.Adisyon
        MUTFAK.Enabled = Sabitler.Yetki.Mutfak
        ' Without report permission the context menus are removed, so the DIZAYN item cannot be
        ' reached from either print button.
        If Sabitler.Yetki.Rapor = False Then
            ADISYON.ContextMenuStrip = Nothing
            MUTFAK.ContextMenuStrip = Nothing
        Else
            DIZAYN.Text = Sabitler.Dil.Cevir("DIZAYN")
        End If
        KlavyeYerlestir.nx(nottext)
    End Sub

    Private Sub Listele()
        Using Tablo = Sabitler.DblLocal.GetDataTable("SELECT ID,AD FROM POS_GARSON_NOTLARI WHERE NOT AD IS NULL").Value
            If Not IsNothing(Tablo) AndAlso Tablo.Rows.Count > 0 Then
                Dim grupSay As Integer = Tablo.Rows.Count
                ' The panel stays hidden while it is rebuilt and is shown again after the If
                ' block, even when no notes were found.
                garsonNotlari.Visible = False
                garsonNotlari.Controls.Clear()
                garsonNotlari.ColumnStyles.Clear()
                garsonNotlari.RowStyles.Clear()
                garsonNotlari.Dock = DockStyle.Fill
                garsonNotlari.CellBorderStyle = TableLayoutPanelCellBorderStyle.None
                ' The returned text is split at "-": the first part becomes the column count and
                ' the second the row count, and every column and row gets an equal percent share.
                Dim grup() As String = Split(Sabitler.EnBuyukOrtakBolen(grupSay), "-")
                Dim col = Sabitler.CInt_(grup(0), 0)
                Dim row = Sabitler.CInt_(grup(1), 0)
                garsonNotlari.ColumnCount = col
                For i As Integer = 1 To col
                    garsonNotlari.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
                Next
                garsonNotlari.RowCount = row
                For i As Integer = 1 To row
                    garsonNotlari.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
                Next
                For sy As Integer = 0 To Tablo.Rows.Count - 1
                    Dim btn As Button = New Button
                    With btn
                        .Dock = DockStyle.Fill
                        .Visible = True
                        .BackColor = Color.MediumPurple
                        .FlatAppearance.MouseOverBackColor = Color.Black
                        .FlatAppearance.MouseDownBackColor = Color.Black
                        .FlatAppearance.BorderSize = 0
                        .ForeColor = CANCEL.ForeColor
                        .FlatStyle = FlatStyle.Flat
                        .Font = New Font("Segoe UI Semibold", 10, FontStyle.Bold)
                        .Text = Tablo.Rows.Item(sy).Item(1).ToString
                        ' A note whose text already appears in the box starts disabled, so it
                        ' cannot be added twice.
                        If InStr(nottext.Text, btn.Text) > 0 Then
                            .Enabled = False
                        End If
                        .Tag = Tablo.Rows.Item(sy).Item(0)
                        .Margin = New Padding(0, 0, 1, 1)
                    End With
                    garsonNotlari.Controls.Add(btn)
                    ' Removing before adding keeps exactly one Not_click handler on the button.
                    RemoveHandler btn.Click, AddressOf Not_click
                    AddHandler btn.Click, AddressOf Not_click
                Next
                ' The form is taller only when note buttons exist.
                Me.Height = 500
            Else
                Me.Height = 245
            End If
            garsonNotlari.Visible = True
        End Using
    End Sub
    Private Sub Not_click(sender As Object, e As EventArgs)
        Dim Sec As Button = TryCast(sender, Button)
        ' Appends a space and then the note, so an empty box with "Extra sauce" becomes " Extra
        ' sauce"; the caret then moves to the end.
        nottext.Text = nottext.Text & " ".ToString & Sec.Text
        nottext.SelectionStart = nottext.Text.Length
        Sec.Enabled = False
    End Sub

    Private Sub Nottext_TextChanged(sender As Object, e As EventArgs) Handles nottext.TextChanged
        ' Only enables buttons; because matching is by substring, "Water" stays disabled while the
        ' box holds "Waterfall".
        For Each c As Control In garsonNotlari.Controls
            If TypeOf c Is Button AndAlso InStr(nottext.Text, c.Text) = 0 Then
                c.Enabled = True
            End If
        Next

        If nottext.Text.ExEmpty Then
            GARSONA_NOT.Enabled = False
        Else
            GARSONA_NOT.Enabled = True
        End If
    End Sub

    Private Sub Belge_notu_frm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then CANCEL.PerformClick()
    End Sub

    Private Sub ADISYON_Click(sender As Object, e As EventArgs) Handles ADISYON.Click
        AdisyonYaz()
    End Sub
    Private Sub AdisyonYaz(Optional isDizayn As Boolean = False)
        ' The id returned for this table is passed as text to HasYazici. The YenidenHesapla
        ' instance is handed to MobilPosaGonder after the bill prints and is disposed afterwards.
        If Sabitler.HasYazici(Sabitler.DblLocal.GetLong("EXEC POS_MASA_ADISYON_YAZICALARI @MASA_ID=" & Masa.GetId()).ToString) Then
            Using rehesap As YenidenHesapla = New YenidenHesapla(PosGecici)
                Sabitler.PrintFastReport.AdisyonYaz(PosGecici, Masa.GetId(), isDizayn)
                Sabitler.PrintFastReport.MobilPosaGonder(rehesap)
            End Using
        Else
            ' With no printer, a row holding the table id and PosGecici is inserted instead; the
            ' form closes on both branches.
            Sabitler.DblLocal.SaveRow("INSERT INTO POS_YAZ_KONTROL (A,A_PS) VALUES (" & Masa.GetId() & "," & PosGecici & ")", True)
        End If
        Me.Close()
    End Sub

    Private Sub MUTFAK_Click(sender As Object, e As EventArgs) Handles MUTFAK.Click
        MutfakOzetYaz()
    End Sub
    Private Sub MutfakOzetYaz(Optional isDizayn As Boolean = False)
        If Sabitler.HasYazici(Sabitler.DblLocal.GetLong("EXEC POS_MASA_ADISYON_YAZICALARI @MASA_ID=" & Masa.GetId()).ToString) Then
            Sabitler.PrintFastReport.MutfagaYazOzet(PosGecici, Masa.GetId(), isDizayn)
            Me.Close()
        Else
            ' Unlike the bill path, the form closes only after a successful print and stays open
            ' after this message.
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "MASADA_MUTFAGA_YAZDIRILACAK_YAZICI_YOK", , , 2000)
        End If
    End Sub

    Private Sub DIZAYN_Click(sender As Object, e As EventArgs) Handles DIZAYN.Click
        ' The menu's SourceControl is the button whose context menu was opened: ADISYON selects
        ' the bill design, and any other source selects the kitchen summary.
        If sender.owner.SourceControl.name.ToString = "ADISYON" Then
            AdisyonYaz(True)
        Else
            MutfakOzetYaz(True)
        End If
    End Sub
End Class
