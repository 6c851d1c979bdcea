Imports System.Xml.Serialization

Namespace UyumsoftGiderPusulasi
'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class ResponseOfExpenseReceipt
    Inherits Response
    
    ''' <summary>
    ''' Holds one ExpenseReceipt, serialized as a single Value element after the members that
    ''' Response declares. It stays Nothing until assigned or deserialized.
    ''' </summary>
    Private valueField As ExpenseReceipt
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property Value() As ExpenseReceipt
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
            ' Notification goes through the RaisePropertyChanged inherited from Response, under
            ' the name Value.
            Me.RaisePropertyChanged("Value")
        End Set
    End Property
End Class
End Namespace
