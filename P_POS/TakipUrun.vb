''' <summary>
''' Pairs a Barkod string with an integer Miktar; the empty constructor leaves them Nothing and
''' zero.
''' </summary>
Public Class TakipUrun

    Public Sub New()

    End Sub

    Public Sub New(barkodGelen As String, miktarGelen As Integer)
        Barkod = barkodGelen
        Miktar = miktarGelen
    End Sub

    Public Barkod As String
    Public Miktar As Integer
End Class
