' Groups the enumerations for values exchanged with an XML web service: document file formats,
' mailbox alias kinds, response and envelope statuses, and customer source, report period, type
' and owner categories. Each enum is Serializable and has an XmlType attribute that places it in
' the service's XML namespace, so XmlSerializer reads and writes each member by its name as text.
' No enum sets explicit values, so the numbers follow declaration order from zero. Those numbers
' matter only to code that casts the enums.
Namespace BienService
	
<Global.System.SerializableAttribute(),  _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
 Global.System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Enum DocumentAccessFileType
    
    ''' <summary>
    ''' XmlSerializer writes this member as the text All, so renaming any member changes what is
    ''' sent and which incoming values parse. As the first member, All is zero, so an uninitialized
    ''' field of this type reads as All.
    ''' </summary>
    All
    
    ''' <summary>
    ''' The brackets only escape the Visual Basic keyword, so the serialized text is Default without
    ''' them.
    ''' </summary>
    [Default]
    
    Xml
    
    Pdf
    
    Html
End Enum

<Global.System.SerializableAttribute(),  _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
 Global.System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Enum AliasType
    
    InvoiceReceiverbox
    
    InvoiceSenderbox
    
    DespatchReceiverbox
    
    DespatchSenderbox
End Enum

<Global.System.SerializableAttribute(),  _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
 Global.System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Enum DocumentResponseStatus
    
    Approved
    
    Declined
    
    ''' <summary>
    ''' This is an escaped keyword serialized as Return, and Error and Private below follow the same
    ''' rule.
    ''' </summary>
    [Return]
End Enum

<Global.System.SerializableAttribute(),  _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
 Global.System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Enum DocumentResponseEntityStatus
    
    Waiting
    
    Queued
    
    Processing
    
    SentToGib
    
    Success
    
    [Error]
End Enum

''' <summary>
''' Members keep their exact spelling, including EnvelopIsQueued and CouldNotSaveSigniture, because
''' XmlSerializer matches incoming text against these names. A status string that matches no member
''' makes deserialization throw.
''' </summary>
<Global.System.SerializableAttribute(),  _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
 Global.System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Enum EnvelopeStatus
    
    NoEnvelope
    
    Preparing
    
    EnvelopIsQueued
    
    EnvelopIsProcessing
    
    FileIsNotZip
    
    InvalidEnvelopIdLength
    
    EnvelopCouldNotCopiedFromArchive
    
    CouldNotOpenZip
    
    ZipIsEmpty
    
    FileIsNotXml
    
    EnvelopeIdAndXmlNameMustBeSame
    
    CouldNotParseDocument
    
    EnvelopeIdNotFound
    
    EnvelopeIdAndZipNameMustBeSame
    
    InvalidVersion
    
    SchematronCheckFailed
    
    XmlSchemaCheckFailed
    
    CouldNotTakeTcknVknForSigner
    
    CouldNotSaveSigniture
    
    EnvelopeIdIsAlreadyUsed
    
    EnvelopeContainsIdIsAlreadyUsed
    
    CouldNotCheckPermission
    
    DoesNotHaveSenderUnitPermission
    
    DoesNotHavePostBoxPermission
    
    CouldNotCheckSignPermission
    
    SignerHasNoPermission
    
    IllegalSign
    
    CouldNotCheckAddress
    
    AddressNotFound
    
    DoesNotHaveEntegratorApplication
    
    CouldNotPrepareSystemResponse
    
    SystemError
    
    EnvelopedProcessSuccessfully
    
    CouldNotSendDocumentToTheAddress
    
    DocumentSendingFailedWillNotRetry
    
    TargetDoesNotSendSystemResponse
    
    TargetSendFailedSystemResponse
    
    InvoiceLinkedToCancel
    
    CompletedSuccessfully
    
    CouldNotFindEnvelopeId
End Enum

<Global.System.SerializableAttribute(),  _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
 Global.System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Enum CustomerSourceType
    
    ''' <summary>
    ''' Default is the zero value, so an unset field of this type reads as Default.
    ''' </summary>
    [Default]
    
    eBelge
    
    Hepsiburada
    
    Trendyol
    
    K_01
    
    K_02
End Enum

<Global.System.SerializableAttribute(),  _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
 Global.System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Enum CustomerReportPeriodFormat
    ''' <summary>
    ''' Auto is the fourth member, so it becomes 3 when cast to Integer.
    ''' </summary>
    YearMonth
    YearWeek
    YearMonthDay
    Auto
End Enum

<Global.System.SerializableAttribute(),  _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
 Global.System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Enum CustomerType
    
    Enterprise
    
    Person
End Enum

<Global.System.SerializableAttribute(),  _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
 Global.System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Enum CustomerOwnerType
    
    Government
    
    [Private]
End Enum
End Namespace
