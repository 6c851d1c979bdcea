''' <summary>
''' One payment entry, with a received side (Alacak at KurAlacak) and a paid-out side (Borc at
''' KurBorc) in their own currencies.
''' </summary>
Public Class Tahsilat

    Public Property ParaUstu As Decimal
    Public Property HediyeCekiId As Long
    Public Property HediyeCekiTutar As Decimal

    Public Property Id As Long
    Public Property KartId As Long
    Public Property DovizAdAlacak As Long
    Public Property KurAlacak As Decimal
    Public Property DovizAdBorc As Long
    Public Property KurBorc As Decimal
    Public Property Ad As String
    Public Property Borc As Decimal
    Public Property YerelBorc As Decimal
    ''' <summary>
    ''' Alacak = eğer bu ödeme yöntemi ile nakit verilmişse tutulan paradır.
    ''' Örn: 100 tl mazot için 50 tl nakit ve 50 tl kredi kartı ile ödendiyse> 1.ci tahsilat için Amount=100,Alacak=50 
    ''' 2.ci tahsilat için Amount=100, Alacak=50 olur. Eğer kredi kartının birini kullanmışsa, 1.ci tahsilatta hesaptan Amount=100, Alacak=50, 
    ''' 2.ci tahsilatta ise Amount=100, Alacak=100 olur.
    ''' </summary>
    Public Property Alacak As Decimal
    Public Property Indirim As Decimal
    ''' <summary>
    ''' Defaults to a single instalment.
    ''' </summary>
    Public Property TaksitSayisi As Integer = 1
    Public Property Kupon As Long
    Public Property GeriOdenecekTutar As Decimal = 0

    Public Property Muafiyet As Boolean = False
    Public Property MobilKasa As Boolean = False
    Public Property BkmId As Long

    Public ReadOnly Property Key As String
        Get
            ' Entries with KartId -1 are told apart by their name, so -1 with Ad "Cash" gives
            ' "-1Cash". Any other entry is keyed by its KartId alone, so 3 gives "3".
            If KartId = -1 Then
                Return KartId & Ad
            Else
                Return KartId.ToString
            End If
        End Get
    End Property

    Public Function YerelTahsilatTutari() As Decimal
        ' The local amount is the received sum converted at its rate minus the paid-out sum
        ' converted at its rate, rounded by Yuvarla. Example: Alacak 100 at 1 and Borc 20 at 1
        ' give 80. Alacak 50 at 30 with no Borc gives 1500.
        Return Yuvarla(KurAlacak * Alacak - Borc * KurBorc)
    End Function

    Public Function Clone() As Tahsilat
        ' Shallow copy. Every property is a value type or a string, so the copy can be changed
        ' without affecting the source.
        Return DirectCast(MemberwiseClone(), Tahsilat)
    End Function


End Class
