Imports System
Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Xml.Serialization

Namespace UyumIrsaliye
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class DateResponse
        Inherits Response
        
        ''' <summary>
        ''' Until a setter runs, this holds the Date default of midnight on 1 January of year 1.
        ''' XmlSerializer still writes that as the attribute, because a non-nullable Date attribute
        ''' cannot be left out.
        ''' </summary>
        Private valueField As Date
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Value() As Date
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
                ' The event is raised on every assignment, even when the new date equals the old
                ' one, so listeners cannot treat it as proof of a change. The name passed must
                ' match the property name exactly for bindings to react.
                Me.RaisePropertyChanged("Value")
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ResponseOfEnvelopeData)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EnvelopeResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(InboxReceiptAdviceDataResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(InboxReceiptAdvicesResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(InboxReceiptAdviceListResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PdfDataResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ReceiptAdviceStatusResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ReceiptAdviceIdentitiesResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(InboxDespatchListResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(DespatchViewResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(DespatchStatusResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(DespatchStatusWithLogResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(DespatchesDataResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(DespatchesResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(DespatchResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(OutboxDespatchListResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ClonedDespatchServiceResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(DespatchIdentitiesResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(UserAliassesResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(SystemUsersResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ResponseOfListOfCustomerCreditInfo)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ResponseOfMerkezBilgiSorguSonuc)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ResponseOfUserVerificationInfo)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(UserVerificationInfoResult)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ResponseOfUserAccessToken)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TokenResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(FlagResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(StringResponse)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(DateResponse))>  _
    Public Class Response
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' XmlSerializer names the attribute after the property, so renaming IsSucceded changes the
        ''' name read from and written to responses. The XmlInclude list on the class lets a member
        ''' typed as Response hold any listed subclass, which is then written with an xsi:type
        ''' marker.
        ''' </summary>
        Private isSuccededField As Boolean
        
        ''' <summary>
        ''' Message stays Nothing when the attribute is absent from incoming XML, and a Nothing
        ''' value is left out of outgoing XML rather than written empty.
        ''' </summary>
        Private messageField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property IsSucceded() As Boolean
            Get
                Return Me.isSuccededField
            End Get
            Set
                Me.isSuccededField = value
                ' Like every setter here, it assigns first and notifies second, so a handler that
                ' reads IsSucceded during the event already sees the new value.
                Me.RaisePropertyChanged("IsSucceded")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Message() As String
            Get
                Return Me.messageField
            End Get
            Set
                Me.messageField = value
                Me.RaisePropertyChanged("Message")
            End Set
        End Property
        
        ''' <summary>
        ''' Each implementing class declares its own event. DateResponse has none and reuses this
        ''' one through inheritance.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' PropertyChangedEvent is the hidden delegate field Visual Basic creates for the
            ' event. Copying it to a local first means a handler removed on another thread between
            ' the test and the call cannot leave a null delegate to invoke.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                ' Handlers run synchronously on the thread that called the setter. A slow or
                ' throwing handler delays or interrupts that caller, although the field is already
                ' updated.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class UblTransformationRequest
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Every element member has an Order, and XmlSerializer requires that once any element
        ''' member of a type has one, all of them do. The numbers 0 to 3 fix the sequence
        ''' Transformator, LocalIdentifier, SourceData, SaveAsDraft, whatever the declaration order.
        ''' </summary>
        Private transformatorField As String
        
        Private localIdentifierField As String
        
        ''' <summary>
        ''' Sent as a base64Binary element, so every 3 bytes become 4 characters of text: a 300-byte
        ''' source grows to 400 characters on the wire.
        ''' </summary>
        Private sourceDataField() As Byte
        
        ''' <summary>
        ''' A Boolean element is always written, so a request that never sets it sends SaveAsDraft
        ''' as false.
        ''' </summary>
        Private saveAsDraftField As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Transformator() As String
            Get
                Return Me.transformatorField
            End Get
            Set
                Me.transformatorField = value
                Me.RaisePropertyChanged("Transformator")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property LocalIdentifier() As String
            Get
                Return Me.localIdentifierField
            End Get
            Set
                Me.localIdentifierField = value
                ' While Nothing, LocalIdentifier is left out of outgoing XML, so the receiver sees
                ' the element missing rather than empty.
                Me.RaisePropertyChanged("LocalIdentifier")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", Order:=2)>  _
        Public Property SourceData() As Byte()
            Get
                Return Me.sourceDataField
            End Get
            Set
                Me.sourceDataField = value
                ' Stores the caller's array reference itself, so later changes to that array's
                ' bytes show up here without raising PropertyChanged.
                Me.RaisePropertyChanged("SourceData")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property SaveAsDraft() As Boolean
            Get
                Return Me.saveAsDraftField
            End Get
            Set
                Me.saveAsDraftField = value
                Me.RaisePropertyChanged("SaveAsDraft")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' The same notification pattern as in Response, repeated because this class does not
        ''' inherit from it.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ReceiptAdviceViewContext
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Five elements are serialized in Order 0 to 4. Both string identifiers are left out while
        ''' they are Nothing, and the three Boolean flags are always written and start out False.
        ''' </summary>
        Private receiptAdviceIdField As String
        
        Private despatchIdField As String
        
        Private isInboxDespatchField As Boolean
        
        Private useDefaultXsltField As Boolean
        
        Private ifExceptionUseDefaultXsltField As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property ReceiptAdviceId() As String
            Get
                Return Me.receiptAdviceIdField
            End Get
            Set
                Me.receiptAdviceIdField = value
                Me.RaisePropertyChanged("ReceiptAdviceId")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property DespatchId() As String
            Get
                Return Me.despatchIdField
            End Get
            Set
                Me.despatchIdField = value
                Me.RaisePropertyChanged("DespatchId")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property IsInboxDespatch() As Boolean
            Get
                Return Me.isInboxDespatchField
            End Get
            Set
                Me.isInboxDespatchField = value
                Me.RaisePropertyChanged("IsInboxDespatch")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property UseDefaultXslt() As Boolean
            Get
                Return Me.useDefaultXsltField
            End Get
            Set
                Me.useDefaultXsltField = value
                Me.RaisePropertyChanged("UseDefaultXslt")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property IfExceptionUseDefaultXslt() As Boolean
            Get
                Return Me.ifExceptionUseDefaultXsltField
            End Get
            Set
                Me.ifExceptionUseDefaultXsltField = value
                Me.RaisePropertyChanged("IfExceptionUseDefaultXslt")
            End Set
        End Property
        
        ''' <summary>
        ''' Each instance keeps its own handler list, so a subscriber hears only the setters of the
        ''' instance it subscribed to.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ReceiptAdviceTypeInfo
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Unlike the other members, this element is written in the UBL ReceiptAdvice namespace
        ''' given in its attribute, so the ReceiptAdviceType content sits under that namespace while
        ''' TargetCustomer stays in the type's own namespace.
        ''' </summary>
        Private receiptAdviceField As ReceiptAdviceType
        
        Private targetCustomerField As CustomerInfo
        
        ''' <summary>
        ''' Written as an attribute on the ReceiptAdviceTypeInfo element. Attributes take no Order,
        ''' so it sits on the element itself rather than among the two ordered child elements.
        ''' </summary>
        Private localDocumentIdField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="urn:oasis:names:specification:ubl:schema:xsd:ReceiptAdvice-2", Order:=0)>  _
        Public Property ReceiptAdvice() As ReceiptAdviceType
            Get
                Return Me.receiptAdviceField
            End Get
            Set
                Me.receiptAdviceField = value
                ' Replacing the whole ReceiptAdvice raises the event here, but changes made inside
                ' the referenced ReceiptAdviceType object never pass through this setter.
                Me.RaisePropertyChanged("ReceiptAdvice")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property TargetCustomer() As CustomerInfo
            Get
                Return Me.targetCustomerField
            End Get
            Set
                Me.targetCustomerField = value
                Me.RaisePropertyChanged("TargetCustomer")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property LocalDocumentId() As String
            Get
                Return Me.localDocumentIdField
            End Get
            Set
                Me.localDocumentIdField = value
                Me.RaisePropertyChanged("LocalDocumentId")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                ' PropertyChangedEventArgs carries only the name, so listeners read the new value
                ' back through the property.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
End Namespace
