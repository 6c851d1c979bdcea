''' <summary>
''' Carries a status, its description, a trace id and a byte array. It has no constructor or
''' IsSucces, so callers must read status themselves.
''' </summary>
Public Class InvoiceCustomerListResult

    Private _status As String

    Public Property status() As String
        Get
            Return _status
        End Get
        Set(ByVal value As String)
            _status = value
        End Set
    End Property


    Private _statusDescription As String

    Public Property statusDescription() As String
        Get
            Return _statusDescription
        End Get
        Set(ByVal value As String)
            _statusDescription = value
        End Set
    End Property


    ''' <summary>
    ''' The getter and setter pass the same array reference through, so changes made to the array
    ''' through either side are seen by both.
    ''' </summary>
    Private _userListData() As Byte

    Public Property userListData() As Byte()
        Get
            Return _userListData
        End Get
        Set(ByVal value As Byte())
            _userListData = value
        End Set
    End Property


    Private _traceId As String

    Public Property traceId() As String
        Get
            Return _traceId
        End Get
        Set(ByVal value As String)
            _traceId = value
        End Set
    End Property

End Class
