''' <summary>
''' Carries Xml together with Uid, Tarih, FisId, Email, FilePath and DocumentType as one result.
''' </summary>
Public Class XmlDonus
    Public Xml As String = Nothing
    Public Uid As String
    Public Tarih As String
    Public FisId As Int64
    Public Email As String
    Public FilePath As String
    Public DocumentType As String = String.Empty
End Class
