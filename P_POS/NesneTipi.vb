''' <summary>
''' The members take the implicit values 0, 1 and 2 in declaration order.
''' </summary>
Public Enum NesneTipi
    SearchLookUpEdit
    LookUpEdit
    Grid
End Enum
