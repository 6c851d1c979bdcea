''' <summary>
''' Runs stored procedures for the current location and time. The two list functions pass an id, the
''' current time formatted by Sabitler.TarihCevirSaniye and Sabitler.Lokasyon, and map the rows
''' through DataDapper.GetList. HasEntagrasyon and HasPromosyon ask yes-or-no questions through
''' Sabitler.DblLocal.Has. HasPromosyon fills its two ByRef flags in order; if a query throws, the
''' error is logged and any flag not yet assigned keeps the caller's value. Each query formats the
''' time again, so two calls can carry different seconds.
''' </summary>
Module UtilPromosyon
    Public Function GetUrunPromosyonlari(id As Long) As List(Of UrunPromosyonu)
        Return DataDapper.GetList(Of UrunPromosyonu)("EXEC POS_PROMASYONLAR @ID=" & id & ", @TARIH=" & GetDateString() & ",@LOKASYON=" & Sabitler.Lokasyon)
    End Function

    Public Function GetToplamPromosyonlari(id As Long) As List(Of ToplamPromasyonu)
        Return DataDapper.GetList(Of ToplamPromasyonu)("EXEC POS_PROMASYONLAR_ALT @ID=" & id & ", @TARIH=" & GetDateString() & ",@LOKASYON=" & Sabitler.Lokasyon)
    End Function

    Public Function HasEntagrasyon(id As Long) As Boolean
        Return Sabitler.DblLocal.Has("EXEC POS_ENT_VARMI @ID=" & id, True, 60, "LOCAL")
    End Function

    Public Sub HasPromosyon(ByRef _hasPromosyonUrun As Boolean, ByRef _hasPromosyonTotal As Boolean)
        Try
            _hasPromosyonUrun = Sabitler.DblLocal.Has("EXEC PROMASYON_VARMI @LOKASYON = " & Sabitler.Lokasyon & ", @TARIH=" & GetDateString(), True, 1, "LOCAL")
            _hasPromosyonTotal = Sabitler.DblLocal.Has("EXEC PROMASYON_VARMI_TOPLAM  @LOKASYON = " & Sabitler.Lokasyon & ", @TARIH=" & GetDateString(), True, 1, "LOCAL")

        Catch ex As Exception
            Sabitler.GetLog("UtilPromosyon").WriteError(ex)
        End Try
    End Sub
    Private Function GetDateString() As String
        Return Sabitler.TarihCevirSaniye(DateTime.Now)
    End Function
End Module
