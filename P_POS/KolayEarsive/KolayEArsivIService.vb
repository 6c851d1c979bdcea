Namespace KolayEarsive
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/")>
    Partial Public Class InputDocument
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Each backing field is read and written only through its matching property, so the setter
        ''' is the one place where a change notification is raised. String fields start as Nothing.
        ''' The XML serializer leaves out an element whose string is Nothing, so a property that was
        ''' never set produces no element at all.
        ''' </summary>
        Private documentUUIDField As String

        ''' <summary>
        ''' The XML text is held as a plain string. When the object is serialized, characters such
        ''' as &lt; and &amp; are escaped, so the content travels as the text of a single element
        ''' and not as nested elements.
        ''' </summary>
        Private xmlContentField As String

        Private sourceUrnField As String

        Private destinationUrnField As String

        Private documentNoPrefixField As String

        Private localIdField As String

        Private documentIdField As String

        ''' <summary>
        ''' The date is kept as a string. Nothing here parses it, checks its range or converts its
        ''' format, so the text the caller assigns is sent exactly as given.
        ''' </summary>
        Private documentDateField As String

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>
        Public Property documentUUID() As String
            Get
                ' The Order values 0 to 7 on these properties fix the element sequence in the XML:
                ' documentUUID is written first and documentDate last. Once any member has an
                ' Order, the serializer requires one on every serialized member, so a new property
                ' needs its own Order number.
                Return Me.documentUUIDField
            End Get
            Set
                Me.documentUUIDField = Value
                ' The setter raises PropertyChanged on every assignment, even when the new value
                ' equals the old one, because nothing compares them first. Assigning "A" twice
                ' yields two events. The literal must match the property name exactly, or
                ' listeners that filter by name, such as data bindings, will miss the change.
                Me.RaisePropertyChanged("documentUUID")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>
        Public Property xmlContent() As String
            Get
                ' Unqualified form means child elements like xmlContent are written without a
                ' namespace prefix, so the receiver matches them by local name under the parent
                ' element.
                Return Me.xmlContentField
            End Get
            Set
                Me.xmlContentField = Value
                Me.RaisePropertyChanged("xmlContent")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>
        Public Property sourceUrn() As String
            Get
                Return Me.sourceUrnField
            End Get
            Set
                Me.sourceUrnField = Value
                ' As with every setter here, the field is stored before the event is raised, so a
                ' handler that reads sourceUrn inside the event already sees the new value.
                Me.RaisePropertyChanged("sourceUrn")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>
        Public Property destinationUrn() As String
            Get
                Return Me.destinationUrnField
            End Get
            Set
                Me.destinationUrnField = Value
                Me.RaisePropertyChanged("destinationUrn")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=4)>
        Public Property documentNoPrefix() As String
            Get
                Return Me.documentNoPrefixField
            End Get
            Set
                Me.documentNoPrefixField = Value
                Me.RaisePropertyChanged("documentNoPrefix")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=5)>
        Public Property localId() As String
            Get
                Return Me.localIdField
            End Get
            Set
                Me.localIdField = Value
                ' The name passed here is the only link between this setter and its listeners. If
                ' the property is renamed and this string is not, bindings on the new name stop
                ' updating.
                Me.RaisePropertyChanged("localId")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=6)>
        Public Property documentId() As String
            Get
                Return Me.documentIdField
            End Get
            Set
                Me.documentIdField = Value
                Me.RaisePropertyChanged("documentId")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=7)>
        Public Property documentDate() As String
            Get
                Return Me.documentDateField
            End Get
            Set
                Me.documentDateField = Value
                Me.RaisePropertyChanged("documentDate")
            End Set
        End Property

        ''' <summary>
        ''' The Implements clause binds this event to INotifyPropertyChanged, which lets binding
        ''' code that only knows the interface subscribe. No handler is attached anywhere in these
        ''' classes.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' This is Protected, so a derived class can reuse it for its own properties. RaiseEvent
        ''' does nothing when no handler is attached, so no null check is needed. Handlers run
        ''' synchronously on the thread that called the setter, before the setter returns.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/")>
    Partial Public Class flagSetter
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' document_direction and flag_name are free text. No set of allowed values is enforced
        ''' here, so any string, including Nothing, is accepted and sent.
        ''' </summary>
        Private document_directionField As String

        Private flag_nameField As String

        ''' <summary>
        ''' flag_value is an Integer and starts at 0. Because it is a value type with no companion
        ''' "specified" member, the serializer always writes it. An instance whose flag_value was
        ''' never set still sends &lt;flag_value&gt;0&lt;/flag_value&gt;.
        ''' </summary>
        Private flag_valueField As Integer

        ''' <summary>
        ''' Order 3 puts document_uuid last, so the wire sequence is document_direction, flag_name,
        ''' flag_value, document_uuid.
        ''' </summary>
        Private document_uuidField As String

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>
        Public Property document_direction() As String
            Get
                Return Me.document_directionField
            End Get
            Set
                Me.document_directionField = Value
                Me.RaisePropertyChanged("document_direction")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>
        Public Property flag_name() As String
            Get
                Return Me.flag_nameField
            End Get
            Set
                Me.flag_nameField = Value
                Me.RaisePropertyChanged("flag_name")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>
        Public Property flag_value() As Integer
            Get
                Return Me.flag_valueField
            End Get
            Set
                Me.flag_valueField = Value
                ' Example: setting flag_value to 1 raises one event with PropertyName
                ' "flag_value". The next serialization writes <flag_value>1</flag_value> between
                ' flag_name and document_uuid.
                Me.RaisePropertyChanged("flag_value")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>
        Public Property document_uuid() As String
            Get
                Return Me.document_uuidField
            End Get
            Set
                Me.document_uuidField = Value
                Me.RaisePropertyChanged("document_uuid")
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Each class has its own copy of this helper, so handlers subscribed to a flagSetter
            ' never hear about changes on the other types.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/")>
    Partial Public Class ResponseUser
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' When a reply is deserialized into this type, the serializer assigns each value through
        ''' its setter, so PropertyChanged fires once per element read. The object is brand new at
        ''' that moment, so a handler attached afterwards sees none of those events.
        ''' </summary>
        Private vkn_tcknField As String

        Private unvan_adField As String

        Private etiketField As String

        Private tipField As String

        ''' <summary>
        ''' ilkKayitZamani and etiketKayitZamani are stored as strings and never converted to
        ''' DateTime. Sorting or comparing them compares text, not moments in time.
        ''' </summary>
        Private ilkKayitZamaniField As String

        Private etiketKayitZamaniField As String

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>
        Public Property vkn_tckn() As String
            Get
                Return Me.vkn_tcknField
            End Get
            Set
                Me.vkn_tcknField = Value
                ' Setting vkn_tckn raises the event even if the same value is assigned again,
                ' because the setter never compares it with the stored field.
                Me.RaisePropertyChanged("vkn_tckn")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>
        Public Property unvan_ad() As String
            Get
                Return Me.unvan_adField
            End Get
            Set
                Me.unvan_adField = Value
                Me.RaisePropertyChanged("unvan_ad")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>
        Public Property etiket() As String
            Get
                Return Me.etiketField
            End Get
            Set
                Me.etiketField = Value
                Me.RaisePropertyChanged("etiket")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>
        Public Property tip() As String
            Get
                Return Me.tipField
            End Get
            Set
                Me.tipField = Value
                ' Like the other string members, tip accepts any text, and Nothing leaves its
                ' element out when serialized.
                Me.RaisePropertyChanged("tip")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=4)>
        Public Property ilkKayitZamani() As String
            Get
                Return Me.ilkKayitZamaniField
            End Get
            Set
                Me.ilkKayitZamaniField = Value
                Me.RaisePropertyChanged("ilkKayitZamani")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=5)>
        Public Property etiketKayitZamani() As String
            Get
                Return Me.etiketKayitZamaniField
            End Get
            Set
                Me.etiketKayitZamaniField = Value
                ' Order 5 makes etiketKayitZamani the last element of a ResponseUser, after
                ' ilkKayitZamani.
                Me.RaisePropertyChanged("etiketKayitZamani")
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' A ResponseUser held inside UserQueryResponse.users raises only its own events. The
            ' containing response object is never told when this user's properties change.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/")>
    Partial Public Class UserQueryResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' queryState is an Integer, so a reply that omits the element leaves it at 0. Code reading
        ''' it cannot tell an absent state from an explicit 0.
        ''' </summary>
        Private queryStateField As Integer

        Private stateExplanationField As String

        ''' <summary>
        ''' userCount is a separate value, not derived from the users array, and nothing here keeps
        ''' the two in step. A reply can carry userCount 3 with a users array of any length, or with
        ''' users left as Nothing.
        ''' </summary>
        Private userCountField As Integer

        ''' <summary>
        ''' The array is marked with XmlElementAttribute rather than an array attribute, so each
        ''' ResponseUser is written as its own &lt;users&gt; element directly under the parent, with
        ''' no wrapper. Two users give two sibling &lt;users&gt; elements after userCount. A reply
        ''' with no such elements leaves this field Nothing, not an empty array.
        ''' </summary>
        Private usersField As ResponseUser()

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>
        Public Property queryState() As Integer
            Get
                Return Me.queryStateField
            End Get
            Set
                Me.queryStateField = Value
                Me.RaisePropertyChanged("queryState")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>
        Public Property stateExplanation() As String
            Get
                Return Me.stateExplanationField
            End Get
            Set
                Me.stateExplanationField = Value
                Me.RaisePropertyChanged("stateExplanation")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>
        Public Property userCount() As Integer
            Get
                Return Me.userCountField
            End Get
            Set
                Me.userCountField = Value
                Me.RaisePropertyChanged("userCount")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("users", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>
        Public Property users() As ResponseUser()
            Get
                ' The getter hands out the stored array itself. Replacing a slot or editing a user
                ' in place does not pass through the setter, so no "users" event is raised for
                ' those changes.
                Return Me.usersField
            End Get
            Set
                Me.usersField = Value
                ' The event here fires only when a whole new array is assigned, for example once
                ' during deserialization.
                Me.RaisePropertyChanged("users")
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/")>
    Partial Public Class CreditAction
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        Private purchase_dateField As String

        ''' <summary>
        ''' Decimal values are written in the invariant XML number format whatever the current
        ''' culture is. For example, 12.5 goes out as 12.5 even where the local decimal separator is
        ''' a comma.
        ''' </summary>
        Private purchase_countField As Decimal

        ''' <summary>
        ''' No relation between consideredCount and purchase_count is enforced. Both are stored
        ''' exactly as assigned, including negative values or zero.
        ''' </summary>
        Private consideredCountField As Decimal

        ''' <summary>
        ''' credit_unit is an Integer and is always serialized. When unset, it is sent as 0.
        ''' </summary>
        Private credit_unitField As Integer

        Private credit_pool_idField As String

        Private buyer_VKN_TCKNField As String

        ''' <summary>
        ''' Order 6 places action_type after buyer_VKN_TCKN. The text written for it comes from how
        ''' CreditActionTypes is declared, not from anything in this class.
        ''' </summary>
        Private action_typeField As CreditActionTypes

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>
        Public Property purchase_date() As String
            Get
                ' purchase_date is a string, so its format is whatever the caller supplies. No
                ' date validation happens before it is sent.
                Return Me.purchase_dateField
            End Get
            Set
                Me.purchase_dateField = Value
                Me.RaisePropertyChanged("purchase_date")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>
        Public Property purchase_count() As Decimal
            Get
                Return Me.purchase_countField
            End Get
            Set
                Me.purchase_countField = Value
                ' Assigning 2D to purchase_count raises one "purchase_count" event, and the
                ' element is then written as 2.
                Me.RaisePropertyChanged("purchase_count")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>
        Public Property consideredCount() As Decimal
            Get
                Return Me.consideredCountField
            End Get
            Set
                Me.consideredCountField = Value
                Me.RaisePropertyChanged("consideredCount")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>
        Public Property credit_unit() As Integer
            Get
                Return Me.credit_unitField
            End Get
            Set
                Me.credit_unitField = Value
                Me.RaisePropertyChanged("credit_unit")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=4)>
        Public Property credit_pool_id() As String
            Get
                Return Me.credit_pool_idField
            End Get
            Set
                Me.credit_pool_idField = Value
                Me.RaisePropertyChanged("credit_pool_id")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=5)>
        Public Property buyer_VKN_TCKN() As String
            Get
                Return Me.buyer_VKN_TCKNField
            End Get
            Set
                Me.buyer_VKN_TCKNField = Value
                Me.RaisePropertyChanged("buyer_VKN_TCKN")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=6)>
        Public Property action_type() As CreditActionTypes
            Get
                Return Me.action_typeField
            End Get
            Set
                Me.action_typeField = Value
                ' The event name matches the property, so bindings on action_type refresh after
                ' each assignment.
                Me.RaisePropertyChanged("action_type")
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Handlers run inside the setter call. An exception thrown by a handler propagates out
            ' of the setter after the field has already been changed.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/")>
    Partial Public Class CreditInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' code and explanation are text. They are neither parsed nor checked against each other
        ''' here, so interpreting them is left to the caller.
        ''' </summary>
        Private codeField As String

        Private explanationField As String

        ''' <summary>
        ''' totalCredit and remainCredit are independent values, with no check that remainCredit
        ''' stays at or below totalCredit. With 100 and 40, both are stored as received, and a
        ''' derived figure such as 60 used credits has to be computed by the caller.
        ''' </summary>
        Private totalCreditField As Decimal

        Private remainCreditField As Decimal

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>
        Public Property code() As String
            Get
                Return Me.codeField
            End Get
            Set
                Me.codeField = Value
                ' Setting code raises its event even when the value has not changed.
                Me.RaisePropertyChanged("code")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>
        Public Property explanation() As String
            Get
                Return Me.explanationField
            End Get
            Set
                Me.explanationField = Value
                Me.RaisePropertyChanged("explanation")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>
        Public Property totalCredit() As Decimal
            Get
                Return Me.totalCreditField
            End Get
            Set
                Me.totalCreditField = Value
                Me.RaisePropertyChanged("totalCredit")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>
        Public Property remainCredit() As Decimal
            Get
                Return Me.remainCreditField
            End Get
            Set
                Me.remainCreditField = Value
                ' Because both credit figures raise separate events, a listener updating a display
                ' from both may run once with the new totalCredit and the old remainCredit in
                ' between.
                Me.RaisePropertyChanged("remainCredit")
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The sender passed is Me, so a shared handler can tell which CreditInfo instance
            ' changed.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://earchiveinvoiceservice.entegrator.com/")>
    Partial Public Class TaxInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' No element name is passed to XmlElementAttribute, so the element name is the property
        ''' name itself. Renaming taxtTypeCode or taxtTypeName would also rename the element the
        ''' service receives.
        ''' </summary>
        Private taxtTypeCodeField As String

        Private taxtTypeNameField As String

        ''' <summary>
        ''' taxAmount and taxPercentage are strings, not numbers, so they carry whatever formatting
        ''' the caller used. Under a culture with a comma decimal separator, 18.5 converted with
        ''' ToString() becomes "18,5". The Decimal members of CreditAction are written invariantly
        ''' instead.
        ''' </summary>
        Private taxAmountField As String

        ''' <summary>
        ''' Nothing here checks that taxAmount agrees with taxPercentage or with any base amount.
        ''' The two are stored and sent as separate texts.
        ''' </summary>
        Private taxPercentageField As String

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>
        Public Property taxtTypeCode() As String
            Get
                Return Me.taxtTypeCodeField
            End Get
            Set
                Me.taxtTypeCodeField = Value
                ' The setter has no equality check, so binding code that writes back the same
                ' value still raises "taxtTypeCode".
                Me.RaisePropertyChanged("taxtTypeCode")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>
        Public Property taxtTypeName() As String
            Get
                Return Me.taxtTypeNameField
            End Get
            Set
                Me.taxtTypeNameField = Value
                Me.RaisePropertyChanged("taxtTypeName")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>
        Public Property taxAmount() As String
            Get
                Return Me.taxAmountField
            End Get
            Set
                Me.taxAmountField = Value
                ' Assigning Nothing to taxAmount raises the event and removes the element from
                ' later serialized output.
                Me.RaisePropertyChanged("taxAmount")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>
        Public Property taxPercentage() As String
            Get
                Return Me.taxPercentageField
            End Get
            Set
                Me.taxPercentageField = Value
                ' Order 3 makes taxPercentage the last element written for a TaxInfo.
                Me.RaisePropertyChanged("taxPercentage")
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The event args are built fresh on each call and carry only the property name, not
            ' the old or new value. Handlers read the current value back from the sender.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
End Namespace
