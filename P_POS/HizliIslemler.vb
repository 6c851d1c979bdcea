' A popup form for one table. It lets the user build a note from preset buttons and free text,
' then save it as a record, or print one of two reports, optionally in design mode. The caller
' must set Masa and PosGecici before showing the form, because loading, saving and printing all
' read them. On load the form translates its controls, builds one button per stored note, and
' enables the two print buttons according to Yetki flags. Each action ends by closing the form,
' except a kitchen print that finds no printer.
Imports Ortak
Partial Public Class HizliIslemler
    Private Sub Vazgec_Click(sender As Object, e As EventArgs) Handles CANCEL.Click
        Close()
    End Sub
    ''' <summary>
    ''' Set by the caller before Load; MeLoad, Sec_Click and both print paths dereference it.
    ''' </summary>
    Public Masa As masaBtn
    ''' <summary>
    ''' Set by the caller; passed unchanged to YenidenHesapla and to both report calls.
    ''' </summary>
    Public PosGecici As Long
    Private Sub Sec_Click(sender As Object, e As EventArgs) Handles GARSONA_NOT.Click
        ' The row values travel together with the target table name under TABLO. MUTFAK joins the
        ' table label and the typed note, for example "Floor/T5 / water".
        Dim HT As New Hashtable From {
            {"ID", 0},
            {"GARSON", Masa.GarsonId},
            {"MUTFAK", MasaAdi.Text + " / " + nottext.Text},
            {"PC_ID", PcId},
            {"DURUM", 0},
            {"TABLO", "POS_GECICI_GARSON_CAGIR"},
            {"IS", "S"}
            }
        ' Saves a one-item list, then closes the form.
        Call New DataLayer().Save(New ArrayList From {HT}, "HizliISlemlerGarsonGagri", Nothing)
        Me.Close()
    End Sub
    Private Sub MeFormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Closes the "osk" keyboard program on every close path, including Escape and each print
        ' action.
        KlavyeYerlestir.ProgramKapat("osk")
    End Sub
    Private Sub MeLoad(sender As Object, e As EventArgs) Handles Me.Load
        Dil.Change(Me)
        Listele()
        MasaAdi.Text = Masa.UstAd + "/" + Masa.Ad
        ADISYON.Enabled = Yetki.Adisyon
        MUTFAK.Enabled = Yetki.Mutfak
        ' Without Rapor, both context menus are removed, so the DIZAYN item cannot be reached and
        ' design mode is never entered.
        If Not Yetki.Rapor Then
            ADISYON.ContextMenuStrip = Nothing
            MUTFAK.ContextMenuStrip = Nothing
        Else
            DIZAYN.Text = Dil.Cevir("DIZAYN", False)
        End If

        KlavyeYerlestir.nx(nottext)

    End Sub
    Private Sub Listele()
        Dim sutun As Integer
        Using dt = DblLocal.GetDataTable("SELECT ID,AD FROM POS_GARSON_NOTLARI   WHERE NOT AD IS NULL")
            If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then

                Dim ilk As Integer

                Dim boyut = dt.Rows.Count

                garsonNotlari.Visible = False
                garsonNotlari.Controls.Clear()
                garsonNotlari.ColumnStyles.Clear()
                garsonNotlari.RowStyles.Clear()

                garsonNotlari.Dock = DockStyle.Fill
                garsonNotlari.CellBorderStyle = TableLayoutPanelCellBorderStyle.None

                ' The helper's result is split on "-": the first part is the column count and the
                ' second is the row count; CInt_ falls back to 0.
                Dim matcs() = Split(EnBuyukOrtakBolen(boyut, False), "-")
                Dim carparak = CInt_(matcs(0), 0)
                Dim bolenparak = CInt_(matcs(1), 0)
                garsonNotlari.ColumnCount = carparak
                For i = 1 To carparak
                    garsonNotlari.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
                Next
                garsonNotlari.RowCount = bolenparak
                For i = 1 To bolenparak
                    garsonNotlari.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
                Next

                ' Starts at -1 so the first row change puts the first button in row 0.
                ilk = -1

                For i = 0 To dt.Rows.Count - 1
                    Dim btn As New Button
                    With btn
                        .Dock = DockStyle.Fill
                        .Visible = True
                        .BackColor = Color.MediumPurple
                        .FlatAppearance.MouseOverBackColor = Color.Black
                        .FlatAppearance.MouseDownBackColor = Color.Black
                        .FlatAppearance.BorderSize = 0
                        .ForeColor = CANCEL.ForeColor
                        .FlatStyle = FlatStyle.Flat
                        .Font = New Drawing.Font("Segoe UI Semibold", 10.0, FontStyle.Bold)
                        .Text = dt.Rows(i)(1).ToString()
                        ' A note already contained in the text starts disabled, so it cannot be
                        ' appended twice.
                        If InStr(nottext.Text, btn.Text) > 0 Then
                            .Enabled = False
                        End If
                        .Tag = dt.Rows(i)(0)
                        .Margin = New Padding(0, 0, 1, 1)
                    End With

                    ' A new row starts whenever i is a multiple of the column count. With 3
                    ' columns, i=0..4 lands at (0,0), (1,0), (2,0), (0,1), (1,1).
                    If i Mod carparak = 0 Then
                        sutun = 0
                        ilk += 1
                    End If
                    garsonNotlari.Controls.Add(btn, sutun, ilk)
                    sutun += 1
                    ' Removing before adding keeps exactly one Click handler per button.
                    RemoveHandler btn.Click, AddressOf Not_click
                    AddHandler btn.Click, AddressOf Not_click
                Next

            End If

            garsonNotlari.Visible = True
        End Using
    End Sub
    Private Sub Not_click(sender As Object, e As EventArgs)
        Dim x As Button = TryCast(sender, Button)
        ' Appends with a leading space and moves the caret to the end. Disabling the button blocks
        ' repeats until the text no longer contains it.
        nottext.Text += " " + x.Text
        nottext.SelectionStart = nottext.Text.Length
        x.Enabled = False
    End Sub
    Private Sub Nottext_TextChanged(sender As Object, e As EventArgs) Handles nottext.TextChanged
        For Each ctr As Control In garsonNotlari.Controls
            If TypeOf ctr Is Button Then
                ' Only re-enables buttons whose text has disappeared; typing a note by hand does
                ' not disable its button.
                If InStr(nottext.Text, ctr.Text) = 0 Then
                    ctr.Enabled = True
                End If
            End If
        Next
        ' The send button stays off while the note is blank or whitespace.
        If nottext.Text.Trim = String.Empty Then
            GARSONA_NOT.Enabled = False
        Else
            GARSONA_NOT.Enabled = True
        End If

    End Sub
    Private Sub Belge_notu_frm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape goes through CANCEL, so it closes the form the same way as the button.
            CANCEL.PerformClick()
        End If
    End Sub
    Private Sub ADISYON_Click(sender As Object, e As EventArgs) Handles ADISYON.Click
        AdisyonYaz(False)
    End Sub
    Private Sub AdisyonYaz(dizaynmi As Boolean)
        ' The stored procedure's result, as a string, is passed to FindYazici. If that fails, a
        ' row with the table id and PosGecici is inserted instead. The form closes in both cases.
        If FindYazici(DblLocal.GetLong("EXEC POS_MASA_ADISYON_YAZICALARI @MASA_ID=" & Masa.GetId()).ToString) Then
            Using New YenidenHesapla(PosGecici) ' the built recalculation (FisiYenidenHesapla is its older copy)
                Dim f = FastreportClas.GetInstance ' the one instance (FastreportClas has no public New)
                    f.AdisyonYaz(PosGecici, Masa.GetId, dizaynmi, False, False, 0L)
            End Using
        Else
            DblLocal.SaveRow("INSERT INTO POS_YAZ_KONTROL (A,A_PS) VALUES (" & Masa.GetId & "," & PosGecici & ")", True)
        End If
        Close()
    End Sub

    Private Sub MUTFAK_Click(sender As Object, e As EventArgs) Handles MUTFAK.Click
        MutfakOzetYaz(False)
    End Sub
    Private Sub MutfakOzetYaz(dizaynMi As Boolean)
        ' Unlike AdisyonYaz, a failed printer lookup only shows a two-second message and leaves
        ' the form open.
        If FindYazici(DblLocal.GetLong("EXEC POS_MASA_ADISYON_YAZICALARI @MASA_ID=" & Masa.GetId()).ToString) Then
            Dim f = FastreportClas.GetInstance ' the one instance (FastreportClas has no public New)
                f.MutfagaYazOzet(PosGecici, Masa.GetId, dizaynMi)
            Me.Close()
        Else
            Msg.Mesajiver(Mesajci.MesajTuru.Kisitli, "MASA_BOS", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
        End If
    End Sub

    Private Sub DIZAYN_Click(sender As Object, e As EventArgs) Handles DIZAYN.Click
        ' Late-bound: sender is the menu item, whose owner strip reports the control that opened
        ' it. ADISYON chooses the bill report in design mode; any other control chooses the
        ' kitchen summary.
        If sender.owner.SourceControl.name.ToString = "ADISYON" Then
            AdisyonYaz(True)
        Else
            MutfakOzetYaz(True)
        End If
    End Sub
End Class
