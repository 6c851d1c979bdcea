''' <summary>
''' Plain snapshot of a masaBtn's table fields, taken by Kopyala and written back by Uygula, so the
''' state of a table button can be held apart from the control and restored later.
''' </summary>
Public Class AcikMasaBilgi
    Public Id As Long
    Public UstId As Long
    Public GunNo As String
    Public AktifKisiSayisi As Long
    Public Tutar As Decimal
    Public GarsonAd As String
    Public Saat As String
    Public Tarih As Date
    Public KisiSayisi As Integer
    Public UstAd As String
    Public GarsonId As Long
    Public SonUrunGidis As Long
    Public Ad As String
    Public Notu As String
    Public Toltip As String
    Public AdisyonYazildi As Boolean
    Public MarslanmamisUrunSayisi As Integer
    Public DoluMasa As Boolean
    Public Dolu As Boolean
    Public MasaKartNo As String

    ''' <summary>
    ''' Reads every field from the given button, taking the Id through GetId. The field list must
    ''' stay matched with Uygula, or a copy-and-restore round trip will lose the fields that are
    ''' missing from one side.
    ''' </summary>
    Public Shared Function Kopyala(m As masaBtn) As AcikMasaBilgi

        Return New AcikMasaBilgi With {
            .Id = m.GetId,
            .UstId = m.UstId,
            .GunNo = m.GunNo,
            .AktifKisiSayisi = m.AktifKisiSayisi,
            .Tutar = m.Tutar,
            .GarsonAd = m.GarsonAd,
            .Saat = m.Saat,
            .Tarih = m.Tarih,
            .KisiSayisi = m.KisiSayisi,
            .UstAd = m.UstAd,
            .GarsonId = m.GarsonId,
            .SonUrunGidis = m.SonUrunGidis,
            .Ad = m.Ad,
            .Notu = m.Notu,
            .Toltip = m.Toltip,
            .AdisyonYazildi = m.AdisyonYazildi,
            .MarslanmamisUrunSayisi = m.MarslanmamisUrunSayisi,
            .DoluMasa = m.DoluMasa,
            .Dolu = m.Dolu,
            .MasaKartNo = m.MasaKartNo
        }

    End Function

    ''' <summary>
    ''' Writes every stored field back onto the target button, setting the Id through SetId. A field
    ''' added to the class has to be added here and in Kopyala.
    ''' </summary>
    Public Sub Uygula(kime As masaBtn)
        kime.SetId(Id)
        kime.UstId = UstId
        kime.GunNo = GunNo
        kime.AktifKisiSayisi = AktifKisiSayisi
        kime.Tutar = Tutar
        kime.GarsonAd = GarsonAd
        kime.Saat = Saat
        kime.Tarih = Tarih
        kime.KisiSayisi = KisiSayisi
        kime.UstAd = UstAd
        kime.GarsonId = GarsonId
        kime.SonUrunGidis = SonUrunGidis
        kime.Ad = Ad
        kime.Notu = Notu
        kime.Toltip = Toltip
        kime.AdisyonYazildi = AdisyonYazildi
        kime.MarslanmamisUrunSayisi = MarslanmamisUrunSayisi
        kime.DoluMasa = DoluMasa
        kime.Dolu = Dolu
        kime.MasaKartNo = MasaKartNo
    End Sub

    ''' <summary>
    ''' Ad, UstAd, MasaKartNo and GarsonAd are upper-cased before the test, so they match only when
    ''' aranan is already in upper case. Notu, Toltip and GunNo are compared case-sensitively. Tutar
    ''' matches by prefix of its string: with Tutar 125, "12" matches but "25" does not. Each field
    ''' has its own null check, so a missing field just counts as no match.
    ''' </summary>
    Public Function Containss(aranan As String) As Boolean
        Return (Not IsNothing(Ad) AndAlso Ad.ToUpper.Contains(aranan)) Or
            (Not IsNothing(UstAd) AndAlso UstAd.ToUpper.Contains(aranan)) Or
            (Not IsNothing(MasaKartNo) AndAlso MasaKartNo.ToUpper.Contains(aranan)) Or
            (Not IsNothing(GarsonAd) AndAlso GarsonAd.ToUpper.Contains(aranan)) Or
            (Not IsNothing(Notu) AndAlso Notu.Contains(aranan)) Or
            (Not IsNothing(Tutar) AndAlso Tutar.ToString.StartsWith(aranan)) Or
            (Not IsNothing(Toltip) AndAlso Toltip.Contains(aranan)) Or
            (Not IsNothing(GunNo) AndAlso GunNo.Contains(aranan))
    End Function
End Class
