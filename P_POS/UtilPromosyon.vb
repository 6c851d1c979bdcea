Module UtilPromosyon

    ''' <summary>
    ''' Builds the POS_PROMASYONLAR call by joining the item id, the current time from GetDateString
    ''' and the store location, and returns whatever list DataDapper maps from the result.
    ''' </summary>
    Public Function GetUrunPromosyonlari(id As Long) As List(Of UrunPromosyonu)
        Return DataDapper.GetList(Of UrunPromosyonu)("EXEC POS_PROMASYONLAR @ID=" & id & ", @TARIH=" & GetDateString() & ",@LOKASYON=" & Sabitler.Lokasyon)
    End Function
    ''' <summary>
    ''' Takes the same id, time and location as GetUrunPromosyonlari but calls POS_PROMASYONLAR_ALT
    ''' and maps the rows to ToplamPromasyonu.
    ''' </summary>
    Public Function GetToplamPromosyonlari(id As Long) As List(Of ToplamPromasyonu)
        Return DataDapper.GetList(Of ToplamPromasyonu)("EXEC POS_PROMASYONLAR_ALT @ID=" & id & ", @TARIH=" & GetDateString() & ",@LOKASYON=" & Sabitler.Lokasyon)
    End Function

    Public Function HasEntagrasyon(id As Long) As Boolean
        Return Sabitler.DblLocal.Has("EXEC POS_ENT_VARMI @ID=" & id, True, 60, "LOCAL")
    End Function
    ''' <summary>
    ''' Sets both ByRef flags from the local database; if a query throws, the error is logged and
    ''' any flag not yet assigned keeps the caller's value.
    ''' </summary>
    Public Sub HasPromosyon(ByRef _hasPromosyonUrun As Boolean, ByRef _hasPromosyonTotal As Boolean)

        Try
            _hasPromosyonUrun = Sabitler.DblLocal.Has("EXEC PROMASYON_VARMI @LOKASYON = " & Sabitler.Lokasyon & ", @TARIH=" & GetDateString(), True, 1, "LOCAL")
            _hasPromosyonTotal = Sabitler.DblLocal.Has("EXEC PROMASYON_VARMI_TOPLAM  @LOKASYON = " & Sabitler.Lokasyon & ", @TARIH=" & GetDateString(), True, 1, "LOCAL")
        Catch ex As Exception
            Sabitler.GetLog("UtilPromosyon").WriteError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' All promotion lookups use the clock at call time, as converted by Sabitler.TarihCevirSaniye.
    ''' </summary>
    Private Function GetDateString() As String
        Return Sabitler.TarihCevirSaniye(DateTime.Now)
    End Function
End Module
