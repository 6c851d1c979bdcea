''' <summary>
''' Pairs one rate with its exemption code and text; the constructor sets only those, so Matrah and
''' Tutar stay at zero.
''' </summary>
Public Class Kdv
    Public KdvOran As Decimal
    Public Matrah As Decimal = 0D
    Public Tutar As Decimal = 0D
    Public MuafiyetKodu As String
    Public MuafiyetAciklama As String
    Public Sub New(ByVal kdvOran As Decimal, ByVal muafiyetKodu As String, ByVal muafiyetAciklama As String)
        Me.KdvOran = kdvOran
        Me.MuafiyetKodu = muafiyetKodu
        Me.MuafiyetAciklama = muafiyetAciklama
    End Sub
End Class
