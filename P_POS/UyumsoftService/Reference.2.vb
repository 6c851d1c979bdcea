Option Strict Off
Option Explicit On


Namespace UyumsoftService
    
    ''' <summary>
    ''' Carries the result of an identity-based lookup: names, tax-office fields, VKN, Unvan, two
    ''' Adres values, a Meslek list and three coded fields. All are written as XML elements in the
    ''' declared Order, after whatever BilgiSorguSonuc contributes, because XmlSerializer writes
    ''' base-class members first. The XmlInclude lets XmlSerializer read and write a TurmobResponse
    ''' wherever this type is declared, tagging it with xsi:type. Without it, a TurmobResponse
    ''' reached through a member typed MerkezBilgiSorguSonuc cannot be serialized. Every setter
    ''' calls RaisePropertyChanged, which is not declared here and so comes from BilgiSorguSonuc.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TurmobResponse)),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class MerkezBilgiSorguSonuc
        Inherits BilgiSorguSonuc
        
        ''' <summary>
        ''' XmlSerializer fills objects through the public property setters, not these fields. Every
        ''' element read from a reply therefore also fires a change notification as the object is
        ''' built.
        ''' </summary>
        Private adiField As String
        
        Private soyadiField As String
        
        Private babaAdiField As String
        
        Private vergiDairesiAdiField As String
        
        Private vergiDairesiKoduField As String
        
        Private vKNField As String
        
        Private unvanField As String
        
        Private isAdresiField As Adres
        
        Private ikametgahAdresiField As Adres
        
        Private meslekListesiField() As Meslek
        
        Private faalTerkBilgisiField As GIBFaalKodlari
        
        Private sirketTuruField As GIBSirketTurleri
        
        Private sorguKimlikNOTipiField As KimlikNOTipi
        
        Private sorguKimlikNOField As String
        
        ''' <summary>
        ''' Once any member of a type carries Order, XmlSerializer requires every serialized public
        ''' member of that type to carry one. Otherwise it throws InvalidOperationException when it
        ''' builds the mapping. A property added here needs an Order, and its number sets its place
        ''' among Adi to SorguKimlikNO.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Adi() As String
            Get
                Return Me.adiField
            End Get
            Set
                ' The field is stored before the event is raised, so a handler that reads Adi sees
                ' the new value. There is no equality check, so assigning the same string again
                ' still raises PropertyChanged.
                Me.adiField = value
                Me.RaisePropertyChanged("Adi")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Soyadi() As String
            Get
                Return Me.soyadiField
            End Get
            Set
                Me.soyadiField = value
                Me.RaisePropertyChanged("Soyadi")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property BabaAdi() As String
            Get
                Return Me.babaAdiField
            End Get
            Set
                Me.babaAdiField = value
                Me.RaisePropertyChanged("BabaAdi")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property VergiDairesiAdi() As String
            Get
                Return Me.vergiDairesiAdiField
            End Get
            Set
                Me.vergiDairesiAdiField = value
                Me.RaisePropertyChanged("VergiDairesiAdi")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property VergiDairesiKodu() As String
            Get
                Return Me.vergiDairesiKoduField
            End Get
            Set
                Me.vergiDairesiKoduField = value
                Me.RaisePropertyChanged("VergiDairesiKodu")
            End Set
        End Property
        
        ''' <summary>
        ''' VKN is held as a String with no length or digit check, so any text the service returns
        ''' is kept unchanged.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property VKN() As String
            Get
                Return Me.vKNField
            End Get
            Set
                Me.vKNField = value
                Me.RaisePropertyChanged("VKN")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property Unvan() As String
            Get
                Return Me.unvanField
            End Get
            Set
                Me.unvanField = value
                Me.RaisePropertyChanged("Unvan")
            End Set
        End Property
        
        ''' <summary>
        ''' The Adres reference is stored as given. Later edits to that Adres object raise nothing
        ''' on this class, because only replacing the whole reference reaches RaisePropertyChanged.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property IsAdresi() As Adres
            Get
                Return Me.isAdresiField
            End Get
            Set
                Me.isAdresiField = value
                Me.RaisePropertyChanged("IsAdresi")
            End Set
        End Property
        
        ''' <summary>
        ''' IkametgahAdresi has the same type as IsAdresi but its own element and Order. Assigning
        ''' one Adres instance to both makes them share state.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property IkametgahAdresi() As Adres
            Get
                Return Me.ikametgahAdresiField
            End Get
            Set
                Me.ikametgahAdresiField = value
                Me.RaisePropertyChanged("IkametgahAdresi")
            End Set
        End Property
        
        ''' <summary>
        ''' XmlArray wraps the items in a container element. Three Meslek items are written as one
        ''' MeslekListesi element holding three Meslek children. A Nothing array writes no
        ''' container, and an absent container on input leaves the property Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=9)>  _
        Public Property MeslekListesi() As Meslek()
            Get
                Return Me.meslekListesiField
            End Get
            Set
                Me.meslekListesiField = value
                Me.RaisePropertyChanged("MeslekListesi")
            End Set
        End Property
        
        ''' <summary>
        ''' FaalTerkBilgisi, SirketTuru and SorguKimlikNOTipi use types defined outside this file.
        ''' Their XML form follows those types, while their position is fixed by Order 10 to 12.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
        Public Property FaalTerkBilgisi() As GIBFaalKodlari
            Get
                Return Me.faalTerkBilgisiField
            End Get
            Set
                Me.faalTerkBilgisiField = value
                Me.RaisePropertyChanged("FaalTerkBilgisi")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=11)>  _
        Public Property SirketTuru() As GIBSirketTurleri
            Get
                Return Me.sirketTuruField
            End Get
            Set
                Me.sirketTuruField = value
                Me.RaisePropertyChanged("SirketTuru")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=12)>  _
        Public Property SorguKimlikNOTipi() As KimlikNOTipi
            Get
                Return Me.sorguKimlikNOTipiField
            End Get
            Set
                Me.sorguKimlikNOTipiField = value
                Me.RaisePropertyChanged("SorguKimlikNOTipi")
            End Set
        End Property
        
        ''' <summary>
        ''' When SorguKimlikNO is Nothing, XmlSerializer omits its element rather than writing an
        ''' empty one. On input, a missing element leaves it Nothing, not an empty string.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=13)>  _
        Public Property SorguKimlikNO() As String
            Get
                Return Me.sorguKimlikNOField
            End Get
            Set
                Me.sorguKimlikNOField = value
                Me.RaisePropertyChanged("SorguKimlikNO")
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Extends the lookup result with FromDb and LastQueryDate. Its Order numbering restarts at 0
    ''' because Order ranks members only within the declaring type. A serialized instance therefore
    ''' lists the base elements, then Adi through SorguKimlikNO, then FromDb, then LastQueryDate. It
    ''' is recognised through base-typed members only because MerkezBilgiSorguSonuc names it in
    ''' XmlInclude.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class TurmobResponse
        Inherits MerkezBilgiSorguSonuc
        
        ''' <summary>
        ''' FromDb is an Integer, not a Boolean, so any whole number is kept as sent; nothing here
        ''' limits it to 0 or 1. As a value type it is always written. A reply that omits it leaves
        ''' 0, which cannot be told apart from an explicit 0.
        ''' </summary>
        Private fromDbField As Integer
        
        Private lastQueryDateField As Date
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property FromDb() As Integer
            Get
                Return Me.fromDbField
            End Get
            Set
                Me.fromDbField = value
                Me.RaisePropertyChanged("FromDb")
            End Set
        End Property
        
        ''' <summary>
        ''' A Date is written as an xs:dateTime string, and the DateTimeKind of the value decides
        ''' whether a time-zone offset is added. A reply without this element leaves Date.MinValue,
        ''' so check for that before treating it as a real query time.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property LastQueryDate() As Date
            Get
                Return Me.lastQueryDateField
            End Get
            Set
                Me.lastQueryDateField = value
                Me.RaisePropertyChanged("LastQueryDate")
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds thirteen on/off service flags as XML attributes of one element rather than as child
    ''' elements. Attribute order carries no meaning in XML, so these properties need no Order. The
    ''' class inherits Object, so it implements INotifyPropertyChanged itself instead of relying on
    ''' a base class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CustomerServiceInformation
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Each flag starts as False. A flag whose attribute is missing from a reply stays False,
        ''' exactly as if the service had sent false.
        ''' </summary>
        Private hasEarchiveField As Boolean
        
        Private hasEInvoiceField As Boolean
        
        Private hasELedgerField As Boolean
        
        Private hasETicketField As Boolean
        
        Private hasVoucherField As Boolean
        
        Private hasProducerReceiptField As Boolean
        
        Private hasEDespatchField As Boolean
        
        Private hasEGuestCheckField As Boolean
        
        Private hasEForeignExchangeField As Boolean
        
        Private hasEGibArchiveField As Boolean
        
        Private hasEInsuranceCommissionField As Boolean
        
        Private hasPreAccountingField As Boolean
        
        Private hasLucaIntegrationField As Boolean
        
        ''' <summary>
        ''' XmlAttribute writes this flag as HasEarchive="true" or HasEarchive="false" on the
        ''' enclosing element. A Boolean is a value type, so every serialized instance carries all
        ''' thirteen attributes, whether each flag is true or false.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property HasEarchive() As Boolean
            Get
                Return Me.hasEarchiveField
            End Get
            Set
                Me.hasEarchiveField = value
                Me.RaisePropertyChanged("HasEarchive")
            End Set
        End Property
        
        ''' <summary>
        ''' HasEInvoice follows the same pattern as the other flags: it is set from the attribute of
        ''' the same name and raises PropertyChanged with its own property name.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property HasEInvoice() As Boolean
            Get
                Return Me.hasEInvoiceField
            End Get
            Set
                Me.hasEInvoiceField = value
                Me.RaisePropertyChanged("HasEInvoice")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property HasELedger() As Boolean
            Get
                Return Me.hasELedgerField
            End Get
            Set
                Me.hasELedgerField = value
                Me.RaisePropertyChanged("HasELedger")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property HasETicket() As Boolean
            Get
                Return Me.hasETicketField
            End Get
            Set
                Me.hasETicketField = value
                Me.RaisePropertyChanged("HasETicket")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property HasVoucher() As Boolean
            Get
                Return Me.hasVoucherField
            End Get
            Set
                Me.hasVoucherField = value
                Me.RaisePropertyChanged("HasVoucher")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property HasProducerReceipt() As Boolean
            Get
                Return Me.hasProducerReceiptField
            End Get
            Set
                Me.hasProducerReceiptField = value
                Me.RaisePropertyChanged("HasProducerReceipt")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property HasEDespatch() As Boolean
            Get
                Return Me.hasEDespatchField
            End Get
            Set
                Me.hasEDespatchField = value
                Me.RaisePropertyChanged("HasEDespatch")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property HasEGuestCheck() As Boolean
            Get
                Return Me.hasEGuestCheckField
            End Get
            Set
                Me.hasEGuestCheckField = value
                Me.RaisePropertyChanged("HasEGuestCheck")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property HasEForeignExchange() As Boolean
            Get
                Return Me.hasEForeignExchangeField
            End Get
            Set
                Me.hasEForeignExchangeField = value
                Me.RaisePropertyChanged("HasEForeignExchange")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property HasEGibArchive() As Boolean
            Get
                Return Me.hasEGibArchiveField
            End Get
            Set
                Me.hasEGibArchiveField = value
                Me.RaisePropertyChanged("HasEGibArchive")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property HasEInsuranceCommission() As Boolean
            Get
                Return Me.hasEInsuranceCommissionField
            End Get
            Set
                Me.hasEInsuranceCommissionField = value
                Me.RaisePropertyChanged("HasEInsuranceCommission")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property HasPreAccounting() As Boolean
            Get
                Return Me.hasPreAccountingField
            End Get
            Set
                Me.hasPreAccountingField = value
                Me.RaisePropertyChanged("HasPreAccounting")
            End Set
        End Property
        
        ''' <summary>
        ''' This last flag is handled like the others. A new flag needs only an XmlAttribute
        ''' property with a backing field and a RaisePropertyChanged call; no ordering has to be
        ''' kept.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property HasLucaIntegration() As Boolean
            Get
                Return Me.hasLucaIntegrationField
            End Get
            Set
                Me.hasLucaIntegrationField = value
                Me.RaisePropertyChanged("HasLucaIntegration")
            End Set
        End Property
        
        ''' <summary>
        ''' Callers attach handlers to this event. The setters above are the only code here that
        ''' raises it.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' RaiseEvent does nothing when no handler is attached, so setters work without
        ''' subscribers. Handlers run synchronously inside the setter. An exception thrown by a
        ''' handler leaves the setter after the field has already been changed.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Five user fields written as ordered elements, from Username at Order 0 to PasswordStatus at
    ''' Order 4. Like CustomerServiceInformation, it declares its own PropertyChanged event and
    ''' raise method.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class UserShortInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private usernameField As String
        
        Private nameField As String
        
        Private surnameField As String
        
        Private emailField As String
        
        Private passwordStatusField As UserPasswordStatus
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Username() As String
            Get
                Return Me.usernameField
            End Get
            Set
                ' As elsewhere, the value is stored first and the notification follows. A String
                ' set to Nothing is later omitted from the XML.
                Me.usernameField = value
                Me.RaisePropertyChanged("Username")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
                Me.RaisePropertyChanged("Name")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Surname() As String
            Get
                Return Me.surnameField
            End Get
            Set
                Me.surnameField = value
                Me.RaisePropertyChanged("Surname")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property Email() As String
            Get
                Return Me.emailField
            End Get
            Set
                Me.emailField = value
                Me.RaisePropertyChanged("Email")
            End Set
        End Property
        
        ''' <summary>
        ''' PasswordStatus uses UserPasswordStatus, which is defined outside this file. Its Order of
        ''' 4 makes it the last element of a UserShortInfo.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property PasswordStatus() As UserPasswordStatus
            Get
                Return Me.passwordStatusField
            End Get
            Set
                Me.passwordStatusField = value
                Me.RaisePropertyChanged("PasswordStatus")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Bundles a UserShortInfo, a CustomerWithoutServiceInformation, a CompanyBaseEntity, the
    ''' CustomerServiceInformation flags and a list of CustomerServiceStatus entries as one ordered
    ''' set of elements. The XmlInclude lets a member declared as WhoAmIInfo, such as
    ''' ResponseOfWhoAmIInfo.Value, hold a UserVerificationInfo sent with xsi:type. Callers can test
    ''' for that with TypeOf before reading the admin flags.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(UserVerificationInfo)),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class WhoAmIInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Each nested object is held by reference. Changes inside User, Customer, Company or
        ''' Services raise events only on those objects, never on this WhoAmIInfo.
        ''' </summary>
        Private userField As UserShortInfo
        
        Private customerField As CustomerWithoutServiceInformation
        
        Private companyField As CompanyBaseEntity
        
        Private servicesField As CustomerServiceInformation
        
        Private detailedServiceInfoField() As CustomerServiceStatus
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property User() As UserShortInfo
            Get
                Return Me.userField
            End Get
            Set
                Me.userField = value
                Me.RaisePropertyChanged("User")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Customer() As CustomerWithoutServiceInformation
            Get
                Return Me.customerField
            End Get
            Set
                Me.customerField = value
                Me.RaisePropertyChanged("Customer")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Company() As CompanyBaseEntity
            Get
                Return Me.companyField
            End Get
            Set
                Me.companyField = value
                Me.RaisePropertyChanged("Company")
            End Set
        End Property
        
        ''' <summary>
        ''' Services gives the thirteen flags as attributes of a single Services element.
        ''' DetailedServiceInfo carries per-service CustomerServiceStatus entries separately.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property Services() As CustomerServiceInformation
            Get
                Return Me.servicesField
            End Get
            Set
                Me.servicesField = value
                Me.RaisePropertyChanged("Services")
            End Set
        End Property
        
        ''' <summary>
        ''' The element name with no XmlArray flattens the array: two CustomerServiceStatus entries
        ''' become two sibling DetailedServiceInfo elements with no wrapper. Nothing and an empty
        ''' array both write nothing. A reply with no such elements can leave the property Nothing,
        ''' so check for Nothing before reading Length.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("DetailedServiceInfo", Order:=4)>  _
        Public Property DetailedServiceInfo() As CustomerServiceStatus()
            Get
                Return Me.detailedServiceInfoField
            End Get
            Set
                Me.detailedServiceInfoField = value
                Me.RaisePropertyChanged("DetailedServiceInfo")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Adds two Boolean flags, IsPortalAdmin and IsWebServiceAdmin, after all WhoAmIInfo elements;
    ''' its Order restarts at 0 for the same reason as in TurmobResponse. The RaisePropertyChanged
    ''' it calls is the Protected method inherited from WhoAmIInfo, so its notifications reach
    ''' WhoAmIInfo's PropertyChanged subscribers.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class UserVerificationInfo
        Inherits WhoAmIInfo
        
        Private isPortalAdminField As Boolean
        
        Private isWebServiceAdminField As Boolean
        
        ''' <summary>
        ''' These Booleans are written as elements, unlike the attribute flags of
        ''' CustomerServiceInformation. They are always written, and a missing element on input
        ''' reads as False.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property IsPortalAdmin() As Boolean
            Get
                Return Me.isPortalAdminField
            End Get
            Set
                Me.isPortalAdminField = value
                Me.RaisePropertyChanged("IsPortalAdmin")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property IsWebServiceAdmin() As Boolean
            Get
                Return Me.isWebServiceAdminField
            End Get
            Set
                Me.isWebServiceAdminField = value
                Me.RaisePropertyChanged("IsWebServiceAdmin")
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Adds one flattened array of InvoiceBatchOperationResult to the members of Response.
    ''' RaisePropertyChanged is not declared here, so it comes from Response.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class InvoiceBatchOperationResponse
        Inherits Response
        
        Private valueField() As InvoiceBatchOperationResult
        
        ''' <summary>
        ''' Each result becomes its own Value element. A batch of three results is written as three
        ''' consecutive Value siblings with no wrapper. No Value elements can leave the array
        ''' Nothing, so check for Nothing before looping.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Value", Order:=0)>  _
        Public Property Value() As InvoiceBatchOperationResult()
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
    ''' Same shape as InvoiceBatchOperationResponse but with OutboxInvoiceListItem entries. Compare
    ''' ResponseOfOutboxInvoiceListItem, which holds exactly one item, and
    ''' OutboxInvoiceListResponse, which nests its items inside a paged object.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ResponseOfListOfOutboxInvoiceListItem
        Inherits Response
        
        Private valueField() As OutboxInvoiceListItem
        
        ''' <summary>
        ''' Flattened like the other Value arrays: N items give N Value elements, and zero items
        ''' give none.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Value", Order:=0)>  _
        Public Property Value() As OutboxInvoiceListItem()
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
    ''' Value is a single OutboxInvoiceListItem element, not an array. A reply without it leaves
    ''' Nothing, so test for Nothing before reading its members.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ResponseOfOutboxInvoiceListItem
        Inherits Response
        
        Private valueField As OutboxInvoiceListItem
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Value() As OutboxInvoiceListItem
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
    ''' Value is declared as WhoAmIInfo. Because WhoAmIInfo names UserVerificationInfo in
    ''' XmlInclude, the object read here may be that subclass.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ResponseOfWhoAmIInfo
        Inherits Response
        
        Private valueField As WhoAmIInfo
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Value() As WhoAmIInfo
            Get
                Return Me.valueField
            End Get
            Set
                ' Replacing Value raises PropertyChanged on this response only. Edits made later
                ' inside the WhoAmIInfo raise events on that object instead.
                Me.valueField = value
                Me.RaisePropertyChanged("Value")
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Wraps a single CustomerSummaryUsageReport as its one Value element, at Order 0 after the
    ''' members of Response.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class SummaryReportResponse
        Inherits Response
        
        Private valueField As CustomerSummaryUsageReport
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Value() As CustomerSummaryUsageReport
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
    ''' Holds one EnvelopeData as Value. The XmlInclude lets a member declared as
    ''' ResponseOfEnvelopeData carry an EnvelopeResponse marked with xsi:type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(EnvelopeResponse)),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ResponseOfEnvelopeData
        Inherits Response
        
        Private valueField As EnvelopeData
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Value() As EnvelopeData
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
    ''' Adds no members; its Value and everything else come from ResponseOfEnvelopeData and
    ''' Response. It differs from its base only in XML type name, which is how the service can send
    ''' it and how XmlSerializer resolves it through the base class's XmlInclude.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class EnvelopeResponse
        Inherits ResponseOfEnvelopeData
    End Class
    
    ''' <summary>
    ''' Carries raw bytes as its single Value element, on top of the members of Response.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ByteArrayResponse
        Inherits Response
        
        Private valueField() As Byte
        
        ''' <summary>
        ''' DataType base64Binary makes XmlSerializer encode the bytes as base64 text; the three
        ''' bytes 1, 2, 3 travel as AQID. The getter returns the stored array itself, not a copy.
        ''' Changing its elements alters this response without raising PropertyChanged.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", Order:=0)>  _
        Public Property Value() As Byte()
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
    ''' Value is a flattened array of ClonedInvoiceInfo. Each entry becomes its own Value element,
    ''' and no entries can leave Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CloneInvoiceServiceResponse
        Inherits Response
        
        Private valueField() As ClonedInvoiceInfo
        
        <System.Xml.Serialization.XmlElementAttribute("Value", Order:=0)>  _
        Public Property Value() As ClonedInvoiceInfo()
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
    ''' Value is a flattened array of InvoiceStatusWithLogInfo. It has the same shape as
    ''' InvoiceStatusResponse but a different element type, so the two cannot be swapped.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class InvoiceStatusWithLogResponse
        Inherits Response
        
        Private valueField() As InvoiceStatusWithLogInfo
        
        <System.Xml.Serialization.XmlElementAttribute("Value", Order:=0)>  _
        Public Property Value() As InvoiceStatusWithLogInfo()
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
    ''' Holds one ViewResult rather than an array. A reply without a Value element leaves Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class InvoiceViewResponse
        Inherits Response
        
        Private valueField As ViewResult
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Value() As ViewResult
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
    ''' Value is a flattened array of InvoiceIdentity. Each identity is its own Value element, and
    ''' the array is in the same order as the elements in the reply.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class InvoiceIdentitiesResponse
        Inherits Response
        
        Private valueField() As InvoiceIdentity
        
        <System.Xml.Serialization.XmlElementAttribute("Value", Order:=0)>  _
        Public Property Value() As InvoiceIdentity()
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
    ''' Value is a flattened array of InvoiceExportGtbInformation, with one Value element per entry
    ''' and no wrapper.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class InvoiceGtbInfoResponse
        Inherits Response
        
        Private valueField() As InvoiceExportGtbInformation
        
        <System.Xml.Serialization.XmlElementAttribute("Value", Order:=0)>  _
        Public Property Value() As InvoiceExportGtbInformation()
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
    ''' Wraps one PagedResponseOfOutboxInvoiceListItem rather than an array. The outbox items sit
    ''' one level deeper here than in ResponseOfListOfOutboxInvoiceListItem, and code reading them
    ''' must go through that object.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class OutboxInvoiceListResponse
        Inherits Response
        
        Private valueField As PagedResponseOfOutboxInvoiceListItem
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Value() As PagedResponseOfOutboxInvoiceListItem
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
    ''' Value is a flattened array of DocumentResponseStatusInfo. Zero entries write nothing, and on
    ''' input can leave the property Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class DocumentResponseStatusResponse
        Inherits Response
        
        Private valueField() As DocumentResponseStatusInfo
        
        <System.Xml.Serialization.XmlElementAttribute("Value", Order:=0)>  _
        Public Property Value() As DocumentResponseStatusInfo()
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
    ''' Value is a flattened array of InvoiceStatusInfo. Like every response class here, it inherits
    ''' its other members and RaisePropertyChanged from Response and adds only this Value at Order
    ''' 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class InvoiceStatusResponse
        Inherits Response
        
        Private valueField() As InvoiceStatusInfo
        
        <System.Xml.Serialization.XmlElementAttribute("Value", Order:=0)>  _
        Public Property Value() As InvoiceStatusInfo()
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
                Me.RaisePropertyChanged("Value")
            End Set
        End Property
    End Class
    
End Namespace
