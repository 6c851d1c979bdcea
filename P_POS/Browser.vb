Imports DevExpress.XtraEditors
Imports System.Net
Imports System.IO
Imports Newtonsoft.Json
Imports System.Text
Imports Extensions

''' <summary>
''' The dialog runs one loyalty transaction in fixed steps. Load logs in and fills the discount
''' list. The lookup button finds the member by phone. Confirm calls Islem, which enrols a new
''' member if needed, asks for an SMS code when points are spent, and then records the purchase.
''' </summary>
Partial Public Class Browser

    ''' <summary>
    ''' The caller sets this before showing the dialog, and Load copies it into the phone box when
    ''' it is not empty.
    ''' </summary>
    Public TelefonNumarası As String
    ''' <summary>
    ''' Load shows this amount in txtTutar. Later requests read the amount back from that label
    ''' through GetTutar, not from this field.
    ''' </summary>
    Public AlisVerisTutari As Decimal
    ''' <summary>
    ''' This is the login result from Load. Islem throws unless its HataMesaji is empty.
    ''' </summary>
    Dim _girisResult As GirisResult
    ''' <summary>
    ''' Only sorgula_Click assigns this. Islem reads it, so the lookup must run before confirming.
    ''' </summary>
    Dim _alisverisBilgiResult As AlisverisBilgiResult

    ''' <summary>
    ''' Any failure during login disables the confirm button, so Islem cannot run without a valid
    ''' login.
    ''' </summary>
    Private Sub Browser_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtTutar.Text = AlisVerisTutari.ToString()
        If TelefonNumarası.ExNotEmpty Then txtGsm.Text = TelefonNumarası Else txtGsm.Text = Nothing
        Try
            Dim kullanici = New KullaniciGiris()
            kullanici.kadi = Sabitler.TekkartKullaniciAd
            kullanici.sifre = Sabitler.TekkartSifre
            _girisResult = New GirisResult(TekkartService(kullanici, "Giris"))
            If _girisResult.HataMesaji.ExEmpty Then
                For Each item As KeyValuePair(Of Integer, String) In _girisResult.IndirimListe
                    ' Each item shows the percentage and keeps the key after "~". The padding
                    ' spaces push the key out of view, and GetSektorId splits on "~" to get it
                    ' back. For example, key 5 with value 10 becomes "  %10 …~5".
                    txtIndirimOranlari.Properties.Items.Add("  %" & item.Value.ToString & "                                                        ~" & item.Key.ToString)
                Next
                txtIndirimOranlari.SelectedIndex = 0
            Else
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, _girisResult.HataMesaji)
                btnGonder.Enabled = False
            End If
        Catch ex As Exception
            ' When the login response was parsed and carries its own error text, that text is
            ' shown in place of the exception message.
            If Not IsNothing(_girisResult) AndAlso _girisResult.HataMesaji.ExNotEmpty Then
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, _girisResult.HataMesaji)
            Else
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.Message)
            End If
            btnGonder.Enabled = False
        End Try
        Dil.Change(Me)
    End Sub

    ''' <summary>
    ''' The request is sent only when the trimmed phone has 10 characters, which is the editor's
    ''' MaxLength. A member with positive points can enter points to spend. A non-member is asked
    ''' for a name, which Islem then uses to enrol them.
    ''' </summary>
    Private Sub sorgula_Click(sender As Object, e As EventArgs) Handles btnSorgula.Click

        If txtGsm.Text.Trim.Length = 10 Then
            Dim alisverisBilgi = New AlisverisBilgi()
            alisverisBilgi.kadi = Sabitler.TekkartKullaniciAd
            alisverisBilgi.sifre = Sabitler.TekkartSifre
            alisverisBilgi.gsm = txtGsm.Text.Trim
            alisverisBilgi.tutar = GetTutar()
            Try
                _alisverisBilgiResult = New AlisverisBilgiResult(TekkartService(alisverisBilgi, "AlisverisBilgi"))
            Catch ex As Exception
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.Message)
                Return
            End Try
            If _alisverisBilgiResult.HataMesaji.ExEmpty AndAlso _alisverisBilgiResult.UyeMi Then
                txtAd.Text = _alisverisBilgiResult.Ad
                txtSoyad.Text = _alisverisBilgiResult.Soyad
                ' The points are compared as an integer but shown as a double.
                If CInt_(_alisverisBilgiResult.Puan, 0) > 0 Then
                    PaunEnable()
                    txtKullanilabilirPuan.Text = CDbl_(_alisverisBilgiResult.Puan, 0).ToString
                Else
                    PaunDisable()
                End If
            ElseIf _alisverisBilgiResult.HataMesaji.ExNotEmpty Then
                PaunDisable()
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, _alisverisBilgiResult.HataMesaji)
            ElseIf Not _alisverisBilgiResult.UyeMi Then
                PaunDisable()
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, "Üye kaydı bulunamadı lütfen Ad Soyad bilgisini giriniz")
                txtAd.Focus()
            End If
        Else
            Msg.ShowMessage(Mesajci.MesajTuru.BOSGECILEMEZ, "Lütfen telefon numarasını giriniz")
        End If
    End Sub

    ''' <summary>
    ''' This clears any amount left from an earlier lookup, so it cannot be spent by mistake, and
    ''' locks the entry.
    ''' </summary>
    Private Sub PaunDisable()
        _txtKullanilacakPuan.Text = Nothing
        _txtKullanilacakPuan.Enabled = False
    End Sub

    ''' <summary>
    ''' This also clears the previous amount, but leaves the entry editable.
    ''' </summary>
    Private Sub PaunEnable()
        _txtKullanilacakPuan.Text = Nothing
        _txtKullanilacakPuan.Enabled = True
    End Sub

    ''' <summary>
    ''' On success, the points total returned by Islem replaces the label above the points field and
    ''' the dialog closes with OK. Any exception, including service errors that Islem raises, is
    ''' shown and the dialog stays open so the user can try again.
    ''' </summary>
    Private Sub btnGonder_Click(sender As Object, e As EventArgs) Handles btnGonder.Click
        Try
            Dim result As IslemDonus = Islem()
            KULLANILACAK_PUAN.Text = result.Mesage
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' This serialises the request object to JSON, POSTs it to the service operation named by fonk,
    ''' and returns the raw response body. The result classes parse that body. Network and HTTP
    ''' errors reach the caller as exceptions.
    ''' </summary>
    Private Function TekkartService(konut As Object, fonk As String) As String
        Dim json As String = JsonConvert.SerializeObject(konut)

        'convert string to byte
        Dim postByte As Byte() = Encoding.UTF8.GetBytes(json)
        Dim request As WebRequest = WebRequest.Create(System.Configuration.ConfigurationManager.AppSettings("TekkartUrl") & fonk)
        request.Method = "POST"
        ' ContentLength must be the UTF-8 byte count, not the string length, because names with
        ' non-ASCII letters take more bytes.
        request.ContentLength = postByte.Length
        request.ContentType = "application/json"
        'write data to web service
        Dim requestStream As Stream = request.GetRequestStream()
        requestStream.Write(postByte, 0, postByte.Length)
        requestStream.Close()
        'get respose from web service
        Dim responseFromServer As String
        Try
            Using responseRequest As WebResponse = request.GetResponse()
                'read data from web service
                Dim dataStream As Stream = responseRequest.GetResponseStream()
                Using reader = New StreamReader(dataStream)
                    responseFromServer = reader.ReadToEnd()
                End Using
            End Using
        Catch ex As WebException
            ' An error reply holds its connection until it is closed.
            If ex.Response IsNot Nothing Then ex.Response.Close()
            Throw
        End Try

        Return responseFromServer
    End Function

    Private Function GetSektorId() As Integer
        ' This returns the key after "~" in the selected discount item, so "  %10 …~5" gives 5.
        Return CInt_(Split(txtIndirimOranlari.Text, "~")(1), 0)
    End Function

    Private Function GetTutar() As Double
        ' The amount is parsed from the label text that Load set.
        Return CDbl_(txtTutar.Text, 0)
    End Function

    Private Function GetPuan() As Double
        Return CDbl_(_txtKullanilacakPuan.Text, 0)
    End Function
    ''' <summary>
    ''' This shows the numeric entry form modally and returns the trimmed code. Callers reject any
    ''' code shorter than 4 characters.
    ''' </summary>
    Private Function GetSmsSifre() As String
        Using sayiForm As New SayiGirisiFrm
            sayiForm.girilenDeger.ToolTipTitle = "MASK_INT"
            sayiForm.Ortala = True
            sayiForm.NoktaGirileBilirmi = False
            sayiForm.BASLIK_LBL.Name = "SMS_SIFRE"
            sayiForm.ACIKLAMA_LBL.Text = String.Empty
            sayiForm.Barkod = String.Empty
            sayiForm.ShowDialog()
            Return sayiForm.girilenDeger.Text.Trim
        End Using
    End Function

    ''' <summary>
    ''' Both stored results must be free of errors; otherwise their message is thrown, and
    ''' btnGonder_Click shows it.
    ''' </summary>
    Private Function Islem() As IslemDonus
        If _girisResult.HataMesaji = String.Empty Then
            If _alisverisBilgiResult Is Nothing Then Throw New Exception("Lütfen önce telefon numarasını sorgulayınız")
            If _alisverisBilgiResult.HataMesaji = String.Empty Then
                ' A non-member is enrolled first with UyeKayit, then the SMS code goes to
                ' UyeKayitSmsOnay. Any failure throws, so a purchase is never recorded for an
                ' unconfirmed member.
                If Not _alisverisBilgiResult.UyeMi Then
                    Dim uyeKayit As UyeKayit = New UyeKayit()
                    uyeKayit.kadi = Sabitler.TekkartKullaniciAd
                    uyeKayit.sifre = Sabitler.TekkartSifre
                    uyeKayit.gsm = txtGsm.Text.Trim
                    uyeKayit.ad = txtAd.Text
                    uyeKayit.soyad = txtSoyad.Text
                    uyeKayit.avantaj = True
                    uyeKayit.tutar = GetTutar()
                    uyeKayit.sektorID = GetSektorId()
                    Dim uyeKayitResult As New UyeKayitResult(TekkartService(uyeKayit, "UyeKayit"))
                    If uyeKayitResult.HataMesaji = String.Empty Then
                        Dim uyeKayitOnay As UyeKayitSmsOnay = New UyeKayitSmsOnay
                        Dim sifre As String = GetSmsSifre()
                        ' A length above 3 is the same 4-character minimum that the points step
                        ' below enforces.
                        If sifre.Length > 3 Then
                            uyeKayitOnay.Copy(uyeKayit, sifre)
                            Dim uyeKayitSmsOnayResult As New UyeKayitSmsOnayResult(TekkartService(uyeKayitOnay, "UyeKayitSmsOnay"))
                            If uyeKayitSmsOnayResult.HataMesaji.ExNotEmpty Then Throw New Exception(uyeKayitSmsOnayResult.HataMesaji)
                        Else
                            Throw New Exception("Sms Şifre hatalı")
                        End If
                    Else
                        Throw New Exception(uyeKayitResult.HataMesaji)
                    End If
                End If

                'uyeHesap uye kayıt yap
                'uyeKayit sms onay ve şifre oluştur
                'alisverisSmsOnay sms onay ve gelen şifreyi al
                'alisverisSon gidip sonucu al

                Dim alisverisSmsOnaybool As Boolean = False
                Dim smsSifre As String = String.Empty
                ' Spending points needs an SMS code. AlisverisSmsOnay asks the service to send it,
                ' and the cashier then types it in. When no points are entered, kod is sent empty.
                If GetPuan() > 0 Then
                    alisverisSmsOnaybool = True
                    Dim alisverisPuan As New AlisverisPuan()
                    alisverisPuan.kadi = Sabitler.TekkartKullaniciAd
                    alisverisPuan.sifre = Sabitler.TekkartSifre
                    alisverisPuan.gsm = txtGsm.Text.Trim
                    alisverisPuan.tutar = GetTutar()
                    alisverisPuan.sektorID = GetSektorId()
                    alisverisPuan.kartID = 0
                    alisverisPuan.puan = GetPuan()
                    alisverisPuan.odemetip = 0
                    Dim alisverisSmsOnayResult As New AlisverisSmsOnayResult(TekkartService(alisverisPuan, "AlisverisSmsOnay"))
                    If alisverisSmsOnayResult.HataMesaji.ExNotEmpty Then Throw New Exception(alisverisSmsOnayResult.HataMesaji)
                    smsSifre = GetSmsSifre()
                End If
                ' This code check applies only when points are being spent.
                If alisverisSmsOnaybool AndAlso smsSifre.Length < 4 Then Throw New Exception("Sms Şifresi hatalı")
                Dim alisverisSon As New AlisverisSon()
                alisverisSon.kadi = Sabitler.TekkartKullaniciAd
                alisverisSon.sifre = Sabitler.TekkartSifre
                alisverisSon.gsm = txtGsm.Text.Trim
                alisverisSon.tutar = GetTutar()
                alisverisSon.sektorID = GetSektorId()
                alisverisSon.kartID = 0
                alisverisSon.puan = GetPuan()
                alisverisSon.odemetip = 0
                alisverisSon.kod = smsSifre
                ' The final purchase record returns the points, which become the message shown by
                ' btnGonder_Click.
                Dim alisverisSonResult As New AlisverisSonResult(TekkartService(alisverisSon, "AlisverisSon"))
                If alisverisSonResult.HataMesaji.ExEmpty Then
                    Return New IslemDonus With {.IsError = False, .Mesage = alisverisSonResult.Puan.ToString}
                Else
                    Throw New Exception(alisverisSonResult.HataMesaji)
                End If
            Else
                Throw New Exception(_alisverisBilgiResult.HataMesaji)
            End If
        Else
            Throw New Exception(_girisResult.HataMesaji)
        End If
    End Function

    Private Sub klvyy_Click(sender As Object, e As EventArgs) Handles klvyy.Click
        ' The argument string is passed through unchanged, with this form's name at the end.
        KlavyeButon.LaunchOnScreenKeyboard("false 7 " & Me.Name)
    End Sub

    Private Sub VAZGEC_Click(sender As Object, e As EventArgs) Handles VAZGEC.Click
        ' The Cancel result is set before disposing, so the caller's ShowDialog returns Cancel.
        Me.DialogResult = DialogResult.Cancel
        Me.Dispose()
    End Sub

End Class
