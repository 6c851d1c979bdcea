''' <summary>
''' Pairs a row ID with its CLIENT_ID string for customers and addresses.
''' </summary>
Public Class IdClientId
    Public Id As Long
    Public ClientId As String
End Class

Public Class LocalCari
    Public PosCari As Long
    Public PosAdres As Long
    Public Cari As IdClientId
    Public CariAdres As IdClientId
End Class
