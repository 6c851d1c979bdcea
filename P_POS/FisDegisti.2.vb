''' <summary>
''' Holds a decimal amount and two boolean flags as public fields, with no behavior of its own.
''' </summary>
Public Class FisDegisti
  Public Tutar As Decimal
  Public Kotrol As Boolean
  Public Degisti As Boolean
End Class
