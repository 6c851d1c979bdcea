''' <summary>
''' Carries two read-only strings set once by the constructor, plus a writable Yaz flag starting
''' True.
''' </summary>
Public Class DeleteInfo
    Public Yaz As Boolean = True
    Public ReadOnly SilmeSebebi As String
    Public ReadOnly NerdenSilindi As String

    Public Sub New(sebep As String, nereden As String)
        SilmeSebebi = sebep
        NerdenSilindi = nereden
    End Sub
End Class
