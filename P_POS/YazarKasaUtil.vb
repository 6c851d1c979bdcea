Imports System.Runtime.CompilerServices
Imports BaseClass
Imports Dapper
Imports Extensions
Imports ImpProSimDLLNet

''' <summary>
''' Process-wide state for the attached fiscal register is kept in Shared fields: brand, device
''' identity, network address, cashier credentials and card lists. Every caller reads and writes the
''' same values, and an assignment anywhere is visible everywhere at once.
''' </summary>
Public Class YazarKasaUtil

    Public Shared Serino As String
    Public Shared CihazModel As String
    ''' <summary>
    ''' Marka defaults to None, which NoKasa treats as no register. HasPuan, HasVeresiye and
    ''' HasBakiye still return True for None.
    ''' </summary>
    Public Shared Marka As Markalar = Markalar.None
    Public Shared IsyeriNo As Integer
    Public Shared YemekCekiUygulamasiYuklu As Boolean = False
    Public Shared BankaUygulamasiYuklu As Boolean
    Public Shared TerminalNo As Integer
    Public Shared Versiyon As Integer
    Public Shared Port As Integer
    Public Shared Ip As String
    Public Shared Mac As String

    ''' <summary>
    ''' YukluYemekCekleri starts as Nothing, so code that enumerates it has to handle that case
    ''' until a list is assigned.
    ''' </summary>
    Public Shared YukluYemekCekleri As List(Of Long)


    ''' <summary>
    ''' The numbers are sparse: there is no 2, nothing from 7 to 10, and nothing from 13 to 19.
    ''' IsGeneric compares them by size, so the number chosen for a new brand decides whether it
    ''' counts as generic.
    ''' </summary>
    Public Enum Markalar
        None = 0
        Vera = 1
        Hugin = 3
        Beko = 4
        Mx = 5
        Sybeno = 6
        Omni = 11
        Azer = 12
        Profilo = 20
        Inpos = 21
        Pelnovan = 22
        SybenoV2 = 23
        Quadanex = 24
        AzerNba = 25
        HuginS1 = 26
        Landedor = 27
        OdeAl = 28
    End Enum

    Private Shared _mobilPoslar As List(Of Long)
    Public Shared WriteOnly Property MobilPoslar As List(Of Long)
        Set(value As List(Of Long))
            _mobilPoslar = value
        End Set
    End Property
    Public Shared MacKontolOncesiIp As String
    Private Shared _yemekCekiFisiNakitKesilecekler As List(Of Long)
    ''' <summary>
    ''' This list can only be read through IsNakitKesilecekYemekCeki. Assigning Nothing makes that
    ''' check return False for every card.
    ''' </summary>
    Public Shared WriteOnly Property YemekCekiFisiNakitKesilecekler As List(Of Long)
        Set(value As List(Of Long))
            _yemekCekiFisiNakitKesilecekler = value
        End Set
    End Property
    Public Shared VendorSerial As String
    Public Shared VendorName As String
    Public Shared VendorModel As String
    Public Shared KasiyerId As Integer
    Public Shared KasiyerAd As String
    Public Shared KasiyerSifre As String
    Public Shared SuperSifre As String

    Public Shared TekSatir As Boolean
    Public Shared AltBaslik1 As String
    Public Shared AltBaslik2 As String

    Public Shared DevamliDepartmanSat As Boolean = False
    Public Shared BarkodYazdir As Boolean = False
    Public Shared FisLimiti As Decimal = 4400

    ''' <summary>
    ''' Scans BankaAqdenBankaBilgisiListesi in order and returns the first entry whose Aq matches,
    ''' so with duplicates the earliest wins. On a miss it returns a new AdId rather than Nothing,
    ''' so callers must check its fields to detect that nothing was found.
    ''' </summary>
    Public Shared Function GetAQToId(aq As Long) As AdId
        For Each i In BankaAqdenBankaBilgisiListesi
            If i.Aq = aq Then Return i
        Next
        Return New AdId()
    End Function
    ''' <summary>
    ''' Does the same scan keyed on Id instead of Aq. The list starts empty, so until it is filled
    ''' both lookups return a new AdId.
    ''' </summary>
    Public Shared Function GetIdToAQ(id As Long) As AdId
        For Each i In BankaAqdenBankaBilgisiListesi
            If i.Id = id Then Return i
        Next
        Return New AdId()
    End Function
    ''' <summary>
    ''' Searches Sabitler.TahsilatButonlariInfoListData by BKM and copies AD and ID into a new AdId.
    ''' Unlike the two lookups above, it never returns a stored object, and Aq stays at its default.
    ''' </summary>
    Public Shared Function GetYemekCekiAQToId(aq As Long) As AdId
        For Each i In Sabitler.TahsilatButonlariInfoListData
            If i.BKM = aq Then Return New AdId() With {.Ad = i.AD, .Id = i.ID}
        Next
        Return New AdId()
    End Function

    ''' <summary>
    ''' Compares by absolute value: ids -5 and 5 both match a stored 5, but a negative number stored
    ''' in the list never matches. Returns False when no list was assigned.
    ''' </summary>
    Public Shared Function IsNakitKesilecekYemekCeki(kartId As Long) As Boolean
        If IsNothing(_yemekCekiFisiNakitKesilecekler) Then Return False
        Return _yemekCekiFisiNakitKesilecekler.Contains(Math.Abs(kartId))
    End Function
    ''' <summary>
    ''' Initialized as an empty list when the type loads; GetAQToId and GetIdToAQ read from it.
    ''' </summary>
    Public Shared BankaAqdenBankaBilgisiListesi As New List(Of AdId)

    ' joined from P_POS.vb (left-out copy): members the built program calls
    ''' <summary>
    ''' A list never set (Nothing) counts the same as an empty one.
    ''' </summary>
    Public Shared ReadOnly Property HasMobilPos As Boolean
        Get
            If IsNothing(_mobilPoslar) Then Return False
            Return _mobilPoslar.Count > 0
        End Get
    End Property

    Public Shared Function IsMobilPos(kartId As Long) As Boolean
        If IsNothing(_mobilPoslar) Then Return False
        Return _mobilPoslar.Contains(kartId)
    End Function
End Class
''' <summary>
''' Each capability check returns value.In over a fixed list of brands. A new brand must be added to
''' every list whose feature it supports, except IsGeneric, which tests by number.
''' </summary>
Module YazarkasaMarkalariEctensions
    <Extension>
    Public Function HasLimitAsimiKontrolu(value As YazarKasaUtil.Markalar) As Boolean
        ' Lists eight brands. Neither Is507 brand, Pelnovan or OdeAl, is in this list.
        Return value.In(YazarKasaUtil.Markalar.Vera,
                        YazarKasaUtil.Markalar.Hugin,
                        YazarKasaUtil.Markalar.Beko,
                        YazarKasaUtil.Markalar.Mx,
                        YazarKasaUtil.Markalar.SybenoV2,
                        YazarKasaUtil.Markalar.Profilo,
                        YazarKasaUtil.Markalar.Inpos,
                        YazarKasaUtil.Markalar.Quadanex)
    End Function

    <Extension>
    Public Function Is507(value As YazarKasaUtil.Markalar) As Boolean
        ' Pelnovan and OdeAl are the only brands here, and both are also in HasPay.
        Return value.In(YazarKasaUtil.Markalar.Pelnovan, YazarKasaUtil.Markalar.OdeAl)
    End Function

    <Extension>
    Public Function HasPay(value As YazarKasaUtil.Markalar) As Boolean
        ' Includes both Is507 brands plus six others; Vera, Hugin and Mx are not listed, although
        ' HasMaliRapor includes them.
        Return value.In(YazarKasaUtil.Markalar.Pelnovan,
                        YazarKasaUtil.Markalar.SybenoV2,
                        YazarKasaUtil.Markalar.Inpos,
                        YazarKasaUtil.Markalar.Beko,
                        YazarKasaUtil.Markalar.HuginS1,
                        YazarKasaUtil.Markalar.Landedor,
                        YazarKasaUtil.Markalar.Quadanex,
                        YazarKasaUtil.Markalar.OdeAl)
    End Function

    <Extension>
    Public Function NoKasa(value As YazarKasaUtil.Markalar) As Boolean
        ' IsKasa below is the exact complement. None is the only value counted as no register, so
        ' an unset Marka field makes NoKasa True.
        Return value = YazarKasaUtil.Markalar.None
    End Function

    <Extension>
    Public Function IsKasa(value As YazarKasaUtil.Markalar) As Boolean
        Return value <> YazarKasaUtil.Markalar.None
    End Function

    <Extension>
    Public Function HasMaliRapor(value As YazarKasaUtil.Markalar) As Boolean
        ' Lists thirteen brands, which is every named brand except Beko and OdeAl.
        Return value.In(YazarKasaUtil.Markalar.Vera,
                        YazarKasaUtil.Markalar.Hugin,
                        YazarKasaUtil.Markalar.Mx,
                        YazarKasaUtil.Markalar.SybenoV2,
                        YazarKasaUtil.Markalar.Profilo,
                        YazarKasaUtil.Markalar.Inpos,
                        YazarKasaUtil.Markalar.Omni,
                        YazarKasaUtil.Markalar.Azer,
                        YazarKasaUtil.Markalar.Pelnovan,
                        YazarKasaUtil.Markalar.Quadanex,
                        YazarKasaUtil.Markalar.AzerNba,
                        YazarKasaUtil.Markalar.HuginS1,
                        YazarKasaUtil.Markalar.Landedor)
    End Function

    <Extension>
    Public Function HasBankReport(value As YazarKasaUtil.Markalar) As Boolean
        ' Hugin and HuginS1 are separate values, and only Hugin is listed here; the same split
        ' applies to Azer and AzerNba.
        Return value.In(YazarKasaUtil.Markalar.Hugin,
                        YazarKasaUtil.Markalar.Profilo,
                        YazarKasaUtil.Markalar.SybenoV2,
                        YazarKasaUtil.Markalar.Pelnovan,
                        YazarKasaUtil.Markalar.AzerNba,
                        YazarKasaUtil.Markalar.Landedor)
    End Function

    <Extension>
    Public Function HasSonZTekrar(value As YazarKasaUtil.Markalar) As Boolean
        ' Only three brands are listed; AzerNba is included but Azer is not.
        Return value.In(YazarKasaUtil.Markalar.Mx,
                        YazarKasaUtil.Markalar.SybenoV2,
                        YazarKasaUtil.Markalar.AzerNba)
    End Function

    <Extension>
    Public Function HasAralikliRapor(value As YazarKasaUtil.Markalar) As Boolean
        ' Beko is listed here even though HasMaliRapor excludes it, so one check does not imply
        ' the other.
        Return value.In(YazarKasaUtil.Markalar.Hugin,
                        YazarKasaUtil.Markalar.Beko,
                        YazarKasaUtil.Markalar.Mx,
                        YazarKasaUtil.Markalar.SybenoV2,
                        YazarKasaUtil.Markalar.Profilo,
                        YazarKasaUtil.Markalar.Inpos,
                        YazarKasaUtil.Markalar.Quadanex,
                        YazarKasaUtil.Markalar.AzerNba,
                        YazarKasaUtil.Markalar.Landedor)
    End Function

    <Extension>
    Public Function HasDetayliRapor(value As YazarKasaUtil.Markalar) As Boolean
        Return value.In(YazarKasaUtil.Markalar.Vera,
                        YazarKasaUtil.Markalar.Hugin,
                        YazarKasaUtil.Markalar.Mx,
                        YazarKasaUtil.Markalar.Landedor,
                        YazarKasaUtil.Markalar.Quadanex)
    End Function

    <Extension>
    Public Function HasPuan(value As YazarKasaUtil.Markalar) As Boolean
        ' Lists None and all fifteen named brands, which is every member of Markalar, so any
        ' defined value is included. HasVeresiye and HasBakiye use the identical list, and a new
        ' brand must be appended to all three to keep that.
        Return value.In(YazarKasaUtil.Markalar.None, YazarKasaUtil.Markalar.Vera,
                        YazarKasaUtil.Markalar.Hugin,
                        YazarKasaUtil.Markalar.Mx,
                        YazarKasaUtil.Markalar.SybenoV2,
                        YazarKasaUtil.Markalar.Profilo,
                        YazarKasaUtil.Markalar.Inpos,
                        YazarKasaUtil.Markalar.Omni,
                        YazarKasaUtil.Markalar.Azer,
                        YazarKasaUtil.Markalar.Pelnovan,
                        YazarKasaUtil.Markalar.Quadanex,
                        YazarKasaUtil.Markalar.Beko,
                        YazarKasaUtil.Markalar.AzerNba,
                        YazarKasaUtil.Markalar.HuginS1,
                        YazarKasaUtil.Markalar.Landedor, YazarKasaUtil.Markalar.OdeAl)
    End Function

    <Extension>
    Public Function HasVeresiye(value As YazarKasaUtil.Markalar) As Boolean
        Return value.In(YazarKasaUtil.Markalar.None, YazarKasaUtil.Markalar.Vera,
                        YazarKasaUtil.Markalar.Hugin,
                        YazarKasaUtil.Markalar.Mx,
                        YazarKasaUtil.Markalar.SybenoV2,
                        YazarKasaUtil.Markalar.Profilo,
                        YazarKasaUtil.Markalar.Inpos,
                        YazarKasaUtil.Markalar.Omni,
                        YazarKasaUtil.Markalar.Azer,
                        YazarKasaUtil.Markalar.Pelnovan,
                        YazarKasaUtil.Markalar.Quadanex,
                        YazarKasaUtil.Markalar.Beko,
                        YazarKasaUtil.Markalar.AzerNba,
                        YazarKasaUtil.Markalar.HuginS1,
                        YazarKasaUtil.Markalar.Landedor, YazarKasaUtil.Markalar.OdeAl)
    End Function

    <Extension>
    Public Function HasBakiye(value As YazarKasaUtil.Markalar) As Boolean
        Return value.In(YazarKasaUtil.Markalar.None, YazarKasaUtil.Markalar.Vera,
                        YazarKasaUtil.Markalar.Hugin,
                        YazarKasaUtil.Markalar.Mx,
                        YazarKasaUtil.Markalar.SybenoV2,
                        YazarKasaUtil.Markalar.Profilo,
                        YazarKasaUtil.Markalar.Inpos,
                        YazarKasaUtil.Markalar.Omni,
                        YazarKasaUtil.Markalar.Azer,
                        YazarKasaUtil.Markalar.Pelnovan,
                        YazarKasaUtil.Markalar.Quadanex,
                        YazarKasaUtil.Markalar.Beko,
                        YazarKasaUtil.Markalar.AzerNba,
                        YazarKasaUtil.Markalar.HuginS1,
                        YazarKasaUtil.Markalar.Landedor, YazarKasaUtil.Markalar.OdeAl)
    End Function

    <Extension>
    Public Function IsGeneric(value As YazarKasaUtil.Markalar) As Boolean
        ' Tests by number: Beko (4) and every value from Profilo (20) upward count as generic. For
        ' example, Omni is 11, and 11 < 20 gives False, while AzerNba is 25, and 25 >= 20 gives
        ' True. Any new brand numbered 20 or more becomes generic without a code change.
        Return value >= YazarKasaUtil.Markalar.Profilo OrElse value = YazarKasaUtil.Markalar.Beko
    End Function

    <Extension>
    Public Function GiderPusulasiOlmayanlar(value As YazarKasaUtil.Markalar) As Boolean
        ' Returns True only for SybenoV2, Beko and OdeAl, and False for every other value,
        ' including None.
        Return value.In(YazarKasaUtil.Markalar.SybenoV2, YazarKasaUtil.Markalar.Beko, YazarKasaUtil.Markalar.OdeAl)
    End Function

    <Extension>
    Public Function HasCekmece(value As YazarKasaUtil.Markalar) As Boolean
        ' Lists eight brands, while Pelnovan, Profilo, Quadanex, Omni, Azer, AzerNba and OdeAl are
        ' absent.
        Return value.In(YazarKasaUtil.Markalar.Vera, YazarKasaUtil.Markalar.Mx, YazarKasaUtil.Markalar.Inpos,
                        YazarKasaUtil.Markalar.Hugin, YazarKasaUtil.Markalar.Beko, YazarKasaUtil.Markalar.HuginS1,
                        YazarKasaUtil.Markalar.SybenoV2, YazarKasaUtil.Markalar.Landedor)
    End Function

    <Extension>
    Public Function HasMobilTahsilat(value As YazarKasaUtil.Markalar) As Boolean
        ' Lists six brands, and neither Is507 brand is included.
        Return value.In(YazarKasaUtil.Markalar.Mx, YazarKasaUtil.Markalar.SybenoV2,
                        YazarKasaUtil.Markalar.Profilo, YazarKasaUtil.Markalar.Beko,
                        YazarKasaUtil.Markalar.Inpos, YazarKasaUtil.Markalar.Quadanex)
    End Function

End Module
