' Holds one line of text together with a Boy value and a TextWeight code, as a plain property
' holder with no logic of its own.
Imports P_POS
Namespace Global.QUALALIA
Public Class YaziciSatiri
    Private _Text As String
    Private _Boy As Integer
    Private _TextWeight As String

    ''' <summary>
    ''' A new instance starts with empty text, Boy 8 and TextWeight "R", so callers set only the
    ''' values that differ.
    ''' </summary>
    Public Sub New()
        Text = ""
        Boy = 8
        TextWeight = "R"
    End Sub

    Public Property Text As String
        Get
            Return _Text
        End Get
        Set(ByVal value As String)
            _Text = value
        End Set
    End Property
    Public Property Boy As Integer
        Get
            Return _Boy
        End Get
        Set(ByVal value As Integer)
            _Boy = value
        End Set
    End Property
    Public Property TextWeight As String
        Get
            Return _TextWeight
        End Get
        Set(ByVal value As String)
            _TextWeight = value
        End Set
    End Property

End Class
End Namespace
