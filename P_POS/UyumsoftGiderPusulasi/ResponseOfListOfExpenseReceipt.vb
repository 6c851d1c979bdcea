Imports System.Xml.Serialization

Namespace UyumsoftGiderPusulasi
'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class ResponseOfListOfExpenseReceipt
    Inherits Response
    
    ''' <summary>
    ''' The receipts are marked XmlElementAttribute("Value"), so each one becomes a sibling Value
    ''' element with no wrapper. Two receipts produce two Value elements, and a null array produces
    ''' none.
    ''' </summary>
    Private valueField() As ExpenseReceipt
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("Value", Order:=0)>  _
    Public Property Value() As ExpenseReceipt()
        Get
            Return Me.valueField
        End Get
        Set
            ' Only replacing the array notifies; editing elements of the current array does not.
            Me.valueField = value
            Me.RaisePropertyChanged("Value")
        End Set
    End Property
End Class
End Namespace
