Imports System

''' <summary>
''' Restorant record with id, name, average preparation time, status and courier availability; each
''' property only wraps its backing field.
''' </summary>
Public Class Restorant
    Private _id As String
    Public Property id() As String
        Get
            Return _id
        End Get
        Set(ByVal value As String)
            _id = value
        End Set
    End Property

    ''' <summary>
    ''' averagePreparationTime is an Int32 with no unit or range check here, and it is 0 until
    ''' assigned.
    ''' </summary>
    Private _averagePreparationTime As Int32
    Public Property averagePreparationTime() As Int32
        Get
            Return _averagePreparationTime
        End Get
        Set(ByVal value As Int32)
            _averagePreparationTime = value
        End Set
    End Property

    ''' <summary>
    ''' status is a raw Int32 with no enumeration or range check, so any integer is accepted, and it
    ''' is 0 by default.
    ''' </summary>
    Private _status As Int32
    Public Property status() As Int32
        Get
            Return _status
        End Get
        Set(ByVal value As Int32)
            _status = value
        End Set
    End Property

    ''' <summary>
    ''' isCourierAvailable is False until assigned.
    ''' </summary>
    Private _isCourierAvailable As Boolean
    Public Property isCourierAvailable() As Boolean
        Get
            Return _isCourierAvailable
        End Get
        Set(ByVal value As Boolean)
            _isCourierAvailable = value
        End Set
    End Property

    Private _name As String
    Public Property name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property

End Class
