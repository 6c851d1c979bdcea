''' <summary>
''' Result codes of the fiscal register service that ManageOmni checks on shift replies: 0 is
''' success and 1210 means a shift is already open.
''' </summary>
Public Enum CodeEnum
    Success = 0
    Exist_Shift = 1210
End Enum
