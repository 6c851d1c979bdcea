' Carries the outcome of a request for the XmlSerializer: internal and client transaction IDs, a
' return code and any warnings. These are written as unqualified elements in Order 0 to 3.
' LoginResponse holds one of these in its REQUEST_RETURN property.
Imports System.ComponentModel

Namespace EdmWebService
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class REQUEST_RETURNType
    
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    Private iNTL_TXN_IDField As Long
    
    Private cLIENT_TXN_IDField As String
    
    ''' <summary>
    ''' A value type, so it is always written, as 0 when unset.
    ''' </summary>
    Private rETURN_CODEField As Integer
    
    ''' <summary>
    ''' Nothing and an empty array both produce no WARNINGS elements on output.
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
    ''' The element name on an array makes each string its own repeated WARNINGS element, with no
    ''' wrapping element around them.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("WARNINGS", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=3)>  _
    Public Property WARNINGS() As String()
        Get
            Return Me.wARNINGSField
        End Get
        Set
            ' Replaces the array reference and raises the event; changing elements in place raises
            ' nothing.
            Me.wARNINGSField = value
            Me.RaisePropertyChanged("WARNINGS")
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

End Namespace
