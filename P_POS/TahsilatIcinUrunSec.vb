' Splits the rows of a pending order into two panels, one for what will be collected now and one
' for what stays. On load, rows already marked go to the collect panel, while rows of quantity
' one, fractional quantity or no extras go whole to the other panel. Whole quantities above one
' that have extras are broken into one-unit copies. The move buttons all go through IslemYap,
' which shifts selected quantity between the panels. DEVAM then gathers the rows of both panels
' into Info and closes with OK.
Partial Public Class TahsilatIcinUrunSec
    Public _urunler As List(Of Satir)
    Public Id As Long
    Public Info As New ParcalamaInfo
    ''' <summary>
    ''' posGecici is kept in Id and handed to UrunKopyala whenever a row is copied.
    ''' </summary>
    Public Sub New(urunler As List(Of Satir), posGecici As Long)
        InitializeComponent()
        _urunler = urunler
        Me.Id = posGecici
    End Sub
    Private Sub TahsilatIcinUrunSec_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        TAHSILAT_ICIN_SEC.Text = Dil.Cevir(TAHSILAT_ICIN_SEC.Name, False)
        TUTAR.Text = Dil.Cevir("TUTAR", False)

        Me.Width = 897

        For Each urun As Satir In _urunler
            If urun.Secilimi = True Then
                urun.Width = 400
                urun.Margin = New Padding(10, 0, 0, 0)
                secileceklerPanel.Controls.Add(urun)
                ' The mark is cleared after the move, so later moves act only on rows the user
                ' marks again inside this form.
                urun.Secilimi = False
                urun.DegistiTahsilatIcinSecim(False)
            ElseIf Int(urun.Miktar) = 1 OrElse Int(urun.Miktar) <> urun.Miktar OrElse (urun.UrunekleriBirlikteSatilanlar.Count = 0 AndAlso urun.Urunekleri.Count = 0) Then
                urun.Width = 400
                urun.Margin = New Padding(10, 0, 0, 0)
                secilmeyeceklerPanel.Controls.Add(urun)
                urun.DegistiTahsilatIcinSecim(False)
            Else
                ' For example, Miktar 3 with extras gives three copies of quantity 1. Each copy
                ' takes its share of the extras from the Parcala helpers before UrunKopyala builds
                ' it.
                Dim ekler = GetUrunEkleri(urun)
                Dim birlikteSatilanlar = urun.UrunekleriBirlikteSatilanlar

                For i = 1 To CInt_(urun.Miktar, 0)
                    Dim yeniUrun As New Satir
                    Dim parcaBesleme = ParcalaBirlikteSatilanlar(birlikteSatilanlar, urun.MiktarInt)
                    Dim ParcaEkleri = ParcalaUrunEkleri(ekler, 1)
                    UrunKopyala(Id, urun, yeniUrun, parcaBesleme, 1, ParcaEkleri)
                    yeniUrun.Width = 400
                    yeniUrun.Margin = New Padding(10, 0, 0, 0)
                    yeniUrun.DegistiTahsilatIcinSecim(False)
                    secilmeyeceklerPanel.Controls.Add(yeniUrun)
                Next
                ' The source lists are emptied once all copies exist. The original row itself is
                ' not placed in either panel on this path.
                birlikteSatilanlar.Clear()
                ekler.Clear()
            End If
        Next
    End Sub
    ''' <summary>
    ''' secilecekMiktar 1 or 0.5 moves that quantity, and -1 moves a row's whole quantity. With 0
    ''' and a positive tutar, the quantity is worked out from the amount. With both values zero,
    ''' nothing moves.
    ''' </summary>
    Private Sub IslemYap(secilecekMiktar As Decimal, cikarilacakPanel As MyUrunlerPanel, eklenecekPanel As MyUrunlerPanel, Optional tutar As Decimal = 0)

        For Each urun As Satir In cikarilacakPanel.Controls
            If secilecekMiktar <> 0 OrElse tutar <> 0 Then
                Dim miktar = secilecekMiktar
                If secilecekMiktar = 0 AndAlso tutar > 0 Then
                    If urun.Tutar = 0 Then Continue For
                    ' For example, Miktar 4, Tutar 200 and tutar 50 give 4 * 50 / 200 = 1.000.
                    ' Rows with Tutar 0 are skipped so the division cannot fail.
                    miktar = Yuvarla(urun.Miktar * tutar / urun.Tutar, 3)
                End If

                If secilecekMiktar = -1 Then
                    miktar = urun.Miktar
                End If
                ' Only marked rows that still hold at least the requested quantity move. For
                ' example, a row with 0.5 left ignores the one-unit button.
                If urun.Secilimi AndAlso urun.Miktar >= miktar Then
                    SecilenlereEkle(miktar, urun, eklenecekPanel)
                    urun.Secilimi = False
                    urun.Miktar -= miktar
                    urun.DegistiTahsilatIcinSecim(False)
                End If
            End If
        Next
        ' This walks backwards because disposing a control takes it out of the collection, which
        ' shifts the indices after it.
        For i = cikarilacakPanel.Controls.Count - 1 To 0 Step -1
            Dim ctrl As Satir = TryCast(cikarilacakPanel.Controls(i), Satir)
            If ctrl.Miktar = 0 Then ctrl.Dispose()
        Next
    End Sub
    ''' <summary>
    ''' A moved quantity is merged into a target row with the same Id only when neither row has
    ''' extras. Otherwise a new copy is made with that quantity and with no extras lists passed.
    ''' </summary>
    Private Sub SecilenlereEkle(miktar As Decimal, urun As Satir, panel As MyUrunlerPanel)

        For Each urunx As Satir In panel.Controls
            If urunx.Id = urun.Id AndAlso urun.UrunekleriBirlikteSatilanlar.Count = 0 AndAlso urun.Urunekleri.Count = 0 AndAlso urunx.UrunekleriBirlikteSatilanlar.Count = 0 AndAlso urunx.Urunekleri.Count = 0 Then
                urunx.Miktar += miktar
                urunx.DegistiTahsilatIcinSecim(False)
                Exit Sub
            End If
        Next
        Dim yeniUrun As New Satir
        UrunKopyala(Id, urun, yeniUrun, Nothing, miktar, Nothing)
        yeniUrun.Margin = New Padding(10, 0, 0, 0)
        yeniUrun.Width = 400
        panel.Controls.Add(yeniUrun)
        yeniUrun.DegistiTahsilatIcinSecim(False)
    End Sub
    Private Sub bitTaneBol_Click(sender As Object, e As EventArgs) Handles birtaneSecilenlereAktar.Click
        IslemYap(1, secilmeyeceklerPanel, secileceklerPanel)
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles tumunuSecilenlereAktar.Click
        IslemYap(-1, secilmeyeceklerPanel, secileceklerPanel)
    End Sub
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles tumunuSecilenlerdenCikar.Click
        IslemYap(-1, secileceklerPanel, secilmeyeceklerPanel)
    End Sub
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles secilenlerdenBirtaneCikar.Click
        IslemYap(1, secileceklerPanel, secilmeyeceklerPanel)
    End Sub
    Private Sub Kapatt_Click(sender As Object, e As EventArgs) Handles Kapatt.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub DEVAM_Click(sender As Object, e As EventArgs) Handles DEVAM.Click
        ' Each original Id is recorded once in Silinecekler. The row's Id and its extras' Ids are
        ' then set to zero.
        For Each urun As Satir In secilmeyeceklerPanel.Controls
            If Info.Silinecekler.Contains(urun.Id) = False Then
                Info.Silinecekler.Add(urun.Id)
            End If
            urun.Id = 0
            Info.SecilMEyecekler.Add(urun)

            For Each ek In urun.Urunekleri
                ek.Id = 0
            Next
            For Each bsurun In urun.UrunekleriBirlikteSatilanlar
                bsurun.Id = 0
            Next
        Next


        For Each urun As Satir In secileceklerPanel.Controls
            If Info.Silinecekler.Contains(urun.Id) = False Then
                Info.Silinecekler.Add(urun.Id)
            End If
            urun.Id = 0
            Info.Secilecekler.Add(urun)

            For Each ek In urun.Urunekleri
                ek.Id = 0
            Next
            For Each bsurun In urun.UrunekleriBirlikteSatilanlar
                bsurun.Id = 0
            Next
        Next
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub yarimSecilenlereAktar_Click(sender As Object, e As EventArgs) Handles yarimSecilenlereAktar.Click
        IslemYap(0.5, secilmeyeceklerPanel, secileceklerPanel)
    End Sub

    Private Sub secilenlerdenYarimCikar_Click(sender As Object, e As EventArgs) Handles secilenlerdenYarimCikar.Click
        IslemYap(0.5, secileceklerPanel, secilmeyeceklerPanel)
    End Sub

    ''' <summary>
    ''' A dialog cancelled without OK changes nothing. An accepted amount moves the matching
    ''' quantity from every marked row in the unselected panel.
    ''' </summary>
    Private Sub Tutar_Click(sender As Object, e As EventArgs) Handles TUTAR.Click
        Dim tutar As Decimal = 0
        Using m As New SayiGirisiFrm
            m.ShowDialog()
            If m.DialogResult = System.Windows.Forms.DialogResult.OK Then
                tutar = CDec_(m.girilenDeger.Text, 0)
                IslemYap(0, secilmeyeceklerPanel, secileceklerPanel, tutar)
            End If
        End Using
    End Sub
End Class
