''' <summary>
''' Loads the row that E_FATURA_KARGO_CARI returns for a Belge's KargoCarisi, and queries only when
''' that value is above zero. The text fields come trimmed from the first row, and Id comes through
''' Sabitler.Conv with a zero fallback. When the value is zero or negative, or the result is Nothing
''' or empty, every field keeps its initializer (0 or an empty string), so no field is ever Nothing.
''' </summary>
Public Class KargoCarisi

    Public Id As Int64 = 0
    Public Ad As String = String.Empty
    Public VergiNumarasi As String = String.Empty
    Public Web As String = String.Empty
    Public Il As String = String.Empty
    Public Ilce As String = String.Empty
    Public Ulke As String = String.Empty
    Public PostaKodu As String = String.Empty

    Public Sub New(ByVal belge As Belge)
        If belge.KargoCarisi > 0 Then
            Dim sorgu As String = "EXEC E_FATURA_KARGO_CARI @CARI =" & belge.KargoCarisi
            Using kargoTable = DataLayer.GetInstance.GetDataTable(sorgu).Value
                If Not IsNothing(kargoTable) AndAlso kargoTable.Rows.Count > 0 Then
                    Me.Id = Sabitler.Conv.Clng_(kargoTable.Rows(0)("ID"), 0L)
                    Me.Ad = kargoTable.Rows(0)("AD").ToString.Trim
                    Me.VergiNumarasi = kargoTable.Rows(0)("VERGI_NUMARASI").ToString.Trim
                    Me.Web = kargoTable.Rows(0)("WEB").ToString.Trim
                    Me.Il = kargoTable.Rows(0)("IL").ToString.Trim
                    Me.Ilce = kargoTable.Rows(0)("ILCE").ToString.Trim
                    Me.Ulke = kargoTable.Rows(0)("ULKE").ToString.Trim
                    Me.PostaKodu = kargoTable.Rows(0)("POSTA_KODU").ToString.Trim
                End If
            End Using
        End If
    End Sub

End Class
