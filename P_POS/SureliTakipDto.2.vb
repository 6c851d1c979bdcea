''' <summary>
''' Plain data carrier: a Long Id, two strings and a Boolean flag.
''' </summary>
Public Class SureliTakipDto

    Public Property Id As Long
    Public Property Cari As String
    Public Property Masa As String
    Public Property MasaAdiSorulur As Boolean
End Class
