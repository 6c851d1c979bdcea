Imports System.Xml.Serialization

Namespace UyumsoftGiderPusulasi
'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class ResponseOfPagedResponseOfExpenseReceipt
    Inherits Response
    
    ''' <summary>
    ''' Holds one PagedResponseOfExpenseReceipt object. Any paging data lives inside that object,
    ''' and this wrapper adds only the Value element after Response's members.
    ''' </summary>
    Private valueField As PagedResponseOfExpenseReceipt
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property Value() As PagedResponseOfExpenseReceipt
        Get
            Return Me.valueField
        End Get
        Set
            ' Swapping in a different page object raises Value. Changes made inside the current
            ' page object do not reach this event.
            Me.valueField = value
            Me.RaisePropertyChanged("Value")
        End Set
    End Property
End Class
End Namespace
