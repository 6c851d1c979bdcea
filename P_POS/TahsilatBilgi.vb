''' <summary>
''' Record of a long id, a string, a decimal amount and an Int32 count, all starting at zero or
''' empty.
''' </summary>
Public Class TahsilatBilgi

    Public Id As Long = 0
    Public Ad As String = String.Empty
    Public Tutar As Decimal = 0
    Public TaksitSayisi As Int32 = 0
End Class
