''' <summary>
''' Holds identifiers and a status code, and turns that code into a message. The first instance
''' built fills a shared status-to-text table in its constructor, and later instances find it
''' non-empty and skip the fill. GetErrorMessage looks status up in that table. IsSucces accepts a
''' status starting with "accepted" only when a long enough despatchAdviceId is present.
''' </summary>
Public Class DespatchSendResult
    Public Sub New()
        ' The shared initializer creates the empty dictionary before this body runs. Once 14
        ' entries exist, later instances skip the fill, and the indexer means a repeat fill would
        ' overwrite rather than throw.
        If errors.Count = 0 Then
            errors("Accepted") = "e-İrsaliye kabul edildi"
            errors("AcceptedAsDraft") = " e-İrsaliye taslak olarak alındı"
            errors("ConfigurationError") = " Konfigürasyon hatası"
            errors("UnregisteredService") = " Aktif olmayan servis"
            errors("InputValidationFailed") = " Doğrulama başarısız oldu"
            errors("MappingFailed") = " Mapping hatası"
            errors("InvalidReceiver") = " Geçersiz alıcı"
            errors("InvalidSender") = " Geçersiz satıcı"
            errors("SchemaSchematronValidationFailed") = " Şema/ Şematron hatası"
            errors("SignatureValidationFailed") = " İmza doğrulama hatası"
            errors("IdNumberError") = " e-İrsaliye numarası hatası"
            errors("DuplicateUUID") = " Aynı UUID değeri sistemde mevcut"
            errors("DuplicateID") = " Aynı e-İrsaliye numarası sistemde mevcut"
            errors("SendingError") = " Gönderim hatasıv"
        End If
    End Sub
    ''' <summary>
    ''' Shared by all instances. Keys match case-sensitively, so a lower-case "accepted" finds no
    ''' entry.
    ''' </summary>
    Private Shared errors As Dictionary(Of String, String) = New Dictionary(Of String, String)

    Private _despatchAdviceId As String

    Public Property despatchAdviceId() As String
        Get
            Return _despatchAdviceId
        End Get
        Set(ByVal value As String)
            _despatchAdviceId = value
        End Set
    End Property


    Private _despatchAdviceUUID As String

    Public Property despatchAdviceUUID() As String
        Get
            Return _despatchAdviceUUID
        End Get
        Set(ByVal value As String)
            _despatchAdviceUUID = value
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


    Private _senderGbAlias As String

    Public Property senderGbAlias() As String
        Get
            Return _senderGbAlias
        End Get
        Set(ByVal value As String)
            _senderGbAlias = value
        End Set
    End Property


    Private _receiverPkAlias As String

    Public Property receiverPkAlias() As String
        Get
            Return _receiverPkAlias
        End Get
        Set(ByVal value As String)
            _receiverPkAlias = value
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
    ''' Status "DuplicateID" with statusDetails "X" gives the DuplicateID text, a space, then "X".
    ''' With statusDetails Nothing the space is still appended. A Nothing or unlisted status gives
    ''' the fixed fallback text.
    ''' </summary>
    Public Function GetErrorMessage() As String
        If Not IsNothing(status) AndAlso errors.ContainsKey(status) Then
            Return errors(status) & " " & If(Not IsNothing(statusDetails), statusDetails, "")
        Else
            Return "Bilinmeye hata"
        End If
    End Function
    ''' <summary>
    ''' Both "Accepted" and "AcceptedAsDraft" pass the lower-cased prefix test. Then
    ''' despatchAdviceId must be non-Nothing and at least 16 characters long: a 16-character id
    ''' gives True, and a 15-character id gives False.
    ''' </summary>
    Public Function IsSucces() As Boolean
        If IsNothing(status) Then Return False
        Return status.ToString().ToLower().StartsWith("accepted") AndAlso Not IsNothing(despatchAdviceId) AndAlso despatchAdviceId.Length >= 16
    End Function
End Class
