' Wraps a WCF channel for the IBasicGuestCheckIntegration contract so callers can invoke
' guest-check operations as ordinary methods. Each constructor only chooses how ClientBase builds
' its channel factory: from configuration, or from a binding and address passed in code. Every
' operation passes its arguments unchanged to MyBase.Channel and returns whatever the service
' sends back. Each operation comes in a blocking form and a Task-returning form. The one piece of
' shared state is the channel held by ClientBase: it opens on first use, and once it faults, later
' calls on this instance fail, so a faulted client must be aborted and replaced rather than
' reused.
Namespace UyumsoftAdisyon
    
    '''<summary>
    '''Adisyon mükellefleri belge işlemlerinin gerçekleşmesini sağlayan sınıftır.
    '''</summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class BasicGuestCheckIntegrationClient
        Inherits System.ServiceModel.ClientBase(Of P_POS.UyumsoftAdisyon.IBasicGuestCheckIntegration)
        Implements P_POS.UyumsoftAdisyon.IBasicGuestCheckIntegration
        
        ''' <summary>
        ''' Builds the client from the application's configuration, using the single client endpoint
        ''' declared there for this contract; if no endpoint or more than one endpoint matches,
        ''' ClientBase throws when it sets up the channel factory.
        ''' </summary>
        Public Sub New()
            ' All configuration lookup happens inside ClientBase; this class adds no defaults of
            ' its own.
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Picks a named endpoint element from configuration, so several endpoints for the same
        ''' contract can exist side by side and be chosen by name.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Keeps the binding and behaviours from the named configuration entry but replaces its
        ''' address with the given string, which must parse as an absolute URI or building the
        ''' address throws.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Same as the string form, except that the caller supplies a ready EndpointAddress, which
        ''' can carry identity or headers along with the URI.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Needs no configuration section at all: the binding and address given here fully define
        ''' the endpoint.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Like every operation below, this adds nothing of its own: userInfo is serialized into
        ''' the request as given, and a service fault or transport failure surfaces here as an
        ''' exception rather than inside the DateResponse.
        ''' </summary>
        Public Function GetSystemDate(ByVal userInfo As P_POS.UyumsoftAdisyon.UserInformation) As P_POS.UyumsoftAdisyon.DateResponse Implements P_POS.UyumsoftAdisyon.IBasicGuestCheckIntegration.GetSystemDate
            Return MyBase.Channel.GetSystemDate(userInfo)
        End Function
        
        ''' <summary>
        ''' The Task form sends the same request without blocking. Exceptions from the call appear
        ''' when the task is awaited, and concurrent calls from one client share its single channel.
        ''' </summary>
        Public Function GetSystemDateAsync(ByVal userInfo As P_POS.UyumsoftAdisyon.UserInformation) As System.Threading.Tasks.Task(Of P_POS.UyumsoftAdisyon.DateResponse) Implements P_POS.UyumsoftAdisyon.IBasicGuestCheckIntegration.GetSystemDateAsync
            Return MyBase.Channel.GetSystemDateAsync(userInfo)
        End Function
        
        ''' <summary>
        ''' This is the only operation in the contract that takes no userInfo; only the format
        ''' string is sent, and the result comes back as text inside a StringResponse.
        ''' </summary>
        Public Function GetSystemDateWithFormat(ByVal format As String) As P_POS.UyumsoftAdisyon.StringResponse Implements P_POS.UyumsoftAdisyon.IBasicGuestCheckIntegration.GetSystemDateWithFormat
            Return MyBase.Channel.GetSystemDateWithFormat(format)
        End Function
        
        Public Function GetSystemDateWithFormatAsync(ByVal format As String) As System.Threading.Tasks.Task(Of P_POS.UyumsoftAdisyon.StringResponse) Implements P_POS.UyumsoftAdisyon.IBasicGuestCheckIntegration.GetSystemDateWithFormatAsync
            Return MyBase.Channel.GetSystemDateWithFormatAsync(format)
        End Function
        
        ''' <summary>
        ''' Sends the user information and the document access details in one request and gets back
        ''' a StringResponse; this proxy neither builds nor checks the returned text.
        ''' </summary>
        Public Function GenerateDocumentUrl(ByVal userInfo As P_POS.UyumsoftAdisyon.UserInformation, ByVal documentAccessInfo As P_POS.UyumsoftAdisyon.DocumentAccessInfo) As P_POS.UyumsoftAdisyon.StringResponse Implements P_POS.UyumsoftAdisyon.IBasicGuestCheckIntegration.GenerateDocumentUrl
            Return MyBase.Channel.GenerateDocumentUrl(userInfo, documentAccessInfo)
        End Function
        
        Public Function GenerateDocumentUrlAsync(ByVal userInfo As P_POS.UyumsoftAdisyon.UserInformation, ByVal documentAccessInfo As P_POS.UyumsoftAdisyon.DocumentAccessInfo) As System.Threading.Tasks.Task(Of P_POS.UyumsoftAdisyon.StringResponse) Implements P_POS.UyumsoftAdisyon.IBasicGuestCheckIntegration.GenerateDocumentUrlAsync
            Return MyBase.Channel.GenerateDocumentUrlAsync(userInfo, documentAccessInfo)
        End Function
        
        ''' <summary>
        ''' Returns a FlagResponse, the same type used by SendDraft, CancelDraft and
        ''' CancelGuestCheck, so a caller must interpret its content according to which call
        ''' produced it.
        ''' </summary>
        Public Function RequestProductInformation(ByVal userInfo As P_POS.UyumsoftAdisyon.UserInformation, ByVal request As P_POS.UyumsoftAdisyon.ProductInformationRequest) As P_POS.UyumsoftAdisyon.FlagResponse Implements P_POS.UyumsoftAdisyon.IBasicGuestCheckIntegration.RequestProductInformation
            Return MyBase.Channel.RequestProductInformation(userInfo, request)
        End Function
        
        Public Function RequestProductInformationAsync(ByVal userInfo As P_POS.UyumsoftAdisyon.UserInformation, ByVal request As P_POS.UyumsoftAdisyon.ProductInformationRequest) As System.Threading.Tasks.Task(Of P_POS.UyumsoftAdisyon.FlagResponse) Implements P_POS.UyumsoftAdisyon.IBasicGuestCheckIntegration.RequestProductInformationAsync
            Return MyBase.Channel.RequestProductInformationAsync(userInfo, request)
        End Function
        
        '''<summary>
        '''Adisyon mükellefleri tarafından dışarıya Adisyon kesilmesini sağlayan metodtur.
        '''</summary>
        Public Function SendGuestCheck(ByVal userInfo As P_POS.UyumsoftAdisyon.UserInformation, ByVal guestChecks() As P_POS.UyumsoftAdisyon.GuestCheckInfo) As P_POS.UyumsoftAdisyon.GuestCheckIdentityResponse Implements P_POS.UyumsoftAdisyon.IBasicGuestCheckIntegration.SendGuestCheck
            ' The whole guestChecks array travels in one message, so the batch is sent or fails as
            ' a single call at the transport level; an empty or Nothing array is passed through
            ' without any local check.
            Return MyBase.Channel.SendGuestCheck(userInfo, guestChecks)
        End Function
        
        '''<summary>
        '''Adisyon mükellefleri tarafından dışarıya Adisyon kesilmesini sağlayan metodtur.
        '''</summary>
        Public Function SendGuestCheckAsync(ByVal userInfo As P_POS.UyumsoftAdisyon.UserInformation, ByVal guestChecks() As P_POS.UyumsoftAdisyon.GuestCheckInfo) As System.Threading.Tasks.Task(Of P_POS.UyumsoftAdisyon.GuestCheckIdentityResponse) Implements P_POS.UyumsoftAdisyon.IBasicGuestCheckIntegration.SendGuestCheckAsync
            Return MyBase.Channel.SendGuestCheckAsync(userInfo, guestChecks)
        End Function
        
        '''<summary>
        '''Adisyon mükellefleri tarafından Adisyon taslaklarının saklanmasını sağlayan metodtur.
        '''</summary>
        Public Function SaveAsDraft(ByVal userInfo As P_POS.UyumsoftAdisyon.UserInformation, ByVal guestChecks() As P_POS.UyumsoftAdisyon.GuestCheckInfo) As P_POS.UyumsoftAdisyon.GuestCheckIdentityResponse Implements P_POS.UyumsoftAdisyon.IBasicGuestCheckIntegration.SaveAsDraft
            ' Takes and returns exactly the same types as SendGuestCheck, so the compiler will not
            ' catch a call to the wrong method; only the operation name tells the service to store
            ' drafts instead of issuing checks.
            Return MyBase.Channel.SaveAsDraft(userInfo, guestChecks)
        End Function
        
        '''<summary>
        '''Adisyon mükellefleri tarafından Adisyon taslaklarının saklanmasını sağlayan metodtur.
        '''</summary>
        Public Function SaveAsDraftAsync(ByVal userInfo As P_POS.UyumsoftAdisyon.UserInformation, ByVal guestChecks() As P_POS.UyumsoftAdisyon.GuestCheckInfo) As System.Threading.Tasks.Task(Of P_POS.UyumsoftAdisyon.GuestCheckIdentityResponse) Implements P_POS.UyumsoftAdisyon.IBasicGuestCheckIntegration.SaveAsDraftAsync
            Return MyBase.Channel.SaveAsDraftAsync(userInfo, guestChecks)
        End Function
        
        '''<summary>
        '''Adisyon mükellefleri tarafından kayıtlı Adisyon taslaklarının kesilmesini sağlayan metodtur.
        '''</summary>
        Public Function SendDraft(ByVal userInfo As P_POS.UyumsoftAdisyon.UserInformation, ByVal documentIds() As String) As P_POS.UyumsoftAdisyon.FlagResponse Implements P_POS.UyumsoftAdisyon.IBasicGuestCheckIntegration.SendDraft
            ' Identifies drafts by their string ids rather than resending GuestCheckInfo objects,
            ' so, as the summaries describe, this call acts on drafts already stored through
            ' SaveAsDraft.
            Return MyBase.Channel.SendDraft(userInfo, documentIds)
        End Function
        
        '''<summary>
        '''Adisyon mükellefleri tarafından kayıtlı Adisyon taslaklarının kesilmesini sağlayan metodtur.
        '''</summary>
        Public Function SendDraftAsync(ByVal userInfo As P_POS.UyumsoftAdisyon.UserInformation, ByVal documentIds() As String) As System.Threading.Tasks.Task(Of P_POS.UyumsoftAdisyon.FlagResponse) Implements P_POS.UyumsoftAdisyon.IBasicGuestCheckIntegration.SendDraftAsync
            Return MyBase.Channel.SendDraftAsync(userInfo, documentIds)
        End Function
        
        '''<summary>
        '''Adisyon mükellefleri tarafından kayıtlı Adisyon taslaklarının iptal edilmesini sağlayan metodtur.
        '''</summary>
        Public Function CancelDraft(ByVal userInfo As P_POS.UyumsoftAdisyon.UserInformation, ByVal documentIds() As String) As P_POS.UyumsoftAdisyon.FlagResponse Implements P_POS.UyumsoftAdisyon.IBasicGuestCheckIntegration.CancelDraft
            ' Uses the same id-array shape as SendDraft; swapping the two methods compiles without
            ' warning, so check the operation name when editing callers.
            Return MyBase.Channel.CancelDraft(userInfo, documentIds)
        End Function
        
        '''<summary>
        '''Adisyon mükellefleri tarafından kayıtlı Adisyon taslaklarının iptal edilmesini sağlayan metodtur.
        '''</summary>
        Public Function CancelDraftAsync(ByVal userInfo As P_POS.UyumsoftAdisyon.UserInformation, ByVal documentIds() As String) As System.Threading.Tasks.Task(Of P_POS.UyumsoftAdisyon.FlagResponse) Implements P_POS.UyumsoftAdisyon.IBasicGuestCheckIntegration.CancelDraftAsync
            Return MyBase.Channel.CancelDraftAsync(userInfo, documentIds)
        End Function
        
        '''<summary>
        '''Adisyon mükellefleri tarafından Adisyon taslaklarının Html görüntülenmesini sağlayan metodtur.
        '''</summary>
        Public Function GetHtmlView(ByVal userInfo As P_POS.UyumsoftAdisyon.UserInformation, ByVal documentId As String) As P_POS.UyumsoftAdisyon.ResponseOfHtmlViewResult Implements P_POS.UyumsoftAdisyon.IBasicGuestCheckIntegration.GetHtmlView
            ' Works on a single documentId, unlike the array-taking operations, so viewing several
            ' documents costs one round trip each.
            Return MyBase.Channel.GetHtmlView(userInfo, documentId)
        End Function
        
        '''<summary>
        '''Adisyon mükellefleri tarafından Adisyon taslaklarının Html görüntülenmesini sağlayan metodtur.
        '''</summary>
        Public Function GetHtmlViewAsync(ByVal userInfo As P_POS.UyumsoftAdisyon.UserInformation, ByVal documentId As String) As System.Threading.Tasks.Task(Of P_POS.UyumsoftAdisyon.ResponseOfHtmlViewResult) Implements P_POS.UyumsoftAdisyon.IBasicGuestCheckIntegration.GetHtmlViewAsync
            Return MyBase.Channel.GetHtmlViewAsync(userInfo, documentId)
        End Function
        
        '''<summary>
        '''Adisyon mükellefleri tarafından Adisyon taslaklarının bilgilerini alan metodtur.
        '''</summary>
        Public Function GetGuestCheck(ByVal userInfo As P_POS.UyumsoftAdisyon.UserInformation, ByVal documentId As String) As P_POS.UyumsoftAdisyon.GuestCheckInfoResponse Implements P_POS.UyumsoftAdisyon.IBasicGuestCheckIntegration.GetGuestCheck
            ' Fetches one document by id; its result type differs from the GuestCheckDataResponse
            ' returned by GetPdfView and GetGuestCheckData.
            Return MyBase.Channel.GetGuestCheck(userInfo, documentId)
        End Function
        
        '''<summary>
        '''Adisyon mükellefleri tarafından Adisyon taslaklarının bilgilerini alan metodtur.
        '''</summary>
        Public Function GetGuestCheckAsync(ByVal userInfo As P_POS.UyumsoftAdisyon.UserInformation, ByVal documentId As String) As System.Threading.Tasks.Task(Of P_POS.UyumsoftAdisyon.GuestCheckInfoResponse) Implements P_POS.UyumsoftAdisyon.IBasicGuestCheckIntegration.GetGuestCheckAsync
            Return MyBase.Channel.GetGuestCheckAsync(userInfo, documentId)
        End Function
        
        '''<summary>
        '''Adisyon mükellefleri tarafından Adisyon taslaklarının Pdf görüntülenmesini sağlayan metodtur.
        '''</summary>
        Public Function GetPdfView(ByVal userInfo As P_POS.UyumsoftAdisyon.UserInformation, ByVal documentId As String) As P_POS.UyumsoftAdisyon.GuestCheckDataResponse Implements P_POS.UyumsoftAdisyon.IBasicGuestCheckIntegration.GetPdfView
            ' Returns the same GuestCheckDataResponse type as GetGuestCheckData, so code handling
            ' the result cannot tell from the type alone which operation filled it.
            Return MyBase.Channel.GetPdfView(userInfo, documentId)
        End Function
        
        '''<summary>
        '''Adisyon mükellefleri tarafından Adisyon taslaklarının Pdf görüntülenmesini sağlayan metodtur.
        '''</summary>
        Public Function GetPdfViewAsync(ByVal userInfo As P_POS.UyumsoftAdisyon.UserInformation, ByVal documentId As String) As System.Threading.Tasks.Task(Of P_POS.UyumsoftAdisyon.GuestCheckDataResponse) Implements P_POS.UyumsoftAdisyon.IBasicGuestCheckIntegration.GetPdfViewAsync
            Return MyBase.Channel.GetPdfViewAsync(userInfo, documentId)
        End Function
        
        '''<summary>
        '''Adisyon mükellefleri tarafından Adisyon verilerini elde etmelerini sağlayan metodtur.
        '''</summary>
        Public Function GetGuestCheckData(ByVal userInfo As P_POS.UyumsoftAdisyon.UserInformation, ByVal documentId As String) As P_POS.UyumsoftAdisyon.GuestCheckDataResponse Implements P_POS.UyumsoftAdisyon.IBasicGuestCheckIntegration.GetGuestCheckData
            ' Same single-id request shape as GetPdfView; only the operation name differs on the
            ' wire.
            Return MyBase.Channel.GetGuestCheckData(userInfo, documentId)
        End Function
        
        '''<summary>
        '''Adisyon mükellefleri tarafından Adisyon verilerini elde etmelerini sağlayan metodtur.
        '''</summary>
        Public Function GetGuestCheckDataAsync(ByVal userInfo As P_POS.UyumsoftAdisyon.UserInformation, ByVal documentId As String) As System.Threading.Tasks.Task(Of P_POS.UyumsoftAdisyon.GuestCheckDataResponse) Implements P_POS.UyumsoftAdisyon.IBasicGuestCheckIntegration.GetGuestCheckDataAsync
            Return MyBase.Channel.GetGuestCheckDataAsync(userInfo, documentId)
        End Function
        
        '''<summary>
        '''Adisyon mükellefleri tarafından Adisyonların iptal edilmesini sağlayan metodtur.
        '''</summary>
        Public Function CancelGuestCheck(ByVal userInfo As P_POS.UyumsoftAdisyon.UserInformation, ByVal cancellationContext As P_POS.UyumsoftAdisyon.GuestCheckCancellationContext) As P_POS.UyumsoftAdisyon.FlagResponse Implements P_POS.UyumsoftAdisyon.IBasicGuestCheckIntegration.CancelGuestCheck
            ' Unlike CancelDraft, which takes bare ids, this takes one
            ' GuestCheckCancellationContext, so every cancellation detail must be placed in that
            ' object before the call.
            Return MyBase.Channel.CancelGuestCheck(userInfo, cancellationContext)
        End Function
        
        '''<summary>
        '''Adisyon mükellefleri tarafından Adisyonların iptal edilmesini sağlayan metodtur.
        '''</summary>
        Public Function CancelGuestCheckAsync(ByVal userInfo As P_POS.UyumsoftAdisyon.UserInformation, ByVal cancellationContext As P_POS.UyumsoftAdisyon.GuestCheckCancellationContext) As System.Threading.Tasks.Task(Of P_POS.UyumsoftAdisyon.FlagResponse) Implements P_POS.UyumsoftAdisyon.IBasicGuestCheckIntegration.CancelGuestCheckAsync
            Return MyBase.Channel.CancelGuestCheckAsync(userInfo, cancellationContext)
        End Function
        
        '''<summary>
        '''Adisyon mükellefleri tarafından Adisyonların durumlarının elde edilmesini sağlayan metodtur.
        '''</summary>
        Public Function QueryGuestCheckStatus(ByVal userInfo As P_POS.UyumsoftAdisyon.UserInformation, ByVal documentIds() As String) As P_POS.UyumsoftAdisyon.ResponseOfListOfGuestCheckStatusInfo Implements P_POS.UyumsoftAdisyon.IBasicGuestCheckIntegration.QueryGuestCheckStatus
            ' Asks for the status of many documents in one call and receives a wrapped list; this
            ' proxy does nothing to align results with the ids sent, so any matching is left to
            ' the caller.
            Return MyBase.Channel.QueryGuestCheckStatus(userInfo, documentIds)
        End Function
        
        '''<summary>
        '''Adisyon mükellefleri tarafından Adisyonların durumlarının elde edilmesini sağlayan metodtur.
        '''</summary>
        Public Function QueryGuestCheckStatusAsync(ByVal userInfo As P_POS.UyumsoftAdisyon.UserInformation, ByVal documentIds() As String) As System.Threading.Tasks.Task(Of P_POS.UyumsoftAdisyon.ResponseOfListOfGuestCheckStatusInfo) Implements P_POS.UyumsoftAdisyon.IBasicGuestCheckIntegration.QueryGuestCheckStatusAsync
            Return MyBase.Channel.QueryGuestCheckStatusAsync(userInfo, documentIds)
        End Function
        
        '''<summary>
        '''Adisyon mükellefleri tarafından Adisyonların listesinin elde edilmesini sağlayan metodtur.
        '''</summary>
        Public Function QueryGuestCheckList(ByVal userInfo As P_POS.UyumsoftAdisyon.UserInformation, ByVal context As P_POS.UyumsoftAdisyon.PagedGuestCheckFilterContext) As P_POS.UyumsoftAdisyon.ResponseOfPagedResponseOfGuestCheck Implements P_POS.UyumsoftAdisyon.IBasicGuestCheckIntegration.QueryGuestCheckList
            ' Everything that narrows the list travels in the single context object; this proxy
            ' adds no filtering or paging of its own.
            Return MyBase.Channel.QueryGuestCheckList(userInfo, context)
        End Function
        
        '''<summary>
        '''Adisyon mükellefleri tarafından Adisyonların listesinin elde edilmesini sağlayan metodtur.
        '''</summary>
        Public Function QueryGuestCheckListAsync(ByVal userInfo As P_POS.UyumsoftAdisyon.UserInformation, ByVal context As P_POS.UyumsoftAdisyon.PagedGuestCheckFilterContext) As System.Threading.Tasks.Task(Of P_POS.UyumsoftAdisyon.ResponseOfPagedResponseOfGuestCheck) Implements P_POS.UyumsoftAdisyon.IBasicGuestCheckIntegration.QueryGuestCheckListAsync
            Return MyBase.Channel.QueryGuestCheckListAsync(userInfo, context)
        End Function
        
        '''<summary>
        '''Adisyon mükellefleri tarafından Adisyonların günlüklerinin elde edilmesini sağlayan metodtur.
        '''</summary>
        Public Function QueryGuestCheckStatusWithLogs(ByVal userInfo As P_POS.UyumsoftAdisyon.UserInformation, ByVal documentIds() As String) As P_POS.UyumsoftAdisyon.ResponseOfListOfGuestCheckStatusWithLogInfo Implements P_POS.UyumsoftAdisyon.IBasicGuestCheckIntegration.QueryGuestCheckStatusWithLogs
            ' Takes the same id array as QueryGuestCheckStatus but returns a different list type,
            ' so switching between the two also means changing how the caller reads the result.
            Return MyBase.Channel.QueryGuestCheckStatusWithLogs(userInfo, documentIds)
        End Function
        
        '''<summary>
        '''Adisyon mükellefleri tarafından Adisyonların günlüklerinin elde edilmesini sağlayan metodtur.
        '''</summary>
        Public Function QueryGuestCheckStatusWithLogsAsync(ByVal userInfo As P_POS.UyumsoftAdisyon.UserInformation, ByVal documentIds() As String) As System.Threading.Tasks.Task(Of P_POS.UyumsoftAdisyon.ResponseOfListOfGuestCheckStatusWithLogInfo) Implements P_POS.UyumsoftAdisyon.IBasicGuestCheckIntegration.QueryGuestCheckStatusWithLogsAsync
            ' The Task completes with the status-and-log list, or fails with the exception the
            ' blocking form would have thrown.
            Return MyBase.Channel.QueryGuestCheckStatusWithLogsAsync(userInfo, documentIds)
        End Function
    End Class
End Namespace
