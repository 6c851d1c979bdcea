''' <summary>
''' A button that carries three extra settable values. GorunurMu defaults to True.
''' </summary>
Public Class MyPosTahsilatButon : Inherits Button
    Public Property GorunurMu As Boolean = True

    Public Property BoyOran As Integer

    Public Property Sira As Integer

End Class
