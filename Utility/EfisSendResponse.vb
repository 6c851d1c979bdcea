''' <summary>
''' Holds send settings and document data as plain properties. The constructor presets xsltCode to
''' "EFIS", while every other string starts as Nothing and both Booleans start as False.
''' </summary>
Public Class EfisSendResponse
    ''' <summary>
    ''' The preset goes through the property setter. A later assignment to xsltCode replaces "EFIS",
    ''' so the preset acts only as a default.
    ''' </summary>
    Sub New()
        xsltCode = "EFIS"
    End Sub
    Private _sendingType As String

    Public Property sendingType() As String
        Get
            Return _sendingType
        End Get
        Set(ByVal value As String)
            _sendingType = value
        End Set
    End Property


    Private _erpReferenceId As String

    Public Property erpReferenceId() As String
        Get
            Return _erpReferenceId
        End Get
        Set(ByVal value As String)
            _erpReferenceId = value
        End Set
    End Property


    Private _customerBranchCode As String

    Public Property customerBranchCode() As String
        Get
            Return _customerBranchCode
        End Get
        Set(ByVal value As String)
            _customerBranchCode = value
        End Set
    End Property


    Private _mappingCode As String

    Public Property mappingCode() As String
        Get
            Return _mappingCode
        End Get
        Set(ByVal value As String)
            _mappingCode = value
        End Set
    End Property


    Private _invoiceIdPrefix As String

    Public Property invoiceIdPrefix() As String
        Get
            Return _invoiceIdPrefix
        End Get
        Set(ByVal value As String)
            _invoiceIdPrefix = value
        End Set
    End Property


    ''' <summary>
    ''' invoiceData is a single string that nothing here checks or encodes, so its format is up to
    ''' whoever sets it.
    ''' </summary>
    Private _invoiceData As String

    Public Property invoiceData() As String
        Get
            Return _invoiceData
        End Get
        Set(ByVal value As String)
            _invoiceData = value
        End Set
    End Property


    ''' <summary>
    ''' Because a Boolean can't be Nothing, an unset isOnlineSale or includeDocumentData reads as
    ''' False and looks the same as an explicit False.
    ''' </summary>
    Private _isOnlineSale As Boolean

    Public Property isOnlineSale() As Boolean
        Get
            Return _isOnlineSale
        End Get
        Set(ByVal value As Boolean)
            _isOnlineSale = value
        End Set
    End Property


    Private _includeDocumentData As Boolean

    Public Property includeDocumentData() As Boolean
        Get
            Return _includeDocumentData
        End Get
        Set(ByVal value As Boolean)
            _includeDocumentData = value
        End Set
    End Property


    Private _xsltCode As String

    Public Property xsltCode() As String
        Get
            Return _xsltCode
        End Get
        Set(ByVal value As String)
            _xsltCode = value
        End Set
    End Property

End Class
