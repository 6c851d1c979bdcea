' Holds one receipt record as public auto-properties whose names mirror the incoming field keys,
' so a name-matching deserializer can fill them with no extra mapping. Several coded values come
' in pairs, a text form plus an integer EnumValue form, stored side by side with nothing here
' keeping the two in agreement. Members with no fixed type are declared As Object and start as
' Nothing, so they accept whatever value arrives and stay Nothing when it is absent.
Imports Newtonsoft.Json
Imports System.Xml.Serialization
Public Class EProducersReceipt
    'Specialization class useful to deserialize JSON returned by eP-Consignement!!!!

    Property id As Integer
    Property producersReceiptUuid As String
    Property erpReferenceId() As Object = Nothing
    Property profileId As String
    Property profileIdEnumValue As Integer

    Property typeCode As String
    Property typeCodeEnumValue As Integer

    Property documentId As String
    Property createAt As Date
    Property issueDate As Date
    Property issueTime As Date
    ''' <summary>
    ''' Declared As Object, unlike createAt and issueDate, so no Date type is imposed on this value.
    ''' </summary>
    Property actualDeliveryDate As Object = Nothing
    Property reportUuid As Object = Nothing
    Property totalPaymentAmount As Object = Nothing

    Property supplierId As String
    Property supplierTitle As String
    Property customerId As String
    Property customerTitle As String

    Property lineCount As Integer
    Property storeType As String
    Property storeTypeEnumValue As Integer
    Property storeLocation As Object = Nothing
    Property status As String
    Property statusEnumValue As Integer
    Property statusDescription As String
    Property producersReceiptErpRawData As Integer
    Property customerBranchId As Integer
    Property xsltDocumentId As Integer
    Property documentSourceType As String
    Property documentSourceTypeEnumValue As Integer
    Property isDocumentSigned As Integer
    Property prefix As String

    Property documentCurrencyCode As String
    Property documentCurrencyCodeEnumValue As Integer
    Property documentCurrencyRate As Decimal

    Property taxTotal As Double
    Property lineExtensionAmount As Double
    Property taxIncAmount As Double
    Property taxExcAmount As Double
    Property allowanceTotalAmount As Object = Nothing
    Property payableAmount As Double

    Property eMailAddress As String
    Property documentSendType As String
    Property documentSendTypeEnumValue As Integer
    Property eMailStatus As String
    Property eMailStatusEnumValue As Integer


    ''' <summary>
    ''' Eight text, five numeric and two date-time extra slots, all untyped Object and Nothing by
    ''' default, so callers must check for Nothing and cast before use.
    ''' </summary>
    Property additionalTextField1 As Object = Nothing
    Property additionalTextField2 As Object = Nothing
    Property additionalTextField3 As Object = Nothing
    Property additionalTextField4 As Object = Nothing
    Property additionalTextField5 As Object = Nothing
    Property additionalTextField6 As Object = Nothing
    Property additionalTextField7 As Object = Nothing
    Property additionalTextField8 As Object = Nothing

    Property additionalNumericField1 As Object = Nothing
    Property additionalNumericField2 As Object = Nothing
    Property additionalNumericField3 As Object = Nothing
    Property additionalNumericField4 As Object = Nothing
    Property additionalNumericField5 As Object = Nothing

    Property additionalDateTimeField1 As Object = Nothing
    Property additionalDateTimeField2 As Object = Nothing

End Class
