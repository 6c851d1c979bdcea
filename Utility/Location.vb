''' <summary>
''' Latitude and longitude of a client, held as Double values.
''' </summary>
Public Class Location
    Public Property lat As Double
    Public Property lon As Double
End Class
