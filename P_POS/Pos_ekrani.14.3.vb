' Manages which customer the sales screen works with and how the customer button shows it, and
' assigns a chosen salesperson to the selected sale rows. YeniCari builds a fresh customer object,
' copies its price list and address choices onto the screen, then passes to YeniCariDegisti.
' YeniCariDegisti and CariDegisti pick between a customer photo and the default icon; the two
' helpers they call also resize the panel's first row. TahsilatIptalEdildiUrunTahsiliKaldir clears
' the collected flag on rows.
Imports System.IO
Imports Ortak
Imports IntegrationCore.BaseObjects
Imports PosHelper.PosHelper

Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form


    Private Sub YeniCari(cariId As Long, adresId As Long, yeniGelenAd As String)
        Carii = Nothing
        Carii = New Cari

        ' An id of 0 falls back to VarsayilanCari, and the price label takes that customer's price
        ' name.
        If cariId = 0 Then
            Carii.Id = VarsayilanCari
            FIYAT_SEC.Text = Carii.StokFiyatAd
        Else
            Carii.Id = cariId
            ' GeciciFiyatId keeps its earlier value when the customer has no price id of its own.
            If Carii.StokFiyatId <> 0 Then _
                GeciciFiyatId = Carii.StokFiyatId
            If Carii.StokFiyatAd.Trim <> "" Then _
                FIYAT_SEC.Text = Carii.StokFiyatAd
            ' The address is replaced only by a positive id that differs, so passing 0 keeps the
            ' customer's stored address.
            If Carii.CariAdres <> adresId AndAlso adresId > 0 Then _
                Carii.CariAdres = adresId
        End If

        YeniCariDegisti(yeniGelenAd)
    End Sub

    Private Sub YeniCariDegisti(cariAd As String)
        ' The photo path is StartupPath\URUN_RESIM\<Id>.jpg, for example URUN_RESIM\42.jpg for id
        ' 42. When it exists, the early exit skips the alignment and text steps below, because
        ' CariResminiGoster sets the text itself.
        If Not Carii.Id = VarsayilanCari Then
            If File.Exists(Application.StartupPath & "\URUN_RESIM\" & Carii.Id.ToString & ".jpg") Then
                CariResminiGoster()
                Exit Sub
            End If
        End If

        CariResmiGosterVarsayilan()

        If Carii.Id = VarsayilanCari Then
            CariSecBtn.ImageAlign = ContentAlignment.MiddleCenter
            CariSecBtn.Text = String.Empty
        Else
            CariSecBtn.ImageAlign = ContentAlignment.MiddleLeft
            ' The passed name fills Ad only when the customer has none, so a stored name always
            ' wins.
            If cariAd <> String.Empty AndAlso Carii.Ad = String.Empty Then Carii.Ad = cariAd
            If Carii.Ad.Trim <> String.Empty Then _
                CariSecBtn.Text = Carii.Ad
        End If
    End Sub

    ''' <summary>
    ''' Same choice as YeniCariDegisti, without the passed-in name fallback.
    ''' </summary>
    Private Sub CariDegisti()
        If Not Carii.Id = VarsayilanCari Then
            If File.Exists(Application.StartupPath & "\URUN_RESIM\" & Carii.Id.ToString & ".jpg") Then
                CariResminiGoster()
                Exit Sub
            End If
        End If

        CariResmiGosterVarsayilan()

        If Carii.Id = VarsayilanCari Then
            CariSecBtn.ImageAlign = ContentAlignment.MiddleCenter
            CariSecBtn.Text = String.Empty
        Else
            CariSecBtn.ImageAlign = ContentAlignment.MiddleLeft
            If Carii.Ad.Trim <> String.Empty Then _
                CariSecBtn.Text = Carii.Ad
        End If
    End Sub

    Private Sub CariResminiGoster()
        CariSecBtn.Image = Nothing
        ' The old image is kept until the new one is assigned, so the button never holds a
        ' disposed image.
        Dim eskiResim As Image = CariSecBtn.BackgroundImage
        CariSecBtn.BackgroundImage = Image.FromFile(Application.StartupPath & "\URUN_RESIM\" & Carii.Id.ToString & ".jpg")
        If eskiResim IsNot Nothing Then eskiResim.Dispose()
        ' A photo needs a taller first row (75), and the default icon restores it to 50.
        SATIS_PANEL.RowStyles(0).Height = 75
        CariSecBtn.TextAlign = ContentAlignment.BottomCenter
        CariSecBtn.Text = Carii.Ad
    End Sub

    Private Sub CariResmiGosterVarsayilan()
        CariSecBtn.TextAlign = ContentAlignment.MiddleCenter
        SATIS_PANEL.RowStyles(0).Height = 50
        Dim eskiResim As Image = CariSecBtn.BackgroundImage
        CariSecBtn.BackgroundImage = Nothing
        If eskiResim IsNot Nothing Then eskiResim.Dispose()
        CariSecBtn.Image = My.Resources.cari
    End Sub

    Public Sub TahsilatIptalEdildiUrunTahsiliKaldir()
        For Each Satir As Satir In urunlerPanel.Controls
            If Satir.TahsilEdildi Then
                Satir.TahsilEdildi = False
                ' Degisti is called only for rows that actually changed.
                Satir.Degisti()
            End If
        Next
    End Sub


    Private Sub FK_PERSONEL_Click(sender As System.Object, e As System.EventArgs) Handles FK_PERSONEL.Click
        ' Exit when KontrolBelgeIslemeKapadi returns True.
        If KontrolBelgeIslemeKapadi(False) Then Exit Sub

        If PersonelTur = 6 Then Exit Sub
        If Not KontrolEkSifreYetkisiVarmi("SATICI_SEC", False, Yetki.SaticiSec, "") Then Exit Sub


        Using dttempp As DataTable = DblLocal.GetDataTable("EXEC POS_GARSONLAR @LOKASYON=" & Lokasyon)
            If Not IsNothing(dttempp) AndAlso dttempp.Rows.Count > 0 Then

                Using PersonelSecimi As New PersonelSecimiFrm
                    PersonelSecimi.Dt = dttempp
                    PersonelSecimi.ShowDialog()
                    ' Id 0 means nothing was picked, so all rows keep their selection and
                    ' salesperson.
                    If PersonelSecimi.Id = 0 Then
                        Exit Sub
                    End If
                    For Each Satir As Satir In urunlerPanel.Controls
                        If Satir.Secilimi Then
                            ' Rows carrying the PosGarsoniyeUrunu barcode keep their salesperson
                            ' but are still deselected.
                            If Not Satir.Barkod.Equals(PosGarsoniyeUrunu) Then
                                Satir.Garson = PersonelSecimi.Id
                                Satir.GarsonAd = PersonelSecimi.Ad
                                Satir.Degisti()
                            End If
                            Satir.Secilimi = False
                        End If
                    Next
                End Using
            Else
                ' Shown when the query returns no table or no rows.
                Msg.Mesajiver(Mesajci.MesajTuru.Gul, "SATICITANIMIYOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
            End If
        End Using
    End Sub
End Class
