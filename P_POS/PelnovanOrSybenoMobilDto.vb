Imports Extensions

''' <summary>
''' Identifies a mobile payment terminal either by its Pelnovan string or by its Sybeno number.
''' </summary>
Public Class PelnovanOrSybenoMobilDto

    Public Property Pelnovan As String
    Public Property Sybeno As Integer

    Public Property PosGecicId As Long

    Public Sub New(Pelnovan As String, Sybeno As Integer, PosGecicId As Long)
        Me.Pelnovan = Pelnovan
        Me.Sybeno = Sybeno
        Me.PosGecicId = PosGecicId
    End Sub

End Class

Public Module Extensions
    ''' <summary>
    ''' Compares only Pelnovan and Sybeno and ignores PosGecicId. It returns False if either side is
    ''' Nothing, even when both are.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Public Function Equal(This As PelnovanOrSybenoMobilDto, value As PelnovanOrSybenoMobilDto) As Boolean
        If IsNothing(This) Then Return False
        If IsNothing(value) Then Return False
        Return This.Pelnovan = value.Pelnovan AndAlso This.Sybeno = value.Sybeno
    End Function

    ''' <summary>
    ''' True when either identifier is set. An Sybeno value of 0 or below counts as unset.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Public Function Has(This As PelnovanOrSybenoMobilDto) As Boolean
        If IsNothing(This) Then Return False
        Return This.Pelnovan.ExNotEmpty OrElse This.Sybeno > 0
    End Function

    <System.Runtime.CompilerServices.Extension>
    Public Function IsNothing_(This As PelnovanOrSybenoMobilDto) As Boolean
        Return IsNothing(This)
    End Function
End Module
