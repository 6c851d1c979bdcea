' Holds plain request classes with public fields, and response classes that each build themselves
' from a JSON string. Every response constructor parses the text into a JObject, reads one root
' property named exactly like the class, and copies its camelCase members into PascalCase fields,
' so the reply must use that wrapper name and spelling. UyeKayitSmsOnay and AlisverisSon extend
' earlier request classes with a kod field, and UyeKayitSmsOnay can fill itself from a UyeKayit
' plus a code.
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Class KullaniciGiris
    Public kadi As String
    Public sifre As String
End Class
Class GirisResult
    Public Ad As String
    Public Alisveris As Boolean
    Public HataMesaji As String
    ''' <summary>
    ''' Keys come from each item's id; the rate from oran is stored as text because the dictionary's
    ''' value type is String.
    ''' </summary>
    Public IndirimListe As New Dictionary(Of Integer, String)()
    Public KasaId As String
    Public KobiId As String
    Public YemekCeki As Boolean
    ''' <summary>
    ''' Throws if gelen is not a JSON object or has no GirisResult property; a missing text member
    ''' also fails, since ToString is then called on Nothing.
    ''' </summary>
    Public Sub New(gelen As String)
        Dim parsed As JObject = JsonConvert.DeserializeObject(Of JObject)(gelen)

        Ad = parsed("GirisResult")("ad").ToString()
        ' CBool applies JToken's own Boolean conversion, which throws when the member is missing.
        Alisveris = CBool(parsed("GirisResult")("alisveris"))
        HataMesaji = parsed("GirisResult")("hata").ToString()
        KasaId = parsed("GirisResult")("kasaID").ToString()
        KobiId = parsed("GirisResult")("kobiID").ToString()
        YemekCeki = CBool(parsed("GirisResult")("yemekCeki"))

        ' indirimListe is turned into text and parsed again, so it may arrive either as a JSON
        ' array or as a string holding one; a JSON null gives an empty string and the list stays
        ' empty.
        Dim str2 As String = parsed("GirisResult")("indirimListe").ToString().Trim()

        If str2 <> "" Then
            Dim ScanList As JArray = JsonConvert.DeserializeObject(Of JArray)(str2)
            ' DeserializeObject returns Nothing when the text is the literal null.
            If Not IsNothing(ScanList) Then
                ' Every element must be an object or the For Each cast throws, and a repeated id
                ' makes Dictionary.Add throw, which aborts the constructor.
                For Each item As JObject In ScanList
                    IndirimListe.Add(
                        CInt_(item.SelectToken("id"), 0),
                        CDbl_(item.SelectToken("oran"), 0)
                    )
                Next
            End If
        End If
    End Sub
End Class
Class AlisverisBilgi
    Public gsm As String
    Public tutar As Double
    Public kadi As String
    Public sifre As String
End Class
Class AlisverisBilgiResult
    Public Ad As String
    Public AlisverisTutar As Double
    Public Gsm As String
    Public HataMesaji As String
    Public KartVarmi As Boolean
    Public Puan As Double
    Public Soyad As String
    Public UyeMi As Boolean
    Public Sub New(gelen As String)
        Dim parsed As JObject = JsonConvert.DeserializeObject(Of JObject)(gelen)

        Ad = parsed("AlisverisBilgiResult")("ad").ToString()
        ' Numeric and flag members go through CDbl_ and CBool_ with a second argument of 0 or
        ' False, while text members still call ToString and need the member present.
        AlisverisTutar = CDbl_(parsed("AlisverisBilgiResult")("alisverisTutar"), 0)
        Gsm = parsed("AlisverisBilgiResult")("gsm").ToString()
        HataMesaji = parsed("AlisverisBilgiResult")("hata").ToString() 'hata
        KartVarmi = CBool_(parsed("AlisverisBilgiResult")("kartVarMi"), False)
        Puan = CDbl_(parsed("AlisverisBilgiResult")("puan"), 0)
        Soyad = parsed("AlisverisBilgiResult")("soyad").ToString()
        UyeMi = CBool_(parsed("AlisverisBilgiResult")("uyeMi"), False)
    End Sub
End Class

Class UyeKayit
    Public kadi As String
    Public sifre As String
    Public gsm As String
    Public ad As String
    Public soyad As String
    ''' <summary>
    ''' Starts True; UyeKayitResult reads the reply's avantaj as a Boolean, but
    ''' UyeKayitSmsOnayResult reads it as a number.
    ''' </summary>
    Public avantaj As Boolean = True
    Public tutar As Double
    Public sektorID As Integer
End Class
Class UyeKayitResult
    Public Ad As String
    Public Avantaj As Boolean = True
    Public Gsm As String
    Public HataMesaji As String
    Public SektorId As Integer
    Public Soyad As String
    Public Tutar As Double
    Public Sub New(gelen As String)
        Dim parsed As JObject = JsonConvert.DeserializeObject(Of JObject)(gelen)
        Ad = parsed("UyeKayitResult")("ad").ToString()
        Avantaj = CBool_(parsed("UyeKayitResult")("avantaj"), False)
        Gsm = parsed("UyeKayitResult")("gsm").ToString()
        HataMesaji = parsed("UyeKayitResult")("hata").ToString() 'hata
        SektorId = CInt_(parsed("UyeKayitResult")("sektorID"), 0)
        Soyad = parsed("UyeKayitResult")("soyad").ToString()
        Tutar = CDbl_(parsed("UyeKayitResult")("tutar"), 0)
    End Sub
End Class
Class UyeKayitSmsOnay
    Inherits UyeKayit
    Public kod As String
    ''' <summary>
    ''' Copies all eight fields declared in UyeKayit, then the code; a field added to UyeKayit must
    ''' be added here too, or it keeps its default here.
    ''' </summary>
    Public Sub Copy(uyeKayit As UyeKayit, smsOnayKodu As String)
        kadi = uyeKayit.kadi
        sifre = uyeKayit.sifre
        gsm = uyeKayit.gsm
        ad = uyeKayit.ad
        soyad = uyeKayit.soyad
        avantaj = uyeKayit.avantaj
        tutar = uyeKayit.tutar
        sektorID = uyeKayit.sektorID

        kod = smsOnayKodu
    End Sub
End Class
Class UyeKayitSmsOnayResult
    Public HataMesaji As String
    Public Tutar As Double
    Public Puan As Double
    Public Avantaj As Double
    Public Sub New(gelen As String)
        Dim parsed As JObject = JsonConvert.DeserializeObject(Of JObject)(gelen)

        HataMesaji = parsed("UyeKayitSmsOnayResult")("hata").ToString()
        Tutar = CDbl_(parsed("UyeKayitSmsOnayResult")("tutar"), 0)
        Puan = CDbl_(parsed("UyeKayitSmsOnayResult")("puan"), 0)
        Avantaj = CDbl_(parsed("UyeKayitSmsOnayResult")("avantaj"), 0)
    End Sub
End Class
Class AlisverisPuan
    Public kadi As String
    Public sifre As String
    Public gsm As String
    Public tutar As Double
    Public sektorID As Integer
    Public kartID As Long = 0
    Public puan As Double
    Public odemetip As Byte = 0
End Class
Class AlisverisSmsOnayResult
    Public Gsm As String
    Public HataMesaji As String
    Public KartId As Long
    Public Odemetip As Byte
    Public Puan As Double
    Public SektorId As Integer
    Public Tutar As Double
    Public Sub New(gelen As String)
        Dim parsed As JObject = JsonConvert.DeserializeObject(Of JObject)(gelen)

        Gsm = parsed("AlisverisSmsOnayResult")("gsm").ToString()
        HataMesaji = parsed("AlisverisSmsOnayResult")("hata").ToString()
        ' KartId and Odemetip are not read from the reply; assigning Nothing to these value types
        ' leaves them 0.
        KartId = Nothing
        Odemetip = Nothing
        Puan = CDbl_(parsed("AlisverisSmsOnayResult")("puan"), 0)
        SektorId = CInt_(parsed("AlisverisSmsOnayResult")("sektorID"), 0)
        Tutar = CDbl_(parsed("AlisverisSmsOnayResult")("tutar"), 0)
    End Sub
End Class
''' <summary>
''' Adds only kod to AlisverisPuan and has no Copy method, so callers set each field themselves.
''' </summary>
Class AlisverisSon
    Inherits AlisverisPuan
    Public kod As String
End Class
Class AlisverisSonResult
    Public Avantaj As Double
    Public HataMesaji As String
    Public OdemeKartAd As String
    Public OdemeTip As Byte
    Public Puan As Double
    Public Sub New(gelen As String)
        Dim parsed As JObject = JsonConvert.DeserializeObject(Of JObject)(gelen)

        Avantaj = CDbl_(parsed("AlisverisSonResult")("avantaj"), 0)
        HataMesaji = parsed("AlisverisSonResult")("hata").ToString()
        OdemeKartAd = parsed("AlisverisSonResult")("odemeKartAd").ToString()
        ' OdemeTip is never read from the reply and stays 0.
        OdemeTip = Nothing
        Puan = CDbl_(parsed("AlisverisSonResult")("puan"), 0)
    End Sub
End Class
Class IslemDonus
    Public IsError As Boolean = False
    Public Mesage As String
End Class
