''' <summary>
''' Builds display text for a customer account's balance and its latest collection. Both queries go
''' to the server only when synchronisation is on and the server database is reachable, otherwise to
''' the local database, and the balance query adds the LOKASYON parameter when
''' PostaTahsilatLokasyonBakiyesineBakar is set. Bakiye writes one line per row from column 1
''' (currency) and column 2 (amount): negative amounts show as the absolute value in bold red with
''' BAKIYE_ALACAKLI, positive ones in bold green with BAKIYE_BORCLU, and zero as a plain formatted
''' 0. SonTahsilat reads only the first row, and an empty result gives an empty string.
''' </summary>
Public Class CariBakiye

    Private Shared _instance As CariBakiye
    Private Shared ReadOnly Lock As New Object()
    Public Shared ReadOnly Property GetInstance As CariBakiye
        Get
            SyncLock Lock
                If IsNothing(_instance) Then
                    _instance = New CariBakiye()
                End If
            End SyncLock
            Return _instance
        End Get
    End Property

    Private Sub New()
    End Sub

    Public Function Bakiye(id As Long) As String
        Dim metin As String = String.Empty
        Dim tablo As DataTable = KartBakiyesi(id)

        If IsNothing(tablo) = False AndAlso tablo.Rows.Count > 0 Then
            For i As Integer = 0 To tablo.Rows.Count - 1
                If i = 0 Then
                    metin = Renklendir(tablo.Rows(i)(1).ToString(), Sabitler.CDec_(tablo.Rows(i)(2), 0D))
                Else
                    metin &= Environment.NewLine & Renklendir(tablo.Rows(i)(1).ToString(), Sabitler.CDec_(tablo.Rows(i)(2), 0D))
                End If
            Next
        End If
        Return metin
    End Function

    Public Function SonTahsilat(id As Long) As String
        Dim metin As String = String.Empty
        Dim tablo As DataTable = KartSonTahsilat(id)

        If IsNothing(tablo) = False AndAlso tablo.Rows.Count > 0 Then
            metin = Sabitler.Dil.Cevir("SON_TAHSILAT") & "/" & tablo.Rows.Item(0)("AD").ToString() & " " & Format(CDate(tablo.Rows.Item(0)("TARIH")), "dd-MM-yyyy") & " " & Sabitler.Yuvarla(Sabitler.CDec_(tablo.Rows.Item(0)("TUTAR"), 0D)).ToString() & " " & Sabitler.Dil.Cevir(tablo.Rows.Item(0)("DOVIZ_AD").ToString())
        End If
        Return metin
    End Function

    Private Function KartBakiyesi(cariId As Long) As DataTable
        Dim wehere As New Hashtable From {{"KART", cariId}}
        If Sabitler.HasEszamanlama = False Then
            Return LocalKartBakiyesi(wehere)
        Else
            If Sabitler.DblServer.HasConnectDatabase Then
                Return ServerKartBakiyesi(wehere)
            Else
                Return LocalKartBakiyesi(wehere)
            End If
        End If
    End Function

    Private Function ServerKartBakiyesi(where As Hashtable) As DataTable
        If Sabitler.PostaTahsilatLokasyonBakiyesineBakar Then
            where.Add("LOKASYON", Sabitler.Lokasyon)
            Return Sabitler.DblServer.GetDataTableServer("KART_BAKIYESI_LOKASYON", where).Value

        Else

            Return Sabitler.DblServer.GetDataTableServer("KART_BAKIYESI", where).Value
        End If
    End Function

    Private Function LocalKartBakiyesi(where As Hashtable) As DataTable
        If Sabitler.PostaTahsilatLokasyonBakiyesineBakar Then
            where.Add("LOKASYON", Sabitler.Lokasyon)
            Return Sabitler.DblLocal.GetDataTable("KART_BAKIYESI_LOKASYON", where).Value
        Else
            Return Sabitler.DblLocal.GetDataTable("KART_BAKIYESI", where).Value
        End If
    End Function

    Public Function Renklendir(doviz As String, gelen As Decimal) As String
        Dim metin As String
        If gelen < 0D Then
            metin = "<b><color=" & Color.Red.Name & ">" & doviz & "  " & Sabitler.StringFormat(Sabitler.Yuvarla(System.Math.Abs(gelen))) & " " & Sabitler.Dil.Cevir("BAKIYE_ALACAKLI") & "</color></b>"
        ElseIf gelen > 0D Then
            metin = "<b><color=" & Color.Green.Name & ">" & doviz & "  " & Sabitler.StringFormat(Sabitler.Yuvarla(gelen)) & " " & Sabitler.Dil.Cevir("BAKIYE_BORCLU") & "</color></b>"
        Else
            metin = Sabitler.StringFormat(0D)
        End If
        Return metin
    End Function

    Private Function KartSonTahsilat(id As Long) As DataTable
        If Sabitler.HasEszamanlama = False Then
            Return Sabitler.DblLocal.GetDataTable("EXEC POS_SON_TAHSILAT @KART =" & id).Value
        Else
            If Sabitler.DblServer.HasConnectDatabase Then
                Return Sabitler.DblServer.GetDataTableServer("EXEC POS_SON_TAHSILAT @KART =" & id).Value
            Else
                Return Sabitler.DblLocal.GetDataTable("EXEC POS_SON_TAHSILAT @KART =" & id).Value
            End If
        End If
    End Function
End Class
