Imports DevExpress.XtraEditors
Imports P_POS.Sabitler
''' <summary>
''' Builds display text for a customer's per-currency balance and last payment. The private
''' constructor limits creation to GetInstance.
''' </summary>
Public Class CariBakiye
    Private Sub New()
    End Sub

#Region "Instance"

    Private Shared _instance As CariBakiye
    Private Shared ReadOnly [Lock] As New Object()

    Public Shared ReadOnly Property GetInstance As CariBakiye
        Get
            ' The lock ensures only one instance is created when several threads read the property
            ' at the same time.
            SyncLock [Lock]
                If IsNothing(_instance) Then _instance = New CariBakiye
                Return _instance
            End SyncLock
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Builds one line per currency row, taking the currency from column 1 and the balance from
    ''' column 2, joined with new lines. Returns an empty string when there are no rows.
    ''' </summary>
    Public Function Bakiye(ByVal id As Long) As String
        Dim gelen As String = String.Empty
        Dim tb As DataTable = KartBakiyesi(id)
        If Not IsNothing(tb) AndAlso tb.Rows.Count > 0 Then
            For i As Integer = 0 To tb.Rows.Count - 1
                If i = 0 Then
                    gelen = Renklendir(tb.Rows(i)(1).ToString(), CDec_(tb.Rows(i)(2), 0D))
                Else
                    gelen += vbNewLine & Renklendir(tb.Rows(i)(1).ToString(), CDec_(tb.Rows(i)(2), 0D))
                End If
            Next
        End If
        Return gelen
    End Function

    Public Function SonTahsilat(ByVal id As Long) As String
        Dim gelen As String = String.Empty
        Dim tb As DataTable = KartSonTahsilat(id)
        If Not IsNothing(tb) Then
            If tb.Rows.Count > 0 Then
                ' Uses only the first row: the translated label, "/", AD, the date as dd-MM-yyyy,
                ' the rounded TUTAR, and the translated DOVIZ_AD.
                gelen = Dil.Cevir("SON_TAHSILAT", False) & "/" & tb.Rows(0)("AD").ToString() & " " & Format(CDate(tb.Rows(0)("TARIH")), "dd-MM-yyyy") & " " & Yuvarla(CDec_(tb.Rows(0)("TUTAR"), 0D)).ToString() & " " & Dil.Cevir(tb.Rows(0)("DOVIZ_AD").ToString(), False)
            End If
        End If
        Return gelen
    End Function

    Private Function KartBakiyesi(ByVal cariId As Long) As DataTable
        Dim where As New Hashtable
        where.Add("KART", cariId)
        ' Reads from the server only when synchronisation is on and the server is reachable;
        ' otherwise it falls back to the local database.
        If HasEszamanlama Then
            If DblServer.HasConnectDatabase() Then
                Return ServerKartBakiyesi(where)
            End If
        End If
        Return LocalKartBakiyesi(where)
    End Function
    Private Function ServerKartBakiyesi(ByVal where As Hashtable) As DataTable
        ' When this setting is on, it adds LOKASYON to the caller's where table in place and
        ' switches to the location-based procedure.
        If PostaTahsilatLokasyonBakiyesineBakar Then
            where.Add("LOKASYON", Lokasyon)
            Return DblServer.GetDataTableServer("KART_BAKIYESI_LOKASYON", where).Value
        Else
            Return DblServer.GetDataTableServer("KART_BAKIYESI", where).Value
        End If
    End Function
    Private Function LocalKartBakiyesi(ByVal where As Hashtable) As DataTable
        If PostaTahsilatLokasyonBakiyesineBakar Then
            where.Add("LOKASYON", Lokasyon)
            Return DblLocal.GetDataTable("KART_BAKIYESI_LOKASYON", where).Value
        Else
            Return DblLocal.GetDataTable("KART_BAKIYESI", where).Value
        End If
    End Function

    ''' <summary>
    ''' A negative balance is shown in red as its absolute value with the BAKIYE_ALACAKLI text, and
    ''' a positive one in green with BAKIYE_BORCLU. Example: -150 appears as red "currency  150"
    ''' followed by the alacakli text. Zero returns only the formatted zero, without the currency or
    ''' markup.
    ''' </summary>
    Public Function Renklendir(ByVal doviz As String, ByVal gelen As Decimal) As String
        If gelen < 0 Then
            Return "<b><color=" & System.Drawing.Color.Red.Name & ">" & doviz & "  " & Sabitler.StringFormat(Sabitler.Yuvarla(Math.Abs(gelen))) & " " & Dil.Cevir("BAKIYE_ALACAKLI", False) & "</color></b>"
        ElseIf gelen > 0 Then
            Return "<b><color=" & System.Drawing.Color.Green.Name & ">" & doviz & "  " & Sabitler.StringFormat(Sabitler.Yuvarla(gelen)) & " " & Dil.Cevir("BAKIYE_BORCLU", False) & "</color></b>"
        Else
            Return Sabitler.StringFormat(0D)
        End If
    End Function

    Private Function KartSonTahsilat(ByVal id As Long) As DataTable
        ' Uses the same choice of server first, then local, as KartBakiyesi.
        If HasEszamanlama Then
            If DblServer.HasConnectDatabase() Then
                Return DblServer.GetDataTableServer("EXEC POS_SON_TAHSILAT @KART =" & id).Value
            End If
        End If
        Return DblLocal.GetDataTable("EXEC POS_SON_TAHSILAT @KART =" & id).Value
    End Function
End Class
