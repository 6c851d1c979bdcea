' Holds the reply to a login call for the XmlSerializer: a REQUEST_RETURNType result block
' followed by a session ID. Both are written as unqualified elements in that order.
Imports System.ComponentModel

Namespace EdmWebService
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class LoginResponse
    
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    Private rEQUEST_RETURNField As REQUEST_RETURNType
    
    Private sESSION_IDField As String
    
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
    Public Property REQUEST_RETURN() As REQUEST_RETURNType
        Get
            Return Me.rEQUEST_RETURNField
        End Get
        Set
            ' Unlike the data-contract types, these setters raise PropertyChanged on every
            ' assignment, even when the value is unchanged.
            Me.rEQUEST_RETURNField = value
            Me.RaisePropertyChanged("REQUEST_RETURN")
        End Set
    End Property
    
    ''' <summary>
    ''' DataType token maps this string to the XML Schema token type. Order 1 places it after
    ''' REQUEST_RETURN. Once any member has an Order, XmlSerializer requires one on every serialized
    ''' member.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="token", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
    Public Property SESSION_ID() As String
        Get
            Return Me.sESSION_IDField
        End Get
        Set
            Me.sESSION_IDField = value
            Me.RaisePropertyChanged("SESSION_ID")
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

End Namespace
