''' <summary>
''' Carries the inputs for creating one sale line, each field with a default: quantity 1, price
''' multiplier 1, chair 1 and empty serial and lot numbers. Dispose only clears fields and frees no
''' resources.
''' </summary>
Public Class SatirYeniParameter
    Implements IDisposable

    Public StokInfo As StokArama
    Public Miktar As Decimal = 1
    Public PosGecici As Long
    ''' <summary>
    ''' Assigning Nothing to a Decimal gives 0, so an unset price reads as zero; FiyatiSifirOlabilir
    ''' is the separate flag that says whether zero is allowed.
    ''' </summary>
    Public Fiyat As Decimal = Nothing
    Public FiyatCarpani As Decimal = 1
    Public Sandalye As Integer = 1
    Public DegisecekYazicilar As Hashtable = Nothing
    Public FiyatiSifirOlabilir As Boolean = False
    Public Anlasmalar As List(Of AnlasmaliUrun) = Nothing
    Public Kap As Integer = 0
    Public Masa As Long = 0
    Public SeriNo As String = String.Empty
    Public PartiNo As String = String.Empty ' the lot number Satir.Yeni copies onto the line
    Public HapyHours As HapyHouse = Nothing
    Public SecilmisYazici As Integer = 0
    Public EtiketYaz As Boolean = False
    Public Dara As Decimal

#Region "IDisposable Support"
    ' To detect redundant calls
    Private _disposed As Boolean = False
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        ' No finalizer is declared here, so this call has an effect only for a subclass that adds
        ' one.
        GC.SuppressFinalize(Me)
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' The _disposed flag makes repeated Dispose calls do nothing after the first. Value fields
        ' go back to their defaults (0 or False) and references to Nothing. PartiNo, EtiketYaz and
        ' Dara keep their values.
        If Not Me._disposed Then
            If disposing Then
                StokInfo = Nothing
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
            _disposed = True
        End If
    End Sub
#End Region
End Class
