''' <summary>
''' Checks that a receiver's name is enough for an e-document: at least three letters, and not one
''' letter repeated (as "Aaa" or "xxxx").
''' </summary>
Public Class AdBilgisiYeterlimi

    Private Shared ReadOnly Lazy As New Lazy(Of AdBilgisiYeterlimi)(Function() New AdBilgisiYeterlimi())
    Public Shared ReadOnly Property GetInstance As AdBilgisiYeterlimi
        Get
            Return Lazy.Value
        End Get
    End Property

    Private Sub New()
    End Sub

    Public Function Dogrumu(ByVal ad As String) As Boolean
        If IsNothing(ad) Then Return False
        Dim harfler As New String(ad.Where(Function(c) Char.IsLetter(c)).ToArray())
        Return harfler.Length >= 3 AndAlso Not Util.TumHarflerAyni(harfler)
    End Function

End Class
