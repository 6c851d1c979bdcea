''' <summary>
''' Holds the register identity that SybenoBankaPosManage reads from JSON settings and copies into
''' every transaction it sends.
''' </summary>
Public Class Desk3500
    Public EcrSicilNo As String
    Public EcrSerialNumber As String
    Public EcrBrand As String
    Public EcrModel As String
    Public CompanyName As String
    Public CompanyHash As String
    Public EcrVersion As String
End Class
