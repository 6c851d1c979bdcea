Imports System.Runtime.Caching

''' <summary>
''' Process-wide memory cache (Utility's copy of P_POS's Cache).
''' </summary>
Public Class Cache
    Private Shared ReadOnly ch As MemoryCache = MemoryCache.Default
    ''' <summary>
    ''' durationMunite dakika sonra cache in siler
    ''' </summary>
    Public Shared Sub Add(ByVal key As String, ByVal value As Object, Optional ByVal durationMunite As Integer = 2 * 60)
        ' Add leaves an existing entry under the same key untouched and drops the new value.
        ' Default expiry is 120 minutes.
        ch.Add(New CacheItem(key, value), New CacheItemPolicy With {.AbsoluteExpiration = Now.AddMinutes(durationMunite)})
    End Sub
    Public Shared Sub AddSeconds(ByVal key As String, ByVal value As Object)
        ch.Add(New CacheItem(key, value), New CacheItemPolicy With {.AbsoluteExpiration = Now.AddSeconds(2)})
    End Sub

    Public Shared Function GetCache(ByVal key As String) As CacheItem
        Return ch.GetCacheItem(key)
    End Function

    Public Shared Sub Remove(ByVal key As String)
        ch.Remove(key)
    End Sub

    Public Shared Sub RemoveIn(ByVal ParamArray keys As String())
        ' ToList copies the entries first, so removing while looping never changes what is being
        ' enumerated.
        For Each item In ch.ToList()
            ' Case-sensitive substring match, against each key given.
            If keys.Any(Function(key) item.Key.Contains(key)) Then Remove(item.Key)
        Next
    End Sub

    Public Shared Sub Clear()
        For Each item In ch.ToList()
            Remove(item.Key)
        Next
    End Sub

End Class
