''' <summary>
''' Returns ApiCariDto items asynchronously for a string value and exposes a settable Decimal
''' IndirimLimit.
''' </summary>
Public Interface IApiCari
    Property IndirimLimit As Decimal
    Function GetApiCari(value As String) As Task(Of List(Of ApiCariDto))
End Interface
