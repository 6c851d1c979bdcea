''' <summary>
''' Sets up startup state and keeps shared cash-register, cashier and card settings that other code
''' reads directly. GirisKontrol builds a normal and a large bold font from the Sabitler font
''' settings, then calls SabitleriDatadanAl, so the fonts use whatever Sabitler values exist before
''' that load runs. YazarKasaUtil holds device identity, cashier data and two card-id lists that can
''' only be set whole and are then queried through lookup members.
''' </summary>
Module Giris
    Sub GirisKontrol()
        Dim s As SabitleriDatadanOku = New SabitleriDatadanOku()
        Sabitler.Font = New System.Drawing.Font(Sabitler.VarsayilanFont, Sabitler.VarsayilanFontSize, System.Drawing.FontStyle.Bold)
        Sabitler.FontBuyuk = New System.Drawing.Font(Sabitler.VarsayilanFont, CSng(Sabitler.VarsayilanFontSizeBuyuk), System.Drawing.FontStyle.Bold)
        s.SabitleriDatadanAl()
    End Sub
End Module

Public Class YazarKasaUtil
    ''' <summary>
    ''' The values skip numbers such as 2 and 7 to 10, so integers stored elsewhere map only to
    ''' these exact values.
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
    End Enum

    Public Shared Marka As Markalar = Markalar.None
    Public Shared Serino, CihazModel As String
    Public Shared IsyeriNo As Integer
    Public Shared BankaUygulamasiYuklu As Boolean
    Public Shared YemekCekiUygulamasiYuklu As Boolean = False
    Public Shared TerminalNo, Versiyon, Port As Integer
    Public Shared Ip, Mac As String

    Public Shared DevamliDepartmanSat As Boolean = False
    Public Shared BankaAqdenBankaBilgisiListesi As New List(Of AdId)
    Public Shared YukluYemekCekleri As List(Of Long)
    Public Shared MacKontolOncesiIp As String
    Public Shared BarkodYazdir As Boolean = False
    Public Shared FisLimiti As Decimal = 4400
    Public Shared VendorSerial As String
    Public Shared VendorName As String
    Public Shared VendorModel As String

    ''' <summary>
    ''' Scans the list in order and returns the first entry whose Aq matches. If nothing matches it
    ''' returns a new empty AdId instead of Nothing.
    ''' </summary>
    Public Shared Function GetAQToId(aq As Integer) As AdId
        For Each item In BankaAqdenBankaBilgisiListesi
            If item.Aq = aq Then Return item
        Next
        Return New AdId
    End Function

    Public Shared KasiyerId As Integer
    Public Shared KasiyerAd, KasiyerSifre As String
    Public Shared SuperSifre As String
    Public Shared TekSatir As Boolean


    Private Shared _mobilPoslar As List(Of Long)
    ''' <summary>
    ''' Write-only: the list is read only through HasMobilPos and IsMobilPos, which treat an unset
    ''' list as having no entries.
    ''' </summary>
    Public Shared WriteOnly Property MobilPoslar As List(Of Long)
        Set(value As List(Of Long))
            _mobilPoslar = value
        End Set
    End Property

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

    Private Shared _yemekCekiFisiNakitKesilecekler As List(Of Long)
    Public Shared WriteOnly Property YemekCekiFisiNakitKesilecekler As List(Of Long)
        Set(value As List(Of Long))
            _yemekCekiFisiNakitKesilecekler = value
        End Set
    End Property

    ''' <summary>
    ''' Uses Math.Abs, so kartId -7 matches a stored 7; Math.Abs throws OverflowException for
    ''' Long.MinValue.
    ''' </summary>
    Public Shared Function IsNakitKesilecekYemekCeki(kartId As Long) As Boolean
        If IsNothing(_yemekCekiFisiNakitKesilecekler) Then Return False
        Return _yemekCekiFisiNakitKesilecekler.Contains(Math.Abs(kartId))
    End Function
End Class
