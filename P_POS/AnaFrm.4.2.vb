' Runs background printing and periodic checks for the main form. The worker drains a list of
' pending print requests, deleting each row before printing it. Depending on which columns of the
' row are filled, it then sends the row to kitchen, bill or service printing through
' PrintFastReport. After that it prints kitchen notes that have not been printed yet and marks the
' ones that succeed. The TSantral timer polls for an incoming caller number. Kontrol runs
' Manage.Devam off the UI thread and closes the programs when the result is false.
Imports ConnectDll
Imports DevExpress.XtraEditors
Imports System.Threading
Imports System.Runtime.InteropServices
Imports System.Text
Imports Utility
Imports Extensions

Partial Public Class AnaFrm
    Inherits System.Windows.Forms.Form

	Private Sub WorkerYaz_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles WorkerYaz.DoWork
		' Cancellation is checked only once, here, so a started pass processes every row of the
		' list.
		If (Sabitler.Re Or Sabitler.Rt) AndAlso Not WorkerYaz.CancellationPending Then
			Dim notlar As List(Of IdYaziciDto)
			Using tablo = Sabitler.DblLocal.GetDataTable("EXEC POS_YAZ_KONTROL_LISTE @LOKASYON=" & Sabitler.Lokasyon)
				If tablo.NotNothing() Then
					For Each satir As DataRow In tablo.Value.Rows
						' The request row is deleted before any printing, so a print that fails is
						' not picked up again from this list.
						Sabitler.DblLocal.SaveRow("EXEC POS_YAZ_KONTROL_SIL @ID=" & satir("ID").ToString(), True)
						Dim masa As Long = Sabitler.Clng_(satir("M"), 0)
						Dim posGecici As Long = Sabitler.Clng_(satir("M_PS"), 0)
						' Kitchen printing needs both M and M_PS above zero; a row that has only
						' one of them skips this part.
						If masa > 0 AndAlso posGecici > 0 Then
							If Sabitler.MarsVar Then
								' With MarsVar, the detail rows of M_PS are first moved to table
								' M, so the printouts that follow see the new table.
								Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI_DETAY SET MASA =" & masa & " WHERE POS_GECICI=" & posGecici, True)
								If Sabitler.MarsTaMutfagaTumuUrunleriGonder Then
									Sabitler.PrintFastReport.MutfagaYaz(posGecici, False, 0)
									Sabitler.PrintFastReport.MutfagaYazMarsVar(posGecici, False)
								Else
									Sabitler.PrintFastReport.MutfagaYazMarsVar(posGecici, False)
									' Printed MARS=1 rows become MARS=2 with YAZILDI=1, so they no
									' longer match the MARS=1 filter on the next pass.
									Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI_DETAY SET YAZILDI=1 ,MARS=2 WHERE MARS=1 AND POS_GECICI=" & posGecici, True)
								End If
							Else
								Sabitler.PrintFastReport.MutfagaYaz(posGecici, False, 0)
							End If
						End If
						If Sabitler.Clng_(satir("A"), 0) > 0 Then
							' The recalculation is built from A_PS and disposed only after both
							' the bill print and MobilPosaGonder have used it.
							Using hesap As New YenidenHesapla(Sabitler.Clng_(satir("A_PS"), 0))
								Sabitler.PrintFastReport.AdisyonYaz(Sabitler.Clng_(satir("A_PS"), 0), Sabitler.Clng_(satir("A"), 0), False, False, True, Sabitler.Clng_(satir("KULLANICI"), 0), 0)
								Sabitler.PrintFastReport.MobilPosaGonder(hesap)
							End Using
						End If
						If Sabitler.Clng_(satir("YENIMI"), 0) > 0 Then
							Sabitler.PrintFastReport.ServisYaz(Sabitler.Clng_(satir("YENIMI"), 0), False)
						End If
					Next
				End If
			End Using
			' Runs after the request loop even when the list was empty; it selects notes with a
			' printer above zero whose YAZILDI is null or 0.
			notlar = DataDapper.GetList(Of IdYaziciDto)("SELECT ID ,YAZICI FROM POS_MUTFAGA_GONDERILEN_NOTLAR WHERE ISNULL(YAZICI,0) > 0 AND ISNULL(YAZILDI,0)=0")
			If notlar.ExNotEmptyList() Then
				For Each notu As IdYaziciDto In notlar
					' A note is marked printed only when MutfagaNotYaz returns True, so a failed
					' note is selected again next time.
					If Sabitler.PrintFastReport.MutfagaNotYaz(notu.ID, notu.YAZICI, False) Then
						Sabitler.DblLocal.SaveRow("UPDATE POS_MUTFAGA_GONDERILEN_NOTLAR SET YAZILDI=1 WHERE ID=" & notu.ID, True)
					End If
				Next
			End If
		End If
	End Sub

#Region "TSantral"


    Private Sub TSantralEntegrasyonuBaslat()
        If Not Sabitler.Yetki.TSantral OrElse Not Sabitler.Yetki.PaketServis Then Exit Sub
        ' If the TELSAM table is missing, the TSantral permission is switched off, so the timer
        ' tick also exits at its first check.
        If Not DblLocal.HasResult("SELECT TABLE_NAME FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME='TELSAM'").Value Then
            Sabitler.Yetki.TSantral = False
            Exit Sub
        End If
        Arayanlari_listele()
        TimmerTSantral.Enabled = True
    End Sub

    Private Sub TimerTSantral_Tick(sender As Object, e As EventArgs) Handles TimmerTSantral.Tick
        If Not Sabitler.Yetki.TSantral OrElse Not Sabitler.Yetki.PaketServis Then Exit Sub
        Dim numara = DblLocal.GetString("EXEC GET_T_SANTRAL")
        If numara.ExNotEmpty() Then
            CallerManeger.GetInstance.Open(numara, False, Nothing, Nothing, 1, Nothing)
            If Sabitler.Yetki.GelenTelefonlariAgaYolla Then _eCallerIdDinleyici.Send(numara)
            ' Polls faster after a number arrives, every 3000 ms instead of 5000 ms.
            TimmerTSantral.Interval = 3000
        Else
            TimmerTSantral.Interval = 5000
        End If
    End Sub

#End Region

	Private Async Sub Kontrol()
		' Any exception is swallowed, so a failing check leaves the program running.
		Try
			Dim dev = Await Task.Run(Async Function()
										 Dim sonuc = Await New Manage(DblLocal.LocalConnectionStringBuilder.ConnectionString).Devam()
										 If sonuc.Value Then Return ExBoolean.True_()
										 Return ExBoolean.False_(Sabitler.Dil.Cevir(sonuc.Message, True))
									 End Function)
			If Not dev.Value Then
				Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, dev.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
				' DoEvents before and after the 3 second Sleep lets the message render while the
				' UI thread is blocked.
				Application.DoEvents()
				Thread.Sleep(3000)
				Application.DoEvents()
				Manage.ProgramlariKapat()
				Exit Sub
			End If
		Catch Hata As Exception

		End Try
	End Sub

	Private Async Sub ENT_DURUM_ItemClick(sender As Object, e As TileItemEventArgs) Handles ENT_DURUM.ItemClick
		' The connection check runs on the thread pool so the UI thread stays free while waiting.
		If Await Task.Run(Async Function() InternetConnection.GetInstance().IsConnededNet()) Then
			Using form = New EntSeting
				form.ShowDialog()
			End Using
		Else
			Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.KISITLI, "INTERNET_BAGLANTINIZ_YOK", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
		End If
	End Sub

End Class
