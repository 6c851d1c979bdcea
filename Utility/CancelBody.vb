Imports System

''' <summary>
''' Holds a cancel note and a cancel reason id; both stay Nothing until they are assigned.
''' </summary>
Public Class CancelBody

    Private _cancelNote As String
    Public Property cancelNote() As String
        Get
            Return _cancelNote
        End Get
        Set(ByVal value As String)
            _cancelNote = Value
        End Set
    End Property

    ''' <summary>
    ''' cancelReasonId is kept as text with no format check, so any string is accepted.
    ''' </summary>
    Private _cancelReasonId As String
    Public Property cancelReasonId() As String
        Get
            Return _cancelReasonId
        End Get
        Set(ByVal value As String)
            _cancelReasonId = Value
        End Set
    End Property

End Class
