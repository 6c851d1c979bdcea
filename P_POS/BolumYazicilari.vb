Public Class BolumYazicilari
    Private Shared _instance As BolumYazicilari
    Private Shared ReadOnly [Lock] As New Object()
    Public Shared ReadOnly Property GetInstance As BolumYazicilari
        Get
            SyncLock [Lock]
                If IsNothing(_instance) Then
                    _instance = New BolumYazicilari
                End If
            End SyncLock
            Return _instance
        End Get
    End Property

    Private ReadOnly _bolumler As List(Of Bolum)

    Private Sub New()
        _bolumler = New List(Of Bolum)
    End Sub

    ''' <summary>
    ''' Results are cached per section for the life of the singleton. The first call for a bolumId
    ''' runs the query, and later calls return the same Hashtable object without querying again.
    ''' Callers share that object, so any change they make shows up in every later call.
    ''' </summary>
    Public Function GetDegisecekYazicilar(ByVal bolumId As Long) As Hashtable
        Dim bolum = _bolumler.Where(Function(x) x.Id = bolumId).FirstOrDefault
        If Not IsNothing(bolum) Then
            Return bolum.Yazicilar
        Else
            Dim yazicilar As New Hashtable
            ' The new empty table is passed in with the section parameter. Whatever it holds
            ' afterwards is cached, so an empty result is also stored and never fetched again.
            Sabitler.DblLocal.SetHashtableData("POS_BOLUM_YAZICI_DEGISIMLERI", New Hashtable From {
                {"BOLUM", bolumId}
            }, yazicilar)
            _bolumler.Add(New Bolum With {
                          .Id = bolumId,
                          .Yazicilar = yazicilar
            })
            Return yazicilar
        End If
    End Function

    Private Class Bolum
        Public Id As Long
        Public Yazicilar As Hashtable
        Public Sub New()
            Yazicilar = New Hashtable
        End Sub
    End Class

    Public Class Yazici
        Public Yazici1 As System.Int32
        Public Yazici2 As System.Int32
        Public Yazici3 As System.Int32
    End Class
    ''' <summary>
    ''' Only the first row of the procedure's result is read. Each printer stays 0 when no table
    ''' comes back, and it is also 0 when a column cannot be converted to an integer.
    ''' </summary>
    Public Function GetYazici(stok As Long, masa As Long) As Yazici
        Dim dt = Sabitler.DblLocal.GetDataTable("EXEC MASA_DEGISIMI_YAZICI_DEGISIMI @STOK=" & stok & ",@MASA=" & masa)
        Dim yazici As New Yazici
        If dt.NotNothing Then
            yazici.Yazici1 = Sabitler.Conv.CInt_(dt.Value.Rows(0)("YAZICI"), 0)
            yazici.Yazici2 = Sabitler.Conv.CInt_(dt.Value.Rows(0)("YAZICI_2"), 0)
            yazici.Yazici3 = Sabitler.Conv.CInt_(dt.Value.Rows(0)("YAZICI_3"), 0)
        End If
        Return yazici
    End Function
End Class
