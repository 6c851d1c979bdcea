Imports System.Xml.Serialization

Namespace UyumsoftGiderPusulasi
'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class ResponseOfListOfExpenseReceiptStatusInfo
    Inherits Response
    
    ''' <summary>
    ''' The status entries repeat as sibling Value elements with no enclosing wrapper. For example,
    ''' three statuses produce three Value elements following Response's members.
    ''' </summary>
    Private valueField() As ExpenseReceiptStatusInfo
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("Value", Order:=0)>  _
    Public Property Value() As ExpenseReceiptStatusInfo()
        Get
            Return Me.valueField
        End Get
        Set
            ' A notification is raised only when the whole array is reassigned, using the helper
            ' that Response provides.
            Me.valueField = value
            Me.RaisePropertyChanged("Value")
        End Set
    End Property
    
End Class
End Namespace
