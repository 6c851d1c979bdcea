Public Class ArayanBilgisi
    Public Telefon As String
    Public KartId As Long
    ''' <summary>
    ''' Starts as an empty string, while Telefon starts as Nothing.
    ''' </summary>
    Public MessageId As String = String.Empty
End Class
