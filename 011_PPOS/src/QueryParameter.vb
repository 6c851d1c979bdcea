Imports System.Text

Public Class QueryParameter
    Public Sql As String
    Public Where As Hashtable
    Public GetCache As Boolean = False
    Public SetCache As Boolean = False
    Public Duration As Integer = 120

    ''' <summary>
    ''' Forms the cache key: query text followed by each filter key and value.
    ''' </summary>
    Public Overrides Function toString() As String
        Dim hash As New StringBuilder
        hash.Append(Sql)
        If Not IsNothing(Where) Then
            For Each item As DictionaryEntry In Where
                hash.Append(item.Key.ToString())
                ' A Nothing filter value throws here.
                hash.Append(item.Value.ToString())
            Next
        End If
        Return hash.ToString()
    End Function
End Class
