' Shows per-location stock quantities for one barcode in a grid, and defines the request and reply
' types for a remote login, membership and purchase service. StokMiktarFrm reads Barkod and Ad in
' its Load handler, so callers set them before showing it, and the query runs only when the server
' connection is up. The request classes only hold fields. Each result class parses the raw JSON
' reply and reads its values from an object keyed by the class's own name. UyeKayitSmsOnay and
' AlisverisSon extend UyeKayit and AlisverisPuan with a kod field.
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports P_POS.DXSample

Partial Public Class StokMiktarFrm
    ''' <summary>
    ''' Set by the caller before the form loads; Load uses it in the stored-procedure call and in
    ''' the grid caption.
    ''' </summary>
    Public Barkod As String = ""
    Public Ad As String = ""

    Private Sub StokMiktar_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Sabitler.DblServer.HasConnectDatabase() Then
            ' Sabitler.PosRenkBeden picks the procedure; both are given the same @BARKOD argument.
            If Sabitler.PosRenkBeden Then
                ' Apostrophes are doubled so the barcode stays inside its quoted literal, e.g. O'K
                ' is sent as 'O''K'.
                GRD.DataSource = Sabitler.DblServer.GetDataTableServer("EXEC STOK_LOKASYON_MIKTAR_RENK_BEDEN @BARKOD = '" + Replace(Barkod, "'", "''") + "'").Value
            Else
                GRD.DataSource = Sabitler.DblServer.GetDataTableServer("EXEC STOK_LOKASYON_MIKTAR @BARKOD = '" + Replace(Barkod, "'", "''") + "'").Value
            End If
        End If
        ' Runs even when there is no connection, so the caption still appears, e.g. Ad Tea and
        ' Barkod 123 give Tea / 123.
        GW.ViewCaption = Ad + " / " + Barkod
        Sabitler.Dil.Change(Me)
    End Sub

    ''' <summary>
    ''' Double-clicking the grid closes the form just as the cancel button does.
    ''' </summary>
    Private Sub GRD_DoubleClick(sender As Object, e As EventArgs) Handles GRD.DoubleClick
        Me.Close()
    End Sub

    Private Sub CANCEL_Click(sender As Object, e As EventArgs) Handles CANCEL.Click
        Me.Close()
    End Sub
End Class

''Yemek çeki kullanıcı girişi istekte bulunduğuz yer
Class KullaniciGiris
    Public kadi As String
    Public sifre As String
End Class

''Yemek çeki kullanıcı girişi istekten sonra gelen cevap hangi kullanıcı bilgileri için gönderilirse o kullanıcının adını gönderiyor.
Class GirisResult
    Public Ad As String
    Public Alisveris As Boolean
    Public HataMesaji As String
    Public IndirimListe As New Dictionary(Of Integer, String)
    Public KasaId As String
    Public KobiId As String
    Public YemekCeki As Boolean

    Public Sub New(ByVal gelen As String)
        ' The reply must hold a GirisResult object. The indexer returns Nothing for a missing key,
        ' so each ToString below needs its key present.
        Dim json = JsonConvert.DeserializeObject(Of JObject)(gelen)

        Ad = json("GirisResult")("ad").ToString
        ' alisveris and yemekCeki are converted straight from the token, while the later result
        ' classes pass their Booleans through CBool_.
        Alisveris = json("GirisResult")("alisveris")
        HataMesaji = json("GirisResult")("hata").ToString
        KasaId = json("GirisResult")("kasaID").ToString
        KobiId = json("GirisResult")("kobiID").ToString
        YemekCeki = json("GirisResult")("yemekCeki")
        ' The list is read as text and parsed again. This accepts either a real JSON array or a
        ' string holding one, and blank text leaves IndirimListe empty.
        Dim IndirimListeString = json("GirisResult")("indirimListe").ToString.Trim

        If Not String.IsNullOrWhiteSpace(IndirimListeString) Then
            Dim indirimListesi = JsonConvert.DeserializeObject(Of JArray)(IndirimListeString)
            If Not IsNothing(indirimListesi) Then
                For Each Item In indirimListesi
                    Dim itemobj = DirectCast(Item, JObject)
                    ' Each entry must be a JSON object or DirectCast throws. The CDbl_ result is
                    ' stored in a String-valued dictionary, and two entries whose ids give the
                    ' same key make Add throw.
                    IndirimListe.Add(CInt_(itemobj.SelectToken("id"), 0), CDbl_(itemobj.SelectToken("oran"), 0))
                Next
            End If
        End If

    End Sub
End Class

''Yemek çeki alışveriş bilgisi için istek
Class AlisverisBilgi
    Public gsm As String
    Public tutar As Double
    Public kadi As String
    Public sifre As String
End Class

''Yemek çeki alışveriş bilgisi istekten sonra gelen cevap 
Class AlisverisBilgiResult

    Public Ad As String
    Public AlisverisTutar As Double
    Public Gsm As String
    Public HataMesaji As String
    Public KartVarmi As Boolean
    Public Puan As Double
    Public Soyad As String
    Public UyeMi As Boolean

    Public Sub New(ByVal gelen As String)
        Dim json = JsonConvert.DeserializeObject(Of JObject)(gelen)

        Ad = json("AlisverisBilgiResult")("ad").ToString
        AlisverisTutar = CDbl_(json("AlisverisBilgiResult")("alisverisTutar"), 0)
        Gsm = json("AlisverisBilgiResult")("gsm").ToString
        HataMesaji = json("AlisverisBilgiResult")("hata").ToString
        KartVarmi = CBool_(json("AlisverisBilgiResult")("kartVarMi"), False)
        Puan = CDbl_(json("AlisverisBilgiResult")("puan"), 0)
        Soyad = json("AlisverisBilgiResult")("soyad").ToString
        UyeMi = CBool_(json("AlisverisBilgiResult")("uyeMi"), False)

    End Sub
End Class

''üye kayit bilgisinin istek 
Class UyeKayit
    Public kadi As String
    Public sifre As String
    Public gsm As String
    Public ad As String
    Public soyad As String
    ''' <summary>
    ''' Starts True for every new registration request unless the caller changes it; Copy carries it
    ''' into the SMS confirmation.
    ''' </summary>
    Public avantaj As Boolean = True
    Public tutar As Double
    Public sektorID As Integer
End Class

''üye kayit bilgisinin istekten sonra gelen cevap
Class UyeKayitResult

    Public Ad As String
    Public Avantaj As Boolean = True
    Public Gsm As String
    Public HataMesaji As String
    Public SektorId As Integer
    Public Soyad As String
    Public Tutar As Double

    Public Sub New(ByVal gelen As String)
        Dim json = JsonConvert.DeserializeObject(Of JObject)(gelen)
        Ad = json("UyeKayitResult")("ad").ToString
        ' The field's True initializer is always overwritten here, with CBool_ given False as its
        ' second argument.
        Avantaj = CBool_(json("UyeKayitResult")("avantaj"), False)
        Gsm = json("UyeKayitResult")("gsm").ToString
        HataMesaji = json("UyeKayitResult")("hata").ToString
        SektorId = CInt_(json("UyeKayitResult")("sektorID"), 0)
        Soyad = json("UyeKayitResult")("soyad").ToString
        Tutar = CDbl_(json("UyeKayitResult")("tutar"), 0)
    End Sub
End Class

''üye kayit bilgisinin istek
Class UyeKayitSmsOnay
    Inherits UyeKayit
    Public kod As String
    ''' <summary>
    ''' Copies each UyeKayit field and adds the SMS code. A field added to UyeKayit must also be
    ''' copied here, or the confirmation keeps that field's default.
    ''' </summary>
    Sub Copy(uyeKayit As UyeKayit, smsOnayKodu As String)
        Me.kadi = uyeKayit.kadi
        Me.sifre = uyeKayit.sifre
        Me.gsm = uyeKayit.gsm
        Me.ad = uyeKayit.ad
        Me.soyad = uyeKayit.soyad
        Me.avantaj = uyeKayit.avantaj
        Me.tutar = uyeKayit.tutar
        Me.sektorID = uyeKayit.sektorID
        Me.kod = smsOnayKodu
    End Sub
End Class

''üye kayit bilgisinin istekten sonra gelen cevap
Class UyeKayitSmsOnayResult
    Public HataMesaji As String
    Public Tutar As Double
    Public Puan As Double
    ''' <summary>
    ''' Avantaj is a Double here, while UyeKayit and UyeKayitResult hold it as a Boolean.
    ''' </summary>
    Public Avantaj As Double

    Public Sub New(ByVal gelen As String)
        Dim json = JsonConvert.DeserializeObject(Of JObject)(gelen)
        HataMesaji = json("UyeKayitSmsOnayResult")("hata").ToString
        Tutar = CDbl_(json("UyeKayitSmsOnayResult")("tutar"), 0)
        Puan = CDbl_(json("UyeKayitSmsOnayResult")("puan"), 0)
        Avantaj = CDbl_(json("UyeKayitSmsOnayResult")("avantaj"), 0)
    End Sub
End Class

''alış veriş bilgisinin isteği
Class AlisverisPuan
    Public kadi As String
    Public sifre As String
    Public gsm As String
    Public tutar As Double
    Public sektorID As Integer
    ''' <summary>
    ''' kartID and odemetip start at 0 unless the caller sets them, and AlisverisSon inherits these
    ''' defaults.
    ''' </summary>
    Public kartID As Long = 0
    Public puan As Double
    Public odemetip As Byte = 0
End Class

''alış veriş bilgisi isteğinden sonra gelen sms bilgisi
Class AlisverisSmsOnayResult

    Public Gsm As String
    Public HataMesaji As String
    Public KartId As Long
    Public Odemetip As Byte
    Public Puan As Double
    Public SektorId As Integer
    Public Tutar As Double

    Public Sub New(ByVal gelen As String)
        Dim json = JsonConvert.DeserializeObject(Of JObject)(gelen)
        Gsm = json("AlisverisSmsOnayResult")("gsm").ToString
        HataMesaji = json("AlisverisSmsOnayResult")("hata").ToString
        ' KartId and Odemetip are not read from the reply; they are always 0 after construction.
        KartId = 0
        Odemetip = 0
        Puan = CDbl_(json("AlisverisSmsOnayResult")("puan"), 0)
        SektorId = CInt_(json("AlisverisSmsOnayResult")("sektorID"), 0)
        Tutar = CDbl_(json("AlisverisSmsOnayResult")("tutar"), 0)
    End Sub
End Class

''alış veriş bilgisinin isteği
Class AlisverisSon
    Inherits AlisverisPuan
    Public kod As String
End Class

''alış veriş bilgisinin isteğinden sonra gelen cevap
Class AlisverisSonResult

    Public Avantaj As Double
    Public HataMesaji As String
    Public OdemeKartAd As String
    Public OdemeTip As Byte
    Public Puan As Double

    Public Sub New(ByVal gelen As String)
        Dim json = JsonConvert.DeserializeObject(Of JObject)(gelen)
        Avantaj = CDbl_(json("AlisverisSonResult")("avantaj"), 0)
        HataMesaji = json("AlisverisSonResult")("hata").ToString
        OdemeKartAd = json("AlisverisSonResult")("odemeKartAd").ToString
        ' OdemeTip is not read from the reply and is always 0; the other values come from the
        ' AlisverisSonResult object.
        OdemeTip = 0
        Puan = CDbl_(json("AlisverisSonResult")("puan"), 0)
    End Sub
End Class

Class IslemDonus
    Public IsError As Boolean = False
    Public Mesage As String
End Class
