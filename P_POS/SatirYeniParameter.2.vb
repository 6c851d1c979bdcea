''' <summary>
''' Holds a set of public fields, each with a default value, that callers fill in and pass along as
''' one object. The dispose pattern resets every field and marks the object disposed, so a later
''' Dispose call changes nothing.
''' </summary>
Public Class SatirYeniParameter
    Implements IDisposable

    Public Data As DataTable
    ''' <summary>
    ''' Miktar and FiyatCarpani start at 1, unlike the other numeric fields, which start at 0.
    ''' </summary>
    Public Miktar As Decimal = 1
    Public PosGecici As Long
    Public Fiyat As Decimal = 0
    Public FiyatCarpani As Decimal = 1
    Public Sandalye As Integer = 1
    Public DegisecekYazicilar As Hashtable = Nothing
    Public FiyatiSifirOlabilir As Boolean = False
    Public Anlasmalar As List(Of AnlasmaliUrun) = Nothing
    Public Kap As Integer = 0
    Public Masa As Long = 0
    Public SeriNo As String = String.Empty
    Public HapyHours As HapyHouse = Nothing
    Public SecilmisYazici As Integer = 0


#Region "IDisposable Support"
    Private _disposed As Boolean = False
    ''' <summary>
    ''' Calling GC.SuppressFinalize tells the runtime not to finalize this object after an explicit
    ''' dispose.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me._disposed Then
            If disposing Then
                'Dispose managed state (used objects).
                Data = Nothing
                ' Assigning Nothing to a value-type field sets it to that type's default. So
                ' Miktar becomes 0 and FiyatiSifirOlabilir becomes False, not null.
                Miktar = Nothing
                PosGecici = Nothing
                Fiyat = Nothing
                FiyatCarpani = Nothing
                Sandalye = Nothing
                DegisecekYazicilar = Nothing
                FiyatiSifirOlabilir = Nothing
                Anlasmalar = Nothing
                Kap = Nothing
                Masa = Nothing
                SeriNo = Nothing
                HapyHours = Nothing
                SecilmisYazici = Nothing
            End If
        End If
        ' This is set outside the disposing check, so a call with disposing False also marks the
        ' object disposed.
        Me._disposed = True
    End Sub

#End Region
End Class
