''' <summary>
''' Extends a query with a result table, a target object, its type set at construction, and a
''' callback action.
''' </summary>
Public Class WorkerParameter
    Inherits QueryParameter
    Public Table As Utility.ResultDataTable
    Public Nesne As Object
    Public NesneTuru As P_POS.NesneTipi
    Public Calback As Action

    Public Sub New(nesneninTuru As NesneTipi)
        Me.NesneTuru = nesneninTuru
    End Sub
End Class
