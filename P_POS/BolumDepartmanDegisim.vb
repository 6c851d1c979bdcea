Imports Extensions
Imports P_POS.Sabitler
''' <summary>
''' Holds department and VAT data and change rules, all loaded once in New. When a rule for the
''' table's location or for the customer maps a sale line's department to another with a non-zero
''' rate, it rewrites that line's department and retail VAT.
''' </summary>
Public Class BolumDepartmanDegisim
    ''' <summary>
    ''' Pairs of department number and retail VAT read from STOK_VERGI. _getDepartman takes the rate
    ''' of the first row whose number matches.
    ''' </summary>
    Dim Departmanlar As List(Of Departman)
    ''' <summary>
    ''' Each rule row gives, for one LOKASYON, the target department for source departments 1 to 12.
    ''' CariDegisim treats LOKASYON 0 as the customer rules.
    ''' </summary>
    Dim Degisimler As List(Of Degisim)
    ''' <summary>
    ''' Stock IDs with a non-zero exemption code. GetDepartman returns Nothing for these, so their
    ''' lines are never moved.
    ''' </summary>
    Dim MuafiyetKoduOlanlar As List(Of Long)
    Dim _lokasyonaDegisim As List(Of Degisim)
    Dim _cariDegisim As List(Of Degisim)
    ''' <summary>
    ''' Filled on the first GetInstance call. Later calls return the same instance, so the three
    ''' queries in New run only once through this path.
    ''' </summary>
    Private Shared Lazy As Lazy(Of BolumDepartmanDegisim) = Nothing
    ''' <summary>
    ''' Geriye Class in tek bir instance'inı döndürür.
    ''' </summary>
    Public Shared Function GetInstance() As BolumDepartmanDegisim
        If IsNothing(Lazy) Then Lazy = New Lazy(Of BolumDepartmanDegisim)(Function() New BolumDepartmanDegisim())
        Return Lazy.Value
    End Function

    ''' <summary>
    ''' The lists reflect the database as it was when the instance was built, because they are read
    ''' only here.
    ''' </summary>
    Public Sub New()
        Departmanlar = DataDapper.GetList(Of Departman)("SELECT KASA_DEPARTMAN_NO AS Departman,KDV_PAREKENDE AS Kdv FROM STOK_VERGI")
        Degisimler = DataDapper.GetList(Of Degisim)("EXEC POS_BOLUM_DEPARTMAN_DEG")


        MuafiyetKoduOlanlar = DataDapper.GetList(Of Long)("SELECT ID FROM STOK WHERE ISNULL(VERGI_MUAFIYET_KODU,0) <> 0")
    End Sub

    ''' <summary>
    ''' Geriye belirlenen kriterlere göre 
    ''' Nesneye bir departman değeri sunar.
    ''' </summary>
    Public Sub SetDepartman(ByVal urn As SatirClas, ByVal masa As Long, ByVal cari As Long)
        ' The line's department is converted with a fallback of 0. A 0, or any number outside 1 to
        ' 12, maps to 0 in GetYeniDepertman, and the line is left unchanged.
        Dim aktarilanDeger As Departman = GetDepartman(Conv.CInt_(urn.Departman, 0), masa, cari, urn.KdvParekende, urn.Stok)
        If Not IsNothing(aktarilanDeger) Then
            'İstatistik DB tarafında depertmanlar ve kdv'ler güncelleniyor.
            Dim DegisimVar As Boolean = False
            ' Department and VAT are compared separately. The line is saved only if at least one
            ' of them differs, so a rule that maps to the same department and rate causes no
            ' write.
            If aktarilanDeger.Departman <> urn.Departman Then
                urn.Departman = aktarilanDeger.Departman
                DegisimVar = True
            End If
            If aktarilanDeger.Kdv <> urn.KdvParekende Then
                urn.KdvParekende = aktarilanDeger.Kdv
                DegisimVar = True
            End If
            If DegisimVar Then urn.KaydetSatir(Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Overload for the line on the POS screen. Table and customer come from Pos_ekrani, and a
    ''' change is signalled through Degisti(False) instead of KaydetSatir.
    ''' </summary>
    Public Sub SetDepartman(ByVal urn As Satir)
        Dim aktarilanDeger As Departman = GetDepartman(Conv.CInt_(urn.Departman, 0), Pos_ekrani.GetMasaId(), Pos_ekrani.Carii.Id, urn.KdvParekende, urn.Stok)
        If Not IsNothing(aktarilanDeger) Then
            'İstatistik DB tarafında depertmanlar ve kdv'ler güncelleniyor.
            Dim DegisimVar As Boolean = False
            If aktarilanDeger.Departman <> urn.Departman Then
                urn.Departman = aktarilanDeger.Departman
                DegisimVar = True
            End If
            If aktarilanDeger.Kdv <> urn.KdvParekende Then
                urn.KdvParekende = aktarilanDeger.Kdv
                DegisimVar = True
            End If
            If DegisimVar Then urn.Degisti(False)
        End If
    End Sub

    Public ReadOnly Property LokasyonaDegisim() As List(Of Degisim)
        Get
            ' Filtered on the first read and then kept. A later change to LokasyonGiris does not
            ' alter the cached list.
            If IsNothing(_lokasyonaDegisim) Then
                _lokasyonaDegisim = Degisimler.Where(Function(d) d.LOKASYON = LokasyonGiris).ToList
            End If
            Return _lokasyonaDegisim
        End Get
    End Property

    Public ReadOnly Property CariDegisim() As List(Of Degisim)
        Get
            ' Rules with LOKASYON 0, used as the customer-based rules. They are also cached on the
            ' first read.
            If IsNothing(_cariDegisim) Then
                _cariDegisim = Degisimler.Where(Function(d) d.LOKASYON = 0).ToList
            End If
            Return _cariDegisim
        End Get
    End Property

    ''' <summary>
    ''' Stok,lokasyon,cari,kdv bilgileri verildiğinde 
    ''' İlgili Stoğun hangi departmana değişeceğine dair bilgiyi verir.
    ''' </summary>
    ''' <param name="departmanNo">Stoğun Satış anındaki departmanı</param>
    ''' <param name="masa">SatışAlanLokasyon</param>
    ''' <param name="cari">SatışYapılanCari</param>
    ''' <param name="kdv">Stoğun parekende kdv'si</param>
    ''' <param name="stok">Stoğun ID'sini verin</param>
    Private Function GetDepartman(ByVal departmanNo As Integer, ByVal masa As Long, ByVal cari As Long, ByVal kdv As Decimal, ByVal stok As Long) As Departman
        Dim Lokasyon As Long = masa
        If IsNothing(Degisimler) OrElse Degisimler.Count = 0 Then Return Nothing
        ' With no table location, and with neither customer rules nor login-location rules, no
        ' rule can apply.
        If Lokasyon = 0 AndAlso CariDegisim.ExEmptyList AndAlso LokasyonaDegisim.ExEmptyList Then Return Nothing
        If MuafiyetKoduOlanlar.Contains(stok) Then Return Nothing
        ' Zero-VAT stocks are checked against the database again. This skips an item given an
        ' exemption code after the list in New was loaded.
        If kdv = 0 Then
            Dim value As Long = DataDapper.GetValue(Of Long)("SELECT ID FROM STOK WHERE ISNULL(VERGI_MUAFIYET_KODU,0) <> 0 AND ID=" & stok, True, 120, "LOCAL")
            If Not IsNothing(value) AndAlso value > 0 Then
                Return Nothing
            End If
        End If

        '1.) Cari bağımsız olarak stoğun hangi lokasyona geldiğine bakılır.
        If Lokasyon > 0 Then
            ' A rule for the exact table location wins over the customer and login-location rules,
            ' and only its first row is used. If there is no such rule, the checks below run.
            Dim lokasyonDegisimleri = Degisimler.Where(Function(d) d.LOKASYON = Lokasyon).ToList
            If lokasyonDegisimleri.ExNotEmptyList Then Return _getDepartman(departmanNo, lokasyonDegisimleri.FirstOrDefault)
        End If

        '2.) Cari'ye göre belirlenmek istendiyse Cariye göre bakılır.
        If cari <> VarsayilanCari AndAlso CariDegisim.ExNotEmptyList Then
            Return _getDepartman(departmanNo, CariDegisim.FirstOrDefault)
        ElseIf LokasyonaDegisim.ExNotEmptyList Then
            'Son olarak lokasyon özelinde Aktarım var ise Lokasyona göre aktarım yaptırılır.
            Return _getDepartman(departmanNo, LokasyonaDegisim.FirstOrDefault)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Maps the department through the rule, then looks up the target's rate. Example: departmanNo
    ''' 3, rule D3 = 7, and Departmanlar holds (7, 18), so the result is Departman(7, 18). The
    ''' result is Nothing if the target is 0, is not found, or has VAT 0.
    ''' </summary>
    Private Function _getDepartman(ByVal departmanNo As Integer, ByVal degisim As Degisim) As Departman
        Dim NewDepartmanNo As Integer = GetYeniDepertman(departmanNo, degisim)
        If IsNothing(NewDepartmanNo) OrElse NewDepartmanNo = 0 Then Return Nothing
        For Each dpm As Departman In Departmanlar
            If dpm.Departman = NewDepartmanNo Then
                If dpm.Kdv <> 0 Then
                    Return New Departman(NewDepartmanNo, dpm.Kdv)
                Else
                    Return Nothing
                End If
            End If
        Next
        Return Nothing
    End Function

    Private Function GetYeniDepertman(ByVal departmanNo As Integer, ByVal degisim As Degisim) As Integer
        ' Only departments 1 to 12 have a column. Any other number gives 0, which _getDepartman
        ' treats as no change.
        Select Case departmanNo
            Case 1
                Return degisim.D1
            Case 2
                Return degisim.D2
            Case 3
                Return degisim.D3
            Case 4
                Return degisim.D4
            Case 5
                Return degisim.D5
            Case 6
                Return degisim.D6
            Case 7
                Return degisim.D7
            Case 8
                Return degisim.D8
            Case 9
                Return degisim.D9
            Case 10
                Return degisim.D10
            Case 11
                Return degisim.D11
            Case 12
                Return degisim.D12
            Case Else
                Return 0
        End Select
    End Function
End Class

''' <summary>
''' Department number with its retail VAT. It is both a Departmanlar entry and the result of
''' GetDepartman.
''' </summary>
Public Class Departman

    Public Property Departman As Integer
    Public Property Kdv As Decimal

    Public Sub New(ByVal departman As Integer, ByVal kdv As Decimal)
        Me.Departman = departman
        Me.Kdv = kdv
    End Sub

End Class

''' <summary>
''' One change-rule row. D1 to D12 hold the target department for source departments 1 to 12, and 0
''' means the line stays where it is.
''' </summary>
Public Class Degisim

    Public Property LOKASYON As Long
    Public Property D1 As Integer
    Public Property D2 As Integer
    Public Property D3 As Integer
    Public Property D4 As Integer
    Public Property D5 As Integer
    Public Property D6 As Integer
    Public Property D7 As Integer
    Public Property D8 As Integer
    Public Property D9 As Integer
    Public Property D10 As Integer
    Public Property D11 As Integer
    Public Property D12 As Integer

End Class
