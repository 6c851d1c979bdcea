' Completes the GarteviaAdisyon service reference: the contract, message and data types that its client
' and data classes use, in the form the service-reference generator writes them.
Option Strict Off
Option Explicit On

Namespace GarteviaAdisyon

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CompanyBaseEntity
        Inherits EntityUpdatedHistory
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CustomerServiceStatus
        Inherits EntityUpdatedHistory
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class CustomerWithoutServiceInformation
        Inherits EntityUpdatedHistory
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class GuestCheckStatus
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class ProductType
    End Class

    <System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class QuantityUnitType
    End Class

End Namespace
