Partial Class CryptoException
    Inherits Utility.UtilityException
End Class
