Imports System.Xml.Serialization

Namespace UyumsoftGiderPusulasi
'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class ResponseOfListOfExpenseReceiptStatusWithLogInfo
    Inherits Response
    
    ''' <summary>
    ''' Each ExpenseReceiptStatusWithLogInfo is written as its own unwrapped Value element. An empty
    ''' array and a null array both put no Value element on the wire.
    ''' </summary>
    Private valueField() As ExpenseReceiptStatusWithLogInfo
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("Value", Order:=0)>  _
    Public Property Value() As ExpenseReceiptStatusWithLogInfo()
        Get
            Return Me.valueField
        End Get
        Set
            ' Stores the array reference as given and notifies through the method inherited from
            ' Response.
            Me.valueField = value
            Me.RaisePropertyChanged("Value")
        End Set
    End Property
End Class
End Namespace
