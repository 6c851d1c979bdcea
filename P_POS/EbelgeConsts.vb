''' <summary>
''' Reads settings from the first FIRMASABITLERI row once and exposes them through a lazily created,
''' lock-guarded singleton. The private constructor turns flags on in a chain. Fatura needs
''' non-empty FirmaKodu, KullaniciAdi and Sifre. Arsiv and the two Gonderir flags are read only when
''' Fatura holds. Fis is read only when Fatura and Arsiv both hold, and its own credentials then
''' replace the Fatura ones. The constructor also sets defaults in Sabitler and fills the allowed
''' type list according to the last flag reached.
''' </summary>
Public Class EbelgeConsts

    Public Fatura As Boolean
    Public Arsiv As Boolean
    Public Fis As Boolean = False
    Public FirmaKodu As String
    Public KullaniciAdi As String
    Public Sifre As String
    Public FaturaTipi As Integer
    Public ElektronikArsivGonderir As Boolean = False
    Public FaturaGonderir As Boolean = False

    Private Shared _instance As EbelgeConsts
    Private Shared ReadOnly Lock As New Object

    ''' <summary>
    ''' If the constructor throws, _instance stays Nothing, so the next GetInstance call runs the
    ''' query again.
    ''' </summary>
    Public Shared ReadOnly Property GetInstance As EbelgeConsts
        Get

            SyncLock Lock
                If IsNothing(EbelgeConsts._instance) Then
                    EbelgeConsts._instance = New EbelgeConsts
                End If

                Return EbelgeConsts._instance
            End SyncLock

        End Get
    End Property


    ''' <summary>
    ''' As the constructor sets them, Fis is true only when Fatura and Arsiv are, so this equals Fis
    ''' unless the public fields are changed later.
    ''' </summary>
    Public Function EIslem() As Boolean
        Return Fatura AndAlso Arsiv AndAlso Fis
    End Function

    Private Sub New()
        Dim sql = "SELECT 
                    E_FATURA_FIRMA_KODU,
                    ISNULL(E_FATURA_KULLANICI_ADI,'') AS E_FATURA_KULLANICI_ADI,
                    ISNULL(E_FATURA_SIFRE,'') AS E_FATURA_SIFRE, 
                    ISNULL(E_FATURA_TIPI,0) AS E_FATURA_TIPI,
                    ISNULL(E_FATURA,0) AS E_FATURA,
                    ISNULL(E_ARSIV,0) AS E_ARSIV, 
                    ISNULL(E_FIS,0) AS E_FIS,
                    ISNULL(E_FIS_FIRMA_KODU,'') AS E_FIS_FIRMA_KODU,
                    ISNULL(E_FIS_KULLANICI_ADI,'') AS E_FIS_KULLANICI_ADI,
                    ISNULL(E_FIS_SIFRE,'') AS E_FIS_SIFRE,
                    ISNULL(POS_EFATURA_GONDERIR,0) AS POS_EFATURA_GONDERIR,
                    ISNULL(POS_ELEKTRONIK_ARSIV_GONDERIR,0) AS POS_ELEKTRONIK_ARSIV_GONDERIR,
                    ISNULL(E_FATURA_EKNOT,0) AS E_FATURA_EKNOT
                 FROM FIRMASABITLERI"

        Using dr = Sabitler.DblLocal.GetDataTable(sql)
            If dr.NotNothing Then
                ' Only the first row is used, and the code expects the table to return at least
                ' one row.
                Dim r As DataRow = dr.Value.Rows(0)
                Fatura = Sabitler.CBool_(r("E_FATURA"), False)
                If Me.Fatura Then

                    Me.FirmaKodu = r("E_FATURA_FIRMA_KODU").ToString
                    Me.KullaniciAdi = r("E_FATURA_KULLANICI_ADI").ToString
                    Me.Sifre = r("E_FATURA_SIFRE").ToString
                    Me.FaturaTipi = Sabitler.CInt_(r("E_FATURA_TIPI"), 0)
                    ' Example: E_FATURA=1 with an empty E_FATURA_SIFRE turns Fatura off, so Arsiv
                    ' and Fis stay False and the final list is "0,1,2,7".
                    If Me.FirmaKodu.ExEmpty OrElse Me.KullaniciAdi.ExEmpty OrElse Me.Sifre.ExEmpty Then
                        Me.Fatura = False
                    End If
                End If

                If Me.Fatura Then
                    Me.ElektronikArsivGonderir = Sabitler.CBool_(r("POS_ELEKTRONIK_ARSIV_GONDERIR"), False)
                    Me.FaturaGonderir = Sabitler.CBool_(r("POS_EFATURA_GONDERIR"), False)

                    Me.Arsiv = Sabitler.CBool_(r("E_ARSIV"), False)

                End If

                If Me.Fatura AndAlso Me.Arsiv Then

                    Me.Fis = Sabitler.CBool_(r("E_FIS"), False)

                    If Me.Fis Then
                        Dim FisFirmaKodu = r("E_FIS_FIRMA_KODU").ToString.Trim
                        Dim Kullanici = r("E_FIS_KULLANICI_ADI").ToString.Trim
                        Dim Sifre = r("E_FIS_SIFRE").ToString.Trim
                        ' FisFirmaKodu is trimmed but not checked. Only Kullanici and Sifre decide
                        ' whether Fis stays on and overwrites the Fatura credentials.
                        If Kullanici.ExEmpty OrElse Sifre.ExEmpty Then
                            Me.Fis = False

                        Else
                            Me.FirmaKodu = FisFirmaKodu
                            Me.KullaniciAdi = Kullanici
                            Me.Sifre = Sifre
                        End If
                    End If
                End If


                ' Fis is tested before Fatura because Fis can only be on when Fatura is. Each
                ' branch passes a different list to FillEfaturaTipleriData.
                If Me.Fis Then
                    'Eis firmasaının faturalarda varsayılan efiş türü
                    Sabitler.PosSatislarindaVarsayilanFisTuru = Utility.Enumlar.FisTuru.INVOICEW


                    Sabitler.DefaultFisTipi = Utility.Enumlar.FisTuru.INVOICEW
                    Sabitler.FillEfaturaTipleriData("2,3,4,5,7,8")


                ElseIf Me.Fatura Then
                    Sabitler.FillEfaturaTipleriData("0,2,3,4,5,7,8")
                Else
                    Sabitler.FillEfaturaTipleriData("0,1,2,7")
                End If

            Else
                ' A failed query aborts construction with the data layer's ErrorMessage.
                Throw New Exception(dr.ErrorMessage)

            End If
        End Using

    End Sub
End Class
