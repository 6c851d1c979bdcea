''' <summary>
''' Plain holder of three public fields with no behaviour.
''' </summary>
Public Class FisDegisti
    Public Tutar As Decimal
    Public Kotrol As Boolean
    Public Degisti As Boolean
End Class
