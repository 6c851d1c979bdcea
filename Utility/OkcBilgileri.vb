' Reads KASA_FIS, KASA_Z and OKC_SERI_NO for one fisId from the first row of
' E_FATURA_FIS_YAZARKASA_BILGILERI and sets KasaFisimi from them.
Imports System.Data
Public Class OkcBilgileri

    Public KasaFisimi As Boolean
    Public FisNo As Integer
    Public ZNo As Integer
    Public SeriNo As String
    Public Sub New(ByVal fisId As Int64)

        Dim okbilgileri As DataTable
        Dim sorgu As String = "EXEC E_FATURA_FIS_YAZARKASA_BILGILERI @FIS=" & fisId
        okbilgileri = DataLayer.GetInstance.GetDataTable(sorgu).Value
        Using okbilgileri
            If Not IsNothing(okbilgileri) AndAlso okbilgileri.Rows.Count > 0 Then
                With okbilgileri.Rows(0)
                    Me.FisNo = Sabitler.Conv.CInt_(.Item("KASA_FIS").ToString, 0)
                    Me.ZNo = Sabitler.Conv.CInt_(.Item("KASA_Z").ToString, 0)
                    Me.SeriNo = .Item("OKC_SERI_NO").ToString
                    ' KasaFisimi becomes True only when all three values are present, for example
                    ' FisNo 15, ZNo 3 and a serial. A ZNo of 0, an empty serial or a missing row
                    ' leaves it False.
                    If Me.FisNo > 0 AndAlso Me.ZNo > 0 AndAlso Me.SeriNo.NotEmpty Then Me.KasaFisimi = True
                End With
            End If
        End Using


    End Sub

End Class
