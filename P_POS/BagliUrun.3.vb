''' <summary>
''' Builds a grid of buttons from the POS_SATIS_EKRANI_BAGLI_BIRIM query, run with the user's price
''' id and this form's Stok, and sends a clicked button's barcode to Pos_ekrani.BarkoddanAra.
''' Callers set Stok and ButonRengi before the form loads, because Load builds the grid from them.
''' In restaurant mode, barcodes listed in POS_SATILMAZ for the location get buttons flagged
''' Satilamaz. Clicking urunAdi closes the form.
''' </summary>
Public Class BagliUrun
    Public Stok As Long
    Public ButonRengi As Color
    Private Sub BAGLI_URUN_Load(sender As Object, e As EventArgs) Handles Me.Load
        UrunleriGoster()
    End Sub
    Private Sub UrunleriGoster()
        Try
            ' The panel stays hidden while it is cleared and rebuilt, so a reload starts from an
            ' empty grid; the Catch block shows it again after a failure.
            urunPanel.Visible = False
            urunPanel.Controls.Clear()
            urunPanel.ColumnStyles.Clear()
            urunPanel.RowStyles.Clear()
            urunPanel.Dock = DockStyle.Fill
            urunPanel.CellBorderStyle = TableLayoutPanelCellBorderStyle.None
            Dim Satilamaz As New List(Of Long)
            If RestorantMi Then
                DblLocal.SetLongToList("SELECT BARKOD FROM POS_SATILMAZ WHERE (LOKASYON = " & Lokasyon & ")", Satilamaz)
            End If
            Dim prm As New Hashtable
            prm.Add("FIYAT", KullaniciFiyatId)
            prm.Add("STOK", Stok)
            Using dta As DataTable = DblLocal.GetDataTable("POS_SATIS_EKRANI_BAGLI_BIRIM", prm)

                If Not IsNothing(dta) Then
                    ' The returned text is split on "-": part 0 becomes the row count and part 1
                    ' the column count.
                    Dim ileti_o As String() = Split(EnBuyukOrtakBolen(dta.Rows.Count, False), "-")
                    Dim BUTTON_ENI As Integer = CInt_(ileti_o(1).ToString, 0)
                    Dim BUTTON_BOYU As Integer = CInt_(ileti_o(0).ToString, 0)
                    urunPanel.ColumnCount = BUTTON_ENI
                    For i As Integer = 1 To BUTTON_ENI
                        ' Equal percent styles give every column the same share of the width; the
                        ' row loop below does the same for height.
                        urunPanel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100.0!))
                    Next
                    urunPanel.RowCount = BUTTON_BOYU
                    For j As Integer = 1 To BUTTON_BOYU
                        urunPanel.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0!))
                    Next

                    urunPanel.Refresh()
                    Dim say As Integer = 0
                    Dim satbid As Integer = -1

                    For i As Integer = 0 To dta.Rows.Count - 1
                        ' Starts a new row every BUTTON_ENI records; with 3 columns, record i = 3
                        ' goes to column 0 of row 1 and i = 4 to column 1.
                        If i Mod BUTTON_ENI = 0 Then
                            say = 0
                            satbid = satbid + 1
                        End If
                        Dim gen As New MyButton
                        gen.Stok = Clng_(dta.Rows(i)("ID"), 0)
                        gen.Tag = dta.Rows(i)("BARKOD").ToString
                        gen.Ad = dta.Rows(i)("AD").ToString
                        gen.Fiyat = CDec_(dta.Rows(i)("FIYAT"), 0)
                        gen.ResimPostaGozukurmu = CBool_(dta.Rows(i)("RESIM_POSTA_GOZUKURMU"), False)
                        gen.Resim = Application.StartupPath & "\URUN_RESIM\" & dta.Rows(i)("ID").ToString.Trim & ".jpg"
                        ' The barcode is converted to Long so it can match the list loaded from
                        ' POS_SATILMAZ.
                        If RestorantMi AndAlso Satilamaz.Count > 0 AndAlso Satilamaz.Contains(Clng_(dta.Rows(i)("BARKOD"), 0)) Then
                            gen.Satilamaz = True
                        End If
                        If dta.Rows(i)("RENK").ToString.Trim = "" Then
                            gen.BckColor = ButonRengi
                            gen.ButonDuzenle()
                        Else
                            gen.BckColor = RenkDatadan(dta.Rows(i)("RENK").ToString)
                            gen.ButonDuzenle()
                        End If

                        urunPanel.Controls.Add(gen, say, satbid)
                        AddHandler gen.Click, AddressOf UrunClick
                        say = say + 1
                    Next
                End If
                Satilamaz.Clear()
                ' ButonAyarla runs only after every button has been placed in the panel.
                For Each btt As MyButton In urunPanel.Controls
                    btt.ButonAyarla()
                Next
                urunPanel.Visible = True
            End Using
        Catch ex As Exception
            GetLog(GetType(BagliUrun).ToString()).WriteError(ex)
            urunPanel.Visible = True
        End Try
    End Sub
    Private Sub UrunClick(sender As Object, e As EventArgs)
        ' The Tag holds the barcode text stored when the button was built.
        Pos_ekrani.BarkoddanAra((TryCast(sender, Button)).Tag.ToString, True, 0D, 0D, False)
        ' The form closes after a pick only when AltUrunSecildigindeEkraniKapat is set; otherwise
        ' more items can be chosen.
        If AltUrunSecildigindeEkraniKapat Then Close()
    End Sub

    Private Sub YAZDIRMA_Click(sender As Object, e As EventArgs) Handles urunAdi.Click
        Close()
    End Sub

End Class
