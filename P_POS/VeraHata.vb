' Turns a numeric error code from the VERA cash register into a modal message dialog. The
' constructor fills the code-to-text table H once, only while H.Count is zero, so later instances
' reuse the same entries. Goster then looks up the code, picks a dialog title and shows the text
' followed by any extra message. For the busy and connection codes, Goster also pings the register
' and records the outcome in public fields, which callers can read after Goster returns.
Imports System.Windows.Forms
Imports FD = DevExpress.XtraEditors

Public Class VeraHata
	''' <summary>
	''' Set by Goster only for codes 91, 100, 1004 and 1006, from the ping result; any other code
	''' leaves its previous value, which starts as True.
	''' </summary>
	Public CihazAgdami As Boolean = True
	''' <summary>
	''' Becomes True after Goster handles one of the four busy/connection codes and False after any
	''' other nonzero code; a zero code returns before reaching it.
	''' </summary>
	Public YazdimiSorusu As Boolean = False
	''' <summary>
	''' Holds the text of the last code found in H; it is left unchanged when the code is zero or
	''' not in H.
	''' </summary>
	Public HataMetni As String
	Public Sub New()
		' The Count check stops repeated construction from adding the same keys a second time.
		' Keys are not contiguous: 1 to 64, then 91, 96, 99, 100 and several codes from 1000 up,
		' so any other code finds no entry and Goster shows no dialog for it.
		If H.Count = 0 Then
			H.Add(1, "İşlem numarası alınamadı (İkl eşleşme yapılmamış olabilir)")
			H.Add(2, "Z raporu alınmalı")
			H.Add(3, "Satış detay ürün sayısı hatalı")
			H.Add(4, "Satış bloğu gelmedi")
			H.Add(5, "Satış bulunamadı")
			H.Add(6, "Referans no kullanılmış(VERA_REFERANS artır)")
			H.Add(7, "Fiş limiti aşıldı")
			H.Add(8, "Kasiyer no tanımsız")
			H.Add(9, "Gerekli mesaj başlığı gelmedi")
			H.Add(10, "Toplam blok sayısı gelmedi")
			H.Add(11, "Blok no gelmedi")
			H.Add(12, "Kısım versiyonu alınamadı")
			H.Add(13, "Kdv versiyon alınamadı")
			H.Add(14, "Ürün versiyon alınamadı")
			H.Add(15, "İşlem referans no alınamadı")
			H.Add(16, "İşlem referans no 0 olamaz")
			H.Add(17, "Ürün versiyon uyumsuzluğu (Ayarları yeniden <b><color=#ff0000><size=14>yükleyiniz</size></color></b>)")
			H.Add(18, "Kısım versiyon uyumsuzluğu (Ayarları yeniden <b><color=#ff0000><size=14>yükleyiniz</size></color></b>)")
			H.Add(19, "Kdv versiyon uyumsuzluğu (Ayarları yeniden <b><color=#ff0000><size=14>yükleyiniz</size></color></b>)")
			H.Add(20, "Kasiyer no alınamadı")
			H.Add(21, "Toplam blok sayısı sıfır olamaz")
			H.Add(22, "Kart okunamadı")
			H.Add(23, "Eksik paket")
			H.Add(24, "Satış hareketi yok")
			H.Add(25, "Geçersiz ürün (Ayarları yeniden <b><color=#ff0000><size=14>yükleyiniz</size></color></b>)")
			H.Add(26, "Geçersiz kısım (Ayarları yeniden <b><color=#ff0000><size=14>yükleyiniz</size></color></b>)")
			H.Add(27, "Toplam satış miktarı geçersiz")
			H.Add(28, "Geçersiz fiyat")
			H.Add(29, "Geçersiz kdv grubu (Ayarları yeniden <b><color=#ff0000><size=14>yükleyiniz</size></color></b>)")
			H.Add(30, "Yetersiz stok")
			H.Add(31, "Geçersiz ürün fiyatı")
			H.Add(32, "Geçersiz kdv (Ayarları yeniden <b><color=#ff0000><size=14>yükleyiniz</size></color></b>)")
			H.Add(33, "Geçersiz artırım")
			H.Add(34, "Geçersiz indirim")
			H.Add(35, "Kasiyer girişi yapılamadı")
			H.Add(36, "Slip basılamadı")
			H.Add(37, "Geçersiz kredi miktarı")
			H.Add(38, "Geçersiz döviz miktaru")
			H.Add(39, "Geçersiz vergi numarası")
			H.Add(40, "Yektisiz kasiyer")
			H.Add(41, "Geçersiz diğer ödeme tipi")
			H.Add(42, "Ödeme sayısı aşıldı")
			H.Add(43, "Geçersiz blok numarası")
			H.Add(44, "Geçersiz fiş tarihi")
			H.Add(45, "Z bulunamadı")
			H.Add(46, "Banka sistemde bulnamadı")
			H.Add(47, "Banka işlem tipi geçersiz")
			H.Add(48, "STAN no geçersiz")
			H.Add(49, "BACTH no geçersiz")
			H.Add(50, "Banka ACQUIRE ID geçersiz")
			H.Add(51, "Banka işlem referans numarası geçersiz")
			H.Add(52, "Firma sayısı aşıldı")
			H.Add(53, "Geçersiz firma adı")
			H.Add(54, "Geçersiz seri numarası")
			H.Add(55, "Geçersiz z numarası")
			H.Add(56, "Geçersiz fiş numarası")
			H.Add(57, "Geçersiz ekü numarası")
			H.Add(58, "Banka işlemi başarısız")
			H.Add(59, "Geçersiz fatura parametresi")
			H.Add(60, "Reserved (İLERİSİ İÇİN AYRILMIŞ KOD)")
			H.Add(61, "KDV'ler aynı olamaz")
			H.Add(62, "Kasiyer şifresi çok kısa")
			H.Add(63, "Kasiyer girişi gerekiyor")
			H.Add(64, "İşlem numarası kullanılmış")

			' VERA BELGELERİNDE HATALRA LİSTESİ BULUNAMADI BU SİTEDEN ALINDI
			' http://www.axowebservices.com/member/api/vera.php
			' KAYNAK KODU dizinindeki "vera_ssm_hata_kodlari.txt" dosyasında gael etmiş  
			' yukarıdaki kodların kontrolünü yapmadığı için bir miktar hatalı dökümand diyeilebilir 
			H.Add(91, "Yazarkasa meşgul (91) Şu anda kasa işlem yapMIyor ise Kasayı <b><color=#ff0000><size=14>KAPATIP</size></color><b> yeniden <b><color=#ff0000><size=14>AÇIN</size></color><b>  " & vbCrLf & vbCrLf & vbCrLf & "Şu anda kasa işlem yapıyor ise kasa işini bitridikten sonra bu formu kapatın")
			H.Add(96, "Sistem hatası")
			H.Add(99, "Lisans alınmalı")
			H.Add(100, "Yazarkasa meşgul (100) Şu anda kasa işlem yapMIyor ise Kasayı <b><color=#ff0000><size=14>KAPATIP</size></color><b> yeniden <b><color=#ff0000><size=14>AÇIN</size></color><b>  " & vbCrLf & vbCrLf & vbCrLf & "Şu anda kasa işlem yapıyor ise kasa işini bitridikten sonra bu formu kapatın")
			H.Add(1000, "Kasa ping edilemedi KASA bağlantınızı kotrol ediniz")
			H.Add(1004, "Open Socket Fail (1004) Şu anda kasa işlem yapMIyor ise Kasayı <b><color=#ff0000><size=14>KAPATIP</size></color><b> yeniden <b><color=#ff0000><size=14>AÇIN</size></color><b>  " & vbCrLf & vbCrLf & vbCrLf & "Şu anda kasa işlem yapıyor ise kasa işini bitridikten sonra bu formu kapatın")
			H.Add(1006, "Kasa bağlantısı yok (1006) Şu anda kasa işlem yapMIyor ise Kasayı <b><color=#ff0000><size=14>KAPATIP</size></color><b> yeniden <b><color=#ff0000><size=14>AÇIN</size></color><b>  " & vbCrLf & vbCrLf & vbCrLf & "Şu anda kasa işlem yapıyor ise kasa işini bitridikten sonra bu formu kapatın")
			H.Add(1015, "Kasa meşgul daha sonra yeniden deneyiniz")
			H.Add(1016, "Kasadan referans numarası alınamadı KASA bağlantınızı <b><color=#ff0000><size=14>KONTROL</size></color><b> ediniz")
			H.Add(1017, "Kasa'nın İP si değişmiş gözüküyor Program'ı kapatıp açmanız gerekebilir")
		End If
	End Sub
	''' <summary>
	''' The code is passed through CInt_ with 0 as its second argument; a result of 0 returns at
	''' once, with no dialog and no field changes.
	''' </summary>
	Public Sub Goster(hata As Integer, Optional ekMesaj As String = "", Optional yeniFis As Boolean = False)
		Dim hataNo As Integer = CInt_(hata, 0)

		If hataNo = 0 Then Return
		Dim btnBaslik As String
		Select Case hataNo
			' For these four codes the register is pinged at Sabitler.YazarkasaIp, so the title
			' tells the user whether the device answers on the network. Example: code 1006 with a
			' failed ping gives the title "VERA Kasa ağa bağlı DEĞİL" and sets CihazAgdami to
			' False.
			Case 91, 100, 1004, 1006  ' Yazıcı Meşgul
				If Sabitler._ping(Sabitler.YazarkasaIp) Then
					CihazAgdami = True
					btnBaslik = "VERA Kasa ağa bağlı"
				Else
					CihazAgdami = False
					btnBaslik = "VERA Kasa ağa bağlı DEĞİL"
				End If
				YazdimiSorusu = True
			' Every other nonzero code, including ones missing from H, gets the plain "VERA"
			' title.
			Case Else
				btnBaslik = "VERA"
				YazdimiSorusu = False
		End Select
		' yukarıdaki select case kısmı yalnızca metnin başlığını almak için 
		' eğer hata kodu 0 dan farklı ise ve tanımlanmış bir hata kodu ise ...
		If hataNo <> 0 And H.Contains(hataNo) Then

			' The entry is read through ToString, and the empty check below skips the dialog when
			' that text is empty.
			HataMetni = H(hataNo).ToString

			If HataMetni <> "" Then
				' Using disposes the form after ShowDialog returns, so each call blocks until the
				' user closes the dialog and leaves no form open.
				Using frm As New BilgilendirFrm
					frm.baslikLabel.Text = btnBaslik
					' The extra message goes on its own line after the table text; for example,
					' Goster(5, "Fiş 12") shows "Satış bulunamadı", a line break, then "Fiş 12".
					frm.metinLabel.Text = HataMetni & vbCrLf & ekMesaj
					frm.ShowDialog()
				End Using
			End If

		End If
	End Sub

End Class
