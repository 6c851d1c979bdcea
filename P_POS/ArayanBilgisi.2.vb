Public Class ArayanBilgisi
    Public Telefon As String
    Public KartId As Long
    ''' <summary>
    ''' Starts as an empty string rather than Nothing.
    ''' </summary>
    Public MessageId As String = String.Empty
End Class
