' A plain data holder that groups a terminal interface handle with its XML data, bank lists,
' transaction inputs kept as strings and result texts; nothing here reads or validates them.
Imports ImpProSimDLLNet

Public Class InterfaceData
    ''' <summary>
    ''' The constructor creates the three lists and the XML data structure, so callers can add to
    ''' them at once; the string fields start as Nothing.
    ''' </summary>
    Public Sub New()
        BankList = New ArrayList()
        ForceBankList = New ArrayList()
        stXmlData = New ST_INTERFACE_XML_DATA()
        TUIDList = New ArrayList()
    End Sub
    Public hInt As UInteger

    Public ID As String
    Public stXmlData As ST_INTERFACE_XML_DATA
    Public BankList As ArrayList
    ''' <summary>
    ''' Indexes are plain integers starting at 0; nothing here keeps them within the list bounds.
    ''' </summary>
    Public BankListIndex As Integer
    Public ForceBankList As ArrayList
    Public ForcedBankListIndex As Integer

    Public TransType As String
    Public TransTypeOther As String
    Public SubTransType As String
    Public SubTransTypeOther As String
    Public CurrencyStr As String
    Public CurrencyStrOther As String
    Public SupportedCardType As String
    Public Amount As String
    Public InstallmentCount As String
    Public Slip As String

    Public Options As UInteger
    Public DefaultBank As String

    Public ErrorCode As String
    Public TransactionResult As String
    Public PosStepInfo As String

    Public ButonEnabled As Boolean
    Public CancelButonEnabled As Boolean
    Public FontType As Byte

    Public TUIDList As ArrayList
    Public StoreID As String
    Public CustomerID As String
End Class
