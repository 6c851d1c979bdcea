' Completes the TurkKepService service reference: the contract, message and data types that its client
' and data classes use, in the form the service-reference generator writes them.
Option Strict Off
Option Explicit On

Namespace TurkKepService

    ''' <summary>
    ''' Serializes as an ArrayOfString element in the tempuri namespace with one child element named
    ''' string per list item, so a list holding "a" and "b" is written as two string elements inside
    ''' it. Because it inherits List(Of String), callers can index and enumerate a deserialized
    ''' value directly. The EtiketGetir response and both TumZarflar responses carry their results
    ''' in this type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.CollectionDataContractAttribute(Name:="ArrayOfString", [Namespace]:="http://tempuri.org/", ItemName:="string")>  _
    Public Class ArrayOfString
        Inherits System.Collections.Generic.List(Of String)
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class BayiKontorSorgulaRequest
        ''' <summary>
        ''' IsWrapped false means no extra wrapper element surrounds the body. This single body
        ''' member becomes the body element itself, named BayiKontorSorgula in the tempuri
        ''' namespace, so the Name given here, not the class name, fixes what goes on the wire.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="BayiKontorSorgula", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As BayiKontorSorgulaRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class BayiKontorSorgulaRequestBody
        ''' <summary>
        ''' EmitDefaultValue false drops the element when the field is Nothing. A request built
        ''' without a token therefore goes out with no token element at all, rather than an empty or
        ''' nil one.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class BayiKontorSorgulaResponse
        ''' <summary>
        ''' The reply body is read from the element named BayiKontorSorgulaResponse. Each request
        ''' and response pair in this namespace follows the same naming: the request's element name
        ''' with Response appended.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="BayiKontorSorgulaResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As BayiKontorSorgulaResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class BayiKontorSorgulaResponseBody
        ''' <summary>
        ''' This member is not IsRequired, so a reply that lacks the element deserializes without
        ''' error and leaves this CreditReturnType field Nothing. Callers must test for Nothing
        ''' before reading it.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public BayiKontorSorgulaResult As CreditReturnType
    End Class

    <System.Runtime.Serialization.DataContractAttribute(Name:="CurrencyType", [Namespace]:="http://tempuri.org/"), System.SerializableAttribute()>  _
    Partial Public Class CurrencyType
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        ''' <summary>
        ''' Any elements that arrive for a CurrencyType but match no declared data member are kept
        ''' here. They are written back out when the same object is serialized again, so a value
        ''' read from the service and sent back keeps content this class does not model. Browsable
        ''' false hides the property from designer property grids.
        ''' </summary>
        <System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
    End Class

    <System.Runtime.Serialization.DataContractAttribute(Name:="DeliveryTerms", [Namespace]:="http://tempuri.org/"), System.SerializableAttribute()>  _
    Partial Public Class DeliveryTerms
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        ''' <summary>
        ''' Works the same way as the CurrencyType extension data: unmatched DeliveryTerms content
        ''' survives a read-then-send round trip instead of being dropped.
        ''' </summary>
        <System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
    End Class

    ''' <summary>
    ''' The serializer writes enum values by member name as text, so the single member None travels
    ''' as the string None. None is the first member and so has the value zero, which is also what
    ''' an unset DurationMeasure field holds.
    ''' </summary>
    <System.Runtime.Serialization.DataContractAttribute(Name:="DurationMeasure", [Namespace]:="http://tempuri.org/")>  _
    Public Enum DurationMeasure
        ''' <summary>
        ''' EnumMemberAttribute without a Value uses the member name as the wire text. None is the
        ''' only declared member, so an incoming text other than None cannot be mapped and
        ''' deserialization fails.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        None
    End Enum

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EArsivKalanKontorSorgulaRequest
        ''' <summary>
        ''' The body element is named EArsivKalanKontorSorgula. The request carries only the session
        ''' token, so its whole payload is a single child element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="EArsivKalanKontorSorgula", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As EArsivKalanKontorSorgulaRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class EArsivKalanKontorSorgulaRequestBody
        ''' <summary>
        ''' Order 0 puts the token first in the body. Every token field in this namespace uses Order
        ''' 0, so the token always leads its request.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EArsivKalanKontorSorgulaResponse
        ''' <summary>
        ''' The reply is matched against the element name EArsivKalanKontorSorgulaResponse in the
        ''' tempuri namespace.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="EArsivKalanKontorSorgulaResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As EArsivKalanKontorSorgulaResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class EArsivKalanKontorSorgulaResponseBody
        ''' <summary>
        ''' IsRequired true makes this Long element mandatory in both directions. It is always
        ''' written, even when it is zero, and a reply that lacks it raises a serialization error
        ''' instead of quietly yielding zero.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=0)>  _
        Public EArsivKalanKontorSorgulaResult As Long
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EBaseGetCreditInvoiceTotalRequest
        ''' <summary>
        ''' This operation's body carries username, password and taxIdNo instead of a session token.
        ''' No token obtained from OturumAc is part of this request.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="EBaseGetCreditInvoiceTotal", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As EBaseGetCreditInvoiceTotalRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class EBaseGetCreditInvoiceTotalRequestBody
        ''' <summary>
        ''' Order values 0, 1 and 2 fix the element sequence as username, password, taxIdNo. The
        ''' serializer writes them by Order whatever the declaration order, and reading expects that
        ''' same sequence.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public username As String
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public password As String
        ''' <summary>
        ''' EmitDefaultValue false applies to all three strings. Leaving any of them Nothing removes
        ''' that element, which changes the shape of the request rather than sending a blank value.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public taxIdNo As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EBaseGetCreditInvoiceTotalResponse
        ''' <summary>
        ''' The reply element name is EBaseGetCreditInvoiceTotalResponse. It is paired with a body
        ''' type of the same name plus Body.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="EBaseGetCreditInvoiceTotalResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As EBaseGetCreditInvoiceTotalResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class EBaseGetCreditInvoiceTotalResponseBody
        ''' <summary>
        ''' The result is an array of CrmInvoice. An absent element leaves the field Nothing, while
        ''' a present but empty element gives a zero-length array, so callers see Nothing and empty
        ''' as two distinct cases.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public EBaseGetCreditInvoiceTotalResult As CrmInvoice()
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EFaturaKalanKontorSorgulaRequest
        ''' <summary>
        ''' This has the same shape as the e-archive request above and differs only in its element
        ''' name, EFaturaKalanKontorSorgula. Its body likewise holds just the token.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="EFaturaKalanKontorSorgula", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As EFaturaKalanKontorSorgulaRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class EFaturaKalanKontorSorgulaRequestBody
        ''' <summary>
        ''' The token is sent only when assigned. If the OturumAc call in TurkKep's constructor
        ''' throws, _token stays Nothing and this element is simply left out of the body.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EFaturaKalanKontorSorgulaResponse
        ''' <summary>
        ''' The reply is read from the EFaturaKalanKontorSorgulaResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="EFaturaKalanKontorSorgulaResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As EFaturaKalanKontorSorgulaResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class EFaturaKalanKontorSorgulaResponseBody
        ''' <summary>
        ''' This has the same mandatory Long shape as EArsivKalanKontorSorgulaResult; the two
        ''' response bodies differ only in element names. Zero is a valid value that is still
        ''' written and read.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=0)>  _
        Public EFaturaKalanKontorSorgulaResult As Long
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EarsivFaturaIptalEtByUUIDIptalTarihiRequest
        ''' <summary>
        ''' The body element EarsivFaturaIptalEtByUUIDIptalTarihi holds three children in Order 0 to
        ''' 2: token, uuid and IptalTarihi.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="EarsivFaturaIptalEtByUUIDIptalTarihi", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As EarsivFaturaIptalEtByUUIDIptalTarihiRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class EarsivFaturaIptalEtByUUIDIptalTarihiRequestBody
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' uuid is a String. When it is Nothing, EmitDefaultValue false omits it, and the body then
        ''' carries only token and IptalTarihi.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public uuid As String
        ''' <summary>
        ''' Date is a value type, and IsRequired true means it is always sent. An unassigned field
        ''' goes out as Date.MinValue rather than being left out, so callers must set it explicitly.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public IptalTarihi As Date
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EarsivFaturaIptalEtByUUIDIptalTarihiResponse
        ''' <summary>
        ''' The reply element name is EarsivFaturaIptalEtByUUIDIptalTarihiResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="EarsivFaturaIptalEtByUUIDIptalTarihiResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As EarsivFaturaIptalEtByUUIDIptalTarihiResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class EarsivFaturaIptalEtByUUIDIptalTarihiResponseBody
        ''' <summary>
        ''' The result has type InvoiceReturnType. Several other responses in this namespace use the
        ''' same type, including the plain ByUUID variant, the Beyanname updates,
        ''' GidenFaturaDurumSorgula2, the Taslak ByUUID calls and UBLFaturaGonder2 and 3, so code
        ''' that reads one can read the others.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public EarsivFaturaIptalEtByUUIDIptalTarihiResult As InvoiceReturnType
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EarsivFaturaIptalEtByUUIDRequest
        ''' <summary>
        ''' This has the same layout as the IptalTarihi variant but without the Date member, so its
        ''' body has only token and uuid.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="EarsivFaturaIptalEtByUUID", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As EarsivFaturaIptalEtByUUIDRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class EarsivFaturaIptalEtByUUIDRequestBody
        ''' <summary>
        ''' The token goes first, at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' uuid is at Order 1. A Nothing uuid is omitted, leaving a body that holds only the token.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public uuid As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EarsivFaturaIptalEtByUUIDResponse
        ''' <summary>
        ''' The reply element name is EarsivFaturaIptalEtByUUIDResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="EarsivFaturaIptalEtByUUIDResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As EarsivFaturaIptalEtByUUIDResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class EarsivFaturaIptalEtByUUIDResponseBody
        ''' <summary>
        ''' The result is an InvoiceReturnType, the same type as the IptalTarihi variant's result.
        ''' An absent element leaves it Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public EarsivFaturaIptalEtByUUIDResult As InvoiceReturnType
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EarsivFaturaIptalEtRequest
        ''' <summary>
        ''' EarsivFaturaIptalEt identifies its target by a Long faturaNo instead of a uuid. Its
        ''' response class declares no body member, so the reply gives the caller nothing to read.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="EarsivFaturaIptalEt", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As EarsivFaturaIptalEtRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class EarsivFaturaIptalEtRequestBody
        ''' <summary>
        ''' The token is at Order 0. When it is Nothing, faturaNo becomes the only child element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' faturaNo is a Long with IsRequired true, so it is always written. An unset field is sent
        ''' as 0 rather than omitted.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public faturaNo As Long
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EarsivFaturaIptalEtResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EarsivImzaliPdfAlByUUIDRequest
        ''' <summary>
        ''' The request element is named EarsivImzaliPdfAlByUUID, and its body holds token and uuid.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="EarsivImzaliPdfAlByUUID", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As EarsivImzaliPdfAlByUUIDRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class EarsivImzaliPdfAlByUUIDRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' uuid is a String at Order 1 and is dropped when it is Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public uuid As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EarsivImzaliPdfAlByUUIDResponse
        ''' <summary>
        ''' The reply element name is EarsivImzaliPdfAlByUUIDResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="EarsivImzaliPdfAlByUUIDResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As EarsivImzaliPdfAlByUUIDResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class EarsivImzaliPdfAlByUUIDResponseBody
        ''' <summary>
        ''' A Byte array is serialized as base64 text inside one element. Because EmitDefaultValue
        ''' is false and the member is not required, a reply without the element leaves the result
        ''' Nothing rather than an empty array.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public EarsivImzaliPdfAlByUUIDResult As Byte()
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EarsivImzaliPdfAlRequest
        ''' <summary>
        ''' This is the number-based counterpart of EarsivImzaliPdfAlByUUID: the same result type,
        ''' but the document is chosen by a Long faturaNo.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="EarsivImzaliPdfAl", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As EarsivImzaliPdfAlRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class EarsivImzaliPdfAlRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' faturaNo is required, so 0 is written when the caller does not set it.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public faturaNo As Long
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EarsivImzaliPdfAlResponse
        ''' <summary>
        ''' The reply element name is EarsivImzaliPdfAlResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="EarsivImzaliPdfAlResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As EarsivImzaliPdfAlResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class EarsivImzaliPdfAlResponseBody
        ''' <summary>
        ''' The result is a base64-encoded Byte array, or Nothing when the reply omits it, just as
        ''' in the ByUUID variant.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public EarsivImzaliPdfAlResult As Byte()
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EtiketGetirRequest
        ''' <summary>
        ''' The EtiketGetir request body holds token and kimlikNo.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="EtiketGetir", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As EtiketGetirRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class EtiketGetirRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' kimlikNo is a String at Order 1 and is omitted when it is Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public kimlikNo As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class EtiketGetirResponse
        ''' <summary>
        ''' The reply element name is EtiketGetirResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="EtiketGetirResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As EtiketGetirResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class EtiketGetirResponseBody
        ''' <summary>
        ''' The result is an ArrayOfString, so each returned value arrives as a string element
        ''' inside it and is exposed as a list entry. Nothing means the element was absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public EtiketGetirResult As ArrayOfString
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class FaturaExcelRequest
        ''' <summary>
        ''' The FaturaExcel body carries a token followed by two required dates.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="FaturaExcel", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As FaturaExcelRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class FaturaExcelRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' dt1 is at Order 1 and is required, so an unset value goes out as Date.MinValue.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public dt1 As Date
        ''' <summary>
        ''' dt2 is at Order 2 and follows dt1 on the wire. Swapping the Order values would swap the
        ''' two elements and change what the service receives in each position.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public dt2 As Date
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class FaturaExcelResponse
        ''' <summary>
        ''' The reply element name is FaturaExcelResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="FaturaExcelResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As FaturaExcelResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class FaturaExcelResponseBody
        ''' <summary>
        ''' The result is an array of InvoiceExportByPercent. A present but empty element yields a
        ''' zero-length array, while an absent one yields Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public FaturaExcelResult As InvoiceExportByPercent()
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class FaturaGonder2Request
        ''' <summary>
        ''' The FaturaGonder2 body sends a structured Invoice object rather than UBL text, together
        ''' with a draft flag.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="FaturaGonder2", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As FaturaGonder2RequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class FaturaGonder2RequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' invoice is a complex Invoice value at Order 1. If it is Nothing, the element is omitted
        ''' and the body holds only the token and isDraft.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public invoice As Invoice
        ''' <summary>
        ''' isDraft is a Boolean with IsRequired true, so False is written explicitly and never left
        ''' to a service-side default.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public isDraft As Boolean
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class FaturaGonder2Response
        ''' <summary>
        ''' The reply element name is FaturaGonder2Response.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="FaturaGonder2Response", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As FaturaGonder2ResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class FaturaGonder2ResponseBody
        ''' <summary>
        ''' The result is a SendInvoiceReturnType. The body layout matches FaturaGonder, but
        ''' FaturaGonder returns a plain Long instead.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public FaturaGonder2Result As SendInvoiceReturnType
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class FaturaGonderRequest
        ''' <summary>
        ''' The FaturaGonder body has the same three members in the same order as FaturaGonder2:
        ''' token, invoice, isDraft.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="FaturaGonder", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As FaturaGonderRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class FaturaGonderRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' The Invoice is at Order 1 and is omitted when it is Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public invoice As Invoice
        ''' <summary>
        ''' isDraft is always written because it is required.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public isDraft As Boolean
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class FaturaGonderResponse
        ''' <summary>
        ''' The reply element name is FaturaGonderResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="FaturaGonderResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As FaturaGonderResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class FaturaGonderResponseBody
        ''' <summary>
        ''' The result is a required Long, so a reply missing it fails to deserialize rather than
        ''' producing 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=0)>  _
        Public FaturaGonderResult As Long
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class FaturaNumarasiSorgulaRequest
        ''' <summary>
        ''' The FaturaNumarasiSorgula body holds token and invoiceId. TurkKep's send methods call
        ''' this operation right after UBLFaturaGonder succeeds.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="FaturaNumarasiSorgula", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As FaturaNumarasiSorgulaRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class FaturaNumarasiSorgulaRequestBody
        ''' <summary>
        ''' The token is at Order 0. TurkKep passes its stored _token here.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' invoiceId is a required Long. TurkKep's send methods pass the id from UBLFaturaGonder
        ''' here, only after checking that it is above zero.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public invoiceId As Long
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class FaturaNumarasiSorgulaResponse
        ''' <summary>
        ''' The reply element name is FaturaNumarasiSorgulaResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="FaturaNumarasiSorgulaResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As FaturaNumarasiSorgulaResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class FaturaNumarasiSorgulaResponseBody
        ''' <summary>
        ''' The result is an InvoiceNumberReturnType. It is not required, so an absent element
        ''' leaves it Nothing, which TurkKep's success check guards against before testing for
        ''' status 100.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public FaturaNumarasiSorgulaResult As InvoiceNumberReturnType
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GelenFaturaAra2Request
        ''' <summary>
        ''' The GelenFaturaAra2 body has five members: token, baslangicNo, kimlikNo and two dates.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GelenFaturaAra2", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GelenFaturaAra2RequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GelenFaturaAra2RequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' baslangicNo is an Integer and is required, so 0 is sent when it is unset.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public baslangicNo As Integer
        ''' <summary>
        ''' kimlikNo is the only optional field in this body. Leaving it Nothing drops the element,
        ''' and the remaining elements keep their relative order.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public kimlikNo As String
        ''' <summary>
        ''' baslangicTarihi is required, and an unset value is written as Date.MinValue.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=3)>  _
        Public baslangicTarihi As Date
        ''' <summary>
        ''' bitisTarihi is required and follows baslangicTarihi at Order 4.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=4)>  _
        Public bitisTarihi As Date
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GelenFaturaAra2Response
        ''' <summary>
        ''' The reply element name is GelenFaturaAra2Response.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GelenFaturaAra2Response", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GelenFaturaAra2ResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GelenFaturaAra2ResponseBody
        ''' <summary>
        ''' The result is an array of Invoice, the same element type used by the GelenFaturaAra and
        ''' GelenFaturaAraByIssueDate responses.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GelenFaturaAra2Result As Invoice()
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GelenFaturaAra3Request
        ''' <summary>
        ''' GelenFaturaAra3 extends the GelenFaturaAra2 body with two more required Integers,
        ''' sayfaNumarasi and faturaSayisi, at Orders 5 and 6.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GelenFaturaAra3", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GelenFaturaAra3RequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GelenFaturaAra3RequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' baslangicNo is a required Integer at Order 1.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public baslangicNo As Integer
        ''' <summary>
        ''' kimlikNo at Order 2 is omitted when it is Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public kimlikNo As String
        ''' <summary>
        ''' baslangicTarihi is a required Date at Order 3.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=3)>  _
        Public baslangicTarihi As Date
        ''' <summary>
        ''' bitisTarihi is a required Date at Order 4.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=4)>  _
        Public bitisTarihi As Date
        ''' <summary>
        ''' sayfaNumarasi is a required Integer at Order 5, so 0 is written explicitly when it is
        ''' left unset.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=5)>  _
        Public sayfaNumarasi As Integer
        ''' <summary>
        ''' faturaSayisi is a required Integer at Order 6 and is the last element of the body.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=6)>  _
        Public faturaSayisi As Integer
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GelenFaturaAra3Response
        ''' <summary>
        ''' The reply element name is GelenFaturaAra3Response.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GelenFaturaAra3Response", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GelenFaturaAra3ResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GelenFaturaAra3ResponseBody
        ''' <summary>
        ''' The result is an array of Invoice. Nothing and zero-length stay distinct, as in the
        ''' other array results.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GelenFaturaAra3Result As Invoice()
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GelenFaturaAraByIssueDateRequest
        ''' <summary>
        ''' The GelenFaturaAraByIssueDate body has the same five members and Orders as
        ''' GelenFaturaAra2; only the element name differs.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GelenFaturaAraByIssueDate", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GelenFaturaAraByIssueDateRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GelenFaturaAraByIssueDateRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' baslangicNo is a required Integer.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public baslangicNo As Integer
        ''' <summary>
        ''' kimlikNo is an optional String.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public kimlikNo As String
        ''' <summary>
        ''' baslangicTarihi is a required Date, sent as Date.MinValue if unset.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=3)>  _
        Public baslangicTarihi As Date
        ''' <summary>
        ''' bitisTarihi is a required Date at Order 4.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=4)>  _
        Public bitisTarihi As Date
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GelenFaturaAraByIssueDateResponse
        ''' <summary>
        ''' The reply element name is GelenFaturaAraByIssueDateResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GelenFaturaAraByIssueDateResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GelenFaturaAraByIssueDateResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GelenFaturaAraByIssueDateResponseBody
        ''' <summary>
        ''' The result is an array of Invoice.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GelenFaturaAraByIssueDateResult As Invoice()
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GelenFaturaAraRequest
        ''' <summary>
        ''' The GelenFaturaAra body has the same layout as GelenFaturaAra2 and
        ''' GelenFaturaAraByIssueDate, under the element name GelenFaturaAra.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GelenFaturaAra", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GelenFaturaAraRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GelenFaturaAraRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' baslangicNo is a required Integer.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public baslangicNo As Integer
        ''' <summary>
        ''' kimlikNo is dropped when it is Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public kimlikNo As String
        ''' <summary>
        ''' baslangicTarihi is a required Date.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=3)>  _
        Public baslangicTarihi As Date
        ''' <summary>
        ''' bitisTarihi is a required Date.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=4)>  _
        Public bitisTarihi As Date
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GelenFaturaAraResponse
        ''' <summary>
        ''' The reply element name is GelenFaturaAraResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GelenFaturaAraResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GelenFaturaAraResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GelenFaturaAraResponseBody
        ''' <summary>
        ''' The result is an array of Invoice.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GelenFaturaAraResult As Invoice()
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GelenFaturaArsivdenGeriAlRequest
        ''' <summary>
        ''' GelenFaturaArsivdenGeriAl takes token and uuid. Its response class has no body member,
        ''' so the reply returns no value.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GelenFaturaArsivdenGeriAl", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GelenFaturaArsivdenGeriAlRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GelenFaturaArsivdenGeriAlRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' uuid is at Order 1 and is omitted when it is Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public uuid As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GelenFaturaArsivdenGeriAlResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GelenFaturaArsiveGonderRequest
        ''' <summary>
        ''' GelenFaturaArsiveGonder has the same two-member body as GelenFaturaArsivdenGeriAl and
        ''' also has an empty response contract.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GelenFaturaArsiveGonder", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GelenFaturaArsiveGonderRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GelenFaturaArsiveGonderRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' uuid is an optional String.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public uuid As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GelenFaturaArsiveGonderResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GelenFaturaHtmlAlRequest
        ''' <summary>
        ''' GelenFaturaHtmlAl selects its document by a required Long faturaNo.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GelenFaturaHtmlAl", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GelenFaturaHtmlAlRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GelenFaturaHtmlAlRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' faturaNo is a required Long, written as 0 when it is unset.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public faturaNo As Long
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GelenFaturaHtmlAlResponse
        ''' <summary>
        ''' The reply element name is GelenFaturaHtmlAlResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GelenFaturaHtmlAlResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GelenFaturaHtmlAlResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GelenFaturaHtmlAlResponseBody
        ''' <summary>
        ''' The result is a String. An absent element gives Nothing, while an empty element gives an
        ''' empty string, so the two cases can be told apart.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GelenFaturaHtmlAlResult As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GelenFaturaOkuByUUIDRequest
        ''' <summary>
        ''' GelenFaturaOkuByUUID takes token and uuid and returns a single Invoice, not an array.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GelenFaturaOkuByUUID", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GelenFaturaOkuByUUIDRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GelenFaturaOkuByUUIDRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' uuid is dropped when it is Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public uuid As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GelenFaturaOkuByUUIDResponse
        ''' <summary>
        ''' The reply element name is GelenFaturaOkuByUUIDResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GelenFaturaOkuByUUIDResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GelenFaturaOkuByUUIDResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GelenFaturaOkuByUUIDResponseBody
        ''' <summary>
        ''' The result is a single Invoice, or Nothing when the reply leaves the element out.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GelenFaturaOkuByUUIDResult As Invoice
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GelenFaturaOkuRequest
        ''' <summary>
        ''' GelenFaturaOku is the number-based counterpart of GelenFaturaOkuByUUID and returns the
        ''' same single Invoice type.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GelenFaturaOku", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GelenFaturaOkuRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GelenFaturaOkuRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' faturaNo is a required Long.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public faturaNo As Long
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GelenFaturaOkuResponse
        ''' <summary>
        ''' The reply element name is GelenFaturaOkuResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GelenFaturaOkuResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GelenFaturaOkuResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GelenFaturaOkuResponseBody
        ''' <summary>
        ''' The result is a single Invoice.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GelenFaturaOkuResult As Invoice
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GelenFaturaPdfAlRequest
        ''' <summary>
        ''' The GelenFaturaPdfAl body holds token and a required Long faturaNo.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GelenFaturaPdfAl", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GelenFaturaPdfAlRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GelenFaturaPdfAlRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' faturaNo is always written, even when it is 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public faturaNo As Long
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GelenFaturaPdfAlResponse
        ''' <summary>
        ''' The reply element name is GelenFaturaPdfAlResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GelenFaturaPdfAlResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GelenFaturaPdfAlResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GelenFaturaPdfAlResponseBody
        ''' <summary>
        ''' The result is a Byte array that travels as base64 text; an omitted element leaves
        ''' Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GelenFaturaPdfAlResult As Byte()
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GelenFaturaTumZarflarRequest
        ''' <summary>
        ''' The GelenFaturaTumZarflar body holds token and invuuid, a differently named String from
        ''' the uuid member used elsewhere.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GelenFaturaTumZarflar", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GelenFaturaTumZarflarRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GelenFaturaTumZarflarRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' invuuid keeps its exact spelling as the element name, because DataMember without a Name
        ''' uses the field name. Renaming the field would rename the element on the wire.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public invuuid As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GelenFaturaTumZarflarResponse
        ''' <summary>
        ''' The reply element name is GelenFaturaTumZarflarResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GelenFaturaTumZarflarResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GelenFaturaTumZarflarResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GelenFaturaTumZarflarResponseBody
        ''' <summary>
        ''' The result is an ArrayOfString, read as a list of strings.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GelenFaturaTumZarflarResult As ArrayOfString
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GelenFaturaUblGetirByUUIDRequest
        ''' <summary>
        ''' GelenFaturaUblGetirByUUID takes token and uuid.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GelenFaturaUblGetirByUUID", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GelenFaturaUblGetirByUUIDRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GelenFaturaUblGetirByUUIDRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' uuid is an optional String.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public uuid As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GelenFaturaUblGetirByUUIDResponse
        ''' <summary>
        ''' The reply element name is GelenFaturaUblGetirByUUIDResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GelenFaturaUblGetirByUUIDResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GelenFaturaUblGetirByUUIDResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GelenFaturaUblGetirByUUIDResponseBody
        ''' <summary>
        ''' The result is a single String, or Nothing when the element is missing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GelenFaturaUblGetirByUUIDResult As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GelenFaturaYanitlaRequest
        ''' <summary>
        ''' The GelenFaturaYanitla body has four members: token, a required Long faturaNo, and two
        ''' optional strings. Its response contract is empty.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GelenFaturaYanitla", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GelenFaturaYanitlaRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GelenFaturaYanitlaRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' faturaNo is a required Long, so 0 is sent when it is unset.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public faturaNo As Long
        ''' <summary>
        ''' faturaYaniti is a String at Order 2 and is omitted when it is Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public faturaYaniti As String
        ''' <summary>
        ''' yanitAciklamasi is a String at Order 3. When both strings are Nothing, only token and
        ''' faturaNo remain in the body.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public yanitAciklamasi As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GelenFaturaYanitlaResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GelenIrsaliyeArsivdenGeriAlRequest
        ''' <summary>
        ''' GelenIrsaliyeArsivdenGeriAl mirrors the GelenFatura variant: it takes token and uuid and
        ''' has an empty response.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GelenIrsaliyeArsivdenGeriAl", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GelenIrsaliyeArsivdenGeriAlRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GelenIrsaliyeArsivdenGeriAlRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' uuid is an optional String.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public uuid As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GelenIrsaliyeArsivdenGeriAlResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GelenIrsaliyeArsiveGonderRequest
        ''' <summary>
        ''' GelenIrsaliyeArsiveGonder takes token and uuid and has an empty response.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GelenIrsaliyeArsiveGonder", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GelenIrsaliyeArsiveGonderRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GelenIrsaliyeArsiveGonderRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' uuid is an optional String.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public uuid As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GelenIrsaliyeArsiveGonderResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GelenIrsaliyeFaturaAraRequest
        ''' <summary>
        ''' The GelenIrsaliyeFaturaAra body has the same five-member layout as the GelenFaturaAra
        ''' requests, but its result type is DespatchInvoiceListReturnType.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GelenIrsaliyeFaturaAra", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GelenIrsaliyeFaturaAraRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GelenIrsaliyeFaturaAraRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' baslangicNo is a required Integer.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public baslangicNo As Integer
        ''' <summary>
        ''' kimlikNo is an optional String.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public kimlikNo As String
        ''' <summary>
        ''' baslangicTarihi is a required Date.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=3)>  _
        Public baslangicTarihi As Date
        ''' <summary>
        ''' bitisTarihi is a required Date.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=4)>  _
        Public bitisTarihi As Date
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GelenIrsaliyeFaturaAraResponse
        ''' <summary>
        ''' The reply element name is GelenIrsaliyeFaturaAraResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GelenIrsaliyeFaturaAraResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GelenIrsaliyeFaturaAraResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GelenIrsaliyeFaturaAraResponseBody
        ''' <summary>
        ''' The result is a DespatchInvoiceListReturnType, a single object rather than an array, so
        ''' the shape differs from the Invoice array results of the GelenFaturaAra requests.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GelenIrsaliyeFaturaAraResult As DespatchInvoiceListReturnType
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GelenIrsaliyeFaturaOkuRequest
        ''' <summary>
        ''' The GelenIrsaliyeFaturaOku body holds token, an InvoiceQueryType called type, and a
        ''' String value.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GelenIrsaliyeFaturaOku", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GelenIrsaliyeFaturaOkuRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GelenIrsaliyeFaturaOkuRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' type is declared with EmitDefaultValue false. If InvoiceQueryType is an enum, its zero
        ''' value is its default and would be left out of the request, not sent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public type As InvoiceQueryType
        ''' <summary>
        ''' value is a String at Order 2 and is omitted when it is Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public value As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GelenIrsaliyeFaturaOkuResponse
        ''' <summary>
        ''' The reply element name is GelenIrsaliyeFaturaOkuResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GelenIrsaliyeFaturaOkuResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GelenIrsaliyeFaturaOkuResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GelenIrsaliyeFaturaOkuResponseBody
        ''' <summary>
        ''' The result is a DespatchInvoiceReturnType, the same type that UBLIrsaliyeFaturaGonder
        ''' and GidenIrsaliyeFaturaOku return.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GelenIrsaliyeFaturaOkuResult As DespatchInvoiceReturnType
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GelenIrsaliyePdfAlRequest
        ''' <summary>
        ''' The GelenIrsaliyePdfAl body holds token and a required Long irsaliyeNo.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GelenIrsaliyePdfAl", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GelenIrsaliyePdfAlRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GelenIrsaliyePdfAlRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' irsaliyeNo is a required Long and is sent as 0 when it is unset.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public irsaliyeNo As Long
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GelenIrsaliyePdfAlResponse
        ''' <summary>
        ''' The reply element name is GelenIrsaliyePdfAlResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GelenIrsaliyePdfAlResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GelenIrsaliyePdfAlResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GelenIrsaliyePdfAlResponseBody
        ''' <summary>
        ''' The result is a base64-encoded Byte array, or Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GelenIrsaliyePdfAlResult As Byte()
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GelenIrsaliyePdfHtmlAlRequest
        ''' <summary>
        ''' The GelenIrsaliyePdfHtmlAl body uses the same type-and-value selector as
        ''' GelenIrsaliyeFaturaOku.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GelenIrsaliyePdfHtmlAl", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GelenIrsaliyePdfHtmlAlRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GelenIrsaliyePdfHtmlAlRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' type is an InvoiceQueryType with EmitDefaultValue false, so a default value is not
        ''' written.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public type As InvoiceQueryType
        ''' <summary>
        ''' value is an optional String.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public value As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GelenIrsaliyePdfHtmlAlResponse
        ''' <summary>
        ''' The reply element name is GelenIrsaliyePdfHtmlAlResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GelenIrsaliyePdfHtmlAlResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GelenIrsaliyePdfHtmlAlResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GelenIrsaliyePdfHtmlAlResponseBody
        ''' <summary>
        ''' The result is a pdfHtmlReturnType; GidenIrsaliyePdfHtmlAl returns the same type.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GelenIrsaliyePdfHtmlAlResult As pdfHtmlReturnType
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GelenIrsaliyeYanitlaRequest
        ''' <summary>
        ''' The GelenIrsaliyeYanitla body has four members: token, a required Long irsaliyeId, and
        ''' two optional strings. Its response is empty.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GelenIrsaliyeYanitla", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GelenIrsaliyeYanitlaRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GelenIrsaliyeYanitlaRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' irsaliyeId is a required Long.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public irsaliyeId As Long
        ''' <summary>
        ''' irsaliyeYaniti is a String at Order 2 and is dropped when it is Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public irsaliyeYaniti As String
        ''' <summary>
        ''' yanitAciklamasi is a String at Order 3 and is dropped when it is Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public yanitAciklamasi As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GelenIrsaliyeYanitlaResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetCreditInvoiceTotalRequest
        ''' <summary>
        ''' GetCreditInvoiceTotal has the same credential-based body as EBaseGetCreditInvoiceTotal,
        ''' with username, password and taxIdNo and no token.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetCreditInvoiceTotal", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetCreditInvoiceTotalRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetCreditInvoiceTotalRequestBody
        ''' <summary>
        ''' username is at Order 0, where most bodies here have their token.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public username As String
        ''' <summary>
        ''' password is at Order 1 and is omitted when it is Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public password As String
        ''' <summary>
        ''' taxIdNo is at Order 2 and is omitted when it is Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public taxIdNo As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetCreditInvoiceTotalResponse
        ''' <summary>
        ''' The reply element name is GetCreditInvoiceTotalResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetCreditInvoiceTotalResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetCreditInvoiceTotalResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetCreditInvoiceTotalResponseBody
        ''' <summary>
        ''' The result is an array of CrmInvoice, the same shape as the EBase variant's result.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetCreditInvoiceTotalResult As CrmInvoice()
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenFaturaAraParentIhracatRequest
        ''' <summary>
        ''' The GidenFaturaAraParentIhracat body holds token and two required dates, with no
        ''' baslangicNo or kimlikNo.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenFaturaAraParentIhracat", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenFaturaAraParentIhracatRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenFaturaAraParentIhracatRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' baslangicTarihi is a required Date at Order 1.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public baslangicTarihi As Date
        ''' <summary>
        ''' bitisTarihi is a required Date at Order 2.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public bitisTarihi As Date
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenFaturaAraParentIhracatResponse
        ''' <summary>
        ''' The reply element name is GidenFaturaAraParentIhracatResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenFaturaAraParentIhracatResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenFaturaAraParentIhracatResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenFaturaAraParentIhracatResponseBody
        ''' <summary>
        ''' The result is an array of Invoice.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GidenFaturaAraParentIhracatResult As Invoice()
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenFaturaAraRequest
        ''' <summary>
        ''' The GidenFaturaAra body has the same five-member layout as GelenFaturaAra.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenFaturaAra", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenFaturaAraRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenFaturaAraRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' baslangicNo is a required Integer.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public baslangicNo As Integer
        ''' <summary>
        ''' kimlikNo is an optional String.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public kimlikNo As String
        ''' <summary>
        ''' baslangicTarihi is a required Date.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=3)>  _
        Public baslangicTarihi As Date
        ''' <summary>
        ''' bitisTarihi is a required Date.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=4)>  _
        Public bitisTarihi As Date
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenFaturaAraResponse
        ''' <summary>
        ''' The reply element name is GidenFaturaAraResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenFaturaAraResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenFaturaAraResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenFaturaAraResponseBody
        ''' <summary>
        ''' The result is an array of Invoice.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GidenFaturaAraResult As Invoice()
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenFaturaArsivdenGeriAlRequest
        ''' <summary>
        ''' GidenFaturaArsivdenGeriAl takes token and uuid and has an empty response contract.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenFaturaArsivdenGeriAl", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenFaturaArsivdenGeriAlRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenFaturaArsivdenGeriAlRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' uuid is an optional String.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public uuid As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenFaturaArsivdenGeriAlResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenFaturaArsiveGonderRequest
        ''' <summary>
        ''' GidenFaturaArsiveGonder takes token and uuid and has an empty response contract.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenFaturaArsiveGonder", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenFaturaArsiveGonderRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenFaturaArsiveGonderRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' uuid is an optional String.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public uuid As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenFaturaArsiveGonderResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenFaturaBeyannameGuncelleByUUIDRequest
        ''' <summary>
        ''' The GidenFaturaBeyannameGuncelleByUUID body has five members. Here uuid comes last, at
        ''' Order 4, after the beyanname fields, unlike the other ByUUID bodies where it sits at
        ''' Order 1.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenFaturaBeyannameGuncelleByUUID", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenFaturaBeyannameGuncelleByUUIDRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenFaturaBeyannameGuncelleByUUIDRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' beyannameNo is a String at Order 1 and is omitted when it is Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public beyannameNo As String
        ''' <summary>
        ''' beyannameTarihi is a required Date, sent as Date.MinValue if unset.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public beyannameTarihi As Date
        ''' <summary>
        ''' intacTarihi is a required Date at Order 3.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=3)>  _
        Public intacTarihi As Date
        ''' <summary>
        ''' uuid is at Order 4. If it is Nothing, the element is dropped and the body ends at
        ''' intacTarihi.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public uuid As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenFaturaBeyannameGuncelleByUUIDResponse
        ''' <summary>
        ''' The reply element name is GidenFaturaBeyannameGuncelleByUUIDResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenFaturaBeyannameGuncelleByUUIDResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenFaturaBeyannameGuncelleByUUIDResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenFaturaBeyannameGuncelleByUUIDResponseBody
        ''' <summary>
        ''' The result is an InvoiceReturnType.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GidenFaturaBeyannameGuncelleByUUIDResult As InvoiceReturnType
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenFaturaBeyannameGuncelleRequest
        ''' <summary>
        ''' GidenFaturaBeyannameGuncelle has the same four leading members as the ByUUID variant,
        ''' but identifies the document by a required Long invoiceId at Order 4.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenFaturaBeyannameGuncelle", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenFaturaBeyannameGuncelleRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenFaturaBeyannameGuncelleRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' beyannameNo is an optional String.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public beyannameNo As String
        ''' <summary>
        ''' beyannameTarihi is a required Date.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public beyannameTarihi As Date
        ''' <summary>
        ''' intacTarihi is a required Date.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=3)>  _
        Public intacTarihi As Date
        ''' <summary>
        ''' invoiceId is a required Long and is written as 0 when it is unset.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=4)>  _
        Public invoiceId As Long
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenFaturaBeyannameGuncelleResponse
        ''' <summary>
        ''' The reply element name is GidenFaturaBeyannameGuncelleResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenFaturaBeyannameGuncelleResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenFaturaBeyannameGuncelleResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenFaturaBeyannameGuncelleResponseBody
        ''' <summary>
        ''' The result is an InvoiceReturnType.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GidenFaturaBeyannameGuncelleResult As InvoiceReturnType
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenFaturaDurumSorgula2Request
        ''' <summary>
        ''' GidenFaturaDurumSorgula2 takes token and a required Long faturaNo.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenFaturaDurumSorgula2", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenFaturaDurumSorgula2RequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenFaturaDurumSorgula2RequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' faturaNo is a required Long.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public faturaNo As Long
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenFaturaDurumSorgula2Response
        ''' <summary>
        ''' The reply element name is GidenFaturaDurumSorgula2Response.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenFaturaDurumSorgula2Response", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenFaturaDurumSorgula2ResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenFaturaDurumSorgula2ResponseBody
        ''' <summary>
        ''' The result is an InvoiceReturnType, whereas GidenFaturaDurumSorgula returns an Invoice
        ''' for the same request shape.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GidenFaturaDurumSorgula2Result As InvoiceReturnType
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenFaturaDurumSorgulaRequest
        ''' <summary>
        ''' GidenFaturaDurumSorgula has the same request body as version 2, and only its result type
        ''' differs.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenFaturaDurumSorgula", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenFaturaDurumSorgulaRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenFaturaDurumSorgulaRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' faturaNo is a required Long.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public faturaNo As Long
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenFaturaDurumSorgulaResponse
        ''' <summary>
        ''' The reply element name is GidenFaturaDurumSorgulaResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenFaturaDurumSorgulaResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenFaturaDurumSorgulaResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenFaturaDurumSorgulaResponseBody
        ''' <summary>
        ''' The result is a single Invoice.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GidenFaturaDurumSorgulaResult As Invoice
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenFaturaHtmlAlRequest
        ''' <summary>
        ''' GidenFaturaHtmlAl takes token and a required Long faturaNo.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenFaturaHtmlAl", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenFaturaHtmlAlRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenFaturaHtmlAlRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' faturaNo is a required Long.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public faturaNo As Long
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenFaturaHtmlAlResponse
        ''' <summary>
        ''' The reply element name is GidenFaturaHtmlAlResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenFaturaHtmlAlResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenFaturaHtmlAlResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenFaturaHtmlAlResponseBody
        ''' <summary>
        ''' The result is a String, or Nothing when the element is absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GidenFaturaHtmlAlResult As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenFaturaOkuByErpRefRequest
        ''' <summary>
        ''' The GidenFaturaOkuByErpRef body selects by the String erpRef.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenFaturaOkuByErpRef", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenFaturaOkuByErpRefRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenFaturaOkuByErpRefRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' erpRef is dropped when it is Nothing, which leaves a body holding only the token.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public erpRef As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenFaturaOkuByErpRefResponse
        ''' <summary>
        ''' The reply element name is GidenFaturaOkuByErpRefResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenFaturaOkuByErpRefResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenFaturaOkuByErpRefResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenFaturaOkuByErpRefResponseBody
        ''' <summary>
        ''' The result is a single Invoice.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GidenFaturaOkuByErpRefResult As Invoice
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenFaturaOkuByInvoiceRefRequest
        ''' <summary>
        ''' The GidenFaturaOkuByInvoiceRef body selects by the String invoiceRef.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenFaturaOkuByInvoiceRef", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenFaturaOkuByInvoiceRefRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenFaturaOkuByInvoiceRefRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' invoiceRef is an optional String.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public invoiceRef As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenFaturaOkuByInvoiceRefResponse
        ''' <summary>
        ''' The reply element name is GidenFaturaOkuByInvoiceRefResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenFaturaOkuByInvoiceRefResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenFaturaOkuByInvoiceRefResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenFaturaOkuByInvoiceRefResponseBody
        ''' <summary>
        ''' The result is a single Invoice.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GidenFaturaOkuByInvoiceRefResult As Invoice
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenFaturaOkuByUUIDNoContentRequest
        ''' <summary>
        ''' GidenFaturaOkuByUUIDNoContent has the same token-and-uuid body as GidenFaturaOkuByUUID
        ''' and the same Invoice result type.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenFaturaOkuByUUIDNoContent", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenFaturaOkuByUUIDNoContentRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenFaturaOkuByUUIDNoContentRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' uuid is an optional String.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public uuid As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenFaturaOkuByUUIDNoContentResponse
        ''' <summary>
        ''' The reply element name is GidenFaturaOkuByUUIDNoContentResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenFaturaOkuByUUIDNoContentResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenFaturaOkuByUUIDNoContentResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenFaturaOkuByUUIDNoContentResponseBody
        ''' <summary>
        ''' The result is a single Invoice.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GidenFaturaOkuByUUIDNoContentResult As Invoice
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenFaturaOkuByUUIDRequest
        ''' <summary>
        ''' GidenFaturaOkuByUUID takes token and uuid.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenFaturaOkuByUUID", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenFaturaOkuByUUIDRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenFaturaOkuByUUIDRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' uuid is an optional String.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public uuid As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenFaturaOkuByUUIDResponse
        ''' <summary>
        ''' The reply element name is GidenFaturaOkuByUUIDResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenFaturaOkuByUUIDResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenFaturaOkuByUUIDResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenFaturaOkuByUUIDResponseBody
        ''' <summary>
        ''' The result is a single Invoice.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GidenFaturaOkuByUUIDResult As Invoice
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenFaturaOkuNoContentRequest
        ''' <summary>
        ''' GidenFaturaOkuNoContent is the number-based counterpart of the ByUUID NoContent call and
        ''' takes a required Long faturaNo.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenFaturaOkuNoContent", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenFaturaOkuNoContentRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenFaturaOkuNoContentRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' faturaNo is a required Long.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public faturaNo As Long
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenFaturaOkuNoContentResponse
        ''' <summary>
        ''' The reply element name is GidenFaturaOkuNoContentResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenFaturaOkuNoContentResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenFaturaOkuNoContentResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenFaturaOkuNoContentResponseBody
        ''' <summary>
        ''' The result is a single Invoice.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GidenFaturaOkuNoContentResult As Invoice
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenFaturaOkuRequest
        ''' <summary>
        ''' GidenFaturaOku takes token and a required Long faturaNo.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenFaturaOku", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenFaturaOkuRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenFaturaOkuRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' faturaNo is a required Long.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public faturaNo As Long
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenFaturaOkuResponse
        ''' <summary>
        ''' The reply element name is GidenFaturaOkuResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenFaturaOkuResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenFaturaOkuResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenFaturaOkuResponseBody
        ''' <summary>
        ''' The result is a single Invoice.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GidenFaturaOkuResult As Invoice
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenFaturaPdfAlByErpRefInvoiceRefRequest
        ''' <summary>
        ''' The GidenFaturaPdfAlByErpRefInvoiceRef body has four members: token, then erpRef,
        ''' invoiceRef and vknOrTckn, all optional strings.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenFaturaPdfAlByErpRefInvoiceRef", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenFaturaPdfAlByErpRefInvoiceRefRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenFaturaPdfAlByErpRefInvoiceRefRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' erpRef is at Order 1 and is omitted when it is Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public erpRef As String
        ''' <summary>
        ''' invoiceRef is at Order 2 and is omitted when it is Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public invoiceRef As String
        ''' <summary>
        ''' vknOrTckn is at Order 3. Any combination of the three strings may be left out, and the
        ''' elements still present keep their relative order.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public vknOrTckn As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenFaturaPdfAlByErpRefInvoiceRefResponse
        ''' <summary>
        ''' The reply element name is GidenFaturaPdfAlByErpRefInvoiceRefResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenFaturaPdfAlByErpRefInvoiceRefResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenFaturaPdfAlByErpRefInvoiceRefResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenFaturaPdfAlByErpRefInvoiceRefResponseBody
        ''' <summary>
        ''' The result is a pdfReturnType, unlike GidenFaturaPdfAl, which returns a raw Byte array.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GidenFaturaPdfAlByErpRefInvoiceRefResult As pdfReturnType
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenFaturaPdfAlRequest
        ''' <summary>
        ''' GidenFaturaPdfAl takes token and a required Long faturaNo.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenFaturaPdfAl", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenFaturaPdfAlRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenFaturaPdfAlRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' faturaNo is a required Long.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public faturaNo As Long
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenFaturaPdfAlResponse
        ''' <summary>
        ''' The reply element name is GidenFaturaPdfAlResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenFaturaPdfAlResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenFaturaPdfAlResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenFaturaPdfAlResponseBody
        ''' <summary>
        ''' The result is a base64-encoded Byte array, or Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GidenFaturaPdfAlResult As Byte()
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenFaturaTumZarflarRequest
        ''' <summary>
        ''' The GidenFaturaTumZarflar body holds token and invuuid, the same shape as
        ''' GelenFaturaTumZarflar.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenFaturaTumZarflar", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenFaturaTumZarflarRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenFaturaTumZarflarRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' invuuid is an optional String whose field name is also its element name.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public invuuid As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenFaturaTumZarflarResponse
        ''' <summary>
        ''' The reply element name is GidenFaturaTumZarflarResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenFaturaTumZarflarResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenFaturaTumZarflarResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenFaturaTumZarflarResponseBody
        ''' <summary>
        ''' The result is an ArrayOfString.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GidenFaturaTumZarflarResult As ArrayOfString
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenFaturaUblGetirByUUIDRequest
        ''' <summary>
        ''' GidenFaturaUblGetirByUUID takes token and uuid.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenFaturaUblGetirByUUID", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenFaturaUblGetirByUUIDRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenFaturaUblGetirByUUIDRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' uuid is an optional String.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public uuid As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenFaturaUblGetirByUUIDResponse
        ''' <summary>
        ''' The reply element name is GidenFaturaUblGetirByUUIDResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenFaturaUblGetirByUUIDResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenFaturaUblGetirByUUIDResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenFaturaUblGetirByUUIDResponseBody
        ''' <summary>
        ''' The result is a String, or Nothing when it is omitted.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GidenFaturaUblGetirByUUIDResult As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenIhracatFaturaOkuByParentRequest
        ''' <summary>
        ''' GidenIhracatFaturaOkuByParent takes token and a required Long faturaNo.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenIhracatFaturaOkuByParent", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenIhracatFaturaOkuByParentRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenIhracatFaturaOkuByParentRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' faturaNo is a required Long.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public faturaNo As Long
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenIhracatFaturaOkuByParentResponse
        ''' <summary>
        ''' The reply element name is GidenIhracatFaturaOkuByParentResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenIhracatFaturaOkuByParentResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenIhracatFaturaOkuByParentResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenIhracatFaturaOkuByParentResponseBody
        ''' <summary>
        ''' The result is a single Invoice.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GidenIhracatFaturaOkuByParentResult As Invoice
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenIrsaliyeArsivdenGeriAlRequest
        ''' <summary>
        ''' GidenIrsaliyeArsivdenGeriAl takes token and uuid and has an empty response.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenIrsaliyeArsivdenGeriAl", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenIrsaliyeArsivdenGeriAlRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenIrsaliyeArsivdenGeriAlRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' uuid is an optional String.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public uuid As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenIrsaliyeArsivdenGeriAlResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenIrsaliyeArsiveGonderRequest
        ''' <summary>
        ''' GidenIrsaliyeArsiveGonder takes token and uuid and has an empty response.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenIrsaliyeArsiveGonder", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenIrsaliyeArsiveGonderRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenIrsaliyeArsiveGonderRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' uuid is an optional String.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public uuid As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenIrsaliyeArsiveGonderResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenIrsaliyeFaturaAraRequest
        ''' <summary>
        ''' The GidenIrsaliyeFaturaAra body has the same five members as GelenIrsaliyeFaturaAra and
        ''' returns the same list type.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenIrsaliyeFaturaAra", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenIrsaliyeFaturaAraRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenIrsaliyeFaturaAraRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' baslangicNo is a required Integer.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public baslangicNo As Integer
        ''' <summary>
        ''' kimlikNo is an optional String.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public kimlikNo As String
        ''' <summary>
        ''' baslangicTarihi is a required Date.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=3)>  _
        Public baslangicTarihi As Date
        ''' <summary>
        ''' bitisTarihi is a required Date.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=4)>  _
        Public bitisTarihi As Date
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenIrsaliyeFaturaAraResponse
        ''' <summary>
        ''' The reply element name is GidenIrsaliyeFaturaAraResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenIrsaliyeFaturaAraResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenIrsaliyeFaturaAraResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenIrsaliyeFaturaAraResponseBody
        ''' <summary>
        ''' The result is a DespatchInvoiceListReturnType.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GidenIrsaliyeFaturaAraResult As DespatchInvoiceListReturnType
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenIrsaliyeFaturaOkuRequest
        ''' <summary>
        ''' The GidenIrsaliyeFaturaOku body uses the InvoiceQueryType-and-value selector.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenIrsaliyeFaturaOku", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenIrsaliyeFaturaOkuRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenIrsaliyeFaturaOkuRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' type is not written when it holds its default value, because EmitDefaultValue is false.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public type As InvoiceQueryType
        ''' <summary>
        ''' value is an optional String.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public value As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenIrsaliyeFaturaOkuResponse
        ''' <summary>
        ''' The reply element name is GidenIrsaliyeFaturaOkuResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenIrsaliyeFaturaOkuResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenIrsaliyeFaturaOkuResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenIrsaliyeFaturaOkuResponseBody
        ''' <summary>
        ''' The result is a DespatchInvoiceReturnType.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GidenIrsaliyeFaturaOkuResult As DespatchInvoiceReturnType
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenIrsaliyePdfAlRequest
        ''' <summary>
        ''' The GidenIrsaliyePdfAl body holds token and a required Long named dispatchId, a
        ''' different name from irsaliyeNo in the incoming counterpart.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenIrsaliyePdfAl", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenIrsaliyePdfAlRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenIrsaliyePdfAlRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' dispatchId is a required Long and is sent as 0 when it is unset.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public dispatchId As Long
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenIrsaliyePdfAlResponse
        ''' <summary>
        ''' The reply element name is GidenIrsaliyePdfAlResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenIrsaliyePdfAlResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenIrsaliyePdfAlResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenIrsaliyePdfAlResponseBody
        ''' <summary>
        ''' The result is a base64-encoded Byte array, or Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GidenIrsaliyePdfAlResult As Byte()
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenIrsaliyePdfHtmlAlRequest
        ''' <summary>
        ''' The GidenIrsaliyePdfHtmlAl body holds token, type and value.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenIrsaliyePdfHtmlAl", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenIrsaliyePdfHtmlAlRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenIrsaliyePdfHtmlAlRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' type is omitted when it holds its default value.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public type As InvoiceQueryType
        ''' <summary>
        ''' value is an optional String.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public value As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GidenIrsaliyePdfHtmlAlResponse
        ''' <summary>
        ''' The reply element name is GidenIrsaliyePdfHtmlAlResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GidenIrsaliyePdfHtmlAlResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GidenIrsaliyePdfHtmlAlResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GidenIrsaliyePdfHtmlAlResponseBody
        ''' <summary>
        ''' The result is a pdfHtmlReturnType.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GidenIrsaliyePdfHtmlAlResult As pdfHtmlReturnType
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class HataliFaturaTekrarGonderRequest
        ''' <summary>
        ''' HataliFaturaTekrarGonder takes token and a required Long invoiceId. Its response
        ''' contract is empty.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="HataliFaturaTekrarGonder", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As HataliFaturaTekrarGonderRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class HataliFaturaTekrarGonderRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' invoiceId is a required Long.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public invoiceId As Long
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class HataliFaturaTekrarGonderResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class IrsaliyeFaturaGonderRequest
        ''' <summary>
        ''' The IrsaliyeFaturaGonder body mirrors FaturaGonder, but with a DespatchInvoice in place
        ''' of an Invoice.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="IrsaliyeFaturaGonder", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As IrsaliyeFaturaGonderRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class IrsaliyeFaturaGonderRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' invoice is a DespatchInvoice at Order 1 and is omitted when it is Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public invoice As DespatchInvoice
        ''' <summary>
        ''' isDraft is a required Boolean, so False is always written.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public isDraft As Boolean
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class IrsaliyeFaturaGonderResponse
        ''' <summary>
        ''' The reply element name is IrsaliyeFaturaGonderResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="IrsaliyeFaturaGonderResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As IrsaliyeFaturaGonderResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class IrsaliyeFaturaGonderResponseBody
        ''' <summary>
        ''' The result is a SendDespatchInvoiceReturnType.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public IrsaliyeFaturaGonderResult As SendDespatchInvoiceReturnType
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class KayitliMukellefListeleRequest
        ''' <summary>
        ''' The KayitliMukellefListele body carries only the token.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="KayitliMukellefListele", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As KayitliMukellefListeleRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class KayitliMukellefListeleRequestBody
        ''' <summary>
        ''' The token is at Order 0. If it is Nothing, the body element is sent with no children.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class KayitliMukellefListeleResponse
        ''' <summary>
        ''' The reply element name is KayitliMukellefListeleResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="KayitliMukellefListeleResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As KayitliMukellefListeleResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class KayitliMukellefListeleResponseBody
        ''' <summary>
        ''' The result is an array of EFaturaMukellef, which is Nothing when absent and zero-length
        ''' when the element is present but empty.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public KayitliMukellefListeleResult As EFaturaMukellef()
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class ManuelFaturalariListeleRequest
        ''' <summary>
        ''' The ManuelFaturalariListele body holds token and two required dates.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="ManuelFaturalariListele", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As ManuelFaturalariListeleRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ManuelFaturalariListeleRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' baslangicTarihi is a required Date.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public baslangicTarihi As Date
        ''' <summary>
        ''' bitisTarihi is a required Date.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public bitisTarihi As Date
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class ManuelFaturalariListeleResponse
        ''' <summary>
        ''' The reply element name is ManuelFaturalariListeleResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="ManuelFaturalariListeleResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As ManuelFaturalariListeleResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ManuelFaturalariListeleResponseBody
        ''' <summary>
        ''' The result is an InvoiceListReturnType, a single wrapper object rather than an array.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public ManuelFaturalariListeleResult As InvoiceListReturnType
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class OkcRaporHazirlaRequest
        ''' <summary>
        ''' The OkcRaporHazirla body holds token, an OkcRapor and a required isDraft flag.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="OkcRaporHazirla", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As OkcRaporHazirlaRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class OkcRaporHazirlaRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' okcRapor is at Order 1 and is omitted when it is Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public okcRapor As OkcRapor
        ''' <summary>
        ''' isDraft is a required Boolean.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public isDraft As Boolean
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class OkcRaporHazirlaResponse
        ''' <summary>
        ''' The reply element name is OkcRaporHazirlaResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="OkcRaporHazirlaResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As OkcRaporHazirlaResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class OkcRaporHazirlaResponseBody
        ''' <summary>
        ''' The result is an OkcRaporReturnType.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public OkcRaporHazirlaResult As OkcRaporReturnType
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class OnayBekleyenGelenFaturaListeleRequest
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="OnayBekleyenGelenFaturaListele", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As OnayBekleyenGelenFaturaListeleRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class OnayBekleyenGelenFaturaListeleRequestBody
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class OnayBekleyenGelenFaturaListeleResponse
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="OnayBekleyenGelenFaturaListeleResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As OnayBekleyenGelenFaturaListeleResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class OnayBekleyenGelenFaturaListeleResponseBody
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public OnayBekleyenGelenFaturaListeleResult As Invoice()
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class OnayBekleyenGelenFaturaListeleVknTcknRequest
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="OnayBekleyenGelenFaturaListeleVknTckn", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As OnayBekleyenGelenFaturaListeleVknTcknRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class OnayBekleyenGelenFaturaListeleVknTcknRequestBody
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public taxOrIdNo As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class OnayBekleyenGelenFaturaListeleVknTcknResponse
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="OnayBekleyenGelenFaturaListeleVknTcknResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As OnayBekleyenGelenFaturaListeleVknTcknResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class OnayBekleyenGelenFaturaListeleVknTcknResponseBody
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public OnayBekleyenGelenFaturaListeleVknTcknResult As Invoice()
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class OnayBekleyenGelenIrsaliyeListeleRequest
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="OnayBekleyenGelenIrsaliyeListele", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As OnayBekleyenGelenIrsaliyeListeleRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class OnayBekleyenGelenIrsaliyeListeleRequestBody
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class OnayBekleyenGelenIrsaliyeListeleResponse
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="OnayBekleyenGelenIrsaliyeListeleResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As OnayBekleyenGelenIrsaliyeListeleResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class OnayBekleyenGelenIrsaliyeListeleResponseBody
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public OnayBekleyenGelenIrsaliyeListeleResult As DespatchInvoice()
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class OturumAcRequest
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="OturumAc", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As OturumAcRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class OturumAcRequestBody
        ''' <summary>
        ''' kullaniciAdi is at Order 0. TurkKep passes the gonderici's FaturaKullaniciAdi here as
        ''' the first argument.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public kullaniciAdi As String
        ''' <summary>
        ''' kullaniciSifresi is at Order 1 and receives FaturaSifre. A Nothing value drops the
        ''' element rather than sending it blank.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public kullaniciSifresi As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class OturumAcResponse
        ''' <summary>
        ''' The reply element name is OturumAcResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="OturumAcResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As OturumAcResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class OturumAcResponseBody
        ''' <summary>
        ''' OturumAcResult is the string TurkKep stores as its session token. An absent element
        ''' leaves it Nothing, and GetInstance treats an instance whose token is Nothing or empty as
        ''' one to replace.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public OturumAcResult As String
    End Class

    <System.Runtime.Serialization.DataContractAttribute(Name:="Passenger", [Namespace]:="http://tempuri.org/"), System.SerializableAttribute()>  _
    Partial Public Class Passenger
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        ''' <summary>
        ''' Unmapped Passenger content is kept here and written back on reserialization, so it
        ''' survives a round trip.
        ''' </summary>
        <System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
    End Class

    <System.Runtime.Serialization.DataContractAttribute(Name:="PaymentMeans", [Namespace]:="http://tempuri.org/"), System.SerializableAttribute()>  _
    Partial Public Class PaymentMeans
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        ''' <summary>
        ''' Unmapped PaymentMeans content is preserved in the same way through ExtensionData.
        ''' </summary>
        <System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
    End Class

    <System.Runtime.Serialization.DataContractAttribute(Name:="Representative", [Namespace]:="http://tempuri.org/"), System.SerializableAttribute()>  _
    Partial Public Class Representative
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        ''' <summary>
        ''' Unmapped Representative content is preserved in the same way through ExtensionData.
        ''' </summary>
        <System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class SendMailRequest
        ''' <summary>
        ''' The SendMail body uses userName and password instead of a session token, followed by to,
        ''' subject and body.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="SendMail", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As SendMailRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SendMailRequestBody
        ''' <summary>
        ''' userName is at Order 0, spelled with a capital N, unlike username in the credit-total
        ''' bodies. Element names follow each field's exact spelling.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public userName As String
        ''' <summary>
        ''' password is at Order 1.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public password As String
        ''' <summary>
        ''' The field is bracketed because To is a Visual Basic keyword. The brackets are not part
        ''' of the name, so the element is written as "to".
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public [to] As String
        ''' <summary>
        ''' subject is at Order 3 and is omitted when it is Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public subject As String
        ''' <summary>
        ''' This field is named body, like the Body members of the message contracts, but it is a
        ''' separate String data member. The name body does not clash with them because it sits on
        ''' the RequestBody class.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public body As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class SendMailResponse
        ''' <summary>
        ''' The reply element name is SendMailResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="SendMailResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As SendMailResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SendMailResponseBody
        ''' <summary>
        ''' SendMailResult is a required Boolean, so a reply without it fails to deserialize rather
        ''' than reading as False.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=0)>  _
        Public SendMailResult As Boolean
    End Class

    <System.Runtime.Serialization.DataContractAttribute(Name:="SgkInvoice", [Namespace]:="http://tempuri.org/"), System.SerializableAttribute()>  _
    Partial Public Class SgkInvoice
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        ''' <summary>
        ''' Unmapped SgkInvoice content is kept through ExtensionData.
        ''' </summary>
        <System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
    End Class

    <System.Runtime.Serialization.DataContractAttribute(Name:="Shipment", [Namespace]:="http://tempuri.org/"), System.SerializableAttribute()>  _
    Partial Public Class Shipment
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        ''' <summary>
        ''' Unmapped Shipment content is kept through ExtensionData.
        ''' </summary>
        <System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class TaslakFaturaAraRequest
        ''' <summary>
        ''' The TaslakFaturaAra body carries only the token.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="TaslakFaturaAra", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As TaslakFaturaAraRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class TaslakFaturaAraRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class TaslakFaturaAraResponse
        ''' <summary>
        ''' The reply element name is TaslakFaturaAraResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="TaslakFaturaAraResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As TaslakFaturaAraResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class TaslakFaturaAraResponseBody
        ''' <summary>
        ''' The result is an array of Invoice.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public TaslakFaturaAraResult As Invoice()
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class TaslakFaturaIptalEtByUUIDRequest
        ''' <summary>
        ''' TaslakFaturaIptalEtByUUID takes token and uuid and, unlike the number-based
        ''' TaslakFaturaIptalEt, returns an InvoiceReturnType.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="TaslakFaturaIptalEtByUUID", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As TaslakFaturaIptalEtByUUIDRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class TaslakFaturaIptalEtByUUIDRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' uuid is an optional String.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public uuid As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class TaslakFaturaIptalEtByUUIDResponse
        ''' <summary>
        ''' The reply element name is TaslakFaturaIptalEtByUUIDResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="TaslakFaturaIptalEtByUUIDResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As TaslakFaturaIptalEtByUUIDResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class TaslakFaturaIptalEtByUUIDResponseBody
        ''' <summary>
        ''' The result is an InvoiceReturnType.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public TaslakFaturaIptalEtByUUIDResult As InvoiceReturnType
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class TaslakFaturaIptalEtRequest
        ''' <summary>
        ''' TaslakFaturaIptalEt takes a required Long faturaNo, and its response contract is empty.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="TaslakFaturaIptalEt", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As TaslakFaturaIptalEtRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class TaslakFaturaIptalEtRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' faturaNo is a required Long.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public faturaNo As Long
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class TaslakFaturaIptalEtResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class TaslakFaturaOnaylaByUUIDRequest
        ''' <summary>
        ''' TaslakFaturaOnaylaByUUID takes token and uuid and returns an InvoiceReturnType.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="TaslakFaturaOnaylaByUUID", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As TaslakFaturaOnaylaByUUIDRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class TaslakFaturaOnaylaByUUIDRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' uuid is an optional String.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public uuid As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class TaslakFaturaOnaylaByUUIDResponse
        ''' <summary>
        ''' The reply element name is TaslakFaturaOnaylaByUUIDResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="TaslakFaturaOnaylaByUUIDResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As TaslakFaturaOnaylaByUUIDResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class TaslakFaturaOnaylaByUUIDResponseBody
        ''' <summary>
        ''' The result is an InvoiceReturnType.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public TaslakFaturaOnaylaByUUIDResult As InvoiceReturnType
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class TaslakFaturaOnaylaRequest
        ''' <summary>
        ''' TaslakFaturaOnayla takes a required Long faturaNo, and its response contract is empty.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="TaslakFaturaOnayla", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As TaslakFaturaOnaylaRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class TaslakFaturaOnaylaRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' faturaNo is a required Long.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public faturaNo As Long
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class TaslakFaturaOnaylaResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class TaslakIrsaliyeAraRequest
        ''' <summary>
        ''' The TaslakIrsaliyeAra body carries only the token.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="TaslakIrsaliyeAra", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As TaslakIrsaliyeAraRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class TaslakIrsaliyeAraRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class TaslakIrsaliyeAraResponse
        ''' <summary>
        ''' The reply element name is TaslakIrsaliyeAraResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="TaslakIrsaliyeAraResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As TaslakIrsaliyeAraResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class TaslakIrsaliyeAraResponseBody
        ''' <summary>
        ''' The result is an array of DespatchInvoice.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public TaslakIrsaliyeAraResult As DespatchInvoice()
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class TaslakIrsaliyeIptalEtRequest
        ''' <summary>
        ''' TaslakIrsaliyeIptalEt takes a required Long IrsaliyeNo, and its response contract is
        ''' empty.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="TaslakIrsaliyeIptalEt", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As TaslakIrsaliyeIptalEtRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class TaslakIrsaliyeIptalEtRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' IrsaliyeNo starts with a capital I, unlike irsaliyeNo in TaslakIrsaliyeOnayla. The
        ''' element name follows the field spelling exactly, so the two bodies send differently
        ''' named elements.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public IrsaliyeNo As Long
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class TaslakIrsaliyeIptalEtResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class TaslakIrsaliyeOnaylaRequest
        ''' <summary>
        ''' TaslakIrsaliyeOnayla takes a required Long irsaliyeNo, and its response contract is
        ''' empty.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="TaslakIrsaliyeOnayla", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As TaslakIrsaliyeOnaylaRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class TaslakIrsaliyeOnaylaRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' irsaliyeNo is a required Long.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public irsaliyeNo As Long
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class TaslakIrsaliyeOnaylaResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class UBLFaturaGonder2Request
        ''' <summary>
        ''' The UBLFaturaGonder2 body has the same six members as UBLFaturaGonder but returns an
        ''' InvoiceReturnType instead of a bare Long.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="UBLFaturaGonder2", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As UBLFaturaGonder2RequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class UBLFaturaGonder2RequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' ublFatura carries the UBL document as a String and is omitted when it is Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public ublFatura As String
        ''' <summary>
        ''' receiverAlias is an optional String at Order 2.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public receiverAlias As String
        ''' <summary>
        ''' isDraft is a required Boolean.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=3)>  _
        Public isDraft As Boolean
        ''' <summary>
        ''' isEArchiveInvoice is a required Boolean.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=4)>  _
        Public isEArchiveInvoice As Boolean
        ''' <summary>
        ''' eArchiveSendMethod is a required Long at Order 5.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=5)>  _
        Public eArchiveSendMethod As Long
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class UBLFaturaGonder2Response
        ''' <summary>
        ''' The reply element name is UBLFaturaGonder2Response.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="UBLFaturaGonder2Response", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As UBLFaturaGonder2ResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class UBLFaturaGonder2ResponseBody
        ''' <summary>
        ''' The result is an InvoiceReturnType.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public UBLFaturaGonder2Result As InvoiceReturnType
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class UBLFaturaGonder3Request
        ''' <summary>
        ''' The UBLFaturaGonder3 body repeats the UBLFaturaGonder2 members and adds an optional
        ''' xsltName at Order 6.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="UBLFaturaGonder3", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As UBLFaturaGonder3RequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class UBLFaturaGonder3RequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' ublFatura is an optional String.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public ublFatura As String
        ''' <summary>
        ''' receiverAlias is an optional String.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public receiverAlias As String
        ''' <summary>
        ''' isDraft is a required Boolean.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=3)>  _
        Public isDraft As Boolean
        ''' <summary>
        ''' isEArchiveInvoice is a required Boolean.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=4)>  _
        Public isEArchiveInvoice As Boolean
        ''' <summary>
        ''' eArchiveSendMethod is a required Long.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=5)>  _
        Public eArchiveSendMethod As Long
        ''' <summary>
        ''' xsltName is the last element. When it is Nothing the body matches UBLFaturaGonder2 apart
        ''' from the element name.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=6)>  _
        Public xsltName As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class UBLFaturaGonder3Response
        ''' <summary>
        ''' The reply element name is UBLFaturaGonder3Response.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="UBLFaturaGonder3Response", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As UBLFaturaGonder3ResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class UBLFaturaGonder3ResponseBody
        ''' <summary>
        ''' The result is an InvoiceReturnType.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public UBLFaturaGonder3Result As InvoiceReturnType
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class UBLFaturaGonderRequest
        ''' <summary>
        ''' This is the request that TurkKep's SendFatura and SendArsiv use. They call it with the
        ''' arguments token, UBL text, receiver alias, isDraft, isEArchiveInvoice and
        ''' eArchiveSendMethod, in the same order as the body members below.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="UBLFaturaGonder", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As UBLFaturaGonderRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class UBLFaturaGonderRequestBody
        ''' <summary>
        ''' The token is at Order 0 and receives TurkKep's _token.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' ublFatura receives the XmlDonus.Xml string. TurkKep makes this call only after checking
        ''' that Xml is not Nothing, so the element is always present in those calls.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public ublFatura As String
        ''' <summary>
        ''' receiverAlias is an optional String at Order 2.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public receiverAlias As String
        ''' <summary>
        ''' isDraft is required. TurkKep passes False from both send methods, so the value False is
        ''' always written explicitly.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=3)>  _
        Public isDraft As Boolean
        ''' <summary>
        ''' isEArchiveInvoice is required. It is the only argument that differs between TurkKep's
        ''' two senders: SendFatura passes False and SendArsiv passes True.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=4)>  _
        Public isEArchiveInvoice As Boolean
        ''' <summary>
        ''' eArchiveSendMethod is a required Long at Order 5. Both TurkKep send methods pass 1.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=5)>  _
        Public eArchiveSendMethod As Long
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class UBLFaturaGonderResponse
        ''' <summary>
        ''' The reply element name is UBLFaturaGonderResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="UBLFaturaGonderResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As UBLFaturaGonderResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class UBLFaturaGonderResponseBody
        ''' <summary>
        ''' This is the required Long that TurkKep reads as uuId and checks for being above zero
        ''' before querying the invoice number. A reply missing this element raises a serialization
        ''' error, which TurkKep's inner catch turns into a Hata result.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=0)>  _
        Public UBLFaturaGonderResult As Long
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class UBLIrsaliyeFaturaGonderRequest
        ''' <summary>
        ''' The UBLIrsaliyeFaturaGonder body has four members: token, ublFatura, receiverAlias and
        ''' isDraft, with no e-archive flags.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="UBLIrsaliyeFaturaGonder", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As UBLIrsaliyeFaturaGonderRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class UBLIrsaliyeFaturaGonderRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' ublFatura is an optional String.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public ublFatura As String
        ''' <summary>
        ''' receiverAlias is an optional String.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public receiverAlias As String
        ''' <summary>
        ''' isDraft is a required Boolean.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=3)>  _
        Public isDraft As Boolean
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class UBLIrsaliyeFaturaGonderResponse
        ''' <summary>
        ''' The reply element name is UBLIrsaliyeFaturaGonderResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="UBLIrsaliyeFaturaGonderResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As UBLIrsaliyeFaturaGonderResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class UBLIrsaliyeFaturaGonderResponseBody
        ''' <summary>
        ''' The result is a DespatchInvoiceReturnType.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public UBLIrsaliyeFaturaGonderResult As DespatchInvoiceReturnType
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class YeniGelenFaturaAlindiByFaturaNoVknRequest
        ''' <summary>
        ''' The YeniGelenFaturaAlindiByFaturaNoVkn body holds token, a String faturaNo and kimlikNo.
        ''' Here faturaNo is a String, unlike the Long faturaNo in most other bodies.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="YeniGelenFaturaAlindiByFaturaNoVkn", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As YeniGelenFaturaAlindiByFaturaNoVknRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class YeniGelenFaturaAlindiByFaturaNoVknRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' faturaNo is a String, so it is omitted when Nothing instead of being sent as 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public faturaNo As String
        ''' <summary>
        ''' kimlikNo is an optional String at Order 2.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public kimlikNo As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class YeniGelenFaturaAlindiByFaturaNoVknResponse
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class YeniGelenFaturaAlindiByUUIDRequestBody
        ''' <summary>
        ''' The token is at Order 0 in YeniGelenFaturaAlindiByUUIDRequestBody.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' uuid is an optional String at Order 1.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public uuid As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class YeniGelenFaturaAlindiByUUIDResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class YeniGelenFaturaYanitlariAlindiByUUIDRequest
        ''' <summary>
        ''' YeniGelenFaturaYanitlariAlindiByUUID takes token and uuid, and its response contract is
        ''' empty.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="YeniGelenFaturaYanitlariAlindiByUUID", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As YeniGelenFaturaYanitlariAlindiByUUIDRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class YeniGelenFaturaYanitlariAlindiByUUIDRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' uuid is an optional String.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public uuid As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class YeniGelenFaturaYanitlariAlindiByUUIDResponse
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class YeniGelenFaturaYanitlariListeleRequest
        ''' <summary>
        ''' The YeniGelenFaturaYanitlariListele body carries only the token.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="YeniGelenFaturaYanitlariListele", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As YeniGelenFaturaYanitlariListeleRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class YeniGelenFaturaYanitlariListeleRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class YeniGelenFaturaYanitlariListeleResponse
        ''' <summary>
        ''' The reply element name is YeniGelenFaturaYanitlariListeleResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="YeniGelenFaturaYanitlariListeleResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As YeniGelenFaturaYanitlariListeleResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class YeniGelenFaturaYanitlariListeleResponseBody
        ''' <summary>
        ''' The result is an array of Invoice.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public YeniGelenFaturaYanitlariListeleResult As Invoice()
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class YeniGelenFaturalariListeleRequest
        ''' <summary>
        ''' The YeniGelenFaturalariListele body carries only the token.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="YeniGelenFaturalariListele", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As YeniGelenFaturalariListeleRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class YeniGelenFaturalariListeleRequestBody
        ''' <summary>
        ''' The token is at Order 0. When it is Nothing, the request body is an empty element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class YeniGelenFaturalariListeleResponse
        ''' <summary>
        ''' The reply element name is YeniGelenFaturalariListeleResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="YeniGelenFaturalariListeleResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As YeniGelenFaturalariListeleResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class YeniGelenFaturalariListeleResponseBody
        ''' <summary>
        ''' The result is an array of Invoice.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public YeniGelenFaturalariListeleResult As Invoice()
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class eAarsivRaporHazirlaRequest
        ''' <summary>
        ''' The eAarsivRaporHazirla element name is written exactly as spelled here, lowercase first
        ''' letter included. The service matches the name as written, so it must not be changed.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="eAarsivRaporHazirla", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As eAarsivRaporHazirlaRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class eAarsivRaporHazirlaRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' StartDate is a required Date, sent as Date.MinValue if unset.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public StartDate As Date
        ''' <summary>
        ''' EndDate is a required Date at Order 2.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public EndDate As Date
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class eAarsivRaporHazirlaResponse
        ''' <summary>
        ''' The reply element name is eAarsivRaporHazirlaResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="eAarsivRaporHazirlaResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As eAarsivRaporHazirlaResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class eAarsivRaporHazirlaResponseBody
        ''' <summary>
        ''' The result is a String, or Nothing when the element is absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public eAarsivRaporHazirlaResult As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class onayBekleyenGelenFaturaListeleByTarihRequest
        ''' <summary>
        ''' The onayBekleyenGelenFaturaListeleByTarih element name starts in lowercase, unlike
        ''' OnayBekleyenGelenFaturaListele. The two names differ on the wire because element names
        ''' are case-sensitive.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="onayBekleyenGelenFaturaListeleByTarih", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As onayBekleyenGelenFaturaListeleByTarihRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class onayBekleyenGelenFaturaListeleByTarihRequestBody
        ''' <summary>
        ''' The token is at Order 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public token As String
        ''' <summary>
        ''' baslangicTarihi is a required Date.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public baslangicTarihi As Date
        ''' <summary>
        ''' bitisTarihi is a required Date.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public bitisTarihi As Date
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class onayBekleyenGelenFaturaListeleByTarihResponse
        ''' <summary>
        ''' The reply element name is onayBekleyenGelenFaturaListeleByTarihResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="onayBekleyenGelenFaturaListeleByTarihResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As onayBekleyenGelenFaturaListeleByTarihResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class onayBekleyenGelenFaturaListeleByTarihResponseBody
        ''' <summary>
        ''' The result is an array of Invoice. Nothing and zero-length are distinct cases for
        ''' callers, as in the other array results.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public onayBekleyenGelenFaturaListeleByTarihResult As Invoice()
    End Class

End Namespace
