Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

''' <summary>
''' Credentials pair for login; AlisverisBilgi, UyeKayit and AlisverisPuan each declare their own
''' kadi and sifre fields rather than inheriting them from here.
''' </summary>
Friend Class KullaniciGiris
    Public kadi As String
    Public sifre As String

End Class

Friend Class GirisResult

    Public Ad As String
    Public Alisveris As Boolean
    Public HataMesaji As String
    ''' <summary>
    ''' Keyed by each indirimListe entry's id, with its oran stored as text; stays empty when the
    ''' list is blank or null.
    ''' </summary>
    Public IndirimListe As New Dictionary(Of Integer, String)
    Public KasaId As String
    Public KobiId As String
    Public YemekCeki As Boolean

    ''' <summary>
    ''' Expects text shaped as {"GirisResult": {...}}; the JObject indexer yields Nothing for a
    ''' missing key, so a missing wrapper or a missing ad, hata, kasaID or kobiID field makes
    ''' ToString throw.
    ''' </summary>
    Public Sub New(ByVal gelen As String)
        Dim jso As JObject = JsonConvert.DeserializeObject(Of JObject)(gelen)

        Ad = jso("GirisResult")("ad").ToString
        ' Alisveris and YemekCeki convert the token directly, unlike the Boolean fields of the
        ' other results, which pass through CBool_ with False as the second argument.
        Alisveris = jso("GirisResult")("alisveris")
        HataMesaji = jso("GirisResult")("hata").ToString
        KasaId = jso("GirisResult")("kasaID").ToString
        KobiId = jso("GirisResult")("kobiID").ToString
        YemekCeki = jso("GirisResult")("yemekCeki")

        ' ToString covers two forms: an embedded array prints as its JSON text and a string value
        ' prints as its contents, so either is re-parsed as a JArray below; a JSON null prints as
        ' an empty string and is skipped.
        Dim strIndirimListe As String = jso("GirisResult")("indirimListe").ToString.Trim
        If Not String.IsNullOrWhiteSpace(strIndirimListe) Then
            Dim jresIndirim As JArray = JsonConvert.DeserializeObject(Of JArray)(strIndirimListe)
            If IsNothing(jresIndirim) = False Then
                ' Each element must be an object or the For Each cast throws, and a repeated id
                ' makes Dictionary.Add throw; for example {"id":3,"oran":12.5} gives key 3 with
                ' value "12.5", and because CStr formats with the current culture that value is
                ' "12,5" under Turkish settings.
                For Each res As JObject In jresIndirim
                    IndirimListe.Add(CInt_(res.SelectToken("id"), 0), CStr(CDbl_(res.SelectToken("oran"), 0)))
                Next
            End If
        End If

    End Sub

End Class

''' <summary>
''' Lookup request by gsm for a purchase of tutar.
''' </summary>
Friend Class AlisverisBilgi
    Public gsm As String
    Public tutar As Double
    Public kadi As String
    Public sifre As String
End Class

Friend Class AlisverisBilgiResult

    Public Ad As String
    Public AlisverisTutar As Double
    Public Gsm As String
    Public HataMesaji As String
    Public KartVarmi As Boolean
    Public Puan As Double
    Public Soyad As String
    Public UyeMi As Boolean

    ''' <summary>
    ''' Uses the same wrapper rule with {"AlisverisBilgiResult": {...}}; the string fields throw if
    ''' absent, while the numeric and Boolean fields pass through CDbl_ and CBool_ with 0 or False
    ''' as the second argument.
    ''' </summary>
    Public Sub New(ByVal gelen As String)
        Dim jso As JObject = JsonConvert.DeserializeObject(Of JObject)(gelen)

        Ad = jso("AlisverisBilgiResult")("ad").ToString
        AlisverisTutar = CDbl_(jso("AlisverisBilgiResult")("alisverisTutar"), 0)
        Gsm = jso("AlisverisBilgiResult")("gsm").ToString
        HataMesaji = jso("AlisverisBilgiResult")("hata").ToString
        KartVarmi = CBool_(jso("AlisverisBilgiResult")("kartVarMi"), False)
        Puan = CDbl_(jso("AlisverisBilgiResult")("puan"), 0)
        Soyad = jso("AlisverisBilgiResult")("soyad").ToString
        UyeMi = CBool_(jso("AlisverisBilgiResult")("uyeMi"), False)

    End Sub

End Class

''' <summary>
''' avantaj starts True unless the caller sets it otherwise.
''' </summary>
Friend Class UyeKayit
    Public kadi As String
    Public sifre As String
    Public gsm As String
    Public ad As String
    Public soyad As String
    Public avantaj As Boolean = True
    Public tutar As Double
    Public sektorID As Integer
End Class

Friend Class UyeKayitResult

    Public Ad As String
    ''' <summary>
    ''' The True initializer is always overwritten in the constructor.
    ''' </summary>
    Public Avantaj As Boolean = True
    Public Gsm As String
    Public HataMesaji As String
    Public SektorId As Integer
    Public Soyad As String
    Public Tutar As Double

    Public Sub New(ByVal gelen As String)
        Dim jso As JObject = JsonConvert.DeserializeObject(Of JObject)(gelen)

        Ad = jso("UyeKayitResult")("ad").ToString
        Avantaj = CBool_(jso("UyeKayitResult")("avantaj"), False)
        Gsm = jso("UyeKayitResult")("gsm").ToString
        HataMesaji = jso("UyeKayitResult")("hata").ToString
        SektorId = CInt_(jso("UyeKayitResult")("sektorID"), 0)
        Soyad = jso("UyeKayitResult")("soyad").ToString
        Tutar = CDbl_(jso("UyeKayitResult")("tutar"), 0)

    End Sub

End Class

''' <summary>
''' Confirmation request that carries every sign-up field plus kod.
''' </summary>
Friend Class UyeKayitSmsOnay
    Inherits UyeKayit
    Public kod As String

    ''' <summary>
    ''' Copies field by field, so a field added to UyeKayit must also be added here or it goes out
    ''' unset in the confirmation.
    ''' </summary>
    Public Sub Copy(ByVal uyeKayit As UyeKayit, ByVal smsOnayKodu As String)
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

Friend Class UyeKayitSmsOnayResult

    Public HataMesaji As String
    Public Tutar As Double
    Public Puan As Double
    ''' <summary>
    ''' Avantaj is read as a number here, while the sign-up request and UyeKayitResult carry it as a
    ''' Boolean.
    ''' </summary>
    Public Avantaj As Double

    Public Sub New(ByVal gelen As String)
        Dim jso As JObject = JsonConvert.DeserializeObject(Of JObject)(gelen)

        HataMesaji = jso("UyeKayitSmsOnayResult")("hata").ToString
        Tutar = CDbl_(jso("UyeKayitSmsOnayResult")("tutar"), 0)
        Puan = CDbl_(jso("UyeKayitSmsOnayResult")("puan"), 0)
        Avantaj = CDbl_(jso("UyeKayitSmsOnayResult")("avantaj"), 0)

    End Sub

End Class

''' <summary>
''' kartID and odemetip start at 0 and keep that value unless the caller sets them.
''' </summary>
Friend Class AlisverisPuan
    Public kadi As String
    Public sifre As String
    Public gsm As String
    Public tutar As Double
    Public sektorID As Integer
    Public kartID As Long = 0
    Public puan As Double
    Public odemetip As Byte = 0
End Class

Friend Class AlisverisSmsOnayResult

    Public Gsm As String
    Public HataMesaji As String
    Public KartId As Long
    Public Odemetip As Byte
    Public Puan As Double
    Public SektorId As Integer
    Public Tutar As Double

    Public Sub New(ByVal gelen As String)
        Dim jso As JObject = JsonConvert.DeserializeObject(Of JObject)(gelen)

        Gsm = jso("AlisverisSmsOnayResult")("gsm").ToString
        HataMesaji = jso("AlisverisSmsOnayResult")("hata").ToString
        ' KartId and Odemetip are always set to 0 here rather than read from the response.
        KartId = 0
        Odemetip = 0
        Puan = CDbl_(jso("AlisverisSmsOnayResult")("puan"), 0)
        SektorId = CInt_(jso("AlisverisSmsOnayResult")("sektorID"), 0)
        Tutar = CDbl_(jso("AlisverisSmsOnayResult")("tutar"), 0)

    End Sub

End Class

''' <summary>
''' Final spend request, made of the AlisverisPuan fields plus kod.
''' </summary>
Friend Class AlisverisSon
    Inherits AlisverisPuan
    Public kod As String
End Class

Friend Class AlisverisSonResult

    Public Avantaj As Double
    Public HataMesaji As String
    Public OdemeKartAd As String
    Public OdemeTip As Byte
    Public Puan As Double

    ''' <summary>
    ''' Reads from the AlisverisSonResult wrapper; hata and odemeKartAd must be present or ToString
    ''' throws.
    ''' </summary>
    Public Sub New(ByVal gelen As String)
        Dim jso As JObject = JsonConvert.DeserializeObject(Of JObject)(gelen)

        Avantaj = CDbl_(jso("AlisverisSonResult")("avantaj"), 0)
        HataMesaji = jso("AlisverisSonResult")("hata").ToString
        OdemeKartAd = jso("AlisverisSonResult")("odemeKartAd").ToString
        ' OdemeTip is not read from the response and is always 0.
        OdemeTip = 0
        Puan = CDbl_(jso("AlisverisSonResult")("puan"), 0)

    End Sub

End Class

''' <summary>
''' Generic outcome holder; IsError stays False unless set, and Mesage carries the text.
''' </summary>
Friend Class IslemDonus

    Public IsError As Boolean = False
    Public Mesage As String

End Class
