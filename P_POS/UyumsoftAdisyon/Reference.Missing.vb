' Completes the UyumsoftAdisyon service reference: the contract, message and data types that its client
' and data classes use, in the form the service-reference generator writes them.
Option Strict Off
Option Explicit On

Namespace UyumsoftAdisyon

    ''' <summary>
    ''' Adres derives straight from Object and its body declares no members, so no child element of
    ''' an Adres binds to anything here. XmlSerializer skips child elements it cannot map instead of
    ''' throwing, so such content is dropped quietly on reading.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class Adres
        Inherits Object
        
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class AmountType
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class BinaryObjectType
    End Class

    ''' <summary>
    ''' ClonedGuestCheckInfo also declares nothing. It sits outside the entity hierarchy, so it
    ''' needs no XmlInclude entry anywhere; it is serialized only where a member is declared with
    ''' this exact type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ClonedGuestCheckInfo
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CodeType
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CompanyBaseEntity
        Inherits EntityUpdatedHistory
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CreditNoteType
        Inherits Object
        ' The UBL document travels as read: every element and attribute of it is kept here.
        <System.Xml.Serialization.XmlAnyElementAttribute()>  _
        Public Property Any() As System.Xml.XmlElement()
        ''' <summary>
        ''' Attributes on the credit-note element that map to no declared member are gathered into
        ''' this array on reading and written back on serialization, so they survive a
        ''' read-then-send round trip.
        ''' </summary>
        <System.Xml.Serialization.XmlAnyAttributeAttribute()>  _
        Public Property AnyAttr() As System.Xml.XmlAttribute()
    End Class

    ''' <summary>
    ''' CustomerCreditInfo hangs directly under EntityBaseInt rather than under the history classes.
    ''' That is why it appears in the XmlInclude lists of EntityBase and EntityBaseInt but not in
    ''' those of EntityCreateHistory or EntityUpdatedHistory.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CustomerCreditInfo
        Inherits EntityBaseInt
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CustomerServiceStatus
        Inherits EntityUpdatedHistory
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CustomerWithoutServiceInformation
        Inherits EntityUpdatedHistory
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DateType
    End Class

    ''' <summary>
    ''' XmlSerializer writes and reads these members by name, not by number:
    ''' DocumentAccessFileType.Pdf goes on the wire as the text Pdf. The numbers matter only to code
    ''' that casts, e.g. CInt(DocumentAccessFileType.Html) is 4. Text matching no member makes
    ''' deserialization throw InvalidOperationException.
    ''' </summary>
    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Enum DocumentAccessFileType
        ''' <summary>
        ''' All has the value 0, so a field of this type that nothing has set reads as All.
        ''' </summary>
        All = 0
        ''' <summary>
        ''' The brackets only escape the VB keyword Default; the XML text is still Default.
        ''' </summary>
        [Default] = 1
        Xml = 2
        Pdf = 3
        Html = 4
    End Enum

    ''' <summary>
    ''' These XmlInclude entries let a member declared as EntityBase carry a subclass. An
    ''' ExpenseReceipt in such a slot is written with xsi:type="ExpenseReceipt" and read back as an
    ''' ExpenseReceipt. Meeting a derived type that XmlSerializer has not been told about makes it
    ''' throw InvalidOperationException.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EntityBaseInt)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerCreditInfo)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EntityCreateHistory)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EntityUpdatedHistory)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ExpenseReceipt)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CompanyBaseEntity)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerServiceStatus)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerWithoutServiceInformation)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(UserAccessToken)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ProductInformationRequest))>  _
    Public Class EntityBase
    End Class

    ''' <summary>
    ''' The same includes, minus EntityBaseInt itself, let a member declared as EntityBaseInt take
    ''' CustomerCreditInfo or any history subclass selected by xsi:type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerCreditInfo)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EntityCreateHistory)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EntityUpdatedHistory)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ExpenseReceipt)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CompanyBaseEntity)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerServiceStatus)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerWithoutServiceInformation)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(UserAccessToken)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ProductInformationRequest))>  _
    Public Class EntityBaseInt
        Inherits EntityBase
    End Class

    ''' <summary>
    ''' Because the class is MustInherit, XmlSerializer cannot create an EntityCreateHistory itself.
    ''' An element read into a slot of this type must carry an xsi:type naming a concrete subclass,
    ''' such as UserAccessToken or ProductInformationRequest.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EntityUpdatedHistory)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ExpenseReceipt)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CompanyBaseEntity)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerServiceStatus)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerWithoutServiceInformation)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(UserAccessToken)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ProductInformationRequest))>  _
    Public MustInherit Class EntityCreateHistory
        Inherits EntityBaseInt
    End Class

    ''' <summary>
    ''' Also MustInherit. Its includes name ExpenseReceipt, CompanyBaseEntity, CustomerServiceStatus
    ''' and CustomerWithoutServiceInformation as the subclasses an xsi:type may select where a
    ''' member is declared with this type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ExpenseReceipt)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CompanyBaseEntity)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerServiceStatus)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(CustomerWithoutServiceInformation))>  _
    Public MustInherit Class EntityUpdatedHistory
        Inherits EntityCreateHistory
    End Class

    ''' <summary>
    ''' ExpenseReceipt is at the bottom of the chain EntityBase, EntityBaseInt, EntityCreateHistory,
    ''' EntityUpdatedHistory, so it is listed in the includes of all four ancestors.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ExpenseReceipt
        Inherits EntityUpdatedHistory
    End Class

    ''' <summary>
    ''' The member names Belirtilmemis, Faal and Tanimsiz are the element text, so they must keep
    ''' their exact spelling. A reply carrying any other text makes deserialization throw.
    ''' </summary>
    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Enum GIBFaalKodlari
        ''' <summary>
        ''' Value 0 is also what a field of this type holds before a reply sets it.
        ''' </summary>
        Belirtilmemis = 0
        Faal = 1
        Tanimsiz = 2
    End Enum

    ''' <summary>
    ''' As with GIBFaalKodlari, the member name is the XML text. Renaming LTD to Ltd would make
    ''' replies carrying LTD fail to read.
    ''' </summary>
    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Enum GIBSirketTurleri
        ''' <summary>
        ''' 0 doubles as the default of an unset field of this type.
        ''' </summary>
        Belirtilmemis = 0
        Gercek = 1
        Adi = 2
        Kollektif = 3
        AdiKomandit = 4
        ESHKomandit = 5
        LTD = 6
        Anonim = 7
        Koop = 8
        Diger = 9
    End Enum

    ''' <summary>
    ''' GuestCheck derives from EntityUpdatedHistory, so it inherits whatever members the entity
    ''' chain declares; its own body adds none.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class GuestCheck
        Inherits EntityUpdatedHistory
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GuestCheckData
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GuestCheckIdentity
        Inherits Object
        ''' <summary>
        ''' Order fixes the element sequence: DocumentId is written first and GuestCheckNumber
        ''' second, and XmlSerializer expects that order when reading. Once one element member of a
        ''' type sets Order, every element member of that type must set it, or creating the
        ''' serializer throws.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property DocumentId() As String
        ''' <summary>
        ''' Order 1 places GuestCheckNumber right after DocumentId.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property GuestCheckNumber() As String
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GuestCheckInfo
        Inherits Object
        ''' <summary>
        ''' The guest check travels as a CreditNoteType. Its content is therefore the raw XML held
        ''' in CreditNoteType.Any and AnyAttr, not typed members.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property GuestCheck() As CreditNoteType
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GuestCheckStatusInfo
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GuestCheckStatusWithLogInfo
    End Class

    ''' <summary>
    ''' HtmlViewResult implements INotifyPropertyChanged through the event and the protected raiser
    ''' below. Its body declares no properties of its own.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class HtmlViewResult
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Declaring the event with Implements ties it to INotifyPropertyChanged, so code that
        ''' holds the object only as that interface receives the same event.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected, so only this class and its subclasses can raise the event. Callers pass the
        ''' property name, which handlers compare as a plain string.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The sender is Me. RaiseEvent does nothing when no handler is attached, so raising
            ' before anyone subscribes is not an error.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class IdentifierType
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class IndicatorType
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class KimlikNOTipi
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class MeasureType
    End Class

    ''' <summary>
    ''' Meslek follows the same pattern as HtmlViewResult: a root class with the change event and a
    ''' protected raiser, and no properties of its own.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class Meslek
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Bound through the Implements clause, so listeners attached via the interface and via the
        ''' class see one event.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Takes the name of the changed property; nothing checks that the name exists on the
        ''' class.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' A new PropertyChangedEventArgs is created for each raise, with Me as the sender.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class NumericType
    End Class

    ''' <summary>
    ''' PagedResponseOfGuestCheck declares no members and derives from no entity type, so no include
    ''' list mentions it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class PagedResponseOfGuestCheck
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ProductInformationRequest
        Inherits EntityCreateHistory
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class QuantityType
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class QueryType
    End Class

''' <summary>
''' VB merges the two attribute blocks into one set. The XmlInclude entries let a member declared as
''' ServisSonuc carry BilgiSorguSonuc, MerkezBilgiSorguSonuc or TurmobResponse, chosen by xsi:type
''' on the element.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
 System.Xml.Serialization.XmlIncludeAttribute(GetType(BilgiSorguSonuc)),  _
 System.Xml.Serialization.XmlIncludeAttribute(GetType(MerkezBilgiSorguSonuc)),  _
 System.Xml.Serialization.XmlIncludeAttribute(GetType(TurmobResponse))>  _
Public Class ServisSonuc
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    ''' <summary>
    ''' ServisSonuc exposes the change event through the interface, like the other notifying root
    ''' types here.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Protected raiser used by this class and subclasses such as BilgiSorguSonuc.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' Nothing is raised when no handler is attached.
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

    ''' <summary>
    ''' With no explicit value, GuestCheck is 0. That also makes it the default of any field of this
    ''' type, and its name is the one text XmlSerializer accepts for this enum.
    ''' </summary>
    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum SystemDocumentType
        ''' <summary>
        ''' The single member; renaming it changes the XML text written for it.
        ''' </summary>
        GuestCheck
    End Enum

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class TextType
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class TimeType
    End Class

    ''' <summary>
    ''' UserAccessToken is a concrete class under the MustInherit EntityCreateHistory, so it is one
    ''' of the types an xsi:type may name wherever EntityCreateHistory or one of its ancestors is
    ''' the declared type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class UserAccessToken
        Inherits EntityCreateHistory
    End Class

    <System.ServiceModel.MessageContractAttribute(WrapperName:="GetSystemDate", WrapperNamespace:="http://tempuri.org/", IsWrapped:=true)>  _
    Partial Public Class UserInformation
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class UserPasswordStatus
    End Class

End Namespace
