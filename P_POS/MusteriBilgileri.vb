' Builds a customer's details from two rows: every field is first read from the account row cari,
' then the receipt row fis overrides name, address, tax office, tax number and email wherever it
' holds a usable value. Fields tied to an overridden block are blanked.
Option Strict Off
Option Explicit On

Friend Class MusteriBilgileri

    Public Adi As String = String.Empty
    Public Adress As String = String.Empty
    Public Ilce As String = String.Empty
    Public Il As String = String.Empty
    Public PostaKodu As String = String.Empty
    Public WebAddress As String = String.Empty
    Public TicariSicilNo As String = String.Empty
    Public MersisNo As String = String.Empty
    Public VergiNo As String = String.Empty
    Public VergiDairesi As String = String.Empty
    Public Telefon As String = String.Empty
    Public Email As String = String.Empty
    Public Ulke As String = String.Empty
    Public EFaturaTipId As Integer

    Public Sub New(ByRef cari As DataRow, ByRef fis As DataRow)

        Adi = cari("AD").ToString()
        Adress = cari("ADRES").ToString()
        Ilce = cari("ILCE").ToString()
        Il = cari("IL").ToString()
        PostaKodu = cari("POSTA_KODU").ToString()
        WebAddress = cari("WEB").ToString()
        TicariSicilNo = cari("TICARI_SICILNO").ToString()
        MersisNo = cari("MERSIS_NO").ToString()
        VergiNo = cari("VERGI_NUMARASI").ToString().Trim()

        ' An account with no tax number falls back to its identity number, so VergiNo holds
        ' whichever identifier the account has.
        If String.IsNullOrWhiteSpace(VergiNo) Then VergiNo = cari("KIMLIK_NO").ToString().Trim()

        VergiDairesi = cari("VERGI_DAIRESI").ToString()
        Telefon = cari("TELEFON").ToString()
        Email = cari("EMAIL").ToString()
        Ulke = cari("ULKE").ToString()
        EFaturaTipId = CInt_(cari("E_FATURA_TIP_ID"), 0)

        Dim musteriAdi As String = fis("MUSTERI_AD").ToString().Trim()
        ' A name on the receipt replaces the account name, and the web, trade registry and MERSIS
        ' values from the account are cleared so they do not appear beside the receipt's name.
        If Not String.IsNullOrWhiteSpace(musteriAdi) Then
            Adi = musteriAdi
            WebAddress = String.Empty
            TicariSicilNo = String.Empty
            MersisNo = String.Empty
        End If

        Dim adres As String = fis("ADRES").ToString().Trim()
        ' A receipt address replaces the whole address block, so district, province and postal
        ' code from the account are cleared.
        If Not String.IsNullOrWhiteSpace(adres) Then
            Adress = adres
            Ilce = String.Empty
            Il = String.Empty
            PostaKodu = String.Empty
        End If

        Dim vergiDairesiText As String = fis("VERGI_DAIRESI").ToString()
        If Not String.IsNullOrWhiteSpace(vergiDairesiText) Then VergiDairesi = vergiDairesiText

        ' The receipt's number wins only when VergiNoDogrumu accepts it; otherwise the account
        ' value stays.
        If VergiNoDogrumu(fis("VERGI_NUMARASI").ToString()) Then VergiNo = fis("VERGI_NUMARASI").ToString().Trim()

        If String.IsNullOrWhiteSpace(VergiNo) Then VergiNo = String.Empty

        Dim emailText As String = fis("EMAIL").ToString()
        If Not String.IsNullOrWhiteSpace(emailText) Then Me.Email = emailText
    End Sub

    ''' <summary>
    ''' True when either Vkn or Tcn accepts the trimmed text.
    ''' </summary>
    Private Function VergiNoDogrumu(ByVal vergiNumarasiText As String) As Boolean

        If (Vkn(vergiNumarasiText.ToString().Trim()) OrElse Tcn(vergiNumarasiText.ToString().Trim())) Then
            Return True
        Else
            Return False
        End If

    End Function

End Class
