' Maps the shift status response; LoginCheck treats the shift as open only when Code is Success
' and ShiftStatus is true.
Imports Newtonsoft.Json
Public Class OmniShiftStatusInfo

    <JsonProperty("code")>
    Public Property Code As Integer
    <JsonProperty("desc")>
    Public Property Desc As String
    <JsonProperty("message")>
    Public Property Message As String
    <JsonProperty("serial")>
    Public Property Serial As String
    <JsonProperty("shiftStatus")>
    Public Property ShiftStatus As Boolean

    <JsonProperty("shift_open_time")>
    Public Property ShiftOpenTime As String

End Class
