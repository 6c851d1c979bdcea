Imports Extensions
Imports Utility

Module UtilityModule
    ''' <summary>
    ''' Both lists are loaded together on the first eligibility check and are never reloaded in this
    ''' module.
    ''' </summary>
    Public EntKartList As List(Of EntKart)
    Public EntTanimlari As List(Of EntKart)
    
    Public Const VAR_SIPARIS_OTOMATIK_PARK As Integer = 5000
    Public Const VAR_SIPARIS_YEMEK_SEPETI_ESKI As Integer = 10000
    Public Const VAR_SIPARIS_EKRANLI As Integer = 15000
    Public Const YOK_SIPARIS As Integer = 30000
    Public Const SIPARIS_ERTELE As Integer = 31000


    ''' <summary>
    ''' Eğer belge bir ent firmasına gitmişse ve uygu müşterisi değilse farklı bir Entit firmasına belegenin kullanımını kapatır.
    ''' </summary>
    ''' <param name="entCariId">Cari ID</param>
    Public Function EntYemekCekiBelgeninGeldigiFimaTarafindanKullanilabilir(entCariId As Long, Optional entFirmaId As Long = 0, Optional posGeciciId As Long = 0) As Boolean
        ' A zero firm id falls back to the current POS screen's firm. The cari id is made
        ' positive, so a negative id matches the same card.
        If entFirmaId = 0 Then
            entFirmaId = Pos_ekrani.ENT_FIRMA_ID
        End If
        entCariId = Math.Abs(entCariId)
        If IsNothing(EntKartList) Then
            EntKartList = DataDapper.GetList(Of EntKart)("EXEC ENT_CARILERI")
            EntTanimlari = DataDapper.GetList(Of EntKart)("SELECT ID AS Id,FK_Ent_Firma as EntId FROM Pos_Ent_Firma")
        End If

        ' If no cards come back, every document is allowed.
        If EntKartList.ExEmptyList Then
            Return True
        End If
        Dim cariKart As EntKart = Nothing
        For Each ent As EntKart In EntKartList
            If ent.Id = entCariId Then
                cariKart = ent
                Exit For
            End If
        Next
        
        Dim entKartFirma As EntKart = Nothing

        For Each ent As EntKart In EntTanimlari
            If ent.Id = entFirmaId Then
                entKartFirma = ent
                Exit For
            End If
        Next
        ' Online collection is checked before the branches, even on paths that do not need it.
        ' When the cari card is found with EntId above zero, the result is True only if the firm
        ' definition has the same EntId and the document was collected online. Otherwise the
        ' result is False. Example: card EntId 3, firm EntId 3, online gives True, while firm
        ' EntId 5 gives False. For any other card, the result is True unless the document was
        ' collected online.
        Dim entOnlineAlindi = EntBelgeOnlineTahsilEdildi(entFirmaId, posGeciciId)
        If Not IsNothing(cariKart) Then
            If cariKart.EntId > 0 Then
                If Not IsNothing(entKartFirma) AndAlso entKartFirma.EntId = cariKart.EntId Then
                    If entOnlineAlindi Then
                        Return True
                    End If
                End If
                Return False
            End If
        End If
        
        If entOnlineAlindi Then
            Return False
        End If
        
        Return True
    End Function

    ''' <summary>
    ''' Both ids fall back to the current POS screen's values. A zero firm id returns False without
    ''' any query; otherwise the result is whether ENT_ONLINE_MI returns a row for the document.
    ''' </summary>
    Public Function EntBelgeOnlineTahsilEdildi(Optional entFirmaId As Long = 0, Optional posGeciciId As Long = 0) As Boolean
        If entFirmaId = 0 Then
            entFirmaId = Pos_ekrani.ENT_FIRMA_ID
        End If
        
        If entFirmaId = 0 Then
            Return False
        End If
        
        If posGeciciId = 0 Then
            posGeciciId = Pos_ekrani.Id
        End If
        
        Return Sabitler.DblLocal.Has($"EXEC ENT_ONLINE_MI @ID={posGeciciId}", False, 120, "LOCAL")
    End Function

    ''' <summary>
    ''' Needs a live server connection and returns empty otherwise, on any exception, or when no
    ''' code row is returned. It expands the series through SeriUret and asks CARI_NO_VER for the
    ''' last code. With no previous code, it returns the series followed by ILK_NO. Otherwise it
    ''' strips the series, adds one and keeps the old zero-padded width. Example: series "C-" and
    ''' last code "C-0099" give "0099", then 100, then "C-0100". For "C-999", 1000 is longer than
    ''' three digits, so the result widens to "C-1000".
    ''' </summary>
    Public Function GetCariKodu() As String
        Try
            If Sabitler.DblServer.HasConnectServer() Then
                Dim kod = DataDapper.GetValueServer(Of BelgeKodDto)($"EXEC KOD_BELGE_VER @FIS_TURU=26,@PC_ID={Sabitler.PcId}", True, 300, "SERVER")
                If IsNothing(kod) Then
                    Return String.Empty
                End If
                Dim seri = SeriUret(kod.SERI)

                Dim value1 = DataDapper.GetValueServer(Of String)($"EXEC CARI_NO_VER @SERI='{seri.Replace("'", "''")}'", False, 120, "SERVER")

                If value1.ExEmpty() Then
                    Return seri & kod.ILK_NO
                End If

                Dim lastNo = If(value1.StartsWith(seri, StringComparison.Ordinal), value1.Substring(seri.Length), value1)
                If IsNumeric(lastNo) Then
                    Dim ArtanNo = Sabitler.Clng_(lastNo, 0) + 1
                    Dim str = ArtanNo.ToString()
                    Return seri & If(lastNo.Length > str.Length, str.PadLeft(lastNo.Length, "0"c), str)
                Else
                    ' A non-numeric remainder shows an error message and the function falls
                    ' through to return empty.
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "KOD_YAPISI_BOZUK", value1.ToString, False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                End If
                Return String.Empty

            End If
        Catch ex As Exception
            Return String.Empty
        End Try
        
        Return String.Empty
    End Function
    
    ''' <summary>
    ''' Treats the last character as a separator, kept only when it is "." or "-". The trimmed rest
    ''' is matched against three patterns that are built from the current clock. Example:
    ''' "dd/mm/yyyy-" gives a two-digit day, a two-digit month, a four-digit year and "-". Any other
    ''' pattern returns the series unchanged, separator included.
    ''' </summary>
    Private Function SeriUret(seri As String) As String
        Dim vValue = String.Empty
        If seri.Length > 0 Then vValue = Mid(seri, 1, seri.Length - 1).Trim()
        Dim VSTR As String = seri.Substring(seri.Length - 1, 1)
        If VSTR <> "." AndAlso VSTR <> "-" Then VSTR = String.Empty

        Select Case vValue
            Case "dd/mm/yyyy"
                Return DateTime.Now.Day.ToString().PadLeft(2, "0"c) & DateTime.Now.Month.ToString().PadLeft(2, "0"c) & DateTime.Now.Year & VSTR
            Case "yyyy/mm/dd"
                Return DateTime.Now.Year & DateTime.Now.Month.ToString().PadLeft(2, "0"c) & DateTime.Now.Day.ToString().PadLeft(2, "0"c) & VSTR
            Case "hm"
                Return DateTime.Now.Hour.ToString().PadLeft(2, "0"c) & DateTime.Now.Minute.ToString().PadLeft(2, "0"c) & VSTR
            Case Else
                Return seri
        End Select
    End Function

End Module

''' <summary>
''' Dapper maps the columns returned by KOD_BELGE_VER onto these fields by name.
''' </summary>
Friend Class BelgeKodDto
    Public SERI As String
    Public ILK_NO As String
    Public unboundTARIH As Date
End Class
