' Completes the KolayQuery service reference: the contract, message and data types that its client
' and data classes use, in the form the service-reference generator writes them.
Option Strict Off
Option Explicit On

Namespace KolayQuery

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/")>  _
    Partial Public Class DocumentQueryResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetLastInvoiceIdAndDate", WrapperNamespace:="http://queryinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class GetLastInvoiceIdAndDateRequest
        ''' <summary>
        ''' Order 0 puts source_id first inside the GetLastInvoiceIdAndDate wrapper element. Form
        ''' Unqualified writes the element with no namespace prefix, so its name on the wire is
        ''' exactly the field name.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public source_id As String
        ''' <summary>
        ''' Because the array carries an XmlElement name, each prefix becomes its own
        ''' documentIdPrefix element directly inside the wrapper, with no enclosing list element.
        ''' For example, two prefixes give two sibling elements after source_id, and a null or empty
        ''' array gives none.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=1), System.Xml.Serialization.XmlElementAttribute("documentIdPrefix", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public documentIdPrefix As String()
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetLastInvoiceIdAndDateResponse", WrapperNamespace:="http://queryinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class GetLastInvoiceIdAndDateResponse
        ''' <summary>
        ''' The brackets are needed because Return is a Visual Basic keyword. The serializer still
        ''' matches the body element named return, and the whole reply is read into one
        ''' DocumentQueryResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As DocumentQueryResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetUserGBList", WrapperNamespace:="http://queryinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class GetUserGBListRequest
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetUserGBListResponse", WrapperNamespace:="http://queryinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class GetUserGBListResponse
        ''' <summary>
        ''' The GetUserGBList request declares no body members, so its wrapper element is sent
        ''' empty. This return element is the only reply data, and it is read into UserListDocument
        ''' instead of the DocumentQueryResponse that most other replies here use.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As UserListDocument
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetUserPKListInfo", WrapperNamespace:="http://queryinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class GetUserPKListInfoRequest
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetUserPKListInfoResponse", WrapperNamespace:="http://queryinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class GetUserPKListInfoResponse
        ''' <summary>
        ''' This is the reply to an empty GetUserPKListInfo wrapper. The return element is read into
        ''' UserListInfo, which shares the XML type namespace of UserListDocument and
        ''' DocumentQueryResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As UserListInfo
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetUserPKList", WrapperNamespace:="http://queryinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class GetUserPKListRequest
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="QueryAppResponseOfInboxDocument", WrapperNamespace:="http://queryinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class QueryAppResponseOfInboxDocumentRequest
        ''' <summary>
        ''' document_UUID is sent as text exactly as given. Nothing in this class checks that it is
        ''' well formed, so any formatting must happen before the request is built.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public document_UUID As String
        ''' <summary>
        ''' withXML is typed String, not Boolean, so whatever text the caller sets goes on the wire
        ''' unchanged and the service decides how to read it. Order 1 keeps it after document_UUID.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=1), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public withXML As String
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="QueryAppResponseOfInboxDocumentResponse", WrapperNamespace:="http://queryinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class QueryAppResponseOfInboxDocumentResponse
        ''' <summary>
        ''' The inbox and outbox application-response queries both return DocumentQueryResponse.
        ''' Code that reads results can therefore handle either reply through one path.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As DocumentQueryResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="QueryAppResponseOfOutboxDocument", WrapperNamespace:="http://queryinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class QueryAppResponseOfOutboxDocumentRequest
        ''' <summary>
        ''' The two members and their orders match the inbox variant exactly. Only the wrapper name
        ''' QueryAppResponseOfOutboxDocument differs, and that element name is what selects the
        ''' outbox operation.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public document_UUID As String
        ''' <summary>
        ''' withXML stays at Order 1, as in the inbox request. The body members are written in Order
        ''' sequence, so a change here reorders the outgoing elements.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=1), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public withXML As String
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="QueryAppResponseOfOutboxDocumentResponse", WrapperNamespace:="http://queryinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class QueryAppResponseOfOutboxDocumentResponse
        ''' <summary>
        ''' This return element is read into DocumentQueryResponse, the same type as the inbox
        ''' counterpart's reply.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As DocumentQueryResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="QueryEnvelope", WrapperNamespace:="http://queryinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class QueryEnvelopeRequest
        ''' <summary>
        ''' envelopeUUID is the only body member of QueryEnvelope, so the envelope is looked up by
        ''' this one string. When the field is null, XmlSerializer leaves the element out instead of
        ''' sending it empty.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public envelopeUUID As String
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="QueryEnvelopeResponse", WrapperNamespace:="http://queryinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class QueryEnvelopeResponse
        ''' <summary>
        ''' Envelope replies reuse DocumentQueryResponse rather than a type of their own, so
        ''' envelope and document results deserialize into the same shape.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As DocumentQueryResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="QueryInboxDocument", WrapperNamespace:="http://queryinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class QueryInboxDocumentRequest
        ''' <summary>
        ''' paramType goes first at Order 0 and parameter second at Order 1. Both are free text, and
        ''' this class validates neither before the request is serialized.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public paramType As String
        ''' <summary>
        ''' parameter has no default value. A field left unset is Nothing, and XmlSerializer then
        ''' drops the element from the body.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=1), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public parameter As String
        ''' <summary>
        ''' Here withXML is the third element at Order 2. In the two-member application-response
        ''' requests it is second, so the position of a shared name is not fixed across requests.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=2), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public withXML As String
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="QueryInboxDocumentResponse", WrapperNamespace:="http://queryinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class QueryInboxDocumentResponse
        ''' <summary>
        ''' This is the reply element for QueryInboxDocument. Like the application-response queries,
        ''' it is read into DocumentQueryResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As DocumentQueryResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="QueryInboxDocumentsWithDocumentDate", WrapperNamespace:="http://queryinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class QueryInboxDocumentsWithDocumentDateRequest
        ''' <summary>
        ''' startDate and endDate are plain strings, so they must already be in the format the
        ''' service expects. No parsing or range check happens here; for example, an endDate earlier
        ''' than startDate is sent unchanged.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public startDate As String
        ''' <summary>
        ''' endDate sits at Order 1, right after startDate, in every date-range request in this
        ''' namespace.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=1), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public endDate As String
        ''' <summary>
        ''' documentType at Order 2 sits between the date range and the text flags that follow it.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=2), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public documentType As String
        ''' <summary>
        ''' queried is text like the other flags in this request, so its value is passed through
        ''' without conversion.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=3), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public queried As String
        ''' <summary>
        ''' In the inbox date-range requests withXML is at Order 4, after documentType and queried.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=4), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public withXML As String
        ''' <summary>
        ''' takenFromEntegrator at Order 5 appears only in the two inbox date-range requests. The
        ''' outbox date requests lack it, so any later member there sits one Order lower.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=5), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public takenFromEntegrator As String
        ''' <summary>
        ''' minRecordId comes last at Order 6 in both inbox date-range requests but at Order 5 in
        ''' the outbox document-date request. Members copied between these classes must take each
        ''' class's own numbering.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=6), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public minRecordId As String
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="QueryInboxDocumentsWithDocumentDateResponse", WrapperNamespace:="http://queryinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class QueryInboxDocumentsWithDocumentDateResponse
        ''' <summary>
        ''' This reply element for the inbox document-date query is read into DocumentQueryResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As DocumentQueryResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="QueryInboxDocumentsWithGUIDList", WrapperNamespace:="http://queryinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class QueryInboxDocumentsWithGUIDListRequest
        ''' <summary>
        ''' guidList is written as repeated guidList elements with no container. For example, three
        ''' GUIDs produce three guidList siblings before documentType, and an empty array sends
        ''' none.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute("guidList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public guidList As String()
        ''' <summary>
        ''' documentType follows the whole list at Order 1, because all the repeated guidList
        ''' elements take the Order 0 slot.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=1), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public documentType As String
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="QueryInboxDocumentsWithGUIDListResponse", WrapperNamespace:="http://queryinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class QueryInboxDocumentsWithGUIDListResponse
        ''' <summary>
        ''' The GUID-list inbox query replies with the same DocumentQueryResponse type as the
        ''' date-range queries.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As DocumentQueryResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="QueryInboxDocumentsWithReceivedDate", WrapperNamespace:="http://queryinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class QueryInboxDocumentsWithReceivedDateRequest
        ''' <summary>
        ''' This request has the same seven members and orders as the inbox document-date request.
        ''' Only the wrapper name QueryInboxDocumentsWithReceivedDate tells the two apart on the
        ''' wire.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public startDate As String
        ''' <summary>
        ''' endDate is the upper end of the received-date range, passed as text just like startDate.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=1), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public endDate As String
        ''' <summary>
        ''' documentType is at Order 2, matching its position in the document-date inbox request.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=2), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public documentType As String
        ''' <summary>
        ''' queried at Order 3 is a string flag, sent as whatever text the caller sets.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=3), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public queried As String
        ''' <summary>
        ''' withXML keeps Order 4 here, the same as in the other inbox date-range request.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=4), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public withXML As String
        ''' <summary>
        ''' takenFromEntegrator at Order 5 is present here and absent from both outbox date-range
        ''' requests.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=5), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public takenFromEntegrator As String
        ''' <summary>
        ''' minRecordId at Order 6 closes the body, matching the document-date inbox request.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=6), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public minRecordId As String
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="QueryInboxDocumentsWithReceivedDateResponse", WrapperNamespace:="http://queryinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class QueryInboxDocumentsWithReceivedDateResponse
        ''' <summary>
        ''' The received-date inbox reply is read into DocumentQueryResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As DocumentQueryResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="QueryOutboxDocument", WrapperNamespace:="http://queryinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class QueryOutboxDocumentRequest
        ''' <summary>
        ''' This request mirrors QueryInboxDocumentRequest member for member. The
        ''' QueryOutboxDocument wrapper name alone routes it to the outbox operation.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public paramType As String
        ''' <summary>
        ''' parameter is at Order 1, after paramType, as in the inbox single-document request.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=1), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public parameter As String
        ''' <summary>
        ''' withXML is the third element at Order 2 here too.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=2), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public withXML As String
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="QueryOutboxDocumentResponse", WrapperNamespace:="http://queryinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class QueryOutboxDocumentResponse
        ''' <summary>
        ''' This is the reply for the single outbox document query.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As DocumentQueryResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="QueryOutboxDocumentWithLocalId", WrapperNamespace:="http://queryinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class QueryOutboxDocumentWithLocalIdRequest
        ''' <summary>
        ''' localId is the only body member, so this lookup needs nothing but the caller's own
        ''' identifier as text.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public localId As String
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="QueryOutboxDocumentWithLocalIdResponse", WrapperNamespace:="http://queryinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class QueryOutboxDocumentWithLocalIdResponse
        ''' <summary>
        ''' The local-id lookup replies with DocumentQueryResponse like the other outbox queries.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As DocumentQueryResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="QueryOutboxDocumentsWithDocumentDate", WrapperNamespace:="http://queryinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class QueryOutboxDocumentsWithDocumentDateRequest
        ''' <summary>
        ''' The outbox document-date request has six members, at Order 0 through 5, and has no
        ''' takenFromEntegrator.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public startDate As String
        ''' <summary>
        ''' endDate follows startDate at Order 1 and is passed as text.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=1), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public endDate As String
        ''' <summary>
        ''' documentType is at Order 2, the same as in every date-range request here.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=2), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public documentType As String
        ''' <summary>
        ''' queried is at Order 3 and is sent as text.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=3), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public queried As String
        ''' <summary>
        ''' withXML is at Order 4, directly before minRecordId in this class.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=4), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public withXML As String
        ''' <summary>
        ''' Because takenFromEntegrator is absent, minRecordId takes Order 5 here instead of the 6
        ''' it has in the inbox date-range requests.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=5), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public minRecordId As String
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="QueryOutboxDocumentsWithDocumentDateResponse", WrapperNamespace:="http://queryinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class QueryOutboxDocumentsWithDocumentDateResponse
        ''' <summary>
        ''' The outbox document-date reply is read into DocumentQueryResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As DocumentQueryResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="QueryOutboxDocumentsWithReceivedDate", WrapperNamespace:="http://queryinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class QueryOutboxDocumentsWithReceivedDateRequest
        ''' <summary>
        ''' The outbox received-date request has five members, ending with withXML at Order 4, and
        ''' carries neither takenFromEntegrator nor minRecordId.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public startDate As String
        ''' <summary>
        ''' endDate at Order 1 bounds the received-date range as text.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=1), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public endDate As String
        ''' <summary>
        ''' documentType is at Order 2.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=2), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public documentType As String
        ''' <summary>
        ''' queried is at Order 3.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=3), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public queried As String
        ''' <summary>
        ''' withXML is the last member here, at Order 4.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=4), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public withXML As String
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="QueryOutboxDocumentsWithReceivedDateResponse", WrapperNamespace:="http://queryinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class QueryOutboxDocumentsWithReceivedDateResponse
        ''' <summary>
        ''' The outbox received-date reply shares DocumentQueryResponse with the other queries.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As DocumentQueryResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="QueryOutboxDocumentsWithWithGUIDList", WrapperNamespace:="http://queryinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class QueryOutboxDocumentsWithWithGUIDListRequest
        ''' <summary>
        ''' The class and wrapper name contain WithWith, and WrapperName is the element the service
        ''' matches, so the spelling has to stay in step with it. guidList repeats as flat elements,
        ''' as in the inbox GUID-list request.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute("guidList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public guidList As String()
        ''' <summary>
        ''' documentType follows the whole GUID list at Order 1.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=1), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public documentType As String
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="QueryOutboxDocumentsWithWithGUIDListResponse", WrapperNamespace:="http://queryinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class QueryOutboxDocumentsWithWithGUIDListResponse
        ''' <summary>
        ''' The outbox GUID-list reply is read into DocumentQueryResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As DocumentQueryResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="QueryUsers", WrapperNamespace:="http://queryinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class QueryUsersRequest
        ''' <summary>
        ''' This field is startdate in lower case, unlike startDate elsewhere. The element name
        ''' comes from the field name and XML names are case-sensitive, so renaming the field would
        ''' change the element sent.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public startdate As String
        ''' <summary>
        ''' The upper bound here is named finishDate rather than endDate, so it cannot be filled by
        ''' code written against the other date-range requests.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=1), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public finishDate As String
        ''' <summary>
        ''' vkn_tckn is the third element at Order 2 and is sent as text without checks.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=2), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public vkn_tckn As String
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="QueryUsersResponse", WrapperNamespace:="http://queryinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class QueryUsersResponse
        ''' <summary>
        ''' The reply is read into UserQueryResponse. That type's XML namespace differs from the
        ''' message namespace used by the request and response wrappers.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As UserQueryResponse
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/")>
    Partial Public Class ResponseUser
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Listeners such as data bindings attach here to learn when a property of ResponseUser
        ''' changes.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' This helper is Protected, so only code inside the class or a derived class can raise the
        ''' notification. If no handler is attached, RaiseEvent does nothing.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Each call creates new event arguments carrying the given name, with this instance as
            ' the sender.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="SetTakenFromEntegrator", WrapperNamespace:="http://queryinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class SetTakenFromEntegratorRequest
        ''' <summary>
        ''' Each UUID becomes its own documentUuid element inside the SetTakenFromEntegrator
        ''' wrapper. For example, two UUIDs give two elements, and a null or empty array sends none.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute("documentUuid", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public documentUuid As String()
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="SetTakenFromEntegratorResponse", WrapperNamespace:="http://queryinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class SetTakenFromEntegratorResponse
        ''' <summary>
        ''' Even this update operation replies with DocumentQueryResponse, the same type the query
        ''' operations return.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As DocumentQueryResponse
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/")>  _
    Partial Public Class UserListDocument
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://queryinvoiceservice.entegrator.com/")>  _
    Partial Public Class UserListInfo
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
        ''' This is the change-notification event for UserQueryResponse. It works the same way as
        ''' the one on ResponseUser, and that type also uses the separate XML namespace.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Only members of this class or a derived class can raise the notification. Calling it
        ''' with no subscribers does nothing.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The property name is passed into the event arguments unchecked, with this instance
            ' as the sender.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

End Namespace
