Imports System.Xml.Serialization

Namespace UyumsoftGiderPusulasi
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>
    <System.SerializableAttribute(),
             System.Diagnostics.DebuggerStepThroughAttribute(),
             System.ComponentModel.DesignerCategoryAttribute("code"),
             System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),
             System.Xml.Serialization.XmlIncludeAttribute(GetType(UserVerificationInfo))>
    Public Class WhoAmIInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' The elements are written as User, Customer, Company, Services, DetailedServiceInfo,
        ''' following Order 0 to 4. A UserVerificationInfo appends IsPortalAdmin and
        ''' IsWebServiceAdmin after these five.
        ''' </summary>
        Private userField As UserShortInfo

        Private customerField As CustomerWithoutServiceInformation

        Private companyField As CompanyBaseEntity

        ''' <summary>
        ''' Services holds the Boolean entitlement summary, and DetailedServiceInfo holds a separate
        ''' array. Nothing here keeps the two consistent with each other.
        ''' </summary>
        Private servicesField As CustomerServiceInformation

        ''' <summary>
        ''' The array is marked XmlElementAttribute with an explicit name, so each
        ''' CustomerServiceStatus is written as its own repeated DetailedServiceInfo element with no
        ''' wrapper. Three entries produce three sibling elements, and a null array produces none.
        ''' </summary>
        Private detailedServiceInfoField() As CustomerServiceStatus

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>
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
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>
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
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>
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
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>
        Public Property Services() As CustomerServiceInformation
            Get
                Return Me.servicesField
            End Get
            Set
                Me.servicesField = value
                ' Replacing the Services object raises PropertyChanged here. Changing a flag
                ' inside the current Services object raises only that object's own event, not this
                ' one.
                Me.RaisePropertyChanged("Services")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("DetailedServiceInfo", Order:=4)>
        Public Property DetailedServiceInfo() As CustomerServiceStatus()
            Get
                Return Me.detailedServiceInfoField
            End Get
            Set
                Me.detailedServiceInfoField = value
                Me.RaisePropertyChanged("DetailedServiceInfo")
            End Set
        End Property

        ''' <summary>
        ''' UserVerificationInfo shares this event and raises it through the protected method below.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
End Namespace
