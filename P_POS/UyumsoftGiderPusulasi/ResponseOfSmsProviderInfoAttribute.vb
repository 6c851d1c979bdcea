Imports System.Xml.Serialization

Namespace UyumsoftGiderPusulasi
'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class ResponseOfSmsProviderInfoAttribute
    Inherits Response
    
    ''' <summary>
    ''' The single SmsProviderInfoAttribute payload, written as one Value element following
    ''' Response's own members. It reads as Nothing when the reply carries none.
    ''' </summary>
    Private valueField As SmsProviderInfoAttribute
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property Value() As SmsProviderInfoAttribute
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
            ' Raises Value through Response's protected helper. Reassigning the same object still
            ' notifies.
            Me.RaisePropertyChanged("Value")
        End Set
    End Property
End Class
End Namespace
