' Holds per-barcode maximum sale quantities, loaded once on first GetInstance access from
' STOK_BARKOD rows that have a positive limit.
Imports System.Collections.Generic
Imports System.Data.SqlClient

Public Class MaximumSatis
    Public Class MaximumSatisAdet
        Public Adet As Integer
        Public Barkod As String
    End Class
    Private Shared ReadOnly Lazy As Lazy(Of MaximumSatis) = New Lazy(Of MaximumSatis)(Function() New MaximumSatis())
    Private ReadOnly _list As List(Of MaximumSatisAdet)

    ''' <summary>
    ''' Linear scan over trimmed barcodes in which the first match wins; 0 is returned when the
    ''' barcode has no loaded limit.
    ''' </summary>
    Public Function Max(barkod As String) As Integer
        If _list.Count = 0 Then Return 0
        For Each item In _list
            If item.Barkod.Trim = barkod.Trim Then
                Return item.Adet
            End If
        Next
        Return 0
    End Function
    Public Shared ReadOnly Property GetInstance() As MaximumSatis
        Get
            Return Lazy.Value
        End Get
    End Property
    Private Sub New()
        _list = DataDapper.GetList(Of MaximumSatisAdet)("SELECT BARKOD,POS_MAX_SATIS_ADETI AS ADET  FROM STOK_BARKOD WHERE ISNULL(POS_MAX_SATIS_ADETI,0) >0")
    End Sub
End Class
