''' <summary>
''' Plain data holders with public fields and no methods: AdId and PosBilgi carry an Id, a
''' TaksitSayisi starting at 1 and the Aq, Mx and Sybeno integers. TahsilatBilgi and TahsilatOzet
''' hold collected amounts.
''' </summary>
Public Class AdId
    Public Ad As String
    Public Id As Long = 0
    Public TaksitSayisi As Integer = 1
    Public Aq As Integer
    Public Mx As Integer
    Public Sybeno As Integer
End Class
Public Class PosBilgi
    Public Id As Long = 0
    Public Aq As Integer = 0
    Public Mx As Integer = 0
    Public Sybeno As Integer = 0
    Public TaksitSayisi As Integer = 1
End Class
Public Class TahsilatBilgi
    Public Id As Long = 0
    Public Ad As String = String.Empty
    Public Tutar As Decimal = 0
    ''' <summary>
    ''' This starts at 0, while the other two classes start TaksitSayisi at 1.
    ''' </summary>
    Public TaksitSayisi As Integer = 0
End Class
Public Class TahsilatOzet
    Public Nakit As Decimal
    Public NakitIslemSayisi As Integer
    Public Veresiye As Decimal
    Public Kredi As Decimal
    ''' <summary>
    ''' Both the list and YemekCeki are created with each instance, so they are never Nothing at
    ''' first.
    ''' </summary>
    Public KrediKartlari As New List(Of TahsilatBilgi)
    Public YemekCeki As New TahsilatBilgi
End Class
