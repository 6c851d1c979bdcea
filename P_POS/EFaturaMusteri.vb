''' <summary>
''' Plain data holder with public fields and no behavior.
''' </summary>
Public Class EFaturaMusteri
    Public Aliass As String
    Public AliasCrateDate As Date
    Public FirstCreationTime As Date
    Public IsExist As Boolean
    Public Name As String
    Public RegisterTime As Date
    Public TaxPersonelId As String
    Public Type As String
End Class
