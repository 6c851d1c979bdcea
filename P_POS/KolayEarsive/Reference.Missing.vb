' Completes the KolayEarsive service reference: the contract, message and data types that its client
' and data classes use, in the form the service-reference generator writes them.
Option Strict Off
Option Explicit On

Namespace KolayEarsive

    ''' <summary>
    ''' The GeneratedCode and Serializable attributes do not change the XML; XmlType places this
    ''' enum's type in a namespace different from the one the message classes below use.
    ''' XmlSerializer writes each value as its member name, not its integer, so renaming a member
    ''' changes the text sent and accepted, while the numbers matter only to code that compares or
    ''' stores them as integers.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://invoiceservice.entegrator.com/")>  _
    Public Enum CreditActionTypes As Integer
        
        ''' <summary>
        ''' Zero is the default of any CreditActionTypes field, so an instance whose field was never
        ''' assigned is still written, and it is written as this member's name.
        ''' </summary>
        BASLAMA = 0
        
        ''' <summary>
        ''' There is no Flags attribute, so values are not meant to be combined: 2 Or 4 gives 6,
        ''' which names no member, and XmlSerializer cannot write it.
        ''' </summary>
        SATINALMA = 1
        
        ''' <summary>
        ''' When reading, the element text must match one of these six names exactly, including
        ''' case; any other text makes deserialization fail instead of yielding a default.
        ''' </summary>
        DEVIR_GIRIS = 2
        
        ''' <summary>
        ''' The values run from 0 to 5 with no gaps, so a cast from any integer in that range gives
        ''' a named member, and one outside it does not.
        ''' </summary>
        HEDIYE = 3
        
        DEVIR_CIKIS = 4
        
        ''' <summary>
        ''' Every value is given explicitly, so moving these lines or inserting a member between
        ''' them changes no existing number; a new member needs its own number.
        ''' </summary>
        TRANSFER = 5
    End Enum

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/")>  _
    Partial Public Class DocumentQueryResponse
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/")>  _
    Partial Public Class EntResponse
        Inherits Object
        ''' <summary>
        ''' With Order set, XmlSerializer writes code, cause, documentID and documentUUID in that
        ''' sequence. Once one member has an Order, every serialized member must have one, so a new
        ''' property needs Order 4 or serialization fails. Unqualified means these child elements
        ''' carry no namespace of their own.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property code() As String
        ''' <summary>
        ''' A property left as Nothing is omitted from the XML, and an absent element leaves the
        ''' property Nothing after reading, so callers should test for Nothing before they trim or
        ''' compare it.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property cause() As String
        ''' <summary>
        ''' documentID and documentUUID are independent strings; nothing in this class links them or
        ''' checks their format.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
        Public Property documentID() As String
        ''' <summary>
        ''' All four members are strings, so even a numeric code stays text here; comparing it with
        ''' a number needs an explicit conversion in the caller.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>  _
        Public Property documentUUID() As String
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetLastInvoiceIdAndDate", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class GetLastInvoiceIdAndDateRequest
        ''' <summary>
        ''' IsWrapped makes the message body a single element named by WrapperName, whose children
        ''' are the body members in Order sequence: source_id first, then the prefixes.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public source_id As String
        ''' <summary>
        ''' An array with XmlElement is written as repeated sibling elements with no enclosing list
        ''' element, so {"A", "B"} gives two documentIdPrefix elements. Nothing and an empty array
        ''' both produce no elements, and the service cannot tell them apart.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=1), System.Xml.Serialization.XmlElementAttribute("documentIdPrefix", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public documentIdPrefix As String()
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetLastInvoiceIdAndDateResponse", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class GetLastInvoiceIdAndDateResponse
        ''' <summary>
        ''' The brackets only escape the Visual Basic keyword; the element name on the wire is
        ''' return, with no brackets.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As DocumentQueryResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="QueryInvoice", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class QueryInvoiceRequest
        ''' <summary>
        ''' paramType and parameter are plain strings, so the class does not restrict which
        ''' parameter kinds or values can be sent; any checking has to happen in the caller or on
        ''' the service.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public paramType As String
        ''' <summary>
        ''' Order 1 puts parameter after paramType inside the QueryInvoice wrapper element, and the
        ''' receiver reads them in that sequence.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=1), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public parameter As String
        ''' <summary>
        ''' withXML is a String, not a Boolean, so whatever text the caller assigns is sent
        ''' unchanged; a Nothing value leaves the element out entirely.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=2), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public withXML As String
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="QueryInvoiceResponse", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class QueryInvoiceResponse
        ''' <summary>
        ''' Several query operations return this same DocumentQueryResponse type, so code that
        ''' handles one query result can handle the results of the others.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As DocumentQueryResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="QueryInvoiceWithLocalId", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class QueryInvoiceWithLocalIdRequest
        ''' <summary>
        ''' localId is the only body member, so this request has exactly one child element under its
        ''' wrapper.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public localId As String
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="QueryInvoiceWithLocalIdResponse", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class QueryInvoiceWithLocalIdResponse
        ''' <summary>
        ''' The response is a single object rather than an array, even though the query is by
        ''' identifier.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As DocumentQueryResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="QueryInvoiceWithReferenceCode", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class QueryInvoiceWithReferenceCodeRequest
        ''' <summary>
        ''' referenceCode is sent as the sole child of the QueryInvoiceWithReferenceCode wrapper.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public referenceCode As String
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="QueryInvoiceWithReferenceCodeResponse", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class QueryInvoiceWithReferenceCodeResponse
        ''' <summary>
        ''' The result type matches the other query responses, so callers read it the same way.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As DocumentQueryResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="QueryInvoicesWithDocumentDate", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class QueryInvoicesWithDocumentDateRequest
        ''' <summary>
        ''' startDate is a string, so its format is whatever the caller writes; no date parsing or
        ''' culture conversion happens here.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public startDate As String
        ''' <summary>
        ''' endDate is likewise unchecked text, and nothing here enforces that it comes after
        ''' startDate.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=1), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public endDate As String
        ''' <summary>
        ''' withXML again travels as text, in third position after the two dates.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=2), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public withXML As String
        ''' <summary>
        ''' minRecordId is a string in fourth position; it appears only in this date query and not
        ''' in the received-date request.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=3), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public minRecordId As String
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="QueryInvoicesWithDocumentDateResponse", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class QueryInvoicesWithDocumentDateResponse
        ''' <summary>
        ''' A single DocumentQueryResponse comes back for the whole date range.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As DocumentQueryResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="QueryInvoicesWithGUIDList", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class QueryInvoicesWithGUIDListRequest
        ''' <summary>
        ''' Each GUID becomes its own guidList element, so three strings give three sibling
        ''' elements; Nothing and an empty array both send none.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute("guidList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public guidList As String()
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="QueryInvoicesWithGUIDListResponse", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class QueryInvoicesWithGUIDListResponse
        ''' <summary>
        ''' One response object is returned for the whole list, not one per GUID.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As DocumentQueryResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="QueryInvoicesWithReceivedDate", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class QueryInvoicesWithReceivedDateRequest
        ''' <summary>
        ''' This request matches the document-date request in its first three members but has no
        ''' minRecordId, so only Order 0 to 2 exist here.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public startDate As String
        ''' <summary>
        ''' endDate is unvalidated text in second position.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=1), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public endDate As String
        ''' <summary>
        ''' withXML is text in third position, as in the other queries.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=2), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public withXML As String
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="QueryInvoicesWithReceivedDateResponse", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class QueryInvoicesWithReceivedDateResponse
        ''' <summary>
        ''' The result type is shared with the other query responses.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As DocumentQueryResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="cancelInvoice", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class cancelInvoiceRequest
        ''' <summary>
        ''' invoice_uuid, cancelReason and cancelDate are all strings sent in that order; the class
        ''' checks none of them for format or presence.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public invoice_uuid As String
        ''' <summary>
        ''' cancelReason sits in Order 1 between the identifier and the date; a Nothing value is
        ''' omitted from the body.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=1), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public cancelReason As String
        ''' <summary>
        ''' cancelDate is a string, so its format is entirely up to the caller.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=2), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public cancelDate As String
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="cancelInvoiceResponse", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class cancelInvoiceResponse
        ''' <summary>
        ''' Cancel returns a single EntResponse rather than an array, so callers read code and cause
        ''' directly without iterating.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As EntResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="controlInvoiceXML", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class controlInvoiceXMLRequest
        ''' <summary>
        ''' The whole invoice document is one string, so XmlSerializer escapes its markup as text (a
        ''' &lt; becomes &amp;lt;) instead of embedding it as child elements.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public invoiceXML As String
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="controlInvoiceXMLResponse", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class controlInvoiceXMLResponse
        ''' <summary>
        ''' The check result is a single EntResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As EntResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="getCreditActionsforCustomer", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class getCreditActionsforCustomerRequest
        ''' <summary>
        ''' vkn_tckn is the sole string body member of this request.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public vkn_tckn As String
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="getCreditActionsforCustomerResponse", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class getCreditActionsforCustomerResponse
        ''' <summary>
        ''' The result is an array written as repeated return elements with no list wrapper, each
        ''' holding one CreditAction.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As CreditAction()
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="getCustomerCreditCount", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class getCustomerCreditCountRequest
        ''' <summary>
        ''' The same single-string request shape is used for the credit-count query.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public vkn_tckn As String
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="getCustomerCreditCountResponse", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class getCustomerCreditCountResponse
        ''' <summary>
        ''' A single CreditInfo object is returned.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As CreditInfo
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="getCustomerCreditSpace", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class getCustomerCreditSpaceRequest
        ''' <summary>
        ''' vkn_tckn again forms the entire request body.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public vkn_tckn As String
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="getCustomerCreditSpaceResponse", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class getCustomerCreditSpaceResponse
        ''' <summary>
        ''' Both this operation and the credit-count operation return CreditInfo, so one handler can
        ''' read either result.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As CreditInfo
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="getPrefixList", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class getPrefixListRequest
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="getPrefixListResponse", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class getPrefixListResponse
        ''' <summary>
        ''' The prefix list comes back as a DocumentQueryResponse, the same type the invoice queries
        ''' use.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As DocumentQueryResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="isEFaturaUser", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class isEFaturaUserRequest
        ''' <summary>
        ''' vkn_tckn is the only value sent for this query.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public vkn_tckn As String
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="isEFaturaUserResponse", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class isEFaturaUserResponse
        ''' <summary>
        ''' The answer comes back as a UserQueryResponse instead of a plain Boolean.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As UserQueryResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="sendAndApproveInvoice", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class sendAndApproveInvoiceRequest
        ''' <summary>
        ''' Each InputDocument becomes its own invoiceXMLList element, so several invoices go in one
        ''' call; Nothing and an empty array both send no invoice elements.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute("invoiceXMLList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public invoiceXMLList As InputDocument()
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="sendAndApproveInvoiceResponse", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class sendAndApproveInvoiceResponse
        ''' <summary>
        ''' The return elements repeat with no list wrapper, and they are read back into an
        ''' EntResponse array.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As EntResponse()
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="sendInvoice", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class sendInvoiceRequest
        ''' <summary>
        ''' sendInvoice takes the same InputDocument list shape as sendAndApproveInvoice.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute("invoiceXMLList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public invoiceXMLList As InputDocument()
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="sendInvoiceResponse", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class sendInvoiceResponse
        ''' <summary>
        ''' The result is an array of EntResponse, read the same way as the other send operations.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As EntResponse()
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="sendInvoiceWithoutId", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class sendInvoiceWithoutIdRequest
        ''' <summary>
        ''' The request shape is identical to sendInvoice; only the wrapper name differs.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute("invoiceXMLList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public invoiceXMLList As InputDocument()
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="sendInvoiceWithoutIdResponse", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class sendInvoiceWithoutIdResponse
        ''' <summary>
        ''' The results come back as repeated return elements, as in the other send responses.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As EntResponse()
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="sendInvoiceWithoutIds", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class sendInvoiceWithoutIdsRequest
        ''' <summary>
        ''' This request also has the same list shape as the other send requests, under its own
        ''' wrapper name.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute("invoiceXMLList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public invoiceXMLList As InputDocument()
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="sendInvoiceWithoutIdsResponse", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class sendInvoiceWithoutIdsResponse
        ''' <summary>
        ''' Callers should iterate this array instead of assuming it holds a single element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As EntResponse()
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="sendZReport", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class sendZReportRequest
        ''' <summary>
        ''' The report documents reuse the InputDocument type, each written as its own
        ''' zReportXMLList element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute("zReportXMLList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public zReportXMLList As InputDocument()
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="sendZReportResponse", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class sendZReportResponse
        ''' <summary>
        ''' The result array has the same EntResponse shape as the invoice send responses.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As EntResponse()
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="setDocumentFlag", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class setDocumentFlagRequest
        ''' <summary>
        ''' The field shares its name with its type, which Visual Basic allows; the element is named
        ''' flagSetter.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public flagSetter As flagSetter
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="setDocumentFlagResponse", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class setDocumentFlagResponse
        ''' <summary>
        ''' A single EntResponse is returned for the flag change.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As EntResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="setEmailSent", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class setEmailSentRequest
        ''' <summary>
        ''' Each UUID becomes its own invoice_uuid_list element, so Nothing and an empty array both
        ''' send none.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute("invoice_uuid_list", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public invoice_uuid_list As String()
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="setEmailSentResponse", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class setEmailSentResponse
        ''' <summary>
        ''' An array of EntResponse comes back, written as repeated return elements.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As EntResponse()
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="updateInvoice", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class updateInvoiceRequest
        ''' <summary>
        ''' updateInvoice sends the same invoiceXMLList shape as the send operations.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute("invoiceXMLList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public invoiceXMLList As InputDocument()
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="updateInvoiceResponse", WrapperNamespace:="http://earchiveinvoiceservice.entegrator.com/", IsWrapped:=true)>  _
    Partial Public Class updateInvoiceResponse
        ''' <summary>
        ''' The update result is read as an EntResponse array, the same way as the send results.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/", Order:=0), System.Xml.Serialization.XmlElementAttribute("return", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public [return] As EntResponse()
    End Class

End Namespace
