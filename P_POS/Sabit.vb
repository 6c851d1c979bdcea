Imports IntegrationCore
Imports Entegrasyon
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraBars
Imports log4net
Imports System.Data.SqlClient


''' <summary>
''' Shared font, origin point and paddings for order lines. Because these are Shared fields,
''' every caller reuses the same instances.
''' </summary>
Class SatirConst
    Public Shared SatirFont As New Font("Tahoma", 8.25, FontStyle.Regular, GraphicsUnit.Point, 162)
    Public Shared PointZero As New Point(0, 0)
    Public Shared PaddingZero As New Padding(0)
    Public Shared Padding5 As New Padding(5, 0, 5, 0)
End Class
''' <summary>
''' Colour names, not Color values, for each part of an order line. birlikteSatilanRenk and
''' tahsilEdilmisRenk are both DarkGreen, so those two line kinds look alike.
''' </summary>
Public Class SatirConstRenk
    Public Shared urumRenk As String = Color.DarkBlue.Name
    Public Shared fiyatRenk As String = Color.Indigo.Name
    Public Shared miktarRenk As String = Color.Crimson.Name
    Public Shared tutarRenk As String = Color.Navy.Name
    Public Shared promasyonRenk As String = Color.OrangeRed.Name
    Public Shared iskoktoRenk As String = Color.Chocolate.Name
    Public Shared birlikteSatilanRenk As String = Color.DarkGreen.Name
    Public Shared tahsilEdilmisRenk As String = Color.DarkGreen.Name
End Class
''' <summary>
''' Each fixed label is wrapped in braces, so a label X becomes "{X}". The values are built
''' once, when the module is first used.
''' </summary>
Friend Module SatirSabitleri
    Public PaketText As String = "{" & SabitText.Paket & "}"
    Public ZayiText As String = "{" & SabitText.Zayi & "}"
    Public IadeText As String = "{" & SabitText.Iade & "}"
    Public ikramText As String = "{" & SabitText.Ikram & "}"
End Module


''' <summary>
''' Carries the inputs for adding one order line. The defaults give a quantity of 1, a price
''' multiplier of 1, chair 1, no label printing, and a zero price not allowed.
''' </summary>
Public Class SatirYeniParameter : Implements IDisposable
    Public StokInfo As StokArama
    Public Miktar As Decimal = 1
    Public PosGecici As Long
    Public Fiyat As Decimal = 0.00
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
    Public EtiketYaz As Boolean = False
    Public Dara As Decimal
    Public PartiNo As String = String.Empty
    Private _disposed As Boolean = False
    ''' <summary>
    ''' Cleanup runs only once; any later call returns at the _disposed check.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If _disposed Then
            Return
        End If
        If disposing Then
            ' Assigning Nothing resets value-type fields to their defaults (0 or False) and
            ' drops references. Dara and EtiketYaz are left unchanged.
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
            PartiNo = Nothing
            HapyHours = Nothing
            SecilmisYazici = Nothing
        End If

        _disposed = True
    End Sub
    ''' <summary>
    ''' The public entry point calls the protected overload with disposing set to True;
    ''' subclasses extend cleanup by overriding Dispose(Boolean).
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
