''' <summary>
''' Implementations expose a fixed BankaPosId and run Execute on an amount and a reference number.
''' </summary>
Public Interface IBankaPos
    ReadOnly Property BankaPosId As Integer
    Function Execute(tutar As Decimal, refNumber As Long) As ResultBankaPos
End Interface
