' Wraps a report date and a list of Order records as one XML-serializable object in the service's
' namespace. ReportDate is written first and OrderList second, and each setter raises
' PropertyChanged with the property's name.
Option Strict Off
Option Explicit On

Namespace YS
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class WaitingApprovalOrderReport
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    Private reportDateField As Date
    
    ''' <summary>
    ''' The array is stored as given, so changing its elements afterwards raises no notification.
    ''' </summary>
    Private orderListField() As Order
    
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property ReportDate() As Date
        Get
            Return Me.reportDateField
        End Get
        Set
            Me.reportDateField = value
            Me.RaisePropertyChanged("ReportDate")
        End Set
    End Property
    
    ''' <summary>
    ''' XmlArray writes OrderList as one wrapper element containing an element per Order, placed
    ''' after ReportDate because of Order 1.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayAttribute(Order:=1)>  _
    Public Property OrderList() As Order()
        Get
            Return Me.orderListField
        End Get
        Set
            Me.orderListField = value
            Me.RaisePropertyChanged("OrderList")
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class
End Namespace
