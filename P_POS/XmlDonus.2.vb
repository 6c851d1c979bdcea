''' <summary>
''' Plain holder of an XML text together with its Uid, date, receipt id and e-mail.
''' </summary>
Public Class XmlDonus
    Public Xml As String = Nothing
    Public Uid As String
    Public Tarih As String
    Public FisId As Int64
    Public Email As String
End Class
