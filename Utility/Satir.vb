' Builds one line object from a DataRow, converting numeric columns through Sabitler.Conv with a
' zero fallback and text columns through ToString. Construction also runs two more queries per
' line. E_FATURA_GET_SATICI_KODU is keyed by the Belge's Cari, the stock and the barcode, and
' E_FATURA_SERI_NOLAR is keyed by the Belge ID and this line's ID.
Imports System.Data

Public Class Satir
    Public Id As Int64
    Public Stok As Int64
    Public Barkod As String
    Public Kod As String
    Public MiktarFis As Decimal
    Public MiktarBedelsiz As Decimal
    Public DovizAd As String
    Public Tutar As Decimal
    Public ToplamKdv As Decimal
    Public HesaplananTutar As Decimal
    Public IskontoHesap As Decimal
    Public KdvToptanOran As Decimal
    Public MuhafiyetKodu As Integer
    Public MuafiyetAciklama As String
    Public ToplamOtv As Decimal
    Public StokOtvListeKod As String
    Public StokOtvListeAd As String
    Public ToplamTevkif As Decimal
    Public Tevkif As Decimal
    Public TevkifatKodu As Int32
    Public TevkifatListeAdi As String
    ''' <summary>
    ''' Holds the name unaltered; only the Ad getter rewrites it.
    ''' </summary>
    Private _ad As String
    Public Fiyat As Decimal
    Public ToplamSatirIskontosu As Decimal
    Public ToplamFisIskontosu As Decimal
    ''' <summary>
    ''' Backing store for StokBrimListeAd. It is unrelated to the public StokBirimAd field, despite
    ''' the similar name.
    ''' </summary>
    Private _stokBirimAd As String
    Public IhracatKabKod As String
    Public IhracakKabAd As String
    Public IhracatKabNo As String
    Public IhracatKAbAdet As String
    Public Aciklama As String
    Public Gtipno As String
    Private _Kur As Decimal


    Public StokBirimAd As String
    Public Iskonto As String
    Public YerelFiyat As Decimal
    Public Uts As String
    Public UtsLotKodu As String
    Public SonKullanimTarihi As String
    Public KullaniciTanimli As String
    ''' <summary>
    ''' Stays Nothing, not empty, when the line has no serial numbers.
    ''' </summary>
    Public SeriNolar As List(Of String)
    Public SaticiKodu As String
    Public PartiNo As String

    Public Property Ad As String
        Get
            ' Every "&" reads as a space, so "A&B" returns "A B". The constructor sets _ad from
            ' ToString, so it is non-null afterwards.
            Return _ad.Replace("&", " ")
        End Get
        Set(ByVal value As String)
            _ad = value
        End Set
    End Property

    Property StokBrimListeAd As String
        Get
            ' The check runs on read, not on assignment. The constructor stores an empty code
            ' without error, and the exception, which names the product, appears only when this
            ' value is first requested.
            If _stokBirimAd.IsEmpty Then Throw New UtilityException(Ad & " Bu ürün için uluslar arası birim kodu seçilmemiş", "Xml.BirimKotrol")
            Return _stokBirimAd
        End Get
        Set(ByVal value As String)
            _stokBirimAd = value
        End Set
    End Property

    ''' <summary>
    ''' A plain pass-through to _Kur with no conversion or check.
    ''' </summary>
    Property Kur As Decimal
        Get
            Return _Kur
        End Get
        Set(ByVal value As Decimal)
            _Kur = value
        End Set
    End Property

    Public Sub New(ByVal r As DataRow, ByVal belge As Belge)

        Id = Sabitler.Conv.Clng_(r("ID"), 0L)
        Stok = Sabitler.Conv.Clng_(r("STOK"), 0L)
        Barkod = r("BARKOD").ToString
        Kod = r("KOD").ToString
        MiktarFis = Sabitler.Conv.CDec_(r("MIKTAR_FIS"), 0D)
        MiktarBedelsiz = Sabitler.Conv.CDec_(r("MIKTAR_BEDELSIZ"), 0D)
        DovizAd = r("DOVIZ_AD").ToString
        Tutar = Sabitler.Conv.CDec_(r("TUTAR"), 0D)
        ToplamKdv = Sabitler.Conv.CDec_(r("TOPLAM_KDV"), 0D)
        HesaplananTutar = Sabitler.Conv.CDec_(r("HESAPLANAN_TUTAR"), 0D)
        IskontoHesap = Sabitler.Conv.CDec_(r("ISKONTO_HESAP"), 0D)
        KdvToptanOran = Sabitler.Conv.CDec_(r("KDV_TOPTAN"), 0D)
        MuhafiyetKodu = Sabitler.Conv.CInt_(r("MUHAFIYET_KODU"), 0)
        MuafiyetAciklama = r("MUAFIYET_ACIKLAMA").ToString
        ToplamOtv = Sabitler.Conv.CDec_(r("TOPLAM_OTV"), 0D)
        StokOtvListeKod = r("STOK_OTV_LISTE_KOD").ToString
        StokOtvListeAd = r("STOK_OTV_LISTE_AD").ToString
        ToplamTevkif = Sabitler.Conv.CDec_(r("TOPLAM_TEVKIF"), 0D)
        Me.Tevkif = Sabitler.Conv.CDec_(r("TEVKIF"), 0D)
        TevkifatKodu = Sabitler.Conv.CInt_(r("TEVKIFAT_KODU"), 0)
        TevkifatListeAdi = r("TEVKIFAT_LISTE_ADI").ToString
        Ad = r("AD").ToString
        Fiyat = Sabitler.Conv.CDec_(r("FIYAT"), 0D)
        StokBrimListeAd = r("FK_STOK_BRIM_EFATURA").ToString
        Aciklama = r("ACIKLAMA").ToString
        Gtipno = r("GTIPNO").ToString
        Kur = Sabitler.Conv.CDec_(r("KUR"), 0D)
        StokBirimAd = r("STOK_BIRIM_AD").ToString
        Iskonto = r("ISKONTO").ToString
        YerelFiyat = Sabitler.Conv.CDec_(r("YEREL_FIYAT"), 0D)
        ToplamSatirIskontosu = Sabitler.Conv.CDec_(r("TOPLAM_SATIR_ISKONTOSU"), 0D)
        ToplamFisIskontosu = Sabitler.Conv.CDec_(r("TOPLAM_FIS_ISKONTOSU"), 0D)
        ' When the table lacks one of these optional columns, the field gets a NOT_ marker instead
        ' of an empty string, so a missing column can be told apart from an empty value.
        Uts = If(r.Table.Columns.Contains("UTS"), r("UTS").ToString, "NOT_UTS")
        UtsLotKodu = If(r.Table.Columns.Contains("LOT"), r("LOT").ToString, "NOT_LOT")
        SonKullanimTarihi = If(r.Table.Columns.Contains("SKT"), r("SKT").ToString, "NOT_SKT")
        KullaniciTanimli = If(r.Table.Columns.Contains("DIGER"), r("DIGER").ToString, "NOT_DIGER")
        PartiNo = If(r.Table.Columns.Contains("PARTINO"), r("PARTINO").ToString, "NOT_PARTINO")
        IhracakKabAd = r("IKC_AD").ToString
        IhracatKabKod = r("IKC_KOD").ToString
        IhracatKabNo = r("IHRACAT_KAB_NO").ToString
        IhracatKAbAdet = r("IHRACAT_KAB_ADET").ToString
        ' Single quotes in the barcode are doubled for the query literal, so O'K is sent as O''K.
        SaticiKodu = DataLayer.GetInstance.GetString("EXEC E_FATURA_GET_SATICI_KODU @CARI=" & belge.Cari & ", @STOK =" & Stok & " , @BARKOD='" & Barkod.Replace("'", "''") & "'").Value
        ' Must run after Id is set, because the serial query filters by this line's ID.
        GetSeriNo(belge.Id)

    End Sub

    Private Sub GetSeriNo(ByVal fisId As Int64)

        Dim sorgu As String = "EXEC E_FATURA_SERI_NOLAR @FIS = " & fisId & ",@FIS_DETAY=" & Me.Id
        Using SeriNoTable = DataLayer.GetInstance.GetDataTable(sorgu).Value
            If Not IsNothing(SeriNoTable) AndAlso SeriNoTable.Rows.Count > 0 Then
                SeriNolar = New List(Of String)
                For Each row As DataRow In SeriNoTable.Rows
                    SeriNolar.Add(Sabitler.ClearText(row("SERI_NO").ToString, False))
                Next
            End If
        End Using

    End Sub
End Class
