''' <summary>
''' Carries one public DataTable field, unset until a caller assigns it.
''' </summary>
Public Class MerkeziPaket
    Public Dt As DataTable

End Class
