''' <summary>
''' Due date and amount of one installment in a computed schedule.
''' </summary>
Public Class TaksitValue
    Public Tarih As Date
    Public Tutar As Decimal
End Class
