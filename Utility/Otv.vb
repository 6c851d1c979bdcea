''' <summary>
''' Holds the name, code and rate from the constructor; Matrah and Tutar stay zero until assigned
''' elsewhere.
''' </summary>
Public Class Otv
    Public Ad As String
    Public Kod As String
    Public Oran As Decimal
    Public Matrah As Decimal
    Public Tutar As Decimal
    Public Sub New(ByVal otvAd As String, ByVal otvKod As String, ByVal otvOran As Decimal)
        Me.Ad = otvAd
        Me.Kod = otvKod
        Me.Oran = otvOran
    End Sub
End Class
