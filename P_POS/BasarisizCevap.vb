''' <summary>
''' Carries one integration order response. The constructor stores only the integration object,
''' KabulDakikasi defaults to 30, DenemeSayisi defaults to 2, and subclasses set Sira.
''' </summary>
Class BasarisizCevap
    Public entId As Long
    Public siparisId As String
    Public CancelDto As Entegrasyon.CancelDto
    Public MesssageId As String
    Public IleriZamanli As Boolean
    Public PaketciId As Long
    Public KabulDakikasi As Integer = 30
    Public Entagrasyon As Entegrasyon.IEntegrasyon
    Public DenemeSayisi As Integer = 2
    Public Sira As Integer
    Public Sub New(ByVal Entagrasyon As Entegrasyon.IEntegrasyon)
        Me.Entagrasyon = Entagrasyon
    End Sub
End Class
