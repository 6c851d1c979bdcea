' Collects scanned package barcodes into a list of orders that the caller can read after the form
' closes. When Enter is pressed, the scanned number is passed to a stored procedure. A found row
' that is not yet listed is added to OkunanBarkodlar and shown as a label tagged with its Id,
' while a miss shows a short message. Double-clicking a label removes both its list entry and the
' label. KAPAT empties the list before closing, so only SEC hands the scanned entries back.
Partial Public Class BarkodlaPaketciSecimi
    Public OkunanBarkodlar As New List(Of IdAdTutarDto)
    Private Sub Barkod_KeyDown(sender As Object, e As KeyEventArgs) Handles Barkod.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The scan text is converted to a Long, with 0 as the fallback argument, and appended
            ' to the EXEC text.
            Dim fis = DataDapper.GetValue(Of IdAdTutarDto)("EXEC POS_BARKODDAN_PAKETCI_ATAMA @ID=" & Conv.Clng_(Barkod.Text, 0), False, 120, "LOCAL")
            ' An order already in the list is not added again when its package is scanned twice.
            If Not IsNothing(fis) Then
                If Not OkunanBarkodlar.Exists(Function(x) x.Id = fis.Id) Then
                    OkunanBarkodlar.Add(fis)
                    Barkod.Text = ""
                    EkranaAl(fis)
                End If
            Else
                Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "PAKET_BULUNAMADI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            End If
            ' Runs on every path, including duplicates and misses, so each scan starts with an
            ' empty box.
            Barkod.Text = ""
        End If
    End Sub
    Private Sub EkranaAl(fis As IdAdTutarDto)
        Dim lbl As New DevExpress.XtraEditors.LabelControl() With {
                .AllowHtmlString = True,
               .Font = New Font("Consolas", 11)
            }
        ' Padding to 12 characters in the monospaced Consolas font lines the amounts up in a
        ' column; for example, if the rounded amount renders as 12.50, it gets 7 leading spaces.
        lbl.Text = "<size=12><color=red>" & Sabitler.Yuvarla(fis.Tutar).ToString.PadLeft(12, " "c) & "</color> </size><size=10><color=blue>" + fis.Ad + "</color></size>"
        ' The Id is kept in Tag so L_DoubleClick can match the label back to its list entry.
        lbl.Tag = fis.Id
        lbl.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        lbl.Width = Me.Width - 30
        lbl.BackColor = Color.WhiteSmoke
        lbl.Height = 30
        secilenlerPanel.Controls.Add(lbl)

        AddHandler lbl.DoubleClick, AddressOf L_DoubleClick
        secilenlerPanel.ResumeLayout(True)
        ' Scrolls to the bottom so the newest label is visible.
        secilenlerPanel.AutoScrollPosition = New Point(Math.Abs(secilenlerPanel.AutoScrollPosition.X), Math.Abs(secilenlerPanel.VerticalScroll.Maximum))
    End Sub

    Private Sub L_DoubleClick(sender As Object, e As EventArgs)
        For Each item In OkunanBarkodlar
            ' Removing inside For Each works only because Exit For follows at once; continuing the
            ' loop after Remove would throw.
            If item.Id = Conv.Clng_(sender.tag, 0) Then
                OkunanBarkodlar.Remove(item)
                sender.dispose()
                Exit For
            End If
        Next
    End Sub
    Private Sub KAPAT_Click(sender As Object, e As EventArgs) Handles KAPAT.Click
        ' Clearing before closing lets the caller treat KAPAT as a cancel and see an empty list.
        OkunanBarkodlar.Clear()
        Me.Close()
    End Sub

    Private Sub SEC_Click(sender As Object, e As EventArgs) Handles SEC.Click
        Me.Close()
    End Sub

    Private Sub BarkodlaPaketciSecimi_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BARKOD_OKUTUNUZ.Text = Dil.Cevir("BARKOD_OKUTUNUZ", False)
    End Sub

    Private Sub Label1_DoubleClick(sender As Object, e As EventArgs)

    End Sub
End Class
