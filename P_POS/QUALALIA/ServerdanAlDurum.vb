Imports P_POS
Namespace Global.QUALALIA
''' <summary>
''' Result holder with a Durum status string, empty by default, and a FiyatiDegisenler list of
''' strings.
''' </summary>
Public Class ServerdanAlDurum
    Implements IDisposable

    Public Durum As String = String.Empty

    ''' <summary>
    ''' Not created here; it stays Nothing until a caller assigns it.
    ''' </summary>
    Public FiyatiDegisenler As List(Of String)

    Private _disposed As Boolean = False


    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Only drops the FiyatiDegisenler reference. Because _disposed is set, a second call returns
    ''' at once.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        'disposing true olunca içerdeki tüm Disposable objelerin dispose yapılmalı

        If _disposed Then Return
        If disposing Then
            'burada managed objelerin Dispose'ları çağrılmalı
            If Not IsNothing(FiyatiDegisenler) Then FiyatiDegisenler = Nothing
        End If

        'burada unmanaged objeler release edilmeli

        _disposed = True
    End Sub

End Class
End Namespace
