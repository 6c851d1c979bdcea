' Keeps an in-memory list of stock-tracked barcodes with their quantities. The list is loaded once
' from the POSTA_STOK_TAKIBI_YAPILANLAR table when the shared instance is built, and it is then
' searched by barcode through IsFind. Rows added to or changed in the table later are not seen by
' this instance.
Imports P_POS
Imports System.Data
Imports System.Data.SqlClient

Namespace Global.QUALALIA
Public Class TakipliUrunler

    Private urunler As List(Of TakipUrun)
    Private Shared ReadOnly instance As New TakipliUrunler

    Private Sub New()

        'Yeni Bir liste Oluştur
        If IsNothing(urunler) Then
            urunler = New List(Of TakipUrun)

            'Data Base ile ilişkiyi aç
            Using dl As New DataLayer

                'Takip edilen Ürünlerin Bilgilerini Al
                Using dt = dl.GetDataTable("SELECT FK_BARKOD , MIKTAR FROM POSTA_STOK_TAKIBI_YAPILANLAR")
                    ' Each row becomes one TakipUrun, and MIKTAR goes through Sabitler.CInt_ with
                    ' 0 as its fallback argument.
                    For Each dr As DataRow In dt.Rows

                        'ürünler listesine ekle
                        urunler.Add(New TakipUrun(dr("FK_BARKOD").ToString, Sabitler.CInt_(dr("MIKTAR"), 0)))

                    Next
                End Using
            End Using
        End If
    End Sub

    Public Function IsFind(barkod As String) As TakipUrun
        ' A linear search that returns the first entry whose barcode is exactly equal, or Nothing.
        ' With duplicate barcodes, only the row loaded earliest is found.
        Return If(urunler.Count = 0, Nothing, urunler.FirstOrDefault(Function(item As TakipUrun)
                                                                         Return item.Barkod = barkod
                                                                     End Function))
    End Function

    Public Shared Function GetInstance() As TakipliUrunler
        Return instance
    End Function

End Class

Public Class TakipUrun

    Public Barkod As String
    Public Miktar As Integer

    Sub New()

    End Sub

    Sub New(barkodGelen As String, miktarGelen As Integer)
        Barkod = barkodGelen
        Miktar = miktarGelen
    End Sub
End Class

End Namespace
