' Gathers distinct, non-empty ACIKLAMA texts for one fisId into Notlar. They come from up to three
' stored procedures (E_FATURA_EK_NOT, E_FATURA_BAKIYE and E_FATURA_KAPATMA_NOT), and each runs
' only when its EConst flag is True. The procedures are read in that order and a text already in
' the list is skipped, so the first procedure to return a text fixes its position.
Imports System.Data
Public Class KullaniciTanimliNotlar

    ''' <summary>
    ''' The constructor always creates this list, so it is empty rather than Nothing when no
    ''' procedure adds anything.
    ''' </summary>
    Public Notlar As List(Of String)

    Public Sub New(ByVal fisId As Int64)

        Notlar = New List(Of String)

        Dim tabl As DataTable
        Dim sorgu As String

        If EConst.GetInstance.EknotYolla = True Then
            sorgu = "EXEC E_FATURA_EK_NOT @ID =" & fisId
            tabl = DataLayer.GetInstance.GetDataTable(sorgu).Value
            Using tabl
                If IsNothing(tabl) = False AndAlso tabl.Rows.Count > 0 Then
                    For Each row As DataRow In tabl.Rows
                        Dim Aciklama As String = row("ACIKLAMA").ToString
                        ' List.Contains compares strings ordinally and case-sensitively. If one
                        ' pass returns "A" and a later pass returns "A" and "B", the list holds
                        ' "A" and "B"; a later "a" would still be kept beside "A".
                        If Aciklama.NotEmpty AndAlso Notlar.Contains(Aciklama) = False Then
                            Notlar.Add(row("ACIKLAMA"))
                        End If
                    Next
                End If
            End Using
        End If
        If EConst.GetInstance.BakiyeYolla = True Then
            sorgu = "EXEC E_FATURA_BAKIYE @ID =" & fisId
            Using bakiyeTable = DataLayer.GetInstance.GetDataTable(sorgu).Value
                If IsNothing(bakiyeTable) = False AndAlso bakiyeTable.Rows.Count > 0 Then
                    For Each row As DataRow In bakiyeTable.Rows
                        Dim Aciklama As String = row("ACIKLAMA").ToString
                        If Aciklama.NotEmpty AndAlso Notlar.Contains(Aciklama) = False Then
                            Notlar.Add(row("ACIKLAMA"))
                        End If
                    Next
                End If
            End Using
        End If
        If EConst.GetInstance.KaptmaGonderilir = True Then
            sorgu = "EXEC E_FATURA_KAPATMA_NOT @FIS =" & fisId
            Using kapatmaTable = DataLayer.GetInstance.GetDataTable(sorgu).Value
                If IsNothing(kapatmaTable) = False AndAlso kapatmaTable.Rows.Count > 0 Then
                    For Each row As DataRow In kapatmaTable.Rows
                        Dim Aciklama As String = row("ACIKLAMA").ToString
                        If Aciklama.NotEmpty AndAlso Notlar.Contains(Aciklama) = False Then
                            Notlar.Add(row("ACIKLAMA"))
                        End If
                    Next
                End If
            End Using
        End If

    End Sub

End Class
