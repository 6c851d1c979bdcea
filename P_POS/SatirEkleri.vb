Public Class SatirEkleri
    Public Sub New()
        ' Both dictionaries start empty, so callers can add entries without null checks.
        UrunEkleri = New Dictionary(Of Long, List(Of PosSatirUrunEkleri))
        BirlikteSatilanlar = New Dictionary(Of Long, List(Of PosSatirBirlikteSatilanlar))

    End Sub
    ''' <summary>
    ''' Writable, so either dictionary may be replaced, even with Nothing.
    ''' </summary>
    Public UrunEkleri As Dictionary(Of Long, List(Of PosSatirUrunEkleri))
    Public BirlikteSatilanlar As Dictionary(Of Long, List(Of PosSatirBirlikteSatilanlar))
End Class
