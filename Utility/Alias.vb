' Maps an XML Alias element to a name with creation and deletion timestamps for XmlSerializer.
Imports System.Xml.Serialization
<XmlRoot(ElementName:="Alias")> _
Public Class [Alias]
    <XmlElement(ElementName:="Name")> _
    Public Property Name As String
    <XmlElement(ElementName:="CreationTime")> _
    Public Property CreationTime As Date
    <XmlElement(ElementName:="DeletionTime")> _
    Public Property DeletionTime As Date
End Class
