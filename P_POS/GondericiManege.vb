Imports EFaturaUtil

''' <summary>
''' Picks the sending company's details for a document by fis, location, alias, or simply the first
''' entry. The sender list and the location tree are shared by all instances and loaded once.
''' </summary>
Public Class GondericiManege

    Public Shared Property GondericiList As List(Of GondericiInfo)
    Public Property Gonderici As GondericiInfo

    Public Shared Property Lokasyonlar As List(Of IdParentId)

    ''' <summary>
    ''' Every new instance runs ReadData. It only reads the database while the shared sender list is
    ''' Nothing or empty.
    ''' </summary>
    Protected Sub New()
        ReadData()
    End Sub

    ''' <summary>
    ''' Clearing both lists makes the next new instance reload senders, series and locations.
    ''' </summary>
    Public Shared Sub SetNull()
        GondericiList = Nothing
        Lokasyonlar = Nothing
    End Sub


    ''' <summary>
    ''' Reads the fis location from the "LOCAL" connection, then resolves the sender the same way
    ''' WithLokasyon does.
    ''' </summary>
    Public Shared Function WithFisId(fis As Long) As GondericiManege
        Dim lakasyon As Long = DataDapper.GetValue(Of Long)("SELECT LOKASYON FROM FIS WHERE ID=" & fis, False, 120, "LOCAL")
        Dim manage As New GondericiManege
        manage.Gonderici = manage.GetGonderici(lakasyon)
        Return manage
    End Function

    Public Shared Function WithLokasyon(lokasyon As Long) As GondericiManege
        Dim manage As New GondericiManege
        manage.Gonderici = manage.GetGonderici(lokasyon)
        Return manage
    End Function

    Public Shared Function WithAlians(aliass As String) As GondericiManege
        Dim manage As New GondericiManege
        manage.Gonderici = manage.GetInfo(aliass)
        Return manage
    End Function

    ''' <summary>
    ''' Takes the first loaded sender, or an empty GondericiInfo when none is loaded.
    ''' </summary>
    Public Shared Function WithCustomer() As GondericiManege
        Dim manage As New GondericiManege
        manage.Gonderici = If(GondericiList.Count > 0, GondericiList(0), New GondericiInfo)
        Return manage
    End Function

    Private Sub ReadData()
        If IsNothing(GondericiList) OrElse GondericiList.Count = 0 Then
            GondericiList = New List(Of GondericiInfo)

            Dim data = DataDapper.GetList(Of GondericiDto)("SELECT * FROM EBELGE")
            If Not IsNothing(data) Then

                Dim adresList = DataDapper.GetList(Of GondericiAdresInfo)("SELECT * FROM EBELGE_FIRMA_ADRES")

                For Each kayit In data
                    ' Rows with LOKASYON 0 take their address fields from the first address
                    ' row, when there is one. All other rows keep their own.
                    If kayit.LOKASYON = 0 AndAlso Not IsNothing(adresList) AndAlso adresList.Count > 0 Then
                        kayit.ADRES = adresList(0).ADRES
                        kayit.POSTA_KODU = adresList(0).POSTA_KODU
                        kayit.TELEFON = adresList(0).TELEFON
                        kayit.FAX = adresList(0).FAX
                        kayit.EMAIL = adresList(0).EMAIL
                        kayit.ILCE = adresList(0).ILCE
                        kayit.IL = adresList(0).IL
                    End If
                    Dim dto = New GondericiInfo(kayit, False)
                    SetSeriler(dto)
                    GondericiList.Add(dto)
                Next
            End If
            ' This sits inside the reload block, so locations are only read again when senders
            ' are.
            If IsNothing(Lokasyonlar) OrElse Lokasyonlar.Count = 0 Then
                Lokasyonlar = DataDapper.GetList(Of IdParentId)("SELECT ID, USTID FROM LOKASYON")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills one series list for each FK_EBELGE_TIPI from 1 to 5 for the sender's location.
    ''' ParaBirimiTLDegil becomes True when the trimmed company currency name is not "TRY", and it
    ''' is never set back to False here. If an exception occurs, the fields not yet filled stay
    ''' unset and the sender is still added.
    ''' </summary>
    Private Sub SetSeriler(info As GondericiInfo)
        Try
            info.FaturaSerileri = DataDapper.GetList(Of String)("SELECT SERI FROM E_FATURA_SERILERI WHERE FK_EBELGE_TIPI = 1 AND LOKASYON=" & info.Lokasyon)
            info.ArsivSerileri = DataDapper.GetList(Of String)("SELECT SERI FROM E_FATURA_SERILERI WHERE FK_EBELGE_TIPI = 2 AND LOKASYON=" & info.Lokasyon)
            info.IrsaliyeSerileri = DataDapper.GetList(Of String)("SELECT SERI FROM E_FATURA_SERILERI WHERE FK_EBELGE_TIPI = 3  AND LOKASYON=" & info.Lokasyon)
            info.MustahsilSerileri = DataDapper.GetList(Of String)("SELECT SERI FROM E_FATURA_SERILERI WHERE FK_EBELGE_TIPI = 4  AND LOKASYON=" & info.Lokasyon)
            info.AdisyonSerileri = DataDapper.GetList(Of String)("SELECT SERI FROM E_FATURA_SERILERI WHERE FK_EBELGE_TIPI = 5  AND LOKASYON=" & info.Lokasyon)
            Dim doviz As String = DataDapper.GetValue(Of String)("SELECT D.AD FROM FIRMASABITLERI AS F INNER JOIN DOVIZ_AD AS D ON F.DOVIZ_AD=D.ID", False, 120, "LOCAL").Trim
            If doviz <> "TRY" Then
                info.ParaBirimiTLDegil = True
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Lookup order: a single sender always wins, then an exact location match, then the nearest
    ''' ancestor with a sender. After that comes the last LOKASYON 0 sender, or an empty
    ''' GondericiInfo. Example: location 7 has parent 3 and senders exist for 0 and 3, so sender 3
    ''' is used.
    ''' </summary>
    Private Function GetGonderici(lokasyon As Long) As GondericiInfo
        If GondericiList.Count = 1 Then Return GondericiList(0)
        Dim gnd As New GondericiInfo
        For Each item In GondericiList
            If item.Lokasyon = lokasyon Then
                Return item
            End If
            If item.Lokasyon = 0 Then
                gnd = item
            End If
        Next
        Dim ustId = GetParentId(lokasyon)
        If ustId > 0 Then
            Dim yk = UstLokasyon(ustId)
            If Not IsNothing(yk) Then Return yk
        End If
        Return gnd
    End Function

    ''' <summary>
    ''' Returns the USTID of the location, or 0 when it is unknown or the list is Nothing. A result
    ''' of 0 stops the climb.
    ''' </summary>
    Private Function GetParentId(lokasyon As Long) As Long
        If Not IsNothing(Lokasyonlar) Then
            For Each lok In Lokasyonlar
                If lok.ID = lokasyon Then
                    Return lok.USTID
                End If
            Next
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Checks each level, then recurses to its parent. It ends only when the parent links reach 0
    ''' or an unknown id.
    ''' </summary>
    Private Function UstLokasyon(lokasyon As Long) As GondericiInfo
        For Each item In GondericiList
            If item.Lokasyon = lokasyon Then
                Return item
            End If
        Next
        Dim ustId = GetParentId(lokasyon)
        If ustId > 0 Then
            Dim yk = UstLokasyon(ustId)
            If Not IsNothing(yk) Then Return yk
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Matches on an exact FaturaAlias. Otherwise it falls back to the last LOKASYON 0 sender.
    ''' </summary>
    Private Function GetInfo(aliass As String) As GondericiInfo
        ' 0 runtime exception önleme amaçli
        Dim gnd As New GondericiInfo

        For Each item In GondericiList
            If item.FaturaAlias = aliass Then
                Return item
            End If
            If item.Lokasyon = 0 Then
                gnd = item
            End If
        Next
        Return gnd
    End Function
End Class
