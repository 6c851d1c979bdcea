''' <summary>
''' Data holder for one product group; Gruplar fills it from the ID, AD, SIRA and RENK columns.
''' </summary>
Public Class Grup

#Region "DEĞİŞKENLER"

    Public Id As Long
    Public Ad As String
    Public Sira As Integer
    Public Renk As String

#End Region

#Region "METOTLAR"
    Public Sub New()
    End Sub

#End Region

End Class
