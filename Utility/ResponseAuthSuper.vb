Imports System

''' <summary>
''' Reply to an authentication request: a success flag, an access token, a result code, the list of
''' customers and the logged-in user's details. Every member is a plain read/write property with no
''' checks.
''' </summary>
Public Class ResponseAuthSuper

    ''' <summary>
    ''' isSuccessed defaults to False, so a reply that never sets it reads as a failure.
    ''' </summary>
    Private _isSuccessed As Boolean
    Public Property isSuccessed() As Boolean
        Get
            Return _isSuccessed
        End Get
        Set(ByVal value As Boolean)
            _isSuccessed = value
        End Set
    End Property

    ''' <summary>
    ''' accessToken stays Nothing until assigned, including on failed replies that leave it unset.
    ''' </summary>
    Private _accessToken As String
    Public Property accessToken() As String
        Get
            Return _accessToken
        End Get
        Set(ByVal value As String)
            _accessToken = value
        End Set
    End Property

    Private _resultMessageCode As String
    Public Property resultMessageCode() As String
        Get
            Return _resultMessageCode
        End Get
        Set(ByVal value As String)
            _resultMessageCode = value
        End Set
    End Property

    ''' <summary>
    ''' customers is an array that stays Nothing until assigned, so callers must test it before
    ''' indexing or looping over it.
    ''' </summary>
    Private _customers As Customer()
    Public Property customers() As Customer()
        Get
            Return _customers
        End Get
        Set(ByVal value As Customer())
            _customers = value
        End Set
    End Property

    Private _userInfo As UserInfo
    Public Property userInfo() As UserInfo
        Get
            Return _userInfo
        End Get
        Set(ByVal value As UserInfo)
            _userInfo = value
        End Set
    End Property

End Class

''' <summary>
''' One customer entry with identity and title strings; UserInfo holds the same pair as
''' loggedCustomerIdentity and loggedCustomerTitle.
''' </summary>
Public Class Customer

    Private _identity As String
    Public Property identity() As String
        Get
            Return _identity
        End Get
        Set(ByVal value As String)
            _identity = value
        End Set
    End Property

    Private _title As String
    Public Property title() As String
        Get
            Return _title
        End Get
        Set(ByVal value As String)
            _title = value
        End Set
    End Property

End Class

''' <summary>
''' Details of the signed-in user; name and surname are stored separately and never joined here.
''' </summary>
Public Class UserInfo

    Private _name As String
    Public Property name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property

    Private _surname As String
    Public Property surname() As String
        Get
            Return _surname
        End Get
        Set(ByVal value As String)
            _surname = value
        End Set
    End Property

    Private _loggedCustomerIdentity As String
    Public Property loggedCustomerIdentity() As String
        Get
            Return _loggedCustomerIdentity
        End Get
        Set(ByVal value As String)
            _loggedCustomerIdentity = value
        End Set
    End Property

    Private _loggedCustomerTitle As String
    Public Property loggedCustomerTitle() As String
        Get
            Return _loggedCustomerTitle
        End Get
        Set(ByVal value As String)
            _loggedCustomerTitle = value
        End Set
    End Property

End Class
