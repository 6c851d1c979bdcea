''' <summary>
''' Kullanılacak Efatura bilgilerini taşıyan class
''' </summary>
Class MusteriBilgileri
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



    ''' <summary>
    ''' Fills every field from the account row first, then lets non-empty receipt values override
    ''' them, so the receipt always wins where it has data.
    ''' </summary>
    Public Sub New(ByRef cari As DataRow, ByRef fis As DataRow)
        'Cari bilgilerini doldurma
        Adi = cari("AD").ToString
        Adress = cari("ADRES").ToString
        Ilce = cari("ILCE").ToString
        Il = cari("IL").ToString
        PostaKodu = cari("POSTA_KODU").ToString
        WebAddress = cari("WEB").ToString
        TicariSicilNo = cari("TICARI_SICILNO").ToString
        MersisNo = cari("MERSIS_NO").ToString
        ' The tax number is trimmed; if it comes out empty, the trimmed identity number is used
        ' instead.
        VergiNo = cari("VERGI_NUMARASI").ToString.Trim
        'TC veya Vergi No gelmiyor ise
        If VergiNo = "" Then
            VergiNo = cari("KIMLIK_NO").ToString.Trim
        End If

        VergiDairesi = cari("VERGI_DAIRESI").ToString
        Telefon = cari("TELEFON").ToString
        Email = cari("EMAIL").ToString
        Ulke = cari("ULKE").ToString
        EFaturaTipId = Sabitler.CInt_(cari("E_FATURA_TIP_ID"), 0)

        ''Fişteki bilgiler öncelikli olduğu için buraya göre kesin bilgileri kullanacağız
        If fis("MUSTERI_AD").ToString.Trim <> "" Then
            ' A receipt-level name also clears the web address, trade registry and Mersis numbers,
            ' so account values are not paired with another name.
            Adi = fis("MUSTERI_AD").ToString.Trim
            WebAddress = ""
            TicariSicilNo = ""
            MersisNo = ""
        End If

        If fis("ADRES").ToString.Trim <> "" Then
            ' Likewise, a receipt address clears district, province and postal code rather than
            ' keeping the account's parts of another address.
            Adress = fis("ADRES").ToString.Trim
            Ilce = ""
            Il = ""
            PostaKodu = ""
        End If

        If fis("VERGI_DAIRESI").ToString.Trim <> "" Then
            ' The check trims, but the stored value keeps any surrounding spaces.
            VergiDairesi = fis("VERGI_DAIRESI").ToString
        End If

        'Vergi no 123456 diye bir değer eğer fiş bazında gelirse dikkate almaz
        If VergiNoDogrumu(fis("VERGI_NUMARASI").ToString) Then
            ' The receipt's number replaces the account's only when it passes the check; otherwise
            ' the account value stays.
            VergiNo = fis("VERGI_NUMARASI").ToString.Trim
        End If

        If VergiNo.Trim = "" Then VergiNo = String.Empty

        If fis("EMAIL").ToString.Trim <> "" Then
            ' As with the tax office, the receipt e-mail is stored untrimmed.
            Email = fis("EMAIL").ToString
        End If
    End Sub

    Private Function VergiNoDogrumu(vergiNumarasiText As String) As Boolean
        ' True when either Sabitler.Vkn or Sabitler.Tcn returns True for the trimmed text.
        If Sabitler.Vkn(vergiNumarasiText.ToString.Trim) = True OrElse Sabitler.Tcn(vergiNumarasiText.ToString.Trim) Then
            Return True
        End If
        Return False
    End Function


End Class
