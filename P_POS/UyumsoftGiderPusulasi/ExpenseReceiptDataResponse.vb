Imports System.Xml.Serialization

Namespace UyumsoftGiderPusulasi
'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class ExpenseReceiptDataResponse
    Inherits Response
    
    ''' <summary>
    ''' One ExpenseReceiptData payload, serialized as a single Value element placed after the
    ''' members Response declares, because base-class members come first.
    ''' </summary>
    Private valueField As ExpenseReceiptData
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property Value() As ExpenseReceiptData
        Get
            Return Me.valueField
        End Get
        Set
            ' Uses the RaisePropertyChanged inherited from Response. An unchanged value still
            ' triggers the event.
            Me.valueField = value
            Me.RaisePropertyChanged("Value")
        End Set
    End Property
End Class
End Namespace
