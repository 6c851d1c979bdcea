Public Interface IBankaPos
    ReadOnly Property BankaPosId() As Integer
    ''' <summary>
    ''' Runs a transaction for tutar tagged with refNumber and returns the outcome as
    ''' ResultBankaPos.
    ''' </summary>
    Function Execute(tutar As Decimal, refNumber As Long) As ResultBankaPos
End Interface
