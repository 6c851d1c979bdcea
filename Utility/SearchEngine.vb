''' <summary>
''' The stock search P_POS uses: building the instance teaches LuceneEngine the current products
''' (SearchView), and Search looks a text up in their names, giving the stock IDs best match first.
''' </summary>
Public Class SearchEngine

    Private Shared ReadOnly Lazy As New Lazy(Of SearchEngine)(Function() New SearchEngine())
    Public Shared ReadOnly Property Instance As SearchEngine
        Get
            Return Lazy.Value
        End Get
    End Property

    Private Sub New()
        LuceneEngine.GetInstance.Ogren()
    End Sub

    ''' <summary>An index that cannot be read is logged and gives no IDs, so the caller falls back to its own query.</summary>
    Public Function Search(ByVal keyword As String) As List(Of Long)
        Try
            Return LuceneEngine.GetInstance.Search("Name", keyword)
        Catch ex As Exception
            LogFile.GetInstance.Log(ex, "SearchEngine.Search")
            Return New List(Of Long)
        End Try
    End Function

End Class
