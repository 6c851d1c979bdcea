''' <summary>
''' Bank POS that contacts nothing: its id is 0, and Execute reports success with bank id 0 and an
''' empty approval code for any amount.
''' </summary>
Public Class BosBankaPos
    Implements IBankaPos

    Public ReadOnly Property BankaPosId As Integer Implements IBankaPos.BankaPosId
        Get
            Return 0
        End Get
    End Property

    Public Function Execute(tutar As Decimal, refNumber As Long) As ResultBankaPos Implements IBankaPos.Execute

        Return ResultBankaPos.Success(0, "")
    End Function
End Class
