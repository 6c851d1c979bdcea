''' <summary>
''' Holds the tables of the current Lokasyon grouped by section, built once when GetInstance is
''' first called and rebuilt on demand by ListeyiDoldur. For each section it queries the section's
''' tables. Each table gets its screen position from the Yerlesim layout by name.
''' </summary>
Public Class Masalar
    ''' <summary>
    ''' Key pairs section Id with section name, and the value is that section's tables. A duplicate
    ''' pair makes Add throw, ending the fill early.
    ''' </summary>
    Public Liste As New Generic.Dictionary(Of KeyValuePair(Of Long, String), List(Of MasaInfo))

#Region "Singleton"
    Private Shared _instance As Masalar
    Private Shared ReadOnly Lock As New Object
    Public Shared ReadOnly Property GetInstance() As Masalar
        Get
            ' The lock lets only one thread create the instance. Because the constructor loads
            ' from the database, the first call bears that cost.
            SyncLock Lock
                If IsNothing(_instance) Then
                    _instance = New Masalar()
                End If
            End SyncLock
            Return _instance
        End Get
    End Property
    Private Sub New()
        ListeyiDoldur()
    End Sub
#End Region
    Public Sub ListeyiDoldur()
        Try
            ' Errors are logged and not rethrown, so after a failure Liste keeps only the sections
            ' added before it.
            Liste.Clear()
            Dim yerlesimBilgisi As Yerlesim
            PersonelinGorecegiBolumleriDoldur()
            Dim sql As String
            ' An empty staff section list loads every section of the location. Otherwise the
            ' sections are passed as one joined string.
            If PersonelinGorecegiBolum.Count = 0 Then
                sql = "EXEC POS_MASA_BOLUMLERI @LOKASYON=" & Lokasyon
            Else
                sql = "EXEC POS_MASA_BOLUMLERI_SABIT_BOLUM @LOKASYON=" & Lokasyon & ",@PERSONEL_BOLUM='" & ListToString(PersonelinGorecegiBolum) & "'"

            End If
            Dim dbliste = DataDapper.GetList(Of IdUstidAdDto)(sql)
            If Not IsNothing(dbliste) AndAlso dbliste.Count > 0 Then
                yerlesimBilgisi = Yerlesim.GetInstance
                ' The layout is deserialized once per reload, before any table position is looked
                ' up.
                yerlesimBilgisi.Deserialize()
                For Each ustbolum In dbliste
                    Dim icListe As New List(Of MasaInfo)

                    Dim masaListesi = DataDapper.GetList(Of MasaInfo)("EXEC POS_MASALAR @USTID=" & ustbolum.Id & ",@LOKASYON=" & Lokasyon)
                    If Not IsNothing(masaListesi) AndAlso masaListesi.Count > 0 Then
                        For Each masam In masaListesi
                            masam.Location = yerlesimBilgisi.GetLocation(masam.Name)
                            masam.UstAd = ustbolum.Ad
                            icListe.Add(masam)
                        Next
                    End If
                    ' A section with no tables is still added, with an empty list.
                    Liste.Add(New KeyValuePair(Of Long, String)(ustbolum.Id, ustbolum.Ad), icListe)
                Next
            End If
        Catch ex As Exception
            GetLog(GetType(Masalar).ToString).WriteError("ListeyiDoldur", ex)
        End Try
    End Sub
End Class
