' Completes the eFaturaServis service reference: the contract, message and data types that its client
' and data classes use, in the form the service-reference generator writes them.
Option Strict Off
Option Explicit On

Namespace eFaturaServis

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class AcceptInvoiceRequest
        ''' <summary>
        ''' With IsWrapped false the message adds no wrapper element of its own, so this single
        ''' member is the whole SOAP body, written as an AcceptInvoice element; AcceptInvoice and
        ''' AcceptInvoiceAsync in IntegrationServiceSoap send it.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="AcceptInvoice", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As AcceptInvoiceRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class AcceptInvoiceRequestBody
        ''' <summary>
        ''' Written first inside AcceptInvoice (Order 0); EmitDefaultValue false drops the element
        ''' when Ticket is Nothing, but an empty string is still sent as an empty element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Follows Ticket because of Order 1; the serializer writes members in ascending Order and
        ''' reads them in that sequence, so the Order numbers, not the field order in the class, fix
        ''' the XML layout.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public UUID As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class AcceptInvoiceResponse
        ''' <summary>
        ''' Read from the AcceptInvoiceResponse element of the reply body; the Name given here, not
        ''' the field name Body, is what the reply element must carry.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="AcceptInvoiceResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As AcceptInvoiceResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class AcceptInvoiceResponseBody
        ''' <summary>
        ''' A non-required member is only set when its element is present, so the field stays
        ''' Nothing if the reply has no AcceptInvoiceResult; check it before reading the
        ''' ResponseResult.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public AcceptInvoiceResult As ResponseResult
    End Class

    <System.Runtime.Serialization.DataContractAttribute(Name:="ArrayOfEArchiveReconciliationInvoices", [Namespace]:="http://tempuri.org/"), System.SerializableAttribute()>  _
    Partial Public Class ArrayOfEArchiveReconciliationInvoices
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        ''' <summary>
        ''' Keeps any elements the service sends that the class has no member for and writes them
        ''' back if the object is serialized again; Browsable false only hides the property from
        ''' designer property grids.
        ''' </summary>
        <System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class CancelEArchiveInvoiceRequest
        ''' <summary>
        ''' Sole body element of the CancelEArchiveInvoice call, named by this attribute rather than
        ''' by the field, because the unwrapped contract adds no outer element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="CancelEArchiveInvoice", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As CancelEArchiveInvoiceRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CancelEArchiveInvoiceRequestBody
        ''' <summary>
        ''' First child (Order 0); when Nothing the element is omitted entirely instead of being
        ''' sent empty.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1; a Nothing Value is left out of the request, the same rule as for Ticket.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public Value As String
        ''' <summary>
        ''' Order 2; a plain String, so any accepted values are set by the caller and not checked
        ''' here.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public Type As String
        ''' <summary>
        ''' IsRequired true and a Decimal, so the element is always written; an unset amount goes
        ''' out as 0 rather than being left out, and a reply missing it would fail to deserialize.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=3)>  _
        Public TotalAmount As Decimal
        ''' <summary>
        ''' Also required and always written; a Date left unassigned is sent as 0001-01-01T00:00:00,
        ''' the Date default, instead of being omitted.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=4)>  _
        Public CancelDate As Date
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class CancelEArchiveInvoiceResponse
        ''' <summary>
        ''' Filled from the CancelEArchiveInvoiceResponse body element of the reply.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="CancelEArchiveInvoiceResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As CancelEArchiveInvoiceResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CancelEArchiveInvoiceResponseBody
        ''' <summary>
        ''' Stays Nothing when the reply carries no CancelEArchiveInvoiceResult element, since
        ''' EmitDefaultValue false members are optional on read.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public CancelEArchiveInvoiceResult As InvoiceInfoResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class CancelEArchiveInvoiceStringDateAndAmountRequest
        ''' <summary>
        ''' Body element for CancelEArchiveInvoiceStringDateAndAmount; the request differs from
        ''' CancelEArchiveInvoiceRequest only in the types of its last two members.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="CancelEArchiveInvoiceStringDateAndAmount", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As CancelEArchiveInvoiceStringDateAndAmountRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CancelEArchiveInvoiceStringDateAndAmountRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public Value As String
        ''' <summary>
        ''' Order 2, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public Type As String
        ''' <summary>
        ''' Unlike the Decimal TotalAmount of CancelEArchiveInvoiceRequestBody, this String is
        ''' optional: Nothing leaves the element out, and the caller decides how the amount is
        ''' formatted.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public TotalAmount As String
        ''' <summary>
        ''' A String date, so no xs:dateTime conversion happens; the text is sent exactly as set,
        ''' and Nothing omits the element rather than sending a default date.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public CancelDate As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class CancelEArchiveInvoiceStringDateAndAmountResponse
        ''' <summary>
        ''' Read from the CancelEArchiveInvoiceStringDateAndAmountResponse element of the reply
        ''' body.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="CancelEArchiveInvoiceStringDateAndAmountResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As CancelEArchiveInvoiceStringDateAndAmountResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CancelEArchiveInvoiceStringDateAndAmountResponseBody
        ''' <summary>
        ''' Nothing when the reply omits the result element; the type is the same InvoiceInfoResult
        ''' that the other cancel calls return.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public CancelEArchiveInvoiceStringDateAndAmountResult As InvoiceInfoResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class CancelEArchiveInvoiceStringDateRequest
        ''' <summary>
        ''' Body element for CancelEArchiveInvoiceStringDate, a mix of the other two cancel
        ''' requests: a Decimal amount but a String date.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="CancelEArchiveInvoiceStringDate", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As CancelEArchiveInvoiceStringDateRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CancelEArchiveInvoiceStringDateRequestBody
        ''' <summary>
        ''' Order 0, left out when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1, left out when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public Value As String
        ''' <summary>
        ''' Order 2, left out when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public Type As String
        ''' <summary>
        ''' Required Decimal as in CancelEArchiveInvoiceRequestBody, so 0 is written when the amount
        ''' was never set.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=3)>  _
        Public TotalAmount As Decimal
        ''' <summary>
        ''' String date with EmitDefaultValue false; Nothing drops the element, and the text is not
        ''' validated or converted here.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public CancelDate As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class CancelEArchiveInvoiceStringDateResponse
        ''' <summary>
        ''' Taken from the CancelEArchiveInvoiceStringDateResponse element of the reply.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="CancelEArchiveInvoiceStringDateResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As CancelEArchiveInvoiceStringDateResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CancelEArchiveInvoiceStringDateResponseBody
        ''' <summary>
        ''' Nothing if the reply carries no result element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public CancelEArchiveInvoiceStringDateResult As InvoiceInfoResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class CancelInvoiceRequest
        ''' <summary>
        ''' Body element for CancelInvoice; it carries the same two members as
        ''' AcceptInvoiceRequestBody under a different element name.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="CancelInvoice", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As CancelInvoiceRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CancelInvoiceRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1, omitted when Nothing; the UUID is a plain String, so its format is not checked
        ''' on this side.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public UUID As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class CancelInvoiceResponse
        ''' <summary>
        ''' Read from the CancelInvoiceResponse element of the reply.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="CancelInvoiceResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As CancelInvoiceResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CancelInvoiceResponseBody
        ''' <summary>
        ''' Unlike AcceptInvoice, which returns ResponseResult, this call returns InvoiceInfoResult;
        ''' Nothing when the element is absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public CancelInvoiceResult As InvoiceInfoResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class CheckCustomerTaxIdRequest
        ''' <summary>
        ''' Body element for CheckCustomerTaxId.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="CheckCustomerTaxId", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As CheckCustomerTaxIdRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CheckCustomerTaxIdRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1; one String carries either identifier, so the request itself does not say which
        ''' kind was given.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public TaxIdOrPersonalId As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class CheckCustomerTaxIdResponse
        ''' <summary>
        ''' Read from the CheckCustomerTaxIdResponse element of the reply.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="CheckCustomerTaxIdResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As CheckCustomerTaxIdResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CheckCustomerTaxIdResponseBody
        ''' <summary>
        ''' Shares EInvoiceCustomerListResult with the by-date check, the Excel-file check and the
        ''' list calls; Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public CheckCustomerTaxIdResult As EInvoiceCustomerListResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class CheckCustomerTaxIdbyDateRequest
        ''' <summary>
        ''' Body element for CheckCustomerTaxIdbyDate, which extends CheckCustomerTaxIdRequestBody
        ''' with a required date.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="CheckCustomerTaxIdbyDate", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As CheckCustomerTaxIdbyDateRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CheckCustomerTaxIdbyDateRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public TaxIdOrPersonalId As String
        ''' <summary>
        ''' Required, so always written; note the lower-case field name, which is also the element
        ''' name on the wire, so renaming the field changes the message.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public issueDate As Date
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class CheckCustomerTaxIdbyDateResponse
        ''' <summary>
        ''' Read from the CheckCustomerTaxIdbyDateResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="CheckCustomerTaxIdbyDateResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As CheckCustomerTaxIdbyDateResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CheckCustomerTaxIdbyDateResponseBody
        ''' <summary>
        ''' Nothing when the reply lacks the result element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public CheckCustomerTaxIdbyDateResult As EInvoiceCustomerListResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class CheckEArchiveInvoiceStateRequest
        ''' <summary>
        ''' Body element for CheckEArchiveInvoiceState.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="CheckEArchiveInvoiceState", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As CheckEArchiveInvoiceStateRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CheckEArchiveInvoiceStateRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public InvoiceNumber As String
        ''' <summary>
        ''' Order 2; a String, so the choice of number type is passed through unchecked.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public InvoiceNumberType As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class CheckEArchiveInvoiceStateResponse
        ''' <summary>
        ''' Read from the CheckEArchiveInvoiceStateResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="CheckEArchiveInvoiceStateResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As CheckEArchiveInvoiceStateResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CheckEArchiveInvoiceStateResponseBody
        ''' <summary>
        ''' EArchiveInvoiceStateResult, a type used only by this call here; Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public CheckEArchiveInvoiceStateResult As EArchiveInvoiceStateResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class CheckEArchiveReportStateRequest
        ''' <summary>
        ''' Body element for CheckEArchiveReportState.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="CheckEArchiveReportState", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As CheckEArchiveReportStateRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CheckEArchiveReportStateRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1; the same ReportNo member name appears in DeleteEArchiveReport and
        ''' GetEArchiveReport requests.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public ReportNo As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class CheckEArchiveReportStateResponse
        ''' <summary>
        ''' Read from the CheckEArchiveReportStateResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="CheckEArchiveReportStateResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As CheckEArchiveReportStateResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CheckEArchiveReportStateResponseBody
        ''' <summary>
        ''' Nothing when the reply carries no result element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public CheckEArchiveReportStateResult As EArchiveReportStateResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class CheckEnvelopeStateRequest
        ''' <summary>
        ''' Body element for CheckEnvelopeState.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="CheckEnvelopeState", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As CheckEnvelopeStateRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CheckEnvelopeStateRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public InstanceIdentifier As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class CheckEnvelopeStateResponse
        ''' <summary>
        ''' Read from the CheckEnvelopeStateResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="CheckEnvelopeStateResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As CheckEnvelopeStateResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CheckEnvelopeStateResponseBody
        ''' <summary>
        ''' EnvelopeStateResult is also what the send and upload calls return, so their results and
        ''' this check share one type.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public CheckEnvelopeStateResult As EnvelopeStateResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class CheckGibStatusRequest
        ''' <summary>
        ''' Body element for CheckGibStatus.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="CheckGibStatus", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As CheckGibStatusRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CheckGibStatusRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1; the field is named Guid and typed String, so inside this class the name hides
        ''' System.Guid, and the value is sent as free text.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public Guid As String
        ''' <summary>
        ''' Order 2, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public GuidType As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class CheckGibStatusResponse
        ''' <summary>
        ''' Read from the CheckGibStatusResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="CheckGibStatusResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As CheckGibStatusResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CheckGibStatusResponseBody
        ''' <summary>
        ''' GibStatusResult; Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public CheckGibStatusResult As GibStatusResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class CheckInvoiceStateRequest
        ''' <summary>
        ''' Body element for CheckInvoiceState.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="CheckInvoiceState", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As CheckInvoiceStateRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CheckInvoiceStateRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public UUID As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class CheckInvoiceStateResponse
        ''' <summary>
        ''' Read from the CheckInvoiceStateResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="CheckInvoiceStateResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As CheckInvoiceStateResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CheckInvoiceStateResponseBody
        ''' <summary>
        ''' InvoiceStateResult, the same type returned by CheckInvoiceStateWithReconciliationID and
        ''' ReSendInvoice.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public CheckInvoiceStateResult As InvoiceStateResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class CheckInvoiceStateWithReconciliationIDRequest
        ''' <summary>
        ''' Body element for CheckInvoiceStateWithReconciliationID.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="CheckInvoiceStateWithReconciliationID", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As CheckInvoiceStateWithReconciliationIDRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CheckInvoiceStateWithReconciliationIDRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1; the element name follows the field spelling ReconciliationId, not the ID
        ''' spelling in the class name.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public ReconciliationId As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class CheckInvoiceStateWithReconciliationIDResponse
        ''' <summary>
        ''' Read from the CheckInvoiceStateWithReconciliationIDResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="CheckInvoiceStateWithReconciliationIDResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As CheckInvoiceStateWithReconciliationIDResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CheckInvoiceStateWithReconciliationIDResponseBody
        ''' <summary>
        ''' Nothing when the reply omits the result.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public CheckInvoiceStateWithReconciliationIDResult As InvoiceStateResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class CheckTaxIdListFromExcelFileRequest
        ''' <summary>
        ''' Body element for CheckTaxIdListFromExcelFile.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="CheckTaxIdListFromExcelFile", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As CheckTaxIdListFromExcelFileRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CheckTaxIdListFromExcelFileRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' A Byte array is written as one base64 text element; Nothing omits it, while a
        ''' zero-length array is still sent as an empty element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public FileData As Byte()
        ''' <summary>
        ''' Order 2, sent after the file bytes; omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public FileName As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class CheckTaxIdListFromExcelFileResponse
        ''' <summary>
        ''' Read from the CheckTaxIdListFromExcelFileResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="CheckTaxIdListFromExcelFileResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As CheckTaxIdListFromExcelFileResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CheckTaxIdListFromExcelFileResponseBody
        ''' <summary>
        ''' Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public CheckTaxIdListFromExcelFileResult As EInvoiceCustomerListResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class DeleteEArchiveInvoiceRequest
        ''' <summary>
        ''' Body element for DeleteEArchiveInvoice; its members match
        ''' CheckEArchiveInvoiceStateRequestBody one for one.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="DeleteEArchiveInvoice", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As DeleteEArchiveInvoiceRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DeleteEArchiveInvoiceRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public InvoiceNumber As String
        ''' <summary>
        ''' Order 2, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public InvoiceNumberType As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class DeleteEArchiveInvoiceResponse
        ''' <summary>
        ''' Read from the DeleteEArchiveInvoiceResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="DeleteEArchiveInvoiceResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As DeleteEArchiveInvoiceResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DeleteEArchiveInvoiceResponseBody
        ''' <summary>
        ''' InvoiceInfoResult; Nothing when the element is missing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public DeleteEArchiveInvoiceResult As InvoiceInfoResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class DeleteEArchiveReportRequest
        ''' <summary>
        ''' Body element for DeleteEArchiveReport.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="DeleteEArchiveReport", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As DeleteEArchiveReportRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DeleteEArchiveReportRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public ReportNo As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class DeleteEArchiveReportResponse
        ''' <summary>
        ''' Read from the DeleteEArchiveReportResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="DeleteEArchiveReportResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As DeleteEArchiveReportResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DeleteEArchiveReportResponseBody
        ''' <summary>
        ''' EArchiveReportResult, shared with GetEArchiveReport.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public DeleteEArchiveReportResult As EArchiveReportResult
    End Class

    <System.Runtime.Serialization.DataContractAttribute(Name:="Direction", [Namespace]:="http://tempuri.org/"), System.SerializableAttribute()>  _
    Partial Public Class Direction
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        ''' <summary>
        ''' Round-trips unknown elements of a Direction value; Direction is a class, not an enum, so
        ''' the Direction members of other requests may be Nothing and are then omitted.
        ''' </summary>
        <System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
    End Class

    <System.Runtime.Serialization.DataContractAttribute(Name:="EInvoiceCustomerListUpdateResult", [Namespace]:="http://tempuri.org/"), System.SerializableAttribute()>  _
    Partial Public Class EInvoiceCustomerListUpdateResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        ''' <summary>
        ''' Keeps unrecognised elements of the sender and receiver list update results so they
        ''' survive a second serialization.
        ''' </summary>
        <System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
    End Class

    ''' <summary>
    ''' Maps the enum to the File contract name; enum data contracts serialize the member name as
    ''' text, not the number.
    ''' </summary>
    <System.Runtime.Serialization.DataContractAttribute(Name:="File", [Namespace]:="http://tempuri.org/")>  _
    Public Enum File As Integer
        ''' <summary>
        ''' The only member, and only members marked with EnumMember can be serialized: a File
        ''' holding any other number, such as CType(1, File), makes serialization throw; and because
        ''' UBL is 0, the type default, members declared with EmitDefaultValue false leave a UBL
        ''' FileType out of the message.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        UBL = 0
    End Enum

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetAvailableApplicationResponsesRequest
        ''' <summary>
        ''' Body element for GetAvailableApplicationResponses.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetAvailableApplicationResponses", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetAvailableApplicationResponsesRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetAvailableApplicationResponsesRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1; the same CorporateCode member recurs in most list and send requests.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public CorporateCode As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetAvailableApplicationResponsesResponse
        ''' <summary>
        ''' Read from the GetAvailableApplicationResponsesResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetAvailableApplicationResponsesResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetAvailableApplicationResponsesResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetAvailableApplicationResponsesResponseBody
        ''' <summary>
        ''' ApplicationResponsePackResult; Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetAvailableApplicationResponsesResult As ApplicationResponsePackResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetAvailableCompletedInvoicesRequest
        ''' <summary>
        ''' Body element for GetAvailableCompletedInvoices; same shape as
        ''' GetAvailableInvoicesRequestBody.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetAvailableCompletedInvoices", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetAvailableCompletedInvoicesRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetAvailableCompletedInvoicesRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public CorporateCode As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetAvailableCompletedInvoicesResponse
        ''' <summary>
        ''' Read from the GetAvailableCompletedInvoicesResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetAvailableCompletedInvoicesResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetAvailableCompletedInvoicesResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetAvailableCompletedInvoicesResponseBody
        ''' <summary>
        ''' InvoicePackResult, the type shared by the invoice list calls.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetAvailableCompletedInvoicesResult As InvoicePackResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetAvailableInvoicesByDateRequest
        ''' <summary>
        ''' Body element for GetAvailableInvoicesByDate.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetAvailableInvoicesByDate", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetAvailableInvoicesByDateRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetAvailableInvoicesByDateRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public CorporateCode As String
        ''' <summary>
        ''' Required Date, always written; Kind matters, since a Local or Utc date is sent with its
        ''' offset or Z while an Unspecified one has no zone marker.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public StartDate As Date
        ''' <summary>
        ''' Also required; nothing here checks that EndDate is not before StartDate.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=3)>  _
        Public EndDate As Date
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetAvailableInvoicesByDateResponse
        ''' <summary>
        ''' Read from the GetAvailableInvoicesByDateResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetAvailableInvoicesByDateResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetAvailableInvoicesByDateResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetAvailableInvoicesByDateResponseBody
        ''' <summary>
        ''' Nothing when the reply omits the result.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetAvailableInvoicesByDateResult As InvoicePackResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetAvailableInvoicesRequest
        ''' <summary>
        ''' Body element for GetAvailableInvoices.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetAvailableInvoices", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetAvailableInvoicesRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetAvailableInvoicesRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public CorporateCode As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetAvailableInvoicesResponse
        ''' <summary>
        ''' Read from the GetAvailableInvoicesResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetAvailableInvoicesResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetAvailableInvoicesResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetAvailableInvoicesResponseBody
        ''' <summary>
        ''' InvoicePackResult; Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetAvailableInvoicesResult As InvoicePackResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetAvailableInvoicesWithDateRequest
        ''' <summary>
        ''' Body element for GetAvailableInvoicesWithDate; member for member the same as
        ''' GetAvailableInvoicesByDateRequestBody.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetAvailableInvoicesWithDate", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetAvailableInvoicesWithDateRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetAvailableInvoicesWithDateRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public CorporateCode As String
        ''' <summary>
        ''' Required, so an unset StartDate is sent as 0001-01-01.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public StartDate As Date
        ''' <summary>
        ''' Required, so an unset EndDate is sent as 0001-01-01 as well.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=3)>  _
        Public EndDate As Date
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetAvailableInvoicesWithDateResponse
        ''' <summary>
        ''' Read from the GetAvailableInvoicesWithDateResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetAvailableInvoicesWithDateResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetAvailableInvoicesWithDateResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetAvailableInvoicesWithDateResponseBody
        ''' <summary>
        ''' Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetAvailableInvoicesWithDateResult As InvoicePackResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetAvailableSentInvoicesByDateRequest
        ''' <summary>
        ''' Body element for GetAvailableSentInvoicesByDate.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetAvailableSentInvoicesByDate", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetAvailableSentInvoicesByDateRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetAvailableSentInvoicesByDateRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public CorporateCode As String
        ''' <summary>
        ''' Required Date, always written.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public StartDate As Date
        ''' <summary>
        ''' Required Date, always written.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=3)>  _
        Public EndDate As Date
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetAvailableSentInvoicesByDateResponse
        ''' <summary>
        ''' Read from the GetAvailableSentInvoicesByDateResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetAvailableSentInvoicesByDateResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetAvailableSentInvoicesByDateResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetAvailableSentInvoicesByDateResponseBody
        ''' <summary>
        ''' InvoicePackResult; Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetAvailableSentInvoicesByDateResult As InvoicePackResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetAvailableSentInvoicesByIssueDateRequest
        ''' <summary>
        ''' Body element for GetAvailableSentInvoicesByIssueDate; identical in layout to the by-date
        ''' request.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetAvailableSentInvoicesByIssueDate", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetAvailableSentInvoicesByIssueDateRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetAvailableSentInvoicesByIssueDateRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public CorporateCode As String
        ''' <summary>
        ''' Required, so the serializer always emits it.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public StartDate As Date
        ''' <summary>
        ''' Required, so the serializer always emits it.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=3)>  _
        Public EndDate As Date
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetAvailableSentInvoicesByIssueDateResponse
        ''' <summary>
        ''' Read from the GetAvailableSentInvoicesByIssueDateResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetAvailableSentInvoicesByIssueDateResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetAvailableSentInvoicesByIssueDateResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetAvailableSentInvoicesByIssueDateResponseBody
        ''' <summary>
        ''' Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetAvailableSentInvoicesByIssueDateResult As InvoicePackResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetCustomerDifferenceBase64XmlRequest
        ''' <summary>
        ''' Body element for GetCustomerDifferenceBase64Xml.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetCustomerDifferenceBase64Xml", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetCustomerDifferenceBase64XmlRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetCustomerDifferenceBase64XmlRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Sent as ordinary string content, so any base64 encoding must already be applied by the
        ''' caller; the serializer escapes XML characters but does not encode further.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public xmlData As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetCustomerDifferenceBase64XmlResponse
        ''' <summary>
        ''' Read from the GetCustomerDifferenceBase64XmlResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetCustomerDifferenceBase64XmlResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetCustomerDifferenceBase64XmlResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetCustomerDifferenceBase64XmlResponseBody
        ''' <summary>
        ''' CustomerInfoResult, shared with GetCustomerDifferenceXml.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetCustomerDifferenceBase64XmlResult As CustomerInfoResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetCustomerDifferenceXmlRequest
        ''' <summary>
        ''' Body element for GetCustomerDifferenceXml.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetCustomerDifferenceXml", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetCustomerDifferenceXmlRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetCustomerDifferenceXmlRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' XML placed in a String member is escaped as text, so markup such as a less-than sign
        ''' travels as an entity rather than as child elements.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public xmlData As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetCustomerDifferenceXmlResponse
        ''' <summary>
        ''' Read from the GetCustomerDifferenceXmlResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetCustomerDifferenceXmlResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetCustomerDifferenceXmlResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetCustomerDifferenceXmlResponseBody
        ''' <summary>
        ''' Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetCustomerDifferenceXmlResult As CustomerInfoResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetEArchiveIncomingInvoiceRequest
        ''' <summary>
        ''' Body element for GetEArchiveIncomingInvoice; same members as
        ''' GetEArchiveInvoiceRequestBody.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetEArchiveIncomingInvoice", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetEArchiveIncomingInvoiceRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetEArchiveIncomingInvoiceRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public Value As String
        ''' <summary>
        ''' Order 2, names how Value should be read; a plain String, unchecked here.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public ValueType As String
        ''' <summary>
        ''' Order 3, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public FileType As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetEArchiveIncomingInvoiceResponse
        ''' <summary>
        ''' Read from the GetEArchiveIncomingInvoiceResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetEArchiveIncomingInvoiceResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetEArchiveIncomingInvoiceResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetEArchiveIncomingInvoiceResponseBody
        ''' <summary>
        ''' Returns InvoicePackResult, while GetEArchiveInvoice with the same request shape returns
        ''' InvoiceInfoResult.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetEArchiveIncomingInvoiceResult As InvoicePackResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetEArchiveInvoiceRequest
        ''' <summary>
        ''' Body element for GetEArchiveInvoice.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetEArchiveInvoice", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetEArchiveInvoiceRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetEArchiveInvoiceRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public Value As String
        ''' <summary>
        ''' Order 2, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public ValueType As String
        ''' <summary>
        ''' Order 3, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public FileType As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetEArchiveInvoiceResponse
        ''' <summary>
        ''' Read from the GetEArchiveInvoiceResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetEArchiveInvoiceResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetEArchiveInvoiceResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetEArchiveInvoiceResponseBody
        ''' <summary>
        ''' InvoiceInfoResult; Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetEArchiveInvoiceResult As InvoiceInfoResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetEArchiveInvoicesByDateRequest
        ''' <summary>
        ''' Body element for GetEArchiveInvoicesByDate; unlike the GetAvailable date requests it has
        ''' no CorporateCode.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetEArchiveInvoicesByDate", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetEArchiveInvoicesByDateRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetEArchiveInvoicesByDateRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1 here, since no CorporateCode sits before it; required and always written.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public StartDate As Date
        ''' <summary>
        ''' Order 2, required and always written.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public EndDate As Date
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetEArchiveInvoicesByDateResponse
        ''' <summary>
        ''' Read from the GetEArchiveInvoicesByDateResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetEArchiveInvoicesByDateResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetEArchiveInvoicesByDateResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetEArchiveInvoicesByDateResponseBody
        ''' <summary>
        ''' InvoicePackResult; Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetEArchiveInvoicesByDateResult As InvoicePackResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetEArchiveInvoicesByReportNoRequest
        ''' <summary>
        ''' Body element for GetEArchiveInvoicesByReportNo.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetEArchiveInvoicesByReportNo", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetEArchiveInvoicesByReportNoRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetEArchiveInvoicesByReportNoRequestBody
        ''' <summary>
        ''' Lower-case ticket, so the element is named ticket, not Ticket as in most other requests;
        ''' XML names are case-sensitive.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public ticket As String
        ''' <summary>
        ''' Likewise the element is reportNo, not ReportNo, because the field name sets it.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public reportNo As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetEArchiveInvoicesByReportNoResponse
        ''' <summary>
        ''' Read from the GetEArchiveInvoicesByReportNoResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetEArchiveInvoicesByReportNoResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetEArchiveInvoicesByReportNoResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetEArchiveInvoicesByReportNoResponseBody
        ''' <summary>
        ''' Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetEArchiveInvoicesByReportNoResult As InvoicePackResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetEArchiveInvoicesWithDateRequest
        ''' <summary>
        ''' Body element for GetEArchiveInvoicesWithDate; same layout as the by-date request.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetEArchiveInvoicesWithDate", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetEArchiveInvoicesWithDateRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetEArchiveInvoicesWithDateRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Required Date, always written.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public StartDate As Date
        ''' <summary>
        ''' Required Date, always written.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public EndDate As Date
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetEArchiveInvoicesWithDateResponse
        ''' <summary>
        ''' Read from the GetEArchiveInvoicesWithDateResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetEArchiveInvoicesWithDateResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetEArchiveInvoicesWithDateResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetEArchiveInvoicesWithDateResponseBody
        ''' <summary>
        ''' InvoicePackResult; Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetEArchiveInvoicesWithDateResult As InvoicePackResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetEArchiveInvoicesWithIssueDateAndTaxNumberRequest
        ''' <summary>
        ''' Body element for GetEArchiveInvoicesWithIssueDateAndTaxNumber.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetEArchiveInvoicesWithIssueDateAndTaxNumber", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetEArchiveInvoicesWithIssueDateAndTaxNumberRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetEArchiveInvoicesWithIssueDateAndTaxNumberRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Required, always written.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public StartDate As Date
        ''' <summary>
        ''' Required, always written.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public EndDate As Date
        ''' <summary>
        ''' Comes last (Order 3) after both dates; omitted when Nothing, so the dates are always
        ''' sent while the tax id is optional.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public TaxId As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetEArchiveInvoicesWithIssueDateAndTaxNumberResponse
        ''' <summary>
        ''' Read from the GetEArchiveInvoicesWithIssueDateAndTaxNumberResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetEArchiveInvoicesWithIssueDateAndTaxNumberResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetEArchiveInvoicesWithIssueDateAndTaxNumberResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetEArchiveInvoicesWithIssueDateAndTaxNumberResponseBody
        ''' <summary>
        ''' Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetEArchiveInvoicesWithIssueDateAndTaxNumberResult As InvoicePackResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetEArchiveReportListRequest
        ''' <summary>
        ''' Body element for GetEArchiveReportList.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetEArchiveReportList", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetEArchiveReportListRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetEArchiveReportListRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public CorporateCode As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetEArchiveReportListResponse
        ''' <summary>
        ''' Read from the GetEArchiveReportListResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetEArchiveReportListResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetEArchiveReportListResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetEArchiveReportListResponseBody
        ''' <summary>
        ''' EArchiveReportPackResult, used only by this list call here.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetEArchiveReportListResult As EArchiveReportPackResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetEArchiveReportRequest
        ''' <summary>
        ''' Body element for GetEArchiveReport.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetEArchiveReport", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetEArchiveReportRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetEArchiveReportRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public ReportNo As String
        ''' <summary>
        ''' Order 2; a String rather than the File enum used by the send requests.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public FileType As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetEArchiveReportResponse
        ''' <summary>
        ''' Read from the GetEArchiveReportResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetEArchiveReportResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetEArchiveReportResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetEArchiveReportResponseBody
        ''' <summary>
        ''' EArchiveReportResult; Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetEArchiveReportResult As EArchiveReportResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetEInvoiceCustomerFullListRequest
        ''' <summary>
        ''' Body element for GetEInvoiceCustomerFullList.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetEInvoiceCustomerFullList", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetEInvoiceCustomerFullListRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetEInvoiceCustomerFullListRequestBody
        ''' <summary>
        ''' The only member; when it is Nothing the body element is sent empty.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetEInvoiceCustomerFullListResponse
        ''' <summary>
        ''' Read from the GetEInvoiceCustomerFullListResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetEInvoiceCustomerFullListResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetEInvoiceCustomerFullListResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetEInvoiceCustomerFullListResponseBody
        ''' <summary>
        ''' EInvoiceCustomerFullListResult, distinct from the EInvoiceCustomerListResult of the
        ''' by-date list.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetEInvoiceCustomerFullListResult As EInvoiceCustomerFullListResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetEInvoiceCustomerListByDateRequest
        ''' <summary>
        ''' Body element for GetEInvoiceCustomerListByDate.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetEInvoiceCustomerListByDate", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetEInvoiceCustomerListByDateRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetEInvoiceCustomerListByDateRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Typed String, unlike the Date StartDate of GetTaxIdListbyDate, so it is optional and
        ''' sent exactly as formatted by the caller.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public StartDate As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetEInvoiceCustomerListByDateResponse
        ''' <summary>
        ''' Read from the GetEInvoiceCustomerListByDateResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetEInvoiceCustomerListByDateResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetEInvoiceCustomerListByDateResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetEInvoiceCustomerListByDateResponseBody
        ''' <summary>
        ''' Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetEInvoiceCustomerListByDateResult As EInvoiceCustomerListResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetEInvoiceReceiverListUpdatesRequest
        ''' <summary>
        ''' Body element for GetEInvoiceReceiverListUpdates.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetEInvoiceReceiverListUpdates", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetEInvoiceReceiverListUpdatesRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetEInvoiceReceiverListUpdatesRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Required Date, always written.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public StartDate As Date
        ''' <summary>
        ''' Required Date, always written.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public EndDate As Date
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetEInvoiceReceiverListUpdatesResponse
        ''' <summary>
        ''' Read from the GetEInvoiceReceiverListUpdatesResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetEInvoiceReceiverListUpdatesResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetEInvoiceReceiverListUpdatesResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetEInvoiceReceiverListUpdatesResponseBody
        ''' <summary>
        ''' EInvoiceCustomerListUpdateResult, shared with the sender updates call.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetEInvoiceReceiverListUpdatesResult As EInvoiceCustomerListUpdateResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetEInvoiceSenderListUpdatesRequest
        ''' <summary>
        ''' Body element for GetEInvoiceSenderListUpdates; same layout as the receiver request.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetEInvoiceSenderListUpdates", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetEInvoiceSenderListUpdatesRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetEInvoiceSenderListUpdatesRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Required Date, always written.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public StartDate As Date
        ''' <summary>
        ''' Required Date, always written.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public EndDate As Date
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetEInvoiceSenderListUpdatesResponse
        ''' <summary>
        ''' Read from the GetEInvoiceSenderListUpdatesResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetEInvoiceSenderListUpdatesResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetEInvoiceSenderListUpdatesResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetEInvoiceSenderListUpdatesResponseBody
        ''' <summary>
        ''' Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetEInvoiceSenderListUpdatesResult As EInvoiceCustomerListUpdateResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetFormsAuthenticationTicketRequest
        ''' <summary>
        ''' Body element for GetFormsAuthenticationTicket; the only request here without a Ticket
        ''' member.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetFormsAuthenticationTicket", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetFormsAuthenticationTicketRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetFormsAuthenticationTicketRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public CorporateCode As String
        ''' <summary>
        ''' Order 1, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public LoginName As String
        ''' <summary>
        ''' Order 2; sent as plain element text inside the SOAP body, so any protection comes from
        ''' the binding configured for the endpoint.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public Password As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetFormsAuthenticationTicketResponse
        ''' <summary>
        ''' Read from the GetFormsAuthenticationTicketResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetFormsAuthenticationTicketResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetFormsAuthenticationTicketResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetFormsAuthenticationTicketResponseBody
        ''' <summary>
        ''' A bare String rather than a result object, and Nothing when the reply omits it.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetFormsAuthenticationTicketResult As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetHashOfInvoiceRequest
        ''' <summary>
        ''' Body element for GetHashOfInvoice.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetHashOfInvoice", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetHashOfInvoiceRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetHashOfInvoiceRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public UUID As String
        ''' <summary>
        ''' Direction is a class here, so Nothing leaves the element out rather than sending a
        ''' default value.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public InvoiceDirection As Direction
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetHashOfInvoiceResponse
        ''' <summary>
        ''' Read from the GetHashOfInvoiceResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetHashOfInvoiceResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetHashOfInvoiceResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetHashOfInvoiceResponseBody
        ''' <summary>
        ''' The field and its type share the name GetHashOfInvoiceResult; the type is the data
        ''' contract declared just below.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetHashOfInvoiceResult As GetHashOfInvoiceResult
    End Class

    <System.Runtime.Serialization.DataContractAttribute(Name:="GetHashOfInvoiceResult", [Namespace]:="http://tempuri.org/"), System.SerializableAttribute()>  _
    Partial Public Class GetHashOfInvoiceResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        ''' <summary>
        ''' Keeps elements of the hash result that the class does not declare, so they are not lost
        ''' if the object is serialized again.
        ''' </summary>
        <System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetInboundInvoiceByMapCodeRequest
        ''' <summary>
        ''' Body element for GetInboundInvoiceByMapCode.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetInboundInvoiceByMapCode", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetInboundInvoiceByMapCodeRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetInboundInvoiceByMapCodeRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public UUID As String
        ''' <summary>
        ''' Order 2, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public MapCode As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetInboundInvoiceByMapCodeResponse
        ''' <summary>
        ''' Read from the GetInboundInvoiceByMapCodeResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetInboundInvoiceByMapCodeResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetInboundInvoiceByMapCodeResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetInboundInvoiceByMapCodeResponseBody
        ''' <summary>
        ''' InvoiceInfoResult; Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetInboundInvoiceByMapCodeResult As InvoiceInfoResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetIncomingInvoicesByIssueDateRequest
        ''' <summary>
        ''' Body element for GetIncomingInvoicesByIssueDate.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetIncomingInvoicesByIssueDate", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetIncomingInvoicesByIssueDateRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetIncomingInvoicesByIssueDateRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public CorporateCode As String
        ''' <summary>
        ''' Required Date, always written.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public StartDate As Date
        ''' <summary>
        ''' Required Date, always written.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=3)>  _
        Public EndDate As Date
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetIncomingInvoicesByIssueDateResponse
        ''' <summary>
        ''' Read from the GetIncomingInvoicesByIssueDateResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetIncomingInvoicesByIssueDateResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetIncomingInvoicesByIssueDateResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetIncomingInvoicesByIssueDateResponseBody
        ''' <summary>
        ''' InvoicePackResult; Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetIncomingInvoicesByIssueDateResult As InvoicePackResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetInvoiceAllDirectionRequest
        ''' <summary>
        ''' Body element for GetInvoiceAllDirection, which sends no Direction member.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetInvoiceAllDirection", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetInvoiceAllDirectionRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetInvoiceAllDirectionRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public UUID As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetInvoiceAllDirectionResponse
        ''' <summary>
        ''' Read from the GetInvoiceAllDirectionResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetInvoiceAllDirectionResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetInvoiceAllDirectionResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetInvoiceAllDirectionResponseBody
        ''' <summary>
        ''' Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetInvoiceAllDirectionResult As InvoiceInfoResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetInvoiceByInvoiceIDRequest
        ''' <summary>
        ''' Body element for GetInvoiceByInvoiceID.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetInvoiceByInvoiceID", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetInvoiceByInvoiceIDRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetInvoiceByInvoiceIDRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public InvoiceID As String
        ''' <summary>
        ''' The field is named Direction and typed Direction, so inside the class the name refers to
        ''' the field; Nothing leaves the element out.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public Direction As Direction
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetInvoiceByInvoiceIDResponse
        ''' <summary>
        ''' Read from the GetInvoiceByInvoiceIDResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetInvoiceByInvoiceIDResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetInvoiceByInvoiceIDResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetInvoiceByInvoiceIDResponseBody
        ''' <summary>
        ''' Returns InvoicePackResult, while GetInvoicePDFByInvoiceId with a similar request returns
        ''' InvoiceInfoResult.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetInvoiceByInvoiceIDResult As InvoicePackResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetInvoiceHTMLRequest
        ''' <summary>
        ''' Body element for GetInvoiceHTML.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetInvoiceHTML", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetInvoiceHTMLRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetInvoiceHTMLRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Lower-case uuid, so the element is uuid rather than the UUID used by most requests.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public uuid As String
        ''' <summary>
        ''' Lower-case direction element; Nothing omits it.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public direction As Direction
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetInvoiceHTMLResponse
        ''' <summary>
        ''' Read from the GetInvoiceHTMLResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetInvoiceHTMLResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetInvoiceHTMLResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetInvoiceHTMLResponseBody
        ''' <summary>
        ''' InvoiceInfoResult; Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetInvoiceHTMLResult As InvoiceInfoResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetInvoiceImageRequest
        ''' <summary>
        ''' Body element for GetInvoiceImage.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetInvoiceImage", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetInvoiceImageRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetInvoiceImageRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public UUID As String
        ''' <summary>
        ''' A String, not System.Drawing.Imaging.ImageFormat, so whatever text is set is sent as is.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public ImageFormat As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetInvoiceImageResponse
        ''' <summary>
        ''' Read from the GetInvoiceImageResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetInvoiceImageResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetInvoiceImageResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetInvoiceImageResponseBody
        ''' <summary>
        ''' Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetInvoiceImageResult As InvoiceInfoResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetInvoicePDFByInvoiceIdRequest
        ''' <summary>
        ''' Body element for GetInvoicePDFByInvoiceId.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetInvoicePDFByInvoiceId", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetInvoicePDFByInvoiceIdRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetInvoicePDFByInvoiceIdRequestBody
        ''' <summary>
        ''' Lower-case ticket element, unlike Ticket in most requests.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public ticket As String
        ''' <summary>
        ''' Order 1, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public InvoiceId As String
        ''' <summary>
        ''' Order 2; Nothing omits the element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public Direction As Direction
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetInvoicePDFByInvoiceIdResponse
        ''' <summary>
        ''' Read from the GetInvoicePDFByInvoiceIdResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetInvoicePDFByInvoiceIdResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetInvoicePDFByInvoiceIdResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetInvoicePDFByInvoiceIdResponseBody
        ''' <summary>
        ''' InvoiceInfoResult; Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetInvoicePDFByInvoiceIdResult As InvoiceInfoResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetInvoicePDFByInvoiceIdWithoutDirectionRequest
        ''' <summary>
        ''' Body element for GetInvoicePDFByInvoiceIdWithoutDirection; the Direction member of the
        ''' sibling request is dropped.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetInvoicePDFByInvoiceIdWithoutDirection", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetInvoicePDFByInvoiceIdWithoutDirectionRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetInvoicePDFByInvoiceIdWithoutDirectionRequestBody
        ''' <summary>
        ''' Lower-case ticket element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public ticket As String
        ''' <summary>
        ''' Order 1, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public InvoiceId As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetInvoicePDFByInvoiceIdWithoutDirectionResponse
        ''' <summary>
        ''' Read from the GetInvoicePDFByInvoiceIdWithoutDirectionResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetInvoicePDFByInvoiceIdWithoutDirectionResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetInvoicePDFByInvoiceIdWithoutDirectionResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetInvoicePDFByInvoiceIdWithoutDirectionResponseBody
        ''' <summary>
        ''' Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetInvoicePDFByInvoiceIdWithoutDirectionResult As InvoiceInfoResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetInvoicePDFRequest
        ''' <summary>
        ''' Body element for GetInvoicePDF.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetInvoicePDF", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetInvoicePDFRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetInvoicePDFRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public UUID As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetInvoicePDFResponse
        ''' <summary>
        ''' Read from the GetInvoicePDFResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetInvoicePDFResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetInvoicePDFResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetInvoicePDFResponseBody
        ''' <summary>
        ''' InvoiceInfoResult; Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetInvoicePDFResult As InvoiceInfoResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetInvoiceRequest
        ''' <summary>
        ''' Body element for GetInvoice.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetInvoice", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetInvoiceRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetInvoiceRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public UUID As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetInvoiceResponse
        ''' <summary>
        ''' Read from the GetInvoiceResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetInvoiceResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetInvoiceResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetInvoiceResponseBody
        ''' <summary>
        ''' Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetInvoiceResult As InvoiceInfoResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetInvoiceSummaryRequest
        ''' <summary>
        ''' Body element for GetInvoiceSummary.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetInvoiceSummary", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetInvoiceSummaryRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetInvoiceSummaryRequestBody
        ''' <summary>
        ''' The only member; Nothing leaves an empty body element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetInvoiceSummaryResponse
        ''' <summary>
        ''' Read from the GetInvoiceSummaryResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetInvoiceSummaryResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetInvoiceSummaryResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetInvoiceSummaryResponseBody
        ''' <summary>
        ''' InvoiceSummaryResult, shared with the dated summary call.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetInvoiceSummaryResult As InvoiceSummaryResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetInvoiceSummaryWithDateRequest
        ''' <summary>
        ''' Body element for GetInvoiceSummaryWithDate.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetInvoiceSummaryWithDate", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetInvoiceSummaryWithDateRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetInvoiceSummaryWithDateRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Lower-case startDate element, unlike StartDate elsewhere; required, so always written.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public startDate As Date
        ''' <summary>
        ''' Lower-case endDate element; required, so always written.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public endDate As Date
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetInvoiceSummaryWithDateResponse
        ''' <summary>
        ''' Read from the GetInvoiceSummaryWithDateResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetInvoiceSummaryWithDateResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetInvoiceSummaryWithDateResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetInvoiceSummaryWithDateResponseBody
        ''' <summary>
        ''' Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetInvoiceSummaryWithDateResult As InvoiceSummaryResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetInvoiceTemplateRequest
        ''' <summary>
        ''' Body element for GetInvoiceTemplate.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetInvoiceTemplate", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetInvoiceTemplateRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetInvoiceTemplateRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public TemplateCode As String
        ''' <summary>
        ''' Required Integer, so it is always sent, as 0 when never set; no enum limits the values.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public InvoiceType As Integer
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetInvoiceTemplateResponse
        ''' <summary>
        ''' Read from the GetInvoiceTemplateResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetInvoiceTemplateResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetInvoiceTemplateResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetInvoiceTemplateResponseBody
        ''' <summary>
        ''' CorporateTemplateResult; Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetInvoiceTemplateResult As CorporateTemplateResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetInvoiceWithOutFlagRequest
        ''' <summary>
        ''' Body element for GetInvoiceWithOutFlag.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetInvoiceWithOutFlag", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetInvoiceWithOutFlagRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetInvoiceWithOutFlagRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public UUID As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetInvoiceWithOutFlagResponse
        ''' <summary>
        ''' Read from the GetInvoiceWithOutFlagResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetInvoiceWithOutFlagResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetInvoiceWithOutFlagResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetInvoiceWithOutFlagResponseBody
        ''' <summary>
        ''' InvoiceInfoResult; Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetInvoiceWithOutFlagResult As InvoiceInfoResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetInvoiceXMLRequest
        ''' <summary>
        ''' Body element for GetInvoiceXML.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetInvoiceXML", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetInvoiceXMLRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetInvoiceXMLRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public UUID As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetInvoiceXMLResponse
        ''' <summary>
        ''' Read from the GetInvoiceXMLResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetInvoiceXMLResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetInvoiceXMLResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetInvoiceXMLResponseBody
        ''' <summary>
        ''' Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetInvoiceXMLResult As InvoiceInfoResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetInvoiceXMLWithOutFlagRequest
        ''' <summary>
        ''' Body element for GetInvoiceXMLWithOutFlag.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetInvoiceXMLWithOutFlag", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetInvoiceXMLWithOutFlagRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetInvoiceXMLWithOutFlagRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public UUID As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetInvoiceXMLWithOutFlagResponse
        ''' <summary>
        ''' Read from the GetInvoiceXMLWithOutFlagResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetInvoiceXMLWithOutFlagResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetInvoiceXMLWithOutFlagResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetInvoiceXMLWithOutFlagResponseBody
        ''' <summary>
        ''' InvoiceInfoResult; Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetInvoiceXMLWithOutFlagResult As InvoiceInfoResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetNewInvoiceIdRequest
        ''' <summary>
        ''' Body element for GetNewInvoiceId.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetNewInvoiceId", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetNewInvoiceIdRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetNewInvoiceIdRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public TemplateCode As String
        ''' <summary>
        ''' Required Integer, so an unset Year is sent as 0 rather than left out.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public Year As Integer
        ''' <summary>
        ''' Required Integer, sent as 0 when never set.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=3)>  _
        Public InvoiceType As Integer
        ''' <summary>
        ''' Last member (Order 4), lower-case element name reconciliationid; omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public reconciliationid As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetNewInvoiceIdResponse
        ''' <summary>
        ''' Read from the GetNewInvoiceIdResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetNewInvoiceIdResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetNewInvoiceIdResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetNewInvoiceIdResponseBody
        ''' <summary>
        ''' InvoiceIdResult; Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetNewInvoiceIdResult As InvoiceIdResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetReconciliationEArchiveByDateExtendedRequest
        ''' <summary>
        ''' Body element for GetReconciliationEArchiveByDateExtended, which adds StoreNumber and
        ''' WorkStation to the plain reconciliation request.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetReconciliationEArchiveByDateExtended", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetReconciliationEArchiveByDateExtendedRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetReconciliationEArchiveByDateExtendedRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public CorporateCode As String
        ''' <summary>
        ''' Sits between CorporateCode and the dates (Order 2); Nothing omits the whole list
        ''' element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public eArchiveInvoices As ArrayOfEArchiveReconciliationInvoices
        ''' <summary>
        ''' Required Date, always written.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=3)>  _
        Public StartDate As Date
        ''' <summary>
        ''' Required Date, always written.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=4)>  _
        Public EndDate As Date
        ''' <summary>
        ''' Order 5, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=5)>  _
        Public StoreNumber As String
        ''' <summary>
        ''' Order 6, the last element; omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=6)>  _
        Public WorkStation As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetReconciliationEArchiveByDateExtendedResponse
        ''' <summary>
        ''' Read from the GetReconciliationEArchiveByDateExtendedResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetReconciliationEArchiveByDateExtendedResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetReconciliationEArchiveByDateExtendedResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetReconciliationEArchiveByDateExtendedResponseBody
        ''' <summary>
        ''' eArchiveReconciliationPackResult, shared with the plain reconciliation call.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetReconciliationEArchiveByDateExtendedResult As eArchiveReconciliationPackResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetReconciliationEArchiveByDateRequest
        ''' <summary>
        ''' Body element for GetReconciliationEArchiveByDate.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetReconciliationEArchiveByDate", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetReconciliationEArchiveByDateRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetReconciliationEArchiveByDateRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public CorporateCode As String
        ''' <summary>
        ''' Order 2; Nothing omits the list element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public eArchiveInvoices As ArrayOfEArchiveReconciliationInvoices
        ''' <summary>
        ''' Required Date, always written.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=3)>  _
        Public StartDate As Date
        ''' <summary>
        ''' Required Date, always written.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=4)>  _
        Public EndDate As Date
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetReconciliationEArchiveByDateResponse
        ''' <summary>
        ''' Read from the GetReconciliationEArchiveByDateResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetReconciliationEArchiveByDateResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetReconciliationEArchiveByDateResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetReconciliationEArchiveByDateResponseBody
        ''' <summary>
        ''' Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetReconciliationEArchiveByDateResult As eArchiveReconciliationPackResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetTaxIdListbyDateRequest
        ''' <summary>
        ''' Body element for GetTaxIdListbyDate.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetTaxIdListbyDate", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetTaxIdListbyDateRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetTaxIdListbyDateRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' A required Date, unlike the String StartDate of GetEInvoiceCustomerListByDate, so it is
        ''' always written and an unset value goes out as 0001-01-01.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=1)>  _
        Public StartDate As Date
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class GetTaxIdListbyDateResponse
        ''' <summary>
        ''' Read from the GetTaxIdListbyDateResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="GetTaxIdListbyDateResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As GetTaxIdListbyDateResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GetTaxIdListbyDateResponseBody
        ''' <summary>
        ''' EInvoiceCustomerListResult; Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public GetTaxIdListbyDateResult As EInvoiceCustomerListResult
    End Class

    <System.Runtime.Serialization.DataContractAttribute(Name:="GibStatusResult", [Namespace]:="http://tempuri.org/"), System.SerializableAttribute()>  _
    Partial Public Class GibStatusResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        ''' <summary>
        ''' Keeps unknown elements of a status result so a second serialization does not drop them.
        ''' </summary>
        <System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
    End Class

    ''' <summary>
    ''' Client-side contract: each operation sends the Body of a request message and returns the
    ''' matching response message; the ConfigurationName is the contract name an endpoint in the
    ''' application configuration must name for a client of this interface to find it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="eFaturaServis.IntegrationServiceSoap")>  _
    Public Interface IntegrationServiceSoap
        ''' <summary>
        ''' Blocking call; the request goes out with this SOAP action, and ReplyAction "*" accepts
        ''' the reply whatever action header it carries; the result is in
        ''' Body.GetAvailableApplicationResponsesResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetAvailableApplicationResponses", ReplyAction:="*")>  _
        Function GetAvailableApplicationResponses(ByVal request As GetAvailableApplicationResponsesRequest) As GetAvailableApplicationResponsesResponse

        ''' <summary>
        ''' Same Action as the blocking method, which is how WCF pairs this Task-returning method
        ''' with it as one operation; awaiting it gives the same response object.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetAvailableApplicationResponses", ReplyAction:="*")>  _
        Function GetAvailableApplicationResponsesAsync(ByVal request As GetAvailableApplicationResponsesRequest) As System.Threading.Tasks.Task(Of GetAvailableApplicationResponsesResponse)

        ''' <summary>
        ''' Sends UUID, CorporateCode and ApplicationResponseData bytes; the result is an
        ''' ApplicationResponseResult in Body.SendApplicationResponseResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SendApplicationResponse", ReplyAction:="*")>  _
        Function SendApplicationResponse(ByVal request As SendApplicationResponseRequest) As SendApplicationResponseResponse

        ''' <summary>
        ''' Task form of SendApplicationResponse, paired with it by the shared Action.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SendApplicationResponse", ReplyAction:="*")>  _
        Function SendApplicationResponseAsync(ByVal request As SendApplicationResponseRequest) As System.Threading.Tasks.Task(Of SendApplicationResponseResponse)

        ''' <summary>
        ''' Sends InvoiceRawData bytes with a File FileType; since File has only UBL, which is its
        ''' default and so omitted, FileType does not appear on the wire; returns
        ''' EnvelopeStateResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SendInvoiceData", ReplyAction:="*")>  _
        Function SendInvoiceData(ByVal request As SendInvoiceDataRequest) As SendInvoiceDataResponse

        ''' <summary>
        ''' Task form of SendInvoiceData sharing its Action, so both appear as one operation.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SendInvoiceData", ReplyAction:="*")>  _
        Function SendInvoiceDataAsync(ByVal request As SendInvoiceDataRequest) As System.Threading.Tasks.Task(Of SendInvoiceDataResponse)

        ''' <summary>
        ''' Same body layout as SendInvoiceData minus ReceiverPostboxName, but returns
        ''' EArchiveStateResult instead of EnvelopeStateResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SendEArchiveData", ReplyAction:="*")>  _
        Function SendEArchiveData(ByVal request As SendEArchiveDataRequest) As SendEArchiveDataResponse

        ''' <summary>
        ''' Task form of SendEArchiveData; awaiting it yields SendEArchiveDataResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SendEArchiveData", ReplyAction:="*")>  _
        Function SendEArchiveDataAsync(ByVal request As SendEArchiveDataRequest) As System.Threading.Tasks.Task(Of SendEArchiveDataResponse)

        ''' <summary>
        ''' Like SendEArchiveData but FileType and InvoiceRawData are Strings, so the raw data must
        ''' already be a base64 string; returns EArchiveStateResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SendBase64StringEArchiveData", ReplyAction:="*")>  _
        Function SendBase64StringEArchiveData(ByVal request As SendBase64StringEArchiveDataRequest) As SendBase64StringEArchiveDataResponse

        ''' <summary>
        ''' Task form of SendBase64StringEArchiveData, paired by the shared Action.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SendBase64StringEArchiveData", ReplyAction:="*")>  _
        Function SendBase64StringEArchiveDataAsync(ByVal request As SendBase64StringEArchiveDataRequest) As System.Threading.Tasks.Task(Of SendBase64StringEArchiveDataResponse)

        ''' <summary>
        ''' Carries a UUID along with the raw invoice bytes and the send fields; returns
        ''' EnvelopeStateResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ReSendInvoiceData", ReplyAction:="*")>  _
        Function ReSendInvoiceData(ByVal request As ReSendInvoiceDataRequest) As ReSendInvoiceDataResponse

        ''' <summary>
        ''' Task form of ReSendInvoiceData.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ReSendInvoiceData", ReplyAction:="*")>  _
        Function ReSendInvoiceDataAsync(ByVal request As ReSendInvoiceDataRequest) As System.Threading.Tasks.Task(Of ReSendInvoiceDataResponse)

        ''' <summary>
        ''' SendInvoiceData with a TemplateCode added as the last element (Order 6); returns
        ''' EnvelopeStateResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SendInvoiceDataWithTemplateCode", ReplyAction:="*")>  _
        Function SendInvoiceDataWithTemplateCode(ByVal request As SendInvoiceDataWithTemplateCodeRequest) As SendInvoiceDataWithTemplateCodeResponse

        ''' <summary>
        ''' Task form of SendInvoiceDataWithTemplateCode.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SendInvoiceDataWithTemplateCode", ReplyAction:="*")>  _
        Function SendInvoiceDataWithTemplateCodeAsync(ByVal request As SendInvoiceDataWithTemplateCodeRequest) As System.Threading.Tasks.Task(Of SendInvoiceDataWithTemplateCodeResponse)

        ''' <summary>
        ''' SendEArchiveData with TemplateCode added (Order 5); returns EArchiveStateResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SendEArchiveDataWithTemplateCode", ReplyAction:="*")>  _
        Function SendEArchiveDataWithTemplateCode(ByVal request As SendEArchiveDataWithTemplateCodeRequest) As SendEArchiveDataWithTemplateCodeResponse

        ''' <summary>
        ''' Task form of SendEArchiveDataWithTemplateCode.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SendEArchiveDataWithTemplateCode", ReplyAction:="*")>  _
        Function SendEArchiveDataWithTemplateCodeAsync(ByVal request As SendEArchiveDataWithTemplateCodeRequest) As System.Threading.Tasks.Task(Of SendEArchiveDataWithTemplateCodeResponse)

        ''' <summary>
        ''' String-based e-archive send with TemplateCode as the sixth element; returns
        ''' EArchiveStateResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SendBase64StringEArchiveDataWithTemplateCode", ReplyAction:="*")>  _
        Function SendBase64StringEArchiveDataWithTemplateCode(ByVal request As SendBase64StringEArchiveDataWithTemplateCodeRequest) As SendBase64StringEArchiveDataWithTemplateCodeResponse

        ''' <summary>
        ''' Task form of SendBase64StringEArchiveDataWithTemplateCode.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SendBase64StringEArchiveDataWithTemplateCode", ReplyAction:="*")>  _
        Function SendBase64StringEArchiveDataWithTemplateCodeAsync(ByVal request As SendBase64StringEArchiveDataWithTemplateCodeRequest) As System.Threading.Tasks.Task(Of SendBase64StringEArchiveDataWithTemplateCodeResponse)

        ''' <summary>
        ''' Cancel call with Decimal TotalAmount and Date CancelDate, both required and always sent;
        ''' returns InvoiceInfoResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/CancelEArchiveInvoice", ReplyAction:="*")>  _
        Function CancelEArchiveInvoice(ByVal request As CancelEArchiveInvoiceRequest) As CancelEArchiveInvoiceResponse

        ''' <summary>
        ''' Task form of CancelEArchiveInvoice.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/CancelEArchiveInvoice", ReplyAction:="*")>  _
        Function CancelEArchiveInvoiceAsync(ByVal request As CancelEArchiveInvoiceRequest) As System.Threading.Tasks.Task(Of CancelEArchiveInvoiceResponse)

        ''' <summary>
        ''' Cancel variant taking the date as a String while keeping the required Decimal amount.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/CancelEArchiveInvoiceStringDate", ReplyAction:="*")>  _
        Function CancelEArchiveInvoiceStringDate(ByVal request As CancelEArchiveInvoiceStringDateRequest) As CancelEArchiveInvoiceStringDateResponse

        ''' <summary>
        ''' Task form of CancelEArchiveInvoiceStringDate.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/CancelEArchiveInvoiceStringDate", ReplyAction:="*")>  _
        Function CancelEArchiveInvoiceStringDateAsync(ByVal request As CancelEArchiveInvoiceStringDateRequest) As System.Threading.Tasks.Task(Of CancelEArchiveInvoiceStringDateResponse)

        ''' <summary>
        ''' Cancel variant where both amount and date are optional Strings, so either can be left
        ''' out by passing Nothing.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/CancelEArchiveInvoiceStringDateAndAmount", ReplyAction:="*")>  _
        Function CancelEArchiveInvoiceStringDateAndAmount(ByVal request As CancelEArchiveInvoiceStringDateAndAmountRequest) As CancelEArchiveInvoiceStringDateAndAmountResponse

        ''' <summary>
        ''' Task form of CancelEArchiveInvoiceStringDateAndAmount.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/CancelEArchiveInvoiceStringDateAndAmount", ReplyAction:="*")>  _
        Function CancelEArchiveInvoiceStringDateAndAmountAsync(ByVal request As CancelEArchiveInvoiceStringDateAndAmountRequest) As System.Threading.Tasks.Task(Of CancelEArchiveInvoiceStringDateAndAmountResponse)

        ''' <summary>
        ''' String-based invoice send including ReceiverPostboxName; returns EnvelopeStateResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SendBase64StringInvoice", ReplyAction:="*")>  _
        Function SendBase64StringInvoice(ByVal request As SendBase64StringInvoiceRequest) As SendBase64StringInvoiceResponse

        ''' <summary>
        ''' Task form of SendBase64StringInvoice.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SendBase64StringInvoice", ReplyAction:="*")>  _
        Function SendBase64StringInvoiceAsync(ByVal request As SendBase64StringInvoiceRequest) As System.Threading.Tasks.Task(Of SendBase64StringInvoiceResponse)

        ''' <summary>
        ''' SendBase64StringInvoice with TemplateCode as the last element (Order 6).
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SendBase64StringInvoiceWithTemplateCode", ReplyAction:="*")>  _
        Function SendBase64StringInvoiceWithTemplateCode(ByVal request As SendBase64StringInvoiceWithTemplateCodeRequest) As SendBase64StringInvoiceWithTemplateCodeResponse

        ''' <summary>
        ''' Task form of SendBase64StringInvoiceWithTemplateCode.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SendBase64StringInvoiceWithTemplateCode", ReplyAction:="*")>  _
        Function SendBase64StringInvoiceWithTemplateCodeAsync(ByVal request As SendBase64StringInvoiceWithTemplateCodeRequest) As System.Threading.Tasks.Task(Of SendBase64StringInvoiceWithTemplateCodeResponse)

        ''' <summary>
        ''' Sends raw bytes with no FileType member; returns EnvelopeStateResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SendXmlInvoice", ReplyAction:="*")>  _
        Function SendXmlInvoice(ByVal request As SendXmlInvoiceRequest) As SendXmlInvoiceResponse

        ''' <summary>
        ''' Task form of SendXmlInvoice.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SendXmlInvoice", ReplyAction:="*")>  _
        Function SendXmlInvoiceAsync(ByVal request As SendXmlInvoiceRequest) As System.Threading.Tasks.Task(Of SendXmlInvoiceResponse)

        ''' <summary>
        ''' Body is the same layout as SendXmlInvoice, under a different element name and action.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SendUBLInvoice", ReplyAction:="*")>  _
        Function SendUBLInvoice(ByVal request As SendUBLInvoiceRequest) As SendUBLInvoiceResponse

        ''' <summary>
        ''' Task form of SendUBLInvoice.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SendUBLInvoice", ReplyAction:="*")>  _
        Function SendUBLInvoiceAsync(ByVal request As SendUBLInvoiceRequest) As System.Threading.Tasks.Task(Of SendUBLInvoiceResponse)

        ''' <summary>
        ''' Upload taking InvoiceRawData as a String, unlike the UBL upload, which takes bytes;
        ''' returns EnvelopeStateResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/UploadFromArchiveOutgoing", ReplyAction:="*")>  _
        Function UploadFromArchiveOutgoing(ByVal request As UploadFromArchiveOutgoingRequest) As UploadFromArchiveOutgoingResponse

        ''' <summary>
        ''' Task form of UploadFromArchiveOutgoing.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/UploadFromArchiveOutgoing", ReplyAction:="*")>  _
        Function UploadFromArchiveOutgoingAsync(ByVal request As UploadFromArchiveOutgoingRequest) As System.Threading.Tasks.Task(Of UploadFromArchiveOutgoingResponse)

        ''' <summary>
        ''' Upload taking InvoiceRawData as a Byte array, sent base64 encoded by the serializer.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/UploadFromArchiveUBLOutgoing", ReplyAction:="*")>  _
        Function UploadFromArchiveUBLOutgoing(ByVal request As UploadFromArchiveUBLOutgoingRequest) As UploadFromArchiveUBLOutgoingResponse

        ''' <summary>
        ''' Task form of UploadFromArchiveUBLOutgoing.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/UploadFromArchiveUBLOutgoing", ReplyAction:="*")>  _
        Function UploadFromArchiveUBLOutgoingAsync(ByVal request As UploadFromArchiveUBLOutgoingRequest) As System.Threading.Tasks.Task(Of UploadFromArchiveUBLOutgoingResponse)

        ''' <summary>
        ''' Upload of an Envelope String with CorporateCode; no receiver postbox member.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/UploadFromArchiveEnvelopeOutgoing", ReplyAction:="*")>  _
        Function UploadFromArchiveEnvelopeOutgoing(ByVal request As UploadFromArchiveEnvelopeOutgoingRequest) As UploadFromArchiveEnvelopeOutgoingResponse

        ''' <summary>
        ''' Task form of UploadFromArchiveEnvelopeOutgoing.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/UploadFromArchiveEnvelopeOutgoing", ReplyAction:="*")>  _
        Function UploadFromArchiveEnvelopeOutgoingAsync(ByVal request As UploadFromArchiveEnvelopeOutgoingRequest) As System.Threading.Tasks.Task(Of UploadFromArchiveEnvelopeOutgoingResponse)

        ''' <summary>
        ''' Incoming upload with data and instanceidentifier elements, both lower-case.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/UploadFromArchiveIncoming", ReplyAction:="*")>  _
        Function UploadFromArchiveIncoming(ByVal request As UploadFromArchiveIncomingRequest) As UploadFromArchiveIncomingResponse

        ''' <summary>
        ''' Task form of UploadFromArchiveIncoming.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/UploadFromArchiveIncoming", ReplyAction:="*")>  _
        Function UploadFromArchiveIncomingAsync(ByVal request As UploadFromArchiveIncomingRequest) As System.Threading.Tasks.Task(Of UploadFromArchiveIncomingResponse)

        ''' <summary>
        ''' Incoming upload whose content element is named Ubl and is a String.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/UploadFromArchiveUBLIncoming", ReplyAction:="*")>  _
        Function UploadFromArchiveUBLIncoming(ByVal request As UploadFromArchiveUBLIncomingRequest) As UploadFromArchiveUBLIncomingResponse

        ''' <summary>
        ''' Task form of UploadFromArchiveUBLIncoming.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/UploadFromArchiveUBLIncoming", ReplyAction:="*")>  _
        Function UploadFromArchiveUBLIncomingAsync(ByVal request As UploadFromArchiveUBLIncomingRequest) As System.Threading.Tasks.Task(Of UploadFromArchiveUBLIncomingResponse)

        ''' <summary>
        ''' Incoming counterpart of the envelope upload, with the same three members.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/UploadFromArchiveEnvelopeIncoming", ReplyAction:="*")>  _
        Function UploadFromArchiveEnvelopeIncoming(ByVal request As UploadFromArchiveEnvelopeIncomingRequest) As UploadFromArchiveEnvelopeIncomingResponse

        ''' <summary>
        ''' Task form of UploadFromArchiveEnvelopeIncoming.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/UploadFromArchiveEnvelopeIncoming", ReplyAction:="*")>  _
        Function UploadFromArchiveEnvelopeIncomingAsync(ByVal request As UploadFromArchiveEnvelopeIncomingRequest) As System.Threading.Tasks.Task(Of UploadFromArchiveEnvelopeIncomingResponse)

        ''' <summary>
        ''' The only operation here whose result is an array, EnvelopeStateResult(); a missing
        ''' element leaves it Nothing rather than empty.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SendCumulativeInvoiceData", ReplyAction:="*")>  _
        Function SendCumulativeInvoiceData(ByVal request As SendCumulativeInvoiceDataRequest) As SendCumulativeInvoiceDataResponse

        ''' <summary>
        ''' Task form of SendCumulativeInvoiceData.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SendCumulativeInvoiceData", ReplyAction:="*")>  _
        Function SendCumulativeInvoiceDataAsync(ByVal request As SendCumulativeInvoiceDataRequest) As System.Threading.Tasks.Task(Of SendCumulativeInvoiceDataResponse)

        ''' <summary>
        ''' Sends Guid and GuidType Strings; returns GibStatusResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/CheckGibStatus", ReplyAction:="*")>  _
        Function CheckGibStatus(ByVal request As CheckGibStatusRequest) As CheckGibStatusResponse

        ''' <summary>
        ''' Task form of CheckGibStatus.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/CheckGibStatus", ReplyAction:="*")>  _
        Function CheckGibStatusAsync(ByVal request As CheckGibStatusRequest) As System.Threading.Tasks.Task(Of CheckGibStatusResponse)

        ''' <summary>
        ''' Date-range query with two required dates; returns EInvoiceCustomerListUpdateResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetEInvoiceSenderListUpdates", ReplyAction:="*")>  _
        Function GetEInvoiceSenderListUpdates(ByVal request As GetEInvoiceSenderListUpdatesRequest) As GetEInvoiceSenderListUpdatesResponse

        ''' <summary>
        ''' Task form of GetEInvoiceSenderListUpdates.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetEInvoiceSenderListUpdates", ReplyAction:="*")>  _
        Function GetEInvoiceSenderListUpdatesAsync(ByVal request As GetEInvoiceSenderListUpdatesRequest) As System.Threading.Tasks.Task(Of GetEInvoiceSenderListUpdatesResponse)

        ''' <summary>
        ''' Same request layout and result type as the sender updates call.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetEInvoiceReceiverListUpdates", ReplyAction:="*")>  _
        Function GetEInvoiceReceiverListUpdates(ByVal request As GetEInvoiceReceiverListUpdatesRequest) As GetEInvoiceReceiverListUpdatesResponse

        ''' <summary>
        ''' Task form of GetEInvoiceReceiverListUpdates.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetEInvoiceReceiverListUpdates", ReplyAction:="*")>  _
        Function GetEInvoiceReceiverListUpdatesAsync(ByVal request As GetEInvoiceReceiverListUpdatesRequest) As System.Threading.Tasks.Task(Of GetEInvoiceReceiverListUpdatesResponse)

        ''' <summary>
        ''' Sends Ticket and UUID; returns ResponseResult, shared with both reject calls.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/AcceptInvoice", ReplyAction:="*")>  _
        Function AcceptInvoice(ByVal request As AcceptInvoiceRequest) As AcceptInvoiceResponse

        ''' <summary>
        ''' Task form of AcceptInvoice.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/AcceptInvoice", ReplyAction:="*")>  _
        Function AcceptInvoiceAsync(ByVal request As AcceptInvoiceRequest) As System.Threading.Tasks.Task(Of AcceptInvoiceResponse)

        ''' <summary>
        ''' Adds a Description to the UUID; returns ResponseResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/RejectInvoice", ReplyAction:="*")>  _
        Function RejectInvoice(ByVal request As RejectInvoiceRequest) As RejectInvoiceResponse

        ''' <summary>
        ''' Task form of RejectInvoice.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/RejectInvoice", ReplyAction:="*")>  _
        Function RejectInvoiceAsync(ByVal request As RejectInvoiceRequest) As System.Threading.Tasks.Task(Of RejectInvoiceResponse)

        ''' <summary>
        ''' RejectInvoice plus a NotifyType String (Order 3).
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/RejectInvoiceWithNotify", ReplyAction:="*")>  _
        Function RejectInvoiceWithNotify(ByVal request As RejectInvoiceWithNotifyRequest) As RejectInvoiceWithNotifyResponse

        ''' <summary>
        ''' Task form of RejectInvoiceWithNotify.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/RejectInvoiceWithNotify", ReplyAction:="*")>  _
        Function RejectInvoiceWithNotifyAsync(ByVal request As RejectInvoiceWithNotifyRequest) As System.Threading.Tasks.Task(Of RejectInvoiceWithNotifyResponse)

        ''' <summary>
        ''' UUID-based state query returning InvoiceStateResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/CheckInvoiceState", ReplyAction:="*")>  _
        Function CheckInvoiceState(ByVal request As CheckInvoiceStateRequest) As CheckInvoiceStateResponse

        ''' <summary>
        ''' Task form of CheckInvoiceState.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/CheckInvoiceState", ReplyAction:="*")>  _
        Function CheckInvoiceStateAsync(ByVal request As CheckInvoiceStateRequest) As System.Threading.Tasks.Task(Of CheckInvoiceStateResponse)

        ''' <summary>
        ''' Looks up by InvoiceID with an optional Direction; returns InvoicePackResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetInvoiceByInvoiceID", ReplyAction:="*")>  _
        Function GetInvoiceByInvoiceID(ByVal request As GetInvoiceByInvoiceIDRequest) As GetInvoiceByInvoiceIDResponse

        ''' <summary>
        ''' Task form of GetInvoiceByInvoiceID.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetInvoiceByInvoiceID", ReplyAction:="*")>  _
        Function GetInvoiceByInvoiceIDAsync(ByVal request As GetInvoiceByInvoiceIDRequest) As System.Threading.Tasks.Task(Of GetInvoiceByInvoiceIDResponse)

        ''' <summary>
        ''' Sends UUID and MapCode; returns InvoiceInfoResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetInboundInvoiceByMapCode", ReplyAction:="*")>  _
        Function GetInboundInvoiceByMapCode(ByVal request As GetInboundInvoiceByMapCodeRequest) As GetInboundInvoiceByMapCodeResponse

        ''' <summary>
        ''' Task form of GetInboundInvoiceByMapCode.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetInboundInvoiceByMapCode", ReplyAction:="*")>  _
        Function GetInboundInvoiceByMapCodeAsync(ByVal request As GetInboundInvoiceByMapCodeRequest) As System.Threading.Tasks.Task(Of GetInboundInvoiceByMapCodeResponse)

        ''' <summary>
        ''' Sends InvoiceNumber and InvoiceNumberType; returns EArchiveInvoiceStateResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/CheckEArchiveInvoiceState", ReplyAction:="*")>  _
        Function CheckEArchiveInvoiceState(ByVal request As CheckEArchiveInvoiceStateRequest) As CheckEArchiveInvoiceStateResponse

        ''' <summary>
        ''' Task form of CheckEArchiveInvoiceState.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/CheckEArchiveInvoiceState", ReplyAction:="*")>  _
        Function CheckEArchiveInvoiceStateAsync(ByVal request As CheckEArchiveInvoiceStateRequest) As System.Threading.Tasks.Task(Of CheckEArchiveInvoiceStateResponse)

        ''' <summary>
        ''' ReportNo-based state query returning EArchiveReportStateResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/CheckEArchiveReportState", ReplyAction:="*")>  _
        Function CheckEArchiveReportState(ByVal request As CheckEArchiveReportStateRequest) As CheckEArchiveReportStateResponse

        ''' <summary>
        ''' Task form of CheckEArchiveReportState.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/CheckEArchiveReportState", ReplyAction:="*")>  _
        Function CheckEArchiveReportStateAsync(ByVal request As CheckEArchiveReportStateRequest) As System.Threading.Tasks.Task(Of CheckEArchiveReportStateResponse)

        ''' <summary>
        ''' Same request shape as CheckEArchiveInvoiceState; returns InvoiceInfoResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/DeleteEArchiveInvoice", ReplyAction:="*")>  _
        Function DeleteEArchiveInvoice(ByVal request As DeleteEArchiveInvoiceRequest) As DeleteEArchiveInvoiceResponse

        ''' <summary>
        ''' Task form of DeleteEArchiveInvoice.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/DeleteEArchiveInvoice", ReplyAction:="*")>  _
        Function DeleteEArchiveInvoiceAsync(ByVal request As DeleteEArchiveInvoiceRequest) As System.Threading.Tasks.Task(Of DeleteEArchiveInvoiceResponse)

        ''' <summary>
        ''' ReportNo-based call returning EArchiveReportResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/DeleteEArchiveReport", ReplyAction:="*")>  _
        Function DeleteEArchiveReport(ByVal request As DeleteEArchiveReportRequest) As DeleteEArchiveReportResponse

        ''' <summary>
        ''' Task form of DeleteEArchiveReport.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/DeleteEArchiveReport", ReplyAction:="*")>  _
        Function DeleteEArchiveReportAsync(ByVal request As DeleteEArchiveReportRequest) As System.Threading.Tasks.Task(Of DeleteEArchiveReportResponse)

        ''' <summary>
        ''' State query keyed by ReconciliationId instead of UUID; same InvoiceStateResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/CheckInvoiceStateWithReconciliationID", ReplyAction:="*")>  _
        Function CheckInvoiceStateWithReconciliationID(ByVal request As CheckInvoiceStateWithReconciliationIDRequest) As CheckInvoiceStateWithReconciliationIDResponse

        ''' <summary>
        ''' Task form of CheckInvoiceStateWithReconciliationID.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/CheckInvoiceStateWithReconciliationID", ReplyAction:="*")>  _
        Function CheckInvoiceStateWithReconciliationIDAsync(ByVal request As CheckInvoiceStateWithReconciliationIDRequest) As System.Threading.Tasks.Task(Of CheckInvoiceStateWithReconciliationIDResponse)

        ''' <summary>
        ''' Sends InstanceIdentifier; returns EnvelopeStateResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/CheckEnvelopeState", ReplyAction:="*")>  _
        Function CheckEnvelopeState(ByVal request As CheckEnvelopeStateRequest) As CheckEnvelopeStateResponse

        ''' <summary>
        ''' Task form of CheckEnvelopeState.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/CheckEnvelopeState", ReplyAction:="*")>  _
        Function CheckEnvelopeStateAsync(ByVal request As CheckEnvelopeStateRequest) As System.Threading.Tasks.Task(Of CheckEnvelopeStateResponse)

        ''' <summary>
        ''' Sends Ticket and CorporateCode only; returns InvoicePackResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetAvailableInvoices", ReplyAction:="*")>  _
        Function GetAvailableInvoices(ByVal request As GetAvailableInvoicesRequest) As GetAvailableInvoicesResponse

        ''' <summary>
        ''' Task form of GetAvailableInvoices.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetAvailableInvoices", ReplyAction:="*")>  _
        Function GetAvailableInvoicesAsync(ByVal request As GetAvailableInvoicesRequest) As System.Threading.Tasks.Task(Of GetAvailableInvoicesResponse)

        ''' <summary>
        ''' Same request layout as GetAvailableInvoices under its own element name and action.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetAvailableCompletedInvoices", ReplyAction:="*")>  _
        Function GetAvailableCompletedInvoices(ByVal request As GetAvailableCompletedInvoicesRequest) As GetAvailableCompletedInvoicesResponse

        ''' <summary>
        ''' Task form of GetAvailableCompletedInvoices.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetAvailableCompletedInvoices", ReplyAction:="*")>  _
        Function GetAvailableCompletedInvoicesAsync(ByVal request As GetAvailableCompletedInvoicesRequest) As System.Threading.Tasks.Task(Of GetAvailableCompletedInvoicesResponse)

        ''' <summary>
        ''' GetAvailableInvoices plus two required dates.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetAvailableInvoicesByDate", ReplyAction:="*")>  _
        Function GetAvailableInvoicesByDate(ByVal request As GetAvailableInvoicesByDateRequest) As GetAvailableInvoicesByDateResponse

        ''' <summary>
        ''' Task form of GetAvailableInvoicesByDate.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetAvailableInvoicesByDate", ReplyAction:="*")>  _
        Function GetAvailableInvoicesByDateAsync(ByVal request As GetAvailableInvoicesByDateRequest) As System.Threading.Tasks.Task(Of GetAvailableInvoicesByDateResponse)

        ''' <summary>
        ''' Same members as GetAvailableInvoicesByDate; only the element name and action differ.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetAvailableInvoicesWithDate", ReplyAction:="*")>  _
        Function GetAvailableInvoicesWithDate(ByVal request As GetAvailableInvoicesWithDateRequest) As GetAvailableInvoicesWithDateResponse

        ''' <summary>
        ''' Task form of GetAvailableInvoicesWithDate.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetAvailableInvoicesWithDate", ReplyAction:="*")>  _
        Function GetAvailableInvoicesWithDateAsync(ByVal request As GetAvailableInvoicesWithDateRequest) As System.Threading.Tasks.Task(Of GetAvailableInvoicesWithDateResponse)

        ''' <summary>
        ''' CorporateCode with a required date range; returns InvoicePackResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetIncomingInvoicesByIssueDate", ReplyAction:="*")>  _
        Function GetIncomingInvoicesByIssueDate(ByVal request As GetIncomingInvoicesByIssueDateRequest) As GetIncomingInvoicesByIssueDateResponse

        ''' <summary>
        ''' Task form of GetIncomingInvoicesByIssueDate.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetIncomingInvoicesByIssueDate", ReplyAction:="*")>  _
        Function GetIncomingInvoicesByIssueDateAsync(ByVal request As GetIncomingInvoicesByIssueDateRequest) As System.Threading.Tasks.Task(Of GetIncomingInvoicesByIssueDateResponse)

        ''' <summary>
        ''' Returns EArchiveReportPackResult for a CorporateCode.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetEArchiveReportList", ReplyAction:="*")>  _
        Function GetEArchiveReportList(ByVal request As GetEArchiveReportListRequest) As GetEArchiveReportListResponse

        ''' <summary>
        ''' Task form of GetEArchiveReportList.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetEArchiveReportList", ReplyAction:="*")>  _
        Function GetEArchiveReportListAsync(ByVal request As GetEArchiveReportListRequest) As System.Threading.Tasks.Task(Of GetEArchiveReportListResponse)

        ''' <summary>
        ''' UUID-based fetch returning InvoiceInfoResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetInvoice", ReplyAction:="*")>  _
        Function GetInvoice(ByVal request As GetInvoiceRequest) As GetInvoiceResponse

        ''' <summary>
        ''' Task form of GetInvoice.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetInvoice", ReplyAction:="*")>  _
        Function GetInvoiceAsync(ByVal request As GetInvoiceRequest) As System.Threading.Tasks.Task(Of GetInvoiceResponse)

        ''' <summary>
        ''' UUID-based fetch with no Direction member in the request.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetInvoiceAllDirection", ReplyAction:="*")>  _
        Function GetInvoiceAllDirection(ByVal request As GetInvoiceAllDirectionRequest) As GetInvoiceAllDirectionResponse

        ''' <summary>
        ''' Task form of GetInvoiceAllDirection.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetInvoiceAllDirection", ReplyAction:="*")>  _
        Function GetInvoiceAllDirectionAsync(ByVal request As GetInvoiceAllDirectionRequest) As System.Threading.Tasks.Task(Of GetInvoiceAllDirectionResponse)

        ''' <summary>
        ''' UUID-based fetch returning InvoiceInfoResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetInvoicePDF", ReplyAction:="*")>  _
        Function GetInvoicePDF(ByVal request As GetInvoicePDFRequest) As GetInvoicePDFResponse

        ''' <summary>
        ''' Task form of GetInvoicePDF.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetInvoicePDF", ReplyAction:="*")>  _
        Function GetInvoicePDFAsync(ByVal request As GetInvoicePDFRequest) As System.Threading.Tasks.Task(Of GetInvoicePDFResponse)

        ''' <summary>
        ''' Keyed by InvoiceId with an optional Direction; the request uses the lower-case ticket
        ''' element.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetInvoicePDFByInvoiceId", ReplyAction:="*")>  _
        Function GetInvoicePDFByInvoiceId(ByVal request As GetInvoicePDFByInvoiceIdRequest) As GetInvoicePDFByInvoiceIdResponse

        ''' <summary>
        ''' Task form of GetInvoicePDFByInvoiceId.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetInvoicePDFByInvoiceId", ReplyAction:="*")>  _
        Function GetInvoicePDFByInvoiceIdAsync(ByVal request As GetInvoicePDFByInvoiceIdRequest) As System.Threading.Tasks.Task(Of GetInvoicePDFByInvoiceIdResponse)

        ''' <summary>
        ''' As GetInvoicePDFByInvoiceId but the request has no Direction.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetInvoicePDFByInvoiceIdWithoutDirection", ReplyAction:="*")>  _
        Function GetInvoicePDFByInvoiceIdWithoutDirection(ByVal request As GetInvoicePDFByInvoiceIdWithoutDirectionRequest) As GetInvoicePDFByInvoiceIdWithoutDirectionResponse

        ''' <summary>
        ''' Task form of GetInvoicePDFByInvoiceIdWithoutDirection.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetInvoicePDFByInvoiceIdWithoutDirection", ReplyAction:="*")>  _
        Function GetInvoicePDFByInvoiceIdWithoutDirectionAsync(ByVal request As GetInvoicePDFByInvoiceIdWithoutDirectionRequest) As System.Threading.Tasks.Task(Of GetInvoicePDFByInvoiceIdWithoutDirectionResponse)

        ''' <summary>
        ''' Sends UUID and an ImageFormat String; returns InvoiceInfoResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetInvoiceImage", ReplyAction:="*")>  _
        Function GetInvoiceImage(ByVal request As GetInvoiceImageRequest) As GetInvoiceImageResponse

        ''' <summary>
        ''' Task form of GetInvoiceImage.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetInvoiceImage", ReplyAction:="*")>  _
        Function GetInvoiceImageAsync(ByVal request As GetInvoiceImageRequest) As System.Threading.Tasks.Task(Of GetInvoiceImageResponse)

        ''' <summary>
        ''' Sends TemplateCode and a required Integer InvoiceType; returns CorporateTemplateResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetInvoiceTemplate", ReplyAction:="*")>  _
        Function GetInvoiceTemplate(ByVal request As GetInvoiceTemplateRequest) As GetInvoiceTemplateResponse

        ''' <summary>
        ''' Task form of GetInvoiceTemplate.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetInvoiceTemplate", ReplyAction:="*")>  _
        Function GetInvoiceTemplateAsync(ByVal request As GetInvoiceTemplateRequest) As System.Threading.Tasks.Task(Of GetInvoiceTemplateResponse)

        ''' <summary>
        ''' Sends Value, ValueType and FileType Strings; returns InvoiceInfoResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetEArchiveInvoice", ReplyAction:="*")>  _
        Function GetEArchiveInvoice(ByVal request As GetEArchiveInvoiceRequest) As GetEArchiveInvoiceResponse

        ''' <summary>
        ''' Task form of GetEArchiveInvoice.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetEArchiveInvoice", ReplyAction:="*")>  _
        Function GetEArchiveInvoiceAsync(ByVal request As GetEArchiveInvoiceRequest) As System.Threading.Tasks.Task(Of GetEArchiveInvoiceResponse)

        ''' <summary>
        ''' Same request members as GetEArchiveInvoice but returns InvoicePackResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetEArchiveIncomingInvoice", ReplyAction:="*")>  _
        Function GetEArchiveIncomingInvoice(ByVal request As GetEArchiveIncomingInvoiceRequest) As GetEArchiveIncomingInvoiceResponse

        ''' <summary>
        ''' Task form of GetEArchiveIncomingInvoice.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetEArchiveIncomingInvoice", ReplyAction:="*")>  _
        Function GetEArchiveIncomingInvoiceAsync(ByVal request As GetEArchiveIncomingInvoiceRequest) As System.Threading.Tasks.Task(Of GetEArchiveIncomingInvoiceResponse)

        ''' <summary>
        ''' Sends ReportNo and FileType; returns EArchiveReportResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetEArchiveReport", ReplyAction:="*")>  _
        Function GetEArchiveReport(ByVal request As GetEArchiveReportRequest) As GetEArchiveReportResponse

        ''' <summary>
        ''' Task form of GetEArchiveReport.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetEArchiveReport", ReplyAction:="*")>  _
        Function GetEArchiveReportAsync(ByVal request As GetEArchiveReportRequest) As System.Threading.Tasks.Task(Of GetEArchiveReportResponse)

        ''' <summary>
        ''' UUID-based fetch returning InvoiceInfoResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetInvoiceXML", ReplyAction:="*")>  _
        Function GetInvoiceXML(ByVal request As GetInvoiceXMLRequest) As GetInvoiceXMLResponse

        ''' <summary>
        ''' Task form of GetInvoiceXML.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetInvoiceXML", ReplyAction:="*")>  _
        Function GetInvoiceXMLAsync(ByVal request As GetInvoiceXMLRequest) As System.Threading.Tasks.Task(Of GetInvoiceXMLResponse)

        ''' <summary>
        ''' Same request as GetInvoiceXML under a separate action.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetInvoiceXMLWithOutFlag", ReplyAction:="*")>  _
        Function GetInvoiceXMLWithOutFlag(ByVal request As GetInvoiceXMLWithOutFlagRequest) As GetInvoiceXMLWithOutFlagResponse

        ''' <summary>
        ''' Task form of GetInvoiceXMLWithOutFlag.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetInvoiceXMLWithOutFlag", ReplyAction:="*")>  _
        Function GetInvoiceXMLWithOutFlagAsync(ByVal request As GetInvoiceXMLWithOutFlagRequest) As System.Threading.Tasks.Task(Of GetInvoiceXMLWithOutFlagResponse)

        ''' <summary>
        ''' Same request as GetInvoice under a separate action.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetInvoiceWithOutFlag", ReplyAction:="*")>  _
        Function GetInvoiceWithOutFlag(ByVal request As GetInvoiceWithOutFlagRequest) As GetInvoiceWithOutFlagResponse

        ''' <summary>
        ''' Task form of GetInvoiceWithOutFlag.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetInvoiceWithOutFlag", ReplyAction:="*")>  _
        Function GetInvoiceWithOutFlagAsync(ByVal request As GetInvoiceWithOutFlagRequest) As System.Threading.Tasks.Task(Of GetInvoiceWithOutFlagResponse)

        ''' <summary>
        ''' Sends file bytes and a FileName; returns EInvoiceCustomerListResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/CheckTaxIdListFromExcelFile", ReplyAction:="*")>  _
        Function CheckTaxIdListFromExcelFile(ByVal request As CheckTaxIdListFromExcelFileRequest) As CheckTaxIdListFromExcelFileResponse

        ''' <summary>
        ''' Task form of CheckTaxIdListFromExcelFile.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/CheckTaxIdListFromExcelFile", ReplyAction:="*")>  _
        Function CheckTaxIdListFromExcelFileAsync(ByVal request As CheckTaxIdListFromExcelFileRequest) As System.Threading.Tasks.Task(Of CheckTaxIdListFromExcelFileResponse)

        ''' <summary>
        ''' Single-identifier check returning EInvoiceCustomerListResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/CheckCustomerTaxId", ReplyAction:="*")>  _
        Function CheckCustomerTaxId(ByVal request As CheckCustomerTaxIdRequest) As CheckCustomerTaxIdResponse

        ''' <summary>
        ''' Task form of CheckCustomerTaxId.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/CheckCustomerTaxId", ReplyAction:="*")>  _
        Function CheckCustomerTaxIdAsync(ByVal request As CheckCustomerTaxIdRequest) As System.Threading.Tasks.Task(Of CheckCustomerTaxIdResponse)

        ''' <summary>
        ''' CheckCustomerTaxId plus a required issueDate.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/CheckCustomerTaxIdbyDate", ReplyAction:="*")>  _
        Function CheckCustomerTaxIdbyDate(ByVal request As CheckCustomerTaxIdbyDateRequest) As CheckCustomerTaxIdbyDateResponse

        ''' <summary>
        ''' Task form of CheckCustomerTaxIdbyDate.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/CheckCustomerTaxIdbyDate", ReplyAction:="*")>  _
        Function CheckCustomerTaxIdbyDateAsync(ByVal request As CheckCustomerTaxIdbyDateRequest) As System.Threading.Tasks.Task(Of CheckCustomerTaxIdbyDateResponse)

        ''' <summary>
        ''' Takes a single required StartDate; returns EInvoiceCustomerListResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetTaxIdListbyDate", ReplyAction:="*")>  _
        Function GetTaxIdListbyDate(ByVal request As GetTaxIdListbyDateRequest) As GetTaxIdListbyDateResponse

        ''' <summary>
        ''' Task form of GetTaxIdListbyDate.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetTaxIdListbyDate", ReplyAction:="*")>  _
        Function GetTaxIdListbyDateAsync(ByVal request As GetTaxIdListbyDateRequest) As System.Threading.Tasks.Task(Of GetTaxIdListbyDateResponse)

        ''' <summary>
        ''' Takes StartDate as an optional String; same result type as GetTaxIdListbyDate.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetEInvoiceCustomerListByDate", ReplyAction:="*")>  _
        Function GetEInvoiceCustomerListByDate(ByVal request As GetEInvoiceCustomerListByDateRequest) As GetEInvoiceCustomerListByDateResponse

        ''' <summary>
        ''' Task form of GetEInvoiceCustomerListByDate.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetEInvoiceCustomerListByDate", ReplyAction:="*")>  _
        Function GetEInvoiceCustomerListByDateAsync(ByVal request As GetEInvoiceCustomerListByDateRequest) As System.Threading.Tasks.Task(Of GetEInvoiceCustomerListByDateResponse)

        ''' <summary>
        ''' Sends only the Ticket; returns EInvoiceCustomerFullListResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetEInvoiceCustomerFullList", ReplyAction:="*")>  _
        Function GetEInvoiceCustomerFullList(ByVal request As GetEInvoiceCustomerFullListRequest) As GetEInvoiceCustomerFullListResponse

        ''' <summary>
        ''' Task form of GetEInvoiceCustomerFullList.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetEInvoiceCustomerFullList", ReplyAction:="*")>  _
        Function GetEInvoiceCustomerFullListAsync(ByVal request As GetEInvoiceCustomerFullListRequest) As System.Threading.Tasks.Task(Of GetEInvoiceCustomerFullListResponse)

        ''' <summary>
        ''' Sends CorporateCode, LoginName and Password; the reply result is a plain String.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetFormsAuthenticationTicket", ReplyAction:="*")>  _
        Function GetFormsAuthenticationTicket(ByVal request As GetFormsAuthenticationTicketRequest) As GetFormsAuthenticationTicketResponse

        ''' <summary>
        ''' Task form of GetFormsAuthenticationTicket.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetFormsAuthenticationTicket", ReplyAction:="*")>  _
        Function GetFormsAuthenticationTicketAsync(ByVal request As GetFormsAuthenticationTicketRequest) As System.Threading.Tasks.Task(Of GetFormsAuthenticationTicketResponse)

        ''' <summary>
        ''' UUID-based call returning InvoiceInfoResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/CancelInvoice", ReplyAction:="*")>  _
        Function CancelInvoice(ByVal request As CancelInvoiceRequest) As CancelInvoiceResponse

        ''' <summary>
        ''' Task form of CancelInvoice.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/CancelInvoice", ReplyAction:="*")>  _
        Function CancelInvoiceAsync(ByVal request As CancelInvoiceRequest) As System.Threading.Tasks.Task(Of CancelInvoiceResponse)

        ''' <summary>
        ''' UUID-based resend returning InvoiceStateResult, unlike ReSendInvoiceData, which returns
        ''' EnvelopeStateResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ReSendInvoice", ReplyAction:="*")>  _
        Function ReSendInvoice(ByVal request As ReSendInvoiceRequest) As ReSendInvoiceResponse

        ''' <summary>
        ''' Task form of ReSendInvoice.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ReSendInvoice", ReplyAction:="*")>  _
        Function ReSendInvoiceAsync(ByVal request As ReSendInvoiceRequest) As System.Threading.Tasks.Task(Of ReSendInvoiceResponse)

        ''' <summary>
        ''' Ticket-only request returning InvoiceSummaryResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetInvoiceSummary", ReplyAction:="*")>  _
        Function GetInvoiceSummary(ByVal request As GetInvoiceSummaryRequest) As GetInvoiceSummaryResponse

        ''' <summary>
        ''' Task form of GetInvoiceSummary.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetInvoiceSummary", ReplyAction:="*")>  _
        Function GetInvoiceSummaryAsync(ByVal request As GetInvoiceSummaryRequest) As System.Threading.Tasks.Task(Of GetInvoiceSummaryResponse)

        ''' <summary>
        ''' Summary with required startDate and endDate elements, both lower-case.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetInvoiceSummaryWithDate", ReplyAction:="*")>  _
        Function GetInvoiceSummaryWithDate(ByVal request As GetInvoiceSummaryWithDateRequest) As GetInvoiceSummaryWithDateResponse

        ''' <summary>
        ''' Task form of GetInvoiceSummaryWithDate.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetInvoiceSummaryWithDate", ReplyAction:="*")>  _
        Function GetInvoiceSummaryWithDateAsync(ByVal request As GetInvoiceSummaryWithDateRequest) As System.Threading.Tasks.Task(Of GetInvoiceSummaryWithDateResponse)

        ''' <summary>
        ''' Sends xmlData as escaped text; returns CustomerInfoResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetCustomerDifferenceXml", ReplyAction:="*")>  _
        Function GetCustomerDifferenceXml(ByVal request As GetCustomerDifferenceXmlRequest) As GetCustomerDifferenceXmlResponse

        ''' <summary>
        ''' Task form of GetCustomerDifferenceXml.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetCustomerDifferenceXml", ReplyAction:="*")>  _
        Function GetCustomerDifferenceXmlAsync(ByVal request As GetCustomerDifferenceXmlRequest) As System.Threading.Tasks.Task(Of GetCustomerDifferenceXmlResponse)

        ''' <summary>
        ''' Same request layout as GetCustomerDifferenceXml under a separate action.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetCustomerDifferenceBase64Xml", ReplyAction:="*")>  _
        Function GetCustomerDifferenceBase64Xml(ByVal request As GetCustomerDifferenceBase64XmlRequest) As GetCustomerDifferenceBase64XmlResponse

        ''' <summary>
        ''' Task form of GetCustomerDifferenceBase64Xml.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetCustomerDifferenceBase64Xml", ReplyAction:="*")>  _
        Function GetCustomerDifferenceBase64XmlAsync(ByVal request As GetCustomerDifferenceBase64XmlRequest) As System.Threading.Tasks.Task(Of GetCustomerDifferenceBase64XmlResponse)

        ''' <summary>
        ''' No Ticket member: sends accessDate, which is required, plus three optional Strings;
        ''' returns ServerStatusResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/LogServerStatus", ReplyAction:="*")>  _
        Function LogServerStatus(ByVal request As LogServerStatusRequest) As LogServerStatusResponse

        ''' <summary>
        ''' Task form of LogServerStatus.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/LogServerStatus", ReplyAction:="*")>  _
        Function LogServerStatusAsync(ByVal request As LogServerStatusRequest) As System.Threading.Tasks.Task(Of LogServerStatusResponse)

        ''' <summary>
        ''' CorporateCode with a required date range; returns InvoicePackResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetAvailableSentInvoicesByDate", ReplyAction:="*")>  _
        Function GetAvailableSentInvoicesByDate(ByVal request As GetAvailableSentInvoicesByDateRequest) As GetAvailableSentInvoicesByDateResponse

        ''' <summary>
        ''' Task form of GetAvailableSentInvoicesByDate.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetAvailableSentInvoicesByDate", ReplyAction:="*")>  _
        Function GetAvailableSentInvoicesByDateAsync(ByVal request As GetAvailableSentInvoicesByDateRequest) As System.Threading.Tasks.Task(Of GetAvailableSentInvoicesByDateResponse)

        ''' <summary>
        ''' Same request layout as the by-date sent query.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetAvailableSentInvoicesByIssueDate", ReplyAction:="*")>  _
        Function GetAvailableSentInvoicesByIssueDate(ByVal request As GetAvailableSentInvoicesByIssueDateRequest) As GetAvailableSentInvoicesByIssueDateResponse

        ''' <summary>
        ''' Task form of GetAvailableSentInvoicesByIssueDate.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetAvailableSentInvoicesByIssueDate", ReplyAction:="*")>  _
        Function GetAvailableSentInvoicesByIssueDateAsync(ByVal request As GetAvailableSentInvoicesByIssueDateRequest) As System.Threading.Tasks.Task(Of GetAvailableSentInvoicesByIssueDateResponse)

        ''' <summary>
        ''' Sends file bytes, a UUIDFileType, a code and a Direction; returns DBJobProcessResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ProcessDataWithCode", ReplyAction:="*")>  _
        Function ProcessDataWithCode(ByVal request As ProcessDataWithCodeRequest) As ProcessDataWithCodeResponse

        ''' <summary>
        ''' Task form of ProcessDataWithCode.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ProcessDataWithCode", ReplyAction:="*")>  _
        Function ProcessDataWithCodeAsync(ByVal request As ProcessDataWithCodeRequest) As System.Threading.Tasks.Task(Of ProcessDataWithCodeResponse)

        ''' <summary>
        ''' Sends UUID and an optional InvoiceDirection; returns GetHashOfInvoiceResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetHashOfInvoice", ReplyAction:="*")>  _
        Function GetHashOfInvoice(ByVal request As GetHashOfInvoiceRequest) As GetHashOfInvoiceResponse

        ''' <summary>
        ''' Task form of GetHashOfInvoice.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetHashOfInvoice", ReplyAction:="*")>  _
        Function GetHashOfInvoiceAsync(ByVal request As GetHashOfInvoiceRequest) As System.Threading.Tasks.Task(Of GetHashOfInvoiceResponse)

        ''' <summary>
        ''' Date range without CorporateCode; returns InvoicePackResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetEArchiveInvoicesByDate", ReplyAction:="*")>  _
        Function GetEArchiveInvoicesByDate(ByVal request As GetEArchiveInvoicesByDateRequest) As GetEArchiveInvoicesByDateResponse

        ''' <summary>
        ''' Task form of GetEArchiveInvoicesByDate.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetEArchiveInvoicesByDate", ReplyAction:="*")>  _
        Function GetEArchiveInvoicesByDateAsync(ByVal request As GetEArchiveInvoicesByDateRequest) As System.Threading.Tasks.Task(Of GetEArchiveInvoicesByDateResponse)

        ''' <summary>
        ''' Same request layout as GetEArchiveInvoicesByDate.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetEArchiveInvoicesWithDate", ReplyAction:="*")>  _
        Function GetEArchiveInvoicesWithDate(ByVal request As GetEArchiveInvoicesWithDateRequest) As GetEArchiveInvoicesWithDateResponse

        ''' <summary>
        ''' Task form of GetEArchiveInvoicesWithDate.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetEArchiveInvoicesWithDate", ReplyAction:="*")>  _
        Function GetEArchiveInvoicesWithDateAsync(ByVal request As GetEArchiveInvoicesWithDateRequest) As System.Threading.Tasks.Task(Of GetEArchiveInvoicesWithDateResponse)

        ''' <summary>
        ''' Date range plus an optional TaxId; returns InvoicePackResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetEArchiveInvoicesWithIssueDateAndTaxNumber", ReplyAction:="*")>  _
        Function GetEArchiveInvoicesWithIssueDateAndTaxNumber(ByVal request As GetEArchiveInvoicesWithIssueDateAndTaxNumberRequest) As GetEArchiveInvoicesWithIssueDateAndTaxNumberResponse

        ''' <summary>
        ''' Task form of GetEArchiveInvoicesWithIssueDateAndTaxNumber.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetEArchiveInvoicesWithIssueDateAndTaxNumber", ReplyAction:="*")>  _
        Function GetEArchiveInvoicesWithIssueDateAndTaxNumberAsync(ByVal request As GetEArchiveInvoicesWithIssueDateAndTaxNumberRequest) As System.Threading.Tasks.Task(Of GetEArchiveInvoicesWithIssueDateAndTaxNumberResponse)

        ''' <summary>
        ''' Sends lower-case uuid and direction elements; returns InvoiceInfoResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetInvoiceHTML", ReplyAction:="*")>  _
        Function GetInvoiceHTML(ByVal request As GetInvoiceHTMLRequest) As GetInvoiceHTMLResponse

        ''' <summary>
        ''' Task form of GetInvoiceHTML.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetInvoiceHTML", ReplyAction:="*")>  _
        Function GetInvoiceHTMLAsync(ByVal request As GetInvoiceHTMLRequest) As System.Threading.Tasks.Task(Of GetInvoiceHTMLResponse)

        ''' <summary>
        ''' Sends lower-case ticket and reportNo elements; returns InvoicePackResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetEArchiveInvoicesByReportNo", ReplyAction:="*")>  _
        Function GetEArchiveInvoicesByReportNo(ByVal request As GetEArchiveInvoicesByReportNoRequest) As GetEArchiveInvoicesByReportNoResponse

        ''' <summary>
        ''' Task form of GetEArchiveInvoicesByReportNo.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetEArchiveInvoicesByReportNo", ReplyAction:="*")>  _
        Function GetEArchiveInvoicesByReportNoAsync(ByVal request As GetEArchiveInvoicesByReportNoRequest) As System.Threading.Tasks.Task(Of GetEArchiveInvoicesByReportNoResponse)

        ''' <summary>
        ''' Sends sender, receiver, uuid and direction, all lower-case elements; returns
        ''' SendEMailResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SendInvoiceAsEmail", ReplyAction:="*")>  _
        Function SendInvoiceAsEmail(ByVal request As SendInvoiceAsEmailRequest) As SendInvoiceAsEmailResponse

        ''' <summary>
        ''' Task form of SendInvoiceAsEmail.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SendInvoiceAsEmail", ReplyAction:="*")>  _
        Function SendInvoiceAsEmailAsync(ByVal request As SendInvoiceAsEmailRequest) As System.Threading.Tasks.Task(Of SendInvoiceAsEmailResponse)

        ''' <summary>
        ''' Sends TemplateCode, Year, InvoiceType and reconciliationid; the two Integers are always
        ''' sent; returns InvoiceIdResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetNewInvoiceId", ReplyAction:="*")>  _
        Function GetNewInvoiceId(ByVal request As GetNewInvoiceIdRequest) As GetNewInvoiceIdResponse

        ''' <summary>
        ''' Task form of GetNewInvoiceId.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetNewInvoiceId", ReplyAction:="*")>  _
        Function GetNewInvoiceIdAsync(ByVal request As GetNewInvoiceIdRequest) As System.Threading.Tasks.Task(Of GetNewInvoiceIdResponse)

        ''' <summary>
        ''' Sends an invoice list with CorporateCode and a required date range; returns
        ''' eArchiveReconciliationPackResult.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetReconciliationEArchiveByDate", ReplyAction:="*")>  _
        Function GetReconciliationEArchiveByDate(ByVal request As GetReconciliationEArchiveByDateRequest) As GetReconciliationEArchiveByDateResponse

        ''' <summary>
        ''' Task form of GetReconciliationEArchiveByDate.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetReconciliationEArchiveByDate", ReplyAction:="*")>  _
        Function GetReconciliationEArchiveByDateAsync(ByVal request As GetReconciliationEArchiveByDateRequest) As System.Threading.Tasks.Task(Of GetReconciliationEArchiveByDateResponse)

        ''' <summary>
        ''' GetReconciliationEArchiveByDate plus StoreNumber and WorkStation.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetReconciliationEArchiveByDateExtended", ReplyAction:="*")>  _
        Function GetReconciliationEArchiveByDateExtended(ByVal request As GetReconciliationEArchiveByDateExtendedRequest) As GetReconciliationEArchiveByDateExtendedResponse

        ''' <summary>
        ''' Task form of GetReconciliationEArchiveByDateExtended; the last operation of the
        ''' contract.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetReconciliationEArchiveByDateExtended", ReplyAction:="*")>  _
        Function GetReconciliationEArchiveByDateExtendedAsync(ByVal request As GetReconciliationEArchiveByDateExtendedRequest) As System.Threading.Tasks.Task(Of GetReconciliationEArchiveByDateExtendedResponse)

    End Interface

    <System.Runtime.Serialization.DataContractAttribute(Name:="InvoiceIdResult", [Namespace]:="http://tempuri.org/"), System.SerializableAttribute()>  _
    Partial Public Class InvoiceIdResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        ''' <summary>
        ''' Keeps unknown elements of the id result for round-tripping; hidden from property grids
        ''' by Browsable false.
        ''' </summary>
        <System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
    End Class

    <System.Runtime.Serialization.DataContractAttribute(Name:="InvoiceInfoResult", [Namespace]:="http://tempuri.org/"), System.SerializableAttribute()>  _
    Partial Public Class InvoiceInfoResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        ''' <summary>
        ''' Round-trip store for elements of InvoiceInfoResult that the class does not declare.
        ''' </summary>
        <System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class LogServerStatusRequest
        ''' <summary>
        ''' Body element for LogServerStatus.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="LogServerStatus", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As LogServerStatusRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class LogServerStatusRequestBody
        ''' <summary>
        ''' Comes first (Order 0) and is required, so the date is always written, as 0001-01-01 if
        ''' never assigned.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=0)>  _
        Public accessDate As Date
        ''' <summary>
        ''' Lower-case corpCode element; optional, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public corpCode As String
        ''' <summary>
        ''' Optional String, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public message As String
        ''' <summary>
        ''' The last element (Order 3), omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public messageDescriptor As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class LogServerStatusResponse
        ''' <summary>
        ''' Read from the LogServerStatusResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="LogServerStatusResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As LogServerStatusResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class LogServerStatusResponseBody
        ''' <summary>
        ''' ServerStatusResult; Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public LogServerStatusResult As ServerStatusResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class ProcessDataWithCodeRequest
        ''' <summary>
        ''' Body element for ProcessDataWithCode.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="ProcessDataWithCode", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As ProcessDataWithCodeRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ProcessDataWithCodeRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Byte array sent as base64; Nothing omits it.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public fileContent As Byte()
        ''' <summary>
        ''' A UUIDFileType object, not a string or enum, so Nothing omits it entirely.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public fileType As UUIDFileType
        ''' <summary>
        ''' Order 3, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public code As String
        ''' <summary>
        ''' Lower-case direction element; Nothing omits it.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public direction As Direction
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class ProcessDataWithCodeResponse
        ''' <summary>
        ''' Read from the ProcessDataWithCodeResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="ProcessDataWithCodeResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As ProcessDataWithCodeResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ProcessDataWithCodeResponseBody
        ''' <summary>
        ''' DBJobProcessResult; Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public ProcessDataWithCodeResult As DBJobProcessResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class ReSendInvoiceDataRequest
        ''' <summary>
        ''' Body element for ReSendInvoiceData.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="ReSendInvoiceData", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As ReSendInvoiceDataRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ReSendInvoiceDataRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1; unlike SendInvoiceDataRequestBody, this request carries a UUID before the file
        ''' data.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public UUID As String
        ''' <summary>
        ''' File enum whose only member UBL is also its default, so with EmitDefaultValue false the
        ''' element is never written.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public FileType As File
        ''' <summary>
        ''' Raw bytes sent as base64; Nothing omits the element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public InvoiceRawData As Byte()
        ''' <summary>
        ''' Order 4, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public CorporateCode As String
        ''' <summary>
        ''' Order 5, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=5)>  _
        Public MapCode As String
        ''' <summary>
        ''' The last element (Order 6), omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=6)>  _
        Public ReceiverPostboxName As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class ReSendInvoiceDataResponse
        ''' <summary>
        ''' Read from the ReSendInvoiceDataResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="ReSendInvoiceDataResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As ReSendInvoiceDataResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ReSendInvoiceDataResponseBody
        ''' <summary>
        ''' EnvelopeStateResult; Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public ReSendInvoiceDataResult As EnvelopeStateResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class ReSendInvoiceRequest
        ''' <summary>
        ''' Body element for ReSendInvoice.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="ReSendInvoice", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As ReSendInvoiceRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ReSendInvoiceRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public UUID As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class ReSendInvoiceResponse
        ''' <summary>
        ''' Read from the ReSendInvoiceResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="ReSendInvoiceResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As ReSendInvoiceResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ReSendInvoiceResponseBody
        ''' <summary>
        ''' InvoiceStateResult; Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public ReSendInvoiceResult As InvoiceStateResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class RejectInvoiceRequest
        ''' <summary>
        ''' Body element for RejectInvoice.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="RejectInvoice", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As RejectInvoiceRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class RejectInvoiceRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public UUID As String
        ''' <summary>
        ''' Order 2; Nothing omits the element, while an empty string sends an empty one.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public Description As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class RejectInvoiceResponse
        ''' <summary>
        ''' Read from the RejectInvoiceResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="RejectInvoiceResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As RejectInvoiceResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class RejectInvoiceResponseBody
        ''' <summary>
        ''' ResponseResult; Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public RejectInvoiceResult As ResponseResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class RejectInvoiceWithNotifyRequest
        ''' <summary>
        ''' Body element for RejectInvoiceWithNotify.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="RejectInvoiceWithNotify", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As RejectInvoiceWithNotifyRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class RejectInvoiceWithNotifyRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public UUID As String
        ''' <summary>
        ''' Order 2, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public Description As String
        ''' <summary>
        ''' Added after Description (Order 3); a free String, unchecked on this side.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public NotifyType As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class RejectInvoiceWithNotifyResponse
        ''' <summary>
        ''' Read from the RejectInvoiceWithNotifyResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="RejectInvoiceWithNotifyResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As RejectInvoiceWithNotifyResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class RejectInvoiceWithNotifyResponseBody
        ''' <summary>
        ''' Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public RejectInvoiceWithNotifyResult As ResponseResult
    End Class

    <System.Runtime.Serialization.DataContractAttribute(Name:="Result", [Namespace]:="http://tempuri.org/"), System.SerializableAttribute()>  _
    Partial Public Class Result
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        ''' <summary>
        ''' Keeps elements of a Result that the class does not declare so they survive another
        ''' serialization.
        ''' </summary>
        <System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class SendApplicationResponseRequest
        ''' <summary>
        ''' Body element for SendApplicationResponse.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="SendApplicationResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As SendApplicationResponseRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SendApplicationResponseRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public UUID As String
        ''' <summary>
        ''' Order 2, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public CorporateCode As String
        ''' <summary>
        ''' Byte array sent base64 encoded as the last element; Nothing omits it.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public ApplicationResponseData As Byte()
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class SendApplicationResponseResponse
        ''' <summary>
        ''' Read from the SendApplicationResponseResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="SendApplicationResponseResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As SendApplicationResponseResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SendApplicationResponseResponseBody
        ''' <summary>
        ''' ApplicationResponseResult; Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public SendApplicationResponseResult As ApplicationResponseResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class SendBase64StringEArchiveDataRequest
        ''' <summary>
        ''' Body element for SendBase64StringEArchiveData.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="SendBase64StringEArchiveData", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As SendBase64StringEArchiveDataRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SendBase64StringEArchiveDataRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' A String here, not the File enum of SendEArchiveDataRequestBody, so it is sent whenever
        ''' it is not Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public FileType As String
        ''' <summary>
        ''' String content, so the caller supplies the encoded text; the serializer does not
        ''' base64-encode Strings.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public InvoiceRawData As String
        ''' <summary>
        ''' Order 3, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public CorporateCode As String
        ''' <summary>
        ''' Order 4, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public MapCode As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class SendBase64StringEArchiveDataResponse
        ''' <summary>
        ''' Read from the SendBase64StringEArchiveDataResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="SendBase64StringEArchiveDataResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As SendBase64StringEArchiveDataResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SendBase64StringEArchiveDataResponseBody
        ''' <summary>
        ''' EArchiveStateResult; Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public SendBase64StringEArchiveDataResult As EArchiveStateResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class SendBase64StringEArchiveDataWithTemplateCodeRequest
        ''' <summary>
        ''' Body element for SendBase64StringEArchiveDataWithTemplateCode.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="SendBase64StringEArchiveDataWithTemplateCode", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As SendBase64StringEArchiveDataWithTemplateCodeRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SendBase64StringEArchiveDataWithTemplateCodeRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' String FileType, sent unless Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public FileType As String
        ''' <summary>
        ''' Pre-encoded String content; omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public InvoiceRawData As String
        ''' <summary>
        ''' Order 3, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public CorporateCode As String
        ''' <summary>
        ''' Order 4, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public MapCode As String
        ''' <summary>
        ''' Appended as Order 5 after the fields shared with
        ''' SendBase64StringEArchiveDataRequestBody.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=5)>  _
        Public TemplateCode As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class SendBase64StringEArchiveDataWithTemplateCodeResponse
        ''' <summary>
        ''' Read from the SendBase64StringEArchiveDataWithTemplateCodeResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="SendBase64StringEArchiveDataWithTemplateCodeResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As SendBase64StringEArchiveDataWithTemplateCodeResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SendBase64StringEArchiveDataWithTemplateCodeResponseBody
        ''' <summary>
        ''' Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public SendBase64StringEArchiveDataWithTemplateCodeResult As EArchiveStateResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class SendBase64StringInvoiceRequest
        ''' <summary>
        ''' Body element for SendBase64StringInvoice.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="SendBase64StringInvoice", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As SendBase64StringInvoiceRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SendBase64StringInvoiceRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' String FileType, sent unless Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public FileType As String
        ''' <summary>
        ''' Pre-encoded String; the serializer only escapes it as XML text.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public InvoiceRawData As String
        ''' <summary>
        ''' Order 3, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public CorporateCode As String
        ''' <summary>
        ''' Order 4, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public MapCode As String
        ''' <summary>
        ''' Order 5, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=5)>  _
        Public ReceiverPostboxName As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class SendBase64StringInvoiceResponse
        ''' <summary>
        ''' Read from the SendBase64StringInvoiceResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="SendBase64StringInvoiceResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As SendBase64StringInvoiceResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SendBase64StringInvoiceResponseBody
        ''' <summary>
        ''' EnvelopeStateResult; Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public SendBase64StringInvoiceResult As EnvelopeStateResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class SendBase64StringInvoiceWithTemplateCodeRequest
        ''' <summary>
        ''' Body element for SendBase64StringInvoiceWithTemplateCode.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="SendBase64StringInvoiceWithTemplateCode", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As SendBase64StringInvoiceWithTemplateCodeRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SendBase64StringInvoiceWithTemplateCodeRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public FileType As String
        ''' <summary>
        ''' Order 2, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public InvoiceRawData As String
        ''' <summary>
        ''' Order 3, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public CorporateCode As String
        ''' <summary>
        ''' Order 4, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public MapCode As String
        ''' <summary>
        ''' Order 5, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=5)>  _
        Public ReceiverPostboxName As String
        ''' <summary>
        ''' Added after ReceiverPostboxName (Order 6); omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=6)>  _
        Public TemplateCode As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class SendBase64StringInvoiceWithTemplateCodeResponse
        ''' <summary>
        ''' Read from the SendBase64StringInvoiceWithTemplateCodeResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="SendBase64StringInvoiceWithTemplateCodeResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As SendBase64StringInvoiceWithTemplateCodeResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SendBase64StringInvoiceWithTemplateCodeResponseBody
        ''' <summary>
        ''' Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public SendBase64StringInvoiceWithTemplateCodeResult As EnvelopeStateResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class SendCumulativeInvoiceDataRequest
        ''' <summary>
        ''' Body element for SendCumulativeInvoiceData.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="SendCumulativeInvoiceData", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As SendCumulativeInvoiceDataRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SendCumulativeInvoiceDataRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' File enum with UBL as its only and default member, so EmitDefaultValue false keeps it
        ''' out of the message.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public FileType As File
        ''' <summary>
        ''' Raw bytes sent as base64; Nothing omits them.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public InvoiceRawData As Byte()
        ''' <summary>
        ''' Order 3, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public CorporateCode As String
        ''' <summary>
        ''' Order 4, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public MapCode As String
        ''' <summary>
        ''' Order 5, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=5)>  _
        Public ReceiverPostboxName As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class SendCumulativeInvoiceDataResponse
        ''' <summary>
        ''' Read from the SendCumulativeInvoiceDataResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="SendCumulativeInvoiceDataResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As SendCumulativeInvoiceDataResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SendCumulativeInvoiceDataResponseBody
        ''' <summary>
        ''' An array of EnvelopeStateResult; Nothing when the element is missing, so callers check
        ''' for Nothing before looping.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public SendCumulativeInvoiceDataResult As EnvelopeStateResult()
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class SendEArchiveDataRequest
        ''' <summary>
        ''' Body element for SendEArchiveData.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="SendEArchiveData", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As SendEArchiveDataRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SendEArchiveDataRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' File enum; a UBL value equals the default and is left out under EmitDefaultValue false.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public FileType As File
        ''' <summary>
        ''' Byte array written as base64; Nothing omits it.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public InvoiceRawData As Byte()
        ''' <summary>
        ''' Order 3, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public CorporateCode As String
        ''' <summary>
        ''' Order 4, the last element; omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public MapCode As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class SendEArchiveDataResponse
        ''' <summary>
        ''' Read from the SendEArchiveDataResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="SendEArchiveDataResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As SendEArchiveDataResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SendEArchiveDataResponseBody
        ''' <summary>
        ''' EArchiveStateResult; Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public SendEArchiveDataResult As EArchiveStateResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class SendEArchiveDataWithTemplateCodeRequest
        ''' <summary>
        ''' Body element for SendEArchiveDataWithTemplateCode.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="SendEArchiveDataWithTemplateCode", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As SendEArchiveDataWithTemplateCodeRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SendEArchiveDataWithTemplateCodeRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' File enum, left out when it holds UBL, its default.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public FileType As File
        ''' <summary>
        ''' Byte array written as base64; Nothing omits it.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public InvoiceRawData As Byte()
        ''' <summary>
        ''' Order 3, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public CorporateCode As String
        ''' <summary>
        ''' Order 4, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public MapCode As String
        ''' <summary>
        ''' Order 5, added after the fields shared with SendEArchiveDataRequestBody.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=5)>  _
        Public TemplateCode As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class SendEArchiveDataWithTemplateCodeResponse
        ''' <summary>
        ''' Read from the SendEArchiveDataWithTemplateCodeResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="SendEArchiveDataWithTemplateCodeResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As SendEArchiveDataWithTemplateCodeResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SendEArchiveDataWithTemplateCodeResponseBody
        ''' <summary>
        ''' Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public SendEArchiveDataWithTemplateCodeResult As EArchiveStateResult
    End Class

    <System.Runtime.Serialization.DataContractAttribute(Name:="SendEMailResult", [Namespace]:="http://tempuri.org/"), System.SerializableAttribute()>  _
    Partial Public Class SendEMailResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        ''' <summary>
        ''' Keeps undeclared elements of the mail result for round-tripping.
        ''' </summary>
        <System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class SendInvoiceAsEmailRequest
        ''' <summary>
        ''' Body element for SendInvoiceAsEmail.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="SendInvoiceAsEmail", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As SendInvoiceAsEmailRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SendInvoiceAsEmailRequestBody
        ''' <summary>
        ''' Lower-case ticket element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public ticket As String
        ''' <summary>
        ''' Lower-case sender element; inside this class the name does not clash with event-handler
        ''' parameters, since it is a field.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public sender As String
        ''' <summary>
        ''' Lower-case receiver element, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public receiver As String
        ''' <summary>
        ''' Lower-case uuid element, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public uuid As String
        ''' <summary>
        ''' Lower-case direction element; Nothing omits it.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public direction As Direction
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class SendInvoiceAsEmailResponse
        ''' <summary>
        ''' Read from the SendInvoiceAsEmailResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="SendInvoiceAsEmailResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As SendInvoiceAsEmailResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SendInvoiceAsEmailResponseBody
        ''' <summary>
        ''' SendEMailResult; Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public SendInvoiceAsEmailResult As SendEMailResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class SendInvoiceDataRequest
        ''' <summary>
        ''' Body element for SendInvoiceData.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="SendInvoiceData", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As SendInvoiceDataRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SendInvoiceDataRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' File enum; since UBL is both the only member and the default, the element is not
        ''' written.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public FileType As File
        ''' <summary>
        ''' Byte array written as base64; Nothing omits it.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public InvoiceRawData As Byte()
        ''' <summary>
        ''' Order 3, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public CorporateCode As String
        ''' <summary>
        ''' Order 4, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public MapCode As String
        ''' <summary>
        ''' Order 5, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=5)>  _
        Public ReceiverPostboxName As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class SendInvoiceDataResponse
        ''' <summary>
        ''' Read from the SendInvoiceDataResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="SendInvoiceDataResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As SendInvoiceDataResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SendInvoiceDataResponseBody
        ''' <summary>
        ''' EnvelopeStateResult; Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public SendInvoiceDataResult As EnvelopeStateResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class SendInvoiceDataWithTemplateCodeRequest
        ''' <summary>
        ''' Body element for SendInvoiceDataWithTemplateCode.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="SendInvoiceDataWithTemplateCode", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As SendInvoiceDataWithTemplateCodeRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SendInvoiceDataWithTemplateCodeRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' File enum, left out when UBL.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public FileType As File
        ''' <summary>
        ''' Byte array written as base64.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public InvoiceRawData As Byte()
        ''' <summary>
        ''' Order 3, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public CorporateCode As String
        ''' <summary>
        ''' Order 4, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public MapCode As String
        ''' <summary>
        ''' Order 5, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=5)>  _
        Public ReceiverPostboxName As String
        ''' <summary>
        ''' Order 6, added after the SendInvoiceData members.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=6)>  _
        Public TemplateCode As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class SendInvoiceDataWithTemplateCodeResponse
        ''' <summary>
        ''' Read from the SendInvoiceDataWithTemplateCodeResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="SendInvoiceDataWithTemplateCodeResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As SendInvoiceDataWithTemplateCodeResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SendInvoiceDataWithTemplateCodeResponseBody
        ''' <summary>
        ''' Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public SendInvoiceDataWithTemplateCodeResult As EnvelopeStateResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class SendUBLInvoiceRequest
        ''' <summary>
        ''' Body element for SendUBLInvoice.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="SendUBLInvoice", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As SendUBLInvoiceRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SendUBLInvoiceRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Order 1 here, since there is no FileType member; bytes written as base64.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public InvoiceRawData As Byte()
        ''' <summary>
        ''' Order 2, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public CorporateCode As String
        ''' <summary>
        ''' Order 3, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public MapCode As String
        ''' <summary>
        ''' Order 4, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public ReceiverPostboxName As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class SendUBLInvoiceResponse
        ''' <summary>
        ''' Read from the SendUBLInvoiceResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="SendUBLInvoiceResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As SendUBLInvoiceResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SendUBLInvoiceResponseBody
        ''' <summary>
        ''' EnvelopeStateResult; Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public SendUBLInvoiceResult As EnvelopeStateResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class SendXmlInvoiceRequest
        ''' <summary>
        ''' Body element for SendXmlInvoice.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="SendXmlInvoice", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As SendXmlInvoiceRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SendXmlInvoiceRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Bytes sent as base64, not as inline XML, even though the operation name refers to XML.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public InvoiceRawData As Byte()
        ''' <summary>
        ''' Order 2, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public CorporateCode As String
        ''' <summary>
        ''' Order 3, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public MapCode As String
        ''' <summary>
        ''' Order 4, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public ReceiverPostboxName As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class SendXmlInvoiceResponse
        ''' <summary>
        ''' Read from the SendXmlInvoiceResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="SendXmlInvoiceResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As SendXmlInvoiceResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SendXmlInvoiceResponseBody
        ''' <summary>
        ''' Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public SendXmlInvoiceResult As EnvelopeStateResult
    End Class

    <System.Runtime.Serialization.DataContractAttribute(Name:="UUIDFileType", [Namespace]:="http://tempuri.org/"), System.SerializableAttribute()>  _
    Partial Public Class UUIDFileType
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        ''' <summary>
        ''' Keeps undeclared elements of a UUIDFileType so round-tripping does not lose them.
        ''' </summary>
        <System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class UploadFromArchiveEnvelopeIncomingRequest
        ''' <summary>
        ''' Body element for UploadFromArchiveEnvelopeIncoming.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="UploadFromArchiveEnvelopeIncoming", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As UploadFromArchiveEnvelopeIncomingRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class UploadFromArchiveEnvelopeIncomingRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' A String envelope, escaped as XML text rather than embedded as elements.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public Envelope As String
        ''' <summary>
        ''' Order 2, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public CorporateCode As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class UploadFromArchiveEnvelopeIncomingResponse
        ''' <summary>
        ''' Read from the UploadFromArchiveEnvelopeIncomingResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="UploadFromArchiveEnvelopeIncomingResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As UploadFromArchiveEnvelopeIncomingResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class UploadFromArchiveEnvelopeIncomingResponseBody
        ''' <summary>
        ''' EnvelopeStateResult; Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public UploadFromArchiveEnvelopeIncomingResult As EnvelopeStateResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class UploadFromArchiveEnvelopeOutgoingRequest
        ''' <summary>
        ''' Body element for UploadFromArchiveEnvelopeOutgoing.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="UploadFromArchiveEnvelopeOutgoing", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As UploadFromArchiveEnvelopeOutgoingRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class UploadFromArchiveEnvelopeOutgoingRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' String envelope sent as escaped text.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public Envelope As String
        ''' <summary>
        ''' Order 2, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public CorporateCode As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class UploadFromArchiveEnvelopeOutgoingResponse
        ''' <summary>
        ''' Read from the UploadFromArchiveEnvelopeOutgoingResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="UploadFromArchiveEnvelopeOutgoingResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As UploadFromArchiveEnvelopeOutgoingResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class UploadFromArchiveEnvelopeOutgoingResponseBody
        ''' <summary>
        ''' Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public UploadFromArchiveEnvelopeOutgoingResult As EnvelopeStateResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class UploadFromArchiveIncomingRequest
        ''' <summary>
        ''' Body element for UploadFromArchiveIncoming.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="UploadFromArchiveIncoming", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As UploadFromArchiveIncomingRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class UploadFromArchiveIncomingRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Lower-case data element holding a String; omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public data As String
        ''' <summary>
        ''' Lower-case instanceidentifier, unlike InstanceIdentifier in
        ''' CheckEnvelopeStateRequestBody.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public instanceidentifier As String
        ''' <summary>
        ''' Order 3, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public CorporateCode As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class UploadFromArchiveIncomingResponse
        ''' <summary>
        ''' Read from the UploadFromArchiveIncomingResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="UploadFromArchiveIncomingResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As UploadFromArchiveIncomingResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class UploadFromArchiveIncomingResponseBody
        ''' <summary>
        ''' EnvelopeStateResult; Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public UploadFromArchiveIncomingResult As EnvelopeStateResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class UploadFromArchiveOutgoingRequest
        ''' <summary>
        ''' Body element for UploadFromArchiveOutgoing.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="UploadFromArchiveOutgoing", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As UploadFromArchiveOutgoingRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class UploadFromArchiveOutgoingRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' A String here, while the UBL outgoing upload takes bytes for the same member name.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public InvoiceRawData As String
        ''' <summary>
        ''' Order 2, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public CorporateCode As String
        ''' <summary>
        ''' Order 3, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public ReceiverPostboxName As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class UploadFromArchiveOutgoingResponse
        ''' <summary>
        ''' Read from the UploadFromArchiveOutgoingResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="UploadFromArchiveOutgoingResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As UploadFromArchiveOutgoingResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class UploadFromArchiveOutgoingResponseBody
        ''' <summary>
        ''' Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public UploadFromArchiveOutgoingResult As EnvelopeStateResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class UploadFromArchiveUBLIncomingRequest
        ''' <summary>
        ''' Body element for UploadFromArchiveUBLIncoming.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="UploadFromArchiveUBLIncoming", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As UploadFromArchiveUBLIncomingRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class UploadFromArchiveUBLIncomingRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' The element name is Ubl, with that casing, and the content is a String.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public Ubl As String
        ''' <summary>
        ''' Lower-case instanceidentifier element, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public instanceidentifier As String
        ''' <summary>
        ''' Order 3, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public CorporateCode As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class UploadFromArchiveUBLIncomingResponse
        ''' <summary>
        ''' Read from the UploadFromArchiveUBLIncomingResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="UploadFromArchiveUBLIncomingResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As UploadFromArchiveUBLIncomingResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class UploadFromArchiveUBLIncomingResponseBody
        ''' <summary>
        ''' EnvelopeStateResult; Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public UploadFromArchiveUBLIncomingResult As EnvelopeStateResult
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class UploadFromArchiveUBLOutgoingRequest
        ''' <summary>
        ''' Body element for UploadFromArchiveUBLOutgoing.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="UploadFromArchiveUBLOutgoing", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As UploadFromArchiveUBLOutgoingRequestBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class UploadFromArchiveUBLOutgoingRequestBody
        ''' <summary>
        ''' Order 0, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public Ticket As String
        ''' <summary>
        ''' Bytes written as base64; Nothing omits them, and an empty array still sends an empty
        ''' element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public InvoiceRawData As Byte()
        ''' <summary>
        ''' Order 2, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=2)>  _
        Public CorporateCode As String
        ''' <summary>
        ''' Order 3, omitted when Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public ReceiverPostboxName As String
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false)>  _
    Partial Public Class UploadFromArchiveUBLOutgoingResponse
        ''' <summary>
        ''' Read from the UploadFromArchiveUBLOutgoingResponse element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute(Name:="UploadFromArchiveUBLOutgoingResponse", [Namespace]:="http://tempuri.org/", Order:=0)>  _
        Public Body As UploadFromArchiveUBLOutgoingResponseBody
    End Class

    <System.Runtime.Serialization.DataContractAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class UploadFromArchiveUBLOutgoingResponseBody
        ''' <summary>
        ''' Nothing when absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public UploadFromArchiveUBLOutgoingResult As EnvelopeStateResult
    End Class

    <System.Runtime.Serialization.DataContractAttribute(Name:="eArchiveReconciliationPackResult", [Namespace]:="http://tempuri.org/"), System.SerializableAttribute()>  _
    Partial Public Class eArchiveReconciliationPackResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        ''' <summary>
        ''' Keeps undeclared elements of the reconciliation result, which both reconciliation calls
        ''' return, so they survive another serialization.
        ''' </summary>
        <System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
    End Class

End Namespace
