' Holds a SQL text, its where-values and cache settings, and turns them into one string that
' identifies the query by joining the SQL with every where-pair.
Imports System.Text

Public Class QueryParameter
    Public Sql As String
    Public Where As Hashtable
    Public GetCache As Boolean = False
    Public SetCache As Boolean = False
    Public Duration As Integer = 120

    Public Overrides Function toString() As String
        Dim hash As New StringBuilder
        hash.Append(Sql)
        If Not IsNothing(Where) Then
            For Each item As DictionaryEntry In Where
                Dim k As String = item.Key.ToString()
                ' Each text gets its length before it, so key "id" adds "2:id", and neighbouring
                ' keys and values cannot run together.
                hash.Append(k.Length).Append(":"c).Append(k)
                Dim v As String = item.Value.ToString()
                hash.Append(v.Length).Append(":"c).Append(v)
            Next
        End If
        Return hash.ToString()
    End Function
End Class
