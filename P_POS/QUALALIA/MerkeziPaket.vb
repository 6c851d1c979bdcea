Imports P_POS
Namespace Global.QUALALIA
''' <summary>
''' Carries a single DataTable in a public field, nothing more.
''' </summary>
Public Class MerkeziPaket
    Public Dt As DataTable
End Class
End Namespace
