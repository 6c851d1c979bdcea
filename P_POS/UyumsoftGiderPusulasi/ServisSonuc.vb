Imports System.Runtime.Serialization
Imports System.Xml.Serialization

Namespace UyumsoftGiderPusulasi
'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
 System.Xml.Serialization.XmlIncludeAttribute(GetType(BilgiSorguSonuc)),  _
 System.Xml.Serialization.XmlIncludeAttribute(GetType(MerkezBilgiSorguSonuc)),  _
 System.Xml.Serialization.XmlIncludeAttribute(GetType(TurmobResponse))>  _
Public Class ServisSonuc
    Inherits Object
    Implements System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Backing store for ExtensionData. This class does not implement IExtensibleDataObject, so
    ''' nothing here fills or reads it except the ExtensionData property itself.
    ''' </summary>
    Private extensionDataField As ExtensionDataObject
    
    ''' <summary>
    ''' The result code is a Short. A value the service sends outside -32768 to 32767 cannot be
    ''' deserialized into it. An unset code reads as 0.
    ''' </summary>
    Private sonucKodField As Short
    
    ''' <summary>
    ''' Free-text description paired with SonucKod. It stays Nothing until it is assigned or
    ''' deserialized, and any string, including an empty one, is accepted without checks.
    ''' </summary>
    Private sonucAciklamaField As String
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property ExtensionData() As ExtensionDataObject
        Get
            Return Me.extensionDataField
        End Get
        Set
            Me.extensionDataField = value
            ' Every setter in this hierarchy stores the value before it notifies, so a handler
            ' that reads the property back sees the new value. There is no equality check, so
            ' assigning an unchanged value still raises the event.
            Me.RaisePropertyChanged("ExtensionData")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property SonucKod() As Short
        Get
            Return Me.sonucKodField
        End Get
        Set
            Me.sonucKodField = value
            ' The string passed must match the property name exactly, or data-bound listeners will
            ' refresh the wrong member or none at all.
            Me.RaisePropertyChanged("SonucKod")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
    Public Property SonucAciklama() As String
        Get
            Return Me.sonucAciklamaField
        End Get
        Set
            Me.sonucAciklamaField = value
            Me.RaisePropertyChanged("SonucAciklama")
        End Set
    End Property
    
    ''' <summary>
    ''' This single event serves the whole ServisSonuc chain. BilgiSorguSonuc, MerkezBilgiSorguSonuc
    ''' and TurmobResponse declare none of their own and reach this one through
    ''' RaisePropertyChanged.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' The method is Protected because Visual Basic lets only the declaring class use RaiseEvent.
    ''' The derived result classes raise the shared event through this method.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' RaiseEvent does nothing when no handler is attached, so setters can call this without
        ' any check. The sender is always the instance whose property changed.
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
 System.Xml.Serialization.XmlIncludeAttribute(GetType(MerkezBilgiSorguSonuc)),  _
 System.Xml.Serialization.XmlIncludeAttribute(GetType(TurmobResponse))>  _
Public Class BilgiSorguSonuc
    Inherits ServisSonuc
    
    ''' <summary>
    ''' BilgiSorguSonuc repeats the XmlInclude entries for its own descendants. A serializer created
    ''' for this type, and not only for ServisSonuc, therefore still recognises
    ''' MerkezBilgiSorguSonuc and TurmobResponse instances. The reference number is a 64-bit Long
    ''' and reads as 0 until set.
    ''' </summary>
    Private sonucReferansNOField As Long
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property SonucReferansNO() As Long
        Get
            Return Me.sonucReferansNOField
        End Get
        Set
            Me.sonucReferansNOField = value
            ' The event raised here is the one declared in ServisSonuc, reached through the
            ' inherited protected raiser.
            Me.RaisePropertyChanged("SonucReferansNO")
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/"),  _
 System.Xml.Serialization.XmlIncludeAttribute(GetType(TurmobResponse))>  _
Public Class MerkezBilgiSorguSonuc
    Inherits BilgiSorguSonuc
    
    ''' <summary>
    ''' Order restarts at 0 in each class because XmlSerializer orders a class's own members
    ''' separately and writes base-class members first. A TurmobResponse is written in this
    ''' sequence: ExtensionData, SonucKod, SonucAciklama, SonucReferansNO, then Adi through
    ''' SorguKimlikNO, then FromDb and LastQueryDate.
    ''' </summary>
    Private adiField As String
    
    Private soyadiField As String
    
    Private babaAdiField As String
    
    Private vergiDairesiAdiField As String
    
    Private vergiDairesiKoduField As String
    
    Private vKNField As String
    
    Private unvanField As String
    
    ''' <summary>
    ''' IsAdresi and IkametgahAdresi share the Adres type but have separate backing fields, so
    ''' assigning one never changes the other.
    ''' </summary>
    Private isAdresiField As Adres
    
    Private ikametgahAdresiField As Adres
    
    ''' <summary>
    ''' This array is serialized through XmlArrayAttribute, so its items sit inside one wrapper
    ''' element. DetailedServiceInfo in WhoAmIInfo instead writes its items as directly repeated
    ''' elements.
    ''' </summary>
    Private meslekListesiField() As Meslek
    
    Private faalTerkBilgisiField As GIBFaalKodlari
    
    Private sirketTuruField As GIBSirketTurleri
    
    Private sorguKimlikNOTipiField As KimlikNOTipi
    
    ''' <summary>
    ''' SorguKimlikNOTipi and SorguKimlikNO are stored independently of VKN, and nothing in this
    ''' class checks that they agree.
    ''' </summary>
    Private sorguKimlikNOField As String
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property Adi() As String
        Get
            Return Me.adiField
        End Get
        Set
            Me.adiField = value
            Me.RaisePropertyChanged("Adi")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property Soyadi() As String
        Get
            Return Me.soyadiField
        End Get
        Set
            Me.soyadiField = value
            Me.RaisePropertyChanged("Soyadi")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
    Public Property BabaAdi() As String
        Get
            Return Me.babaAdiField
        End Get
        Set
            Me.babaAdiField = value
            Me.RaisePropertyChanged("BabaAdi")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
    Public Property VergiDairesiAdi() As String
        Get
            Return Me.vergiDairesiAdiField
        End Get
        Set
            Me.vergiDairesiAdiField = value
            Me.RaisePropertyChanged("VergiDairesiAdi")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
    Public Property VergiDairesiKodu() As String
        Get
            Return Me.vergiDairesiKoduField
        End Get
        Set
            Me.vergiDairesiKoduField = value
            Me.RaisePropertyChanged("VergiDairesiKodu")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
    Public Property VKN() As String
        Get
            Return Me.vKNField
        End Get
        Set
            ' VKN is kept as a String, so leading zeros and any non-digit characters pass through
            ' unchanged and are never validated.
            Me.vKNField = value
            Me.RaisePropertyChanged("VKN")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
    Public Property Unvan() As String
        Get
            Return Me.unvanField
        End Get
        Set
            Me.unvanField = value
            Me.RaisePropertyChanged("Unvan")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
    Public Property IsAdresi() As Adres
        Get
            Return Me.isAdresiField
        End Get
        Set
            Me.isAdresiField = value
            Me.RaisePropertyChanged("IsAdresi")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
    Public Property IkametgahAdresi() As Adres
        Get
            Return Me.ikametgahAdresiField
        End Get
        Set
            Me.ikametgahAdresiField = value
            Me.RaisePropertyChanged("IkametgahAdresi")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlArrayAttribute(Order:=9)>  _
    Public Property MeslekListesi() As Meslek()
        Get
            Return Me.meslekListesiField
        End Get
        Set
            ' The setter stores the array reference it is given. Later changes to elements of that
            ' array raise no PropertyChanged; only reassigning MeslekListesi does.
            Me.meslekListesiField = value
            Me.RaisePropertyChanged("MeslekListesi")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
    Public Property FaalTerkBilgisi() As GIBFaalKodlari
        Get
            Return Me.faalTerkBilgisiField
        End Get
        Set
            Me.faalTerkBilgisiField = value
            Me.RaisePropertyChanged("FaalTerkBilgisi")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=11)>  _
    Public Property SirketTuru() As GIBSirketTurleri
        Get
            Return Me.sirketTuruField
        End Get
        Set
            Me.sirketTuruField = value
            Me.RaisePropertyChanged("SirketTuru")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=12)>  _
    Public Property SorguKimlikNOTipi() As KimlikNOTipi
        Get
            Return Me.sorguKimlikNOTipiField
        End Get
        Set
            Me.sorguKimlikNOTipiField = value
            Me.RaisePropertyChanged("SorguKimlikNOTipi")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=13)>  _
    Public Property SorguKimlikNO() As String
        Get
            Return Me.sorguKimlikNOField
        End Get
        Set
            Me.sorguKimlikNOField = value
            Me.RaisePropertyChanged("SorguKimlikNO")
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.3062.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
Public Class TurmobResponse
    Inherits MerkezBilgiSorguSonuc
    
    ''' <summary>
    ''' Integer backing field for FromDb. The class gives it no meaning beyond storing and
    ''' notifying, and it reads as 0 until set.
    ''' </summary>
    Private fromDbField As Integer
    
    ''' <summary>
    ''' Date is a value type, so an unset LastQueryDate holds Date.MinValue rather than Nothing.
    ''' Callers cannot tell a value that was never sent from that minimum date.
    ''' </summary>
    Private lastQueryDateField As Date
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
    Public Property FromDb() As Integer
        Get
            Return Me.fromDbField
        End Get
        Set
            Me.fromDbField = value
            Me.RaisePropertyChanged("FromDb")
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property LastQueryDate() As Date
        Get
            Return Me.lastQueryDateField
        End Get
        Set
            Me.lastQueryDateField = value
            Me.RaisePropertyChanged("LastQueryDate")
        End Set
    End Property
End Class
End Namespace
