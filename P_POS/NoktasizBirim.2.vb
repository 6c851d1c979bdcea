' Decides whether a sale line may go on, based on the stock units flagged NOKTALI = 0. These unit
' ids are read once in the private constructor. A line whose unit is not in that list always
' passes. A listed unit passes only when its barcode is non-empty and starts with a two-character
' prefix found in Sabitler.TeraziTartimBayragi. Both overloads apply the same rule.
Imports Extensions
Public Class NoktasizBirim

    Private _noktasizBirimler As New List(Of Long)

    Private Shared _lazy As Lazy(Of NoktasizBirim) = Nothing

    Public Shared Function GetInstance() As NoktasizBirim
        ' The Lazy is created on the first call, and later calls reuse the same instance.
        If IsNothing(_lazy) Then _lazy = New Lazy(Of NoktasizBirim)(Function() New NoktasizBirim())
        Return _lazy.Value
    End Function


    Public Function IsContinue(urun As Satir) As Boolean
        IsContinue = True
        If _noktasizBirimler.Contains(urun.StokBirimId) Then
            ' Mid(...,1,2) takes the first two characters. For barcode "2712345" the prefix "27"
            ' must be in the flag list, otherwise the result is False.
            If urun.Barkod.ExEmpty() OrElse Not Sabitler.TeraziTartimBayragi.Contains(Mid(urun.Barkod, 1, 2)) Then
                IsContinue = False
                Exit Function
            End If
        End If
    End Function

    Public Function IsContinue(ByVal birimId As Long, barkod As String) As Boolean
        IsContinue = True
        If _noktasizBirimler.Contains(birimId) Then
            If barkod.ExEmpty() OrElse Not Sabitler.TeraziTartimBayragi.Contains(Mid(barkod, 1, 2)) Then
                IsContinue = False
                Exit Function
            End If
        End If
    End Function

    Private Sub New()

        Sabitler.DblLocal.SetLongToList("SELECT ID FROM STOK_BIRIM WHERE NOKTALI = 0", _noktasizBirimler)

    End Sub
End Class
