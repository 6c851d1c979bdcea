' A modal form runs a loyalty-points checkout against a remote JSON service for a shopping amount
' and phone number supplied by the caller. Load logs in and fills the discount-rate list. The
' query button looks up the phone number, filling the name and available points or asking for a
' name when no member record exists. The send button runs Islem, which needs both earlier results:
' it may register and SMS-confirm a new member, requests an SMS code when points are being spent,
' then posts the final purchase. Every service call goes through TekkartService, which posts the
' request object as JSON and returns the raw reply text.
Imports Extensions
Imports Newtonsoft.Json

Public Class Browser
    ''' <summary>
    ''' Set by the caller before the form loads; when it is empty the phone box is left blank for
    ''' manual entry.
    ''' </summary>
    Public TelefonNumarası As String
    Public AlisVerisTutari As Decimal

    ''' <summary>
    ''' Assigned during Load and read by Islem, which stops at once if it carries an error message.
    ''' </summary>
    Dim _girisResult As GirisResult
    ''' <summary>
    ''' Stays Nothing until a phone query succeeds; Islem refuses to run without it.
    ''' </summary>
    Dim _alisverisBilgiResult As AlisverisBilgiResult

    Private Sub Browser_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Later requests read the amount back from this box through GetTutar, so any edit made
        ' here is what gets sent, not the field value.
        txtTutar.Text = AlisVerisTutari.ToString()
        If TelefonNumarası.ExNotEmpty Then
            txtGsm.Text = TelefonNumarası
        Else
            txtGsm.Text = Nothing
        End If
        Try
            Dim kadi As New KullaniciGiris
            kadi.kadi = Sabitler.TekkartKullaniciAd
            kadi.sifre = Sabitler.TekkartSifre
            Dim resultGiris As String = TekkartService(kadi, "Giris")

            ' If the call or this parse throws, _girisResult may stay Nothing, which is why the
            ' Catch tests it before reading its message.
            _girisResult = New GirisResult(resultGiris)
            If _girisResult.HataMesaji.ExEmpty Then
                For Each item As KeyValuePair(Of Integer, String) In _girisResult.IndirimListe
                    ' Each item shows the rate and, after a "~", the key. For example, key 5 and
                    ' value "10" give "  %10 …~5", and GetSektorId later splits the text on "~" to
                    ' read back 5.
                    txtIndirimOranlari.Properties.Items.Add("  %" & item.Value.ToString & "                                                        ~" & item.Key.ToString)
                Next

                txtIndirimOranlari.SelectedIndex = 0
            Else
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, _girisResult.HataMesaji)
                ' With login failed, sending is blocked, because Islem could only throw the same
                ' error.
                btnGonder.Enabled = False
            End If
        Catch ex As Exception
            If Not IsNothing(_girisResult) AndAlso _girisResult.HataMesaji.ExNotEmpty Then
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, _girisResult.HataMesaji)
            Else
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.Message)
            End If
            btnGonder.Enabled = False
        End Try

        ' Runs whether or not login succeeded, since it sits after the Try block.
        Dil.Change(Me)
    End Sub

    Private Sub sorgula_Click(sender As Object, e As EventArgs) Handles btnSorgula.Click
        ' Only a phone number of exactly 10 characters after trimming is queried; anything else
        ' just shows a prompt.
        If txtGsm.Text.Trim.Length = 10 Then
            Dim AlisverisBilgi As New AlisverisBilgi
            AlisverisBilgi.kadi = Sabitler.TekkartKullaniciAd
            AlisverisBilgi.sifre = Sabitler.TekkartSifre
            AlisverisBilgi.gsm = txtGsm.Text.Trim
            AlisverisBilgi.tutar = GetTutar()
            Dim Alisverisresult As String
            Try
                ' A transport failure is reported here and stops the query, leaving the previous
                ' result, if any, in place.
                Alisverisresult = TekkartService(AlisverisBilgi, "AlisverisBilgi")
            Catch ex As Exception
                Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.Message)
                Return
            End Try
            _alisverisBilgiResult = New AlisverisBilgiResult(Alisverisresult)

            If _alisverisBilgiResult.HataMesaji.ExEmpty AndAlso _alisverisBilgiResult.UyeMi Then
                txtAd.Text = _alisverisBilgiResult.Ad
                txtSoyad.Text = _alisverisBilgiResult.Soyad


                ' Points entry is enabled only when the returned points exceed zero after integer
                ' conversion. The available amount shown comes from the floating-point conversion,
                ' so fractional points still display.
                If Sabitler.CInt_(_alisverisBilgiResult.Puan) > 0 Then
                    PaunEnable()
                    txtKullanilabilirPuan.Text = CDbl(Sabitler.CDbl_(_alisverisBilgiResult.Puan)).ToString
                Else
                    PaunDisable()
                End If
            Else
                If _alisverisBilgiResult.HataMesaji.ExNotEmpty Then
                    PaunDisable()
                    Msg.ShowMessage(Mesajci.MesajTuru.HATA, _alisverisBilgiResult.HataMesaji)
                ElseIf Not _alisverisBilgiResult.UyeMi Then
                    PaunDisable()
                    msg.ShowMessage(mesajci.MesajTuru.HATA, "Üye kaydı bulunamadı lütfen Ad Soyad bilgisini giriniz")
                    txtAd.Focus()
                End If
            End If
        Else
            msg.ShowMessage(mesajci.MesajTuru.BOSGECILEMEZ, "Lütfen telefon numarasını giriniz")
        End If
    End Sub

    ''' <summary>
    ''' Both helpers clear the points box, so a value typed after an earlier query is never sent
    ''' with a new number.
    ''' </summary>
    Private Sub PaunDisable()
        txtKullanilacakPuan.Text = Nothing
        txtKullanilacakPuan.Enabled = False
    End Sub

    Private Sub PaunEnable()
        txtKullanilacakPuan.Text = Nothing
        txtKullanilacakPuan.Enabled = True
    End Sub

    Private Sub btnGonder_Click(sender As Object, e As EventArgs) Handles btnGonder.Click
        Try
            Dim result As IslemDonus = Islem()
            ' The label receives the points figure returned by the final purchase step. Setting
            ' DialogResult to OK then ends a modal display of the form.
            KULLANILACAK_PUAN.Text = result.Mesage
            DialogResult = DialogResult.OK
        Catch ex As Exception
            msg.ShowMessage(mesajci.MesajTuru.HATA, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Serializes konut with Json.NET, POSTs it as UTF-8 to the service path ending in fonk, and
    ''' returns the response body unparsed. Network and HTTP failures surface as exceptions to the
    ''' caller.
    ''' </summary>
    Private Function TekkartService(konut As Object, fonk As String) As String
        Dim json As String = JsonConvert.SerializeObject(konut)
        Dim bytes() As Byte = System.Text.Encoding.UTF8.GetBytes(json)
        ' connection with the server
        Dim wrGeturl As System.Net.WebRequest
        wrGeturl = System.Net.WebRequest.Create("https://alisverisservis.tekkart.com.tr/Service1.svc/" & fonk)

        ' We have to define the connection verb and content types
        wrGeturl.Method = "POST"
        ' Uses the byte count, not the string length. For example, a name containing "ş" adds two
        ' bytes in UTF-8 but only one character.
        wrGeturl.ContentLength = bytes.Length
        wrGeturl.ContentType = "application/json"

        ' send the json data
        Dim stPostData As System.IO.Stream
        stPostData = wrGeturl.GetRequestStream()
        stPostData.Write(bytes, 0, bytes.Length)
        stPostData.Close()

        ' Read return string
        Dim objResponse As System.Net.WebResponse
        Dim objResponseStream As System.IO.Stream

        Dim objResponseReader As System.IO.StreamReader

        Dim Result As String
        Try
            objResponse = wrGeturl.GetResponse()
        Catch ex As System.Net.WebException
            ' An error reply holds its connection until it is closed.
            If ex.Response IsNot Nothing Then ex.Response.Close()
            ' A bare Throw keeps the original WebException and its stack for the callers' message
            ' boxes.
            Throw
        End Try
        Using objResponse
            objResponseStream = objResponse.GetResponseStream()

            objResponseReader = New System.IO.StreamReader(objResponseStream)
            Using objResponseReader
                Result = objResponseReader.ReadToEnd()
            End Using
        End Using

        stPostData.Close()
        Return Result
    End Function

    Private Function GetSektorId() As Integer
        ' Needs a selected list item. Text without a "~" leaves no element 1, and the indexing
        ' throws.
        Return CInt_(Split(txtIndirimOranlari.Text, "~")(1))
    End Function

    Private Function GetTutar() As Double
        Return CDbl_(txtTutar.Text, 0)
    End Function

    Private Function GetPuan() As Double
        Return CDbl_(txtKullanilacakPuan.Text)
    End Function

    ''' <summary>
    ''' Shows the numeric entry form modally and returns its trimmed text once it closes. The Using
    ''' block disposes the form only after the value has been read.
    ''' </summary>
    Private Function GetSmsSifre() As String
        Dim sifre As String
        Using sfrm As New SayiGirisiFrm
            sfrm.girilenDeger.ToolTipTitle = "MASK_INT".ToString
            sfrm.Ortala = True
            sfrm.NoktaGirileBilirmi = False
            sfrm.BASLIK_LBL.Name = "SMS_SIFRE"
            sfrm.ACIKLAMA_LBL.Text = String.Empty
            sfrm.Barkod = String.Empty
            sfrm.ShowDialog()
            sifre = sfrm.girilenDeger.Text.Trim
        End Using
        Return sifre
    End Function

    ''' <summary>
    ''' Every failure is thrown as an Exception carrying the server's message or a fixed text, for
    ''' btnGonder_Click to display. Steps run strictly in order: optional registration and its SMS
    ''' confirmation, then optional points SMS, then the final purchase.
    ''' </summary>
    Private Function Islem() As IslemDonus
        If _girisResult.HataMesaji = String.Empty Then
            If _alisverisBilgiResult Is Nothing Then Throw New Exception("Lütfen önce telefon numarasını sorgulayınız")
            If _alisverisBilgiResult.HataMesaji = String.Empty Then
                If Not _alisverisBilgiResult.UyeMi Then
                    Dim uyeKayit As New UyeKayit
                    uyeKayit.kadi = Sabitler.TekkartKullaniciAd
                    uyeKayit.sifre = Sabitler.TekkartSifre
                    uyeKayit.gsm = txtGsm.Text.Trim
                    uyeKayit.ad = txtAd.text
                    uyeKayit.soyad = txtSoyad.Text
                    uyeKayit.avantaj = True
                    uyeKayit.tutar = GetTutar()
                    uyeKayit.sektorID = GetSektorId()
                    Dim uyeKayitresult As String = TekkartService(uyeKayit, "UyeKayit")
                    Dim _uyeKayitResult As New UyeKayitResult(uyeKayitresult)
                    If _uyeKayitResult.HataMesaji = String.Empty Then
                        Dim smsonay As New UyeKayitSmsOnay
                        Dim sifre As String = GetSmsSifre()
                        ' Codes shorter than four characters are rejected before the confirmation
                        ' call is made.
                        If sifre.Length > 3 Then
                            ' Copy receives the registration request and the entered code to build
                            ' the confirmation request.
                            smsonay.Copy(uyeKayit, sifre)
                            Dim uyeKayitSmsOnayresult As String = TekkartService(smsonay, "UyeKayitSmsOnay")
                            Dim _uyeKayitSmsOnayResult As New UyeKayitSmsOnayResult(uyeKayitSmsOnayresult)
                            If _uyeKayitSmsOnayResult.HataMesaji.ExNotEmpty Then
                                Throw New Exception(_uyeKayitSmsOnayResult.HataMesaji)
                            End If
                        Else
                            Throw New Exception("Sms Şifre hatalı")
                        End If
                    Else
                        Throw New Exception(_uyeKayitResult.HataMesaji)
                    End If
                End If
                ' Records that a points code was requested, so the length check below applies only
                ' when points are spent.
                Dim smsonayOK As Boolean = False
                Dim pauSmsSifre As String = String.Empty
                If GetPuan() > 0 Then
                    smsonayOK = True
                    Dim smsonay As New AlisverisPuan
                    smsonay.kadi = Sabitler.TekkartKullaniciAd
                    smsonay.sifre = Sabitler.TekkartSifre
                    smsonay.gsm = txtGsm.Text.Trim
                    smsonay.tutar = GetTutar()
                    smsonay.sektorID = GetSektorId()
                    smsonay.kartID = 0
                    smsonay.puan = GetPuan()
                    smsonay.odemetip = 0
                    ' This call only asks the service to send the SMS code. The code typed
                    ' afterwards goes to the final request as kod.
                    Dim uyeKayitSmsOnayresult As String = TekkartService(smsonay, "AlisverisSmsOnay")
                    Dim _AlisverisSmsOnayResult As New AlisverisSmsOnayResult(uyeKayitSmsOnayresult)
                    If _AlisverisSmsOnayResult.HataMesaji.ExNotEmpty Then
                        Throw New Exception(_AlisverisSmsOnayResult.HataMesaji)
                    End If
                    pauSmsSifre = GetSmsSifre()
                End If
                If smsonayOK AndAlso pauSmsSifre.Length < 4 Then
                    Throw New Exception("Sms Şifresi hatalı")
                End If

                Dim alisverisson As New AlisverisSon
                alisverisson.kadi = Sabitler.TekkartKullaniciAd
                alisverisson.sifre = Sabitler.TekkartSifre
                alisverisson.gsm = txtGsm.Text.Trim
                alisverisson.tutar = GetTutar()
                alisverisson.sektorID = GetSektorId()
                alisverisson.kartID = 0
                alisverisson.puan = GetPuan()
                alisverisson.odemetip = 0
                ' Without points spent, pauSmsSifre is still String.Empty, so the final request
                ' carries an empty code.
                alisverisson.kod = pauSmsSifre
                Dim alisverisSonresult As String = TekkartService(alisverisson, "AlisverisSon")
                Dim _alisverissonResult As New AlisverisSonResult(alisverisSonresult)
                If _alisverissonResult.HataMesaji.ExEmpty Then
                    Dim islemDonus As New IslemDonus
                    islemDonus.IsError = False
                    ' On success, the points value from the final step becomes the message shown
                    ' by the caller.
                    islemDonus.Mesage = _alisverissonResult.Puan.ToString
                    Return islemDonus
                Else
                    Throw New Exception(_alisverissonResult.HataMesaji)
                End If
            Else
                Throw New Exception(_alisverisBilgiResult.HataMesaji)
            End If
        Else
            Throw New Exception(_girisResult.HataMesaji)
        End If
    End Function

    Private Sub klvyy_Click(sender As Object, e As EventArgs) Handles klvyy.Click
        ' Passes a fixed argument prefix followed by this form's Name.
        KlavyeButon.LaunchOnScreenKeyboard("false 7 " & Name)
    End Sub

#Region "HATALI"
    Private Sub VAZGEC_Click(sender As Object, e As EventArgs) Handles VAZGEC.Click
        ' Marks the form as cancelled, so the caller can tell it apart from a completed purchase.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Dispose()
    End Sub
#End Region
End Class
