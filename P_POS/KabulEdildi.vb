''' <summary>
''' Response subclass whose constructor sets Sira to 0, below the four others.
''' </summary>
Class KabulEdildi
    Inherits BasarisizCevap

    Public Sub New(ByVal Entagrasyon As Entegrasyon.IEntegrasyon)
        MyBase.New(Entagrasyon)
        Sira = 0
    End Sub
End Class
