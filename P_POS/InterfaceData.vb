Imports ImpProSimDLLNet

''' <summary>
''' Holds data only, with no logic. The ArrayList fields are created with each instance, so they
''' start empty rather than Nothing. The string fields start as Nothing and the numeric fields as
''' zero until code sets them.
''' </summary>
Public Class InterfaceData
	Public hInt As UInt32
	Public ID As String

	'Imported from ECR
	Public stXmlData As New ST_INTERFACE_XML_DATA

	'Not Preferred to use, it is only kept for compatibility with TestEcrOne
	Public BankList As New ArrayList
	''' <summary>
	''' Starts at 0. Nothing in this class keeps it within the bounds of BankList, so code that
	''' indexes with it must check Count first.
	''' </summary>
	Public BankListIndex As Integer

	Public ForceBankList As New ArrayList
	''' <summary>
	''' Like BankListIndex, this starts at 0 and is not checked against ForceBankList here.
	''' </summary>
	Public ForcedBankListIndex As Integer

	'Formatted for External Display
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
	Public Options As UInt32
	Public DefaultBank As String

	'Result
	Public ErrorCode As String
	Public TransactionResult As String
	Public PosStepInfo As String


	Public ButonEnabled As Boolean
	Public CancelButonEnabled As Boolean
	Public FontType As Byte

	Public TUIDList As New ArrayList
	Public StoreID As String
	Public CustomerID As String
End Class
