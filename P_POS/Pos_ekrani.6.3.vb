' Handles order entry on the point-of-sale screen. It merges another open bill's rows into this
' bill, picks delivery orders, sets the quantity and price multiplier, assigns rows to seats, and
' interprets what is typed or scanned into Aranan. On Enter, the suffix or separators in Aranan
' decide between a quantity edit, a discount, a multi-barcode basket and a single lookup, and the
' lookups all go through BarkoddanAra. Rows are Satir controls in urunlerPanel, and the seat
' handlers walk those controls and write the selected count back to urunlerPanel.SeciliUrunSayisi.
' The SAYICI timer is paused while the delivery dialog is open and then returned to its earlier
' state.
Partial Public Class Pos_ekrani
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Copies bill yeniPosGecici into this bill (Id) through the stored procedure. A Satir is added
	''' only for returned rows whose POS_GECICI equals Id. Returns True only if at least one row was
	''' added. An id of 0 or a Nothing table returns False without touching the panel. The merged id
	''' is appended to _birlestirilenMasalar even when no row matches, so merging the same bill
	''' twice records it twice.
	''' </summary>
	Private Function FisIceriginiAl(ByVal yeniPosGecici As Long) As Boolean
		If yeniPosGecici = 0 Then
			Return False
		End If
		Using Tablo As DataTable = Sabitler.DblLocal.GetDataTable("EXEC POS_GECICI_DETAY_VER_MASA_TASIMA @POS_GECICI=" & yeniPosGecici & ",@YENI_POS_GECICI=" & Id)
			If Not IsNothing(Tablo) Then
				' The merge list is created on first use, so it stays Nothing until a merge
				' actually returns a table.
				If IsNothing(_birlestirilenMasalar) Then _birlestirilenMasalar = New List(Of Long)
				_birlestirilenMasalar.Add(yeniPosGecici)
				Dim EklenecekVarmi As Boolean
				For Each Dr As DataRow In Tablo.Rows
					If Sabitler.Clng_(Dr("POS_GECICI"), 0) = Id Then
						Dim Yeni As New Satir
						Yeni.DatadanOkuSatir(Dr)
						urunlerPanel.Controls.Add(Yeni)
						EklenecekVarmi = True
					End If
				Next
				' Totals are reloaded for the merged id before the labels are written. KalanLbl
				' shows the total minus what has been collected. For example, a total of 125.75
				' with 50 collected gives 75.75 before YuvarlaAlt is applied.
				Toplamlar.SetTahsilatToData(yeniPosGecici)
				ToplamLlb.Text = Sabitler.YuvarlaAlt(Toplamlar.Tutar).ToString
				KalanLbl.Text = Sabitler.YuvarlaAlt(Toplamlar.Tutar - Toplamlar.GetTahsilatTotal).ToString
				' The status line joins row count, product count and multiplier total, each after
				' its label text, separated by " / ".
				bilgi.Text = " ".ToString & Sabitler.SabitText.SatirSayisi & Toplamlar.SatirSayisi & "  /  ".ToString & Sabitler.SabitText.UrunSayisi & Toplamlar.UrunSayisi & "  /  ".ToString & Sabitler.SabitText.CarpanToplami & Toplamlar.AdetSayisi
				Return EklenecekVarmi
			End If
			Return False
		End Using
	End Function

	Private Sub MaasaSec_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MasaSecBtn.TextChanged
		' Recolouring runs before ParkEnable, so the button colour and park availability both
		' follow the new table text.
		MasaYazisiDegisti()
		ParkEnable()
	End Sub

	Private Sub MasaYazisiDegisti()
		' A blank or whitespace-only table text shows CornflowerBlue, and any other text shows
		' DarkSlateBlue.
		If MasaSecBtn.Text.Trim = "" Then
			MasaSecBtn.BackColor = Color.CornflowerBlue
		Else
			MasaSecBtn.BackColor = Color.DarkSlateBlue
		End If
	End Sub

	Public Function GetMasaId() As Long
		' Both accessors dereference _masa, so calling them before a table object is assigned
		' raises NullReferenceException.
		Return _masa.GetId
	End Function

	Public Function GetMasaAd() As String
		Return _masa.ToString
	End Function

	Private Sub PaketServis_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PAKET_SERVIS_SEC.Click
		' Kullanıcı barkod okutarak işlemlere başlarsada aşağıdaki kontrol nedeniyle işlem yapmaz.
		If urunlerPanel.Controls.Count > 0 Then
			Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Diger, "ONCE_EKRANDAKI_ISLEMI_TAMAMLAMALISINIZ", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
			Return
		End If
		' The timer state is saved and the timer disabled while the modal dialog is open.
		' Afterwards it is re-enabled only if it was running before, so a stopped timer stays
		' stopped.
		Using Paket As New PaketServisFrm
			Dim TimerDurumu As Boolean = SAYICI.Enabled
			If TimerDurumu Then SAYICI.Enabled = False

			Paket.NerdenGeldi = Name
			Paket.ShowDialog()

			' On OK the results are checked in order. An existing order id loads through Bul(0).
			' Otherwise a customer id is applied with its address. Otherwise a typed phone number
			' opens the customer form prefilled with it.
			If Paket.DialogResult = DialogResult.OK Then
				If Paket.SecilenId > 0 Then
					Id = Paket.SecilenId
					If Sabitler.Clng_(Id, 0) > 0 Then Bul(0)
				ElseIf Paket.PaketCariId > 0 Then
					CariSecildi(Paket.PaketCariId, "", Paket.PaketCariAdresId)
				ElseIf Paket.Telefon <> "" Then
					Dim YeniCariId As Long
					Using Musteri As New Carifrm
						Musteri.telefonCepTxt.Text = Paket.Telefon
						Musteri.ShowDialog()
						YeniCariId = Musteri.Id
						PakettenGelenAdres = Musteri.Bilgi.Adres
					End Using
					' Only a customer that was actually saved (Id above 0) is applied and sets the
					' order type to 3; otherwise an error message is shown.
					If YeniCariId > 0 Then
						CariSecildi(YeniCariId, "", PakettenGelenAdres)
						PosSiparisTipi = 3
					Else
						Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Hata, "MUSTERI_KAYDI_YAPILMALI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
					End If
				End If
			End If
			If TimerDurumu Then SAYICI.Enabled = True
		End Using
	End Sub

	Private Sub Adet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ADET.Click
		' Numeric search text becomes the quantity. Otherwise the quantity is incremented, or
		' reset to 1 if it isn't numeric. For example, ADET "2" with an empty search gives "3",
		' and a search of "5" gives "5".
		If IsNumeric(Aranan.Text.Trim) Then
			ADET.Text = Aranan.Text
		Else
			If IsNumeric(ADET.Text) Then
				ADET.Text = (Sabitler.Clng_(ADET.Text, 0) + 1).ToString
			Else
				ADET.Text = "1".ToString
			End If
		End If
		Aranan.Text = ""
		Aranan.Focus()
	End Sub

	Private Sub FIYAT_CARPANI_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FIYAT_CARPANI.Click
		FiyatCarpaniYap()
	End Sub

	Private Sub FiyatCarpaniYap()
		' The button's image acts as a state flag. With no image, numeric search text (or 1)
		' becomes the price multiplier. With an image, AdisyonYazildiMadiEkraniAyarla runs only
		' after the MASA_KILIDI_ACABILIR permission check passes.
		If IsNothing(FIYAT_CARPANI.Image) Then
			If IsNumeric(Aranan.Text) Then
				FiyatCarpaniText(Aranan.Text)
			Else
				FiyatCarpaniText("1")
			End If
		ElseIf KontrolEkSifreYetkisiVarmi("MASA_KILIDI_ACABILIR", False, Sabitler.Yetki.MasaKilidiAcabilir, "") Then
			AdisyonYazildiMadiEkraniAyarla()
		End If

		Aranan.Text = ""
		Aranan.Focus()
	End Sub

	Private Sub SandalyeAdlariniGuncelle(ByVal sandalye As Integer, ByVal sandalyaAd As String)
		' Every control in urunlerPanel is cast to Satir here, so the panel must hold only Satir
		' rows. Each row on the seat gets the new name and is redrawn.
		For Each Satir As Satir In urunlerPanel.Controls
			If Satir.Sandalye = sandalye Then
				Satir.SandalyeAd = sandalyaAd
				Satir.Ekran()
			End If
		Next
	End Sub

	Private Function SecimSandalydenFarklimi(ByVal sandalye As Long) As Boolean
		' Returns True at the first selected row that sits on a different seat, which decides
		' whether the move prompt appears.
		For Each Satir As Satir In urunlerPanel.Controls
			If Satir.Secilimi AndAlso Satir.Sandalye <> sandalye Then
				Return True
			End If
		Next
		Return False
	End Function

	Private Sub Sandalye_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SANDALYE_X.Click
		Dim SecilenSatirSayisi As Integer
		' Aranan wins when it converts to a number; otherwise the current SANDALYE_X value is the
		' fallback, then 0.
		Dim Sandalye As Integer = Sabitler.CInt_(Aranan.Text.Trim, Sabitler.CInt_(SANDALYE_X.Text, 0))
		Dim SandalyeAdiMetni As String = If(Sandalye > 0, Sabitler.DblLocal.GetString("EXEC POS_GECICI_SANDALYE_TANIMLIMI @POS_GECICI=" & Id & ",@SANDALYE=" & Sandalye), String.Empty)
		' The seat name is looked up before this check, but nothing is changed unless
		' KontrolBelgeIslemeKapadi(True) returns False.
		If KontrolBelgeIslemeKapadi(True) Then Exit Sub
		' An unnamed seat prompts for a name.
		If Sandalye > 0 AndAlso SandalyeAdiMetni.Trim = String.Empty Then
			' Disposing the My.Forms default instance means the next access to
			' My.Forms.SandalyeAdi builds a fresh form. The entered name is applied to existing
			' rows of that seat even if it is blank.
			Using My.Forms.SandalyeAdi
				My.Forms.SandalyeAdi.PosGecici = Id
				My.Forms.SandalyeAdi.Sandalye = Sandalye
				My.Forms.SandalyeAdi.ShowDialog(Me)
				SandalyeAdiMetni = My.Forms.SandalyeAdi.AD.Text.Trim
				SandalyeAdlariniGuncelle(Sandalye, SandalyeAdiMetni)
			End Using
		End If
		If Sandalye > 0 Then
			SANDALYE_X.Text = Sandalye.ToString
			If urunlerPanel.SeciliUrunSayisi > 0 Then
				' If a selected row is on another seat, the user is asked whether to move the
				' selection. OK moves, deselects and marks each row changed, while any other
				' answer just clears the selection. A selection already all on this seat is simply
				' cleared.
				If SecimSandalydenFarklimi(Sandalye) Then
					Using SorMesajci As New SorMesajciFrm
						SorMesajci.MesajBasligi = "SANDALYE_DEGISIKLIGI"
						SorMesajci.MesajMetni = "SECILI_URUNLERIN_SANDALYELERINI_DEGISTIRME"
						SorMesajci.ShowDialog()
						If SorMesajci.DialogResult = DialogResult.OK Then
							For Each Satir As Satir In urunlerPanel.Controls
								If Satir.Secilimi Then
									Satir.Sandalye = Sandalye
									Satir.SandalyeAd = SandalyeAdiMetni
									Satir.Secilimi = False
									Satir.Degisti()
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
				' With nothing selected, unpaid rows on this seat flip their selection and every
				' other row is deselected. For example, two unpaid unselected rows on seat 3
				' become selected with a count of 2, and pressing again deselects them with a
				' count of 0.
				For Each Satir As Satir In urunlerPanel.Controls
					If Satir.Sandalye = Sandalye AndAlso Not Satir.TahsilEdildi Then
						Satir.Secilimi = Not Satir.Secilimi
						If Satir.Secilimi Then
							SecilenSatirSayisi += 1
						End If
					Else
						Satir.Secilimi = False
					End If
				Next
			End If
		Else
			SecimiKaldir()
		End If
		Aranan.Text = String.Empty
		' The count is only accumulated in the toggle branch, so every other path writes 0.
		urunlerPanel.SeciliUrunSayisi = SecilenSatirSayisi
		ADET.Focus()
	End Sub

	Private Sub KISI_SAYISI_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles KISI_SAYISI.TextChanged
		' A value of 1 or less, including text that falls back to 0, shows kisiSayisiCB; larger
		' values show kisiSayisiC.
		If Sabitler.CInt_(KISI_SAYISI.Text, 0) <= 1 Then
			KISI_SAYISI.Image = My.Resources.kisiSayisiCB
		Else
			KISI_SAYISI.Image = My.Resources.kisiSayisiC
		End If
	End Sub

	Private Sub Aranan_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Aranan.KeyDown
		If e.KeyCode = Keys.Enter Then
			Try
				Aranan.Text = Aranan.Text.Trim

				If Aranan.Text <> "" Then
					' Suffix order matters because later tests would also match. "++" is tested
					' before "+", and "%-"/"-%" before "-", so "3++" reaches Miktar_Arttir rather
					' than Miktar_Duzelt_Sub.
					If Aranan.Text.EndsWith("++") Then
						Miktar_Arttir()
						Return
					ElseIf Aranan.Text.EndsWith("%-") OrElse Aranan.Text.EndsWith("-%") Then
						Indirim_uygula()
						Return
					ElseIf Aranan.Text.EndsWith("+") Then
						Miktar_Duzelt_Sub()
						Return
					ElseIf Aranan.Text.EndsWith("-") Then
						Miktar_Azalt()
						Return
					ElseIf IsNumeric(Aranan.Text.Replace("Ş", "").Replace("ş", "").Replace(";", "")) AndAlso InStr(Aranan.Text, "ş") > 0 Then
						Dim Sepet = Split(Aranan.Text.Trim, "ş")
						If IsNumeric(Sepet(0)) Then
							For sepetadet = 0 To Sepet.Length - 1
								Dim Urun As String = Sepet(sepetadet).ToString.Trim
								If Urun.Trim <> "" Then
									BarkoddanAra(Urun.Trim, False, 0D, 0D, False)
								End If
							Next
							Return
						End If
					ElseIf IsNumeric(Aranan.Text.Replace("Ş", "").Replace("ş", "").Replace(";", "")) AndAlso InStr(Aranan.Text, "Ş") > 0 Then
						Dim Sepet = Split(Aranan.Text.Trim, "Ş")
						If IsNumeric(Sepet(0)) Then
							For sepetadet = 0 To Sepet.Length - 1
								Dim Urun As String = Sepet(sepetadet).ToString.Trim
								If Urun.Trim <> "" Then
									BarkoddanAra(Urun.Trim, False, 0D, 0D, False)
								End If
							Next
							Return
						End If
					ElseIf IsNumeric(Aranan.Text.Replace("Ş", "").Replace("ş", "").Replace(";", "")) AndAlso InStr(Aranan.Text, ";") > 0 Then
						Dim Sepet = Split(Aranan.Text.Trim, ";")
						If IsNumeric(Sepet(0)) Then
							For sepetadet = 0 To Sepet.Length - 1
								Dim Urun As String = Sepet(sepetadet).ToString.Trim
								If Urun.Trim <> "" Then
									BarkoddanAra(Urun.Trim, False, 0D, 0D, False)
								End If
							Next
							Return
						End If
					ElseIf IsNumeric(Aranan.Text.Trim) AndAlso Not Sabitler.StokAutocomplateCollection.Contains(Aranan.Text.Trim) Then
						BarkoddanAra(Aranan.Text.Trim, False, 0D, 0D, False)
						Return
					End If

					' A listed product name, with UrunArama permission, is turned into a barcode
					' by taking its index in StokAutocomplateCollection and reading the same
					' position in StokHastable. A listed name without permission does nothing, and
					' unlisted text is looked up as typed.
					If Sabitler.Yetki.UrunArama AndAlso Aranan.Text.Trim <> "" AndAlso Sabitler.StokAutocomplateCollection.Contains(Aranan.Text.Trim) Then
						BarkoddanAra(Sabitler.StokHastable(Sabitler.StokAutocomplateCollection.IndexOf(Aranan.Text.Trim)).ToString, False, 0D, 0D, False)
					ElseIf Aranan.Text.Trim <> "" AndAlso Not Sabitler.StokAutocomplateCollection.Contains(Aranan.Text.Trim) Then
						BarkoddanAra(Aranan.Text.Trim, False, 0D, 0D, False)
					End If
				Else
					' Enter on an empty box only plays a sound.
					Sabitler.SesVer("")
				End If
			Finally
				' Runs on every Enter path, including the early Returns, so
				' _downTusuIleKimSecilmis always resets to -1 and focus returns to the search box.
				_downTusuIleKimSecilmis = -1
				Aranan.Focus()
			End Try

		ElseIf e.KeyCode = Keys.Multiply Or e.KeyCode = Keys.Oem8 Then
			e.Handled = True

			' The * key (or Oem8) sets numeric text as the quantity. Otherwise, with permission,
			' it opens the product search prefilled with the text and looks up each chosen barcode
			' in order.
			If IsNumeric(Aranan.Text.Trim) Then
				ADET.Text = Aranan.Text
			Else
				If Sabitler.Yetki.UrunArama Then
					Using StokAra As New StokAramafrm
						StokAra.Aranan = Aranan.Text.Trim
						StokAra.ShowDialog()
						If StokAra.Barkod.Count > 0 Then
							For Each Barkod As String In StokAra.Barkod
								BarkoddanAra(Barkod.Trim, False, 0D, 0D, False)
							Next
						End If
					End Using
				End If
			End If
			Aranan.Text = ""
			Aranan.Focus()
		End If
	End Sub

	Private Sub ARANAN_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Aranan.TextChanged
		If Aranan.Text.Trim <> String.Empty Then
			' Matching runs on every keystroke, so typing the entry code passes through the exit
			' code first. That step does nothing unless _duzenlemeModunaGecildi is already set.
			' Leaving design mode saves the DockManager layout to ekran.xml under the startup
			' path, sets _yenimiAcildi and closes the form.
			If Aranan.Text.Trim = "880203033." Then 'DÜZENLEME MODU BU
				_duzenlemeModunaGecildi = True
				Sabitler.DizaynMi = True
				DuzenlemeModu(True)
			ElseIf Aranan.Text.Trim = "880203033" Then 'DÜZENLEME MODU BU
				If _duzenlemeModunaGecildi Then
					_duzenlemeModunaGecildi = False
					Sabitler.DizaynMi = False
					DuzenlemeModu(False)
					DockManager.SaveLayoutToXml(Application.StartupPath & "\ekran.xml")
					_yenimiAcildi = True
					Me.Close()
				End If
			ElseIf Aranan.Text.Trim = "9002032077-VERA" Then 'YAZARKASA MARKASI VERA
				' Each device code sets a brand index from 1 to 7 and its display text on
				' CihazTanimi, then shows that form.
				CihazTanimi.YazarkasaMarkasiTxt = 1
				CihazTanimi.YAZARKASA_MARKASI.Text = "VERA".ToString
				CihazTanimi.Show()
			ElseIf Aranan.Text.Trim = "9002032077-PBT" Then 'YAZARKASA MARKASI PBT990
				CihazTanimi.YazarkasaMarkasiTxt = 2
				CihazTanimi.YAZARKASA_MARKASI.Text = "PBT990".ToString
				CihazTanimi.Show()
			ElseIf Aranan.Text.Trim = "9002032077-HUGIN" Then 'YAZARKASA MARKASI HUGIN
				CihazTanimi.YazarkasaMarkasiTxt = 3
				CihazTanimi.YAZARKASA_MARKASI.Text = "HUGIN".ToString
				CihazTanimi.Show()
			ElseIf Aranan.Text.Trim = "9002032077-BEKO" Then 'YAZARKASA MARKASI BEKO
				CihazTanimi.YazarkasaMarkasiTxt = 4
				CihazTanimi.YAZARKASA_MARKASI.Text = "BEKO".ToString
				CihazTanimi.Show()
			ElseIf Aranan.Text.Trim = "9002032077-MX" Then 'YAZARKASA MARKASI MX
				CihazTanimi.YazarkasaMarkasiTxt = 5
				CihazTanimi.YAZARKASA_MARKASI.Text = "MX 915".ToString
				CihazTanimi.Show()
			ElseIf Aranan.Text.Trim = "9002032077-ING" Then 'YAZARKASA MARKASI SYBENO
				CihazTanimi.YazarkasaMarkasiTxt = 6
				CihazTanimi.YAZARKASA_MARKASI.Text = "SYBENO".ToString
				CihazTanimi.Show()
			ElseIf Aranan.Text.Trim = "9002032077-SYRITRA" Then 'YAZARKASA MARKASI SYRITRA
				CihazTanimi.YazarkasaMarkasiTxt = 7
				CihazTanimi.YAZARKASA_MARKASI.Text = "SYRITRA".ToString
				CihazTanimi.Show()
			End If
		End If
	End Sub

End Class
