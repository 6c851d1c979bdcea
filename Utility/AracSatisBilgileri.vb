''' <summary>
''' Collects label texts for a document's vehicle sale by running E_FATURA_FIS_ARAC_SATIS_BILGI with
''' the document id, doubling its apostrophes. For each row whose DEGER is not empty, ETIKET
''' followed by DEGER is added to Etiketler.
''' </summary>
Public Class AracSatisBilgileri
    Public Etiketler As New List(Of String)
    Public Sub New(fisId As String)
        Using dt = DataLayer.GetInstance.GetDataTable("EXEC E_FATURA_FIS_ARAC_SATIS_BILGI @ID = '" & Replace(fisId, "'", "''") & "'")
            If dt.NotNothing Then
                For Each dr As DataRow In dt.Value.Rows
                    Dim deger = dr("DEGER").ToString
                    If deger.NotEmpty Then
                        Dim yazi = dr("ETIKET").ToString & deger
                        If yazi.NotEmpty Then
                            Etiketler.Add(yazi)
                        End If
                    End If
                Next
            End If
        End Using
    End Sub
End Class
