Imports Extensions

Public Class EfaturaOrtak
    ''' <summary>
    ''' Saves one row to EFATURA_KULLANICI_LISTESI through LocalDataLayer, using the tax number as
    ''' both NAME and TAXID_PERSONELID. Any exception is caught and discarded, so the call never
    ''' throws and reports nothing back.
    ''' </summary>
    Public Shared Sub SaveEfaturaMukellefi(vegiNumarasi As String)
        Try
            Dim hs = New Hashtable From {
                {"ID", 0},
                {"ALIAS", ""},
                {"ALIAS_CREATE_DATE", Date.Now},
                {"FIRST_CREATION_TIME", Date.Now},
                {"ISEXITS", 1},
                {"NAME", vegiNumarasi},
                {"REGISTER_TIME", Date.Now},
                {"TAXID_PERSONELID", vegiNumarasi},
                {"TYPE", "OZEL"},
                {"IS", "S"},
                {"TABLO", "EFATURA_KULLANICI_LISTESI"}
            }

            Using dal = New LocalDataLayer
                dal.Save(New ArrayList From {hs}, "KaydetEfaturaMukellefi", Nothing)
            End Using
        Catch ex As Exception
        End Try
    End Sub

    Public Shared Function HasEfaturaCarisi(vegiNumarasi As String) As Boolean
        ' Returns False, without querying, for an empty value or a trimmed length other than 10 or
        ' 11. The query uses the value as passed, with single quotes doubled.
        If vegiNumarasi.ExEmpty OrElse vegiNumarasi.Trim.Length.NotIn(10, 11) Then Return False
        Return Sabitler.DblLocal.HasResult($"SELECT ID FROM  EFATURA_KULLANICI_LISTESI WHERE TAXID_PERSONELID='{vegiNumarasi.Replace("'", "''")}'")
    End Function
End Class
