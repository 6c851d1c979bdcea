' Data classes that XmlSerializer maps to and from the elements of web service messages: an error
' record, a return record with warnings, a login response, a user record and an amount tagged with
' a currency. Each property stores its value in a private field and then raises PropertyChanged
' with the property's own name, so bound controls or listeners see every assignment. The Order
' values on the element attributes fix the sequence of child elements in the XML, so changing them
' changes the wire format. LoginResponse holds a REQUEST_RETURNType, and the types share no other
' state.
Option Strict On
Option Explicit On


Namespace EdmWebService
    
    ''' <summary>
    ''' Holds the fields of an error element: two transaction identifiers, a numeric code, short and
    ''' long texts, a stack trace text and an optional element index. Only the index has a Specified
    ''' companion, so it is the only member whose absence can be told apart from its default value.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class REQUEST_ERRORType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' A Long with no Specified flag, so it is always written, even when it is still 0.
        ''' </summary>
        Private iNTL_TXN_IDField As Long
        
        Private cLIENT_TXN_IDField As String
        
        Private eRROR_CODEField As Integer
        
        Private eRROR_SHORT_DESField As String
        
        Private eRROR_LONG_DESField As String
        
        Private sTACKTRACEField As String
        
        Private eRROR_ELEMENT_INDEXField As Integer
        
        ''' <summary>
        ''' By XmlSerializer convention, a Boolean named like the member plus "Specified" controls
        ''' that member. When the flag is False, ERROR_ELEMENT_INDEX is left out on serialization.
        ''' On deserialization the flag is set to True only when the element is present, which
        ''' separates "absent" from an index of 0.
        ''' </summary>
        Private eRROR_ELEMENT_INDEXFieldSpecified As Boolean
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property INTL_TXN_ID() As Long
            Get
                Return Me.iNTL_TXN_IDField
            End Get
            Set
                Me.iNTL_TXN_IDField = value
                Me.RaisePropertyChanged("INTL_TXN_ID")
            End Set
        End Property
        
        ''' <summary>
        ''' DataType "token" maps this string to the XML Schema token type rather than a plain
        ''' string.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="token", Order:=1)>  _
        Public Property CLIENT_TXN_ID() As String
            Get
                Return Me.cLIENT_TXN_IDField
            End Get
            Set
                Me.cLIENT_TXN_IDField = value
                Me.RaisePropertyChanged("CLIENT_TXN_ID")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
        Public Property ERROR_CODE() As Integer
            Get
                Return Me.eRROR_CODEField
            End Get
            Set
                Me.eRROR_CODEField = value
                Me.RaisePropertyChanged("ERROR_CODE")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>  _
        Public Property ERROR_SHORT_DES() As String
            Get
                Return Me.eRROR_SHORT_DESField
            End Get
            Set
                Me.eRROR_SHORT_DESField = value
                Me.RaisePropertyChanged("ERROR_SHORT_DES")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=4)>  _
        Public Property ERROR_LONG_DES() As String
            Get
                Return Me.eRROR_LONG_DESField
            End Get
            Set
                Me.eRROR_LONG_DESField = value
                Me.RaisePropertyChanged("ERROR_LONG_DES")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=5)>  _
        Public Property STACKTRACE() As String
            Get
                Return Me.sTACKTRACEField
            End Get
            Set
                Me.sTACKTRACEField = value
                Me.RaisePropertyChanged("STACKTRACE")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=6)>  _
        Public Property ERROR_ELEMENT_INDEX() As Integer
            Get
                Return Me.eRROR_ELEMENT_INDEXField
            End Get
            Set
                ' Setting the index does not set ERROR_ELEMENT_INDEXSpecified, so the caller must
                ' also set that flag to True or the value is not written.
                Me.eRROR_ELEMENT_INDEXField = value
                Me.RaisePropertyChanged("ERROR_ELEMENT_INDEX")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML, so it acts only as a switch for the
        ''' index element.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ERROR_ELEMENT_INDEXSpecified() As Boolean
            Get
                Return Me.eRROR_ELEMENT_INDEXFieldSpecified
            End Get
            Set
                Me.eRROR_ELEMENT_INDEXFieldSpecified = value
                Me.RaisePropertyChanged("ERROR_ELEMENT_INDEXSpecified")
            End Set
        End Property
        
        ''' <summary>
        ''' PropertyChanged fires once for every setter call, including when the new value equals
        ''' the old one, because no setter compares values.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' PropertyChangedEvent is the hidden delegate field that Visual Basic creates for the
            ' event. Copying it into a local first means a handler removed on another thread
            ' between the check and the call cannot leave a Nothing delegate to invoke.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' With no subscribers the delegate is Nothing and the call is skipped, so setters work
            ' the same on objects nobody listens to.
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Return record with the same two transaction identifiers as the error type, a numeric return
    ''' code and a list of warning texts.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class REQUEST_RETURNType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private iNTL_TXN_IDField As Long
        
        Private cLIENT_TXN_IDField As String
        
        Private rETURN_CODEField As Integer
        
        ''' <summary>
        ''' Stays Nothing when the XML has no WARNINGS elements, so readers must check for Nothing
        ''' before indexing.
        ''' </summary>
        Private wARNINGSField() As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property INTL_TXN_ID() As Long
            Get
                Return Me.iNTL_TXN_IDField
            End Get
            Set
                Me.iNTL_TXN_IDField = value
                Me.RaisePropertyChanged("INTL_TXN_ID")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="token", Order:=1)>  _
        Public Property CLIENT_TXN_ID() As String
            Get
                Return Me.cLIENT_TXN_IDField
            End Get
            Set
                Me.cLIENT_TXN_IDField = value
                Me.RaisePropertyChanged("CLIENT_TXN_ID")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
        Public Property RETURN_CODE() As Integer
            Get
                Return Me.rETURN_CODEField
            End Get
            Set
                Me.rETURN_CODEField = value
                Me.RaisePropertyChanged("RETURN_CODE")
            End Set
        End Property
        
        ''' <summary>
        ''' Naming the element on an array property writes each item as its own repeated WARNINGS
        ''' sibling, with no wrapping list element. Two warnings become two consecutive WARNINGS
        ''' elements, and reading them back yields a two-item array.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("WARNINGS", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>  _
        Public Property WARNINGS() As String()
            Get
                Return Me.wARNINGSField
            End Get
            Set
                ' The array reference is stored as given, so later changes to its items raise no
                ' PropertyChanged.
                Me.wARNINGSField = value
                Me.RaisePropertyChanged("WARNINGS")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Login reply: a REQUEST_RETURNType element first (Order 0), then the session identifier as a
    ''' token string.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class LoginResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private rEQUEST_RETURNField As REQUEST_RETURNType
        
        Private sESSION_IDField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property REQUEST_RETURN() As REQUEST_RETURNType
            Get
                Return Me.rEQUEST_RETURNField
            End Get
            Set
                ' Replacing the nested return object raises the event here. Changes made inside
                ' that object raise PropertyChanged only on the nested object, not on this one.
                Me.rEQUEST_RETURNField = value
                Me.RaisePropertyChanged("REQUEST_RETURN")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="token", Order:=1)>  _
        Public Property SESSION_ID() As String
            Get
                Return Me.sESSION_IDField
            End Get
            Set
                Me.sESSION_IDField = value
                Me.RaisePropertyChanged("SESSION_ID")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' User record whose nine members are all strings, including the three time values. No date
    ''' parsing happens here, so the time fields keep whatever text the XML carried.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class GIBUSER
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private iDENTIFIERField As String
        
        Private aLIASField As String
        
        Private tITLEField As String
        
        Private tYPEField As String
        
        Private rEGISTER_TIMEField As String
        
        Private uNITField As String
        
        Private aLIAS_CREATION_TIMEField As String
        
        Private aLIAS_REMOVAL_TIMEField As String
        
        Private dOCUMENTTYPEField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property IDENTIFIER() As String
            Get
                Return Me.iDENTIFIERField
            End Get
            Set
                Me.iDENTIFIERField = value
                Me.RaisePropertyChanged("IDENTIFIER")
            End Set
        End Property
        
        ''' <summary>
        ''' Brackets are needed because Alias is a Visual Basic keyword. The XML element name and
        ''' the name passed to RaisePropertyChanged are still ALIAS.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property [ALIAS]() As String
            Get
                Return Me.aLIASField
            End Get
            Set
                Me.aLIASField = value
                Me.RaisePropertyChanged("ALIAS")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
        Public Property TITLE() As String
            Get
                Return Me.tITLEField
            End Get
            Set
                Me.tITLEField = value
                Me.RaisePropertyChanged("TITLE")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>  _
        Public Property TYPE() As String
            Get
                Return Me.tYPEField
            End Get
            Set
                Me.tYPEField = value
                Me.RaisePropertyChanged("TYPE")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=4)>  _
        Public Property REGISTER_TIME() As String
            Get
                Return Me.rEGISTER_TIMEField
            End Get
            Set
                Me.rEGISTER_TIMEField = value
                Me.RaisePropertyChanged("REGISTER_TIME")
            End Set
        End Property
        
        ''' <summary>
        ''' UNIT is the only member of this type mapped as an XML Schema token. The others use the
        ''' default string mapping.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="token", Order:=5)>  _
        Public Property UNIT() As String
            Get
                Return Me.uNITField
            End Get
            Set
                Me.uNITField = value
                Me.RaisePropertyChanged("UNIT")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=6)>  _
        Public Property ALIAS_CREATION_TIME() As String
            Get
                Return Me.aLIAS_CREATION_TIMEField
            End Get
            Set
                Me.aLIAS_CREATION_TIMEField = value
                Me.RaisePropertyChanged("ALIAS_CREATION_TIME")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=7)>  _
        Public Property ALIAS_REMOVAL_TIME() As String
            Get
                Return Me.aLIAS_REMOVAL_TIMEField
            End Get
            Set
                Me.aLIAS_REMOVAL_TIMEField = value
                Me.RaisePropertyChanged("ALIAS_REMOVAL_TIME")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=8)>  _
        Public Property DOCUMENTTYPE() As String
            Get
                Return Me.dOCUMENTTYPEField
            End Get
            Set
                Me.dOCUMENTTYPEField = value
                Me.RaisePropertyChanged("DOCUMENTTYPE")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Amount type in an XML namespace different from the other classes. The currency code is
    ''' written as an attribute and the decimal as the element's text, so one amount is a single
    ''' element with a currencyID attribute and the number as its content.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3056.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:un:unece:uncefact:data:specification:UnqualifiedDataTypesSchemaModule:2")>  _
    Public Class AmountType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private currencyIDField As CurrencyCodeContentType
        
        Private valueField As Decimal
        
        ''' <summary>
        ''' XmlAttribute puts currencyID on the enclosing element instead of in a child element.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property currencyID() As CurrencyCodeContentType
            Get
                Return Me.currencyIDField
            End Get
            Set
                Me.currencyIDField = value
                Me.RaisePropertyChanged("currencyID")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlText makes the decimal the element's character content. This is why the class can
        ''' have no other element members.
        ''' </summary>
        <System.Xml.Serialization.XmlTextAttribute()>  _
        Public Property Value() As Decimal
            Get
                Return Me.valueField
            End Get
            Set
                ' Visual Basic names are case-insensitive, so inside this setter the implicit
                ' parameter "value" hides the property Value. This line therefore stores the
                ' incoming argument and does not call the property again.
                Me.valueField = value
                Me.RaisePropertyChanged("Value")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
