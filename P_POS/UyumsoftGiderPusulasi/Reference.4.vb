Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace UyumsoftGiderPusulasi
    
    ''' <summary>
    ''' ExpenseReceiptIdentityResponse pairs the fields of the base Response with an array of
    ''' ExpenseReceiptIdentity values. The SendExpenseReceipt and SaveAsDraft completions both cast
    ''' their result to this type, so a change here affects both operations. XmlType places the
    ''' class in the tempuri.org namespace, and the serializer matches incoming types by that
    ''' namespace and the class name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ExpenseReceiptIdentityResponse
        Inherits Response
        
        ''' <summary>
        ''' The getter hands out this same array object rather than a copy. Code that changes its
        ''' elements is therefore changing the response itself.
        ''' </summary>
        Private valueField() As ExpenseReceiptIdentity
        
        ''' <summary>
        ''' Because XmlElement sits on an array, XmlSerializer writes each item as its own repeated
        ''' Value element with no wrapping parent element. Order:=0 puts these first among the
        ''' elements this class declares, which come after any elements of the base Response.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Value", Order:=0)>  _
        Public Property Value() As ExpenseReceiptIdentity()
            Get
                Return Me.valueField
            End Get
            Set
                ' The field is assigned before the notification is raised, so a handler that reads
                ' Value back during RaisePropertyChanged sees the new array and not the old one.
                Me.valueField = value
                ' The name passed is the literal "Value". If the property is renamed without
                ' updating this string, change notifications go out under a name that no longer
                ' exists.
                Me.RaisePropertyChanged("Value")
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' ResponseOfListOfCustomerCreditInfo is the reply type that the GetCustomerCreditInfo
    ''' completion casts to. It adds only a CustomerCreditInfo array to the base Response.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ResponseOfListOfCustomerCreditInfo
        Inherits Response
        
        Private valueField() As CustomerCreditInfo
        
        ''' <summary>
        ''' The element name is given explicitly here as "Value". ResponseOfTurmobResponse and the
        ''' other single-object wrappers leave it out and fall back to the property name, which is
        ''' also Value, so both produce the same element name on the wire.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Value", Order:=0)>  _
        Public Property Value() As CustomerCreditInfo()
            Get
                Return Me.valueField
            End Get
            Set
                ' An assigned Nothing is kept as is. No empty array is put in its place, so
                ' readers must allow for Value being Nothing as well as empty.
                Me.valueField = value
                Me.RaisePropertyChanged("Value")
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' ResponseOfTurmobResponse wraps one TurmobResponse rather than a list. The
    ''' TryToGetAddressFromVknTckn completion casts its reply to this type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ResponseOfTurmobResponse
        Inherits Response
        
        Private valueField As TurmobResponse
        
        ''' <summary>
        ''' Without an element name, XmlSerializer uses the property name Value. A Nothing reference
        ''' is left out of the output entirely because the element is not marked nullable.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Value() As TurmobResponse
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
                Me.RaisePropertyChanged("Value")
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' XmlInclude registers UserVerificationInfoResult with the serializer. A reply declared as
    ''' this base type can then carry the derived type through xsi:type. Without it, serializing a
    ''' UserVerificationInfoResult through a ResponseOfUserVerificationInfo reference fails with
    ''' InvalidOperationException.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(UserVerificationInfoResult))>  _
    Public Class ResponseOfUserVerificationInfo
        Inherits Response
        
        Private valueField As UserVerificationInfo
        
        ''' <summary>
        ''' The serializer reads and writes this one property for both this class and
        ''' UserVerificationInfoResult, since the subclass declares nothing of its own.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Value() As UserVerificationInfo
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
                Me.RaisePropertyChanged("Value")
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' UserVerificationInfoResult declares no members and differs from its base only in its XML
    ''' type name. UserInfoWithNoCheckCompletedEventArgs.Result casts to it. A reply that is only a
    ''' ResponseOfUserVerificationInfo would fail that cast with InvalidCastException.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class UserVerificationInfoResult
        Inherits ResponseOfUserVerificationInfo
        
    End Class
    
    ''' <summary>
    ''' XmlInclude registers TokenResponse here in the same way as for the user-verification pair.
    ''' Readers and writers working through this base type can then handle the derived type, which
    ''' the access-token completions expect.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TokenResponse))>  _
    Public Class ResponseOfUserAccessToken
        Inherits Response
        
        Private valueField As UserAccessToken
        
        ''' <summary>
        ''' The UserAccessToken sits under a single Value element. If the reply omits that element,
        ''' the field stays Nothing and the Value getter returns Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Value() As UserAccessToken
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
                Me.RaisePropertyChanged("Value")
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' TokenResponse adds nothing to ResponseOfUserAccessToken. It only fixes the XML type name
    ''' that the GetAccessToken and RefreshAccessToken completions both cast to, so it must stay a
    ''' subclass of that base.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class TokenResponse
        Inherits ResponseOfUserAccessToken
        
    End Class
    
    ''' <summary>
    ''' FlagResponse carries a single Boolean. It is the result type for RequestProductInformation,
    ''' SendDraft, CancelDraft and CancelExpenseReceipt.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class FlagResponse
        Inherits Response
        
        ''' <summary>
        ''' As a value type the field starts as False. A reply that lacks the Value attribute
        ''' therefore reads as False, the same as an explicit false.
        ''' </summary>
        Private valueField As Boolean
        
        ''' <summary>
        ''' XmlAttribute makes the flag an attribute on the response element, written as "true" or
        ''' "false". A Boolean cannot be Nothing, so the attribute is always present on output.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Value() As Boolean
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
                Me.RaisePropertyChanged("Value")
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' StringResponse holds a single text value. It is the result type for GetSystemDateWithFormat
    ''' and GenerateDocumentUrl.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class StringResponse
        Inherits Response
        
        Private valueField As String
        
        ''' <summary>
        ''' Because the string is an attribute, it cannot hold child markup. A Nothing value leaves
        ''' the attribute out, and reading such a reply gives Nothing back.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Value() As String
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
                Me.RaisePropertyChanged("Value")
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' GetSystemDateCompletedEventArgs carries the outcome of an asynchronous call. The constructor
    ''' hands the error, cancelled flag and user state to AsyncCompletedEventArgs and keeps the raw
    ''' results array, and Result then unpacks that array into the typed reply.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class GetSystemDateCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Only index 0 is ever read. Any further entries in the array are ignored.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The base class stores exception, cancelled and userState, and RaiseExceptionIfNecessary
        ''' checks them later. The array is stored by reference, so it is not copied.
        ''' </summary>
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As DateResponse
            Get
                ' RaiseExceptionIfNecessary throws TargetInvocationException wrapping Error when
                ' the call failed, or InvalidOperationException when it was cancelled. Result can
                ' therefore be read only after a successful call, and handlers should check Error
                ' and Cancelled first.
                Me.RaiseExceptionIfNecessary
                ' CType turns a Nothing entry into Nothing and throws InvalidCastException for any
                ' object that is not a DateResponse. A Nothing or empty results array throws
                ' NullReferenceException or IndexOutOfRangeException respectively.
                Return CType(Me.results(0),DateResponse)
            End Get
        End Property
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class GetSystemDateWithFormatCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The date comes back as the string attribute of a StringResponse rather than as a
        ''' DateResponse, so any parsing is left to the reader of Value.
        ''' </summary>
        Public ReadOnly Property Result() As StringResponse
            Get
                Me.RaiseExceptionIfNecessary
                ' The same guard and cast as GetSystemDate apply, but with StringResponse as the
                ' target type.
                Return CType(Me.results(0),StringResponse)
            End Get
        End Property
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class GenerateDocumentUrlCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The URL is the Value attribute of the StringResponse. It is Nothing when the reply
        ''' carried no attribute.
        ''' </summary>
        Public ReadOnly Property Result() As StringResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),StringResponse)
            End Get
        End Property
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class RequestProductInformationCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The flag arrives as a FlagResponse. A False Value can mean either an explicit false or a
        ''' missing attribute.
        ''' </summary>
        Public ReadOnly Property Result() As FlagResponse
            Get
                Me.RaiseExceptionIfNecessary
                ' This reads the success flag only after RaiseExceptionIfNecessary has passed, so
                ' a failed call surfaces as an exception, not as False.
                Return CType(Me.results(0),FlagResponse)
            End Get
        End Property
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class GetAccessTokenCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The cast target is TokenResponse, not its base ResponseOfUserAccessToken. The reply
        ''' object must therefore have been built as the derived type.
        ''' </summary>
        Public ReadOnly Property Result() As TokenResponse
            Get
                Me.RaiseExceptionIfNecessary
                ' A reply deserialized only as ResponseOfUserAccessToken would throw
                ' InvalidCastException here, even though it holds the same Value.
                Return CType(Me.results(0),TokenResponse)
            End Get
        End Property
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class RefreshAccessTokenCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' RefreshAccessToken returns the same TokenResponse type as GetAccessToken, so a single
        ''' code path can take the token from either completion.
        ''' </summary>
        Public ReadOnly Property Result() As TokenResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),TokenResponse)
            End Get
        End Property
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class UserInfoWithNoCheckCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The Result type is the derived UserVerificationInfoResult. The XmlInclude on
        ''' ResponseOfUserVerificationInfo is what lets the serializer produce this type.
        ''' </summary>
        Public ReadOnly Property Result() As UserVerificationInfoResult
            Get
                Me.RaiseExceptionIfNecessary
                ' A reply that is only the base ResponseOfUserVerificationInfo fails this cast
                ' with InvalidCastException.
                Return CType(Me.results(0),UserVerificationInfoResult)
            End Get
        End Property
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class TryToGetAddressFromVknTcknCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The address lookup yields a ResponseOfTurmobResponse whose Value is Nothing when the
        ''' reply omits the element, so that case needs a check before the value is used.
        ''' </summary>
        Public ReadOnly Property Result() As ResponseOfTurmobResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResponseOfTurmobResponse)
            End Get
        End Property
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class GetCustomerCreditInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The credit information arrives as a CustomerCreditInfo array in Value, and the array may
        ''' be Nothing.
        ''' </summary>
        Public ReadOnly Property Result() As ResponseOfListOfCustomerCreditInfo
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResponseOfListOfCustomerCreditInfo)
            End Get
        End Property
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class AppendApplicationUsageCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The Result type is the base Response itself. Since CType to a base class accepts any
        ''' subclass, every response type in this namespace passes this cast.
        ''' </summary>
        Public ReadOnly Property Result() As Response
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Response)
            End Get
        End Property
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class SendExpenseReceiptCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Sending returns ExpenseReceiptIdentityResponse, whose Value array holds
        ''' ExpenseReceiptIdentity entries.
        ''' </summary>
        Public ReadOnly Property Result() As ExpenseReceiptIdentityResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ExpenseReceiptIdentityResponse)
            End Get
        End Property
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class SaveAsDraftCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Saving as a draft yields the same ExpenseReceiptIdentityResponse type as
        ''' SendExpenseReceipt, so one handler can read identities from either completion.
        ''' </summary>
        Public ReadOnly Property Result() As ExpenseReceiptIdentityResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ExpenseReceiptIdentityResponse)
            End Get
        End Property
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class SendDraftCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Sending a draft reports only a FlagResponse, with no identity array.
        ''' </summary>
        Public ReadOnly Property Result() As FlagResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),FlagResponse)
            End Get
        End Property
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class CancelDraftCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Cancelling a draft also reports a FlagResponse. Read Result only after Error and
        ''' Cancelled have been checked, or it throws.
        ''' </summary>
        Public ReadOnly Property Result() As FlagResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),FlagResponse)
            End Get
        End Property
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class GetHtmlViewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The HTML view arrives wrapped in a ResponseOfHtmlViewResult.
        ''' </summary>
        Public ReadOnly Property Result() As ResponseOfHtmlViewResult
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResponseOfHtmlViewResult)
            End Get
        End Property
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class GetExpenseReceiptCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Fetching a receipt returns an ExpenseReceiptInfoResponse, a different type from the
        ''' ExpenseReceiptDataResponse used for the PDF view and the data call.
        ''' </summary>
        Public ReadOnly Property Result() As ExpenseReceiptInfoResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ExpenseReceiptInfoResponse)
            End Get
        End Property
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class GetPdfViewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' GetPdfView shares the ExpenseReceiptDataResponse result type with GetExpenseReceiptData.
        ''' </summary>
        Public ReadOnly Property Result() As ExpenseReceiptDataResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ExpenseReceiptDataResponse)
            End Get
        End Property
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class GetExpenseReceiptDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The same ExpenseReceiptDataResponse cast as GetPdfView applies, so both completions can
        ''' be handled alike.
        ''' </summary>
        Public ReadOnly Property Result() As ExpenseReceiptDataResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ExpenseReceiptDataResponse)
            End Get
        End Property
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class CancelExpenseReceiptCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Cancelling a receipt reports a FlagResponse, as the draft operations do.
        ''' </summary>
        Public ReadOnly Property Result() As FlagResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),FlagResponse)
            End Get
        End Property
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class QueryExpenseReceiptStatusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The status query returns a ResponseOfListOfExpenseReceiptStatusInfo.
        ''' </summary>
        Public ReadOnly Property Result() As ResponseOfListOfExpenseReceiptStatusInfo
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResponseOfListOfExpenseReceiptStatusInfo)
            End Get
        End Property
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class QueryExpenseReceiptListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' The list query returns a ResponseOfPagedResponseOfExpenseReceipt.
        ''' </summary>
        Public ReadOnly Property Result() As ResponseOfPagedResponseOfExpenseReceipt
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResponseOfPagedResponseOfExpenseReceipt)
            End Get
        End Property
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class QueryExpenseReceiptStatusWithLogsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' This status query returns ResponseOfListOfExpenseReceiptStatusWithLogInfo, not the list
        ''' type of QueryExpenseReceiptStatus, so each completion needs its own handling.
        ''' </summary>
        Public ReadOnly Property Result() As ResponseOfListOfExpenseReceiptStatusWithLogInfo
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResponseOfListOfExpenseReceiptStatusWithLogInfo)
            End Get
        End Property
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class QueueExpenseReceiptFromEArchiveInvoicesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Queueing from e-archive invoices returns a ResponseOfListOfExpenseReceipt.
        ''' </summary>
        Public ReadOnly Property Result() As ResponseOfListOfExpenseReceipt
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResponseOfListOfExpenseReceipt)
            End Get
        End Property
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class SendVerificationCodeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Sending a verification code returns a ResponseOfSmsProviderInfoAttribute, not a
        ''' FlagResponse.
        ''' </summary>
        Public ReadOnly Property Result() As ResponseOfSmsProviderInfoAttribute
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ResponseOfSmsProviderInfoAttribute)
            End Get
        End Property
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class VerifyVerificationCodeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ResponseOfExpenseReceipt
            Get
                Me.RaiseExceptionIfNecessary
                ' Verifying the code yields a ResponseOfExpenseReceipt. As with every Result here,
                ' an entry of any other type at index 0 throws InvalidCastException.
                Return CType(Me.results(0),ResponseOfExpenseReceipt)
            End Get
        End Property
    End Class
    
End Namespace
