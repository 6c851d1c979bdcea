''' <summary>
''' Holds an item's id, index, name, two prices and quantity, and builds a display string from the
''' name, quantity and price using color and size tags. The tag syntax is rich-text markup read by
''' whatever control shows this text.
''' </summary>
Public Class UrunEkleri
    Public Sub New()
        ' Only Id and IkramOncesiFiyat are set explicitly; Ind, Fiyat and Miktar keep their zero
        ' defaults, and Ad stays Nothing.
        Id = 0
        IkramOncesiFiyat = 0
    End Sub
    Private _Id As Int64
    Public Property Id() As Int64
        Get
            Return _Id
        End Get
        Set(value As Int64)
            _Id = value
        End Set
    End Property
    Private _Ind As Int64
    Public Property Ind() As Int64
        Get
            Return _Ind
        End Get
        Set(value As Int64)
            _Ind = value
        End Set
    End Property
    Private _Ad As String
    Public Property Ad() As String
        Get
            Return _Ad
        End Get
        Set(value As String)
            _Ad = value
        End Set
    End Property
    Private _Fiyat As Decimal
    Public Property Fiyat() As Decimal
        Get
            Return _Fiyat
        End Get
        Set(value As Decimal)
            _Fiyat = value
        End Set
    End Property
    Private _IkramOncesiFiyat As Decimal
    Public Property IkramOncesiFiyat() As Decimal
        Get
            Return _IkramOncesiFiyat
        End Get
        Set(value As Decimal)
            _IkramOncesiFiyat = value
        End Set
    End Property
    Private _Miktar As Integer
    Public Property Miktar() As Integer
        Get
            Return _Miktar
        End Get
        Set(value As Integer)
            _Miktar = value
        End Set
    End Property

    Public ReadOnly Property Text As String
        Get
            Dim f As String
            ' The price text from Sabitler.YuvarlaSatir is built even when the branch below does
            ' not use it.
            Dim fiyatYazi As String = Sabitler.YuvarlaSatir(Fiyat).ToString
            ' A zero or negative price drops the smaller crimson price suffix entirely.
            If Fiyat > 0 Then
                ' Mid keeps at most the first 40 characters of Ad before trimming. A quantity of
                ' zero or less adds no prefix, so Miktar 2 gives a crimson "(2)" before the name.
                f = If(Miktar > 0, "<color=Crimson>(" & Miktar & ")</color>", "") & Mid(Ad, 1, 40).Trim & " <size=7><color=Crimson>(" & fiyatYazi & ")</color></size>"
            Else

                f = If(Miktar > 0, "<color=Crimson>(" & Miktar & ")</color>", "") & Mid(Ad, 1, 40).Trim

            End If

            Return f
        End Get
    End Property

End Class
