Imports P_POS
Namespace Global.QUALALIA
''' <summary>
''' Lays out an order's rows in two panels, open on the left and picked on the right, lets the user
''' move quantity between them, and returns the result through Info. On Load, rows already marked
''' selected start on the right; multi-unit rows with add-ons are expanded into one-unit copies on
''' the left. Every move button calls IslemYap with a quantity (-1 for a row's whole quantity, 1,
''' 0.5, or a typed value) or with a money amount. IslemYap moves quantity through SecilenlereEkle,
''' disposes emptied rows and recomputes both totals. PARCALA and BOL fill Info through updateInfo
''' and close with OK, while Kapatt cancels.
''' </summary>
Public Class TahsilatIcinUrunSec
    ''' <summary>
    ''' The incoming rows; they are added to the panels as they are, except for expanded rows, which
    ''' are replaced by copies.
    ''' </summary>
    Public _urunler As List(Of Satir)
    ''' <summary>
    ''' Passed to UrunKopyala every time a row is copied.
    ''' </summary>
    Public Id As Long
    Public hasMasa As Boolean = False
    ''' <summary>
    ''' Filled only by updateInfo, just before the form closes with OK.
    ''' </summary>
    Public Info As New ParcalamaInfo
    Public Sub New(ByVal urunler As List(Of Satir), ByVal posGecici As Long, ByVal hasMasa As Boolean)
        InitializeComponent()
        _urunler = urunler
        Me.Id = posGecici
        Me.hasMasa = hasMasa
    End Sub
    Private Sub TahsilatIcinUrunSec_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TAHSILAT_ICIN_SEC.Text = Sabitler.Dil.Cevir(TAHSILAT_ICIN_SEC.Name, False)
        TUTAR.Text = Sabitler.Dil.Cevir("TUTAR", False)
        Me.Width = 897

        Dim toplam As Decimal = 0
        Dim urunSira As Integer = 0
        Dim secilenToplam As Decimal = 0
        ' Sira records input order; SecilenlereEkle sorts by it so rows keep this order after
        ' moves.
        For Each u As Satir In _urunler
            u.Sira = urunSira
            urunSira += 1
            If u.Secilimi Then
                u.Width = 400
                u.Margin = New Padding(10, 0, 0, 0)

                secileceklerPanel.Controls.Add(u)
                ' The flag is cleared because IslemYap reads Secilimi as the user's mark for the
                ' next move.
                u.Secilimi = False
                u.DegistiTahsilatIcinSecim(False)
                secilenToplam += u.Tutar
                Continue For
            Else
                ' A row stays whole when its quantity is exactly 1 or fractional, or when it has
                ' no add-ons. Int(2.5) = 2 differs from 2.5, so a 2.5 row stays whole. A row with
                ' quantity 3 and add-ons becomes three one-unit copies instead.
                If Int(u.Miktar) = 1 OrElse Int(u.Miktar) <> u.Miktar OrElse (u.UrunekleriBirlikteSatilanlar.Count = 0 AndAlso u.Urunekleri.Count = 0) Then
                    u.Width = 400
                    u.Margin = New Padding(10, 0, 0, 0)
                    secilmeyeceklerPanel.Controls.Add(u)
                    u.DegistiTahsilatIcinSecim(False)
                Else
                    Dim urunEkler As List(Of UrunEki) = Pos_Ekrani_Method.GetUrunEkleri(u)
                    Dim birlikteSatilanlar As List(Of BirlikteSatilan) = u.UrunekleriBirlikteSatilanlar
                    Dim miktar As Integer = Sabitler.CInt_(u.Miktar, 0)
                    ' Only the copies are placed on a panel; the original row is shown on neither
                    ' side.
                    For i As Integer = 1 To miktar
                        Dim yeniUrun As New Satir
                        Dim parcasi As List(Of BirlikteSatilan) = Pos_Ekrani_Method.ParcalaBirlikteSatilanlar(birlikteSatilanlar, u.MiktarInt)
                        Dim parcalanacak As List(Of UrunEki) = Pos_Ekrani_Method.ParcalaUrunEkleri(urunEkler, 1)
                        Pos_Ekrani_Method.UrunKopyala(Id, u, yeniUrun, parcasi, 1, parcalanacak)
                        yeniUrun.Width = 400
                        yeniUrun.Margin = New Padding(10, 0, 0, 0)
                        yeniUrun.DegistiTahsilatIcinSecim(False)
                        secilmeyeceklerPanel.Controls.Add(yeniUrun)
                    Next
                    ' The shared lists are cleared only after every copy has taken its part.
                    birlikteSatilanlar.Clear()
                    urunEkler.Clear()
                End If
            End If
            ' The original row's Tutar is added in every left-panel branch, so an expanded row is
            ' counted once.
            toplam += u.Tutar
        Next


        secilmeyeceklerToplam.Text = Sabitler.Yuvarla(toplam, 2).ToString("N2")
        secileceklerToplam.Text = Sabitler.Yuvarla(secilenToplam, 2).ToString("N2")

        PARCALA.Text = Sabitler.Dil.Cevir(PARCALA.Name, False)
        BOL.Text = Sabitler.Dil.Cevir(BOL.Name, False)

        BOL.Visible = Me.hasMasa
    End Sub

    ''' <summary>
    ''' Only rows with Secilimi set are moved, and only when their Miktar is at least the requested
    ''' quantity; asking for 1 from a 0.5 row does nothing. When secilecekMiktar is 0 and tutar is
    ''' positive, the method runs in amount mode and marks rows itself.
    ''' </summary>
    Private Sub IslemYap(ByVal secilecekMiktar As Decimal, ByVal cikarilacakPanel As MyUrunlerPanel, ByVal eklenecekPanel As MyUrunlerPanel, Optional ByVal tutar As Decimal = 0)
        Try

            If secilecekMiktar = 0 AndAlso tutar = 0 Then Exit Sub
            For Each u As Satir In cikarilacakPanel.Controls
                ' In amount mode this skips the remaining rows once the amount is used up.
                If secilecekMiktar = 0 AndAlso tutar = 0 Then Continue For
                Dim iskonto As Decimal = 0
                Dim miktar As Decimal = If(secilecekMiktar = -1, u.Miktar, secilecekMiktar)
                ''SON URUN MANTIGI...
                If tutar > 0 Then
                    If secilecekMiktar = 0 Then
                        ' Amount mode takes whole rows in panel order while the amount exceeds a
                        ' row's total, then takes part of the next row. With 30 against rows of 20
                        ' and 25 (quantity 1), the first row moves whole and leaves 10. The second
                        ' row then gives 10/25 = 0.4 units.
                        If tutar > u.Tutar Then
                            miktar = u.Miktar
                            tutar -= u.Tutar
                            u.Secilimi = True
                        Else
                            Dim urunFiyat As Decimal = u.Tutar / u.Miktar
                            ' Rounding the quantity to 3 decimals can take slightly more than the
                            ' amount. With a unit price of 7 and 1 left, 0.143 units cost 1.001.
                            miktar = Sabitler.Yuvarla(tutar / urunFiyat, 3)
                            If miktar = 0 Then Continue For
                            u.Secilimi = True
                            tutar -= urunFiyat * miktar
                            If tutar < 0 Then
                                ' The overshoot, 0.001 in that example, becomes iskonto for
                                ' SecilenlereEkle, and the amount is clamped to 0.
                                iskonto = -1 * tutar
                                tutar = 0
                            End If
                        End If
                    End If
                End If
                If u.Secilimi Then
                    If u.Miktar >= miktar Then
                        Me.SecilenlereEkle(miktar, u, eklenecekPanel, iskonto)
                        u.Secilimi = False
                        u.Miktar -= miktar
                        u.DegistiTahsilatIcinSecim(False)
                    End If
                End If
            Next
            ' The loop runs backwards because disposing a row removes it from Controls; a forward
            ' index would skip the next row.
            For i As Integer = cikarilacakPanel.Controls.Count - 1 To 0 Step -1
                Dim urun As Satir = TryCast(cikarilacakPanel.Controls(i), Satir)
                ' A row whose quantity reaches exactly zero is removed from the source panel.
                If urun.Miktar = 0 Then urun.Dispose()
            Next
            ' Both totals are rebuilt from the panels after every move rather than adjusted in
            ' place.
            Dim toplam As Decimal = 0
            For Each u As Satir In secilmeyeceklerPanel.Controls
                toplam += u.Tutar
            Next
            secilmeyeceklerToplam.Text = Sabitler.Yuvarla(toplam, 2).ToString("N2")

            ''seciligin yanindaki toplam textbox'unu update et
            toplam = 0
            For Each u As Satir In secileceklerPanel.Controls
                toplam += u.Tutar
            Next
            secileceklerToplam.Text = Sabitler.Yuvarla(toplam, 2).ToString("N2")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Adds miktar to a row with the same Id already in the panel, but only when neither row has
    ''' add-ons. Otherwise it copies the row with the moved quantity, then rebuilds the panel sorted
    ''' by Sira so the new row sits at its original position.
    ''' </summary>
    Private Sub SecilenlereEkle(ByVal miktar As Decimal, ByVal urun As Satir, ByVal panel As MyUrunlerPanel, iskontoTutar As Decimal)
        For Each u As Satir In panel.Controls
            If u.Id = urun.Id AndAlso urun.UrunekleriBirlikteSatilanlar.Count = 0 AndAlso urun.Urunekleri.Count = 0 _
            AndAlso u.UrunekleriBirlikteSatilanlar.Count = 0 AndAlso u.Urunekleri.Count = 0 Then
                u.Miktar += miktar
                u.DegistiTahsilatIcinSecim(False)
                Return
            End If
        Next
        Dim yeniUrun = New Satir
        Pos_Ekrani_Method.UrunKopyala(Id, urun, yeniUrun, Pos_Ekrani_Method.BirlikteSatilanKopyalari(urun), miktar, Pos_Ekrani_Method.UrunEkiKopyalari(urun, miktar))
        yeniUrun.Margin = New Padding(10, 0, 0, 0)
        yeniUrun.Width = 400
        Dim list As New List(Of Satir)
        For Each s As Satir In panel.Controls
            list.Add(s)
        Next
        list.Add(yeniUrun)
        ' The rows are cleared and re-added because the panel lays out its children in collection
        ' order.
        panel.Controls.Clear()

        list.Sort(Function(x, y) x.Sira.CompareTo(y.Sira))
        For Each s As Satir In list
            panel.Controls.Add(s)
            s.DegistiTahsilatIcinSecim(False)
        Next
    End Sub

    Private Sub bitTaneBol_Click(sender As Object, e As EventArgs) Handles birtaneSecilenlereAktar.Click
        IslemYap(1, secilmeyeceklerPanel, secileceklerPanel)
    End Sub

    ''' <summary>
    ''' A quantity of -1 moves each marked row's whole quantity.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles tumunuSecilenlereAktar.Click
        IslemYap(-1, secilmeyeceklerPanel, secileceklerPanel)
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles tumunuSecilenlerdenCikar.Click
        IslemYap(-1, secileceklerPanel, secilmeyeceklerPanel)
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles secilenlerdenBirtaneCikar.Click
        IslemYap(1, secileceklerPanel, secilmeyeceklerPanel)
    End Sub

    Private Sub miktarText_KeyDown(sender As Object, e As KeyEventArgs) Handles miktarText.KeyDown
        ' Text that cannot be parsed becomes 0 and is ignored on Enter.
        Dim miktar As Decimal = Sabitler.CDec_(miktarText.Text, 0)
        If e.KeyCode = Keys.Enter Then
            If miktar > 0 Then
                IslemYap(miktar, secilmeyeceklerPanel, secileceklerPanel)
                miktarText.Text = ""
            End If
        End If
    End Sub

    Private Sub Kapatt_Click(sender As Object, e As EventArgs) Handles Kapatt.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub PARCALA_Click(sender As Object, e As EventArgs) Handles PARCALA.Click
        ' updateInfo must run before DialogResult is set, because setting it closes the dialog.
        ' IsMasaBol False means the items are split rather than the table.
        updateInfo()
        Info.IsMasaBol = False

        Me.DialogResult = DialogResult.OK
    End Sub
    Private Sub BOL_Click(sender As Object, e As EventArgs) Handles BOL.Click
        updateInfo()
        Info.IsMasaBol = True

        Me.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Every row's old Id is recorded once in Silinecekler. The Ids of each row and of its add-ons
    ''' are then zeroed, so the rows are handed back as new entries.
    ''' </summary>
    Private Sub updateInfo()
        For Each s As Satir In secilmeyeceklerPanel.Controls
            If Not Info.Silinecekler.Contains(s.Id) Then Info.Silinecekler.Add(s.Id)
            s.Id = 0
            Info.SecilMEyecekler.Add(s)
            For Each u As UrunEki In s.Urunekleri
                u.Id = 0
            Next
            For Each u As BirlikteSatilan In s.UrunekleriBirlikteSatilanlar
                u.Id = 0
            Next
        Next
        For Each s As Satir In secileceklerPanel.Controls
            If Not Info.Silinecekler.Contains(s.Id) Then Info.Silinecekler.Add(s.Id)
            s.Id = 0
            Info.Secilecekler.Add(s)
            For Each u As UrunEki In s.Urunekleri
                u.Id = 0
            Next
            For Each u As BirlikteSatilan In s.UrunekleriBirlikteSatilanlar
                u.Id = 0
            Next
        Next
    End Sub

    Private Sub yarimSecilenlereAktar_Click(sender As Object, e As EventArgs) Handles yarimSecilenlereAktar.Click
        IslemYap(0.5D, secilmeyeceklerPanel, secileceklerPanel)
    End Sub

    Private Sub secilenlerdenYarimCikar_Click(sender As Object, e As EventArgs) Handles secilenlerdenYarimCikar.Click

        IslemYap(0.5D, secileceklerPanel, secilmeyeceklerPanel)
    End Sub

    Private Sub Tutar_Click(sender As Object, e As EventArgs) Handles TUTAR.Click
        Dim iskonto As Decimal = 0
        ' A value above 1 in the text box is read as a number of equal shares. An open total of
        ' 100.00 with 4 typed moves 25.00. Any other value opens a dialog where the amount is
        ' entered.
        Dim miktar As Decimal = Sabitler.Conv.CDec_(miktarText.Text, 0)
        If miktar > 1 Then
            ' The open total is parsed back from its N2 label text.
            iskonto = Sabitler.Yuvarla(Sabitler.Conv.CDec_(secilmeyeceklerToplam.Text, 0) / miktar, 2)
            If iskonto > 0 Then
                IslemYap(0, secilmeyeceklerPanel, secileceklerPanel, iskonto)
                miktarText.Text = ""
            End If
        Else
            Using sf As New SayiGirisiFrm
                sf.ShowDialog()
                If sf.DialogResult = DialogResult.OK Then
                    iskonto = Sabitler.CDec_(sf.girilenDeger.Text, 0)
                    IslemYap(0, secilmeyeceklerPanel, secileceklerPanel, iskonto)
                End If

            End Using
        End If


    End Sub

    Private Sub birBolu2_Click(sender As Object, e As EventArgs) Handles birBolu2.Click
        ' Each share is taken from what is still open. Pressing 1/2 twice on 80.00 moves 40.00 and
        ' then 20.00.
        Dim iskonto As Decimal = Sabitler.Yuvarla(Sabitler.Conv.CDec_(secilmeyeceklerToplam.Text, 0) / 2, 2)
        If iskonto > 0 Then
            IslemYap(0, secilmeyeceklerPanel, secileceklerPanel, iskonto)
            miktarText.Text = ""
        End If
    End Sub

    Private Sub birBolu3_Click(sender As Object, e As EventArgs) Handles birBolu3.Click

        ' A share of 90.00 gives 30.00; the button does nothing when no open total is left.
        Dim iskonto As Decimal = Sabitler.Yuvarla(Sabitler.Conv.CDec_(secilmeyeceklerToplam.Text, 0) / 3, 2)
        If iskonto > 0 Then
            IslemYap(0, secilmeyeceklerPanel, secileceklerPanel, iskonto)
            miktarText.Text = ""
        End If
    End Sub

    Private Sub birBolu4_Click(sender As Object, e As EventArgs) Handles birBolu4.Click

        ' Quarter of the current open total, rounded to 2 decimals before it is moved by amount.
        Dim iskonto As Decimal = Sabitler.Yuvarla(Sabitler.Conv.CDec_(secilmeyeceklerToplam.Text, 0) / 4, 2)
        If iskonto > 0 Then
            IslemYap(0, secilmeyeceklerPanel, secileceklerPanel, iskonto)
            miktarText.Text = ""
        End If
    End Sub

    Private Sub birBolu5_Click(sender As Object, e As EventArgs) Handles birBolu5.Click

        ' Fifth of the current open total; the quantity text box is cleared just as the other
        ' share buttons do.
        Dim iskonto As Decimal = Sabitler.Yuvarla(Sabitler.Conv.CDec_(secilmeyeceklerToplam.Text, 0) / 5, 2)
        If iskonto > 0 Then
            IslemYap(0, secilmeyeceklerPanel, secileceklerPanel, iskonto)
            miktarText.Text = ""
        End If
    End Sub
End Class
End Namespace
