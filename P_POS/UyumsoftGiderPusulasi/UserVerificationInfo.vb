Imports System.Xml.Serialization

Namespace UyumsoftGiderPusulasi
'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class UserVerificationInfo
    Inherits WhoAmIInfo
    
    ''' <summary>
    ''' Both flags default to False. They are written after WhoAmIInfo's five members, so in a
    ''' UserVerificationInfo they are the sixth and seventh child elements.
    ''' </summary>
    Private isPortalAdminField As Boolean
    
    Private isWebServiceAdminField As Boolean
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property IsPortalAdmin() As Boolean
        Get
            Return Me.isPortalAdminField
        End Get
        Set
            Me.isPortalAdminField = value
            ' This setter uses the RaisePropertyChanged inherited from WhoAmIInfo, so the
            ' notification goes through the base class's single event.
            Me.RaisePropertyChanged("IsPortalAdmin")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property IsWebServiceAdmin() As Boolean
        Get
            Return Me.isWebServiceAdminField
        End Get
        Set
            Me.isWebServiceAdminField = value
            Me.RaisePropertyChanged("IsWebServiceAdmin")
        End Set
    End Property
End Class
End Namespace
