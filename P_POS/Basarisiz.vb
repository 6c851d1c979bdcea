''' <summary>
''' Four subclasses of BasarisizCevap that differ only in the Sira value their constructor sets:
''' YolaCikti 1, TeslimEdildi 2, RedEdildi 3 and IptalEdildi 4. Each passes the integration object
''' straight to the base constructor.
''' </summary>
Class YolaCikti
    Inherits BasarisizCevap

    Public Sub New(ByVal Entagrasyon As Entegrasyon.IEntegrasyon)
        MyBase.New(Entagrasyon)
        Sira = 1
    End Sub
End Class

Class TeslimEdildi
    Inherits BasarisizCevap

    Public Sub New(ByVal Entagrasyon As Entegrasyon.IEntegrasyon)
        MyBase.New(Entagrasyon)
        Sira = 2
    End Sub
End Class

Class RedEdildi
    Inherits BasarisizCevap

    Public Sub New(ByVal Entagrasyon As Entegrasyon.IEntegrasyon)
        MyBase.New(Entagrasyon)
        Sira = 3
    End Sub
End Class

Class IptalEdildi
    Inherits BasarisizCevap

    Public Sub New(ByVal Entagrasyon As Entegrasyon.IEntegrasyon)
        MyBase.New(Entagrasyon)
        Sira = 4
    End Sub
End Class
