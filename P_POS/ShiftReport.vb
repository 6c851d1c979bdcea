Imports Newtonsoft.Json

Public Class ShiftReport
    ''' <summary>
    ''' JsonProperty fixes the camelCase names used in the JSON, so renaming these properties does
    ''' not change the serialized form.
    ''' </summary>
    <JsonProperty("shiftOpenAtUtc")>
    Public Property ShiftOpenAtUtc As DateTime
    <JsonProperty("createdAtUtc")>
    Public Property CreatedAtUtc As DateTime
    <JsonProperty("reportNumber")>
    Public Property ReportNumber As Integer
    <JsonProperty("firstDocNumber")>
    Public Property FirstDocNumber As Integer
    <JsonProperty("lastDocNumber")>
    Public Property LastDocNumber As Integer
    <JsonProperty("docCountToSend")>
    Public Property DocCountToSend As Integer
    ''' <summary>
    ''' No initializer, so this stays Nothing when the JSON omits currencies.
    ''' </summary>
    <JsonProperty("currencies")>
    Public Property Currencies As List(Of CurrencyData)
End Class
