Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace KolayEfatura

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://invoiceservice.entegrator.com/")>  _
    Public Class InputDocument
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        Private documentUUIDField As String

        Private xmlContentField As String

        Private sourceUrnField As String

        Private destinationUrnField As String

        Private documentNoPrefixField As String

        Private localIdField As String

        Private documentIdField As String

        Private documentDateField As String

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property documentUUID() As String
            Get
                Return Me.documentUUIDField
            End Get
            Set
                Me.documentUUIDField = value
                Me.RaisePropertyChanged("documentUUID")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property xmlContent() As String
            Get
                Return Me.xmlContentField
            End Get
            Set
                Me.xmlContentField = value
                Me.RaisePropertyChanged("xmlContent")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
        Public Property sourceUrn() As String
            Get
                Return Me.sourceUrnField
            End Get
            Set
                Me.sourceUrnField = value
                Me.RaisePropertyChanged("sourceUrn")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>  _
        Public Property destinationUrn() As String
            Get
                Return Me.destinationUrnField
            End Get
            Set
                Me.destinationUrnField = value
                Me.RaisePropertyChanged("destinationUrn")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=4)>  _
        Public Property documentNoPrefix() As String
            Get
                Return Me.documentNoPrefixField
            End Get
            Set
                Me.documentNoPrefixField = value
                Me.RaisePropertyChanged("documentNoPrefix")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=5)>  _
        Public Property localId() As String
            Get
                Return Me.localIdField
            End Get
            Set
                Me.localIdField = value
                Me.RaisePropertyChanged("localId")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=6)>  _
        Public Property documentId() As String
            Get
                Return Me.documentIdField
            End Get
            Set
                Me.documentIdField = value
                Me.RaisePropertyChanged("documentId")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=7)>  _
        Public Property documentDate() As String
            Get
                Return Me.documentDateField
            End Get
            Set
                Me.documentDateField = value
                Me.RaisePropertyChanged("documentDate")
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://invoiceservice.entegrator.com/")>  _
    Public Class UserAddresInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        Private vkn_tcknField As String

        Private gbListField() As String

        Private pkListField() As String

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property vkn_tckn() As String
            Get
                Return Me.vkn_tcknField
            End Get
            Set
                Me.vkn_tcknField = value
                Me.RaisePropertyChanged("vkn_tckn")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute("gbList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property gbList() As String()
            Get
                Return Me.gbListField
            End Get
            Set
                Me.gbListField = value
                Me.RaisePropertyChanged("gbList")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute("pkList", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
        Public Property pkList() As String()
            Get
                Return Me.pkListField
            End Get
            Set
                Me.pkListField = value
                Me.RaisePropertyChanged("pkList")
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://invoiceservice.entegrator.com/")>  _
    Public Class TaxInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        Private taxtTypeCodeField As String

        Private taxtTypeNameField As String

        Private taxAmountField As String

        Private taxPercentageField As String

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property taxtTypeCode() As String
            Get
                Return Me.taxtTypeCodeField
            End Get
            Set
                Me.taxtTypeCodeField = value
                Me.RaisePropertyChanged("taxtTypeCode")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property taxtTypeName() As String
            Get
                Return Me.taxtTypeNameField
            End Get
            Set
                Me.taxtTypeNameField = value
                Me.RaisePropertyChanged("taxtTypeName")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
        Public Property taxAmount() As String
            Get
                Return Me.taxAmountField
            End Get
            Set
                Me.taxAmountField = value
                Me.RaisePropertyChanged("taxAmount")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>  _
        Public Property taxPercentage() As String
            Get
                Return Me.taxPercentageField
            End Get
            Set
                Me.taxPercentageField = value
                Me.RaisePropertyChanged("taxPercentage")
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://invoiceservice.entegrator.com/")>  _
    Public Class DocumentInfo
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        Private documentDateField As String

        Private documentNoField As String

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property documentDate() As String
            Get
                Return Me.documentDateField
            End Get
            Set
                Me.documentDateField = value
                Me.RaisePropertyChanged("documentDate")
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property documentNo() As String
            Get
                Return Me.documentNoField
            End Get
            Set
                Me.documentNoField = value
                Me.RaisePropertyChanged("documentNo")
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
End Namespace
