Public Class DeleteInfo
    ''' <summary>
    ''' Defaults to True, so callers must clear it explicitly.
    ''' </summary>
    Public Yaz As Boolean = True
    Public ReadOnly SilmeSebebi As String
    Public ReadOnly NerdenSilindi As String
    ''' <summary>
    ''' Stores both strings without checks; the ReadOnly fields cannot change afterward.
    ''' </summary>
    Public Sub New(silmeSebebi As String, nerdenSilindi As String)
        Me.SilmeSebebi = silmeSebebi
        Me.NerdenSilindi = nerdenSilindi
    End Sub
End Class
