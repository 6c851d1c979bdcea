''' <summary>
''' Holds the data shapes exchanged for despatch advice status queries and for the DespatKabul,
''' DespatKismiKabul and DespatRed pairs. The Response classes carry values set by the code that
''' builds them, and three of them preset values in their constructors. Each Result class carries a
''' status string plus identifiers and has an IsSucces check on that status. DespatGetStatusResult
''' nests a list of DespatchAdviceStatus entries, each with its own status, GIB and ERP fields.
''' Apart from constructors and IsSucces, every member is a plain property over a private field with
''' no validation.
''' </summary>
Public Class DespatGetStatusResponse

    Private _uuidType As String

    Public Property uuidType() As String
        Get
            Return _uuidType
        End Get
        Set(ByVal value As String)
            _uuidType = value
        End Set
    End Property


    Private _uuid As String

    Public Property uuid() As String
        Get
            Return _uuid
        End Get
        Set(ByVal value As String)
            _uuid = value
        End Set
    End Property


    Private _documentDirection As String

    Public Property documentDirection() As String
        Get
            Return _documentDirection
        End Get
        Set(ByVal value As String)
            _documentDirection = value
        End Set
    End Property
    ''' <summary>
    ''' Presets uuidType to "DocumentUUID" and documentDirection to "Outgoing", so only uid differs
    ''' between instances built here. Both presets can still be overwritten through their setters
    ''' afterwards.
    ''' </summary>
    Public Sub New(uid As String)
        uuidType = "DocumentUUID"
        documentDirection = "Outgoing"
        uuid = uid
    End Sub
End Class


''' <summary>
''' One entry of DespatGetStatusResult.despatchAdviceStatuses. Its empty constructor leaves every
''' string Nothing and isRead False until set. It has no IsSucces, so callers read status, gibStatus
''' and erpStatus themselves.
''' </summary>
Public Class DespatchAdviceStatus

    Public Sub New()
    End Sub
    Private _despatchAdviceUUID As String

    Public Property despatchAdviceUUID() As String
        Get
            Return _despatchAdviceUUID
        End Get
        Set(ByVal value As String)
            _despatchAdviceUUID = value
        End Set
    End Property


    Private _despatchAdviceID As String

    Public Property despatchAdviceID() As String
        Get
            Return _despatchAdviceID
        End Get
        Set(ByVal value As String)
            _despatchAdviceID = value
        End Set
    End Property


    Private _envelopeUUID As String

    Public Property envelopeUUID() As String
        Get
            Return _envelopeUUID
        End Get
        Set(ByVal value As String)
            _envelopeUUID = value
        End Set
    End Property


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


    Private _gibStatus As String

    Public Property gibStatus() As String
        Get
            Return _gibStatus
        End Get
        Set(ByVal value As String)
            _gibStatus = value
        End Set
    End Property


    Private _gibStatusMessage As String

    Public Property gibStatusMessage() As String
        Get
            Return _gibStatusMessage
        End Get
        Set(ByVal value As String)
            _gibStatusMessage = value
        End Set
    End Property


    ''' <summary>
    ''' Keep the erpRecievedStatus spelling as it is, because renaming the property changes the
    ''' member name that any code binding to it relies on.
    ''' </summary>
    Private _erpRecievedStatus As String

    Public Property erpRecievedStatus() As String
        Get
            Return _erpRecievedStatus
        End Get
        Set(ByVal value As String)
            _erpRecievedStatus = value
        End Set
    End Property


    Private _erpStatus As String

    Public Property erpStatus() As String
        Get
            Return _erpStatus
        End Get
        Set(ByVal value As String)
            _erpStatus = value
        End Set
    End Property


    ''' <summary>
    ''' As a Boolean it can't be Nothing, so an unset value reads as False.
    ''' </summary>
    Private _isRead As Boolean

    Public Property isRead() As Boolean
        Get
            Return _isRead
        End Get
        Set(ByVal value As Boolean)
            _isRead = value
        End Set
    End Property

End Class

''' <summary>
''' IsSucces looks only at the top-level status. The per-document outcomes sit in
''' despatchAdviceStatuses.
''' </summary>
Public Class DespatGetStatusResult
    Public Sub New()
    End Sub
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


    Private _traceId As String

    Public Property traceId() As String
        Get
            Return _traceId
        End Get
        Set(ByVal value As String)
            _traceId = value
        End Set
    End Property


    ''' <summary>
    ''' The list starts as Nothing and nothing here creates it, so check it for Nothing before
    ''' iterating or reading Count.
    ''' </summary>
    Private _despatchAdviceStatuses As List(Of DespatchAdviceStatus)

    Public Property despatchAdviceStatuses() As List(Of DespatchAdviceStatus)
        Get
            Return _despatchAdviceStatuses
        End Get
        Set(ByVal value As List(Of DespatchAdviceStatus))
            _despatchAdviceStatuses = value
        End Set
    End Property

    ''' <summary>
    ''' The Nothing check comes first so ToString is never called on a missing status. "Success" and
    ''' "SUCCESS" give True, while "success " with a trailing space or "successful" give False,
    ''' because there is no trimming and no prefix match.
    ''' </summary>
    Public Function IsSucces() As Boolean
        If IsNothing(status) Then Return False
        Return status.ToString().ToLower() = "success"
    End Function
End Class


''' <summary>
''' New needs the UUID, because declaring this constructor removes the parameterless one.
''' </summary>
Public Class DespatKabulResponse

    Private _refDespatchAdviceUUID As String

    Public Property refDespatchAdviceUUID() As String
        Get
            Return _refDespatchAdviceUUID
        End Get
        Set(ByVal value As String)
            _refDespatchAdviceUUID = value
        End Set
    End Property

    ''' <summary>
    ''' Me. is required here: the parameter has the property's name, and without Me. the line would
    ''' assign the parameter to itself and leave the property Nothing.
    ''' </summary>
    Public Sub New(refDespatchAdviceUUID As String)
        Me.refDespatchAdviceUUID = refDespatchAdviceUUID
    End Sub
End Class

''' <summary>
''' DespatKismiKabulResult and DespatRedResult repeat exactly this property set and IsSucces with no
''' shared base class. A property added or renamed here has to be changed in those classes by hand
''' to keep them alike.
''' </summary>
Public Class DespatKabulResult

    Public Sub New()

    End Sub
    Private _receiptAdviceId As String

    Public Property receiptAdviceId() As String
        Get
            Return _receiptAdviceId
        End Get
        Set(ByVal value As String)
            _receiptAdviceId = value
        End Set
    End Property


    Private _receiptAdviceUUID As String

    Public Property receiptAdviceUUID() As String
        Get
            Return _receiptAdviceUUID
        End Get
        Set(ByVal value As String)
            _receiptAdviceUUID = value
        End Set
    End Property


    Private _envelopeUUID As String

    Public Property envelopeUUID() As String
        Get
            Return _envelopeUUID
        End Get
        Set(ByVal value As String)
            _envelopeUUID = value
        End Set
    End Property


    Private _supplierAlias As String

    Public Property supplierAlias() As String
        Get
            Return _supplierAlias
        End Get
        Set(ByVal value As String)
            _supplierAlias = value
        End Set
    End Property


    Private _customerAlias As String

    Public Property customerAlias() As String
        Get
            Return _customerAlias
        End Get
        Set(ByVal value As String)
            _customerAlias = value
        End Set
    End Property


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


    Private _statusDetails As String

    Public Property statusDetails() As String
        Get
            Return _statusDetails
        End Get
        Set(ByVal value As String)
            _statusDetails = value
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

    ''' <summary>
    ''' This is the same exact, case-insensitive match on "success" as DespatGetStatusResult.
    ''' statusDetails is never consulted, so details alongside a "success" status don't change the
    ''' result.
    ''' </summary>
    Public Function IsSucces() As Boolean
        If IsNothing(status) Then Return False
        Return status.ToString().ToLower() = "success"
    End Function
End Class


''' <summary>
''' Unlike the other Response classes it declares no constructor, so all five strings start as
''' Nothing. Unlike EfisSendResponse, xsltCode gets no preset here. receiptAdviceData is a single
''' string that nothing here checks or encodes.
''' </summary>
Public Class DespatKismiKabulResponse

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


    Private _xsltCode As String

    Public Property xsltCode() As String
        Get
            Return _xsltCode
        End Get
        Set(ByVal value As String)
            _xsltCode = value
        End Set
    End Property


    Private _receiptAdviceData As String

    Public Property receiptAdviceData() As String
        Get
            Return _receiptAdviceData
        End Get
        Set(ByVal value As String)
            _receiptAdviceData = value
        End Set
    End Property

End Class


''' <summary>
''' Same property set as DespatKabulResult, so the same rules apply field by field.
''' </summary>
Public Class DespatKismiKabulResult

    Public Sub New()
    End Sub
    Private _receiptAdviceId As String

    Public Property receiptAdviceId() As String
        Get
            Return _receiptAdviceId
        End Get
        Set(ByVal value As String)
            _receiptAdviceId = value
        End Set
    End Property


    Private _receiptAdviceUUID As String

    Public Property receiptAdviceUUID() As String
        Get
            Return _receiptAdviceUUID
        End Get
        Set(ByVal value As String)
            _receiptAdviceUUID = value
        End Set
    End Property


    Private _envelopeUUID As String

    Public Property envelopeUUID() As String
        Get
            Return _envelopeUUID
        End Get
        Set(ByVal value As String)
            _envelopeUUID = value
        End Set
    End Property


    Private _supplierAlias As String

    Public Property supplierAlias() As String
        Get
            Return _supplierAlias
        End Get
        Set(ByVal value As String)
            _supplierAlias = value
        End Set
    End Property


    Private _customerAlias As String

    Public Property customerAlias() As String
        Get
            Return _customerAlias
        End Get
        Set(ByVal value As String)
            _customerAlias = value
        End Set
    End Property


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


    Private _statusDetails As String

    Public Property statusDetails() As String
        Get
            Return _statusDetails
        End Get
        Set(ByVal value As String)
            _statusDetails = value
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
    ''' <summary>
    ''' An empty status gives False: "" lower-cased is still "", which is not "success".
    ''' </summary>
    Public Function IsSucces() As Boolean
        If IsNothing(status) Then Return False
        Return status.ToString().ToLower() = "success"
    End Function
End Class

''' <summary>
''' rejectCode has no constructor parameter, so it stays Nothing unless it is set through its
''' property after New.
''' </summary>
Public Class DespatRedResponse
    Private _refDespatchAdviceUUID As String

    Public Property refDespatchAdviceUUID() As String
        Get
            Return _refDespatchAdviceUUID
        End Get
        Set(ByVal value As String)
            _refDespatchAdviceUUID = value
        End Set
    End Property


    Private _rejectReason As String

    Public Property rejectReason() As String
        Get
            Return _rejectReason
        End Get
        Set(ByVal value As String)
            _rejectReason = value
        End Set
    End Property


    Private _rejectCode As String

    Public Property rejectCode() As String
        Get
            Return _rejectCode
        End Get
        Set(ByVal value As String)
            _rejectCode = value
        End Set
    End Property


    ''' <summary>
    ''' As in DespatKabulResponse, both assignments need Me. to reach the properties. rejectReason
    ''' is stored as given, including Nothing or an empty string.
    ''' </summary>
    Public Sub New(refDespatchAdviceUUID As String, rejectReason As String)
        Me.refDespatchAdviceUUID = refDespatchAdviceUUID
        Me.rejectReason = rejectReason
    End Sub

End Class

''' <summary>
''' Same shape and success rule as DespatKabulResult.
''' </summary>
Public Class DespatRedResult
    Public Sub New()
    End Sub
    Private _receiptAdviceId As String

    Public Property receiptAdviceId() As String
        Get
            Return _receiptAdviceId
        End Get
        Set(ByVal value As String)
            _receiptAdviceId = value
        End Set
    End Property


    Private _receiptAdviceUUID As String

    Public Property receiptAdviceUUID() As String
        Get
            Return _receiptAdviceUUID
        End Get
        Set(ByVal value As String)
            _receiptAdviceUUID = value
        End Set
    End Property


    Private _envelopeUUID As String

    Public Property envelopeUUID() As String
        Get
            Return _envelopeUUID
        End Get
        Set(ByVal value As String)
            _envelopeUUID = value
        End Set
    End Property


    Private _supplierAlias As String

    Public Property supplierAlias() As String
        Get
            Return _supplierAlias
        End Get
        Set(ByVal value As String)
            _supplierAlias = value
        End Set
    End Property


    Private _customerAlias As String

    Public Property customerAlias() As String
        Get
            Return _customerAlias
        End Get
        Set(ByVal value As String)
            _customerAlias = value
        End Set
    End Property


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


    Private _statusDetails As String

    Public Property statusDetails() As String
        Get
            Return _statusDetails
        End Get
        Set(ByVal value As String)
            _statusDetails = value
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

    ''' <summary>
    ''' For example, "Success" gives True, and both "Failed" and Nothing give False.
    ''' </summary>
    Public Function IsSucces() As Boolean
        If IsNothing(status) Then Return False
        Return status.ToString().ToLower() = "success"
    End Function
End Class
