' Builds one customer record by filling every field from the customer row and then letting
' non-empty values in the document row override them. A document name or address replaces the
' whole group of related fields, clearing the account's values that no longer fit. The document's
' tax number is taken only when VergiNoDogrumu accepts it.
Imports Utility.Sabitler

Class MusteriBilgileri
    Friend Adi As String = String.Empty
    Friend Adress As String = String.Empty
    Friend Ilce As String = String.Empty
    Friend Il As String = String.Empty
    Friend PostaKodu As String = String.Empty
    Friend WebAddress As String = String.Empty
    Friend TicariSicilNo As String = String.Empty
    Friend MersisNo As String = String.Empty
    Friend VergiNo As String = String.Empty
    Friend VergiDairesi As String = String.Empty
    Friend Telefon As String = String.Empty
    Friend Email As String = String.Empty
    Friend Ulke As String = String.Empty
    Friend EFaturaTipId As Integer

    Friend Sub New(ByRef cari As DataRow, ByRef fis As DataRow)
        Adi = cari("AD").ToString.Trim
        Adress = cari("ADRES").ToString
        Ilce = cari("ILCE").ToString
        Il = cari("IL").ToString
        PostaKodu = cari("POSTA_KODU").ToString
        WebAddress = cari("WEB").ToString
        TicariSicilNo = cari("TICARI_SICILNO").ToString
        MersisNo = cari("MERSIS_NO").ToString
        VergiNo = cari("VERGI_NUMARASI").ToString.Replace(" ", "").Trim
        ' When the tax number column is blank after removing spaces, the identity number column
        ' fills VergiNo instead.
        If VergiNo.IsEmpty Then VergiNo = cari("KIMLIK_NO").ToString.Replace(" ", "").Trim
        VergiDairesi = cari("VERGI_DAIRESI").ToString
        Telefon = cari("TELEFON").ToString
        Email = cari("EMAIL").ToString
        Ulke = cari("ULKE").ToString
        EFaturaTipId = Conv.CInt_(cari("E_FATURA_TIP_ID"), 0)

        ' A document-level name replaces the account name and clears the web, trade registry and
        ' MERSIS values, so the record never pairs another buyer's name with the account's company
        ' details.
        If fis("MUSTERI_AD").ToString.NotEmpty Then
            Adi = fis("MUSTERI_AD").ToString.Trim
            WebAddress = String.Empty
            TicariSicilNo = String.Empty
            MersisNo = String.Empty
        End If

        ' A document address likewise clears the district, province and postal code taken from the
        ' account's address.
        If fis("ADRES").ToString.NotEmpty Then
            Adress = fis("ADRES").ToString.Trim
            Ilce = String.Empty
            Il = String.Empty
            PostaKodu = String.Empty
        End If

        If fis("VERGI_DAIRESI").ToString.NotEmpty Then
            VergiDairesi = fis("VERGI_DAIRESI").ToString
        End If

        ' The document's tax number is used only if it passes validation; otherwise the value from
        ' the customer row stays.
        If VergiNoDogrumu(fis("VERGI_NUMARASI").ToString) Then
            VergiNo = fis("VERGI_NUMARASI").ToString.Trim
        End If

        If VergiNo.IsEmpty Then
            VergiNo = String.Empty
        End If


        If fis("EMAIL").ToString.NotEmpty Then
            Email = fis("EMAIL").ToString
        End If
    End Sub

    ''' <summary>
    ''' Accepts the trimmed text when it equals GENEL_VERGI_NO or when Vkn or Tcn accepts it, and
    ''' rejects it otherwise.
    ''' </summary>
    Private Function VergiNoDogrumu(ByVal vergiNumarasiText As String) As Boolean
        If vergiNumarasiText.Trim = GENEL_VERGI_NO Then
            Return True
        Else
            If Vkn(vergiNumarasiText.Trim) OrElse Tcn(vergiNumarasiText.Trim) Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

End Class
