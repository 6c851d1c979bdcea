' Handles the POS screen's masa assignment and several keypad and search actions.
' MasaSecimTusunaBasildi takes a masa from MasalarFrm, or hands a given MasaInfo to
' MasaIddenMasaBul. Both paths end in one of three outcomes: MasayiSec sets the current masa, Bul
' loads the receipt already open on that masa, or FisIceriginiAl merges it after confirmation.
' They then save a move note, call Kaydet and refresh totals with AltToplamAlGoster. The shared
' state is _masa, Me.Id and MasaSecBtn.Text, whose text drives the button colour. Search input is
' queued by Aranan_KeyDown into _enterdanAranacaklar, and Ara dequeues one entry and routes it by
' suffix or separator to the quantity, discount or BarkoddanAra calls.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports System.Linq.Expressions
Imports System.Threading
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Net.Http
Imports P_POS.Uretim
Imports System.Drawing.Printing
Imports System.Text
Imports Yazarkasa
Imports System.Math
Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraPrinting
Imports Extensions

Partial Public Class Pos_ekrani
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Guards run in a fixed order: connection, restaurant mode, masa open elsewhere, then document
    ''' lock. Each one exits before anything changes. The Finally block still calls
    ''' KisiSayisiSorMasaDegitsi on every exit, including these early ones.
    ''' </summary>
    Private Sub MasaSecimTusunaBasildi(Optional barkodAradanGelenMasa As MasaInfo = Nothing)
        ' kapandi is passed to DblLocal.GetLong and checked straight after the query; True aborts
        ' the selection.
        Dim kapandi As Boolean
        Try
            If KontrolDatabaseBaglantisi() = False Then
                Exit Sub
            End If
            If Sabitler.IsRestorant = False Then
                Exit Sub
            End If

            If MasaBaskasindaAcik() Then
                Exit Sub
            End If

            If KontrolBelgeIslemeKapadi(False) Then
                Exit Sub
            End If
            SecimiKaldir()
            Dim masaTasimaYetkisi = False
            ' Permission is asked only when a masa is set, the receipt has an Id and the panel has
            ' rows. A new, unsaved or empty receipt can change masa without it.
            If _masa.GetId = 0 Then
                masaTasimaYetkisi = True
            ElseIf Id = 0 Then
                masaTasimaYetkisi = True
            ElseIf urunlerPanel.Controls.Count = 0 Then
                masaTasimaYetkisi = True
            Else
                masaTasimaYetkisi = KontrolEkSifreIleYetkisiVarmi("MASA_TASIMA",
                                                                  False,
                                                                  Sabitler.Yetki.MasaTasima,
                                                                  _masa.ToString)
            End If

            If masaTasimaYetkisi = False Then
                Exit Sub
            End If
            Dim masaEskiText As String = String.Empty
            ' With no masa passed in, the user picks from MasalarFrm. Otherwise the MasaInfo path
            ' in MasaIddenMasaBul is used.
            If IsNothing(barkodAradanGelenMasa) Then
                Dim masa As masaBtn = Nothing
                ' If MasalarFrm is already open, a separate new instance is shown and disposed by
                ' Using. Otherwise the default instance is reset and shown.
                If Sabitler.IsOpenedForm(MasalarFrm.Name) Then
                    Using f As New MasalarFrm
                        f.MasaSecilen = Nothing
                        f.FormaNerdenGeldi = MasalarFrm.FormNerdengeldi.SATIS_EKRANINDAN_GELDI
                        f.ShowDialog()
                        If IsNothing(f.MasaSecilen) = False Then
                            ' The selection is cloned into a local masaBtn, which is the only
                            ' value used after the dialog closes.
                            masa = New masaBtn
                            f.MasaSecilen.Clone(masa)
                        End If
                    End Using
                Else
                    MasalarFrm.MasaSecilen = Nothing
                    MasalarFrm.FormaNerdenGeldi = MasalarFrm.FormNerdengeldi.SATIS_EKRANINDAN_GELDI
                    MasalarFrm.ShowDialog()
                    If IsNothing(MasalarFrm.MasaSecilen) = False Then
                        masa = New masaBtn
                        MasalarFrm.MasaSecilen.Clone(masa)
                    End If
                End If
                ' A cancelled dialog leaves masa as Nothing, and nothing is changed or saved.
                If IsNothing(masa) Then
                    Exit Sub
                End If
                ' Re-selecting the current masa, or an entry with Id 0, falls through to the
                ' BOSALT check. So it does nothing unless the entry's Ad is BOSALT.
                If masa.GetId > 0 AndAlso
                    _masa.GetId() <> masa.GetId() Then

                    Dim geciciId As Long
                    ' A nonzero geciciId from this procedure is treated below as a receipt to load
                    ' with Bul or merge with FisIceriginiAl. Zero means the masa is simply
                    ' assigned.
                    geciciId = Sabitler.DblLocal.GetLong("EXEC POS_MASA_ACIK_MASA_IDSINI_VER @MASA=" & masa.GetId,
                                                         kapandi)
                    If kapandi Then
                        Exit Sub
                    End If
                    ' For a saved receipt moving onto a masa that already returns an Id, the
                    ' optional open-masa check can block the move.
                    If Me.Id > 0 AndAlso geciciId > 0 Then

                        If Sabitler.MasaTasimadaAcikMasaKontrolu AndAlso
                            Sabitler.KontrolMasaAcikVeDolu(masa.GetId, masa.ToString, "") Then
                            Exit Sub
                        End If
                    End If
                    ' For a saved receipt, the printed-state check on the target Id can also stop
                    ' the move. It runs even when geciciId is 0.
                    If Me.Id > 0 AndAlso KontrolAdisyonYazdirildiMiMasalardanSecilen(geciciId) Then
                        Exit Sub
                    End If
                    ' Every outcome of this branch marks the receipt as a masa order with
                    ' PosSiparisTipi 2.
                    Me.PosSiparisTipi = 2
                    If Me.Id = 0 Then ''''aktarma yok
                        ' With no saved receipt there is nothing to move. A nonzero geciciId loads
                        ' that receipt through Bul, after any shown masa is first cleared with an
                        ' empty masaBtn.
                        If geciciId Then
                            If _masa.GetId > 0 Then
                                MasayiSec(New masaBtn)
                            End If

                            Bul(geciciId)

                            ' When the loaded receipt ends up on the chosen masa, the dialog's
                            ' copy is cloned over _masa.
                            If _masa.GetId = masa.GetId Then
                                masa.Clone(_masa)
                            End If
                        Else
                            MasayiSec(masa)
                        End If
                    Else
                        ' The old button text is captured before MasayiSec overwrites it. It feeds
                        ' both the confirmation title and the move note.
                        masaEskiText = MasaSecBtn.Text
                        If geciciId Then
                            ' With no masa text, the customer button text is used as the source
                            ' label instead.
                            If String.IsNullOrWhiteSpace(masaEskiText) Then
                                masaEskiText = CariSecBtn.Text
                            End If
                            ' Example: moving from masa 5 to masa 12 gives the title "(12) < (5)".
                            ' With no source text it is just "(12)".
                            Dim masaBasligi As String = "(" & masa.ToString & ")"
                            If String.IsNullOrWhiteSpace(masaEskiText) = False Then
                                masaBasligi += " < (" & masaEskiText & ")"
                            End If
                            ' Merging happens only on EVET, and FisIceriginiAl(geciciId) must
                            ' return True before the masa is switched and the MASA_BIRLESTIRME
                            ' action is logged with the receipt and masa Ids.
                            If Sabitler.SorSoru("DOLUMASA",
                                                masaBasligi, "", False, True, True, "EVET", "HAYIR", 0) Then

                                If FisIceriginiAl(geciciId) Then
                                    MasayiSec(masa)
                                    Sabitler.KaydetPosYetkiIslemleri(Id, GetMasaId(), False, "MASA_BIRLESTIRME", Sabitler.Kullanici, masaBasligi, "")
                                Else
                                    ' On failure the masa stays unchanged. When the open-masa
                                    ' setting is on, KontrolMasaAcikVeDolu is called again for the
                                    ' target and its result is not used.
                                    If Sabitler.MasaTasimadaAcikMasaKontrolu Then
                                        Sabitler.KontrolMasaAcikVeDolu(masa.GetId, masa.ToString, "")
                                    End If
                                    Exit Sub
                                End If
                            Else
                                Exit Sub
                            End If
                        Else
                            MasayiSec(masa)
                        End If
                    End If
                    ' InStr returning 0 means the old masa text is not in the document note yet.
                    ' The move note is saved only then, so repeated moves do not add the same text
                    ' twice.
                    If String.IsNullOrWhiteSpace(masaEskiText) = False AndAlso
                    InStr(LabelBelgeNotu.Text,
                          masaEskiText) = 0 Then
                        ''not burada olacak

                        Call New Notlar().NewSave(Id, " (" & masaEskiText & ")",
                                                Notlar.Tip.MASA_TASIMA)
                        BelgeNotuGuncelle()
                    End If
                    ' Kaydet runs after the masa and note are settled, then AltToplamAlGoster
                    ' refreshes the totals.
                    Kaydet(0, Nothing, "MasaSecimi", Nothing)
                    AltToplamAlGoster(True, True, 1, True)
                ElseIf masa.Ad = "BOSALT" Then
                    masaEskiText = MasaSecBtn.Text
                    MasayiSec(Nothing)
                    If String.IsNullOrWhiteSpace(masaEskiText) = False AndAlso
                    InStr(LabelBelgeNotu.Text,
                          masaEskiText) = 0 Then
                        Call New Notlar().NewSave(Id, " (" & masaEskiText & ")",
                                                Notlar.Tip.MASA_TASIMA)
                        BelgeNotuGuncelle()
                    End If
                    GarsoniyeBosalt()
                    Kaydet(0, Nothing, "Masa seçimi BOSALT", Nothing)
                    AltToplamAlGoster(True, False, 1, True)
                End If
            Else
                ' masaEskiText is ByRef in MasaIddenMasaBul, so the old text is filled there.
                MasaIddenMasaBul(barkodAradanGelenMasa, masaEskiText)
            End If
        Finally
            ' This runs on every exit path, but KisiSayisiSorMasaDegitsi only asks when a masa is
            ' now set.
            KisiSayisiSorMasaDegitsi()
        End Try
    End Sub
    Private Function MasaBaskasindaAcik() As Boolean
        ' AndAlso stops at the first False, so the database check runs only when the setting is
        ' on, Id is nonzero and a masa with a positive Id is set.
        Return Sabitler.MasaTasimadaAcikMasaKontrolu AndAlso
              Id AndAlso
            IsNothing(_masa) = False AndAlso
            _masa.GetId() > 0 AndAlso
            Sabitler.KontrolMasaAcikVeDolu(_masa.GetId, _masa.ToString, "")

    End Function
    ''' <summary>
    ''' Mirrors the dialog branch for a masa given as MasaInfo, with three differences: the open
    ''' receipt is found by a direct query, an unsaved receipt loads it by setting Me.Id and calling
    ''' Bul(0), and no merge is logged.
    ''' </summary>
    Private Sub MasaIddenMasaBul(masaBilgileri As MasaInfo, ByRef masaEskiText As String)
        Dim masa As New masaBtn
        masa.MasaBilgileriniAl(masaBilgileri)
        If IsNothing(masa) Then
            Exit Sub
        End If
        ' An invalid Id, or the masa already shown, returns without saving anything.
        If masa.GetId <= 0 Then
            Exit Sub
        End If
        If _masa.GetId() = masa.GetId() Then
            Exit Sub
        End If

        Dim kapat As Boolean
        ' Looks up the receipt with KAPANDI=0 on this masa. GetLong's result, 0 when none is
        ' found, decides between loading, merging and plain assignment.
        Dim gecicifisId As Long = Sabitler.DblLocal.GetLong("SELECT ID FROM POS_GECICI  WHERE  KAPANDI=0  AND MASA=" & masa.GetId, kapat)
        If kapat Then
            Exit Sub
        End If
        ' The open-masa and printed-state checks apply only to a saved receipt. A new receipt can
        ' always take the masa or load its receipt.
        If Me.Id > 0 Then
            If gecicifisId > 0 AndAlso
                Sabitler.MasaTasimadaAcikMasaKontrolu AndAlso
                Sabitler.KontrolMasaAcikVeDolu(masa.GetId, masa.ToString, "") Then
                Exit Sub
            End If
            If KontrolAdisyonYazdirildiMiMasalardanSecilen(gecicifisId) = True Then
                Exit Sub
            End If
        End If
        Me.PosSiparisTipi = 2
        If Me.Id = 0 Then

            If gecicifisId Then
                ' Bul(0) relies on Me.Id being set first, whereas the dialog path passes the Id to
                ' Bul directly.
                Me.Id = gecicifisId
                Bul(0)
            Else
                MasayiSec(masa)
            End If
        Else
            ' Because masaEskiText is ByRef, the caller's variable also receives the old button
            ' text.
            masaEskiText = MasaSecBtn.Text
            If gecicifisId Then
                Dim masaBasligi As String = "(" & masa.ToString & ")"
                If String.IsNullOrWhiteSpace(masaEskiText) = False Then
                    masaBasligi += " < (" & masaEskiText & ")"
                End If
                If Sabitler.SorSoru("DOLUMASA",
                                    masaBasligi, "", False, True, True, "EVET", "HAYIR", 0) Then

                    ' A failed FisIceriginiAl or a HAYIR answer exits before any note or save.
                    If FisIceriginiAl(gecicifisId) Then
                        MasayiSec(masa)
                    Else
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            Else
                MasayiSec(masa)
            End If
        End If
        ' Same duplicate-guard as the dialog path: the note is saved only if the document note
        ' does not already contain the old masa text.
        If String.IsNullOrWhiteSpace(masaEskiText) = False AndAlso
            InStr(LabelBelgeNotu.Text,
                  masaEskiText) = 0 Then
            ''not burada olacak
            Call New Notlar().NewSave(Id, " (" & masaEskiText & ")",
                                    Notlar.Tip.MASA_TASIMA)
            BelgeNotuGuncelle()
        End If
        Kaydet(0, Nothing, "Masa secimi dışardan", Nothing)
        AltToplamAlGoster(True, True, 1, True)
    End Sub
    ''' <summary>
    ''' With no masa given, _masa becomes an empty masaBtn rather than Nothing, so later unguarded
    ''' _masa.GetId calls have an object. KaydetPosAcik(False) runs in both cases.
    ''' </summary>
    Private Sub YeniMasa(masalardanSecilenMasa As masaBtn)
        If IsNothing(masalardanSecilenMasa) = False Then
            MasayiSec(masalardanSecilenMasa)
        Else
            _masa = New masaBtn
            MasaSecBtn.ImageAlign = ContentAlignment.MiddleCenter
            MasaSecBtn.Text = String.Empty
        End If
        KaydetPosAcik(False)
    End Sub
    Private Sub MasayiSec(masaSecilen As masaBtn)
        ' _masa is always replaced first, so passing Nothing or a masa with Id 0 leaves an empty
        ' masa and clears the button.
        _masa = New masaBtn
        If IsNothing(masaSecilen) = False AndAlso
              masaSecilen.GetId > 0 Then
            masaSecilen.Clone(_masa)
            MasaSecBtn.ImageAlign = ContentAlignment.MiddleLeft
            ' When the cloned masa has no text, its name is fetched from the database by Id.
            If _masa.ToString.ExNotEmpty Then
                MasaSecBtn.Text = _masa.ToString
            Else
                MasaSecBtn.Text = Sabitler.DblLocal.GetString("POS_MASA_ADI_VER @ID=" & _masa.GetId)
            End If
        Else
            MasaSecBtn.ImageAlign = ContentAlignment.MiddleCenter
            MasaSecBtn.Text = String.Empty
        End If
        KaydetPosAcik(False)
    End Sub

    Private Sub MaasaSec_TextChanged(sender As Object, e As EventArgs) Handles MasaSecBtn.TextChanged
        ' Every text change, including the clears done by MasayiSec, recolours the button and
        ' updates park availability.
        MasaYazisiDegisti()
        ParkEnable()
    End Sub
    Private Sub MasaYazisiDegisti()

        ' Empty or whitespace text means no masa and gives CornflowerBlue; any text gives
        ' DarkSlateBlue.
        If String.IsNullOrWhiteSpace(MasaSecBtn.Text) Then
            MasaSecBtn.BackColor = Color.CornflowerBlue
            Exit Sub
        End If
        MasaSecBtn.BackColor = Color.DarkSlateBlue
    End Sub
    Public Function GetMasaId() As Long
        ' Returns 0 and "" when _masa is Nothing, so callers need no null check.
        If IsNothing(_masa) Then
            Return 0
        End If
        Return _masa.GetId
    End Function
    Public Function GetMasaAd() As String
        If IsNothing(_masa) Then
            Return ""
        End If
        Return _masa.ToString
    End Function
    Private Sub PaketServis_Click(sender As Object, e As EventArgs) Handles PAKET_SERVIS_SEC.Click
        ' Package service is refused while the panel has rows, so a receipt in progress is never
        ' replaced.
        If urunlerPanel.Controls.Count > 0 Then
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "ONCE_EKRANDAKI_ISLEMI_TAMAMLAMALISINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            Exit Sub
        End If
        Using f As New PaketServisFrm

            ' SAYICI is paused only if it was running, and is restored to that state after the
            ' dialog.
            Dim deger As Boolean = SAYICI.Enabled
            If deger Then
                SAYICI.Enabled = False
            End If
            f.NerdenGeldi = Me.Name
            f.ShowDialog()
            ' Outcome priority is fixed: an existing receipt Id loads it, else a customer Id
            ' selects that customer with its address Id, else a phone number opens Carifrm for a
            ' new customer.
            If f.DialogResult = Windows.Forms.DialogResult.OK Then
                If f.SecilenId > 0 Then
                    Me.Id = f.SecilenId
                    ' Clng_ converts Me.Id with 0 as fallback, so Bul(0) runs only for a positive
                    ' Id.
                    If Sabitler.Clng_(Me.Id, 0) > 0 Then
                        Bul(0)
                    End If
                ElseIf f.PaketCariId > 0 Then

                    CariSecildi(f.PaketCariId, "", f.PaketCariAdresId)
                ElseIf String.IsNullOrWhiteSpace(f.Telefon) = False Then
                    Dim cariId As Long
                    Using car As New Carifrm
                        car.telefonCepTxt.Text = f.Telefon
                        car.ShowDialog()
                        cariId = car.Id

                        ' The address from Carifrm is kept in PakettenGelenAdres and passed to
                        ' CariSecildi. PosSiparisTipi 3 is set only on this new-customer path.
                        PakettenGelenAdres = car.Bilgi.Adres
                    End Using
                    If cariId > 0 Then
                        CariSecildi(cariId, "", PakettenGelenAdres)

                        PosSiparisTipi = 3
                    Else
                        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "MUSTERI_KAYDI_YAPILMALI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                    End If
                End If
            End If
            If deger Then
                SAYICI.Enabled = True
            End If
        End Using
    End Sub

    Private Sub Adet_Click(sender As Object, e As EventArgs) Handles ADET.Click
        ' A numeric search text becomes the quantity, otherwise ADET.Add is called. The search box
        ' is cleared and refocused either way.
        If IsNumeric(Aranan.Text.Trim) Then
            ADET.SetText = Aranan.Text
        Else
            ADET.Add()
        End If
        Aranan.Text = String.Empty
        Aranan.Focus()
    End Sub

    Private Sub FIYAT_CARPANI_Click(sender As Object, e As EventArgs) Handles FIYAT_CARPANI.Click
        FiyatCarpaniYap()
    End Sub

    Private Sub FiyatCarpaniYap()
        ' With no image the button applies a price multiplier. A numeric entry sets it and
        ' anything else resets it via SetOne. With an image the button unlocks the masa instead.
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

    Private Sub MasaKilidiniAc()
        ' Kabul starts a new receipt with Yeni and Red does nothing. Any other answer needs
        ' MASA_KILIDI_ACABILIR permission before the lock is removed and _sonIptalEdilen cleared.
        Dim donus = MobilTahsilatCheck()
        Select Case donus
            Case TahsilatCevap.Kabul
                Yeni(Nothing, 0, 0, -1, "", "")
            Case TahsilatCevap.Red
            Case Else
                If KontrolEkSifreIleYetkisiVarmi("MASA_KILIDI_ACABILIR", False, Sabitler.Yetki.MasaKilidiAcabilir, "") Then
                    MobilKasalardanFisiSilAdisyonKilidiKladirildi(Me.Id)
                    AdisyonKilidiniAc()
                    _sonIptalEdilen = Nothing
                End If
        End Select
    End Sub

    Private Sub SandalyeAdlariniGuncelle(sandalye As Integer, sandalyaAd As String)
        ' Every panel control is cast to Satir, so the panel must hold only Satir rows. Rows on
        ' the given sandalye get the new name and redraw.
        For Each cont As Control In urunlerPanel.Controls
            Dim grs As Satir = cont
            If grs.Sandalye = sandalye Then
                grs.SandalyeAd = sandalyaAd
                grs.Ekran()
            End If
        Next
    End Sub

    ''' <summary>
    ''' True as soon as one selected row is on a different sandalye. This decides whether
    ''' reassigning needs a confirmation.
    ''' </summary>
    Private Function SecimSandalydenFarklimi(sandalye As Long) As Boolean

        For Each kont As Control In urunlerPanel.Controls
            Dim grs As Satir = kont
            If grs.Secilimi AndAlso
                grs.Sandalye <> sandalye Then
                Return True
            End If
        Next
        Return False
    End Function

    Private Sub Sandalye_Click(sender As Object, e As EventArgs) Handles SANDALYE_X.Click
        '3 burada ilk onceliği yazılan sandalye alacak
        Dim sandalye = Sabitler.CInt_(Aranan.Text.Trim, Sabitler.CInt_(SANDALYE_X.Text, 0))

        ' The typed number wins, then the number on SANDALYE_X, then 0. The name lookup runs
        ' before the lock check, so it happens even when editing is blocked.
        Dim sandalyaAd As String = Sabitler.DblLocal.GetString("EXEC POS_GECICI_SANDALYE_TANIMLIMI @POS_GECICI=" & Id & ",@SANDALYE=" & sandalye)
        Dim secimSayisi As Integer
        If KontrolBelgeIslemeKapadi(True) Then
            Exit Sub
        End If

        ' An unnamed sandalye above 0 opens Sandalyeadi to name it. The new name is then applied
        ' to every row already on that sandalye.
        If sandalyaAd.ExEmpty AndAlso sandalye > 0 Then
            Using Sandalyeadi
                Sandalyeadi.PosGecici = Id
                Sandalyeadi.Sandalye = sandalye
                Sandalyeadi.ShowDialog(Me)
                sandalyaAd = Sandalyeadi.AD.Text.Trim
                SandalyeAdlariniGuncelle(sandalye, sandalyaAd)
            End Using
        End If
        If sandalye > 0 Then
            SANDALYE_X.Text = sandalye.ToString
            ' With rows selected, they are moved to this sandalye, asking first only when some
            ' selected row is elsewhere. If all are already here, the selection is just cleared.
            If urunlerPanel.SeciliUrunSayisi > 0 Then

                If SecimSandalydenFarklimi(sandalye) Then
                    Using f As New SorMesajciFrm
                        f.MesajBasligi = "SANDALYE_DEGISIKLIGI"
                        f.MesajMetni = "SECILI_URUNLERIN_SANDALYELERINI_DEGISTIRME"
                        f.ShowDialog()
                        If f.DialogResult = Windows.Forms.DialogResult.OK Then
                            For Each kont As Control In urunlerPanel.Controls
                                Dim grs As Satir = kont
                                If grs.Secilimi Then
                                    grs.Sandalye = sandalye
                                    grs.SandalyeAd = sandalyaAd
                                    grs.Secilimi = False
                                    ' Each moved row is deselected, then Degisti(False) is called
                                    ' on it.
                                    grs.Degisti(False)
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
                ' With nothing selected, a press toggles selection of the unpaid rows on this
                ' sandalye and deselects all others. Example: three unselected rows on sandalye 2
                ' become selected and secimSayisi is 3. A second press unselects them and the
                ' count is 0.
                For Each kont As Control In urunlerPanel.Controls
                    Dim grs As Satir = kont
                    If grs.Sandalye = sandalye AndAlso
                            grs.TahsilEdildi = False Then
                        grs.Secilimi = Not grs.Secilimi
                        If grs.Secilimi Then
                            secimSayisi += 1
                        End If
                    Else
                        grs.Secilimi = False
                    End If
                Next
            End If
        Else
            SecimiKaldir()
        End If
        Aranan.Text = String.Empty
        ' secimSayisi stays 0 in every branch except the toggle, so the panel's selected count is
        ' reset after moves and clears.
        urunlerPanel.SeciliUrunSayisi = secimSayisi
        ADET.Focus()
    End Sub

    Private Sub KISI_SAYISI_TextChanged(sender As Object, e As EventArgs) Handles KISI_SAYISI.TextChanged
        ' Non-numeric text counts as 0. Zero or one person shows kisiSayisiCB and more than one
        ' shows kisiSayisiC.
        Dim sayi = Sabitler.CInt_(KISI_SAYISI.Text, 0)
        If sayi <= 1 Then
            KISI_SAYISI.Image = My.Resources.kisiSayisiCB
        Else
            KISI_SAYISI.Image = My.Resources.kisiSayisiC
        End If
    End Sub

    ''' <summary>
    ''' Handles one queued entry per call. Suffixes are tested in order, so "++" is matched before
    ''' "+", and "%-" or "-%" before "-". Example: "5%-" goes to Indirim_uygula and "3+" to
    ''' MiktariDuzelt.
    ''' </summary>
    Public Sub Ara()
        Try
            ' An empty queue or an empty entry only plays SesVer("").
            If _enterdanAranacaklar.Count = 0 Then
                SesVerEnt.GetInstance.SesVer("")
                Exit Sub
            End If
            Dim aranacakEnts As String = _enterdanAranacaklar.Dequeue

            If aranacakEnts.ExEmpty Then
                SesVerEnt.GetInstance.SesVer("")
                Exit Sub
            End If

            If aranacakEnts.EndsWith("++") Then
                Miktar_Arttir()
            ElseIf aranacakEnts.EndsWith("%-") OrElse
                    aranacakEnts.EndsWith("-%") Then
                Indirim_uygula(True, aranacakEnts)
            ElseIf aranacakEnts.EndsWith("+") Then
                MiktariDuzelt(aranacakEnts)
            ElseIf aranacakEnts.EndsWith("-") Then
                Miktar_Azalt()
            Else
                ' simdikisi strips the separators and ADET to test whether the entry is digits
                ' only. Example: "111ş222" becomes "111222", which is numeric, so the entry is
                ' split on ş and each part searched.
                Dim simdikisi As String = aranacakEnts.Replace("Ş", "").Replace("ş", "").Replace(";", "").Replace(vbNewLine, "").Replace("ADET", "")
                Dim sayi As Boolean = IsNumeric(simdikisi)
                If (sayi AndAlso aranacakEnts.Contains("ş")) Then
                    Dim arana() As String = Split(aranacakEnts, "ş")
                    If IsNumeric(arana(0)) Then
                        ' _bulDanGeldi is raised for the batch and lowered after it.
                        ' XIkinciEkranaTumUrunleriEkle then runs once for the whole list.
                        _bulDanGeldi = True
                        For index As Integer = 0 To arana.Length - 1
                            Dim barkodd As String = arana(index).ToString.Trim

                            If String.IsNullOrWhiteSpace(barkodd) = False Then
                                BarkoddanAra(barkodd, False, 0D, 0D, False, False, "")
                            End If
                        Next
                        _bulDanGeldi = False
                        XIkinciEkranaTumUrunleriEkle()
                        Exit Sub
                    End If

                ElseIf (sayi AndAlso aranacakEnts.Contains("Ş")) Then
                    Dim arana() As String = Split(aranacakEnts, "Ş")
                    If IsNumeric(arana(0)) Then
                        _bulDanGeldi = True
                        For index As Integer = 0 To arana.Length - 1
                            Dim barkodd As String = arana(index).ToString.Trim

                            If String.IsNullOrWhiteSpace(barkodd) = False Then
                                BarkoddanAra(barkodd, False, 0D, 0D, False, False, "")
                            End If
                        Next
                        _bulDanGeldi = False
                        XIkinciEkranaTumUrunleriEkle()
                        Exit Sub
                    End If
                ElseIf (sayi AndAlso aranacakEnts.Contains(";")) Then
                    ' Semicolon lists may carry a count per item as countADETbarcode. Example:
                    ' "3ADET123;456" sets ADET to 3 before searching 123, and a count of 0 becomes
                    ' 1.
                    Dim arana() As String = Split(aranacakEnts, ";")
                    If IsNumeric(arana(0).Replace("ADET", "")) Then
                        _bulDanGeldi = True
                        For index As Integer = 0 To arana.Length - 1
                            Dim barkodd As String = arana(index).ToString.Trim

                            If barkodd.Contains("ADET") Then
                                Dim xadetEnt As String() = Split(barkodd, "ADET")
                                ADET.Text = xadetEnt(0)
                                barkodd = xadetEnt(1).Trim
                                If Sabitler.Conv.CDec_(ADET.Text, 0) = 0 Then
                                    ADET.Text = "1"
                                End If
                            End If
                            If barkodd.ExNotEmpty Then
                                BarkoddanAra(barkodd, False, 0D, 0D, False, False, "")
                            End If
                        Next
                        _bulDanGeldi = False
                        XIkinciEkranaTumUrunleriEkle()
                        Exit Sub
                    End If
                ElseIf simdikisi.Length > 25 AndAlso sayi AndAlso aranacakEnts.Contains(vbNewLine) Then
                    Dim arana() As String = Split(aranacakEnts, vbNewLine)
                    ' If the first part is not numeric, none of the split branches exit, and
                    ' control falls to the autocomplete lookup below.
                    If IsNumeric(arana(0)) Then
                        _bulDanGeldi = True
                        For index As Integer = 0 To arana.Length - 1
                            Dim barkodd As String = arana(index).ToString.Trim

                            If barkodd.ExNotEmpty Then
                                BarkoddanAra(barkodd, False, 0D, 0D, False, False, "")
                            End If
                        Next
                        _bulDanGeldi = False
                        XIkinciEkranaTumUrunleriEkle()
                        Exit Sub
                    End If


                Else
                    ' A single entry goes straight to BarkoddanAra in three cases: autocomplete is
                    ' off, it is 13 characters passing the EAN-13 check, or it is numeric and not
                    ' an autocomplete item.
                    If Sabitler.PosAutocomplateYok Then
                        BarkoddanAra(aranacakEnts, False, 0D, 0D, False, False, "")
                        Exit Sub
                    ElseIf aranacakEnts.Length = 13 AndAlso Sabitler.BarkodChecksumEan13(aranacakEnts) Then
                        BarkoddanAra(aranacakEnts, False, 0D, 0D, False, False, "")
                        Exit Sub
                    ElseIf IsNumeric(aranacakEnts) Then
                        If Sabitler.StokAutocomplateCollection.Contains(aranacakEnts) = False Then
                            BarkoddanAra(aranacakEnts, False, 0D, 0D, False, False, "")
                            Exit Sub
                        End If
                    End If
                End If
                ' An exact autocomplete item is replaced by the StokHastable entry at the same
                ' index, but only with UrunArama permission. Any other non-empty text is searched
                ' as typed, and without permission an autocomplete item is not searched at all.
                If Sabitler.Yetki.UrunArama AndAlso
                    String.IsNullOrWhiteSpace(aranacakEnts) = False AndAlso
                    Sabitler.StokAutocomplateCollection.Contains(aranacakEnts) Then


                    BarkoddanAra(Sabitler.StokHastable(Sabitler.StokAutocomplateCollection.IndexOf(aranacakEnts)).ToString, False, 0D, 0D, False, False, "")
                ElseIf String.IsNullOrWhiteSpace(aranacakEnts) = False AndAlso
                    Sabitler.StokAutocomplateCollection.Contains(aranacakEnts) = False Then
                    BarkoddanAra(aranacakEnts, False, 0D, 0D, False, False, "")
                End If
            End If
        Finally
            ' Always resets the down-key selection index to -1 and returns focus to the search
            ' box.
            _downTusuIleKimSecilmis = -1
            Aranan.Focus()


        End Try
    End Sub

    Private Sub Aranan_KeyDown(sender As Object, e As KeyEventArgs) Handles Aranan.KeyDown
        ' Enter queues the text and clears the box before Ara runs. SuppressKeyPress keeps the key
        ' out of the box.
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            _enterdanAranacaklar.Enqueue(Aranan.Text)
            Aranan.Text = String.Empty
            Ara()
            Exit Sub
        End If

        ' A positive leading number from BastakiSayilariVer sets the quantity. Otherwise, with
        ' UrunArama permission and text under 27 characters, StokAramafrm opens and each barcode
        ' it returns is searched.
        If e.KeyCode = Keys.Multiply Or e.KeyCode = Keys.Oem8 Then
            Dim yazim As String = "0"
            If IsNumeric(Aranan.Text.Replace(",", ".")) Then
                yazim = BastakiSayilariVer(Aranan.Text.Trim)
            End If
            If Sabitler.CDec_(yazim, 0D) > 0 Then
                e.Handled = True
                ADET.SetText = yazim
            Else
                If Sabitler.Yetki.UrunArama AndAlso Aranan.Text.Length < 27 Then
                    e.Handled = True
                    Using Stoklar As New StokAramafrm()
                        Stoklar.Aranan = Aranan.Text.Trim
                        Stoklar.ShowDialog()
                        If Stoklar.Barkod.Count > 0 Then
                            For Each kayit In Stoklar.Barkod
                                Dim bark As String = CStr(kayit)
                                BarkoddanAra(bark.Trim, False, 0D, 0D, False, True, "")
                            Next
                        End If
                    End Using
                End If
            End If
            ' The box is cleared only when the key was consumed by one of the branches above.
            If e.Handled Then
                Aranan.Text = String.Empty
                Aranan.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Collects leading digits, turns each comma or dot into a dot, and stops at the first other
    ''' character. Trailing dots are then dropped, so "12,x" builds "12." and returns "12", and
    ''' "abc" returns "".
    ''' </summary>
    Private Function BastakiSayilariVer(gelen As String) As String
        Dim yazilan As String = String.Empty
        Dim gelecek As String = gelen.ToString
        For index As Integer = 0 To gelecek.Length - 1
            Dim ss As String = gelecek(index)
            If IsNumeric(ss) Then
                yazilan &= ss
            ElseIf ss = "," OrElse
                ss = "." Then
                yazilan &= "."
            Else
                Exit For
            End If
        Next
        Return yazilan.TrimEnd("."c)
    End Function

    ' joined from Pos_ekrani.17.2.vb (left-out copy)
    Private Sub KisiSayisiSorMasaDegitsi()
        ' Asks for the person count only with a masa set, restaurant mode on and the mandatory
        ' setting on. And evaluates both settings without short-circuiting.
        If _masa.GetId > 0 AndAlso (Sabitler.IsRestorant And Sabitler.PosKisisayisiZorunlu) Then
            KisiSayisiSor()
        End If
    End Sub

End Class
