' Chooses the sender profile (GondericiInfo) for a receipt, a location or an e-invoice alias. The
' profiles and the location tree are shared by all instances. The first construction loads them
' from EBELGE and LOKASYON, later ones reuse them, and SetNull makes the next construction reload
' them. Each With... factory builds an instance and sets Gonderici. The choice falls back from the
' exact location to parent locations, then to the location-0 profile.
Imports EFaturaUtil

Public Class GondericiManege
    Public Shared Property GondericiList As List(Of GondericiInfo)
    Public Property Gonderici As GondericiInfo
    Public Shared Property Lokasyonlar As List(Of IdParentId)

    Protected Sub New()
        ReadData()
    End Sub

    ''' <summary>
    ''' Both caches are cleared so that the next construction reloads both. ReadData reloads
    ''' Lokasyonlar only inside the GondericiList reload, and only when Lokasyonlar is empty.
    ''' </summary>
    Public Shared Sub SetNull()
        GondericiList = Nothing
        Lokasyonlar = Nothing
    End Sub

    Public Shared Function WithFisId(fis As Long) As GondericiManege
        ' The receipt's LOKASYON is read through the LOCAL connection and then resolved the same
        ' way as in WithLokasyon.
        Dim lokasyon = DataDapper.GetValue(Of Long)("SELECT LOKASYON FROM FIS WHERE ID=" & fis, False, 120, "LOCAL")
        Dim giden As New GondericiManege
        giden.Gonderici = giden.GetGonderici(lokasyon)

        Return giden
    End Function
    Public Shared Function WithLokasyon(lokasyon As Long) As GondericiManege
        Dim giden As New GondericiManege
        giden.Gonderici = giden.GetGonderici(lokasyon)

        Return giden
    End Function
    ''' <summary>
    ''' Matches on FaturaAlias. With no match it falls back to the last location-0 profile, or to an
    ''' empty GondericiInfo.
    ''' </summary>
    Public Shared Function WithAlians(aliass As String) As GondericiManege
        Dim giden As New GondericiManege
        giden.Gonderici = giden.GetInfo(aliass)

        Return giden
    End Function
    Public Shared Function WithCustomer() As GondericiManege
        Dim giden As New GondericiManege
        ' Takes the first profile, or an empty one when none is loaded.
        giden.Gonderici = If(GondericiList.Count > 0, GondericiList(0), New GondericiInfo)
        Return giden
    End Function

    Private Sub ReadData()
        ' An empty EBELGE table leaves the list empty, so each new instance queries the database
        ' again.
        If IsNothing(GondericiList) OrElse GondericiList.Count = 0 Then
            GondericiList = New List(Of GondericiInfo)
            Dim liste = DataDapper.GetList(Of GondericiDto)("SELECT * FROM EBELGE")

            If Not IsNothing(liste) Then

                Dim adresListesi = DataDapper.GetList(Of GondericiAdresInfo)("SELECT * FROM EBELGE_FIRMA_ADRES")

                For Each gonderici In liste
                    ' Only the location-0 default profile takes the first company address row,
                    ' when there is one. Other profiles keep their own address fields.
                    If gonderici.LOKASYON = 0 AndAlso Not IsNothing(adresListesi) AndAlso adresListesi.Count > 0 Then
                        gonderici.ADRES = adresListesi(0).ADRES
                        gonderici.POSTA_KODU = adresListesi(0).POSTA_KODU
                        gonderici.TELEFON = adresListesi(0).TELEFON
                        gonderici.FAX = adresListesi(0).FAX
                        gonderici.EMAIL = adresListesi(0).EMAIL
                        gonderici.ILCE = adresListesi(0).ILCE
                        gonderici.IL = adresListesi(0).IL
                    End If
                    Dim uu As New GondericiInfo(gonderici, False)
                    SetSeriler(uu)
                    GondericiList.Add(uu)
                Next
            End If

            If IsNothing(Lokasyonlar) OrElse Lokasyonlar.Count = 0 Then
                Lokasyonlar = DataDapper.GetList(Of IdParentId)("SELECT ID, USTID FROM LOKASYON")
            End If
        End If
    End Sub

    Private Sub SetSeriler(gonderici As GondericiInfo)
        Try
            ' Series are loaded for each document type from 1 to 5, for the profile's own
            ' location.
            gonderici.FaturaSerileri = DataDapper.GetList(Of String)("SELECT SERI FROM E_FATURA_SERILERI WHERE FK_EBELGE_TIPI = 1 AND LOKASYON=" & gonderici.Lokasyon)

            gonderici.ArsivSerileri = DataDapper.GetList(Of String)("SELECT SERI FROM E_FATURA_SERILERI WHERE FK_EBELGE_TIPI = 2 AND LOKASYON=" & gonderici.Lokasyon)

            gonderici.IrsaliyeSerileri = DataDapper.GetList(Of String)("SELECT SERI FROM E_FATURA_SERILERI WHERE FK_EBELGE_TIPI = 3  AND LOKASYON=" & gonderici.Lokasyon)
            gonderici.MustahsilSerileri = DataDapper.GetList(Of String)("SELECT SERI FROM E_FATURA_SERILERI WHERE FK_EBELGE_TIPI = 4  AND LOKASYON=" & gonderici.Lokasyon)
            gonderici.AdisyonSerileri = DataDapper.GetList(Of String)("SELECT SERI FROM E_FATURA_SERILERI WHERE FK_EBELGE_TIPI = 5  AND LOKASYON=" & gonderici.Lokasyon)

            Dim para = DataDapper.GetValue(Of String)("SELECT D.AD FROM FIRMASABITLERI AS F INNER JOIN DOVIZ_AD AS D ON F.DOVIZ_AD=D.ID", False, 120, "LOCAL").Trim
            ' Any company currency name other than "TRY" sets ParaBirimiTLDegil. An exception in
            ' this block leaves the later fields unset; for example, a failure loading
            ' IrsaliyeSerileri leaves it and every field after it unset.
            If para <> "TRY" Then
                gonderici.ParaBirimiTLDegil = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Resolution order: the only profile when exactly one exists, then an exact location match,
    ''' then the nearest ancestor location with a profile, then the last location-0 profile, then an
    ''' empty GondericiInfo. Example: with profiles for 0 and 5, location 12 with parent 5 gets
    ''' profile 5. If 12's parent were 7 and 7's parent were 0, the walk would find nothing and
    ''' profile 0 would be used.
    ''' </summary>
    Private Function GetGonderici(lokasyon As Long) As GondericiInfo

        If GondericiList.Count = 1 Then Return GondericiList(0)

        Dim giden As New GondericiInfo
        For Each item In GondericiList
            If item.Lokasyon = lokasyon Then
                Return item
            ElseIf item.Lokasyon = 0 Then
                ' The last location-0 profile is kept as the default, so it wins when several
                ' exist.
                giden = item
            End If
        Next

        Dim ustId = GetParentId(lokasyon)
        If ustId > 0 Then
            Dim x = UstLokasyon(ustId)
            If Not IsNothing(x) Then Return x
        End If

        Return giden
    End Function

    ''' <summary>
    ''' Returns 0 for an unknown location or when the tree is not loaded, and 0 ends the parent
    ''' walk.
    ''' </summary>
    Private Function GetParentId(lokasyon As Long) As Long
        If Not IsNothing(Lokasyonlar) Then
            For Each item In Lokasyonlar
                If item.ID = lokasyon Then
                    Return item.USTID
                End If
            Next
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Recursive: checks this location, then its parent, up to the root. Returns Nothing when no
    ''' ancestor has a profile.
    ''' </summary>
    Private Function UstLokasyon(lokasyon As Long) As GondericiInfo
        For Each item In GondericiList
            If item.Lokasyon = lokasyon Then
                Return item
            End If
        Next
        Dim ustId = GetParentId(lokasyon)
        If ustId > 0 Then
            Dim x = UstLokasyon(ustId)
            If Not IsNothing(x) Then Return x
        End If

        Return Nothing
    End Function
    Private Function GetInfo(aliass As String) As GondericiInfo
        Dim giden As New GondericiInfo
        For Each item In GondericiList
            If item.FaturaAlias = aliass Then
                Return item
            ElseIf item.Lokasyon = 0 Then
                giden = item
            End If
        Next
        Return giden
    End Function

End Class
