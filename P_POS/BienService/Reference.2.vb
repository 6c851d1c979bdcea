Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Xml.Serialization

Namespace BienService
    
    ''' <summary>
    ''' Maps to the NamedCurveType schema type in the XML Signature 1.1 namespace, and an instance
    ''' identifies a curve by URI alone. It is one of the two shapes ECKeyValueType.Item can hold.
    ''' DebuggerStepThrough makes the debugger step over these members, and DesignerCategory("code")
    ''' opens the class in the code editor rather than a designer.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2009/xmldsig11#")>  _
    Public Class NamedCurveType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Nothing until assigned; while it is Nothing, XmlSerializer writes no URI attribute at
        ''' all.
        ''' </summary>
        Private uRIField As String
        
        ''' <summary>
        ''' Serialized as an attribute on the element instead of a child element. The setter checks
        ''' nothing, so any string, including an empty one, is stored and written as given.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="anyURI")>  _
        Public Property URI() As String
            Get
                Return Me.uRIField
            End Get
            Set
                Me.uRIField = value
                ' Raised only after the field is assigned, so a handler that reads URI sees the
                ' new value. It fires on every assignment, even when the value is unchanged.
                Me.RaisePropertyChanged("URI")
            End Set
        End Property
        
        ''' <summary>
        ''' Handlers run synchronously inside the setter. If a handler throws, the exception leaves
        ''' the setter after the field has already changed.
        ''' </summary>
        Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' A VB RaiseEvent with no subscribers does nothing, so setting properties on an
            ' instance that nobody watches, for example one XmlSerializer is filling in, costs
            ' only the allocation of the event args.
            RaiseEvent PropertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Carries the seed bytes and the hash algorithm URI used to validate explicit curve
    ''' parameters. It travels only as ECParametersType.ValidationData.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2009/xmldsig11#")>  _
    Public Class ECValidationDataType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' The setter stores the caller's array reference without copying it. Changing its bytes
        ''' later alters what gets serialized, and no PropertyChanged is raised for that change.
        ''' </summary>
        Private seedField() As Byte
        
        Private hashAlgorithmField As String
        
        ''' <summary>
        ''' Written as base64 text. Once any element member of a class carries Order, XmlSerializer
        ''' requires every element member of that class to carry one, so a new element property here
        ''' needs an Order too.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", Order:=0)>  _
        Public Property seed() As Byte()
            Get
                Return Me.seedField
            End Get
            Set
                Me.seedField = value
                Me.RaisePropertyChanged("seed")
            End Set
        End Property
        
        ''' <summary>
        ''' Because this is an attribute, it does not take part in the Order sequence of the child
        ''' elements.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="anyURI")>  _
        Public Property hashAlgorithm() As String
            Get
                Return Me.hashAlgorithmField
            End Get
            Set
                Me.hashAlgorithmField = value
                Me.RaisePropertyChanged("hashAlgorithm")
            End Set
        End Property
        
        Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Holds the A and B curve coefficients as raw bytes, serialized as the Curve child of
    ''' ECParametersType.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2009/xmldsig11#")>  _
    Public Class CurveType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private aField() As Byte
        
        Private bField() As Byte
        
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", Order:=0)>  _
        Public Property A() As Byte()
            Get
                Return Me.aField
            End Get
            Set
                Me.aField = value
                Me.RaisePropertyChanged("A")
            End Set
        End Property
        
        ''' <summary>
        ''' Order:=1 puts B after A in the output. Swapping the two values reverses the element
        ''' sequence that readers of this schema expect.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", Order:=1)>  _
        Public Property B() As Byte()
            Get
                Return Me.bField
            End Get
            Set
                Me.bField = value
                Me.RaisePropertyChanged("B")
            End Set
        End Property
        
        Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Written as the Prime element when FieldIDType.Item holds an instance of this class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2009/xmldsig11#")>  _
    Public Class PrimeFieldParamsType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private pField() As Byte
        
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", Order:=0)>  _
        Public Property P() As Byte()
            Get
                Return Me.pField
            End Get
            Set
                Me.pField = value
                Me.RaisePropertyChanged("P")
            End Set
        End Property
        
        Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' XmlInclude tells XmlSerializer that PnBFieldParamsType and TnBFieldParamsType may appear
    ''' wherever this base type is declared. It then writes them with an xsi:type marker and reads
    ''' them back as the subclass.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2009/xmldsig11#"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PnBFieldParamsType)),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TnBFieldParamsType))>  _
    Public Class CharTwoFieldParamsType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Kept as a string so that a positiveInteger of any size survives a round trip. No numeric
        ''' check is made, so zero, negative or non-numeric text is stored unchanged.
        ''' </summary>
        Private mField As String
        
        <System.Xml.Serialization.XmlElementAttribute(DataType:="positiveInteger", Order:=0)>  _
        Public Property M() As String
            Get
                Return Me.mField
            End Get
            Set
                Me.mField = value
                Me.RaisePropertyChanged("M")
            End Set
        End Property
        
        Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Adds K1 to K3 to the inherited M. It has no event or helper of its own, so its setters raise
    ''' the base class's PropertyChanged through the protected RaisePropertyChanged.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2009/xmldsig11#")>  _
    Public Class PnBFieldParamsType
        Inherits CharTwoFieldParamsType
        
        Private k1Field As String
        
        Private k2Field As String
        
        Private k3Field As String
        
        ''' <summary>
        ''' XmlSerializer writes inherited members before derived ones. For example, M="5", K1="1",
        ''' K2="2", K3="3" produces M, then K1, K2 and K3, each as text.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="positiveInteger", Order:=0)>  _
        Public Property K1() As String
            Get
                Return Me.k1Field
            End Get
            Set
                Me.k1Field = value
                ' Subscribers attached through the base event receive "K1" as the property name,
                ' the same way they receive "M".
                Me.RaisePropertyChanged("K1")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(DataType:="positiveInteger", Order:=1)>  _
        Public Property K2() As String
            Get
                Return Me.k2Field
            End Get
            Set
                Me.k2Field = value
                Me.RaisePropertyChanged("K2")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(DataType:="positiveInteger", Order:=2)>  _
        Public Property K3() As String
            Get
                Return Me.k3Field
            End Get
            Set
                Me.k3Field = value
                Me.RaisePropertyChanged("K3")
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Adds a single K to the inherited M, so a serialized instance contains M followed by K.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2009/xmldsig11#")>  _
    Public Class TnBFieldParamsType
        Inherits CharTwoFieldParamsType
        
        Private kField As String
        
        <System.Xml.Serialization.XmlElementAttribute(DataType:="positiveInteger", Order:=0)>  _
        Public Property K() As String
            Get
                Return Me.kField
            End Get
            Set
                ' Like the other positiveInteger members, K is not parsed here, so a malformed
                ' value surfaces only where it is consumed.
                Me.kField = value
                Me.RaisePropertyChanged("K")
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Wraps exactly one field description and leaves its kind to the runtime type of Item.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2009/xmldsig11#")>  _
    Public Class FieldIDType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Typed as Object so that it can hold any of the four parameter classes, or an XmlElement
        ''' taken from an unrecognised child.
        ''' </summary>
        Private itemField As Object
        
        ''' <summary>
        ''' The element name is chosen by exact runtime type. A CharTwoFieldParamsType is written as
        ''' GnB, a PnBFieldParamsType as PnB, a TnBFieldParamsType as TnB and a PrimeFieldParamsType
        ''' as Prime. On reading, any other element is kept as an XmlElement through XmlAnyElement
        ''' instead of being dropped.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("GnB", GetType(CharTwoFieldParamsType), Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute("PnB", GetType(PnBFieldParamsType), Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute("Prime", GetType(PrimeFieldParamsType), Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute("TnB", GetType(TnBFieldParamsType), Order:=0),  _
         System.Xml.Serialization.XmlAnyElementAttribute(Order:=0)>  _
        Public Property Item() As Object
            Get
                Return Me.itemField
            End Get
            Set(ByVal value As Object)
                ' No type check is made here. A value of an unlisted type is accepted and stored,
                ' but XmlSerializer throws when it tries to write it.
                Me.itemField = value
                Me.RaisePropertyChanged("Item")
            End Set
        End Property
        
        Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Describes a curve explicitly, with its field, coefficients, base point, order, cofactor and
    ''' optional validation data. It is the alternative to naming the curve through NamedCurveType.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2009/xmldsig11#")>  _
    Public Class ECParametersType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Every reference member starts as Nothing, and XmlSerializer omits the element for each
        ''' one still unset, so a partly filled instance serializes without error.
        ''' </summary>
        Private fieldIDField As FieldIDType
        
        Private curveField As CurveType
        
        Private baseField() As Byte
        
        Private orderField() As Byte
        
        ''' <summary>
        ''' Holds a schema integer as text, so sign and size are unrestricted. Nothing omits the
        ''' element.
        ''' </summary>
        Private coFactorField As String
        
        Private validationDataField As ECValidationDataType
        
        ''' <summary>
        ''' Orders 0 to 5 fix the element sequence as FieldID, Curve, Base, Order, CoFactor,
        ''' ValidationData, whatever order the properties are set in.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property FieldID() As FieldIDType
            Get
                Return Me.fieldIDField
            End Get
            Set
                Me.fieldIDField = value
                Me.RaisePropertyChanged("FieldID")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Curve() As CurveType
            Get
                Return Me.curveField
            End Get
            Set
                Me.curveField = value
                Me.RaisePropertyChanged("Curve")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", Order:=2)>  _
        Public Property Base() As Byte()
            Get
                Return Me.baseField
            End Get
            Set
                Me.baseField = value
                Me.RaisePropertyChanged("Base")
            End Set
        End Property
        
        ''' <summary>
        ''' This property is named Order, which is unrelated to the Order:= argument on its
        ''' attribute. The attribute value 3 only places it fourth in the sequence.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", Order:=3)>  _
        Public Property Order() As Byte()
            Get
                Return Me.orderField
            End Get
            Set
                Me.orderField = value
                Me.RaisePropertyChanged("Order")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=4)>  _
        Public Property CoFactor() As String
            Get
                Return Me.coFactorField
            End Get
            Set
                Me.coFactorField = value
                Me.RaisePropertyChanged("CoFactor")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property ValidationData() As ECValidationDataType
            Get
                Return Me.validationDataField
            End Get
            Set
                Me.validationDataField = value
                ' Replacing ValidationData raises one notification for this property only. Changes
                ' made later inside the assigned ECValidationDataType raise that object's own
                ' event, not this one.
                Me.RaisePropertyChanged("ValidationData")
            End Set
        End Property
        
        Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Holds an elliptic-curve public key: first the curve, either named or explicit, then the key
    ''' bytes, with an optional Id attribute.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2009/xmldsig11#")>  _
    Public Class ECKeyValueType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds either an ECParametersType or a NamedCurveType. Which one it holds decides the
        ''' first child element written.
        ''' </summary>
        Private itemField As Object
        
        Private publicKeyField() As Byte
        
        Private idField As String
        
        ''' <summary>
        ''' For example, Item = New NamedCurveType with URI set is written as a NamedCurve element
        ''' carrying that attribute, while an ECParametersType is written as ECParameters. There is
        ''' no XmlAnyElement here, so on reading, an unknown element leaves Item as Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("ECParameters", GetType(ECParametersType), Order:=0),  _
         System.Xml.Serialization.XmlElementAttribute("NamedCurve", GetType(NamedCurveType), Order:=0)>  _
        Public Property Item() As Object
            Get
                Return Me.itemField
            End Get
            Set(ByVal value As Object)
                Me.itemField = value
                Me.RaisePropertyChanged("Item")
            End Set
        End Property
        
        ''' <summary>
        ''' Order:=1 always writes the key bytes after the curve choice. The array is stored by
        ''' reference, as with the other byte properties.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", Order:=1)>  _
        Public Property PublicKey() As Byte()
            Get
                Return Me.publicKeyField
            End Get
            Set
                Me.publicKeyField = value
                Me.RaisePropertyChanged("PublicKey")
            End Set
        End Property
        
        ''' <summary>
        ''' Serialized as an xs:ID attribute. XML Schema requires ID values to be unique within a
        ''' document, and the setter neither checks nor enforces that.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="ID")>  _
        Public Property Id() As String
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
                Me.RaisePropertyChanged("Id")
            End Set
        End Property
        
        Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Unlike the other classes, this one belongs to the original XML Signature namespace, so its
    ''' element is qualified differently from the EC types.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2000/09/xmldsig#")>  _
    Public Class RSAKeyValueType
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Nothing here limits the size of the modulus or checks its byte order; the bytes are kept
        ''' exactly as given.
        ''' </summary>
        Private modulusField() As Byte
        
        Private exponentField() As Byte
        
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", Order:=0)>  _
        Public Property Modulus() As Byte()
            Get
                Return Me.modulusField
            End Get
            Set
                Me.modulusField = value
                Me.RaisePropertyChanged("Modulus")
            End Set
        End Property
        
        ''' <summary>
        ''' Exponent follows Modulus because of Order:=1. Like every setter in these classes, it
        ''' raises PropertyChanged only when the array reference is assigned, not when its contents
        ''' change.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", Order:=1)>  _
        Public Property Exponent() As Byte()
            Get
                Return Me.exponentField
            End Get
            Set
                Me.exponentField = value
                Me.RaisePropertyChanged("Exponent")
            End Set
        End Property
        
        Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
