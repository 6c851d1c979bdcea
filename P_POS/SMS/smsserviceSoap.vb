' Declares the client-side WCF contract for a remote SMS service. Some operations take request and
' response objects, while others take the user name, password and message identifiers as bare
' parameters. The credentials go with every call, because the contract has no separate sign-in
' operation and keeps no state. As in the other contracts, each operation has a blocking form and
' a Task form that share the same Action.
Option Strict On
Option Explicit On

Imports System
Imports System.ServiceModel
Imports System.Threading.Tasks

Namespace SMS
    
    ''' <summary>
    ''' The Namespace value is also the prefix of every Action string below, so any change must be
    ''' made in all of them together. ConfigurationName names the endpoint entry in configuration
    ''' that supplies address and binding.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(Namespace:="http://83.66.137.24/PgApiWs", ConfigurationName:="SMS.smsserviceSoap")>  _
    Public Interface smsserviceSoap
        
        ''' <summary>
        ''' ReplyAction "*" means the client does not check the action header of the reply. Only the
        ''' body has to deserialize into SmsInsert_1_NResponse.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://83.66.137.24/PgApiWs/SmsInsert_1_N", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SmsInsert_1_N(ByVal request As SmsInsert_1_NRequest) As SmsInsert_1_NResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://83.66.137.24/PgApiWs/SmsInsert_1_N", ReplyAction:="*")>  _
        Function SmsInsert_1_NAsync(ByVal request As SmsInsert_1_NRequest) As System.Threading.Tasks.Task(Of SmsInsert_1_NResponse)
        
        ''' <summary>
        ''' SmsInsert_N_N takes its own request type, and the service selects between the two insert
        ''' operations by Action alone.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://83.66.137.24/PgApiWs/SmsInsert_N_N", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SmsInsert_N_N(ByVal request As SmsInsert_N_NRequest) As SmsInsert_N_NResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://83.66.137.24/PgApiWs/SmsInsert_N_N", ReplyAction:="*")>  _
        Function SmsInsert_N_NAsync(ByVal request As SmsInsert_N_NRequest) As System.Threading.Tasks.Task(Of SmsInsert_N_NResponse)
        
        ''' <summary>
        ''' With bare parameters, XmlSerializer wraps Username, Password and MessageIDs in a request
        ''' element named after the operation. The returned string array is not tied by the contract
        ''' to the length or order of MessageIDs.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://83.66.137.24/PgApiWs/SmsStatus", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SmsStatus(ByVal Username As String, ByVal Password As String, ByVal MessageIDs() As String) As String()
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://83.66.137.24/PgApiWs/SmsStatus", ReplyAction:="*")>  _
        Function SmsStatusAsync(ByVal Username As String, ByVal Password As String, ByVal MessageIDs() As String) As System.Threading.Tasks.Task(Of String())
        
        ''' <summary>
        ''' CreditBalance returns a plain Integer. The reply must contain a value that XmlSerializer
        ''' can read as an integer, or the call fails with an exception.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://83.66.137.24/PgApiWs/CreditBalance", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function CreditBalance(ByVal Username As String, ByVal Password As String) As Integer
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://83.66.137.24/PgApiWs/CreditBalance", ReplyAction:="*")>  _
        Function CreditBalanceAsync(ByVal Username As String, ByVal Password As String) As System.Threading.Tasks.Task(Of Integer)
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://83.66.137.24/PgApiWs/IdCheck", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function IdCheck(ByVal Username As String, ByVal Password As String) As String
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://83.66.137.24/PgApiWs/IdCheck", ReplyAction:="*")>  _
        Function IdCheckAsync(ByVal Username As String, ByVal Password As String) As System.Threading.Tasks.Task(Of String)
        
        ''' <summary>
        ''' IdCheck2 and SmsStatus2 have the same signatures as IdCheck and SmsStatus but their own
        ''' Actions. The contract alone does not show how their results differ.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://83.66.137.24/PgApiWs/IdCheck2", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function IdCheck2(ByVal Username As String, ByVal Password As String) As String
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://83.66.137.24/PgApiWs/IdCheck2", ReplyAction:="*")>  _
        Function IdCheck2Async(ByVal Username As String, ByVal Password As String) As System.Threading.Tasks.Task(Of String)
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://83.66.137.24/PgApiWs/SmsStatus2", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function SmsStatus2(ByVal Username As String, ByVal Password As String, ByVal MessageIDs() As String) As String()
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://83.66.137.24/PgApiWs/SmsStatus2", ReplyAction:="*")>  _
        Function SmsStatus2Async(ByVal Username As String, ByVal Password As String, ByVal MessageIDs() As String) As System.Threading.Tasks.Task(Of String())
        
    End Interface
    
End Namespace
