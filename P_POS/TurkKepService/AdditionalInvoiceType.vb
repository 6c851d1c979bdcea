' Defines a data-contract enum of seven additional invoice types that are exchanged with a remote
' service. No EnumMember attribute sets a Value, so the serializer writes the member name rather
' than the number. Renaming a member therefore changes the XML that is sent, while the numbers 0
' to 6 matter only inside the program.
Option Strict On
Option Explicit On


Namespace TurkKepService
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="AdditionalInvoiceType", [Namespace]:="http://tempuri.org/")>  _
    Public Enum AdditionalInvoiceType
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        SAGLIK_ECZ = 0
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        SAGLIK_HAS = 1
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        SAGLIK_OPT = 2
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        SAGLIK_MED = 3
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        ABONELIK = 4
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        MAL_HIZMET = 5
        
        <System.Runtime.Serialization.EnumMemberAttribute()>  _
        DIGER = 6
    End Enum
    
End Namespace
