' Remaps a sales line's department number and VAT rate when the sale has a table or a non-default
' customer. The constructor loads department VAT rates, remapping rules from
' POS_BOLUM_DEPARTMAN_DEG and ids of tax-exempt stock once, and GetDepartman consults them for
' each line. The SetDepartman overloads write back a changed department or VAT, then save or mark
' the line; CapsLockAcKapat toggles Caps Lock through user32.
Imports System.Runtime.InteropServices
Imports Utility

Public Class BolumDepartmanDegisim
    Private ReadOnly Departmanlar As List(Of Departman)
    Private ReadOnly Degisimler As List(Of Degisim)
    Private ReadOnly MuafiyetKoduOlanlar As List(Of Long)

    ''' <summary>
    ''' After the first GetInstance call the lists are not reloaded, so database changes need a new
    ''' instance.
    ''' </summary>
    Private Shared Lazy As Lazy(Of BolumDepartmanDegisim) = Nothing
    Public Shared Function GetInstance() As BolumDepartmanDegisim
        If IsNothing(Lazy) Then
            Lazy = New Lazy(Of BolumDepartmanDegisim)(Function() New BolumDepartmanDegisim)
        End If
        Return Lazy.Value
    End Function

    Public Sub New()
        Departmanlar = DataDapper.GetList(Of Departman)("SELECT KASA_DEPARTMAN_NO AS Departman,KDV_PAREKENDE AS Kdv FROM STOK_VERGI")
        Degisimler = DataDapper.GetList(Of Degisim)("EXEC POS_BOLUM_DEPARTMAN_DEG")
        MuafiyetKoduOlanlar = DataDapper.GetList(Of Long)("SELECT ID FROM STOK WHERE ISNULL(VERGI_MUAFIYET_KODU,0) <> 0")
    End Sub

    ''' <summary>
    ''' Each control in urunlerPanel must be a Satir, or DirectCast throws.
    ''' </summary>
    Public Sub SetDepartman()
        If IsNothing(Degisimler) OrElse Degisimler.Count = 0 Then Return
        For Each control As Control In Pos_ekrani.urunlerPanel.Controls
            SetDepartman(DirectCast(control, Satir))
        Next
    End Sub

    ''' <summary>
    ''' For a line held off screen: table and customer come from the caller, and a change is saved
    ''' with KaydetSatir.
    ''' </summary>
    Public Sub SetDepartman(urn As SatirClas, masa As Long, cari As Long)
        Dim dep As Departman = GetDepartman(Sabitler.Conv.CInt_(urn.Departman, 0), masa, cari, urn.KdvParekende, urn.Stok)
        If Not IsNothing(dep) Then
            Dim degistir As Boolean = False
            If dep.Departman <> urn.Departman Then
                urn.Departman = dep.Departman
                degistir = True
            End If
            If dep.Kdv <> urn.KdvParekende Then
                urn.KdvParekende = dep.Kdv
                degistir = True
            End If
            If degistir Then urn.KaydetSatir(Nothing)
        End If
    End Sub

    Public Sub SetDepartman(urn As Satir)
        Dim dep As Departman = GetDepartman(Sabitler.Conv.CInt_(urn.Departman, 0), Pos_ekrani.GetMasaId(), Pos_ekrani.Carii.Id, urn.KdvParekende, urn.Stok)
        If Not IsNothing(dep) Then
            Dim degistir As Boolean = False
            If dep.Departman <> urn.Departman Then
                urn.Departman = dep.Departman
                degistir = True
            End If
            If dep.Kdv <> urn.KdvParekende Then
                urn.KdvParekende = dep.Kdv
                degistir = True
            End If
            If degistir Then urn.Degisti()
        End If
    End Sub

    ''' <summary>
    ''' Nothing means leave the line unchanged. Example: departmanNo 3, masa 5, a rule with LOKASYON
    ''' 5 and D3 7, and department 7 with VAT 10 give Departman(7, 10); VAT 0 on department 7 gives
    ''' Nothing.
    ''' </summary>
    Private Function GetDepartman(departmanNo As Integer, masa As Long, cari As Long, kdv As Decimal, stok As Long) As Departman
        If IsNothing(Degisimler) OrElse Degisimler.Count = 0 Then Return Nothing

        If masa = 0 AndAlso (cari = Sabitler.VarsayilanCari OrElse cari = 0) Then
            Return Nothing
        End If
        If MuafiyetKoduOlanlar.Contains(stok) Then
            Return Nothing
        End If
        ' A zero rate triggers a fresh exemption check, covering stock made exempt after the list
        ' was loaded.
        If kdv = 0 Then
            Dim value = DataDapper.GetValue(Of Long)($"SELECT ID FROM STOK WHERE ISNULL(VERGI_MUAFIYET_KODU,0) <> 0 AND ID={stok}", True, 120)
            If Not IsNothing(value) AndAlso value > 0 Then Return Nothing
        End If

        For Each value As Degisim In Degisimler
            ' With a table only a rule whose LOKASYON equals it applies, without one only LOKASYON
            ' 0. If the target department is missing from Departmanlar, the next rule is tried.
            If (masa > 0 AndAlso value.LOKASYON = masa) OrElse (masa = 0 AndAlso cari <> Sabitler.VarsayilanCari AndAlso value.LOKASYON = masa) Then
                Dim yeniDepartman As Integer = GetYeniDepertman(departmanNo, value)
                ' A source department outside 1 to 12, or a target of 0, means no remapping.
                If IsNothing(yeniDepartman) OrElse yeniDepartman = 0 Then Return Nothing
                For Each dep As Departman In Departmanlar
                    If dep.Departman = yeniDepartman Then
                        If dep.Kdv <> 0D Then
                            Return New Departman(yeniDepartman, dep.Kdv)
                        Else
                            Return Nothing
                        End If
                    End If
                Next
            End If
        Next
        ' No rule decided, so the original values return and the callers see no change.
        Return New Departman(departmanNo, kdv)
    End Function

    Private Function GetYeniDepertman(departmanNo As Integer, degisim As Degisim) As Integer
        Select Case departmanNo
            Case 1 : Return degisim.D1
            Case 2 : Return degisim.D2
            Case 3 : Return degisim.D3
            Case 4 : Return degisim.D4
            Case 5 : Return degisim.D5
            Case 6 : Return degisim.D6
            Case 7 : Return degisim.D7
            Case 8 : Return degisim.D8
            Case 9 : Return degisim.D9
            Case 10 : Return degisim.D10
            Case 11 : Return degisim.D11
            Case 12 : Return degisim.D12
            Case Else : Return 0
        End Select
    End Function

End Class

Public Class Departman
    Public Property Departman As Integer
    Public Property Kdv As Decimal

    Public Sub New(departman As Integer, kdv As Decimal)
        Me.Departman = departman
        Me.Kdv = kdv
    End Sub
End Class

''' <summary>
''' Dn holds the target department for source department n.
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

''' <summary>
''' Sends virtual key 20 (Caps Lock) down with flag 1 (extended key), then up with flag 3 (extended
''' plus key up), flipping Caps Lock; a failure is only logged.
''' </summary>
Public Class CapsLockAcKapat
    Public Shared Sub TusaBas()
        Try
            keybd_event(20, &H45, 1, UIntPtr.Zero)
            keybd_event(20, &H45, 3, UIntPtr.Zero)
        Catch
            Sabitler.GetLog(GetType(CapsLockAcKapat).ToString()).WriteError("CapLockKapaAc Sorun")
        End Try
    End Sub

    <DllImport("user32.dll", EntryPoint:="keybd_event")>
    Private Shared Sub keybd_event(ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As UInteger, ByVal dwExtraInfo As UIntPtr)
    End Sub
End Class
