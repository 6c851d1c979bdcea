' Collects a title and description and submits them as a "New Feature" request through
' Sabitler.Hata.Jira, tagging the summary with the caller-set HangiFormdanAcildi. The description
' can be filled from today's log file. Escape, KAPATT and VAZ_GEC close without sending.
Imports DevExpress.XtraEditors

Partial Public Class JiraIstekFrm
	''' <summary>
	''' Set this before the form loads, because Load copies it into FORMM's text and name, and
	''' GONDER puts it in the summary.
	''' </summary>
	Public HangiFormdanAcildi As String
	Private Sub JIRA_ISTEK_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
		Sabitler.Dil.Change(Me, Nothing)

		FORMM.Text = HangiFormdanAcildi
		FORMM.Name = HangiFormdanAcildi

		DOSYADAN_AL.Text = Sabitler.Dil.Cevir("DOSYADAN_AL", False)
		GONDER.Text = Sabitler.Dil.Cevir("GONDER", False)
		VAZ_GEC.Text = Sabitler.Dil.Cevir("VAZ_GEC", False)

		KULLANICI.Text = Sabitler.KullaniciAd
	End Sub
	Private Sub DOSYADAN_AL_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DOSYADAN_AL.Click
		Try
			' The file is Log\P plus the TarihiCevir result plus .txt. If it is missing, the
			' description stays unchanged, and read errors are ignored.
			Dim Dosyayolu As String = Application.StartupPath & "\Log\P" & Sabitler.TarihiCevir(Date.Now.ToString) & ".txt"

			If System.IO.File.Exists(Dosyayolu) Then
				Using objReader As New System.IO.StreamReader(Dosyayolu)
					ACIKLAMA_TXT.Text = objReader.ReadToEnd()
				End Using
			End If
		Catch ex As Exception

		End Try
	End Sub
	Private Sub GONDER_Click(ByVal sender As Object, ByVal e As EventArgs) Handles GONDER.Click
		' The first blank field, after trimming, gets focus and a two-second warning shown at the
		' top.
		If BASLIK_TXT.Text.Trim = "" Then
			BASLIK_TXT.Focus()
			Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Bosgecilemez, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
			Exit Sub
		ElseIf ACIKLAMA_TXT.Text.Trim = "" Then
			ACIKLAMA_TXT.Focus()
			Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Bosgecilemez, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
			Exit Sub
		End If
		' For example, caller "SATIS" and title "Yazici" give " POS : SATIS-Yazici".
		Dim Ozet As String = " POS : " & HangiFormdanAcildi & "-" & BASLIK_TXT.Text
		Sabitler.Hata.Jira(Ozet, ACIKLAMA_TXT.Text, "New Feature", "")
		Me.Close()
	End Sub
	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KAPATT.Click
		Me.Close()
	End Sub
	Private Sub JIRA_ISTEK_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		If e.KeyCode = System.Windows.Forms.Keys.Escape Then
			Me.Close()
		End If
	End Sub
	Private Sub KAPAT_Click(sender As Object, e As EventArgs) Handles VAZ_GEC.Click
		Me.Close()
	End Sub

End Class
