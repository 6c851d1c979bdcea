' Copies the fixed firm values that E_FATURA_FIRMASABITLERI returns for one fisId into public
' fields, reading them all from the first row in a single pass. The table is disposed as soon as
' the fields are set, and no field is queried again later.
Imports System.Data
Public Class GondericiBilgileri

    Public Web As String
    Public TicariSicilno As String
    Public MersisNo As String
    Public VergiNumarasi As String
    Public Ad As String
    Public Adres As String
    Public Ilce As String
    Public Il As String
    Public PostaKodu As String
    Public VergiDairesi As String
    Public Telefon As String
    Public Fax As String
    Public Email As String
    Public Iban As String
    Public IbanParaBirimi As String
    Public IbanAciklama As String
    Public KisiAd As String
    Public KisiSoyad As String
    Public Tapdk As String
    Public CepTelefonuGonderilir As Boolean

    Public Sub New(ByVal fisId As Int64)

        Dim firmaTable As DataTable
        Dim sorgu As String = "EXEC E_FATURA_FIRMASABITLERI @FIS=" & fisId

        firmaTable = DataLayer.GetInstance.GetDataTable(sorgu).Value
        Using firmaTable
            ' Row 0 is read without a count check, so the procedure must return at least one row;
            ' an empty result throws here. Most columns are assigned through implicit conversion,
            ' so they are expected to hold non-null values.
            With firmaTable.Rows(0)
                Me.Web = .Item("WEB")
                Me.TicariSicilno = .Item("TICARI_SICILNO")
                Me.MersisNo = .Item("MERSIS_NO")
                Me.VergiNumarasi = .Item("VERGI_NUMARASI")
                Me.Ad = .Item("AD")
                Me.Adres = .Item("ADRES")
                Me.Ilce = .Item("ILCE")
                Me.Il = .Item("IL")
                Me.PostaKodu = .Item("POSTA_KODU")
                Me.VergiDairesi = .Item("VERGI_DAIRESI")
                Me.Telefon = .Item("TELEFON")
                Me.Fax = .Item("FAX")
                Me.Email = .Item("EMAIL")
                ' ToString turns a DBNull into an empty string before spaces are stripped, so
                ' "AB12 34 56" is stored as "AB123456".
                Me.Iban = .Item("E_FATURA_IBAN").ToString.Replace(" ", "")
                Me.IbanParaBirimi = .Item("IBAN_PARA_BIRIMI")
                Me.IbanAciklama = .Item("E_FATURA_HESAP_ACIKLAMA")
                Me.KisiAd = .Item("KISI_ADI")
                Me.KisiSoyad = .Item("KISI_SOYADI")
                Me.Tapdk = .Item("TAPDK").ToString
                ' Unlike the text fields, this flag goes through Sabitler.Conv.CBool_, which is
                ' given False as its fallback value.
                Me.CepTelefonuGonderilir = Sabitler.Conv.CBool_(.Item("E_BELGELERDE_CEP_TELEFONU"), False)
            End With
        End Using


    End Sub

End Class
