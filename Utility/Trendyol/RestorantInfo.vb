Namespace Trendyol
''' <summary>
''' The list and the two counts are set independently, and nothing here keeps totalElements equal to
''' restaurants.Count.
''' </summary>
Public Class RestorantInfo
    Public Property restaurants As List(Of Restaurant)
    Public Property totalPages As Integer
    Public Property totalElements As Integer
End Class
Public Class Location
    ''' <summary>
    ''' Coordinates are kept as text, as in Address, so no numeric range is checked.
    ''' </summary>
    Public Property longitude As String
    Public Property latitude As String
End Class
Public Class WorkingHour
    ''' <summary>
    ''' Day and times are plain strings, and nothing here checks their format or that closing comes
    ''' after opening.
    ''' </summary>
    Public Property dayOfWeek As String
    Public Property openingTime As String
    Public Property closingTime As String
End Class
Public Class Restaurant
    Public Property id As Integer
    Public Property name As String
    Public Property supplierId As Integer
    Public Property workingStatus As String
    Public Property address As String
    ''' <summary>
    ''' location stays Nothing until it is assigned, so reading its coordinates needs a null check.
    ''' </summary>
    Public Property location As Location
    Public Property averageOrderPreparationTimeInMin As Integer
    Public Property deliveryType As String
    Public Property phoneNumber As String
    Public Property email As String
    ''' <summary>
    ''' Unlike packageCreationDate, these timestamps stay raw Long values and are not formatted.
    ''' </summary>
    Public Property creationDate As Long
    ''' <summary>
    ''' Content.lastModifiedDate has no declared type and holds Object, while this one is a Long
    ''' that defaults to 0.
    ''' </summary>
    Public Property lastModifiedDate As Long
    Public Property workingHours As List(Of WorkingHour)
End Class
End Namespace
