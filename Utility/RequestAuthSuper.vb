Imports System

''' <summary>
''' Credentials for an authentication request; clientType is always set to "WebService", and the
''' three arguments go into eMail, password and customerIdentity.
''' </summary>
Public Class RequestAuthSuper
    Private _clientType As String
    Public Property clientType() As String
        Get
            Return _clientType
        End Get
        Set(ByVal value As String)
            _clientType = Value
        End Set
    End Property

    Private _eMail As String
    Public Property eMail() As String
        Get
            Return _eMail
        End Get
        Set(ByVal value As String)
            _eMail = Value
        End Set
    End Property


    Private _password As String
    Public Property password() As String
        Get
            Return _password
        End Get
        Set(ByVal value As String)
            _password = Value
        End Set
    End Property

    Private _customerIdentity As String
    Public Property customerIdentity() As String
        Get
            Return _customerIdentity
        End Get
        Set(ByVal value As String)
            _customerIdentity = Value
        End Set
    End Property

    ''' <summary>
    ''' vkn is stored in customerIdentity exactly as given; the Vkn extension in Start.vb is not
    ''' called here, so any check is left to the caller.
    ''' </summary>
    Public Sub New(ByVal mail As String, pasword As String, ByVal vkn As String)
        clientType = "WebService"
        eMail = mail
        password = pasword
        customerIdentity = vkn
    End Sub

End Class
