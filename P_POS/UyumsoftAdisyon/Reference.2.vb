Namespace UyumsoftAdisyon
    
    ''' <summary>
    ''' Describes the XML shapes of the e-invoicing service's tax-registry lookup results, account
    ''' identity data and reply envelopes, so that XmlSerializer can turn reply bodies into these
    ''' objects and back. The lookup results form one chain, BilgiSorguSonuc to
    ''' MerkezBilgiSorguSonuc to TurmobResponse. The Response-derived envelopes each add one Value,
    ''' which holds one of these objects, an array of them or a flag. Every property is a private
    ''' field plus a setter that stores the value and then raises a change notification named after
    ''' the property. The XmlInclude attributes let the serializer accept a derived type wherever
    ''' its base type is declared.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(MerkezBilgiSorguSonuc)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TurmobResponse))>  _
    Public Class BilgiSorguSonuc
        Inherits ServisSonuc
        
        ''' <summary>
        ''' Reference number of the result, held as a Long. It reads 0 when a deserialized reply
        ''' leaves the element out, and that 0 looks the same as a real zero.
        ''' </summary>
        Private sonucReferansNOField As Long
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property SonucReferansNO() As Long
            Get
                ' The getter only hands back the stored field; nothing is computed or cached.
                Return Me.sonucReferansNOField
            End Get
            Set
                Me.sonucReferansNOField = value
                ' The notification comes after the store, so a listener that reads SonucReferansNO
                ' back gets the new number. There is no old-versus-new check, so assigning the
                ' same number twice raises two notifications.
                Me.RaisePropertyChanged("SonucReferansNO")
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TurmobResponse))>  _
    Public Class MerkezBilgiSorguSonuc
        Inherits BilgiSorguSonuc
        
        ''' <summary>
        ''' These fields hold the decoded registry record. A string field stays Nothing, not empty,
        ''' when the reply leaves its element out, because the serializer only sets members it
        ''' finds.
        ''' </summary>
        Private adiField As String
        
        Private soyadiField As String
        
        Private babaAdiField As String
        
        ''' <summary>
        ''' The tax office name and code are stored apart, as two strings, and nothing here keeps
        ''' them consistent with each other.
        ''' </summary>
        Private vergiDairesiAdiField As String
        
        Private vergiDairesiKoduField As String
        
        Private vKNField As String
        
        Private unvanField As String
        
        ''' <summary>
        ''' The two Adres fields are separate objects. Either one may be Nothing, so code that reads
        ''' an address line from them must check first.
        ''' </summary>
        Private isAdresiField As Adres
        
        Private ikametgahAdresiField As Adres
        
        ''' <summary>
        ''' The profession list is read and written inside a MeslekListesi wrapper element, because
        ''' its property uses XmlArray. The Value arrays of the envelopes further down use a flat
        ''' XmlElement instead.
        ''' </summary>
        Private meslekListesiField() As Meslek
        
        ''' <summary>
        ''' FaalTerkBilgisi, SirketTuru and SorguKimlikNOTipi store whatever value the reply
        ''' carries; their setters do no range or validity check.
        ''' </summary>
        Private faalTerkBilgisiField As GIBFaalKodlari
        
        Private sirketTuruField As GIBSirketTurleri
        
        Private sorguKimlikNOTipiField As KimlikNOTipi
        
        ''' <summary>
        ''' Kept as a String, so any leading zeros in the number survive a round trip.
        ''' </summary>
        Private sorguKimlikNOField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Adi() As String
            Get
                ' Order values 0 to 13 fix the element sequence within this type. Once one element
                ' member of a type has an Order, XmlSerializer requires all of them to have one,
                ' so a new property here needs the next number, 14.
                Return Me.adiField
            End Get
            Set
                Me.adiField = value
                ' The name passed here must match the property name exactly. A rename that misses
                ' this literal leaves name-based binding listening for a property that no longer
                ' exists.
                Me.RaisePropertyChanged("Adi")
            End Set
        End Property
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property VKN() As String
            Get
                ' VKN is kept as text like the other identifiers. The getter returns the stored
                ' string as it is, with no trimming or format check.
                Return Me.vKNField
            End Get
            Set
                Me.vKNField = value
                Me.RaisePropertyChanged("VKN")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property Unvan() As String
            Get
                Return Me.unvanField
            End Get
            Set
                ' Assigning Nothing is accepted and is announced like any other value.
                Me.unvanField = value
                Me.RaisePropertyChanged("Unvan")
            End Set
        End Property
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayAttribute(Order:=9)>  _
        Public Property MeslekListesi() As Meslek()
            Get
                ' Returns the stored array itself. Writing one element of it changes this object
                ' without any MeslekListesi notification; only assigning a whole new array raises
                ' one.
                Return Me.meslekListesiField
            End Get
            Set
                Me.meslekListesiField = value
                Me.RaisePropertyChanged("MeslekListesi")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
        Public Property FaalTerkBilgisi() As GIBFaalKodlari
            Get
                Return Me.faalTerkBilgisiField
            End Get
            Set
                ' Like every setter in this group, it stores first and notifies second, so
                ' listeners always observe the value just written.
                Me.faalTerkBilgisiField = value
                Me.RaisePropertyChanged("FaalTerkBilgisi")
            End Set
        End Property
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=12)>  _
        Public Property SorguKimlikNOTipi() As KimlikNOTipi
            Get
                Return Me.sorguKimlikNOTipiField
            End Get
            Set
                ' The setter places no link on SorguKimlikNO, so the two properties can be set in
                ' either order.
                Me.sorguKimlikNOTipiField = value
                Me.RaisePropertyChanged("SorguKimlikNOTipi")
            End Set
        End Property
        
        '''<remarks/>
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
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class TurmobResponse
        Inherits MerkezBilgiSorguSonuc
        
        ''' <summary>
        ''' FromDb is an Integer, not a Boolean, so any number the service sends is kept unchanged.
        ''' It reads 0 when the element is missing.
        ''' </summary>
        Private fromDbField As Integer
        
        ''' <summary>
        ''' LastQueryDate is a non-nullable Date. A reply without it leaves Date.MinValue rather
        ''' than Nothing, and that is the value to compare against to detect absence.
        ''' </summary>
        Private lastQueryDateField As Date
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property FromDb() As Integer
            Get
                ' Order restarts at 0 in this derived type because XmlSerializer writes base-class
                ' elements first. FromDb and LastQueryDate therefore follow SorguKimlikNO in the
                ' XML.
                Return Me.fromDbField
            End Get
            Set
                Me.fromDbField = value
                Me.RaisePropertyChanged("FromDb")
            End Set
        End Property
        
        '''<remarks/>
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
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class CustomerServiceInformation
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Each service flag is an XML attribute on the service-information element rather than a
        ''' child element. Attribute order carries no meaning, so no Order values are needed, and an
        ''' absent attribute leaves the flag False.
        ''' </summary>
        Private hasEarchiveField As Boolean
        
        Private hasEInvoiceField As Boolean
        
        Private hasELedgerField As Boolean
        
        Private hasETicketField As Boolean
        
        Private hasVoucherField As Boolean
        
        Private hasProducerReceiptField As Boolean
        
        Private hasEDespatchField As Boolean
        
        ''' <summary>
        ''' All thirteen flags are independent. Setting one never touches another, and nothing here
        ''' derives a flag from the others.
        ''' </summary>
        Private hasEGuestCheckField As Boolean
        
        Private hasEForeignExchangeField As Boolean
        
        Private hasEGibArchiveField As Boolean
        
        Private hasEInsuranceCommissionField As Boolean
        
        Private hasPreAccountingField As Boolean
        
        Private hasLucaIntegrationField As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property HasEarchive() As Boolean
            Get
                Return Me.hasEarchiveField
            End Get
            Set
                ' Setting a flag to the value it already holds still raises PropertyChanged, since
                ' the setter never compares. Listeners therefore run on every assignment, not only
                ' on real changes.
                Me.hasEarchiveField = value
                Me.RaisePropertyChanged("HasEarchive")
            End Set
        End Property
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property HasEGuestCheck() As Boolean
            Get
                Return Me.hasEGuestCheckField
            End Get
            Set
                ' When a new flag is added, copy this two-step pattern, store then notify, with
                ' the new property's exact name in the string.
                Me.hasEGuestCheckField = value
                Me.RaisePropertyChanged("HasEGuestCheck")
            End Set
        End Property
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        '''<remarks/>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' RaiseEvent checks for attached handlers itself, so with no listeners the setter only
            ' stores the field. The sender is this object, and the arguments carry the literal
            ' property name given by the caller.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class UserShortInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Five ordered elements, 0 to 4, make up the short user record. A field absent from the
        ''' reply stays Nothing, or the type default for PasswordStatus.
        ''' </summary>
        Private usernameField As String
        
        Private nameField As String
        
        Private surnameField As String
        
        Private emailField As String
        
        ''' <summary>
        ''' PasswordStatus holds a UserPasswordStatus value exactly as sent; nothing in this class
        ''' reacts to it.
        ''' </summary>
        Private passwordStatusField As UserPasswordStatus
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Username() As String
            Get
                Return Me.usernameField
            End Get
            Set
                ' Username is stored as given, with no case folding or trimming, so comparisons
                ' against it by other code see the raw text.
                Me.usernameField = value
                Me.RaisePropertyChanged("Username")
            End Set
        End Property
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        '''<remarks/>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Handlers run synchronously on the thread that assigned the property. If properties
            ' are set off the UI thread, a handler that updates Windows Forms controls must
            ' marshal back to that thread itself.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(UserVerificationInfo))>  _
    Public Class WhoAmIInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Groups the user, customer, company and service data of one account. Each part is a
        ''' separate object that may be Nothing when the reply omits it, so a chained access such as
        ''' User.Email needs a check at each step.
        ''' </summary>
        Private userField As UserShortInfo
        
        Private customerField As CustomerWithoutServiceInformation
        
        Private companyField As CompanyBaseEntity
        
        ''' <summary>
        ''' Services gives on/off flags in one CustomerServiceInformation object.
        ''' DetailedServiceInfo is a list of CustomerServiceStatus entries, written as repeated
        ''' DetailedServiceInfo elements with no wrapper, because XmlElement on an array flattens
        ''' it.
        ''' </summary>
        Private servicesField As CustomerServiceInformation
        
        Private detailedServiceInfoField() As CustomerServiceStatus
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("DetailedServiceInfo", Order:=4)>  _
        Public Property DetailedServiceInfo() As CustomerServiceStatus()
            Get
                ' Returns the stored array itself, so editing an entry in place bypasses the
                ' DetailedServiceInfo notification.
                Return Me.detailedServiceInfoField
            End Get
            Set
                Me.detailedServiceInfoField = value
                Me.RaisePropertyChanged("DetailedServiceInfo")
            End Set
        End Property
        
        '''<remarks/>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        '''<remarks/>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Protected, so that UserVerificationInfo, which derives from WhoAmIInfo, raises its
            ' own IsPortalAdmin and IsWebServiceAdmin changes through this same event.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class UserVerificationInfo
        Inherits WhoAmIInfo
        
        ''' <summary>
        ''' The admin flags are elements with Order 0 and 1, written after the five WhoAmIInfo
        ''' elements. The XmlInclude on WhoAmIInfo lets a UserVerificationInfo be read where a
        ''' WhoAmIInfo is declared.
        ''' </summary>
        Private isPortalAdminField As Boolean
        
        Private isWebServiceAdminField As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property IsPortalAdmin() As Boolean
            Get
                Return Me.isPortalAdminField
            End Get
            Set
                ' The two admin flags are set separately, and setting one raises a notification
                ' for that one only.
                Me.isPortalAdminField = value
                Me.RaisePropertyChanged("IsPortalAdmin")
            End Set
        End Property
        
        '''<remarks/>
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
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ResponseOfClonedGuestCheckInfo
        Inherits Response
        
        ''' <summary>
        ''' Each envelope below inherits Response and adds only Value. The XML element is named
        ''' Value whatever it carries, so the envelope's type, not the element name, tells what is
        ''' inside.
        ''' </summary>
        Private valueField As ClonedGuestCheckInfo
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Value() As ClonedGuestCheckInfo
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
                Me.RaisePropertyChanged("Value")
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ResponseOfListOfGuestCheckStatusWithLogInfo
        Inherits Response
        
        ''' <summary>
        ''' An array Value marked XmlElement("Value") is flattened. A list of three status entries
        ''' is written as three sibling Value elements, not as one wrapper holding three.
        ''' </summary>
        Private valueField() As GuestCheckStatusWithLogInfo
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Value", Order:=0)>  _
        Public Property Value() As GuestCheckStatusWithLogInfo()
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
                Me.RaisePropertyChanged("Value")
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ResponseOfPagedResponseOfGuestCheck
        Inherits Response
        
        ''' <summary>
        ''' Here Value is a single nested PagedResponseOfGuestCheck element rather than a flattened
        ''' array, so at most one appears.
        ''' </summary>
        Private valueField As PagedResponseOfGuestCheck
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Value() As PagedResponseOfGuestCheck
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
                Me.RaisePropertyChanged("Value")
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ResponseOfListOfGuestCheckStatusInfo
        Inherits Response
        
        ''' <summary>
        ''' Same flattened layout as the log-info list. Because no wrapper element exists, an empty
        ''' array and Nothing both produce no Value element at all.
        ''' </summary>
        Private valueField() As GuestCheckStatusInfo
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Value", Order:=0)>  _
        Public Property Value() As GuestCheckStatusInfo()
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
                Me.RaisePropertyChanged("Value")
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class GuestCheckDataResponse
        Inherits Response
        
        ''' <summary>
        ''' Named with a Response suffix rather than a ResponseOf prefix, but shaped the same way:
        ''' whatever Response serializes comes first, then one Value element holding GuestCheckData.
        ''' </summary>
        Private valueField As GuestCheckData
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Value() As GuestCheckData
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
                Me.RaisePropertyChanged("Value")
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class GuestCheckInfoResponse
        Inherits Response
        
        Private valueField As GuestCheckInfo
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Value() As GuestCheckInfo
            Get
                Return Me.valueField
            End Get
            Set
                ' Replacing Value swaps the whole GuestCheckInfo object and raises one Value
                ' notification. Changes made inside the old object afterwards are not reported
                ' here.
                Me.valueField = value
                Me.RaisePropertyChanged("Value")
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ResponseOfHtmlViewResult
        Inherits Response
        
        ''' <summary>
        ''' Value wraps one HtmlViewResult object; this class adds nothing beyond holding it and
        ''' announcing replacements.
        ''' </summary>
        Private valueField As HtmlViewResult
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Value() As HtmlViewResult
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
                Me.RaisePropertyChanged("Value")
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class GuestCheckIdentityResponse
        Inherits Response
        
        ''' <summary>
        ''' Several GuestCheckIdentity entries come back as flat sibling Value elements. Their order
        ''' in the array follows their order in the XML.
        ''' </summary>
        Private valueField() As GuestCheckIdentity
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Value", Order:=0)>  _
        Public Property Value() As GuestCheckIdentity()
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
                Me.RaisePropertyChanged("Value")
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ResponseOfListOfCustomerCreditInfo
        Inherits Response
        
        ''' <summary>
        ''' Credit entries use the same flat Value sequence. A reply with two customers' credit data
        ''' yields an array of length two.
        ''' </summary>
        Private valueField() As CustomerCreditInfo
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Value", Order:=0)>  _
        Public Property Value() As CustomerCreditInfo()
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
                Me.RaisePropertyChanged("Value")
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class ResponseOfTurmobResponse
        Inherits Response
        
        ''' <summary>
        ''' Value is declared as TurmobResponse, the deepest type of the lookup-result chain. Its
        ''' XML therefore carries ServisSonuc's elements, then SonucReferansNO, then
        ''' MerkezBilgiSorguSonuc's fourteen elements, then FromDb and LastQueryDate.
        ''' </summary>
        Private valueField As TurmobResponse
        
        '''<remarks/>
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
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(UserVerificationInfoResult))>  _
    Public Class ResponseOfUserVerificationInfo
        Inherits Response
        
        ''' <summary>
        ''' The XmlInclude on this class lets a UserVerificationInfoResult be read or written
        ''' wherever a ResponseOfUserVerificationInfo is declared. That subclass adds no members, so
        ''' its content matches this envelope.
        ''' </summary>
        Private valueField As UserVerificationInfo
        
        '''<remarks/>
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
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class UserVerificationInfoResult
        Inherits ResponseOfUserVerificationInfo
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TokenResponse))>  _
    Public Class ResponseOfUserAccessToken
        Inherits Response
        
        ''' <summary>
        ''' TokenResponse derives from this class and adds nothing. The XmlInclude above lets the
        ''' serializer accept it under this declared type, where it carries the same single
        ''' UserAccessToken in Value.
        ''' </summary>
        Private valueField As UserAccessToken
        
        '''<remarks/>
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
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class TokenResponse
        Inherits ResponseOfUserAccessToken
    End Class
    
    '''<remarks/>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class FlagResponse
        Inherits Response
        
        ''' <summary>
        ''' Value is an XML attribute on the response element, not a child element. An absent
        ''' attribute deserializes as False, which looks the same as an explicit false.
        ''' </summary>
        Private valueField As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Value() As Boolean
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
                ' Like the other envelopes, the notification goes out through
                ' Me.RaisePropertyChanged with the name Value, so a listener on any envelope can
                ' watch the same property name.
                Me.RaisePropertyChanged("Value")
            End Set
        End Property
    End Class
    
End Namespace
