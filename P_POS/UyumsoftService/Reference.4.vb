' Defines the data objects exchanged with a web service through XmlSerializer: a user name and
' password pair, an invoice notification request with its mail and SMS targets and attachment
' choices, a file upload, and an e-archive invoice cancellation. Each class keeps one private
' backing field per property, and every setter stores the value and then raises PropertyChanged
' with the property's name, so bound listeners see each assignment. The XmlSerializer attributes
' decide whether a property is written as an XML attribute or as an ordered child element. All
' these types map into one shared XML namespace.
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace UyumsoftService
    
    ''' <summary>
    ''' This type only shares its name with the UserInformation used by the guest-check client in
    ''' the other namespace; they are distinct types, so an instance of one cannot be passed where
    ''' the other is expected.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Serializable()>  _
    Public Class UserInformation
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private usernameField As String
        
        Private passwordField As String
        
        ''' <summary>
        ''' Written as an attribute of the element rather than as a child element; when Username is
        ''' Nothing, XmlSerializer leaves the attribute out entirely.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Username() As String
            Get
                Return Me.usernameField
            End Get
            Set
                Me.usernameField = value
                ' Fires on every assignment, even when the new value equals the old one, so
                ' listeners cannot rely on the event alone to detect a real change.
                Me.RaisePropertyChanged("Username")
            End Set
        End Property
        
        ''' <summary>
        ''' Serialized the same way as Username, as a plain attribute value; this class applies no
        ''' encoding, so the string set here is what goes into the message.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Password() As String
            Get
                Return Me.passwordField
            End Get
            Set
                Me.passwordField = value
                Me.RaisePropertyChanged("Password")
            End Set
        End Property
        
        ''' <summary>
        ''' Handlers run synchronously on whichever thread sets the property.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Shared by all setters. RaiseEvent does nothing when no handler is attached, so no
        ''' Nothing check is needed. The propertyName string must match the property name exactly,
        ''' because listeners compare names and a typo would go unnoticed.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Pairs one DocumentId with any number of mail and SMS deliveries; Mailing is written before
    ''' Messaging because of their Order values, and DocumentId sits on the element as an attribute.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Serializable()>  _
    Public Class QueueInvoiceNotificationRequest
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private mailingField() As MailingInformation
        
        Private messagingField() As SmsMessageInformation
        
        Private documentIdField As String
        
        ''' <summary>
        ''' Without an XmlArray wrapper, each array item becomes its own sibling Mailing element,
        ''' and a Nothing array writes no elements at all.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Mailing", Order:=0)>  _
        Public Property Mailing() As MailingInformation()
            Get
                Return Me.mailingField
            End Get
            Set
                Me.mailingField = value
                Me.RaisePropertyChanged("Mailing")
            End Set
        End Property
        
        ''' <summary>
        ''' Order:=1 places the Messaging elements after all Mailing elements; once one element
        ''' member of a class sets Order, XmlSerializer requires every element member of that class
        ''' to set it too.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Messaging", Order:=1)>  _
        Public Property Messaging() As SmsMessageInformation()
            Get
                Return Me.messagingField
            End Get
            Set
                Me.messagingField = value
                Me.RaisePropertyChanged("Messaging")
            End Set
        End Property
        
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
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Subject and Attachment are child elements in that order, while the remaining four members
    ''' are attributes, so any new element member added here also needs an Order value.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Serializable()>  _
    Public Class MailingInformation
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private subjectField As String
        
        Private attachmentField As MailAttachmentInformation
        
        Private enableNotificationField As Boolean
        
        Private toField As String
        
        Private bodyXsltIdentifierField As String
        
        Private emailAccountIdentifierField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Subject() As String
            Get
                Return Me.subjectField
            End Get
            Set
                Me.subjectField = value
                Me.RaisePropertyChanged("Subject")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Attachment() As MailAttachmentInformation
            Get
                Return Me.attachmentField
            End Get
            Set
                Me.attachmentField = value
                Me.RaisePropertyChanged("Attachment")
            End Set
        End Property
        
        ''' <summary>
        ''' Boolean is a value type with no Specified companion, so XmlSerializer always writes this
        ''' attribute as true or false, and an instance that was never set sends false.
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
        ''' Brackets let the VB keyword To serve as a property name; the raised property name and
        ''' the XML attribute name are both plain To.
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
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Four independent flags, each written as an attribute that is always present. For example,
    ''' with only Pdf set, the element carries Xml, Pdf, Html and AdditionalDocuments as false,
    ''' true, false and false.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Serializable()>  _
    Public Class MailAttachmentInformation
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private xmlField As Boolean
        
        Private pdfField As Boolean
        
        Private htmlField As Boolean
        
        Private additionalDocumentsField As Boolean
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Xml() As Boolean
            Get
                Return Me.xmlField
            End Get
            Set
                Me.xmlField = value
                Me.RaisePropertyChanged("Xml")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Pdf() As Boolean
            Get
                Return Me.pdfField
            End Get
            Set
                Me.pdfField = value
                Me.RaisePropertyChanged("Pdf")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Html() As Boolean
            Get
                Return Me.htmlField
            End Get
            Set
                Me.htmlField = value
                Me.RaisePropertyChanged("Html")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property AdditionalDocuments() As Boolean
            Get
                Return Me.additionalDocumentsField
            End Get
            Set
                Me.additionalDocumentsField = value
                Me.RaisePropertyChanged("AdditionalDocuments")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Follows MailingInformation but has no Attachment and no EnableNotification, and carries an
    ''' SMS account identifier in place of the email one; Subject is its only child element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Serializable()>  _
    Public Class SmsMessageInformation
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private subjectField As String
        
        Private toField As String
        
        Private bodyXsltIdentifierField As String
        
        Private smsAccountIdentifierField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Subject() As String
            Get
                Return Me.subjectField
            End Get
            Set
                Me.subjectField = value
                Me.RaisePropertyChanged("Subject")
            End Set
        End Property
        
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
        Public Property SmsAccountIdentifier() As String
            Get
                Return Me.smsAccountIdentifierField
            End Get
            Set
                Me.smsAccountIdentifierField = value
                Me.RaisePropertyChanged("SmsAccountIdentifier")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Serializable()>  _
    Public Class FileUploadRequest
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private fileDataField() As Byte
        
        Private fileNameField As String
        
        ''' <summary>
        ''' The bytes are written as base64 text inside a FileData element, which grows the size by
        ''' a third: every 3 bytes become 4 characters, so a 300-byte file is sent as 400
        ''' characters. A Nothing array writes no element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", Order:=0)>  _
        Public Property FileData() As Byte()
            Get
                Return Me.fileDataField
            End Get
            Set
                ' Arrays are reference types, so this keeps the caller's own array. Changing its
                ' bytes after assignment changes what gets serialized, and no PropertyChanged is
                ' raised for that change.
                Me.fileDataField = value
                Me.RaisePropertyChanged("FileData")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property FileName() As String
            Get
                Return Me.fileNameField
            End Get
            Set
                Me.fileNameField = value
                Me.RaisePropertyChanged("FileName")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Names one invoice by its string id together with the moment of cancellation, both carried as
    ''' attributes of a single element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Serializable()>  _
    Public Class EArchiveCancelInvoiceContext
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private invoiceIdField As String
        
        ''' <summary>
        ''' Date is a value type, so an instance whose CancelDate is never set still holds
        ''' Date.MinValue and sends it.
        ''' </summary>
        Private cancelDateField As Date
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property InvoiceId() As String
            Get
                Return Me.invoiceIdField
            End Get
            Set
                Me.invoiceIdField = value
                Me.RaisePropertyChanged("InvoiceId")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlSerializer writes a Date as an xs:dateTime value, and whether a time-zone offset is
        ''' added depends on the value's Kind; Local, Utc and Unspecified dates with the same clock
        ''' time can therefore serialize differently.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property CancelDate() As Date
            Get
                Return Me.cancelDateField
            End Get
            Set
                Me.cancelDateField = value
                Me.RaisePropertyChanged("CancelDate")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
