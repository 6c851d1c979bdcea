''' <summary>
''' Plain field holder in which every field starts at zero except TaksitSayisi, which starts at one.
''' </summary>
Public Class PosBilgi
    Public Id As Int64 = 0
    Public Aq As Int32 = 0
    Public Mx As Int32 = 0
    Public Sybeno As Int32 = 0
    Public TaksitSayisi As Integer = 1
End Class
