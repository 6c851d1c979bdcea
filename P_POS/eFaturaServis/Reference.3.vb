Option Strict On
Option Explicit On

Imports System.ServiceModel

Namespace eFaturaServis
    
    ''' <summary>
    ''' Reply record for one e-archive report, read and written by the DataContractSerializer under
    ''' the contract name given here. SerializableAttribute also lets binary formatters handle it.
    ''' Each setter stores the new value and raises PropertyChanged only when that value differs
    ''' from the stored one. In XML, members without an Order come first, sorted by name
    ''' (ServiceResult, then ServiceResultDescription). ErrorCode, StatusDescription and the rest
    ''' follow in ascending Order from 2 to 12.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="EArchiveReportResult", [Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute()>  _
    Public Class EArchiveReportResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Keeps incoming XML elements that match no member, so they are written back unchanged
        ''' when this record is sent again. NonSerialized keeps binary formatting away from it.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Required and without an Order, so it is always the first element written. The default
        ''' value of Result goes out when nothing was ever assigned.
        ''' </summary>
        Private ServiceResultField As Result
        
        ''' <summary>
        ''' OptionalField lets a binary stream that lacks this field still load, leaving the field
        ''' Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ServiceResultDescriptionField As String
        
        ''' <summary>
        ''' Starts at 0 and, being required, is always written, so a 0 in a message may be an
        ''' assigned code or simply an unset field.
        ''' </summary>
        Private ErrorCodeField As Integer
        
        ''' <summary>
        ''' Optional in binary streams and left out of XML while Nothing, unlike the required
        ''' integer StatusCode written after it.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private StatusDescriptionField As String
        
        Private StatusCodeField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReportNoField As String
        
        ''' <summary>
        ''' The four Date fields start at Date.MinValue. Being required, they are always written, so
        ''' an unset date cannot be told apart from a real one by its presence alone.
        ''' </summary>
        Private StartPeriodField As Date
        
        Private EndPeriodField As Date
        
        Private StartPartField As Date
        
        Private EndPartField As Date
        
        ''' <summary>
        ''' Integers here default to 0 and are written even when never set, because each is marked
        ''' required below.
        ''' </summary>
        Private PartNoField As Integer
        
        Private InvoiceCountField As Integer
        
        ''' <summary>
        ''' Report file bytes. While this is Nothing the element is dropped from XML entirely.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReportDataField() As Byte
        
        ''' <summary>
        ''' Browsable false hides this member from property grids. The setter raises no
        ''' PropertyChanged, so listeners never hear when extension data arrives.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property ServiceResult() As Result
            Get
                Return Me.ServiceResultField
            End Get
            Set
                ' Equals decides whether anything changed, so reassigning the stored value does
                ' nothing. The field is written before the event fires, so handlers read the new
                ' value.
                If (Not (Me.ServiceResultField.Equals(value) = true)) Then
                    Me.ServiceResultField = value
                    Me.RaisePropertyChanged("ServiceResult")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' EmitDefaultValue false drops the element only when the value is Nothing. An empty string
        ''' is still written, because only Nothing counts as the default for String.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property ServiceResultDescription() As String
            Get
                Return Me.ServiceResultDescriptionField
            End Get
            Set
                ' Compares references, not text. A separate String instance holding the same
                ' characters still raises PropertyChanged, while assigning the stored instance
                ' again raises nothing.
                If (Object.ReferenceEquals(Me.ServiceResultDescriptionField, value) <> true) Then
                    Me.ServiceResultDescriptionField = value
                    Me.RaisePropertyChanged("ServiceResultDescription")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' IsRequired true makes deserialization throw when an incoming message lacks the ErrorCode
        ''' element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public Property ErrorCode() As Integer
            Get
                Return Me.ErrorCodeField
            End Get
            Set
                ' Integer.Equals compares values: setting 7 twice raises the event once, and
                ' setting 0 on a new record raises nothing.
                If (Me.ErrorCodeField.Equals(value) <> true) Then
                    Me.ErrorCodeField = value
                    Me.RaisePropertyChanged("ErrorCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public Property StatusDescription() As String
            Get
                Return Me.StatusDescriptionField
            End Get
            Set
                If (Object.ReferenceEquals(Me.StatusDescriptionField, value) <> true) Then
                    Me.StatusDescriptionField = value
                    Me.RaisePropertyChanged("StatusDescription")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Required like ErrorCode, so a message without StatusCode fails to deserialize rather
        ''' than leaving it 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=4)>  _
        Public Property StatusCode() As Integer
            Get
                Return Me.StatusCodeField
            End Get
            Set
                ' Same value check as ErrorCode. Only a different integer updates the field and
                ' notifies listeners.
                If (Me.StatusCodeField.Equals(value) <> true) Then
                    Me.StatusCodeField = value
                    Me.RaisePropertyChanged("StatusCode")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Text field written at position 5. Nothing leaves it out of the XML, and the receiving
        ''' side then reads it as Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=5)>  _
        Public Property ReportNo() As String
            Get
                Return Me.ReportNoField
            End Get
            Set
                ' Reference comparison again, so rebuilding an identical report number string
                ' still counts as a change.
                If (Object.ReferenceEquals(Me.ReportNoField, value) <> true) Then
                    Me.ReportNoField = value
                    Me.RaisePropertyChanged("ReportNo")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' First of four required Date members written at positions 6 to 9. All four must be
        ''' present in every incoming message.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=6)>  _
        Public Property StartPeriod() As Date
            Get
                Return Me.StartPeriodField
            End Get
            Set
                ' Date.Equals compares ticks only and ignores Kind. A Utc value with the same
                ' ticks as the stored Local value raises no event and leaves the old Kind in
                ' place.
                If (Me.StartPeriodField.Equals(value) <> true) Then
                    Me.StartPeriodField = value
                    Me.RaisePropertyChanged("StartPeriod")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=7)>  _
        Public Property EndPeriod() As Date
            Get
                Return Me.EndPeriodField
            End Get
            Set
                If (Me.EndPeriodField.Equals(value) <> true) Then
                    Me.EndPeriodField = value
                    Me.RaisePropertyChanged("EndPeriod")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=8)>  _
        Public Property StartPart() As Date
            Get
                Return Me.StartPartField
            End Get
            Set
                ' Same tick-only comparison as StartPeriod, so only a different instant counts as
                ' a change.
                If (Me.StartPartField.Equals(value) <> true) Then
                    Me.StartPartField = value
                    Me.RaisePropertyChanged("StartPart")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=9)>  _
        Public Property EndPart() As Date
            Get
                Return Me.EndPartField
            End Get
            Set
                If (Me.EndPartField.Equals(value) <> true) Then
                    Me.EndPartField = value
                    Me.RaisePropertyChanged("EndPart")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Required integer at position 10. It is always emitted, even as 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=10)>  _
        Public Property PartNo() As Integer
            Get
                Return Me.PartNoField
            End Get
            Set
                If (Me.PartNoField.Equals(value) <> true) Then
                    Me.PartNoField = value
                    Me.RaisePropertyChanged("PartNo")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Last required member. The only member after it is the optional ReportData at position
        ''' 12.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=11)>  _
        Public Property InvoiceCount() As Integer
            Get
                Return Me.InvoiceCountField
            End Get
            Set
                If (Me.InvoiceCountField.Equals(value) <> true) Then
                    Me.InvoiceCountField = value
                    Me.RaisePropertyChanged("InvoiceCount")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' EmitDefaultValue false writes no ReportData element while the array is Nothing, but an
        ''' empty array is still written.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=12)>  _
        Public Property ReportData() As Byte()
            Get
                Return Me.ReportDataField
            End Get
            Set
                ' Only assigning a different array raises the event. Changing bytes inside the
                ' current array, e.g. ReportData(0) = 1, keeps the same reference and notifies
                ' nobody.
                If (Object.ReferenceEquals(Me.ReportDataField, value) <> true) Then
                    Me.ReportDataField = value
                    Me.RaisePropertyChanged("ReportData")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Declared through INotifyPropertyChanged so data binding that looks for that interface
        ''' finds this event.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected so derived classes can announce their own changes. RaiseEvent does nothing
        ''' when no handler is attached, so no null check is needed.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply for a batch of e-archive reports: the same ServiceResult, ServiceResultDescription and
    ''' ErrorCode members as the single report, then an array of EArchiveReportResult records. XML
    ''' order is those three, then Reports at position 3.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="EArchiveReportPackResult", [Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute()>  _
    Public Class EArchiveReportPackResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Same round-trip store for unknown XML elements as in the single report record, again
        ''' skipped by binary formatting.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        Private ServiceResultField As Result
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ServiceResultDescriptionField As String
        
        Private ErrorCodeField As Integer
        
        ''' <summary>
        ''' Each element is a full EArchiveReportResult with its own status fields and its own
        ''' PropertyChanged event. This record never subscribes to them.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReportsField() As EArchiveReportResult
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Required batch-level status, independent of the ServiceResult carried inside each
        ''' element of Reports.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property ServiceResult() As Result
            Get
                Return Me.ServiceResultField
            End Get
            Set
                ' Listeners are notified only when Equals reports a different value.
                If (Not (Me.ServiceResultField.Equals(value) = true)) Then
                    Me.ServiceResultField = value
                    Me.RaisePropertyChanged("ServiceResult")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property ServiceResultDescription() As String
            Get
                Return Me.ServiceResultDescriptionField
            End Get
            Set
                ' Reference comparison, so an equal-text but separate string still raises the
                ' event.
                If (Object.ReferenceEquals(Me.ServiceResultDescriptionField, value) <> true) Then
                    Me.ServiceResultDescriptionField = value
                    Me.RaisePropertyChanged("ServiceResultDescription")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public Property ErrorCode() As Integer
            Get
                Return Me.ErrorCodeField
            End Get
            Set
                ' Setting the code it already holds is ignored.
                If (Me.ErrorCodeField.Equals(value) <> true) Then
                    Me.ErrorCodeField = value
                    Me.RaisePropertyChanged("ErrorCode")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' EmitDefaultValue false omits Reports while it is Nothing, whereas an empty array is
        ''' written as an empty element. A receiver may therefore see either form when there are no
        ''' reports.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public Property Reports() As EArchiveReportResult()
            Get
                Return Me.ReportsField
            End Get
            Set
                ' Fires only when a different array is assigned. An edit inside one element
                ' reaches only that element's own listeners.
                If (Object.ReferenceEquals(Me.ReportsField, value) <> true) Then
                    Me.ReportsField = value
                    Me.RaisePropertyChanged("Reports")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Same notification helper as the single report record. The event carries only the
        ''' property name, and handlers read the new value from the record itself.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply carrying one company invoice template. After the status members come TemplateCode,
    ''' InvoiceType and TemplatePrefix as strings, then the template itself as bytes, written in
    ''' that order by Order 3 to 6.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="CorporateTemplateResult", [Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute()>  _
    Public Class CorporateTemplateResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        Private ServiceResultField As Result
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ServiceResultDescriptionField As String
        
        Private ErrorCodeField As Integer
        
        ''' <summary>
        ''' All four template fields are OptionalField, so binary streams without them still load,
        ''' with each field left Nothing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TemplateCodeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private InvoiceTypeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TemplatePrefixField As String
        
        ''' <summary>
        ''' Template content as raw bytes, stored by reference.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TemplateField() As Byte
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Required status, always present in a valid template reply even when the template members
        ''' are absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property ServiceResult() As Result
            Get
                Return Me.ServiceResultField
            End Get
            Set
                ' A change is recognised through Equals, and the field is written before listeners
                ' are told.
                If (Not (Me.ServiceResultField.Equals(value) = true)) Then
                    Me.ServiceResultField = value
                    Me.RaisePropertyChanged("ServiceResult")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property ServiceResultDescription() As String
            Get
                Return Me.ServiceResultDescriptionField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ServiceResultDescriptionField, value) <> true) Then
                    Me.ServiceResultDescriptionField = value
                    Me.RaisePropertyChanged("ServiceResultDescription")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Required at position 2. Its absence makes the whole reply fail to deserialize.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public Property ErrorCode() As Integer
            Get
                Return Me.ErrorCodeField
            End Get
            Set
                If (Me.ErrorCodeField.Equals(value) <> true) Then
                    Me.ErrorCodeField = value
                    Me.RaisePropertyChanged("ErrorCode")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Optional string at position 3. Nothing omits it from the XML.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public Property TemplateCode() As String
            Get
                Return Me.TemplateCodeField
            End Get
            Set
                ' Any newly built string instance counts as a change here, even with the same
                ' text.
                If (Object.ReferenceEquals(Me.TemplateCodeField, value) <> true) Then
                    Me.TemplateCodeField = value
                    Me.RaisePropertyChanged("TemplateCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public Property InvoiceType() As String
            Get
                Return Me.InvoiceTypeField
            End Get
            Set
                ' Reference check as for the other strings. Reassigning the held instance is
                ' silent.
                If (Object.ReferenceEquals(Me.InvoiceTypeField, value) <> true) Then
                    Me.InvoiceTypeField = value
                    Me.RaisePropertyChanged("InvoiceType")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=5)>  _
        Public Property TemplatePrefix() As String
            Get
                Return Me.TemplatePrefixField
            End Get
            Set
                ' Same reference rule. Only a different instance updates the field and raises the
                ' event.
                If (Object.ReferenceEquals(Me.TemplatePrefixField, value) <> true) Then
                    Me.TemplatePrefixField = value
                    Me.RaisePropertyChanged("TemplatePrefix")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Dropped from the XML while Nothing. An empty array is still emitted.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=6)>  _
        Public Property Template() As Byte()
            Get
                Return Me.TemplateField
            End Get
            Set
                ' Replacing the array notifies listeners. Editing its bytes in place does not.
                If (Object.ReferenceEquals(Me.TemplateField, value) <> true) Then
                    Me.TemplateField = value
                    Me.RaisePropertyChanged("Template")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Raises the event synchronously on the calling thread, with the record as sender.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply for the registered e-invoice customer lookup. It holds status members, an array of
    ''' EInvoiceCustomerResult records at position 3 and a CSV byte payload at position 4, and
    ''' either payload is left out of the XML while Nothing.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="EInvoiceCustomerListResult", [Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute()>  _
    Public Class EInvoiceCustomerListResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        Private ServiceResultField As Result
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ServiceResultDescriptionField As String
        
        Private ErrorCodeField As Integer
        
        ''' <summary>
        ''' Optional in binary streams. The record tracks only which array it holds, not the
        ''' elements inside it.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CustomerInfoListField() As EInvoiceCustomerResult
        
        ''' <summary>
        ''' CSV content as raw bytes. No text decoding happens in this record.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CSVFileField() As Byte
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Required first element, compared through Equals in the setter.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property ServiceResult() As Result
            Get
                Return Me.ServiceResultField
            End Get
            Set
                ' An unchanged value raises nothing.
                If (Not (Me.ServiceResultField.Equals(value) = true)) Then
                    Me.ServiceResultField = value
                    Me.RaisePropertyChanged("ServiceResult")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property ServiceResultDescription() As String
            Get
                Return Me.ServiceResultDescriptionField
            End Get
            Set
                ' Reference comparison, not text comparison.
                If (Object.ReferenceEquals(Me.ServiceResultDescriptionField, value) <> true) Then
                    Me.ServiceResultDescriptionField = value
                    Me.RaisePropertyChanged("ServiceResultDescription")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public Property ErrorCode() As Integer
            Get
                Return Me.ErrorCodeField
            End Get
            Set
                ' Value comparison: the same integer twice raises one event.
                If (Me.ErrorCodeField.Equals(value) <> true) Then
                    Me.ErrorCodeField = value
                    Me.RaisePropertyChanged("ErrorCode")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Omitted while Nothing. Position 3 places it before CSVFile.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public Property CustomerInfoList() As EInvoiceCustomerResult()
            Get
                Return Me.CustomerInfoListField
            End Get
            Set
                ' Only a new array reference updates the field and raises CustomerInfoList.
                If (Object.ReferenceEquals(Me.CustomerInfoListField, value) <> true) Then
                    Me.CustomerInfoListField = value
                    Me.RaisePropertyChanged("CustomerInfoList")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public Property CSVFile() As Byte()
            Get
                Return Me.CSVFileField
            End Get
            Set
                ' Replacing the byte array notifies listeners, while edits inside it do not.
                If (Object.ReferenceEquals(Me.CSVFileField, value) <> true) Then
                    Me.CSVFileField = value
                    Me.RaisePropertyChanged("CSVFile")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Handlers receive the exact property name passed by the setter, e.g. "CSVFile".
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply whose payload is a single compressed byte array. The status members come first, and
    ''' CompressedFile is last at position 3. This record neither compresses nor expands the bytes.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="EInvoiceCustomerFullListResult", [Namespace]:="http://tempuri.org/"),  _
     System.SerializableAttribute()>  _
    Public Class EInvoiceCustomerFullListResult
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        Private ServiceResultField As Result
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ServiceResultDescriptionField As String
        
        Private ErrorCodeField As Integer
        
        ''' <summary>
        ''' Raw bytes as received. OptionalField lets older binary streams load without it.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CompressedFileField() As Byte
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Required status, always serialized first.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property ServiceResult() As Result
            Get
                Return Me.ServiceResultField
            End Get
            Set
                ' Change detection by Equals, so a repeated value is ignored.
                If (Not (Me.ServiceResultField.Equals(value) = true)) Then
                    Me.ServiceResultField = value
                    Me.RaisePropertyChanged("ServiceResult")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property ServiceResultDescription() As String
            Get
                Return Me.ServiceResultDescriptionField
            End Get
            Set
                ' Any separate string instance counts as a change.
                If (Object.ReferenceEquals(Me.ServiceResultDescriptionField, value) <> true) Then
                    Me.ServiceResultDescriptionField = value
                    Me.RaisePropertyChanged("ServiceResultDescription")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public Property ErrorCode() As Integer
            Get
                Return Me.ErrorCodeField
            End Get
            Set
                ' Integer value comparison. Reassigning the same code raises nothing.
                If (Me.ErrorCodeField.Equals(value) <> true) Then
                    Me.ErrorCodeField = value
                    Me.RaisePropertyChanged("ErrorCode")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' EmitDefaultValue false drops this element while Nothing. An empty array still produces
        ''' an element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public Property CompressedFile() As Byte()
            Get
                Return Me.CompressedFileField
            End Get
            Set
                ' Only a different array reference raises CompressedFile.
                If (Object.ReferenceEquals(Me.CompressedFileField, value) <> true) Then
                    Me.CompressedFileField = value
                    Me.RaisePropertyChanged("CompressedFile")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Does nothing when no handler is attached.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
End Namespace
