''' <summary>
''' The sending company of an e-document (one EBELGE row): its identity and address, the
''' integrator and the user names of the e-invoice and e-receipt accounts, and the number series
''' that GondericiManege loads for its location.
''' </summary>
Public Class GondericiInfo
    Public Lokasyon As Long
    Public Ad As String = String.Empty
    Public VergiNumarasi As String = String.Empty
    Public VergiDairesi As String = String.Empty
    Public TicariSicilNo As String = String.Empty
    Public MersisNo As String = String.Empty
    Public Web As String = String.Empty
    Public KisiAd As String = String.Empty
    Public KisiSoyad As String = String.Empty
    Public Adres As String = String.Empty
    Public Ilce As String = String.Empty
    Public Il As String = String.Empty
    Public PostaKodu As String = String.Empty
    Public Telefon As String = String.Empty
    Public Fax As String = String.Empty
    Public Email As String = String.Empty

    ''' <summary>The integrator of the invoices.</summary>
    Public Entegrator As Utility.Enumlar.Entegratorler
    Public EFatura As Boolean
    Public FaturaAlias As String = String.Empty
    Public FaturaFirmaKodu As String = String.Empty
    Public FaturaKullaniciAdi As String = String.Empty
    Public FaturaSifre As String = String.Empty
    Public PosFaturaGonderir As Boolean
    Public PostaElektornikArsivGonderilir As Boolean

    ''' <summary>The integrator of the e-receipts; FactoryFatura copies it into Entegrator.</summary>
    Public FisEntegratorler As Utility.Enumlar.Entegratorler
    Public EFis As Boolean
    Public FisAlias As String = String.Empty
    Public FisFirmaKodu As String = String.Empty
    Public FisKullaniciAdi As String = String.Empty
    Public FisSifre As String = String.Empty

    Public FaturaSerileri As List(Of String) = New List(Of String)
    Public ArsivSerileri As List(Of String) = New List(Of String)
    Public IrsaliyeSerileri As List(Of String) = New List(Of String)
    Public MustahsilSerileri As List(Of String) = New List(Of String)
    Public AdisyonSerileri As List(Of String) = New List(Of String)
    Public ParaBirimiTLDegil As Boolean

    ''' <summary>An empty sender, so a lookup that finds nothing still gives an object.</summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Takes the values of one EBELGE row. With sadeceFatura the e-receipt account is left out,
    ''' so EFis stays False.
    ''' </summary>
    Public Sub New(dto As GondericiDto, sadeceFatura As Boolean)
        Lokasyon = dto.LOKASYON
        Ad = Bos(dto.AD)
        VergiNumarasi = Bos(dto.VERGI_NUMARASI)
        VergiDairesi = Bos(dto.VERGI_DAIRESI)
        TicariSicilNo = Bos(dto.TICARI_SICILNO)
        MersisNo = Bos(dto.MERSIS_NO)
        Web = Bos(dto.WEB)
        KisiAd = Bos(dto.KISI_ADI)
        KisiSoyad = Bos(dto.KISI_SOYADI)
        Adres = Bos(dto.ADRES)
        Ilce = Bos(dto.ILCE)
        Il = Bos(dto.IL)
        PostaKodu = Bos(dto.POSTA_KODU)
        Telefon = Bos(dto.TELEFON)
        Fax = Bos(dto.FAX)
        Email = Bos(dto.EMAIL)

        Entegrator = dto.ENTEGRATOR
        EFatura = dto.E_FATURA
        FaturaAlias = Bos(dto.FATURA_ALIAS)
        FaturaFirmaKodu = Bos(dto.FATURA_FIRMA_KODU)
        FaturaKullaniciAdi = Bos(dto.FATURA_KULLANICI_ADI)
        FaturaSifre = Bos(dto.FATURA_SIFRE)
        PosFaturaGonderir = dto.POS_EFATURA_GONDERIR
        PostaElektornikArsivGonderilir = dto.POS_ELEKTRONIK_ARSIV_GONDERIR

        If Not sadeceFatura Then
            FisEntegratorler = dto.FIS_ENTEGRATOR
            EFis = dto.E_FIS
            FisAlias = Bos(dto.FIS_ALIAS)
            FisFirmaKodu = Bos(dto.FIS_FIRMA_KODU)
            FisKullaniciAdi = Bos(dto.FIS_KULLANICI_ADI)
            FisSifre = Bos(dto.FIS_SIFRE)
        End If
    End Sub

    Private Shared Function Bos(value As String) As String
        Return If(value, String.Empty).Trim()
    End Function
End Class

''' <summary>One row of the EBELGE table as Dapper reads it (column names as property names).</summary>
Public Class GondericiDto
    Public Property ID As Long
    Public Property LOKASYON As Long
    Public Property AD As String
    Public Property VERGI_NUMARASI As String
    Public Property VERGI_DAIRESI As String
    Public Property TICARI_SICILNO As String
    Public Property MERSIS_NO As String
    Public Property WEB As String
    Public Property KISI_ADI As String
    Public Property KISI_SOYADI As String
    Public Property ADRES As String
    Public Property ILCE As String
    Public Property IL As String
    Public Property POSTA_KODU As String
    Public Property TELEFON As String
    Public Property FAX As String
    Public Property EMAIL As String
    Public Property ENTEGRATOR As Integer
    Public Property E_FATURA As Boolean
    Public Property FATURA_ALIAS As String
    Public Property FATURA_FIRMA_KODU As String
    Public Property FATURA_KULLANICI_ADI As String
    Public Property FATURA_SIFRE As String
    Public Property POS_EFATURA_GONDERIR As Boolean
    Public Property POS_ELEKTRONIK_ARSIV_GONDERIR As Boolean
    Public Property FIS_ENTEGRATOR As Integer
    Public Property E_FIS As Boolean
    Public Property FIS_ALIAS As String
    Public Property FIS_FIRMA_KODU As String
    Public Property FIS_KULLANICI_ADI As String
    Public Property FIS_SIFRE As String
End Class

''' <summary>One row of EBELGE_FIRMA_ADRES: the company address that location-0 senders take.</summary>
Public Class GondericiAdresInfo
    Public Property ADRES As String
    Public Property POSTA_KODU As String
    Public Property TELEFON As String
    Public Property FAX As String
    Public Property EMAIL As String
    Public Property ILCE As String
    Public Property IL As String
End Class

''' <summary>An id with its parent id (a LOKASYON row: ID, USTID).</summary>
Public Class IdParentId
    Public Property ID As Long
    Public Property USTID As Long
End Class
