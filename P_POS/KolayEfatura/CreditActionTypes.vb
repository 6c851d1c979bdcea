' Defines six named integer values, fixed explicitly from 0 to 5, for XML serialization in the
' invoice service namespace. XmlSerializer writes member names rather than numbers, so renaming a
' member changes the serialized text.
Imports System.Xml.Serialization

Namespace KolayEfatura
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://invoiceservice.entegrator.com/")>  _
    Public Enum CreditActionTypes As Integer
        
        BASLAMA = 0
        
        SATINALMA = 1
        
        DEVIR_GIRIS = 2
        
        HEDIYE = 3
        
        DEVIR_CIKIS = 4
        
        TRANSFER = 5
    End Enum
    
End Namespace
