' Completes the UyumsoftService service reference: the contract, message and data types that its client
' and data classes use, in the form the service-reference generator writes them.
Option Strict Off
Option Explicit On

Namespace UyumsoftService

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class Adres
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class AliasType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class AmountType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ApplicationUsageModel
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class BilgiSorguSonuc
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class BinaryObjectType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class BinaryRequestData
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ClonedInvoiceInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CodeType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CompanyBaseEntity
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CustomerCreditInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CustomerReportPeriodFormat
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CustomerServiceStatus
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CustomerWithoutServiceInformation
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DateResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DateType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DespatchToInvoiceConversionRequest
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DocumentAccessFileType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DocumentResponseInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class DocumentResponseStatusInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class EntityBase
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class EnvelopeStatus
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GIBFaalKodlari
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GIBSirketTurleri
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="UyumsoftService.IBasicIntegration")>  _
    Public Interface IBasicIntegration
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetSystemDate", ReplyAction:="http://tempuri.org/IBasicIntegration/GetSystemDateResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetSystemDate(ByVal userInfo As UserInformation) As DateResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetSystemDate", ReplyAction:="http://tempuri.org/IBasicIntegration/GetSystemDateResponse")>  _
        Function GetSystemDateAsync(ByVal userInfo As UserInformation) As System.Threading.Tasks.Task(Of DateResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetSystemDateWithFormat", ReplyAction:="http://tempuri.org/IBasicIntegration/GetSystemDateWithFormatResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetSystemDateWithFormat(ByVal format As String) As StringResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetSystemDateWithFormat", ReplyAction:="http://tempuri.org/IBasicIntegration/GetSystemDateWithFormatResponse")>  _
        Function GetSystemDateWithFormatAsync(ByVal format As String) As System.Threading.Tasks.Task(Of StringResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GenerateDocumentUrl", ReplyAction:="http://tempuri.org/IBasicIntegration/GenerateDocumentUrlResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GenerateDocumentUrl(ByVal userInfo As UserInformation, ByVal documentAccessInfo As DocumentAccessInfo) As StringResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GenerateDocumentUrl", ReplyAction:="http://tempuri.org/IBasicIntegration/GenerateDocumentUrlResponse")>  _
        Function GenerateDocumentUrlAsync(ByVal userInfo As UserInformation, ByVal documentAccessInfo As DocumentAccessInfo) As System.Threading.Tasks.Task(Of StringResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/RequestProductInformation", ReplyAction:="http://tempuri.org/IBasicIntegration/RequestProductInformationResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function RequestProductInformation(ByVal userInfo As UserInformation, ByVal request As ProductInformationRequest) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/RequestProductInformation", ReplyAction:="http://tempuri.org/IBasicIntegration/RequestProductInformationResponse")>  _
        Function RequestProductInformationAsync(ByVal userInfo As UserInformation, ByVal request As ProductInformationRequest) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/IsEInvoiceUser", ReplyAction:="http://tempuri.org/IBasicIntegration/IsEInvoiceUserResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function IsEInvoiceUser(ByVal userInfo As UserInformation, ByVal vknTckn As String, ByVal [alias] As String) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/IsEInvoiceUser", ReplyAction:="http://tempuri.org/IBasicIntegration/IsEInvoiceUserResponse")>  _
        Function IsEInvoiceUserAsync(ByVal userInfo As UserInformation, ByVal vknTckn As String, ByVal [alias] As String) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetEInvoiceUsers", ReplyAction:="http://tempuri.org/IBasicIntegration/GetEInvoiceUsersResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetEInvoiceUsers(ByVal userInfo As UserInformation, ByVal pagination As PagedQueryContext) As SystemUsersResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetEInvoiceUsers", ReplyAction:="http://tempuri.org/IBasicIntegration/GetEInvoiceUsersResponse")>  _
        Function GetEInvoiceUsersAsync(ByVal userInfo As UserInformation, ByVal pagination As PagedQueryContext) As System.Threading.Tasks.Task(Of SystemUsersResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/FilterEInvoiceUsers", ReplyAction:="http://tempuri.org/IBasicIntegration/FilterEInvoiceUsersResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function FilterEInvoiceUsers(ByVal userInfo As UserInformation, ByVal context As SystemUserFilterContext) As SystemUsersResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/FilterEInvoiceUsers", ReplyAction:="http://tempuri.org/IBasicIntegration/FilterEInvoiceUsersResponse")>  _
        Function FilterEInvoiceUsersAsync(ByVal userInfo As UserInformation, ByVal context As SystemUserFilterContext) As System.Threading.Tasks.Task(Of SystemUsersResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetUserAliasses", ReplyAction:="http://tempuri.org/IBasicIntegration/GetUserAliassesResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetUserAliasses(ByVal userInfo As UserInformation, ByVal vknTckn As String) As UserAliassesResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetUserAliasses", ReplyAction:="http://tempuri.org/IBasicIntegration/GetUserAliassesResponse")>  _
        Function GetUserAliassesAsync(ByVal userInfo As UserInformation, ByVal vknTckn As String) As System.Threading.Tasks.Task(Of UserAliassesResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/SetXsltView", ReplyAction:="http://tempuri.org/IBasicIntegration/SetXsltViewResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SetXsltView(ByVal userInfo As UserInformation, ByVal type As XsltViewType, ByVal fileContent As String) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/SetXsltView", ReplyAction:="http://tempuri.org/IBasicIntegration/SetXsltViewResponse")>  _
        Function SetXsltViewAsync(ByVal userInfo As UserInformation, ByVal type As XsltViewType, ByVal fileContent As String) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetXsltView", ReplyAction:="http://tempuri.org/IBasicIntegration/GetXsltViewResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetXsltView(ByVal userInfo As UserInformation, ByVal type As XsltViewType) As StringElementResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetXsltView", ReplyAction:="http://tempuri.org/IBasicIntegration/GetXsltViewResponse")>  _
        Function GetXsltViewAsync(ByVal userInfo As UserInformation, ByVal type As XsltViewType) As System.Threading.Tasks.Task(Of StringElementResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/ValidateInvoice", ReplyAction:="http://tempuri.org/IBasicIntegration/ValidateInvoiceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function ValidateInvoice(ByVal userInfo As UserInformation, ByVal invoice As InvoiceType) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/ValidateInvoice", ReplyAction:="http://tempuri.org/IBasicIntegration/ValidateInvoiceResponse")>  _
        Function ValidateInvoiceAsync(ByVal userInfo As UserInformation, ByVal invoice As InvoiceType) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoices", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoicesResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxInvoices(ByVal userInfo As UserInformation, ByVal query As InboxInvoiceQueryModel) As InvoicesResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoices", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoicesResponse")>  _
        Function GetInboxInvoicesAsync(ByVal userInfo As UserInformation, ByVal query As InboxInvoiceQueryModel) As System.Threading.Tasks.Task(Of InvoicesResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceList", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceListResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxInvoiceList(ByVal userInfo As UserInformation, ByVal query As InboxInvoiceListQueryModel) As InboxInvoiceListResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceList", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceListResponse")>  _
        Function GetInboxInvoiceListAsync(ByVal userInfo As UserInformation, ByVal query As InboxInvoiceListQueryModel) As System.Threading.Tasks.Task(Of InboxInvoiceListResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoice", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxInvoice(ByVal userInfo As UserInformation, ByVal invoiceId As String) As InvoiceResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoice", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceResponse")>  _
        Function GetInboxInvoiceAsync(ByVal userInfo As UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/QueryInboxInvoiceStatus", ReplyAction:="http://tempuri.org/IBasicIntegration/QueryInboxInvoiceStatusResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function QueryInboxInvoiceStatus(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As InvoiceStatusResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/QueryInboxInvoiceStatus", ReplyAction:="http://tempuri.org/IBasicIntegration/QueryInboxInvoiceStatusResponse")>  _
        Function QueryInboxInvoiceStatusAsync(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As System.Threading.Tasks.Task(Of InvoiceStatusResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/SetInvoicesTaken", ReplyAction:="http://tempuri.org/IBasicIntegration/SetInvoicesTakenResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SetInvoicesTaken(ByVal userInfo As UserInformation, ByVal invoices As String()) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/SetInvoicesTaken", ReplyAction:="http://tempuri.org/IBasicIntegration/SetInvoicesTakenResponse")>  _
        Function SetInvoicesTakenAsync(ByVal userInfo As UserInformation, ByVal invoices As String()) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/SendDocumentResponse", ReplyAction:="http://tempuri.org/IBasicIntegration/SendDocumentResponseResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SendDocumentResponse(ByVal userInfo As UserInformation, ByVal responses As DocumentResponseInfo()) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/SendDocumentResponse", ReplyAction:="http://tempuri.org/IBasicIntegration/SendDocumentResponseResponse")>  _
        Function SendDocumentResponseAsync(ByVal userInfo As UserInformation, ByVal responses As DocumentResponseInfo()) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/QueryDocumentResponseStatus", ReplyAction:="http://tempuri.org/IBasicIntegration/QueryDocumentResponseStatusResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function QueryDocumentResponseStatus(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As DocumentResponseStatusResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/QueryDocumentResponseStatus", ReplyAction:="http://tempuri.org/IBasicIntegration/QueryDocumentResponseStatusResponse")>  _
        Function QueryDocumentResponseStatusAsync(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As System.Threading.Tasks.Task(Of DocumentResponseStatusResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoices", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoicesResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetOutboxInvoices(ByVal userInfo As UserInformation, ByVal query As InvoiceQueryModel) As InvoicesResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoices", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoicesResponse")>  _
        Function GetOutboxInvoicesAsync(ByVal userInfo As UserInformation, ByVal query As InvoiceQueryModel) As System.Threading.Tasks.Task(Of InvoicesResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceList", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceListResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetOutboxInvoiceList(ByVal userInfo As UserInformation, ByVal query As OutboxInvoiceListQueryModel) As OutboxInvoiceListResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceList", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceListResponse")>  _
        Function GetOutboxInvoiceListAsync(ByVal userInfo As UserInformation, ByVal query As OutboxInvoiceListQueryModel) As System.Threading.Tasks.Task(Of OutboxInvoiceListResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoice", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetOutboxInvoice(ByVal userInfo As UserInformation, ByVal invoiceId As String) As InvoiceResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoice", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceResponse")>  _
        Function GetOutboxInvoiceAsync(ByVal userInfo As UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoicesData", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoicesDataResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetOutboxInvoicesData(ByVal userInfo As UserInformation, ByVal query As InvoiceQueryModel) As InvoicesDataResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoicesData", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoicesDataResponse")>  _
        Function GetOutboxInvoicesDataAsync(ByVal userInfo As UserInformation, ByVal query As InvoiceQueryModel) As System.Threading.Tasks.Task(Of InvoicesDataResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceData", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceDataResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetOutboxInvoiceData(ByVal userInfo As UserInformation, ByVal invoiceId As String) As InvoiceDataResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceData", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceDataResponse")>  _
        Function GetOutboxInvoiceDataAsync(ByVal userInfo As UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceDataResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoicesData", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoicesDataResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxInvoicesData(ByVal userInfo As UserInformation, ByVal query As InboxInvoiceQueryModel) As InvoicesDataResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoicesData", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoicesDataResponse")>  _
        Function GetInboxInvoicesDataAsync(ByVal userInfo As UserInformation, ByVal query As InboxInvoiceQueryModel) As System.Threading.Tasks.Task(Of InvoicesDataResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceData", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceDataResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxInvoiceData(ByVal userInfo As UserInformation, ByVal invoiceId As String) As InvoiceDataResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceData", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceDataResponse")>  _
        Function GetInboxInvoiceDataAsync(ByVal userInfo As UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceDataResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/QueryOutboxInvoiceStatus", ReplyAction:="http://tempuri.org/IBasicIntegration/QueryOutboxInvoiceStatusResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function QueryOutboxInvoiceStatus(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As InvoiceStatusResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/QueryOutboxInvoiceStatus", ReplyAction:="http://tempuri.org/IBasicIntegration/QueryOutboxInvoiceStatusResponse")>  _
        Function QueryOutboxInvoiceStatusAsync(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As System.Threading.Tasks.Task(Of InvoiceStatusResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/QueryInvoiceGtbResponses", ReplyAction:="http://tempuri.org/IBasicIntegration/QueryInvoiceGtbResponsesResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function QueryInvoiceGtbResponses(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As InvoiceGtbInfoResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/QueryInvoiceGtbResponses", ReplyAction:="http://tempuri.org/IBasicIntegration/QueryInvoiceGtbResponsesResponse")>  _
        Function QueryInvoiceGtbResponsesAsync(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As System.Threading.Tasks.Task(Of InvoiceGtbInfoResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/SaveAsDraft", ReplyAction:="http://tempuri.org/IBasicIntegration/SaveAsDraftResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SaveAsDraft(ByVal userInfo As UserInformation, ByVal invoices As InvoiceInfo()) As InvoiceIdentitiesResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/SaveAsDraft", ReplyAction:="http://tempuri.org/IBasicIntegration/SaveAsDraftResponse")>  _
        Function SaveAsDraftAsync(ByVal userInfo As UserInformation, ByVal invoices As InvoiceInfo()) As System.Threading.Tasks.Task(Of InvoiceIdentitiesResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/SendInvoice", ReplyAction:="http://tempuri.org/IBasicIntegration/SendInvoiceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SendInvoice(ByVal userInfo As UserInformation, ByVal invoices As InvoiceInfo()) As InvoiceIdentitiesResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/SendInvoice", ReplyAction:="http://tempuri.org/IBasicIntegration/SendInvoiceResponse")>  _
        Function SendInvoiceAsync(ByVal userInfo As UserInformation, ByVal invoices As InvoiceInfo()) As System.Threading.Tasks.Task(Of InvoiceIdentitiesResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/CompressedSaveAsDraft", ReplyAction:="http://tempuri.org/IBasicIntegration/CompressedSaveAsDraftResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function CompressedSaveAsDraft(ByVal userInfo As UserInformation, ByVal data As BinaryRequestData) As InvoiceIdentitiesResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/CompressedSaveAsDraft", ReplyAction:="http://tempuri.org/IBasicIntegration/CompressedSaveAsDraftResponse")>  _
        Function CompressedSaveAsDraftAsync(ByVal userInfo As UserInformation, ByVal data As BinaryRequestData) As System.Threading.Tasks.Task(Of InvoiceIdentitiesResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/CompressedSendInvoice", ReplyAction:="http://tempuri.org/IBasicIntegration/CompressedSendInvoiceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function CompressedSendInvoice(ByVal userInfo As UserInformation, ByVal data As BinaryRequestData) As InvoiceIdentitiesResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/CompressedSendInvoice", ReplyAction:="http://tempuri.org/IBasicIntegration/CompressedSendInvoiceResponse")>  _
        Function CompressedSendInvoiceAsync(ByVal userInfo As UserInformation, ByVal data As BinaryRequestData) As System.Threading.Tasks.Task(Of InvoiceIdentitiesResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/SendDraft", ReplyAction:="http://tempuri.org/IBasicIntegration/SendDraftResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SendDraft(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/SendDraft", ReplyAction:="http://tempuri.org/IBasicIntegration/SendDraftResponse")>  _
        Function SendDraftAsync(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/CancelDraft", ReplyAction:="http://tempuri.org/IBasicIntegration/CancelDraftResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function CancelDraft(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/CancelDraft", ReplyAction:="http://tempuri.org/IBasicIntegration/CancelDraftResponse")>  _
        Function CancelDraftAsync(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceView", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceViewResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxInvoiceView(ByVal userInfo As UserInformation, ByVal invoiceId As String) As InvoiceViewResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceView", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceViewResponse")>  _
        Function GetInboxInvoiceViewAsync(ByVal userInfo As UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceViewResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceView", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceViewResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetOutboxInvoiceView(ByVal userInfo As UserInformation, ByVal invoiceId As String) As InvoiceViewResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceView", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceViewResponse")>  _
        Function GetOutboxInvoiceViewAsync(ByVal userInfo As UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceViewResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceResponseView", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceResponseViewResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetOutboxInvoiceResponseView(ByVal userInfo As UserInformation, ByVal invoiceId As String) As InvoiceViewResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceResponseView", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceResponseViewResponse")>  _
        Function GetOutboxInvoiceResponseViewAsync(ByVal userInfo As UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceViewResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceStatusWithLogs", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceStatusWithLogsResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxInvoiceStatusWithLogs(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As InvoiceStatusWithLogResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceStatusWithLogs", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoiceStatusWithLogsResponse")>  _
        Function GetInboxInvoiceStatusWithLogsAsync(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As System.Threading.Tasks.Task(Of InvoiceStatusWithLogResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceStatusWithLogs", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceStatusWithLogsResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetOutboxInvoiceStatusWithLogs(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As InvoiceStatusWithLogResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceStatusWithLogs", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoiceStatusWithLogsResponse")>  _
        Function GetOutboxInvoiceStatusWithLogsAsync(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As System.Threading.Tasks.Task(Of InvoiceStatusWithLogResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/RetrySendInvoices", ReplyAction:="http://tempuri.org/IBasicIntegration/RetrySendInvoicesResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function RetrySendInvoices(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As Response

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/RetrySendInvoices", ReplyAction:="http://tempuri.org/IBasicIntegration/RetrySendInvoicesResponse")>  _
        Function RetrySendInvoicesAsync(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As System.Threading.Tasks.Task(Of Response)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/CloneInvoices", ReplyAction:="http://tempuri.org/IBasicIntegration/CloneInvoicesResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function CloneInvoices(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As CloneInvoiceServiceResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/CloneInvoices", ReplyAction:="http://tempuri.org/IBasicIntegration/CloneInvoicesResponse")>  _
        Function CloneInvoicesAsync(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As System.Threading.Tasks.Task(Of CloneInvoiceServiceResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/CancelEArchiveInvoice", ReplyAction:="http://tempuri.org/IBasicIntegration/CancelEArchiveInvoiceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function CancelEArchiveInvoice(ByVal userInfo As UserInformation, ByVal request As EArchiveCancelInvoiceContext) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/CancelEArchiveInvoice", ReplyAction:="http://tempuri.org/IBasicIntegration/CancelEArchiveInvoiceResponse")>  _
        Function CancelEArchiveInvoiceAsync(ByVal userInfo As UserInformation, ByVal request As EArchiveCancelInvoiceContext) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoicePdf", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoicePdfResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInboxInvoicePdf(ByVal userInfo As UserInformation, ByVal invoiceId As String) As InvoiceDataResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInboxInvoicePdf", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInboxInvoicePdfResponse")>  _
        Function GetInboxInvoicePdfAsync(ByVal userInfo As UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceDataResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoicePdf", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoicePdfResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetOutboxInvoicePdf(ByVal userInfo As UserInformation, ByVal invoiceId As String) As InvoiceDataResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetOutboxInvoicePdf", ReplyAction:="http://tempuri.org/IBasicIntegration/GetOutboxInvoicePdfResponse")>  _
        Function GetOutboxInvoicePdfAsync(ByVal userInfo As UserInformation, ByVal invoiceId As String) As System.Threading.Tasks.Task(Of InvoiceDataResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/ChangeInvoiceArchiveStatus", ReplyAction:="http://tempuri.org/IBasicIntegration/ChangeInvoiceArchiveStatusResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function ChangeInvoiceArchiveStatus(ByVal userInfo As UserInformation, ByVal invoiceIds As String(), ByVal isInbox As Boolean, ByVal isArchived As Boolean) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/ChangeInvoiceArchiveStatus", ReplyAction:="http://tempuri.org/IBasicIntegration/ChangeInvoiceArchiveStatusResponse")>  _
        Function ChangeInvoiceArchiveStatusAsync(ByVal userInfo As UserInformation, ByVal invoiceIds As String(), ByVal isInbox As Boolean, ByVal isArchived As Boolean) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetSystemUsersCompressedList", ReplyAction:="http://tempuri.org/IBasicIntegration/GetSystemUsersCompressedListResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetSystemUsersCompressedList(ByVal userInfo As UserInformation, ByVal type As AliasType) As ByteArrayResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetSystemUsersCompressedList", ReplyAction:="http://tempuri.org/IBasicIntegration/GetSystemUsersCompressedListResponse")>  _
        Function GetSystemUsersCompressedListAsync(ByVal userInfo As UserInformation, ByVal type As AliasType) As System.Threading.Tasks.Task(Of ByteArrayResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetSystemUsersCompressedListOld", ReplyAction:="http://tempuri.org/IBasicIntegration/GetSystemUsersCompressedListOldResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetSystemUsersCompressedListOld(ByVal userInfo As UserInformation, ByVal type As AliasType) As ByteArrayResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetSystemUsersCompressedListOld", ReplyAction:="http://tempuri.org/IBasicIntegration/GetSystemUsersCompressedListOldResponse")>  _
        Function GetSystemUsersCompressedListOldAsync(ByVal userInfo As UserInformation, ByVal type As AliasType) As System.Threading.Tasks.Task(Of ByteArrayResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/ImportExistingInvoice", ReplyAction:="http://tempuri.org/IBasicIntegration/ImportExistingInvoiceResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function ImportExistingInvoice(ByVal userInfo As UserInformation, ByVal request As FileUploadRequest) As StringElementResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/ImportExistingInvoice", ReplyAction:="http://tempuri.org/IBasicIntegration/ImportExistingInvoiceResponse")>  _
        Function ImportExistingInvoiceAsync(ByVal userInfo As UserInformation, ByVal request As FileUploadRequest) As System.Threading.Tasks.Task(Of StringElementResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/QueueInvoiceNotification", ReplyAction:="http://tempuri.org/IBasicIntegration/QueueInvoiceNotificationResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function QueueInvoiceNotification(ByVal userInfo As UserInformation, ByVal request As QueueInvoiceNotificationRequest) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/QueueInvoiceNotification", ReplyAction:="http://tempuri.org/IBasicIntegration/QueueInvoiceNotificationResponse")>  _
        Function QueueInvoiceNotificationAsync(ByVal userInfo As UserInformation, ByVal request As QueueInvoiceNotificationRequest) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInvoiceEnvelope", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInvoiceEnvelopeResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetInvoiceEnvelope(ByVal userInfo As UserInformation, ByVal invoiceId As String, ByVal isInbox As Boolean) As EnvelopeResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetInvoiceEnvelope", ReplyAction:="http://tempuri.org/IBasicIntegration/GetInvoiceEnvelopeResponse")>  _
        Function GetInvoiceEnvelopeAsync(ByVal userInfo As UserInformation, ByVal invoiceId As String, ByVal isInbox As Boolean) As System.Threading.Tasks.Task(Of EnvelopeResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/TestConnection", ReplyAction:="http://tempuri.org/IBasicIntegration/TestConnectionResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function TestConnection(ByVal userInfo As UserInformation) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/TestConnection", ReplyAction:="http://tempuri.org/IBasicIntegration/TestConnectionResponse")>  _
        Function TestConnectionAsync(ByVal userInfo As UserInformation) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetSummaryReport", ReplyAction:="http://tempuri.org/IBasicIntegration/GetSummaryReportResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function GetSummaryReport(ByVal userInfo As UserInformation, ByVal startDate As Date, ByVal endDate As Date, ByVal periodFormat As CustomerReportPeriodFormat) As SummaryReportResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/GetSummaryReport", ReplyAction:="http://tempuri.org/IBasicIntegration/GetSummaryReportResponse")>  _
        Function GetSummaryReportAsync(ByVal userInfo As UserInformation, ByVal startDate As Date, ByVal endDate As Date, ByVal periodFormat As CustomerReportPeriodFormat) As System.Threading.Tasks.Task(Of SummaryReportResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/WhoAmI", ReplyAction:="http://tempuri.org/IBasicIntegration/WhoAmIResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function WhoAmI(ByVal userInfo As UserInformation) As ResponseOfWhoAmIInfo

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/WhoAmI", ReplyAction:="http://tempuri.org/IBasicIntegration/WhoAmIResponse")>  _
        Function WhoAmIAsync(ByVal userInfo As UserInformation) As System.Threading.Tasks.Task(Of ResponseOfWhoAmIInfo)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/MoveToDraftStatus", ReplyAction:="http://tempuri.org/IBasicIntegration/MoveToDraftStatusResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function MoveToDraftStatus(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/MoveToDraftStatus", ReplyAction:="http://tempuri.org/IBasicIntegration/MoveToDraftStatusResponse")>  _
        Function MoveToDraftStatusAsync(ByVal userInfo As UserInformation, ByVal invoiceIds As String()) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/TransferInboxInvoiceToAnotherBranch", ReplyAction:="http://tempuri.org/IBasicIntegration/TransferInboxInvoiceToAnotherBranchResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function TransferInboxInvoiceToAnotherBranch(ByVal userInfo As UserInformation, ByVal invoiceIds As String(), ByVal targetBranchAlias As String) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/TransferInboxInvoiceToAnotherBranch", ReplyAction:="http://tempuri.org/IBasicIntegration/TransferInboxInvoiceToAnotherBranchResponse")>  _
        Function TransferInboxInvoiceToAnotherBranchAsync(ByVal userInfo As UserInformation, ByVal invoiceIds As String(), ByVal targetBranchAlias As String) As System.Threading.Tasks.Task(Of FlagResponse)

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/RecoverEArchiveCancel", ReplyAction:="http://tempuri.org/IBasicIntegration/RecoverEArchiveCancelResponse"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function RecoverEArchiveCancel(ByVal userInfo As UserInformation, ByVal documentId As String) As FlagResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IBasicIntegration/RecoverEArchiveCancel", ReplyAction:="http://tempuri.org/IBasicIntegration/RecoverEArchiveCancelResponse")>  _
        Function RecoverEArchiveCancelAsync(ByVal userInfo As UserInformation, ByVal documentId As String) As System.Threading.Tasks.Task(Of FlagResponse)

    End Interface

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class IdentifierType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InboxInvoiceListQueryModel
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InboxInvoiceQueryModel
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class IndicatorType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InvoiceBatchOperationStatusCode
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InvoiceData
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InvoiceExportGtbInformation
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InvoiceInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InvoiceListItemBase
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InvoiceQueryModel
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InvoiceScenarioType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InvoiceStatus
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InvoiceStatusInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InvoiceStatusWithLogInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InvoiceType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class InvoicesBatchSubmitType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class KimlikNOTipi
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class LogRecordItem
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class MeasureType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class Meslek
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class NumericType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class OutboxInvoiceListItem
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class OutboxInvoiceListQueryModel
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class PagedQueryContext
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class PagedResponseOfInboxInvoiceListItem
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class PagedResponseOfInvoiceData
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class PagedResponseOfInvoiceInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class PagedResponseOfOutboxInvoiceListItem
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class PagedResponseOfSystemUser
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ProductInformationRequest
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class QuantityType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class QueryType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class Response
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ServisSonuc
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SystemDocumentType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SystemUserFilterContext
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class SystemUserWithAlias
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class TextType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class TimeType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class UserAccessToken
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class UserPasswordStatus
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ViewResult
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class XsltViewType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

End Namespace
