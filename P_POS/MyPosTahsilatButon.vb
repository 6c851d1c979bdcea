Public Class MyPosTahsilatButon
    Inherits System.Windows.Forms.Button

    Public Sub New()
        ' GorunurMu starts as True. BoyOran and Sira start at zero, and nothing here reads them.
        GorunurMu = True
    End Sub
    Public Property GorunurMu As Boolean
    Public Property BoyOran As Integer
    Public Property Sira As Integer
End Class
