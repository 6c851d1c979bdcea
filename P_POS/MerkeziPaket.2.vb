' Wraps a single public DataTable field, Dt, that callers set and read directly.
Imports System.Data.OleDb

Public Class MerkeziPaket

    Public Dt As DataTable

End Class
