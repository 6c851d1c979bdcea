' Completes the KolayEfatura service reference: the contract, message and data types that its client
' and data classes use, in the form the service-reference generator writes them.
Option Strict Off
Option Explicit On

Namespace KolayEfatura

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/")>
    Partial Public Class CreditAction
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Raised only through RaisePropertyChanged below; CreditAction is the element type of the
        ''' array that getCreditActionsforCustomerResponse carries back, so every deserialized
        ''' action can report changes to bound views.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Protected, so only this class and classes derived from it can raise the event; the name
        ''' is passed through unchecked, and by the INotifyPropertyChanged convention Nothing or an
        ''' empty string means that all properties changed.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' VB RaiseEvent does nothing when no handler is attached, so raising before any view
            ' subscribes does not throw; a new PropertyChangedEventArgs is built on every call.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/")>
    Partial Public Class CreditInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' CreditInfo is the single return value of both getCustomerCreditCountResponse and
        ''' getCustomerCreditSpaceResponse, so a change to this type changes what both credit
        ''' operations give back.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Same raising pattern as CreditAction: only this class or a derived class calls it, with
        ''' the name of the property that changed.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Holds no handler list of its own; the compiler-backed event field is empty until a
            ' handler subscribes, and RaiseEvent skips the call in that case.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://invoiceservice.entegrator.com/")>  _
    Partial Public Class DocumentQueryResponse
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://invoiceservice.entegrator.com/")>  _
    Partial Public Class EntResponse
        Inherits Object
        ''' <summary>
        ''' Order makes XmlSerializer write and expect code, cause, documentID and documentUUID in
        ''' that sequence; once one member carries Order, every serialized member of the type must
        ''' carry it, or XmlSerializer throws when it builds the type. Form Unqualified writes the
        ''' element name without a namespace.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property code() As String
        ''' <summary>
        ''' Second element. A property left as Nothing is omitted from the XML rather than written
        ''' as an empty element, so a reply with no cause leaves this as Nothing and not as an empty
        ''' string.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property cause() As String
        ''' <summary>
        ''' Third element; EntResponse is used both singly (cancel, control, flag, upload and
        ''' sendAppResponse replies) and as an array (send, update, saveToTaslak and
        ''' sendApplicationResponse replies).
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
        Public Property documentID() As String
        ''' <summary>
        ''' Last element, Order 3; adding a member means giving it the next Order value, here 4, to
        ''' keep the sequence whole.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>  _
        Public Property documentUUID() As String
    End Class

    ''' <summary>
    ''' ConfigurationName is the name an endpoint's contract setting must match in configuration.
    ''' Each operation is declared twice, once blocking and once returning a Task, with identical
    ''' Action and ReplyAction, so WCF treats each pair as one operation and a caller may use either
    ''' form.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute([Namespace]:="http://invoiceservice.entegrator.com/", ConfigurationName:="KolayEfatura.InvoiceWS")>  _
    Public Interface InvoiceWS
        ''' <summary>
        ''' The Action value is sent as the SOAP action header and is what the service dispatches
        ''' on, so it must match the service exactly. XmlSerializerFormat routes the body through
        ''' XmlSerializer, and SupportFaults lets fault details be read with it too. Sends an
        ''' InputDocument array and gets back an EntResponse array.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://invoiceservice.entegrator.com/InvoiceWS/sendInvoiceRequest", ReplyAction:="http://invoiceservice.entegrator.com/InvoiceWS/sendInvoiceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function sendInvoice(ByVal request As sendInvoiceRequest) As sendInvoiceResponse

        ''' <summary>
        ''' Task form of sendInvoice: the returned task completes when the reply arrives, and a SOAP
        ''' fault or transport error surfaces as the task's exception instead of being thrown at the
        ''' call.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://invoiceservice.entegrator.com/InvoiceWS/sendInvoiceRequest", ReplyAction:="http://invoiceservice.entegrator.com/InvoiceWS/sendInvoiceResponse")>  _
        Function sendInvoiceAsync(ByVal request As sendInvoiceRequest) As System.Threading.Tasks.Task(Of sendInvoiceResponse)

        ''' <summary>
        ''' Same request and response shape as sendInvoice (an InputDocument array in, an
        ''' EntResponse array out); only the wrapper names and the action header differ.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://invoiceservice.entegrator.com/InvoiceWS/sendInvoiceWithoutDocumentIdRequest", ReplyAction:="http://invoiceservice.entegrator.com/InvoiceWS/sendInvoiceWithoutDocumentIdResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function sendInvoiceWithoutDocumentId(ByVal request As sendInvoiceWithoutDocumentIdRequest) As sendInvoiceWithoutDocumentIdResponse

        ''' <summary>
        ''' Task form of sendInvoiceWithoutDocumentId, sharing its action so both map to one
        ''' operation.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://invoiceservice.entegrator.com/InvoiceWS/sendInvoiceWithoutDocumentIdRequest", ReplyAction:="http://invoiceservice.entegrator.com/InvoiceWS/sendInvoiceWithoutDocumentIdResponse")>  _
        Function sendInvoiceWithoutDocumentIdAsync(ByVal request As sendInvoiceWithoutDocumentIdRequest) As System.Threading.Tasks.Task(Of sendInvoiceWithoutDocumentIdResponse)

        ''' <summary>
        ''' Takes the same InputDocument array as sendInvoice under the updateInvoice wrapper and
        ''' returns an EntResponse array.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://invoiceservice.entegrator.com/InvoiceWS/updateInvoiceRequest", ReplyAction:="http://invoiceservice.entegrator.com/InvoiceWS/updateInvoiceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function updateInvoice(ByVal request As updateInvoiceRequest) As updateInvoiceResponse

        ''' <summary>
        ''' Task form of updateInvoice; the caller awaits the EntResponse array instead of blocking
        ''' the thread.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://invoiceservice.entegrator.com/InvoiceWS/updateInvoiceRequest", ReplyAction:="http://invoiceservice.entegrator.com/InvoiceWS/updateInvoiceResponse")>  _
        Function updateInvoiceAsync(ByVal request As updateInvoiceRequest) As System.Threading.Tasks.Task(Of updateInvoiceResponse)

        ''' <summary>
        ''' Sends an InputDocument array and receives an EntResponse array; unlike sendAppResponse
        ''' it carries whole documents, not a UUID with a code and explanation.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://invoiceservice.entegrator.com/InvoiceWS/sendApplicationResponseRequest", ReplyAction:="http://invoiceservice.entegrator.com/InvoiceWS/sendApplicationResponseResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function sendApplicationResponse(ByVal request As sendApplicationResponseRequest) As sendApplicationResponseResponse

        ''' <summary>
        ''' Task form of sendApplicationResponse with the same action header.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://invoiceservice.entegrator.com/InvoiceWS/sendApplicationResponseRequest", ReplyAction:="http://invoiceservice.entegrator.com/InvoiceWS/sendApplicationResponseResponse")>  _
        Function sendApplicationResponseAsync(ByVal request As sendApplicationResponseRequest) As System.Threading.Tasks.Task(Of sendApplicationResponseResponse)

        ''' <summary>
        ''' The invoice XML travels as a single string element, so its markup is escaped as text in
        ''' the SOAP body (for example "&lt;Invoice&gt;" is sent as "&amp;lt;Invoice&amp;gt;")
        ''' rather than nested as XML nodes. The reply is one EntResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://invoiceservice.entegrator.com/InvoiceWS/controlInvoiceXMLRequest", ReplyAction:="http://invoiceservice.entegrator.com/InvoiceWS/controlInvoiceXMLResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function controlInvoiceXML(ByVal request As controlInvoiceXMLRequest) As controlInvoiceXMLResponse

        ''' <summary>
        ''' Task form of controlInvoiceXML; awaiting it yields the same single EntResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://invoiceservice.entegrator.com/InvoiceWS/controlInvoiceXMLRequest", ReplyAction:="http://invoiceservice.entegrator.com/InvoiceWS/controlInvoiceXMLResponse")>  _
        Function controlInvoiceXMLAsync(ByVal request As controlInvoiceXMLRequest) As System.Threading.Tasks.Task(Of controlInvoiceXMLResponse)

        ''' <summary>
        ''' Same InputDocument array in and EntResponse array out as sendInvoice, under the
        ''' saveToTaslak wrapper and action.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://invoiceservice.entegrator.com/InvoiceWS/saveToTaslakRequest", ReplyAction:="http://invoiceservice.entegrator.com/InvoiceWS/saveToTaslakResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function saveToTaslak(ByVal request As saveToTaslakRequest) As saveToTaslakResponse

        ''' <summary>
        ''' Task form of saveToTaslak sharing its action header.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://invoiceservice.entegrator.com/InvoiceWS/saveToTaslakRequest", ReplyAction:="http://invoiceservice.entegrator.com/InvoiceWS/saveToTaslakResponse")>  _
        Function saveToTaslakAsync(ByVal request As saveToTaslakRequest) As System.Threading.Tasks.Task(Of saveToTaslakResponse)

        ''' <summary>
        ''' Like controlInvoiceXML, but the string field is appResponseXML; the XML is escaped as
        ''' text in the body and one EntResponse comes back.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://invoiceservice.entegrator.com/InvoiceWS/controlApplicationResponseXMLRequest", ReplyAction:="http://invoiceservice.entegrator.com/InvoiceWS/controlApplicationResponseXMLResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function controlApplicationResponseXML(ByVal request As controlApplicationResponseXMLRequest) As controlApplicationResponseXMLResponse

        ''' <summary>
        ''' Task form of controlApplicationResponseXML.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://invoiceservice.entegrator.com/InvoiceWS/controlApplicationResponseXMLRequest", ReplyAction:="http://invoiceservice.entegrator.com/InvoiceWS/controlApplicationResponseXMLResponse")>  _
        Function controlApplicationResponseXMLAsync(ByVal request As controlApplicationResponseXMLRequest) As System.Threading.Tasks.Task(Of controlApplicationResponseXMLResponse)

        ''' <summary>
        ''' The request type has no members, so the SOAP body is just an empty getCustomerGBList
        ''' wrapper element; the reply carries one UserQueryResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://invoiceservice.entegrator.com/InvoiceWS/getCustomerGBListRequest", ReplyAction:="http://invoiceservice.entegrator.com/InvoiceWS/getCustomerGBListResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function getCustomerGBList(ByVal request As getCustomerGBListRequest) As getCustomerGBListResponse

        ''' <summary>
        ''' Task form of getCustomerGBList; the request object still has to be created even though
        ''' it carries no data.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://invoiceservice.entegrator.com/InvoiceWS/getCustomerGBListRequest", ReplyAction:="http://invoiceservice.entegrator.com/InvoiceWS/getCustomerGBListResponse")>  _
        Function getCustomerGBListAsync(ByVal request As getCustomerGBListRequest) As System.Threading.Tasks.Task(Of getCustomerGBListResponse)

        ''' <summary>
        ''' Mirrors getCustomerGBList: an empty request wrapper, and one UserQueryResponse in reply.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://invoiceservice.entegrator.com/InvoiceWS/getCustomerPKListRequest", ReplyAction:="http://invoiceservice.entegrator.com/InvoiceWS/getCustomerPKListResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function getCustomerPKList(ByVal request As getCustomerPKListRequest) As getCustomerPKListResponse

        ''' <summary>
        ''' Task form of getCustomerPKList.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://invoiceservice.entegrator.com/InvoiceWS/getCustomerPKListRequest", ReplyAction:="http://invoiceservice.entegrator.com/InvoiceWS/getCustomerPKListResponse")>  _
        Function getCustomerPKListAsync(ByVal request As getCustomerPKListRequest) As System.Threading.Tasks.Task(Of getCustomerPKListResponse)

        ''' <summary>
        ''' Sends only the invoice UUID string and gets a single EntResponse; a UUID left as Nothing
        ''' is omitted from the body, not sent empty.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://invoiceservice.entegrator.com/InvoiceWS/cancelInvoiceRequest", ReplyAction:="http://invoiceservice.entegrator.com/InvoiceWS/cancelInvoiceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function cancelInvoice(ByVal request As cancelInvoiceRequest) As cancelInvoiceResponse

        ''' <summary>
        ''' Task form of cancelInvoice; a fault from the service faults the task.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://invoiceservice.entegrator.com/InvoiceWS/cancelInvoiceRequest", ReplyAction:="http://invoiceservice.entegrator.com/InvoiceWS/cancelInvoiceResponse")>  _
        Function cancelInvoiceAsync(ByVal request As cancelInvoiceRequest) As System.Threading.Tasks.Task(Of cancelInvoiceResponse)

        ''' <summary>
        ''' Sends one vkn_tckn string and gets one CreditInfo, the same reply type as
        ''' getCustomerCreditSpace.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://invoiceservice.entegrator.com/InvoiceWS/getCustomerCreditCountRequest", ReplyAction:="http://invoiceservice.entegrator.com/InvoiceWS/getCustomerCreditCountResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function getCustomerCreditCount(ByVal request As getCustomerCreditCountRequest) As getCustomerCreditCountResponse

        ''' <summary>
        ''' Task form of getCustomerCreditCount.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://invoiceservice.entegrator.com/InvoiceWS/getCustomerCreditCountRequest", ReplyAction:="http://invoiceservice.entegrator.com/InvoiceWS/getCustomerCreditCountResponse")>  _
        Function getCustomerCreditCountAsync(ByVal request As getCustomerCreditCountRequest) As System.Threading.Tasks.Task(Of getCustomerCreditCountResponse)

        ''' <summary>
        ''' Same shape as getCustomerCreditCount (vkn_tckn in, CreditInfo out) under its own wrapper
        ''' and action, so the two can be told apart only by which method is called.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://invoiceservice.entegrator.com/InvoiceWS/getCustomerCreditSpaceRequest", ReplyAction:="http://invoiceservice.entegrator.com/InvoiceWS/getCustomerCreditSpaceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function getCustomerCreditSpace(ByVal request As getCustomerCreditSpaceRequest) As getCustomerCreditSpaceResponse

        ''' <summary>
        ''' Task form of getCustomerCreditSpace.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://invoiceservice.entegrator.com/InvoiceWS/getCustomerCreditSpaceRequest", ReplyAction:="http://invoiceservice.entegrator.com/InvoiceWS/getCustomerCreditSpaceResponse")>  _
        Function getCustomerCreditSpaceAsync(ByVal request As getCustomerCreditSpaceRequest) As System.Threading.Tasks.Task(Of getCustomerCreditSpaceResponse)

        ''' <summary>
        ''' The only operation here whose request has four scalar strings, invoiceListXML,
        ''' sourceUrn, documentPrefix and xsltPath, written in that order; one EntResponse comes
        ''' back.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://invoiceservice.entegrator.com/InvoiceWS/uploadInvoiceListRequest", ReplyAction:="http://invoiceservice.entegrator.com/InvoiceWS/uploadInvoiceListResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function uploadInvoiceList(ByVal request As uploadInvoiceListRequest) As uploadInvoiceListResponse

        ''' <summary>
        ''' Task form of uploadInvoiceList.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://invoiceservice.entegrator.com/InvoiceWS/uploadInvoiceListRequest", ReplyAction:="http://invoiceservice.entegrator.com/InvoiceWS/uploadInvoiceListResponse")>  _
        Function uploadInvoiceListAsync(ByVal request As uploadInvoiceListRequest) As System.Threading.Tasks.Task(Of uploadInvoiceListResponse)

        ''' <summary>
        ''' Sends one flagSetter object as the body and gets one EntResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://invoiceservice.entegrator.com/InvoiceWS/setDocumentFlagRequest", ReplyAction:="http://invoiceservice.entegrator.com/InvoiceWS/setDocumentFlagResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function setDocumentFlag(ByVal request As setDocumentFlagRequest) As setDocumentFlagResponse

        ''' <summary>
        ''' Task form of setDocumentFlag.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://invoiceservice.entegrator.com/InvoiceWS/setDocumentFlagRequest", ReplyAction:="http://invoiceservice.entegrator.com/InvoiceWS/setDocumentFlagResponse")>  _
        Function setDocumentFlagAsync(ByVal request As setDocumentFlagRequest) As System.Threading.Tasks.Task(Of setDocumentFlagResponse)

        ''' <summary>
        ''' Sends a vkn_tckn string and gets an array of CreditAction, written as repeated return
        ''' elements.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://invoiceservice.entegrator.com/InvoiceWS/getCreditActionsforCustomerRequest", ReplyAction:="http://invoiceservice.entegrator.com/InvoiceWS/getCreditActionsforCustomerResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function getCreditActionsforCustomer(ByVal request As getCreditActionsforCustomerRequest) As getCreditActionsforCustomerResponse

        ''' <summary>
        ''' Task form of getCreditActionsforCustomer.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://invoiceservice.entegrator.com/InvoiceWS/getCreditActionsforCustomerRequest", ReplyAction:="http://invoiceservice.entegrator.com/InvoiceWS/getCreditActionsforCustomerResponse")>  _
        Function getCreditActionsforCustomerAsync(ByVal request As getCreditActionsforCustomerRequest) As System.Threading.Tasks.Task(Of getCreditActionsforCustomerResponse)

        ''' <summary>
        ''' The request is an empty wrapper; the reply is one DocumentQueryResponse, which shares
        ''' its XML type namespace with EntResponse rather than with CreditInfo and the other
        ''' change-notifying types.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://invoiceservice.entegrator.com/InvoiceWS/getPrefixListRequest", ReplyAction:="http://invoiceservice.entegrator.com/InvoiceWS/getPrefixListResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function getPrefixList(ByVal request As getPrefixListRequest) As getPrefixListResponse

        ''' <summary>
        ''' Task form of getPrefixList.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://invoiceservice.entegrator.com/InvoiceWS/getPrefixListRequest", ReplyAction:="http://invoiceservice.entegrator.com/InvoiceWS/getPrefixListResponse")>  _
        Function getPrefixListAsync(ByVal request As getPrefixListRequest) As System.Threading.Tasks.Task(Of getPrefixListResponse)

        ''' <summary>
        ''' Sends a list of vknTckn strings and receives a UserAddresInfo array; both lists are
        ''' written as repeated sibling elements with no enclosing list element.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://invoiceservice.entegrator.com/InvoiceWS/getUserAliasesRequest", ReplyAction:="http://invoiceservice.entegrator.com/InvoiceWS/getUserAliasesResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function getUserAliases(ByVal request As getUserAliasesRequest) As getUserAliasesResponse

        ''' <summary>
        ''' Task form of getUserAliases.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://invoiceservice.entegrator.com/InvoiceWS/getUserAliasesRequest", ReplyAction:="http://invoiceservice.entegrator.com/InvoiceWS/getUserAliasesResponse")>  _
        Function getUserAliasesAsync(ByVal request As getUserAliasesRequest) As System.Threading.Tasks.Task(Of getUserAliasesResponse)

        ''' <summary>
        ''' Sends an invoice UUID, a response code and an explanation as three ordered strings and
        ''' gets one EntResponse; compare sendApplicationResponse, which takes InputDocument objects
        ''' and returns an array.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://invoiceservice.entegrator.com/InvoiceWS/sendAppResponseRequest", ReplyAction:="http://invoiceservice.entegrator.com/InvoiceWS/sendAppResponseResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function sendAppResponse(ByVal request As sendAppResponseRequest) As sendAppResponseResponse

        ''' <summary>
        ''' Task form of sendAppResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://invoiceservice.entegrator.com/InvoiceWS/sendAppResponseRequest", ReplyAction:="http://invoiceservice.entegrator.com/InvoiceWS/sendAppResponseResponse")>  _
        Function sendAppResponseAsync(ByVal request As sendAppResponseRequest) As System.Threading.Tasks.Task(Of sendAppResponseResponse)

    End Interface

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/")>
    Partial Public Class ResponseUser
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' ResponseUser follows the same change-notification shape as the other types in its XML
        ''' namespace: a public event raised only through the protected helper below.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Callers pass the name of the property that changed; the helper adds no check or
        ''' deduplication, so raising twice in a row notifies twice.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Does nothing when no handler is attached, because RaiseEvent tests for subscribers
            ' first.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/")>
    Partial Public Class UserQueryResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' UserQueryResponse is what both getCustomerGBList and getCustomerPKList return, so
        ''' data-bound views of either list subscribe to this event.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Protected helper that every raise of PropertyChanged on this type goes through.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Builds fresh event args each time and calls the handlers synchronously on the
            ' calling thread.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="cancelInvoice", WrapperNamespace:="http://invoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class cancelInvoiceRequest
        ''' <summary>
        ''' IsWrapped puts this member inside a cancelInvoice element in the wrapper namespace;
        ''' Order 0 is its place among the body members, and with a single member that is the only
        ''' slot.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://invoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public invoiceUUID As String
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="cancelInvoiceResponse", WrapperNamespace:="http://invoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class cancelInvoiceResponse
        ''' <summary>
        ''' Bracketed because Return is a VB keyword; the serialized element name stays return. The
        ''' single EntResponse is the whole result of the cancel call.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://invoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As EntResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="controlApplicationResponseXML", WrapperNamespace:="http://invoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class controlApplicationResponseXMLRequest
        ''' <summary>
        ''' Carries the application-response XML as one string, so the serializer escapes its markup
        ''' rather than embedding it as nodes.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://invoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public appResponseXML As String
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="controlApplicationResponseXMLResponse", WrapperNamespace:="http://invoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class controlApplicationResponseXMLResponse
        ''' <summary>
        ''' One EntResponse is the result; its code and cause hold what the service reported for the
        ''' checked XML.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://invoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As EntResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="controlInvoiceXML", WrapperNamespace:="http://invoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class controlInvoiceXMLRequest
        ''' <summary>
        ''' The invoice XML as a single escaped string element in the controlInvoiceXML wrapper.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://invoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public invoiceXML As String
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="controlInvoiceXMLResponse", WrapperNamespace:="http://invoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class controlInvoiceXMLResponse
        ''' <summary>
        ''' Single EntResponse result of controlInvoiceXML, read from the return element of the
        ''' response wrapper.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://invoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As EntResponse
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/")>
    Partial Public Class flagSetter
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' flagSetter is the whole body of setDocumentFlagRequest; the event lets views observe
        ''' changes to it before or after it is sent.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Raises PropertyChanged for the named property; reachable only from this class or derived
        ''' classes.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' No handler means no call, because RaiseEvent skips an empty event.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="getCreditActionsforCustomer", WrapperNamespace:="http://invoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class getCreditActionsforCustomerRequest
        ''' <summary>
        ''' The one string sent to getCreditActionsforCustomer; the same field name appears in both
        ''' credit requests.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://invoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public vkn_tckn As String
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="getCreditActionsforCustomerResponse", WrapperNamespace:="http://invoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class getCreditActionsforCustomerResponse
        ''' <summary>
        ''' With XmlElement on an array, each CreditAction is written as its own return element
        ''' directly under the wrapper, with no list element around them; sending an empty array or
        ''' Nothing writes no return elements.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://invoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As CreditAction()
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="getCustomerCreditCount", WrapperNamespace:="http://invoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class getCustomerCreditCountRequest
        ''' <summary>
        ''' Sole body member of the credit-count request, at Order 0.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://invoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public vkn_tckn As String
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="getCustomerCreditCountResponse", WrapperNamespace:="http://invoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class getCustomerCreditCountResponse
        ''' <summary>
        ''' One CreditInfo, deserialized from a single return element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://invoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As CreditInfo
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="getCustomerCreditSpace", WrapperNamespace:="http://invoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class getCustomerCreditSpaceRequest
        ''' <summary>
        ''' Same vkn_tckn field as the credit-count request; only the wrapper name differs.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://invoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public vkn_tckn As String
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="getCustomerCreditSpaceResponse", WrapperNamespace:="http://invoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class getCustomerCreditSpaceResponse
        ''' <summary>
        ''' Same CreditInfo type as the credit-count reply, so code reading either can share
        ''' handling.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://invoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As CreditInfo
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="getCustomerGBList", WrapperNamespace:="http://invoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class getCustomerGBListRequest
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="getCustomerGBListResponse", WrapperNamespace:="http://invoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class getCustomerGBListResponse
        ''' <summary>
        ''' One UserQueryResponse, returned for the GB list request, which carries no members of its
        ''' own.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://invoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As UserQueryResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="getCustomerPKList", WrapperNamespace:="http://invoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class getCustomerPKListRequest
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="getCustomerPKListResponse", WrapperNamespace:="http://invoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class getCustomerPKListResponse
        ''' <summary>
        ''' Same UserQueryResponse type as the GB list reply, read from the PK list response
        ''' wrapper.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://invoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As UserQueryResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="getPrefixList", WrapperNamespace:="http://invoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class getPrefixListRequest
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="getPrefixListResponse", WrapperNamespace:="http://invoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class getPrefixListResponse
        ''' <summary>
        ''' One DocumentQueryResponse object read from the return element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://invoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As DocumentQueryResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="getUserAliases", WrapperNamespace:="http://invoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class getUserAliasesRequest
        ''' <summary>
        ''' Each string is written as a separate vknTcknList element in array order; for example,
        ''' two numbers produce two sibling vknTcknList elements, and an empty array sends none.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://invoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute("vknTcknList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public vknTcknList As String()
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="getUserAliasesResponse", WrapperNamespace:="http://invoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class getUserAliasesResponse
        ''' <summary>
        ''' Repeated return elements are collected into this array in the order they appear in the
        ''' reply.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://invoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As UserAddresInfo()
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="saveToTaslak", WrapperNamespace:="http://invoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class saveToTaslakRequest
        ''' <summary>
        ''' Each InputDocument becomes one inputDocumentList element under the saveToTaslak wrapper,
        ''' in array order.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://invoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute("inputDocumentList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public inputDocumentList As InputDocument()
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="saveToTaslakResponse", WrapperNamespace:="http://invoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class saveToTaslakResponse
        ''' <summary>
        ''' EntResponse results, written as repeated return elements.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://invoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As EntResponse()
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="sendAppResponse", WrapperNamespace:="http://invoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class sendAppResponseRequest
        ''' <summary>
        ''' First of three ordered body members; Order 0 to 2 fix the element sequence as
        ''' invoiceUUID, responseCode, responseExplanation.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://invoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public invoiceUUID As String
        ''' <summary>
        ''' Second element; left as Nothing, it is omitted from the body.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://invoiceservice.entegrator.com/", Order:=1), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public responseCode As String
        ''' <summary>
        ''' Third and last element of the sendAppResponse wrapper.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://invoiceservice.entegrator.com/", Order:=2), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public responseExplanation As String
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="sendAppResponseResponse", WrapperNamespace:="http://invoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class sendAppResponseResponse
        ''' <summary>
        ''' A single EntResponse, unlike sendApplicationResponse, which returns an array.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://invoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As EntResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="sendApplicationResponse", WrapperNamespace:="http://invoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class sendApplicationResponseRequest
        ''' <summary>
        ''' Same inputDocumentList shape as the send, update and saveToTaslak requests, under the
        ''' sendApplicationResponse wrapper.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://invoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute("inputDocumentList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public inputDocumentList As InputDocument()
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="sendApplicationResponseResponse", WrapperNamespace:="http://invoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class sendApplicationResponseResponse
        ''' <summary>
        ''' Array result, written as repeated return elements.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://invoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As EntResponse()
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="sendInvoice", WrapperNamespace:="http://invoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class sendInvoiceRequest
        ''' <summary>
        ''' InputDocument objects for sendInvoice, each written as its own inputDocumentList
        ''' element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://invoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute("inputDocumentList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public inputDocumentList As InputDocument()
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="sendInvoiceResponse", WrapperNamespace:="http://invoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class sendInvoiceResponse
        ''' <summary>
        ''' EntResponse array for sendInvoice, gathered from repeated return elements.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://invoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As EntResponse()
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="sendInvoiceWithoutDocumentId", WrapperNamespace:="http://invoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class sendInvoiceWithoutDocumentIdRequest
        ''' <summary>
        ''' Identical member to sendInvoiceRequest's; the wrapper name sendInvoiceWithoutDocumentId
        ''' is what distinguishes the two messages.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://invoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute("inputDocumentList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public inputDocumentList As InputDocument()
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="sendInvoiceWithoutDocumentIdResponse", WrapperNamespace:="http://invoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class sendInvoiceWithoutDocumentIdResponse
        ''' <summary>
        ''' EntResponse array for sendInvoiceWithoutDocumentId.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://invoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As EntResponse()
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="setDocumentFlag", WrapperNamespace:="http://invoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class setDocumentFlagRequest
        ''' <summary>
        ''' The field shares its name with its type, which VB allows; the element is written as
        ''' flagSetter and holds the object's serialized members.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://invoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public flagSetter As flagSetter
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="setDocumentFlagResponse", WrapperNamespace:="http://invoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class setDocumentFlagResponse
        ''' <summary>
        ''' Single EntResponse reporting the outcome of the flag change.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://invoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As EntResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="updateInvoice", WrapperNamespace:="http://invoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class updateInvoiceRequest
        ''' <summary>
        ''' InputDocument array for updateInvoice, written as repeated inputDocumentList elements.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://invoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute("inputDocumentList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public inputDocumentList As InputDocument()
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="updateInvoiceResponse", WrapperNamespace:="http://invoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class updateInvoiceResponse
        ''' <summary>
        ''' EntResponse array for updateInvoice.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://invoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As EntResponse()
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="uploadInvoiceList", WrapperNamespace:="http://invoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class uploadInvoiceListRequest
        ''' <summary>
        ''' First of four string members written in Order 0 to 3; the invoice list XML is sent as
        ''' escaped text inside this element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://invoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public invoiceListXML As String
        ''' <summary>
        ''' Second element; Nothing omits it from the body.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://invoiceservice.entegrator.com/", Order:=1), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public sourceUrn As String
        ''' <summary>
        ''' Third element, sent as a plain string.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://invoiceservice.entegrator.com/", Order:=2), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public documentPrefix As String
        ''' <summary>
        ''' Fourth and last element; any member added to this message would need Order 4 to keep the
        ''' sequence whole.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://invoiceservice.entegrator.com/", Order:=3), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public xsltPath As String
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="uploadInvoiceListResponse", WrapperNamespace:="http://invoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class uploadInvoiceListResponse
        ''' <summary>
        ''' A single EntResponse, even though the request carries a whole list in one XML string.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://invoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As EntResponse
    End Class

End Namespace
