' Adds three private fields to the partial AnaFrm class.
Imports P_POS
Namespace Global.QUALALIA
Partial Public Class AnaFrm

    ''' <summary>
    ''' ReadOnly fixes only the reference; its items can still change.
    ''' </summary>
    Private ReadOnly _silinecekAramalar As System.Collections.ArrayList
    Private _dataVar As Boolean
    Private _value As Integer

End Class
End Namespace
