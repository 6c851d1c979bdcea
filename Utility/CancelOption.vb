Imports System

''' <summary>
''' Pairs an id with a message, both strings; the properties only wrap their backing fields, check
''' nothing and default to Nothing.
''' </summary>
Public Class CancelOption

    Private _id As String
    Public Property id() As String
        Get
            Return _id
        End Get
        Set(ByVal value As String)
            _id = Value
        End Set
    End Property

    Private _message As String
    Public Property message() As String
        Get
            Return _message
        End Get
        Set(ByVal value As String)
            _message = Value
        End Set
    End Property

End Class
