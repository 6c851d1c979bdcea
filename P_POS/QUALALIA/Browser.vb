' Runs a form that takes a shopper's phone number and purchase amount, looks the shopper up on a
' remote JSON service and completes the purchase there, optionally spending loyalty points. On
' load it logs in and fills the discount combo from the login reply. The query button looks up the
' member, and the send button runs Islem, which may register a new member, ask for an SMS code and
' finally submit the sale. Every remote call goes through TekkartService, and the two result
' fields carry state between steps, so a lookup must come before sending.
Imports P_POS
Imports System.Net
Imports System.Text
Imports System.Runtime.Serialization.Json
Imports System.IO
Imports System.Web
Imports System.Web.Script.Serialization
Imports QUALALIA
Imports DevExpress.XtraEditors
Imports Newtonsoft.Json

Namespace Global.QUALALIA
Public Class Browser
    ''' <summary>
    ''' Set by the caller before the form is shown and read only in Browser_Load.
    ''' </summary>
    Public TelefonNumarası As String
    Public AlisVerisTutari As Decimal
    ''' <summary>
    ''' Set by Browser_Load from the login reply and checked again by Islem before any purchase call
    ''' is made.
    ''' </summary>
    Private _girisResult As GirisResult
    ''' <summary>
    ''' Holds the last lookup reply from sorgula_Click. Islem refuses to run while it is Nothing and
    ''' uses its UyeMi flag to decide whether to register the shopper first.
    ''' </summary>
    Private _alisverisBilgiResult As AlisverisBilgiResult

    Private Sub Browser_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.txtTutar.Text = AlisVerisTutari.ToString
        If TelefonNumarası<>string.Empty
            Me.txtGsm.Text = TelefonNumarası
        Else
            Me.txtGsm.Text = Nothing
        End If
        Try
            ' Logs in with the fixed credentials, and GirisResult parses the raw reply text.
            Dim giris As New KullaniciGiris() With {.kadi = Sabitler.TekkartKullaniciAd, .sifre = Sabitler.TekkartSifre}
            _girisResult = New GirisResult(TekkartService(giris, "Giris"))
            If _girisResult.HataMesaji = String.Empty Then
                For Each item In _girisResult.IndirimListe
                    ' Each entry shows the value as a percentage and puts the key after a ~
                    ' marker, padded to the right. GetSektorId splits on ~ to get the key back, so
                    ' value 10 with key 3 gives "  %10 … ~3" and a sector id of 3.
                    Me.txtIndirimOranlari.Properties.Items.Add("  %" + item.Value.ToString + "                                                        ~" + item.Key.ToString)
                Next
                Me.txtIndirimOranlari.SelectedIndex = 0
            Else
                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Hata, _girisResult.HataMesaji, "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                ' A login error disables sending, because Islem would only throw the same error.
                Me.btnGonder.Enabled = False
            End If
        Catch ex As Exception
            ' If the login reply was already parsed and carries an error text, that text is shown
            ' instead of the exception's message.
            If Not IsNothing(_girisResult) AndAlso _girisResult.HataMesaji <> String.Empty Then
                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Hata, _girisResult.HataMesaji, "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
            Else
                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Hata, ex.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
            End If
            Me.btnGonder.Enabled = False
        End Try
        ' Applies the current language to the form's controls after the combo and text boxes are
        ' filled.
        Dim dil As Language = Sabitler.Dil
        dil.Change(Me)
    End Sub

    Private Sub sorgula_Click(sender As Object, e As EventArgs) Handles btnSorgula.Click
        ' Only exactly 10 characters after trimming are accepted. An 11-digit number with a
        ' leading zero gets the "enter phone number" message.
        If Me.txtGsm.Text.Trim().Length = 10
            Dim puanKayıt As New AlisverisBilgi() With{.kadi = Sabitler.TekkartKullaniciAd,
                                                          .sifre = Sabitler.TekkartSifre,
                                                          .gsm = Me.txtGsm.Text.Trim(),
                                                          .tutar = GetTutar}
            ' Stored in the field so that Islem can reuse this reply instead of querying again.
            _alisverisBilgiResult = New AlisverisBilgiResult(TekkartService(puanKayıt, "AlisverisBilgi"))
            If _alisverisBilgiResult.HataMesaji = string.Empty AndAlso _alisverisBilgiResult.UyeMi=True
                Me.txtAd.Text =   _alisverisBilgiResult.Ad
                Me.txtSoyad.Text  =   _alisverisBilgiResult.Soyad
                ' The points box is enabled only when the reported balance is above zero, with 0
                ' passed to Sabitler.CInt_ as the fallback argument.
                If  (Sabitler.CInt_(_alisverisBilgiResult.Puan, 0) > 0)
                   PaunEnable()
                    txtKullanilabilirPuan.Text=Sabitler.CInt_(_alisverisBilgiResult.Puan, 0).tostring
                Else
                    PaunDisable()
                End if
            ElseIf _alisverisBilgiResult.HataMesaji <> string.Empty
                PaunDisable()
                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Hata, _alisverisBilgiResult.HataMesaji, "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
            ElseIf _alisverisBilgiResult.UyeMi = False
                PaunDisable()
                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Uzul, "Üye kaydı bulunamadı lütfen Ad Soyad bilgisini giriniz", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                Me.txtAd.focus
            End if
            Else
            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Bosgecilemez, "Lütfen telefon numarasını giriniz", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
        End If
    End Sub

    ''' <summary>
    ''' Both helpers clear the points to use, so a value typed for an earlier lookup is not sent for
    ''' a new one. They differ only in the Enabled state.
    ''' </summary>
    Private Sub PaunDisable()
        _txtKullanilacakPuan.Text=Nothing
        _txtKullanilacakPuan.Enabled=false
    End Sub
    Private Sub PaunEnable()
        _txtKullanilacakPuan.Text=Nothing
        _txtKullanilacakPuan.Enabled=True
    End Sub

    Private Sub btnGonder_Click(sender As Object, e As EventArgs) Handles btnGonder.Click
        Try
             ' Islem throws on every failure, so the dialog stays open and shows the message. On
             ' success, the points returned by the final call go into KULLANILACAK_PUAN before the
             ' form closes with OK.
             Dim donus as IslemDonus = islem()
                 KULLANILACAK_PUAN.Text=donus.Mesage
                Me.DialogResult=DialogResult.OK
        Catch ex As Exception
            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Hata, ex.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
        End Try
    End Sub

    ''' <summary>
    ''' Serializes the request with Json.NET, posts it as UTF-8 JSON to the endpoint whose last path
    ''' segment is fonk, and returns the raw body for the result classes to parse.
    ''' </summary>
    Private Function TekkartService(konut As Object, fonk As string) As String
        Dim myJSON As String = JsonConvert.SerializeObject(konut)
        Dim data() As Byte = System.Text.Encoding.UTF8.GetBytes(myJSON)
        ' ORs in TLS 1.2, so protocols that were already enabled stay enabled.
        ServicePointManager.SecurityProtocol = ServicePointManager.SecurityProtocol Or SecurityProtocolType.Tls12
        Dim request As WebRequest = HttpWebRequest.Create("https://alisverisservis.tekkart.com.tr/Service1.svc/"+fonk)
        request.Method = "POST"
        ' Uses the byte count rather than the character count, which differ when names contain
        ' Turkish letters.
        request.ContentLength = data.Length
        request.ContentType = "application/json"
        Dim stream1 As Stream = request.GetRequestStream()
        stream1.Write(data, 0, data.Length)
        stream1.Close()

        Dim responseFromServer As String = Nothing
        Try
            Using response As WebResponse = request.GetResponse()
                Dim dataStream As Stream = response.GetResponseStream()
                Using reader As New StreamReader(dataStream)
                    responseFromServer = reader.ReadToEnd()
                    stream1.Close()
                End Using
            End Using
        Catch ex As WebException
            ' On an HTTP error the error response is closed and the WebException is rethrown with
            ' its stack intact, so callers show its message.
            If ex.Response IsNot Nothing Then ex.Response.Close()
            Throw
        End Try
        Return responseFromServer
    End Function

    Private Function GetSektorId() As Integer
        ' Takes the text after the ~ marker in the selected discount entry, so the combo text must
        ' contain that marker.
        Return Sabitler.CInt_(Split(txtIndirimOranlari.Text, "~")(1), 0)
    End Function

    Private Function GetTutar() As Double
        ' Amount and points are read from the text boxes on each call, so edits made after the
        ' lookup are what gets sent.
        Return Sabitler.CDbl_(txtTutar.Text, 0.0)
    End Function
    Private Function GetPuan() As Double
        Return Sabitler.CDbl_(_txtKullanilacakPuan.Text, 0.0)
    End Function
    ''' <summary>
    ''' Shows the number entry dialog modally and returns the trimmed input. Both callers demand at
    ''' least four characters.
    ''' </summary>
    Private Function GetSmsSifre() As String
        Dim sifre As String
        Using _SayiGirisiFrm = New SayiGirisiFrm()
            _SayiGirisiFrm.girilenDeger.ToolTipTitle = "MASK_INT".ToString
            _SayiGirisiFrm.Ortala = True
            _SayiGirisiFrm.NoktaGirileBilirmi = False
            _SayiGirisiFrm.BASLIK_LBL.Name="SMS_SIFRE"
            _SayiGirisiFrm.ACIKLAMA_LBL.Text = ""
            _SayiGirisiFrm.Barkod =""
            _SayiGirisiFrm.ShowDialog()
            sifre =_SayiGirisiFrm.girilenDeger.text.trim
        End Using
        Return sifre
    End Function
    ''' <summary>
    ''' Checks the login, requires a lookup, registers non-members and confirms them with an SMS
    ''' code, then requests a code if points are spent, and finally submits the sale. Any error text
    ''' in a reply becomes an exception carrying the server's message.
    ''' </summary>
    Private Function Islem() As IslemDonus
        Dim donus as IslemDonus
         If _girisResult.HataMesaji = String.Empty
             If _alisverisBilgiResult Is Nothing Then Throw New Exception("Lütfen önce telefon numarasını sorgulayınız")
             If  _alisverisBilgiResult.HataMesaji = String.Empty
               If  _alisverisBilgiResult.UyeMi = False
                       Dim uyeKayitIstek As New UyeKayit()  With {
                                                             .kadi = Sabitler.TekkartKullaniciAd,
                                                             .sifre = Sabitler.TekkartSifre,
                                                             .gsm = Me.txtGsm.Text.Trim(),
                                                             .ad = Me.txtAd.Text,
                                                             .soyad = Me.txtSoyad.Text,
                                                             .avantaj = true,
                                                             .tutar= GetTutar,
                                                             .sektorID = GetSektorId
                                                                           }
                   Dim yeniUyeKayıt as UyeKayitResult= New UyeKayitResult(tekkartservice(uyeKayitIstek, "UyeKayit"))
                   If yeniUyeKayıt.HataMesaji = String.Empty
                       Dim smsOnay As New UyeKayitSmsOnay()
                       Dim smsSifre As string = GetSmsSifre
                       ' More than three characters are required, so "123" aborts the registration
                       ' with an error.
                       If smsSifre.Length > 3 Then
                       ' Fills the confirmation request from the registration request plus the
                       ' code that was entered.
                       smsOnay.copy(uyeKayitIstek, smsSifre)
                        Dim smsOnayResult as UyeKayitSmsOnayResult = New UyeKayitSmsOnayResult(tekkartservice(smsOnay, "UyeKayitSmsOnay"))
                       If  smsOnayResult.HataMesaji <> String.Empty
                           Throw new  Exception(smsOnayResult.HataMesaji)
                       End if
                       Else
                       Throw new  Exception("Sms Şifre hatalı")
                       End If
                   Else
                       Throw new  Exception(yeniUyeKayıt.HataMesaji)
                   End If
               End If
                 Dim KisimKullanma As Boolean =False
                 Dim sms as string=string.empty
                 ' Points are used only when the amount is positive. This call asks the service to
                 ' send the SMS code that the final request has to carry.
                 If  GetPuan > 0.0
                       KisimKullanma =True
                       Dim puanIstek As new AlisverisPuan() With { .kadi =Sabitler.TekkartKullaniciAd,
                        .sifre =Sabitler.TekkartSifre,
                        .gsm =Me.txtGsm.Text.Trim(),
                        .tutar =GetTutar,
                        .sektorID =GetSektorId,
                        .kartID =0,
                        .puan =GetPuan(),
                        .odemetip =0}
                       Dim smsOnaySonuc as AlisverisSmsOnayResult = New AlisverisSmsOnayResult(TekkartService(puanIstek, "AlisverisSmsOnay"))
                       if  smsOnaySonuc.HataMesaji<>string.Empty
                         throw new  Exception(smsOnaySonuc.HataMesaji)
                       end if
                       sms = GetSmsSifre
                   End if
                ' Uses the same four-character minimum. It applies only when points are spent,
                ' because otherwise sms stays empty and is sent as is.
                If  KisimKullanma  AndAlso sms.Length<4
                   throw new  Exception("Sms Şifresi hatalı")
                 end if
                   ' kartID and odemetip are fixed at 0 here, the same as in the points request.
                   Dim sonIstek as AlisverisSon = New AlisverisSon() With { .kadi = Sabitler.TekkartKullaniciAd,
                                                                                .sifre = Sabitler.TekkartSifre,
                                                                                .gsm = Me.txtGsm.Text.Trim(),
                                                                                .tutar =GetTutar,
                                                                                .sektorID =GetSektorId,
                                                                                .kartID =0,
                                                                                .puan =GetPuan,
                                                                                .odemetip =0,
                                                                                .kod = sms
                                                                                }
                   Dim sonResult as AlisverisSonResult= new AlisverisSonResult(TekkartService(sonIstek, "AlisverisSon"))
                   If sonResult.HataMesaji = String.Empty
                      ' The Puan of the final reply is returned as text for btnGonder_Click to
                      ' display.
                      donus = New IslemDonus() With {.IsError = False, .Mesage = sonResult.Puan.ToString}
                   Else
                      Throw new  Exception(sonResult.HataMesaji)
                   End If

             Else
                 Throw new  Exception(_alisverisBilgiResult.HataMesaji)
             End if
         Else
             Throw new  Exception(_girisResult.HataMesaji)
         End If
        return  donus
    End Function

    Private Sub klvyy_Click(sender As Object, e As EventArgs) Handles klvyy.Click
        ' Passes a fixed argument string ending in this form's Name to the on-screen keyboard
        ' launcher.
        Sabitler.KlavyeButon.LaunchOnScreenKeyboard("false 7 " &  me.Name)
    End Sub
    Private Sub VAZGEC_Click(sender As Object, e As EventArgs) Handles VAZGEC.Click
        ' Sets the Cancel result and then disposes the form.
        Me.DialogResult =DialogResult.cancel
        Me.dispose()
    End Sub


End Class
End Namespace
