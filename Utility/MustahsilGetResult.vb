Imports Newtonsoft.Json
Imports System.Xml.Serialization
''' <summary>
''' Fetch result; eProducersReceipt or data is filled depending on the requested format.
''' </summary>
Public Class MustahsilGetResult

    ''' <summary>
    ''' Not null when getFormat==JSON_FORMAT
    ''' </summary>
    Property eProducersReceipt As EProducersReceipt
    Property status As String
    Property statusEnumValue As Integer
    Property statusDescription As Object
    Property traceId As Object

    ''' <summary>
    ''' Not null when getFormat==XML_FORMAT
    ''' </summary>
    Property data As Byte()
End Class
