''' <summary>
''' Values of Cari.RiskDavranisi (the customer's behaviour at the credit limit): with
''' VeresiyeKapalı (2) no credit sale is allowed past the limit and the credit button is disabled.
''' </summary>
Public Enum RiskDavranisiEnum
    VeresiyeKapalı = 2
End Enum
