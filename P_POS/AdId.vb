Public Class AdId
    Public Ad As String
    Public Id As Long = 0
    Public Aq As Integer
End Class
''' <summary>
''' One payment entry: amount, instalment count and bank id, with zero or empty defaults.
''' </summary>
Public Class TahsilatBilgi
    Public Id As Long = 0
    Public Ad As String = String.Empty
    Public Tutar As Decimal = 0
    Public TaksitSayisi As Integer = 0
    Public BankId As Long = 0
End Class
