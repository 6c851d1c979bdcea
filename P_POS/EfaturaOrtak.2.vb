' Keeps the local list of e-invoice taxpayers in EFATURA_KULLANICI_LISTESI: one method records a
' tax number, and the other checks whether a number is listed.
Imports Extensions

Public Class EfaturaOrtak

    Public Shared Sub SaveEfaturaMukellefi(vegiNumarasi As String)
        ' Any failure while saving is swallowed, so callers get no sign that the row was not
        ' written.
        Try
            Dim ht As New Hashtable
            ht.Add("ID", 0)
            ht.Add("ALIAS", "")
            ht.Add("ALIAS_CREATE_DATE", Date.Now)
            ht.Add("FIRST_CREATION_TIME", Date.Now)
            ht.Add("ISEXITS", 1)
            ht.Add("NAME", vegiNumarasi)
            ht.Add("REGISTER_TIME", Date.Now)
            ht.Add("TAXID_PERSONELID", vegiNumarasi)
            ht.Add("TYPE", "OZEL")
            ht.Add("IS", "S")

            ht.Add("TABLO", "EFATURA_KULLANICI_LISTESI")
            Using dl As New LocalDataLayer
                Dim ar As New ArrayList()
                ar.Add(ht)
                dl.Save(ar, "KaydetEfaturaMukellefi", Nothing)
            End Using
        Catch ex As Exception
        End Try
    End Sub

    Public Shared Function HasEfaturaCarisi(vegiNumarasi As String) As Boolean
        ' An empty value, or one whose trimmed length is not 10 or 11, returns False without a
        ' query.
        If vegiNumarasi.ExEmpty() OrElse vegiNumarasi.Trim.Length.NotIn(10, 11) Then Return False
        Return DblLocal.HasResult("SELECT ID FROM  EFATURA_KULLANICI_LISTESI WHERE TAXID_PERSONELID='" & Replace(vegiNumarasi, "'", "''") & "'")
    End Function
End Class
