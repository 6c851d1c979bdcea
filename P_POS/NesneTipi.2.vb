''' <summary>
''' Sets explicit Integer codes 0 to 2 that tell SearchLookUpEdit, LookUpEdit and Grid apart.
''' </summary>
Public Enum NesneTipi As Integer
    SearchLookUpEdit = 0
    LookUpEdit = 1
    Grid = 2
End Enum
