''' <summary>
''' Offers the products sold together with Urun (STOK_BIRLIKTE_SATILANLAR rows of its stock marked
''' SECILECEKMI). TAMAM puts the checked ones on the line, in the line's quantity, and leaves the
''' label text in ETKET_AD for the caller.
''' </summary>
Public Class BirlikteSatilanUrunlerFrm

    Public Property Urun As Satir
    Public Property SatirDegismedenOncekiMiktar As Integer
    Public Property ButodanMiGeldi As Boolean

    ''' <summary>
    ''' Options are added in the same order as the URUNLER items, so TAMAM_Click can use a checked
    ''' index directly as a position in this list.
    ''' </summary>
    Private ReadOnly _secenekler As New List(Of BirlikteSatilan)

    Private Sub BirlikteSatilanUrunlerFrm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Sabitler.Dil.Change(Me)
        ' Without Urun the list stays empty, and TAMAM only closes with OK.
        If IsNothing(Urun) Then Exit Sub
        BIRLIKTE_SATILANLAR.Text = Urun.Ad
        Using con As New SqlClient.SqlConnection(Sabitler.DblLocal.LocalConnectionStringBuilder.ConnectionString)
            Using cmd As New SqlClient.SqlCommand("SELECT B.ID, ISNULL(B.BARKOD,'') AS BARKOD, S.AD FROM STOK_BIRLIKTE_SATILANLAR B INNER JOIN STOK S ON B.STOK_ID = S.ID WHERE B.STOK = @STOK AND B.SECILECEKMI = 1 ORDER BY S.AD", con)
                cmd.Parameters.AddWithValue("@STOK", Urun.Stok)
                con.Open()
                Using rd = cmd.ExecuteReader()
                    While rd.Read()
                        _secenekler.Add(New BirlikteSatilan With {.Ind = Sabitler.Clng_(rd("ID"), 0), .Barkod = rd("BARKOD").ToString, .Ad = rd("AD").ToString})
                    End While
                End Using
            End Using
        End Using
        ' Options already on the line come back checked, matched by Ind, and with no earlier
        ' selection nothing is checked.
        Dim secili = If(Urun.UrunekleriBirlikteSatilanlar, New List(Of BirlikteSatilan))
        For Each secenek In _secenekler
            URUNLER.Items.Add(secenek.Ad, secili.Any(Function(x) x.Ind = secenek.Ind))
        Next
    End Sub

    Private Sub TAMAM_Click(sender As Object, e As EventArgs) Handles TAMAM.Click
        If Not IsNothing(Urun) Then
            Dim liste As New List(Of BirlikteSatilan)
            ' The new list replaces the earlier selection completely, so unchecking an item
            ' removes it from the line.
            For Each i As Integer In URUNLER.CheckedIndices
                Dim secenek = _secenekler(i).Kopya()
                ' Every checked item takes the line's full quantity, so with a line of 3 and two
                ' items checked, each item gets 3.
                secenek.Miktar = Urun.Miktar
                liste.Add(secenek)
            Next
            Urun.UrunekleriBirlikteSatilanlar = liste
            ' Degisti is called only after the new list is in place.
            Urun.Degisti()
        End If
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub IPTAL_Click(sender As Object, e As EventArgs) Handles IPTAL.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub
End Class
