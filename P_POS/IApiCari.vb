Public Interface IApiCari
    Property IndirimLimit() As Decimal
    ''' <summary>
    ''' Looks up matches asynchronously by one search string; IndirimLimit is exposed alongside as a
    ''' Decimal.
    ''' </summary>
    Function GetApiCari(vValue As String) As Task(Of List(Of ApiCariDto))
End Interface
