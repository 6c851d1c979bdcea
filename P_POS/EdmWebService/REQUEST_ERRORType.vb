' Describes one error reported by the service, for the XmlSerializer. It holds transaction
' identifiers, a numeric code, short and long descriptions, a stack trace and an optional element
' index, written as unqualified elements in Order 0 to 6. Every setter stores its value and raises
' PropertyChanged unconditionally. ERROR_ELEMENT_INDEX is paired with a Specified flag so an
' absent index can be told apart from index 0.
Imports System.ComponentModel

Namespace EdmWebService
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class REQUEST_ERRORType
    
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Long and Integer fields are value types, so they are always written, as 0 when never set.
    ''' </summary>
    Private iNTL_TXN_IDField As Long
    
    Private cLIENT_TXN_IDField As String
    
    Private eRROR_CODEField As Integer
    
    Private eRROR_SHORT_DESField As String
    
    Private eRROR_LONG_DESField As String
    
    Private sTACKTRACEField As String
    
    ''' <summary>
    ''' Written or omitted according to eRROR_ELEMENT_INDEXFieldSpecified below.
    ''' </summary>
    Private eRROR_ELEMENT_INDEXField As Integer
    
    Private eRROR_ELEMENT_INDEXFieldSpecified As Boolean
    
    ''' <summary>
    ''' Order values fix element sequence on the wire; a change here changes the document the
    ''' service must read.
    ''' </summary>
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
    
    <System.Xml.Serialization.XmlElementAttribute(DataType:="token", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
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
            Me.eRROR_ELEMENT_INDEXField = value
            Me.RaisePropertyChanged("ERROR_ELEMENT_INDEX")
        End Set
    End Property
    
    ''' <summary>
    ''' XmlIgnore keeps this flag off the wire. XmlSerializer writes ERROR_ELEMENT_INDEX only when
    ''' the flag is True, and sets the flag to True when it reads that element. Example: index 0
    ''' with the flag False is omitted, so a reader sees 0 either way and must check the flag.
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
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Raises PropertyChanged synchronously; with no handlers attached it does nothing.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

End Namespace
