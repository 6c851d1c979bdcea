Imports Extensions

Public Class MobilIdDto
    Public Property Pelnovan As String
    Public Property Inpos As String
    Public Property Beko As String
    Public Property Sybeno As Integer
    Public Property PosGecicId As Int64
End Class
Public Module Extensions

    ''' <summary>
    ''' Returns False when either side is Nothing, so two Nothing values never compare equal.
    ''' Otherwise Pelnovan, Sybeno, Beko and Inpos must all match, and PosGecicId is ignored. Strings
    ''' are compared with the VB = operator, under which Nothing and an empty string count as equal.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Public Function Equal(this As MobilIdDto, value As MobilIdDto) As Boolean
        If IsNothing(this) Then
            Return False
        Else
            If IsNothing(value) Then
                Return False
            Else
                Return this.Pelnovan = value.Pelnovan AndAlso this.Sybeno = value.Sybeno AndAlso this.Beko = value.Beko AndAlso this.Inpos = value.Inpos
            End If
        End If

    End Function

    ''' <summary>
    ''' Nothing yields False. Otherwise the result is True when Sybeno is above zero, or when
    ''' Pelnovan, Beko or Inpos passes ExNotEmpty. PosGecicId is not considered.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Public Function Has(this As MobilIdDto) As Boolean
        If IsNothing(this) Then
            Return False
        Else
            Return (this.Pelnovan.ExNotEmpty OrElse this.Sybeno > 0 OrElse this.Beko.ExNotEmpty) OrElse this.Inpos.ExNotEmpty
        End If
    End Function
    ''' <summary>
    ''' An extension method can be called on a Nothing reference, so this returns True there instead
    ''' of throwing.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension>
    Public Function IsNothing_(this As MobilIdDto) As Boolean
        Return IsNothing(this)
    End Function
End Module
