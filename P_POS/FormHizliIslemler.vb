Imports Extensions

''' <summary>
''' Shared quick-actions dialog for one table. The caller must set Masa and PosGecici before showing
''' it, because Load reads Masa for the title and every print and save path reads both fields.
''' </summary>
Partial Public Class FormHizliIslemler
    Public Masa As masaBtn
    Public PosGecici As Long

    Private Sub Vazgec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CANCEL.Click
        Me.Close()   
    End Sub

    ''' <summary>
    ''' Enabled only while the note box has text. It saves a single call-the-waiter row through
    ''' LocalDataLayer.Save as a one-item list. The MUTFAK value joins the title and the note; for
    ''' example, title "A/5" and note "water" give "A/5 / water".
    ''' </summary>
    Private Sub Sec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GARSONA_NOT.Click
        Dim param As New Collections.Hashtable
        With param
            .Add("ID", 0)
            .Add("GARSON", Masa.GarsonId)
            .Add("MUTFAK", MasaAdi.Text & " / " & nottext.Text)
            .Add("PC_ID",Sabitler.PcId)
            .Add("DURUM", 0)
            .Add("TABLO", "POS_GECICI_GARSON_CAGIR")
            .Add("IS", "S")
        End With

        Dim dataLayer = New LocalDataLayer
        Dim array_list As New ArrayList
        array_list.Add(param)
        dataLayer.Save(array_list, "HizliISlemlerGarsonGagri", Nothing)
        Me.Close()

    End Sub

    ''' <summary>
    ''' Closes the on-screen keyboard that Load attached to nottext. It runs however the form
    ''' closes.
    ''' </summary>
    Private Sub MeFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        KlavyeYerlestir.ProgramKapat("osk")
    End Sub

    ''' <summary>
    ''' The language change runs first and the title is set after it, so the title text is not
    ''' overwritten by translation. When the user lacks Rapor, both context menus are removed, which
    ''' leaves DIZAYN unreachable.
    ''' </summary>
    Private Sub MeLoad(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Sabitler.Dil.Change(Me)
        Listele()
        MasaAdi.Text = Masa.UstAd & "/" & Masa.Ad

        ADISYON.Enabled = Sabitler.Yetki.Adisyon
        MUTFAK.Enabled = Sabitler.Yetki.Mutfak
        If Not Sabitler.Yetki.Rapor Then
            ADISYON.ContextMenuStrip = Nothing
            MUTFAK.ContextMenuStrip = Nothing
        Else
            DIZAYN.Text = Sabitler.Dil.Cevir("DIZAYN", False) 
        End If
        KlavyeYerlestir.nx(nottext)
    End Sub
   
    ''' <summary>
    ''' Builds one button per preset note. Column and row counts come from the "-"-separated string
    ''' that EnBuyukOrtakBolen returns; for example, 6 notes returning "3-2" give 3 columns and 2
    ''' rows, all equal percentages. With no notes, the form shrinks to 245 so that only the header,
    ''' print buttons and text area show.
    ''' </summary>
    Private Sub Listele()
        Dim result As Utility.ResultDataTable
        Dim sql As String

        sql = "SELECT ID,AD FROM POS_GARSON_NOTLARI WHERE NOT AD IS NULL"

        result = Sabitler.DblLocal.GetDataTable(sql)
        Using table As DataTable = result.Value

            If Not IsNothing(table) AndAlso table.Rows.Count > 0 Then
                Dim rows As Integer = table.Rows.Count

                ' Hidden during the rebuild and shown again after it, in both branches.
                garsonNotlari.Visible = False
                garsonNotlari.Controls.Clear()
                garsonNotlari.ColumnStyles.Clear()
                garsonNotlari.RowStyles.Clear()
                garsonNotlari.Dock = DockStyle.Fill
                garsonNotlari.CellBorderStyle = TableLayoutPanelCellBorderStyle.None

                Dim s() As String = Split(Sabitler.EnBuyukOrtakBolen(rows, False), "-")
                Dim column As Integer = Sabitler.CInt_(s(0), 0)
                Dim row As Integer = Sabitler.CInt_(s(1), 0)

                garsonNotlari.ColumnCount = column
                For i = 1 To column
                    garsonNotlari.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
                Next

                garsonNotlari.RowCount = row
                For j = 1 To row
                    garsonNotlari.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
                Next

                For k As Integer = 0 To table.Rows.Count - 1
                    Dim button As New Button

                    With button
                        .Dock = DockStyle.Fill
                        .Visible = True
                        .BackColor = Color.MediumPurple
                        .FlatAppearance.MouseOverBackColor = Color.Black
                        .FlatAppearance.MouseDownBackColor = Color.Black
                        .FlatAppearance.BorderSize = 0
                        .ForeColor = CANCEL.ForeColor
                        .FlatStyle = Windows.Forms.FlatStyle.Flat
                        .Font = New Font("Segoe UI Semibold", 10.0!, FontStyle.Bold)
                        .Text = table.Rows(k)(1).ToString
                        ' InStr matches substrings, so a preset counts as already used even when
                        ' its text only appears inside other typed words.
                        If InStr(nottext.Text, button.Text) > 0 Then .Enabled = False
                        .Tag = table.Rows(k)(0)
                        .Margin = New Windows.Forms.Padding(0, 0, 1, 1)
                    End With
                    garsonNotlari.Controls.Add(button)
                    RemoveHandler button.Click, AddressOf Not_click
                    AddHandler button.Click, AddressOf Not_click
                Next

                Me.Height = 500
            Else
                Me.Height = 245
            End If
            garsonNotlari.Visible = True
        End Using
    End Sub

    ''' <summary>
    ''' Appends the preset after a space and moves the caret to the end. The button stays disabled
    ''' until Nottext_TextChanged finds its text missing from the note.
    ''' </summary>
    Private Sub Not_click(ByVal sender As Object, ByVal e As EventArgs) 
        Dim bt As Button = TryCast(sender, Button)
        nottext.Text &= " " & bt.Text
        nottext.SelectionStart = nottext.Text.Length
        bt.Enabled = False
    End Sub

    ''' <summary>
    ''' Runs on every edit, including appends from Not_click. It only re-enables buttons and never
    ''' disables them. The send button follows whether the note is empty.
    ''' </summary>
    Private Sub Nottext_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles nottext.TextChanged
        For Each item As Control In garsonNotlari.Controls
            If TypeOf item Is Button Then
                If Not InStr(nottext.Text, item.Text) > 0 Then item.Enabled = True
            End If
        Next

        If nottext.Text.ExEmpty Then
            GARSONA_NOT.Enabled = False
        Else
            GARSONA_NOT.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Escape goes through CANCEL, so closing follows the same path as the close button.
    ''' </summary>
    Private Sub Belge_notu_frm_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            CANCEL.PerformClick()
        End If
    End Sub

    Private Sub ADISYON_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ADISYON.Click
        AdisyonYaz(False)
    End Sub

    ''' <summary>
    ''' The printer lookup is converted to text before HasYazici checks it. With a printer, it
    ''' prints and sends the recalculated YenidenHesapla result to the mobile register. Without one,
    ''' it records the table and PosGecici in POS_YAZ_KONTROL. The form closes in both cases.
    ''' </summary>
    Private Sub AdisyonYaz(ByVal isDizayn As Boolean)
        Dim yazici As String = Sabitler.DblLocal.GetLong("EXEC POS_MASA_ADISYON_YAZICALARI @MASA_ID=" & Masa.GetId).ToString

        If Sabitler.HasYazici(yazici) Then
            Using odeme As New YenidenHesapla(PosGecici, False)
                Sabitler.PrintFastReport.AdisyonYaz(PosGecici, Masa.GetId, isDizayn, False, False, 0L, 0)
                MobilKasaManage.Instance.MobilPosaGonder(odeme)
            End Using
        Else
            Sabitler.DblLocal.SaveRow("INSERT INTO POS_YAZ_KONTROL (A,A_PS) VALUES (" & Masa.GetId & "," & PosGecici & ")", True)
        End If
        Me.Close()
    End Sub

    Private Sub MUTFAK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MUTFAK.Click
        MutfakOzetYaz(False)
    End Sub

    ''' <summary>
    ''' Uses the same printer lookup as AdisyonYaz. Unlike that method, it closes only after
    ''' printing; when no printer is found it shows a message and the dialog stays open.
    ''' </summary>
    Private Sub MutfakOzetYaz(ByVal isDizayn As Boolean)
        Dim yazici As String = Sabitler.DblLocal.GetLong("EXEC POS_MASA_ADISYON_YAZICALARI @MASA_ID=" & Masa.GetId).ToString
        If Sabitler.HasYazici(yazici) Then
            Sabitler.PrintFastReport.MutfagaYazOzet(PosGecici, Masa.GetId ,isDizayn)
            Me.Close()
        Else
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI,"MASADA_MUTFAGA_YAZDIRILACAK_YAZICI_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Both buttons share this menu. The late-bound sender.owner.SourceControl is the button that
    ''' was right-clicked: "ADISYON" opens the bill in design mode, and any other name opens the
    ''' kitchen summary.
    ''' </summary>
    Private Sub DIZAYN_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DIZAYN.Click
        Dim kontrolIsim As String = sender.owner.SourceControl.name.ToString

        If kontrolIsim = "ADISYON" Then
            AdisyonYaz(True)
        Else
            MutfakOzetYaz(True)
        End If
    End Sub

End Class
