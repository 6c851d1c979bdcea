''' <summary>
''' Holds one Long list and two Satir lists, each starting empty.
''' </summary>
Public Class ParcalamaInfo
    Public Silinecekler As New List(Of Long)
    Public SecilMEyecekler As New List(Of Satir)
    Public Secilecekler As New List(Of Satir)
End Class
