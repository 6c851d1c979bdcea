Imports System.Xml.Serialization

Namespace UyumsoftGiderPusulasi
'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class ExpenseReceiptInfoResponse
    Inherits Response
    
    ''' <summary>
    ''' A single ExpenseReceiptInfo carried as the Value element. It stays Nothing when the response
    ''' holds no receipt info.
    ''' </summary>
    Private valueField As ExpenseReceiptInfo
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property Value() As ExpenseReceiptInfo
        Get
            Return Me.valueField
        End Get
        Set
            ' Notifies under the name Value through Response's protected raiser after the field is
            ' stored.
            Me.valueField = value
            Me.RaisePropertyChanged("Value")
        End Set
    End Property
End Class
End Namespace
