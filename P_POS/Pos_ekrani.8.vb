Imports ConnectDll.ConnectDB_F
Imports DevExpress.Data.Filtering.Helpers
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraLayout
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraSplashScreen
Imports EFaturaUtil
Imports Entegrasyon
Imports InposMobil
Imports Ortak
Imports P_POS.ExcelOrtak
Imports Utility
Imports Yazarkasa

Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

#Region "MASA SECME"

    ''' <summary>
    ''' Picks a table, either through the table dialog or as a MasaInfo passed in from barcode
    ''' search. It then loads, moves, merges or releases a table for the current document, saves it
    ''' and refreshes the totals. Whatever exit is taken, the Finally block still calls
    ''' KisiSayisiSorShown.
    ''' </summary>
    Private Sub MasaSecimTusunaBasildi(Optional barkodAradanGelenMasa As MasaInfo = Nothing)
        Try
            ' Each guard leaves without changes: no database connection, not a restaurant setup,
            ' current table open and filled elsewhere, or the document closed to editing.
            If KontrolDatabaseBaglantisi() = False Then Exit Sub
            If Not IsRestorant Then Exit Sub
            If MasaBaskasindaAcik() Then Exit Sub
            If KontrolBelgeIslemeKapadi(False) Then Exit Sub
            ' Any line selection is dropped before the table changes.
            SecimiKaldir()
            Dim giderMiz As Boolean
            ' Leaving the current table needs no extra permission if there is no table, no saved
            ' document (Id = 0) or no lines on screen. Otherwise the MASA_TASIMA permission with
            ' extra password decides.
            If _masa.GetId = 0 Then
                giderMiz = True
            ElseIf Id = 0 Then
                giderMiz = True
            ElseIf urunlerPanel.Controls.Count = 0 Then
                giderMiz = True
            Else
                giderMiz = KontrolEkSifreIleYetkisiVarmi("MASA_TASIMA", False, Yetki.MasaTasima, _masa.ToString)
            End If

            If Not giderMiz Then Exit Sub

            ' Collects the old table text, so a move note can be written once the change succeeds.
            Dim eskiMasa As String = String.Empty
            If IsNothing(barkodAradanGelenMasa) Then
                Dim MasaSecilen As masaBtn = Nothing
                ' If MasalarFrm is already open, a separate instance is shown as a dialog;
                ' otherwise the default instance is reused. Either way, the pick is cloned into a
                ' new masaBtn, and MasaSecilen stays Nothing when the dialog closes without a
                ' choice.
                If IsOpenedForm(MasalarFrm.Name) Then
                    Using MasaFrm As New MasalarFrm
                        MasaFrm.MasaSecilen = Nothing
                        MasaFrm.FormaNerdenGeldi = MasalarFrm.FormNerdengeldi.SATIS_EKRANINDAN_GELDI
                        MasaFrm.ShowDialog()
                        If Not IsNothing(MasaFrm.MasaSecilen) Then
                            MasaSecilen = New masaBtn
                            MasaFrm.MasaSecilen.Clone(MasaSecilen)
                        End If
                    End Using
                Else
                    MasalarFrm.MasaSecilen = Nothing
                    MasalarFrm.FormaNerdenGeldi = MasalarFrm.FormNerdengeldi.SATIS_EKRANINDAN_GELDI
                    MasalarFrm.ShowDialog()
                    If Not IsNothing(MasalarFrm.MasaSecilen) Then
                        MasaSecilen = New masaBtn
                        MasalarFrm.MasaSecilen.Clone(MasaSecilen)
                    End If
                End If


                If Not IsNothing(MasaSecilen) Then
                    ' Only a real table that differs from the current one goes through load, move
                    ' or merge. Re-picking the current table does nothing, and a non-table pick is
                    ' handled only when it is BOSALT.
                    If MasaSecilen.GetId > 0 AndAlso _masa.GetId <> MasaSecilen.GetId Then

                        Dim fis As Boolean
                        ' Gets the id of the open document on the chosen table. The fis flag
                        ' reports a failed query and aborts the method, while 0 means the table is
                        ' free.
                        Dim acik_masaId As Long = DblLocal.GetLong("EXEC POS_MASA_ACIK_MASA_IDSINI_VER @MASA=" & MasaSecilen.GetId(), fis)
                        If fis Then Exit Sub

                        ' With a document already on screen, an occupied target can be refused by
                        ' the open-and-filled check when MasaTasimadaAcikMasaKontrolu is on. A
                        ' printed-bill check on the target's document can stop the move as well.
                        If Id > 0 Then
                            If acik_masaId > 0 Then
                                If MasaTasimadaAcikMasaKontrolu Then
                                    If KontrolMasaAcikVeDolu(MasaSecilen.GetId, MasaSecilen.ToString, "") Then
                                        Exit Sub
                                    End If
                                End If
                            End If
                            If KontrolAdisyonYazdirildiMiMasalardanSecilen(acik_masaId) Then Exit Sub
                        End If

                        PosSiparisTipi = 2

                        ' No document yet. If the target has an open document, any current table
                        ' is released first and that document is loaded with Bul. The chosen
                        ' table's data is copied into _masa only when Bul has ended up on the same
                        ' table. A free target is simply selected.
                        If Id = 0 Then
                            If acik_masaId <> 0 Then
                                If _masa.GetId > 0 Then MasayiSec(New masaBtn)

                                Bul(acik_masaId)
                                If _masa.GetId = MasaSecilen.GetId Then MasaSecilen.Clone(_masa)
                            Else
                                If _masa.GetId > 0 Then MasayiSec(New masaBtn)

                                MasayiSec(MasaSecilen)
                            End If
                        Else ''acik fis
                            ' The document already exists. A free target just takes the document
                            ' over. An occupied target asks whether to merge; on yes,
                            ' FisIceriginiAl pulls in the other document's lines, then the table
                            ' is selected and the merge is logged with the message text.
                            eskiMasa = MasaSecBtn.Text

                            If acik_masaId <> 0 Then
                                If String.IsNullOrWhiteSpace(eskiMasa) Then eskiMasa = CariSecBtn.Text
                                ' Example: moving from A2 onto occupied B5 gives the message "(B5)
                                ' < (A2)". In this branch the customer button text stands in for
                                ' the old table when no table was shown.
                                Dim uyariMesaji As String = "(" & MasaSecilen.ToString & ")"
                                If Not String.IsNullOrWhiteSpace(eskiMasa) Then uyariMesaji &= " < (" + eskiMasa & ")"

                                If SorSoru("DOLUMASA", uyariMesaji, "", False, True, True, "EVET", "HAYIR", 0, False) Then
                                    If FisIceriginiAl(acik_masaId) Then
                                        MasayiSec(MasaSecilen)
                                        KaydetPosYetkiIslemleri(Id, GetMasaId(), False, "MASA_BIRLESTIRME", Kullanici, uyariMesaji, "")
                                    Else
                                        ' If the merge fails, the open-and-filled check runs again
                                        ' when enabled, and the method leaves without saving.
                                        If MasaTasimadaAcikMasaKontrolu Then
                                            KontrolMasaAcikVeDolu(MasaSecilen.GetId, MasaSecilen.ToString, "")
                                        End If
                                        Exit Sub
                                    End If
                                Else
                                    Exit Sub
                                End If
                            Else
                                MasayiSec(MasaSecilen)
                            End If
                        End If

                        ' A note " (old table)" is saved only when the document note label does
                        ' not already contain that text, so repeated moves through the same table
                        ' add no duplicates. Example: from A2 the note is " (A2)".
                        If Not String.IsNullOrWhiteSpace(eskiMasa) Then
                            If InStr(LabelBelgeNotu.Text, eskiMasa) = 0 Then
                                Dim not1 As New Notlar
                                Dim not_aciklama As String = " (".ToString() & eskiMasa & ")".ToString()
                                not1.NewSave(Id, not_aciklama, Notlar.Tip.MASA_TASIMA)
                                BelgeNotuGuncelle()
                            End If

                        End If

                        ' Every successful change is saved at once, then the totals are redrawn.
                        Kaydet(0, Nothing, "MasaSecimi", Nothing, Date.MinValue, False)
                        AltToplamAlGoster(True, True, 1, True)
                    Else
                        ' BOSALT releases the table. The button is blanked, a move note is written
                        ' for the old table, GarsoniyeBosalt runs, and the document is saved.
                        ' Totals are then refreshed with the second flag False, unlike the move
                        ' path.
                        If MasaSecilen.Ad = "BOSALT" Then
                            eskiMasa = MasaSecBtn.Text
                            MasayiSec(Nothing)

                            If Not String.IsNullOrWhiteSpace(eskiMasa) Then
                                If InStr(LabelBelgeNotu.Text, eskiMasa) = 0 Then
                                    Dim not1 As New Notlar
                                    Dim not_aciklama As String = " (".ToString() & eskiMasa & ")".ToString()
                                    not1.NewSave(Id, not_aciklama, Notlar.Tip.MASA_TASIMA)
                                    BelgeNotuGuncelle()
                                End If
                            End If
                            GarsoniyeBosalt()
                            Kaydet(0, Nothing, "Masa seçimi BOSALT", Nothing, Date.MinValue, False)
                            AltToplamAlGoster(True, False, 1, True)
                        End If
                    End If
                End If
            Else
                ' From barcode search no dialog opens. MasaIddenMasaBul runs the load, move or
                ' merge flow for the given table and fills eskiMasa through ByRef.
                MasaIddenMasaBul(barkodAradanGelenMasa, eskiMasa)
            End If

        Finally
            KisiSayisiSorShown()
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when MasaTasimadaAcikMasaKontrolu is on, a document exists, a table is
    ''' set, and KontrolMasaAcikVeDolu reports that table open and filled. Every other case lets
    ''' selection go on.
    ''' </summary>
    Private Function MasaBaskasindaAcik() As Boolean
        If MasaTasimadaAcikMasaKontrolu Then
            If Id = 0 Then Return False
            If IsNothing(_masa) Then Return False
            If _masa.GetId > 0 Then
                Return KontrolMasaAcikVeDolu(_masa.GetId, _masa.ToString, "")
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Same flow as the dialog path, but there is no permission check, no open-and-filled check and
    ''' no merge log. An existing open document is loaded by setting Id and calling Bul(0).
    ''' masaEskiText is ByRef so the caller sees the old table text.
    ''' </summary>
    Private Sub MasaIddenMasaBul(masaBilgileri As MasaInfo, ByRef masaEskiText As String)
        Dim MasaSecilen As New masaBtn
        MasaSecilen.MasaBilgileriniAl(masaBilgileri)

        If IsNothing(MasaSecilen) Then Exit Sub

        If MasaSecilen.GetId > 0 Then
            ' Choosing the table that is already current changes nothing.
            If _masa.GetId = MasaSecilen.GetId Then Exit Sub

            Dim fis As Boolean
            ' Here the open document id is read straight from POS_GECICI rows with KAPANDI=0 for
            ' that table. A result of 0 means no open document.
            Dim acik_masaId As Long = DblLocal.GetLong("SELECT ID FROM POS_GECICI " &
                                                        " WHERE  KAPANDI=0  AND MASA=" & MasaSecilen.GetId, fis)
            If fis Then Exit Sub

            If Id > 0 Then
                If acik_masaId > 0 AndAlso MasaTasimadaAcikMasaKontrolu AndAlso KontrolMasaAcikVeDolu(MasaSecilen.GetId, MasaSecilen.ToString, "") Then Exit Sub
                If KontrolAdisyonYazdirildiMiMasalardanSecilen(acik_masaId) Then Exit Sub
            End If

            PosSiparisTipi = 2

            If Id = 0 Then
                If acik_masaId <> 0 Then
                    Id = acik_masaId
                    Bul(0)
                Else
                    MasayiSec(MasaSecilen)
                End If
            Else
                masaEskiText = MasaSecBtn.Text
                If acik_masaId <> 0 Then
                    Dim uyariMesaji As String = "(" & MasaSecilen.ToString() & ")"
                    If Not String.IsNullOrWhiteSpace(masaEskiText) Then uyariMesaji &= " < (" + masaEskiText & ")"

                    ' An occupied target needs a yes before merging. A refused question or a
                    ' failed FisIceriginiAl leaves without saving or writing a note.
                    If SorSoru("DOLUMASA", uyariMesaji, "", False, True, True, "EVET", "HAYIR", 0, False) Then
                        If FisIceriginiAl(acik_masaId) Then
                            MasayiSec(MasaSecilen)
                        Else
                            Exit Sub
                        End If
                    Else
                        Exit Sub
                    End If
                Else
                    MasayiSec(MasaSecilen)
                End If
            End If

            If Not String.IsNullOrWhiteSpace(masaEskiText) Then
                If InStr(LabelBelgeNotu.Text, masaEskiText) = 0 Then
                    Dim not1 As New Notlar
                    Dim not_aciklama As String = " (".ToString() & masaEskiText & ")".ToString()
                    not1.NewSave(Id, not_aciklama, Notlar.Tip.MASA_TASIMA)
                    BelgeNotuGuncelle()
                End If
            End If

            Kaydet(0, Nothing, "Masa secimi dışardan", Nothing, Date.MinValue, False)

            AltToplamAlGoster(True, True, 1, True)

        End If
    End Sub

    ''' <summary>
    ''' A given table goes through MasayiSec. Nothing resets _masa, blanks the button and stores the
    ''' open state with KaydetPosAcik.
    ''' </summary>
    Private Sub YeniMasa(masalardanSecilenMasa As masaBtn)
        If Not IsNothing(masalardanSecilenMasa) Then
            MasayiSec(masalardanSecilenMasa)

        Else
            _masa = New masaBtn
            MasaSecBtn.ImageAlign = ContentAlignment.MiddleCenter
            MasaSecBtn.Text = String.Empty

            KaydetPosAcik(False)
        End If
    End Sub

    ''' <summary>
    ''' Always starts from an empty _masa. A positive id clones the table in and shows its name,
    ''' falling back to a database lookup when the name is empty. An id of 0 or Nothing blanks the
    ''' button. KaydetPosAcik(False) runs in every case.
    ''' </summary>
    Private Sub MasayiSec(masaSecilen As masaBtn)
        _masa = New masaBtn
        If Not IsNothing(masaSecilen) Then
            Dim masaId As Long = masaSecilen.GetId()
            If masaId > 0 Then
                masaSecilen.Clone(_masa)
                MasaSecBtn.ImageAlign = ContentAlignment.MiddleLeft

                If _masa.ToString.ExNotEmpty Then
                    MasaSecBtn.Text = _masa.ToString
                Else
                    MasaSecBtn.Text = DblLocal.GetString("POS_MASA_ADI_VER @ID=" & masaId)
                End If

            Else
                MasaSecBtn.ImageAlign = ContentAlignment.MiddleCenter
                MasaSecBtn.Text = String.Empty
            End If

            ' Automatic products are added only when three things hold. The screen must have no
            ' lines, the table's UstAd must be registered in MasayaOtomatikUrun, and the database
            ' must report no products on that table. Each configured barcode then goes through
            ' BarkoddanAra.
            If masaId > 0 Then
                If urunlerPanel.Controls.Count = 0 Then
                    If MasayaOtomatikUrun.GetInstance.Has(_masa.UstAd) Then
                        If DblLocal.Has("EXEC AKTIF_MASADA_URUN_VARMI @ID=" & masaId, False, 120, "LOCAL") = False Then
                            Dim barkodlar As List(Of String)
                            barkodlar = MasayaOtomatikUrun.GetInstance.GetBarkod()
                            For Each barkod As String In barkodlar
                                BarkoddanAra(barkod, False, 0D, 0D, False, True, "")
                            Next
                        End If
                    End If
                End If
            End If

        Else
            MasaSecBtn.ImageAlign = ContentAlignment.MiddleCenter
            MasaSecBtn.Text = String.Empty
        End If
        KaydetPosAcik(False)

    End Sub

    ''' <summary>
    ''' Any code that sets MasaSecBtn.Text therefore also updates its colour and calls ParkEnable.
    ''' </summary>
    Private Sub MaasaSec_TextChanged(sender As Object, e As EventArgs) Handles MasaSecBtn.TextChanged
        MasaYazisiDegisti()
        ParkEnable()
    End Sub

    Private Sub MasaYazisiDegisti()
        ' CornflowerBlue shows that no table is set; DarkSlateBlue shows one is.
        If String.IsNullOrWhiteSpace(MasaSecBtn.Text) Then
            MasaSecBtn.BackColor = Color.CornflowerBlue
        Else
            MasaSecBtn.BackColor = Color.DarkSlateBlue
        End If
    End Sub

    Public Function GetMasaId() As Long
        If IsNothing(_masa) Then
            Return 0
        Else
            Return _masa.GetId
        End If
    End Function

    Public Function GetMasaAd() As String
        If IsNothing(_masa) Then
            Return ""
        Else
            Return _masa.ToString
        End If
    End Function

    ''' <summary>
    ''' Package orders can be picked only from an empty screen. The dialog result takes one of three
    ''' paths. A chosen order id is loaded with Bul, a known customer id is set with its address, or
    ''' a typed phone number opens the customer form.
    ''' </summary>
    Private Sub PaketServis_Click(sender As Object, e As EventArgs) Handles PAKET_SERVIS_SEC.Click
        If urunlerPanel.Controls.Count > 0 Then
            Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "ONCE_EKRANDAKI_ISLEMI_TAMAMLAMALISINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            Exit Sub
        End If

        Using PaketSevis As New PaketServisFrm
            ' The timer's earlier state is kept, so it is switched back on after the dialog only
            ' if it was running.
            Dim sayici_state As Boolean = SAYICI.Enabled
            If sayici_state Then SAYICI.Enabled = False
            PaketSevis.NerdenGeldi = Name
            PaketSevis.ShowDialog()
            If PaketSevis.DialogResult = DialogResult.OK Then
                If PaketSevis.SecilenId > 0 Then
                    Id = PaketSevis.SecilenId
                    If Clng_(Id, 0) > 0 Then Bul(0)
                ElseIf PaketSevis.PaketCariId > 0 Then
                    CariSecildi(PaketSevis.PaketCariId, "", PaketSevis.PaketCariAdresId)
                Else

                    If Not String.IsNullOrWhiteSpace(PaketSevis.Telefon) Then

                        Dim cari As Long
                        Using cariForm As New Carifrm
                            cariForm.telefonCepTxt.Text = PaketSevis.Telefon
                            cariForm.ShowDialog()
                            cari = cariForm.Id
                            PakettenGelenAdres = cariForm.Bilgi.Adres
                        End Using
                        ' If the customer form closes without a record, an error message is shown
                        ' and the customer stays unchanged.
                        If cari > 0 Then
                            CariSecildi(cari, "", PakettenGelenAdres)
                            PosSiparisTipi = 3
                        Else
                            Msg.ShowMessage(Mesajci.MesajTuru.HATA, "MUSTERI_KAYDI_YAPILMALI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                        End If
                    End If
                End If
            End If
            If sayici_state Then SAYICI.Enabled = True

        End Using
    End Sub

#End Region

#Region "Adet Carpan"

    ''' <summary>
    ''' Numeric text in Aranan becomes the quantity; any other text just steps it with Add. The
    ''' input box is cleared and refocused either way.
    ''' </summary>
    Private Sub Adet_Click(sender As Object, e As EventArgs) Handles ADET.Click
        If IsNumeric(Aranan.Text.Trim) Then
            ADET.SetText = Aranan.Text
        Else
            ADET.Add()
        End If

        Aranan.Text = String.Empty
        Aranan.Focus()
    End Sub

#End Region

#Region "FiyatCarpani"

    Private Sub FIYAT_CARPANI_Click(sender As Object, e As EventArgs) Handles FIYAT_CARPANI.Click
        FiyatCarpaniYap()
    End Sub

    ''' <summary>
    ''' The button's image decides its role. With none, it sets the multiplier from numeric Aranan
    ''' text or resets it to one; with an image, it runs MasaKilidiniAc.
    ''' </summary>
    Private Sub FiyatCarpaniYap()
        If IsNothing(FIYAT_CARPANI.Image) Then
            If IsNumeric(Aranan.Text) Then
                FiyatCarpaniText(Aranan.Text)
            Else
                FIYAT_CARPANI.SetOne()
            End If
        Else
            MasaKilidiniAc()
        End If

        Aranan.Text = String.Empty
        Aranan.Focus()
    End Sub

#End Region

#Region "Sandalye"

    ''' <summary>
    ''' Every line on the given seat gets the new name and is redrawn with Ekran.
    ''' </summary>
    Private Sub SandalyeAdlariniGuncelle(sandalye As Integer, sandalyaAd As String)
        For Each satir As Satir In urunlerPanel.Controls
            If satir.Sandalye = sandalye Then
                satir.SandalyeAd = sandalyaAd
                satir.Ekran()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns True at the first selected line that sits on another seat. Returns False when all
    ''' selected lines are on this seat or none are selected.
    ''' </summary>
    Private Function SecimSandalydenFarklimi(sandalye As Long) As Boolean
        For Each satir As Satir In urunlerPanel.Controls
            If satir.Secilimi Then
                If Not satir.Sandalye = sandalye Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' The seat comes from Aranan, else from the button's current seat, else 0. An unnamed seat
    ''' prompts for a name first. Selected lines on another seat can then be moved to it; with no
    ''' selection, the seat's unpaid lines are toggled.
    ''' </summary>
    Private Sub Sandalye_Click(sender As Object, e As EventArgs) Handles SANDALYE_X.Click
        ' Example: Aranan "3" gives seat 3. An empty Aranan with the button on "2" gives seat 2.
        ' If both are non-numeric the seat is 0, which only clears the selection.
        Dim sandalyeSecimi As Integer = CInt_(Aranan.Text.Trim, CInt_(SANDALYE_X.Text, 0))
        Dim sandalyeAd As String = DblLocal.GetString("EXEC POS_GECICI_SANDALYE_TANIMLIMI @POS_GECICI=" & Id &
                                                      ",@SANDALYE=" & sandalyeSecimi)
        If KontrolBelgeIslemeKapadi(True) Then Exit Sub
        ' When the database returns no name for this seat in this document, the name dialog runs.
        ' The typed name is then applied to lines already on that seat.
        If sandalyeAd.ExEmpty AndAlso sandalyeSecimi > 0 Then
            Using SandalyeAdi
                SandalyeAdi.PosGecici = Id
                SandalyeAdi.Sandalye = sandalyeSecimi
                SandalyeAdi.ShowDialog(Me)
                sandalyeAd = SandalyeAdi.AD.Text.Trim
                SandalyeAdlariniGuncelle(sandalyeSecimi, sandalyeAd)
            End Using
        End If

        Dim urunSecildi As Integer

        If sandalyeSecimi > 0 Then

            SANDALYE_X.Text = sandalyeSecimi.ToString

            If urunlerPanel.SeciliUrunSayisi > 0 Then
                If SecimSandalydenFarklimi(sandalyeSecimi) Then
                    Using SorMesaji As New SorMesajciFrm
                        SorMesaji.MesajBasligi = "SANDALYE_DEGISIKLIGI"
                        SorMesaji.MesajMetni = "SECILI_URUNLERIN_SANDALYELERINI_DEGISTIRME"
                        SorMesaji.ShowDialog()
                        ' On OK each selected line gets the new seat and name, is deselected and
                        ' marked changed with Degisti(False). Cancelling only clears the
                        ' selection.
                        If SorMesaji.DialogResult = DialogResult.OK Then
                            For Each satir As Satir In urunlerPanel.Controls
                                If satir.Secilimi Then
                                    satir.Sandalye = sandalyeSecimi
                                    satir.SandalyeAd = sandalyeAd
                                    satir.Secilimi = False
                                    satir.Degisti(False)
                                End If
                            Next
                        Else
                            SecimiKaldir()
                        End If
                    End Using

                Else
                    SecimiKaldir()
                End If

            Else
                ' Pressing the same seat twice first selects and then deselects its lines. Lines
                ' on other seats, and lines already collected, are deselected. urunSecildi counts
                ' the newly selected lines and becomes SeciliUrunSayisi; in every other branch it
                ' stays 0.
                For Each satir As Satir In urunlerPanel.Controls
                    If satir.Sandalye = sandalyeSecimi AndAlso Not satir.TahsilEdildi Then
                        satir.Secilimi = Not satir.Secilimi
                        If satir.Secilimi Then urunSecildi += 1
                    Else
                        satir.Secilimi = False
                    End If
                Next
            End If

        Else
            SecimiKaldir()
        End If

        Aranan.Text = String.Empty
        urunlerPanel.SeciliUrunSayisi = urunSecildi
        ADET.Focus()
    End Sub

#End Region

#Region "KisiSayisi"

    ''' <summary>
    ''' The multi-person image shows for counts above 1. Empty or non-numeric text counts as 0.
    ''' </summary>
    Private Sub KISI_SAYISI_TextChanged(sender As Object, e As EventArgs) Handles KISI_SAYISI.TextChanged
        If CInt_(KISI_SAYISI.Text, 0) > 1 Then
            KISI_SAYISI.Image = PosResimleri.KisiSayisiC
        Else
            KISI_SAYISI.Image = PosResimleri.KisiSayisiCB
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Handles one queued entry. Suffix commands are checked first: "++" increases, "%-" or "-%"
    ''' discounts, "+" sets the quantity, "-" decreases. After that come multi-barcode strings, then
    ''' single barcode or product-name lookup. "++" must be tested before "+", and "%-" before "-".
    ''' </summary>
    Public Sub Ara()
        Try
            If _enterdanAranacaklar.Count = 0 Then
                SesVerEnt.GetInstance.SesVer("")
                Exit Sub
            End If
            Dim enterdanAranan = _enterdanAranacaklar.Dequeue()
            If enterdanAranan.ExEmpty Then
                SesVerEnt.GetInstance.SesVer("")
                Exit Sub
            End If

            If enterdanAranan.EndsWith("++") Then
                Miktar_Arttir()

            ElseIf enterdanAranan.EndsWith("%-") OrElse enterdanAranan.EndsWith("-%") Then
                Indirim_uygula(True, enterdanAranan)

            ElseIf enterdanAranan.EndsWith("+") Then
                MiktariDuzelt(enterdanAranan)

            ElseIf enterdanAranan.EndsWith("-") Then
                Miktar_Azalt()
            Else


                ' The separators, line breaks and "ADET" are stripped to test whether the rest is
                ' numeric. Example: "123ş456" becomes "123456", which counts as numeric.
                Dim bNumeric As String = enterdanAranan.Replace("Ş", "").Replace("ş", "").Replace(";", "").Replace(vbCrLf, "").Replace("ADET", "")
                Dim sayisalMi As Boolean = IsNumeric(bNumeric)

                ' Separators are tried in this order: lowercase ş, uppercase Ş, ";", then CRLF. If
                ' the first piece is not numeric, control jumps to devam and the whole text is
                ' searched as one term.
                If sayisalMi AndAlso enterdanAranan.Contains("ş") Then
                    Dim dizi As String() = Split(enterdanAranan, "ş")
                    If Not IsNumeric(dizi(0)) Then GoTo devam
                    _bulDanGeldi = True
                    Try
                        For i As Integer = 0 To dizi.Length - 1
                            Dim barkod As String = dizi(i).ToString.Trim
                            If Not String.IsNullOrWhiteSpace(barkod) Then
                                BarkoddanAra(barkod, False, 0D, 0D, False, False, "")
                            End If
                        Next
                    Finally
                        _bulDanGeldi = False
                    End Try
                    XIkinciEkranaTumUrunleriEkle()
                ElseIf sayisalMi AndAlso enterdanAranan.Contains("Ş") Then
                    Dim dizi() As String = Split(enterdanAranan, "Ş")
                    If Not IsNumeric(dizi(0)) Then GoTo devam
                    _bulDanGeldi = True
                    Try
                        For i As Integer = 0 To dizi.Length - 1
                            Dim barkod As String = dizi(i).ToString.Trim
                            If Not String.IsNullOrWhiteSpace(barkod) Then
                                BarkoddanAra(barkod, False, 0D, 0D, False, False, "")
                            End If
                        Next
                    Finally
                        _bulDanGeldi = False
                    End Try
                    XIkinciEkranaTumUrunleriEkle()
                ElseIf sayisalMi AndAlso enterdanAranan.Contains(";") Then
                    Dim Dizi() As String = Split(enterdanAranan, ";")
                    ' In ";" lists each piece may start with a quantity written as "nADET".
                    ' Example: "2ADET111;333" sets ADET to 2 and looks up 111, then looks up 333
                    ' with ADET as it stands. A zero or non-numeric quantity becomes 1.
                    If Not IsNumeric(Dizi(0).Replace("ADET", "")) Then GoTo devam
                    _bulDanGeldi = True
                    Try
                        For i As Integer = 0 To Dizi.Length - 1
                            Dim barkod As String = Dizi(i).ToString.Trim
                            If barkod.Contains("ADET") Then
                                Dim dizi1() As String = Split(barkod, "ADET")
                                ADET.Text = dizi1(0)
                                barkod = dizi1(1).Trim
                                If Conv.CDec_(ADET.Text, 0) = 0 Then
                                    ADET.Text = "1"
                                End If
                            End If
                            If barkod.ExNotEmpty Then BarkoddanAra(barkod, False, 0D, 0D, False, False, "")
                        Next
                    Finally
                        _bulDanGeldi = False
                    End Try
                    XIkinciEkranaTumUrunleriEkle()
                ElseIf bNumeric.Length > 25 AndAlso sayisalMi AndAlso enterdanAranan.Contains(vbCrLf) Then
                    Dim Dizi() As String = Split(enterdanAranan, vbCrLf)
                    If Not IsNumeric(Dizi(0)) Then GoTo devam
                    _bulDanGeldi = True
                    Try
                        For i As Integer = 0 To Dizi.Length - 1
                            Dim barkod As String = Dizi(i).ToString.Trim
                            If barkod.ExNotEmpty Then
                                BarkoddanAra(barkod, False, 0D, 0D, False, False, "")
                            End If
                        Next
                    Finally
                        _bulDanGeldi = False
                    End Try
                    XIkinciEkranaTumUrunleriEkle()
                ElseIf PosAutocomplateYok Then
                    BarkoddanAra(enterdanAranan, False, 0D, 0D, False, False, "")
                ElseIf enterdanAranan.Length = 13 AndAlso BarkodChecksumEan13(enterdanAranan) Then
                    BarkoddanAra(enterdanAranan, False, 0D, 0D, False, False, "")
                ElseIf IsNumeric(enterdanAranan) AndAlso Not StokAutocomplateCollection.Contains(enterdanAranan) Then
                    BarkoddanAra(enterdanAranan, False, 0D, 0D, False, False, "")
                Else
devam:
                    ' A text found in the autocomplete list is mapped by its index to the
                    ' StokHastable entry, which needs Yetki.UrunArama. Unknown text is searched as
                    ' typed. A known name without that permission does nothing.
                    If Yetki.UrunArama AndAlso Not String.IsNullOrWhiteSpace(enterdanAranan) AndAlso
                            StokAutocomplateCollection.Contains(enterdanAranan) Then
                        BarkoddanAra(StokHastable(StokAutocomplateCollection.IndexOf(enterdanAranan)).ToString, False, 0D, 0D, False, False, "")
                    ElseIf Not String.IsNullOrWhiteSpace(enterdanAranan) AndAlso Not StokAutocomplateCollection.Contains(enterdanAranan) Then
                        BarkoddanAra(enterdanAranan, False, 0D, 0D, False, False, "")

                    End If
                End If
            End If
        Finally
            _downTusuIleKimSecilmis = -1
            Aranan.Focus()
        End Try
    End Sub

    ''' <summary>
    ''' Enter queues the text and clears the box before Ara runs, so the next scan can start at
    ''' once.
    ''' </summary>
    Private Sub Aranan_KeyDown(sender As Object, e As KeyEventArgs) Handles Aranan.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            _enterdanAranacaklar.Enqueue(Aranan.Text)
            Aranan.Text = String.Empty
            Ara()

        ElseIf e.KeyCode = Keys.Multiply Or e.KeyCode = Keys.Oem8 Then

            Dim adetText As String = "0"
            If IsNumeric(Aranan.Text.Replace(",", ".")) Then adetText = BastakiSayilariVer(Aranan.Text.Trim)
            Dim adetDegeri As Decimal = CDec_(adetText, 0)
            If adetDegeri > 0 Then
                e.Handled = True
                ADET.SetText = adetText
            Else
                If Yetki.UrunArama Then
                    If Aranan.Text.Length < 27 Then
                        e.Handled = True
                        Using StokAra As New StokAramafrm
                            StokAra.Aranan = Aranan.Text.Trim
                            StokAra.ShowDialog()
                            If StokAra.Barkod.Count > 0 Then
                                For Each Barkod As String In StokAra.Barkod
                                    BarkoddanAra(Barkod.Trim, False, 0D, 0D, False, True, "")
                                Next
                            End If
                        End Using
                    End If
                End If
            End If
            If e.Handled Then
                Aranan.Text = String.Empty
                Aranan.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps the leading digits, turns each comma or dot into ".", stops at the first other
    ''' character and trims trailing dots. Examples: "12,5x" gives "12.5", "3." gives "3", and "abc"
    ''' gives an empty string.
    ''' </summary>
    Private Function BastakiSayilariVer(gelen As String) As String
        Dim strNew As String = String.Empty
        Dim yeni As String = gelen.ToString()
        For Each countChar As Char In yeni
            Dim c As String = countChar
            If IsNumeric(c) Then
                strNew = strNew & countChar
            Else
                If c = "," OrElse c = "." Then
                    strNew += "."
                Else
                    Exit For
                End If
            End If
        Next
        Return strNew.TrimEnd("."c)
    End Function

End Class
