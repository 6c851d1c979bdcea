Imports System.Xml.Serialization

Namespace UyumsoftGiderPusulasi
'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class ResponseOfHtmlViewResult
    Inherits Response
    
    ''' <summary>
    ''' Holds one HtmlViewResult, written as a single Value element after Response's own members.
    ''' </summary>
    Private valueField As HtmlViewResult
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property Value() As HtmlViewResult
        Get
            Return Me.valueField
        End Get
        Set
            ' Reassigning the view result raises Value through the helper inherited from Response.
            Me.valueField = value
            Me.RaisePropertyChanged("Value")
        End Set
    End Property
End Class
End Namespace
