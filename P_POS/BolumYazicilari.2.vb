''' <summary>
''' Caches the printer-change table of each section and looks up the printers for a stock item and
''' table pair. Access goes through a single shared instance, which is created lazily on first
''' access to GetInstance. GetDegisecekYazicilar reads a section's table from DblLocal once and then
''' serves it from the in-memory list. GetYazici queries the database on every call and does no
''' caching.
''' </summary>
Public Class BolumYazicilari
    Private Shared _instance As BolumYazicilari
    Private Shared ReadOnly Lock As New Object()

    Public Shared ReadOnly Property GetInstance As BolumYazicilari
        Get
            ' The lock makes sure that only one instance is created when several threads reach the
            ' first access at the same time.
            SyncLock Lock
                If IsNothing(_instance) Then _instance = New BolumYazicilari()
            End SyncLock
            Return _instance
        End Get
    End Property

    Private ReadOnly _bolumler As List(Of Bolum)
    Private Sub New()
        _bolumler = New List(Of Bolum)()
    End Sub

    Public Function GetDegisecekYazicilar(bolumId As Long) As Hashtable
        Dim item = (From q In _bolumler Where q.Id = bolumId).FirstOrDefault
        If Not IsNothing(item) Then Return item.Yazicilar
        Dim ymYazicilari As New Hashtable
        ' The table is loaded only on the first request for a section. Later calls return this
        ' same Hashtable object, so any change a caller makes to it stays in the cache.
        DblLocal.SetHashtableData("POS_BOLUM_YAZICI_DEGISIMLERI", New Hashtable From {{"BOLUM", bolumId}}, ymYazicilari)
        _bolumler.Add(New Bolum With {.Id = bolumId, .Yazicilar = ymYazicilari})
        Return ymYazicilari
    End Function

    Public Function GetYazici(stok As Long, masa As Long) As Yazici
        Dim returnValue As Utility.ResultDataTable = DblLocal.GetDataTable("EXEC MASA_DEGISIMI_YAZICI_DEGISIMI @STOK=" & stok & ",@MASA=" & masa)
        Dim yazici As New Yazici
        ' Only the first result row is read. When nothing comes back, all three printer numbers
        ' stay 0.
        If returnValue.NotNothing Then
            yazici.Yazici1 = Conv.CInt_(returnValue.Value.Rows(0)("YAZICI"), 0)
            yazici.Yazici2 = Conv.CInt_(returnValue.Value.Rows(0)("YAZICI_2"), 0)
            yazici.Yazici3 = Conv.CInt_(returnValue.Value.Rows(0)("YAZICI_3"), 0)
        End If
        Return yazici
    End Function
    Private Class Bolum
        Public Id As Long
        Public Yazicilar As New Hashtable
    End Class
    Public Class Yazici
        Public Yazici1 As Integer
        Public Yazici2 As Integer
        Public Yazici3 As Integer
    End Class
End Class
