''' <summary>
''' Holds the Integer results returned by IMobilPos.TahsilatKotrol, with explicit values 0 to 3.
''' </summary>
Public Enum TahsilatCevap As Integer
    Kabul = 0
    Red = 1
    Devam = 2
    Bos = 3
End Enum
