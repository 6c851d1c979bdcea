''' <summary>
''' Holds one item's Id, Ind, Ad, Fiyat, IkramOncesiFiyat and Miktar, and formats them through the
''' read-only Text property. Text uses DevExpress &lt;color&gt; and &lt;size&gt; tags, which suits
''' labels with AllowHtmlString enabled. The constructor zeroes Id and IkramOncesiFiyat.
''' </summary>
Public Class UrunEkleri
    Private _Id As Long
    Private _Ind As Long
    Private _Ad As String
    Private _Fiyat As Decimal
    Private _IkramOncesiFiyat As Decimal
    Private _Miktar As Integer
    Public Sub New()
        Me.Id = 0
        Me.IkramOncesiFiyat = 0.0
    End Sub

    Public Property Id() As Long
        Get
            Return Me._Id
        End Get
        Set(value As Long)
            Me._Id = value
        End Set
    End Property

    Public Property Ind() As Long
        Get
            Return Me._Ind
        End Get
        Set(value As Long)
            Me._Ind = value
        End Set
    End Property

    Public Property Ad() As String
        Get
            Return Me._Ad
        End Get
        Set(value As String)
            Me._Ad = value
        End Set
    End Property

    Public Property Fiyat() As Decimal
        Get
            Return Me._Fiyat
        End Get
        Set(value As Decimal)
            Me._Fiyat = value
        End Set
    End Property

    Public Property IkramOncesiFiyat() As Decimal
        Get
            Return Me._IkramOncesiFiyat
        End Get
        Set(value As Decimal)
            Me._IkramOncesiFiyat = value
        End Set
    End Property

    Public Property Miktar() As Integer
        Get
            Return Me._Miktar
        End Get
        Set(value As Integer)
            Me._Miktar = value
        End Set
    End Property


    Public ReadOnly Property Text() As String
        Get
            Dim str As String
            Dim strFyat As String = Sabitler.YuvarlaSatir(Fiyat).ToString

            ' A Fiyat of zero or less drops the price suffix, and a Miktar of zero or less drops
            ' the count prefix. For example, Miktar 2, Ad "Cola" and a rounded Fiyat of 5 give
            ' <color=Crimson>(2)</color>Cola <size=7><color=Crimson>(5)</color></size>, with no
            ' space before the name.
            If Fiyat > 0 Then
                str = If(Miktar > 0, "<color=Crimson>(" & Miktar & ")</color>", "") & Mid(Ad, 1, 40).Trim & " <size=7><color=Crimson>(" & strFyat.ToString & ")</color></size>"
            Else
                ' Mid keeps at most 40 characters of Ad, and Trim runs after the cut.
                str = If(Miktar > 0, "<color=Crimson>(" & Miktar & ")</color>", "") & Mid(Ad, 1, 40).Trim
            End If

            Return str
        End Get
    End Property

End Class
