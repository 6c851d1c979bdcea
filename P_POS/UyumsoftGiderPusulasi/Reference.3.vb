Option Strict Off
Option Explicit On

Imports System
Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Xml.Serialization

Namespace UyumsoftGiderPusulasi
    
    ''' <summary>
    ''' Maps each service data object to XML through XmlSerializer attributes, which fix element
    ''' order, whether a member is an attribute or an element, and the namespace of each type.
    ''' ExpenseReceiptInfo nests the rest: a local id, a DocumentNotificationInfo whose arrays hold
    ''' DocumentMailingEntry and DocumentSmsEntry items, and a CreditNoteType receipt body.
    ''' ExpenseReceiptIdentity names a stored receipt, and its subclass ExpenseReceiptData adds the
    ''' file bytes. HtmlViewResult pairs an Html string with a flag, and Meslek and Adres both begin
    ''' with an ExtensionDataObject element. Every setter stores its value and then raises
    ''' PropertyChanged with the property's name, with no validation and no required call order.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:names:myinvoice:domain")>  _
    Public Class DocumentMailingEntry
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private subjectField As String
        
        Private attachmentField As DocumentMailingAttachmentInfo
        
        Private enableNotificationField As Boolean
        
        Private toField As String
        
        Private bodyXsltIdentifierField As String
        
        Private emailAccountIdentifierField As String
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Order 0 and 1 put Subject before Attachment in the XML. Once one element member of a
        ''' class has an Order, XmlSerializer requires one on every element member, so a new element
        ''' here needs Order:=2 or serialization fails.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Subject() As String
            Get
                Return Me.subjectField
            End Get
            Set
                ' The field is stored before the event is raised, so a handler that reads Subject
                ' sees the new value. There is no equality check, so assigning the same text again
                ' still raises the event.
                Me.subjectField = value
                ' The string passed here must match the property name exactly, because listeners
                ' compare it; a renamed property needs its literal updated too.
                Me.RaisePropertyChanged("Subject")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Attachment() As DocumentMailingAttachmentInfo
            Get
                Return Me.attachmentField
            End Get
            Set
                Me.attachmentField = value
                Me.RaisePropertyChanged("Attachment")
            End Set
        End Property
        
        ''' <summary>
        ''' As a Boolean this attribute is always written, as false when never set. The string
        ''' attributes below are left out of the XML while they are Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property EnableNotification() As Boolean
            Get
                Return Me.enableNotificationField
            End Get
            Set
                Me.enableNotificationField = value
                Me.RaisePropertyChanged("EnableNotification")
            End Set
        End Property
        
        ''' <summary>
        ''' The brackets are needed because To is a Visual Basic keyword; the XML attribute and the
        ''' event name are still plain To.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property [To]() As String
            Get
                Return Me.toField
            End Get
            Set
                Me.toField = value
                Me.RaisePropertyChanged("To")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property BodyXsltIdentifier() As String
            Get
                Return Me.bodyXsltIdentifierField
            End Get
            Set
                Me.bodyXsltIdentifierField = value
                Me.RaisePropertyChanged("BodyXsltIdentifier")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property EmailAccountIdentifier() As String
            Get
                Return Me.emailAccountIdentifierField
            End Get
            Set
                Me.emailAccountIdentifierField = value
                Me.RaisePropertyChanged("EmailAccountIdentifier")
            End Set
        End Property
        
        ''' <summary>
        ''' Protected rather than Private so that subclasses can raise the event too. Visual Basic
        ''' lets only the declaring class use RaiseEvent, and with no handlers attached the
        ''' RaiseEvent does nothing.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:names:myinvoice:domain")>  _
    Public Class DocumentNotificationInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' These arrays are held by reference as assigned, so changing an item inside them raises
        ''' no event on this object.
        ''' </summary>
        Private mailingField() As DocumentMailingEntry
        
        Private messagingField() As DocumentSmsEntry
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' With XmlElement on an array, each entry becomes its own Mailing element directly inside
        ''' this object, with no wrapping element. For example, two mailings and one SMS entry give
        ''' two sibling Mailing elements and then one Messaging element, because of the Order
        ''' values.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Mailing", Order:=0)>  _
        Public Property Mailing() As DocumentMailingEntry()
            Get
                Return Me.mailingField
            End Get
            Set
                ' Only replacing the whole array raises Mailing here. Editing an entry's Subject
                ' raises the event on that DocumentMailingEntry, not on this object.
                Me.mailingField = value
                Me.RaisePropertyChanged("Mailing")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("Messaging", Order:=1)>  _
        Public Property Messaging() As DocumentSmsEntry()
            Get
                Return Me.messagingField
            End Get
            Set
                Me.messagingField = value
                Me.RaisePropertyChanged("Messaging")
            End Set
        End Property
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:names:myinvoice:expensereceipt")>  _
    Public Class ExpenseReceiptInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private localDocumentIdField As String
        
        Private notificationField As DocumentNotificationInfo
        
        ''' <summary>
        ''' Holds the receipt body itself. The UBL CreditNote type is reused for it, and its element
        ''' name is ExpenseReceipt.
        ''' </summary>
        Private expenseReceiptField As CreditNoteType
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' This element has no namespace override, so it is written in the class's own
        ''' expense-receipt namespace.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property LocalDocumentId() As String
            Get
                Return Me.localDocumentIdField
            End Get
            Set
                Me.localDocumentIdField = value
                Me.RaisePropertyChanged("LocalDocumentId")
            End Set
        End Property
        
        ''' <summary>
        ''' Written in the domain namespace, the same one declared on DocumentNotificationInfo,
        ''' while its sibling elements use other namespaces.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:names:myinvoice:domain", Order:=1)>  _
        Public Property Notification() As DocumentNotificationInfo
            Get
                Return Me.notificationField
            End Get
            Set
                Me.notificationField = value
                Me.RaisePropertyChanged("Notification")
            End Set
        End Property
        
        ''' <summary>
        ''' Written last (Order 2) and in the UBL CreditNote-2 namespace, so its contents follow
        ''' that standard's schema rather than this class's namespace.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:oasis:names:specification:ubl:schema:xsd:CreditNote-2", Order:=2)>  _
        Public Property ExpenseReceipt() As CreditNoteType
            Get
                Return Me.expenseReceiptField
            End Get
            Set
                Me.expenseReceiptField = value
                Me.RaisePropertyChanged("ExpenseReceipt")
            End Set
        End Property
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class HtmlViewResult
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private htmlField As String
        
        ''' <summary>
        ''' A Boolean, so it is always written as an element, as false unless the response sets it.
        ''' </summary>
        Private isUsingDefaultXsltField As Boolean
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Html() As String
            Get
                Return Me.htmlField
            End Get
            Set
                Me.htmlField = value
                Me.RaisePropertyChanged("Html")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property IsUsingDefaultXslt() As Boolean
            Get
                Return Me.isUsingDefaultXsltField
            End Get
            Set
                Me.isUsingDefaultXsltField = value
                Me.RaisePropertyChanged("IsUsingDefaultXslt")
            End Set
        End Property
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' XmlInclude registers ExpenseReceiptData with the serializer. A value typed as
    ''' ExpenseReceiptIdentity can then hold the subclass, and it is written with an xsi:type marker
    ''' and read back as the subclass.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ExpenseReceiptData))>  _
    Public Class ExpenseReceiptIdentity
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private documentIdField As String
        
        Private expenseReceiptNumberField As String
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Both identity values are attributes, so a Nothing value is simply left out. Neither
        ''' value is checked or required by this class.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property DocumentId() As String
            Get
                Return Me.documentIdField
            End Get
            Set
                Me.documentIdField = value
                Me.RaisePropertyChanged("DocumentId")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property ExpenseReceiptNumber() As String
            Get
                Return Me.expenseReceiptNumberField
            End Get
            Set
                Me.expenseReceiptNumberField = value
                Me.RaisePropertyChanged("ExpenseReceiptNumber")
            End Set
        End Property
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ExpenseReceiptData
        Inherits ExpenseReceiptIdentity
        
        Private fileDataField() As Byte
        
        ''' <summary>
        ''' The bytes are written as base64 text inside an attribute, which grows them by about a
        ''' third. For example, 3 bytes become 4 characters and 300 bytes become 400. Nothing leaves
        ''' the attribute out.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="base64Binary")>  _
        Public Property FileData() As Byte()
            Get
                Return Me.fileDataField
            End Get
            Set
                Me.fileDataField = value
                ' Calls the inherited Protected helper because a derived class cannot use
                ' RaiseEvent on its base class's event directly.
                Me.RaisePropertyChanged("FileData")
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class Meslek
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private extensionDataField As ExtensionDataObject
        
        Private meslekAdiField As String
        
        Private meslekKoduField As String
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Order 0 puts this element ahead of MeslekAdi and MeslekKodu. Its type is the local
        ''' ExtensionDataObject class declared in this namespace.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property ExtensionData() As ExtensionDataObject
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
                Me.RaisePropertyChanged("ExtensionData")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property MeslekAdi() As String
            Get
                Return Me.meslekAdiField
            End Get
            Set
                Me.meslekAdiField = value
                Me.RaisePropertyChanged("MeslekAdi")
            End Set
        End Property
        
        ''' <summary>
        ''' The code is held as a string, so it goes through unchanged, with no numeric parsing or
        ''' range check.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property MeslekKodu() As String
            Get
                Return Me.meslekKoduField
            End Get
            Set
                Me.meslekKoduField = value
                Me.RaisePropertyChanged("MeslekKodu")
            End Set
        End Property
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Declares no data members, so a non-Nothing instance serializes as an empty element and one
    ''' left as Nothing is omitted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ExtensionDataObject
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class Adres
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private extensionDataField As ExtensionDataObject
        
        Private mahalleSemtField As String
        
        Private caddeSokakField As String
        
        Private kapiNOField As String
        
        Private daireNOField As String
        
        Private ilceAdiField As String
        
        Private ilKoduField As String
        
        Private ilAdiField As String
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' As in Meslek, the extension element comes first, and Orders 1 to 7 below fix the
        ''' sequence of the address parts.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property ExtensionData() As ExtensionDataObject
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
                Me.RaisePropertyChanged("ExtensionData")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property MahalleSemt() As String
            Get
                Return Me.mahalleSemtField
            End Get
            Set
                Me.mahalleSemtField = value
                Me.RaisePropertyChanged("MahalleSemt")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property CaddeSokak() As String
            Get
                Return Me.caddeSokakField
            End Get
            Set
                Me.caddeSokakField = value
                Me.RaisePropertyChanged("CaddeSokak")
            End Set
        End Property
        
        ''' <summary>
        ''' KapiNO, DaireNO and IlKodu are strings like the name fields, so any text is accepted and
        ''' written unchanged. Nothing here parses them as numbers or checks their length.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property KapiNO() As String
            Get
                Return Me.kapiNOField
            End Get
            Set
                Me.kapiNOField = value
                Me.RaisePropertyChanged("KapiNO")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property DaireNO() As String
            Get
                Return Me.daireNOField
            End Get
            Set
                Me.daireNOField = value
                Me.RaisePropertyChanged("DaireNO")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property IlceAdi() As String
            Get
                Return Me.ilceAdiField
            End Get
            Set
                Me.ilceAdiField = value
                Me.RaisePropertyChanged("IlceAdi")
            End Set
        End Property
        
        ''' <summary>
        ''' IlKodu and IlAdi are separate members, and neither setter updates the other, so keeping
        ''' them consistent is the caller's job.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property IlKodu() As String
            Get
                Return Me.ilKoduField
            End Get
            Set
                Me.ilKoduField = value
                Me.RaisePropertyChanged("IlKodu")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property IlAdi() As String
            Get
                Return Me.ilAdiField
            End Get
            Set
                Me.ilAdiField = value
                Me.RaisePropertyChanged("IlAdi")
            End Set
        End Property
        
        ''' <summary>
        ''' Every Adres setter goes through this helper, so a handler gets one event per assignment,
        ''' named after the property that changed.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
