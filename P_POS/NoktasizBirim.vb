Imports Extensions

Public Class NoktasizBirim


    ''' <summary>
    ''' IDs of STOK_BIRIM rows whose NOKTALI is 0, loaded once by the private constructor and then
    ''' only read by both IsContinue overloads.
    ''' </summary>
    Private _noktasizBirimler As List(Of Long)

    Private Shared _lazy As Lazy(Of NoktasizBirim) = Nothing

    Public Shared Function GetInstance() As NoktasizBirim
        If IsNothing(_lazy) Then
            _lazy = New Lazy(Of NoktasizBirim)(Function() New NoktasizBirim())
        End If

        Return _lazy.Value
    End Function


    ''' <summary>
    ''' Returns False only when the unit is in that list and its barcode is empty or its first two
    ''' characters are not in TeraziTartimBayragi; every other unit returns True, whatever its
    ''' barcode.
    ''' </summary>
    Public Function IsContinue(urun As Satir) As Boolean

        If _noktasizBirimler.Contains(urun.StokBirimId) Then
            If urun.Barkod.ExEmpty OrElse Not Sabitler.TeraziTartimBayragi.Contains(Mid(urun.Barkod, 1, 2)) Then
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Applies the same rule as the Satir overload to a bare unit ID and barcode.
    ''' </summary>
    Public Function IsContinue(birimId As Long, barkod As String) As Boolean

        If _noktasizBirimler.Contains(birimId) Then
            If barkod.ExEmpty OrElse Not Sabitler.TeraziTartimBayragi.Contains(Mid(barkod, 1, 2)) Then
                Return False
            End If
        End If

        Return True
    End Function

    Private Sub New()
        _noktasizBirimler = New List(Of Long)
        ' Because the instance is a lazily built singleton, this query runs once per process, so
        ' STOK_BIRIM changes made later are not seen.
        Call Sabitler.DblLocal.SetLongToList("SELECT ID FROM STOK_BIRIM WHERE NOKTALI = 0", _noktasizBirimler)
    End Sub

End Class
