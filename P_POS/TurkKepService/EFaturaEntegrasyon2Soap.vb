' Declares the client-side WCF service contract for a SOAP service. Each member binds one action
' string to a request message type and a response message type, and WCF builds a proxy channel
' from the interface at run time. Every action is declared twice: once returning the response
' directly and once returning a Task of it. Callers can therefore block on, or await, the same
' server operation. ConfigurationName ties the contract to endpoint settings, which supply the
' address, binding and timeouts. Option Strict and Option Explicit require declared, explicitly
' typed use of every request and response object.
Option Strict On
Option Explicit On

Imports System
Imports System.CodeDom.Compiler
Imports System.ServiceModel
Imports System.Threading.Tasks
Imports System.Xml.Serialization

Namespace TurkKepService
    
    ''' <summary>
    ''' An endpoint's contract setting in configuration must match the ConfigurationName string, not
    ''' the VB type name. That string lacks the P_POS root-namespace prefix that every member
    ''' signature carries, so the two spellings are not interchangeable. With no Namespace given on
    ''' ServiceContractAttribute, WCF uses its default contract namespace, the same base that every
    ''' Action string below is built on. GeneratedCodeAttribute marks the interface as produced by
    ''' the System.ServiceModel tooling.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="TurkKepService.EFaturaEntegrasyon2Soap")>  _
    Public Interface EFaturaEntegrasyon2Soap
        
        ''' <summary>
        ''' The Action value is sent as the SOAP action, and the server uses it to pick its handler,
        ''' so it must match the server's operation character for character. The VB method name only
        ''' has to pair with its Async twin below. ReplyAction "*" tells WCF not to check the
        ''' reply's action header. Whatever the server returns on this request-reply exchange is
        ''' therefore read as the response type.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/YeniGelenFaturaAlindiByUUID", ReplyAction:="*")>  _
        Function YeniGelenFaturaAlindiByUUID(ByVal request As P_POS.TurkKepService.YeniGelenFaturaAlindiByUUIDRequest) As P_POS.TurkKepService.YeniGelenFaturaAlindiByUUIDResponse
        
        ''' <summary>
        ''' Shares the action above. WCF treats a Task-returning member whose name is the sync name
        ''' plus Async as the same operation, so both reach one server method. Renaming only one of
        ''' the two breaks that pairing, and two unpaired members with one action are rejected when
        ''' the contract is loaded. Faults and communication errors are stored in the returned Task
        ''' and surface when it is awaited.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/YeniGelenFaturaAlindiByUUID", ReplyAction:="*")>  _
        Function YeniGelenFaturaAlindiByUUIDAsync(ByVal request As P_POS.TurkKepService.YeniGelenFaturaAlindiByUUIDRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.YeniGelenFaturaAlindiByUUIDResponse)
        
        ''' <summary>
        ''' A separate action from the ByUUID form above, with its own request and response types.
        ''' The server tells the two apart only by the action string and message body, so switching
        ''' between them means building the other request class, not just calling the other method.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/YeniGelenFaturaAlindiByFaturaNoVkn", ReplyAction:="*")>  _
        Function YeniGelenFaturaAlindiByFaturaNoVkn(ByVal request As P_POS.TurkKepService.YeniGelenFaturaAlindiByFaturaNoVknRequest) As P_POS.TurkKepService.YeniGelenFaturaAlindiByFaturaNoVknResponse
        
        ''' <summary>
        ''' No Async member here takes a CancellationToken. Once started, a call can only be bounded
        ''' by the binding's timeouts or by aborting the channel it runs on.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/YeniGelenFaturaAlindiByFaturaNoVkn", ReplyAction:="*")>  _
        Function YeniGelenFaturaAlindiByFaturaNoVknAsync(ByVal request As P_POS.TurkKepService.YeniGelenFaturaAlindiByFaturaNoVknRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.YeniGelenFaturaAlindiByFaturaNoVknResponse)
        
        ''' <summary>
        ''' This action and GelenFaturaArsivdenGeriAl just below are two independent operations.
        ''' Nothing in this contract imposes an order between them, or between any other members, so
        ''' each call stands alone at this level.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GelenFaturaArsiveGonder", ReplyAction:="*")>  _
        Function GelenFaturaArsiveGonder(ByVal request As P_POS.TurkKepService.GelenFaturaArsiveGonderRequest) As P_POS.TurkKepService.GelenFaturaArsiveGonderResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GelenFaturaArsiveGonder", ReplyAction:="*")>  _
        Function GelenFaturaArsiveGonderAsync(ByVal request As P_POS.TurkKepService.GelenFaturaArsiveGonderRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GelenFaturaArsiveGonderResponse)
        
        ''' <summary>
        ''' Has its own request type, separate from the one above even though the names mirror each
        ''' other. Each call carries only the data placed in its own request object.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GelenFaturaArsivdenGeriAl", ReplyAction:="*")>  _
        Function GelenFaturaArsivdenGeriAl(ByVal request As P_POS.TurkKepService.GelenFaturaArsivdenGeriAlRequest) As P_POS.TurkKepService.GelenFaturaArsivdenGeriAlResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GelenFaturaArsivdenGeriAl", ReplyAction:="*")>  _
        Function GelenFaturaArsivdenGeriAlAsync(ByVal request As P_POS.TurkKepService.GelenFaturaArsivdenGeriAlRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GelenFaturaArsivdenGeriAlResponse)
        
        ''' <summary>
        ''' A different action from GetCreditInvoiceTotal further down, even though the names
        ''' overlap. The two are separate server operations with separate message types. Moving code
        ''' from one to the other means changing both the request object built and the response
        ''' members read.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/EBaseGetCreditInvoiceTotal", ReplyAction:="*")>  _
        Function EBaseGetCreditInvoiceTotal(ByVal request As P_POS.TurkKepService.EBaseGetCreditInvoiceTotalRequest) As P_POS.TurkKepService.EBaseGetCreditInvoiceTotalResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/EBaseGetCreditInvoiceTotal", ReplyAction:="*")>  _
        Function EBaseGetCreditInvoiceTotalAsync(ByVal request As P_POS.TurkKepService.EBaseGetCreditInvoiceTotalRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.EBaseGetCreditInvoiceTotalResponse)
        
        ''' <summary>
        ''' One of several search actions on the Gelen side; GelenFaturaAra, GelenFaturaAra2 and
        ''' GelenFaturaAra3 appear near the end. Each takes its own request type, so the criteria
        ''' for a search are set on whichever request class matches the chosen action.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GelenFaturaAraByIssueDate", ReplyAction:="*")>  _
        Function GelenFaturaAraByIssueDate(ByVal request As P_POS.TurkKepService.GelenFaturaAraByIssueDateRequest) As P_POS.TurkKepService.GelenFaturaAraByIssueDateResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GelenFaturaAraByIssueDate", ReplyAction:="*")>  _
        Function GelenFaturaAraByIssueDateAsync(ByVal request As P_POS.TurkKepService.GelenFaturaAraByIssueDateRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GelenFaturaAraByIssueDateResponse)
        
        ''' <summary>
        ''' The method name and the action string must keep exactly these characters, including the
        ''' lowercase first letter. Action strings are compared as exact text on the wire, even
        ''' though VB identifiers ignore case.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/eAarsivRaporHazirla", ReplyAction:="*")>  _
        Function eAarsivRaporHazirla(ByVal request As P_POS.TurkKepService.eAarsivRaporHazirlaRequest) As P_POS.TurkKepService.eAarsivRaporHazirlaResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/eAarsivRaporHazirla", ReplyAction:="*")>  _
        Function eAarsivRaporHazirlaAsync(ByVal request As P_POS.TurkKepService.eAarsivRaporHazirlaRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.eAarsivRaporHazirlaResponse)
        
        ''' <summary>
        ''' Declared next to the report action above but with its own action and message types. At
        ''' the contract level the two share only the ReplyAction setting.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/OkcRaporHazirla", ReplyAction:="*")>  _
        Function OkcRaporHazirla(ByVal request As P_POS.TurkKepService.OkcRaporHazirlaRequest) As P_POS.TurkKepService.OkcRaporHazirlaResponse
        
        ''' <summary>
        ''' Like every Async member, it starts the exchange and returns at once. The Task completes
        ''' with the response, or with the fault or timeout exception, when the exchange ends.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/OkcRaporHazirla", ReplyAction:="*")>  _
        Function OkcRaporHazirlaAsync(ByVal request As P_POS.TurkKepService.OkcRaporHazirlaRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.OkcRaporHazirlaResponse)
        
        ''' <summary>
        ''' All call data travels in the request and response objects, and nothing in this interface
        ''' keeps state between calls. Any value a response returns that later requests need must be
        ''' stored by the caller and copied into those requests.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/OturumAc", ReplyAction:="*")>  _
        Function OturumAc(ByVal request As P_POS.TurkKepService.OturumAcRequest) As P_POS.TurkKepService.OturumAcResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/OturumAc", ReplyAction:="*")>  _
        Function OturumAcAsync(ByVal request As P_POS.TurkKepService.OturumAcRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.OturumAcResponse)
        
        ''' <summary>
        ''' The sync form blocks the calling thread until a reply arrives or the binding's send
        ''' timeout expires. A thread that must stay responsive should use the Async twin, which
        ''' yields the same response type.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/KayitliMukellefListele", ReplyAction:="*")>  _
        Function KayitliMukellefListele(ByVal request As P_POS.TurkKepService.KayitliMukellefListeleRequest) As P_POS.TurkKepService.KayitliMukellefListeleResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/KayitliMukellefListele", ReplyAction:="*")>  _
        Function KayitliMukellefListeleAsync(ByVal request As P_POS.TurkKepService.KayitliMukellefListeleRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.KayitliMukellefListeleResponse)
        
        ''' <summary>
        ''' Takes exactly one request object, like every member in the contract, with no loose
        ''' parameters. Adding data to a call means changing the request type rather than this
        ''' signature.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/EtiketGetir", ReplyAction:="*")>  _
        Function EtiketGetir(ByVal request As P_POS.TurkKepService.EtiketGetirRequest) As P_POS.TurkKepService.EtiketGetirResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/EtiketGetir", ReplyAction:="*")>  _
        Function EtiketGetirAsync(ByVal request As P_POS.TurkKepService.EtiketGetirRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.EtiketGetirResponse)
        
        ''' <summary>
        ''' Only SOAP faults become exceptions on the client; a reply that arrives normally is
        ''' returned as the response object whatever its contents. Callers have to inspect that
        ''' object for any status or error members it carries.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SendMail", ReplyAction:="*")>  _
        Function SendMail(ByVal request As P_POS.TurkKepService.SendMailRequest) As P_POS.TurkKepService.SendMailResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SendMail", ReplyAction:="*")>  _
        Function SendMailAsync(ByVal request As P_POS.TurkKepService.SendMailRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.SendMailResponse)
        
        ''' <summary>
        ''' Distinct from the EBase-prefixed action near the top. The names share a stem, but the
        ''' action string and both message types are different.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetCreditInvoiceTotal", ReplyAction:="*")>  _
        Function GetCreditInvoiceTotal(ByVal request As P_POS.TurkKepService.GetCreditInvoiceTotalRequest) As P_POS.TurkKepService.GetCreditInvoiceTotalResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetCreditInvoiceTotal", ReplyAction:="*")>  _
        Function GetCreditInvoiceTotalAsync(ByVal request As P_POS.TurkKepService.GetCreditInvoiceTotalRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GetCreditInvoiceTotalResponse)
        
        ''' <summary>
        ''' Anything returned arrives inside the single response message, so its size counts against
        ''' the binding's maximum received message size. A larger reply fails on the client with a
        ''' communication error, even if the server produced it successfully.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/FaturaExcel", ReplyAction:="*")>  _
        Function FaturaExcel(ByVal request As P_POS.TurkKepService.FaturaExcelRequest) As P_POS.TurkKepService.FaturaExcelResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/FaturaExcel", ReplyAction:="*")>  _
        Function FaturaExcelAsync(ByVal request As P_POS.TurkKepService.FaturaExcelRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.FaturaExcelResponse)
        
        ''' <summary>
        ''' First of three query actions with the KontorSorgula stem: EArsiv, EFatura and Bayi. Each
        ''' has separate request and response types, so code that reads one response cannot be
        ''' reused unchanged for another.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/EArsivKalanKontorSorgula", ReplyAction:="*")>  _
        Function EArsivKalanKontorSorgula(ByVal request As P_POS.TurkKepService.EArsivKalanKontorSorgulaRequest) As P_POS.TurkKepService.EArsivKalanKontorSorgulaResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/EArsivKalanKontorSorgula", ReplyAction:="*")>  _
        Function EArsivKalanKontorSorgulaAsync(ByVal request As P_POS.TurkKepService.EArsivKalanKontorSorgulaRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.EArsivKalanKontorSorgulaResponse)
        
        ''' <summary>
        ''' Second of the KontorSorgula group. It is its own action, separate from the EArsiv form
        ''' despite the shared stem.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/EFaturaKalanKontorSorgula", ReplyAction:="*")>  _
        Function EFaturaKalanKontorSorgula(ByVal request As P_POS.TurkKepService.EFaturaKalanKontorSorgulaRequest) As P_POS.TurkKepService.EFaturaKalanKontorSorgulaResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/EFaturaKalanKontorSorgula", ReplyAction:="*")>  _
        Function EFaturaKalanKontorSorgulaAsync(ByVal request As P_POS.TurkKepService.EFaturaKalanKontorSorgulaRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.EFaturaKalanKontorSorgulaResponse)
        
        ''' <summary>
        ''' Third of the KontorSorgula group, with request and response types that belong to it
        ''' alone.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/BayiKontorSorgula", ReplyAction:="*")>  _
        Function BayiKontorSorgula(ByVal request As P_POS.TurkKepService.BayiKontorSorgulaRequest) As P_POS.TurkKepService.BayiKontorSorgulaResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/BayiKontorSorgula", ReplyAction:="*")>  _
        Function BayiKontorSorgulaAsync(ByVal request As P_POS.TurkKepService.BayiKontorSorgulaRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.BayiKontorSorgulaResponse)
        
        ''' <summary>
        ''' Starts a family of send actions: FaturaGonder, FaturaGonder2, UBLFaturaGonder,
        ''' UBLFaturaGonder2 and, further down, UBLFaturaGonder3. Each suffix makes a different
        ''' action with its own request type, not an overload. A client timeout only means no reply
        ''' came back in time; the request may still have been processed, so resending can repeat
        ''' the operation.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/FaturaGonder", ReplyAction:="*")>  _
        Function FaturaGonder(ByVal request As P_POS.TurkKepService.FaturaGonderRequest) As P_POS.TurkKepService.FaturaGonderResponse
        
        ''' <summary>
        ''' If a call leaves the channel in the Faulted state, every later call on that channel
        ''' fails, sync or Async alike, until the caller aborts it and opens a new one.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/FaturaGonder", ReplyAction:="*")>  _
        Function FaturaGonderAsync(ByVal request As P_POS.TurkKepService.FaturaGonderRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.FaturaGonderResponse)
        
        ''' <summary>
        ''' The server distinguishes this action from FaturaGonder only by the action string and
        ''' body. The two cannot be swapped by changing the method call alone; the request must be
        ''' rebuilt in the other type.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/FaturaGonder2", ReplyAction:="*")>  _
        Function FaturaGonder2(ByVal request As P_POS.TurkKepService.FaturaGonder2Request) As P_POS.TurkKepService.FaturaGonder2Response
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/FaturaGonder2", ReplyAction:="*")>  _
        Function FaturaGonder2Async(ByVal request As P_POS.TurkKepService.FaturaGonder2Request) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.FaturaGonder2Response)
        
        ''' <summary>
        ''' Member of the send family above, with its own action. Its request type is not shared
        ''' with FaturaGonder or FaturaGonder2.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/UBLFaturaGonder", ReplyAction:="*")>  _
        Function UBLFaturaGonder(ByVal request As P_POS.TurkKepService.UBLFaturaGonderRequest) As P_POS.TurkKepService.UBLFaturaGonderResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/UBLFaturaGonder", ReplyAction:="*")>  _
        Function UBLFaturaGonderAsync(ByVal request As P_POS.TurkKepService.UBLFaturaGonderRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.UBLFaturaGonderResponse)
        
        ''' <summary>
        ''' The numbered form of the action above. The suffix is part of the action string, so the
        ''' server routes it to a separate operation.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/UBLFaturaGonder2", ReplyAction:="*")>  _
        Function UBLFaturaGonder2(ByVal request As P_POS.TurkKepService.UBLFaturaGonder2Request) As P_POS.TurkKepService.UBLFaturaGonder2Response
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/UBLFaturaGonder2", ReplyAction:="*")>  _
        Function UBLFaturaGonder2Async(ByVal request As P_POS.TurkKepService.UBLFaturaGonder2Request) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.UBLFaturaGonder2Response)
        
        ''' <summary>
        ''' This action and its ByUUID variant below are separate operations. The request type
        ''' chosen decides which fields the caller fills in to identify the target.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenFaturaBeyannameGuncelle", ReplyAction:="*")>  _
        Function GidenFaturaBeyannameGuncelle(ByVal request As P_POS.TurkKepService.GidenFaturaBeyannameGuncelleRequest) As P_POS.TurkKepService.GidenFaturaBeyannameGuncelleResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenFaturaBeyannameGuncelle", ReplyAction:="*")>  _
        Function GidenFaturaBeyannameGuncelleAsync(ByVal request As P_POS.TurkKepService.GidenFaturaBeyannameGuncelleRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GidenFaturaBeyannameGuncelleResponse)
        
        ''' <summary>
        ''' ByUUID variant of the action above, with its own request and response classes. It is not
        ''' interchangeable with the plain form.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenFaturaBeyannameGuncelleByUUID", ReplyAction:="*")>  _
        Function GidenFaturaBeyannameGuncelleByUUID(ByVal request As P_POS.TurkKepService.GidenFaturaBeyannameGuncelleByUUIDRequest) As P_POS.TurkKepService.GidenFaturaBeyannameGuncelleByUUIDResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenFaturaBeyannameGuncelleByUUID", ReplyAction:="*")>  _
        Function GidenFaturaBeyannameGuncelleByUUIDAsync(ByVal request As P_POS.TurkKepService.GidenFaturaBeyannameGuncelleByUUIDRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GidenFaturaBeyannameGuncelleByUUIDResponse)
        
        ''' <summary>
        ''' Query action with a numbered sibling just below. Each has its own response type, so the
        ''' members read after the call differ between them.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenFaturaDurumSorgula", ReplyAction:="*")>  _
        Function GidenFaturaDurumSorgula(ByVal request As P_POS.TurkKepService.GidenFaturaDurumSorgulaRequest) As P_POS.TurkKepService.GidenFaturaDurumSorgulaResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenFaturaDurumSorgula", ReplyAction:="*")>  _
        Function GidenFaturaDurumSorgulaAsync(ByVal request As P_POS.TurkKepService.GidenFaturaDurumSorgulaRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GidenFaturaDurumSorgulaResponse)
        
        ''' <summary>
        ''' Numbered variant of the query above. Switching to it changes both the request built and
        ''' the response parsed.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenFaturaDurumSorgula2", ReplyAction:="*")>  _
        Function GidenFaturaDurumSorgula2(ByVal request As P_POS.TurkKepService.GidenFaturaDurumSorgula2Request) As P_POS.TurkKepService.GidenFaturaDurumSorgula2Response
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenFaturaDurumSorgula2", ReplyAction:="*")>  _
        Function GidenFaturaDurumSorgula2Async(ByVal request As P_POS.TurkKepService.GidenFaturaDurumSorgula2Request) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GidenFaturaDurumSorgula2Response)
        
        ''' <summary>
        ''' First of a family of read actions with the GidenFaturaOku stem. ByUUID, NoContent and
        ''' ByUUIDNoContent follow, and ByInvoiceRef and ByErpRef appear further down. Each has its
        ''' own action and message types, so a caller picks the lookup by picking the request class.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenFaturaOku", ReplyAction:="*")>  _
        Function GidenFaturaOku(ByVal request As P_POS.TurkKepService.GidenFaturaOkuRequest) As P_POS.TurkKepService.GidenFaturaOkuResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenFaturaOku", ReplyAction:="*")>  _
        Function GidenFaturaOkuAsync(ByVal request As P_POS.TurkKepService.GidenFaturaOkuRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GidenFaturaOkuResponse)
        
        ''' <summary>
        ''' Shares words with GidenFaturaAraParentIhracat further down, but the two are separate
        ''' actions with separate request and response types.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenIhracatFaturaOkuByParent", ReplyAction:="*")>  _
        Function GidenIhracatFaturaOkuByParent(ByVal request As P_POS.TurkKepService.GidenIhracatFaturaOkuByParentRequest) As P_POS.TurkKepService.GidenIhracatFaturaOkuByParentResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenIhracatFaturaOkuByParent", ReplyAction:="*")>  _
        Function GidenIhracatFaturaOkuByParentAsync(ByVal request As P_POS.TurkKepService.GidenIhracatFaturaOkuByParentRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GidenIhracatFaturaOkuByParentResponse)
        
        ''' <summary>
        ''' ByUUID member of the GidenFaturaOku family, with its own request class.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenFaturaOkuByUUID", ReplyAction:="*")>  _
        Function GidenFaturaOkuByUUID(ByVal request As P_POS.TurkKepService.GidenFaturaOkuByUUIDRequest) As P_POS.TurkKepService.GidenFaturaOkuByUUIDResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenFaturaOkuByUUID", ReplyAction:="*")>  _
        Function GidenFaturaOkuByUUIDAsync(ByVal request As P_POS.TurkKepService.GidenFaturaOkuByUUIDRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GidenFaturaOkuByUUIDResponse)
        
        ''' <summary>
        ''' NoContent member of the GidenFaturaOku family. Its response type is distinct from
        ''' GidenFaturaOku's, so code written against one response does not carry over unchanged.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenFaturaOkuNoContent", ReplyAction:="*")>  _
        Function GidenFaturaOkuNoContent(ByVal request As P_POS.TurkKepService.GidenFaturaOkuNoContentRequest) As P_POS.TurkKepService.GidenFaturaOkuNoContentResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenFaturaOkuNoContent", ReplyAction:="*")>  _
        Function GidenFaturaOkuNoContentAsync(ByVal request As P_POS.TurkKepService.GidenFaturaOkuNoContentRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GidenFaturaOkuNoContentResponse)
        
        ''' <summary>
        ''' Combines the ByUUID and NoContent forms of the family into one further action, again
        ''' with message types of its own.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenFaturaOkuByUUIDNoContent", ReplyAction:="*")>  _
        Function GidenFaturaOkuByUUIDNoContent(ByVal request As P_POS.TurkKepService.GidenFaturaOkuByUUIDNoContentRequest) As P_POS.TurkKepService.GidenFaturaOkuByUUIDNoContentResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenFaturaOkuByUUIDNoContent", ReplyAction:="*")>  _
        Function GidenFaturaOkuByUUIDNoContentAsync(ByVal request As P_POS.TurkKepService.GidenFaturaOkuByUUIDNoContentRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GidenFaturaOkuByUUIDNoContentResponse)
        
        ''' <summary>
        ''' Outgoing-side counterpart of GelenFaturaUblGetirByUUID near the end. The two names
        ''' differ only in the Giden/Gelen prefix, and that prefix is part of the action string the
        ''' server routes on.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenFaturaUblGetirByUUID", ReplyAction:="*")>  _
        Function GidenFaturaUblGetirByUUID(ByVal request As P_POS.TurkKepService.GidenFaturaUblGetirByUUIDRequest) As P_POS.TurkKepService.GidenFaturaUblGetirByUUIDResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenFaturaUblGetirByUUID", ReplyAction:="*")>  _
        Function GidenFaturaUblGetirByUUIDAsync(ByVal request As P_POS.TurkKepService.GidenFaturaUblGetirByUUIDRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GidenFaturaUblGetirByUUIDResponse)
        
        ''' <summary>
        ''' Search action with a separate ParentIhracat form just below. Search fields are set on
        ''' this action's own request type.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenFaturaAra", ReplyAction:="*")>  _
        Function GidenFaturaAra(ByVal request As P_POS.TurkKepService.GidenFaturaAraRequest) As P_POS.TurkKepService.GidenFaturaAraResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenFaturaAra", ReplyAction:="*")>  _
        Function GidenFaturaAraAsync(ByVal request As P_POS.TurkKepService.GidenFaturaAraRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GidenFaturaAraResponse)
        
        ''' <summary>
        ''' Separate action from GidenFaturaAra, with its own request and response classes.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenFaturaAraParentIhracat", ReplyAction:="*")>  _
        Function GidenFaturaAraParentIhracat(ByVal request As P_POS.TurkKepService.GidenFaturaAraParentIhracatRequest) As P_POS.TurkKepService.GidenFaturaAraParentIhracatResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenFaturaAraParentIhracat", ReplyAction:="*")>  _
        Function GidenFaturaAraParentIhracatAsync(ByVal request As P_POS.TurkKepService.GidenFaturaAraParentIhracatRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GidenFaturaAraParentIhracatResponse)
        
        ''' <summary>
        ''' First of the Taslak actions for this stem. TaslakFaturaOnayla, TaslakFaturaIptalEt and
        ''' the ByUUID forms further down are all separate operations with separate message types.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/TaslakFaturaAra", ReplyAction:="*")>  _
        Function TaslakFaturaAra(ByVal request As P_POS.TurkKepService.TaslakFaturaAraRequest) As P_POS.TurkKepService.TaslakFaturaAraResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/TaslakFaturaAra", ReplyAction:="*")>  _
        Function TaslakFaturaAraAsync(ByVal request As P_POS.TurkKepService.TaslakFaturaAraRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.TaslakFaturaAraResponse)
        
        ''' <summary>
        ''' Has a ByUUID variant further down. Each form accepts only its own request type.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/TaslakFaturaOnayla", ReplyAction:="*")>  _
        Function TaslakFaturaOnayla(ByVal request As P_POS.TurkKepService.TaslakFaturaOnaylaRequest) As P_POS.TurkKepService.TaslakFaturaOnaylaResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/TaslakFaturaOnayla", ReplyAction:="*")>  _
        Function TaslakFaturaOnaylaAsync(ByVal request As P_POS.TurkKepService.TaslakFaturaOnaylaRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.TaslakFaturaOnaylaResponse)
        
        ''' <summary>
        ''' Any document content comes back inside the response message, so the binding's
        ''' message-size and buffer limits apply to it.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenFaturaPdfAl", ReplyAction:="*")>  _
        Function GidenFaturaPdfAl(ByVal request As P_POS.TurkKepService.GidenFaturaPdfAlRequest) As P_POS.TurkKepService.GidenFaturaPdfAlResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenFaturaPdfAl", ReplyAction:="*")>  _
        Function GidenFaturaPdfAlAsync(ByVal request As P_POS.TurkKepService.GidenFaturaPdfAlRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GidenFaturaPdfAlResponse)
        
        ''' <summary>
        ''' Sibling of the Pdf action above, but with its own action and response type.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenFaturaHtmlAl", ReplyAction:="*")>  _
        Function GidenFaturaHtmlAl(ByVal request As P_POS.TurkKepService.GidenFaturaHtmlAlRequest) As P_POS.TurkKepService.GidenFaturaHtmlAlResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenFaturaHtmlAl", ReplyAction:="*")>  _
        Function GidenFaturaHtmlAlAsync(ByVal request As P_POS.TurkKepService.GidenFaturaHtmlAlRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GidenFaturaHtmlAlResponse)
        
        ''' <summary>
        ''' Another retrieval action in the Giden group, with request and response classes of its
        ''' own.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenFaturaTumZarflar", ReplyAction:="*")>  _
        Function GidenFaturaTumZarflar(ByVal request As P_POS.TurkKepService.GidenFaturaTumZarflarRequest) As P_POS.TurkKepService.GidenFaturaTumZarflarResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenFaturaTumZarflar", ReplyAction:="*")>  _
        Function GidenFaturaTumZarflarAsync(ByVal request As P_POS.TurkKepService.GidenFaturaTumZarflarRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GidenFaturaTumZarflarResponse)
        
        ''' <summary>
        ''' Has a ByUUID variant just below. The two are routed separately by action string.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/EarsivImzaliPdfAl", ReplyAction:="*")>  _
        Function EarsivImzaliPdfAl(ByVal request As P_POS.TurkKepService.EarsivImzaliPdfAlRequest) As P_POS.TurkKepService.EarsivImzaliPdfAlResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/EarsivImzaliPdfAl", ReplyAction:="*")>  _
        Function EarsivImzaliPdfAlAsync(ByVal request As P_POS.TurkKepService.EarsivImzaliPdfAlRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.EarsivImzaliPdfAlResponse)
        
        ''' <summary>
        ''' ByUUID form of the action above, not interchangeable with it.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/EarsivImzaliPdfAlByUUID", ReplyAction:="*")>  _
        Function EarsivImzaliPdfAlByUUID(ByVal request As P_POS.TurkKepService.EarsivImzaliPdfAlByUUIDRequest) As P_POS.TurkKepService.EarsivImzaliPdfAlByUUIDResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/EarsivImzaliPdfAlByUUID", ReplyAction:="*")>  _
        Function EarsivImzaliPdfAlByUUIDAsync(ByVal request As P_POS.TurkKepService.EarsivImzaliPdfAlByUUIDRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.EarsivImzaliPdfAlByUUIDResponse)
        
        ''' <summary>
        ''' Begins a group of three cancellation-named actions: plain, ByUUID and ByUUIDIptalTarihi.
        ''' Each has its own request type, so the data a caller must supply differs between them.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/EarsivFaturaIptalEt", ReplyAction:="*")>  _
        Function EarsivFaturaIptalEt(ByVal request As P_POS.TurkKepService.EarsivFaturaIptalEtRequest) As P_POS.TurkKepService.EarsivFaturaIptalEtResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/EarsivFaturaIptalEt", ReplyAction:="*")>  _
        Function EarsivFaturaIptalEtAsync(ByVal request As P_POS.TurkKepService.EarsivFaturaIptalEtRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.EarsivFaturaIptalEtResponse)
        
        ''' <summary>
        ''' ByUUID member of the group above.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/EarsivFaturaIptalEtByUUID", ReplyAction:="*")>  _
        Function EarsivFaturaIptalEtByUUID(ByVal request As P_POS.TurkKepService.EarsivFaturaIptalEtByUUIDRequest) As P_POS.TurkKepService.EarsivFaturaIptalEtByUUIDResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/EarsivFaturaIptalEtByUUID", ReplyAction:="*")>  _
        Function EarsivFaturaIptalEtByUUIDAsync(ByVal request As P_POS.TurkKepService.EarsivFaturaIptalEtByUUIDRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.EarsivFaturaIptalEtByUUIDResponse)
        
        ''' <summary>
        ''' Third member of the group, and a separate action from the ByUUID form despite the shared
        ''' prefix. Its request type carries whatever that action needs beyond the ByUUID one.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/EarsivFaturaIptalEtByUUIDIptalTarihi", ReplyAction:="*")>  _
        Function EarsivFaturaIptalEtByUUIDIptalTarihi(ByVal request As P_POS.TurkKepService.EarsivFaturaIptalEtByUUIDIptalTarihiRequest) As P_POS.TurkKepService.EarsivFaturaIptalEtByUUIDIptalTarihiResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/EarsivFaturaIptalEtByUUIDIptalTarihi", ReplyAction:="*")>  _
        Function EarsivFaturaIptalEtByUUIDIptalTarihiAsync(ByVal request As P_POS.TurkKepService.EarsivFaturaIptalEtByUUIDIptalTarihiRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.EarsivFaturaIptalEtByUUIDIptalTarihiResponse)
        
        ''' <summary>
        ''' Plain form of the Taslak cancellation action. A ByUUID form with its own message types
        ''' appears further down.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/TaslakFaturaIptalEt", ReplyAction:="*")>  _
        Function TaslakFaturaIptalEt(ByVal request As P_POS.TurkKepService.TaslakFaturaIptalEtRequest) As P_POS.TurkKepService.TaslakFaturaIptalEtResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/TaslakFaturaIptalEt", ReplyAction:="*")>  _
        Function TaslakFaturaIptalEtAsync(ByVal request As P_POS.TurkKepService.TaslakFaturaIptalEtRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.TaslakFaturaIptalEtResponse)
        
        ''' <summary>
        ''' Paired in name with YeniGelenFaturaYanitlariAlindiByUUID just below. The contract does
        ''' not tie them together, so any link between their results is left to the caller.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/YeniGelenFaturaYanitlariListele", ReplyAction:="*")>  _
        Function YeniGelenFaturaYanitlariListele(ByVal request As P_POS.TurkKepService.YeniGelenFaturaYanitlariListeleRequest) As P_POS.TurkKepService.YeniGelenFaturaYanitlariListeleResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/YeniGelenFaturaYanitlariListele", ReplyAction:="*")>  _
        Function YeniGelenFaturaYanitlariListeleAsync(ByVal request As P_POS.TurkKepService.YeniGelenFaturaYanitlariListeleRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.YeniGelenFaturaYanitlariListeleResponse)
        
        ''' <summary>
        ''' Separate action from the listing above, with its own request type to fill in.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/YeniGelenFaturaYanitlariAlindiByUUID", ReplyAction:="*")>  _
        Function YeniGelenFaturaYanitlariAlindiByUUID(ByVal request As P_POS.TurkKepService.YeniGelenFaturaYanitlariAlindiByUUIDRequest) As P_POS.TurkKepService.YeniGelenFaturaYanitlariAlindiByUUIDResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/YeniGelenFaturaYanitlariAlindiByUUID", ReplyAction:="*")>  _
        Function YeniGelenFaturaYanitlariAlindiByUUIDAsync(ByVal request As P_POS.TurkKepService.YeniGelenFaturaYanitlariAlindiByUUIDRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.YeniGelenFaturaYanitlariAlindiByUUIDResponse)
        
        ''' <summary>
        ''' ByInvoiceRef member of the GidenFaturaOku family, with message types distinct from the
        ''' ByErpRef form below.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenFaturaOkuByInvoiceRef", ReplyAction:="*")>  _
        Function GidenFaturaOkuByInvoiceRef(ByVal request As P_POS.TurkKepService.GidenFaturaOkuByInvoiceRefRequest) As P_POS.TurkKepService.GidenFaturaOkuByInvoiceRefResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenFaturaOkuByInvoiceRef", ReplyAction:="*")>  _
        Function GidenFaturaOkuByInvoiceRefAsync(ByVal request As P_POS.TurkKepService.GidenFaturaOkuByInvoiceRefRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GidenFaturaOkuByInvoiceRefResponse)
        
        ''' <summary>
        ''' ByErpRef member of the same family, routed by its own action string.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenFaturaOkuByErpRef", ReplyAction:="*")>  _
        Function GidenFaturaOkuByErpRef(ByVal request As P_POS.TurkKepService.GidenFaturaOkuByErpRefRequest) As P_POS.TurkKepService.GidenFaturaOkuByErpRefResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenFaturaOkuByErpRef", ReplyAction:="*")>  _
        Function GidenFaturaOkuByErpRefAsync(ByVal request As P_POS.TurkKepService.GidenFaturaOkuByErpRefRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GidenFaturaOkuByErpRefResponse)
        
        ''' <summary>
        ''' Separate from GidenFaturaPdfAl. The request type is its own, so the fields needed to
        ''' identify the document come from this class, not from GidenFaturaPdfAlRequest.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenFaturaPdfAlByErpRefInvoiceRef", ReplyAction:="*")>  _
        Function GidenFaturaPdfAlByErpRefInvoiceRef(ByVal request As P_POS.TurkKepService.GidenFaturaPdfAlByErpRefInvoiceRefRequest) As P_POS.TurkKepService.GidenFaturaPdfAlByErpRefInvoiceRefResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenFaturaPdfAlByErpRefInvoiceRef", ReplyAction:="*")>  _
        Function GidenFaturaPdfAlByErpRefInvoiceRefAsync(ByVal request As P_POS.TurkKepService.GidenFaturaPdfAlByErpRefInvoiceRefRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GidenFaturaPdfAlByErpRefInvoiceRefResponse)
        
        ''' <summary>
        ''' Giden counterpart of GelenFaturaArsiveGonder near the top. The prefix changes the action
        ''' string, so the two cannot be swapped by changing the request alone.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenFaturaArsiveGonder", ReplyAction:="*")>  _
        Function GidenFaturaArsiveGonder(ByVal request As P_POS.TurkKepService.GidenFaturaArsiveGonderRequest) As P_POS.TurkKepService.GidenFaturaArsiveGonderResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenFaturaArsiveGonder", ReplyAction:="*")>  _
        Function GidenFaturaArsiveGonderAsync(ByVal request As P_POS.TurkKepService.GidenFaturaArsiveGonderRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GidenFaturaArsiveGonderResponse)
        
        ''' <summary>
        ''' Giden counterpart of GelenFaturaArsivdenGeriAl, with separate types.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenFaturaArsivdenGeriAl", ReplyAction:="*")>  _
        Function GidenFaturaArsivdenGeriAl(ByVal request As P_POS.TurkKepService.GidenFaturaArsivdenGeriAlRequest) As P_POS.TurkKepService.GidenFaturaArsivdenGeriAlResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenFaturaArsivdenGeriAl", ReplyAction:="*")>  _
        Function GidenFaturaArsivdenGeriAlAsync(ByVal request As P_POS.TurkKepService.GidenFaturaArsivdenGeriAlRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GidenFaturaArsivdenGeriAlResponse)
        
        ''' <summary>
        ''' ByUUID form of TaslakFaturaOnayla. It is a distinct action, so its request type differs
        ''' from the plain form's.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/TaslakFaturaOnaylaByUUID", ReplyAction:="*")>  _
        Function TaslakFaturaOnaylaByUUID(ByVal request As P_POS.TurkKepService.TaslakFaturaOnaylaByUUIDRequest) As P_POS.TurkKepService.TaslakFaturaOnaylaByUUIDResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/TaslakFaturaOnaylaByUUID", ReplyAction:="*")>  _
        Function TaslakFaturaOnaylaByUUIDAsync(ByVal request As P_POS.TurkKepService.TaslakFaturaOnaylaByUUIDRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.TaslakFaturaOnaylaByUUIDResponse)
        
        ''' <summary>
        ''' ByUUID form of TaslakFaturaIptalEt, routed separately from it.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/TaslakFaturaIptalEtByUUID", ReplyAction:="*")>  _
        Function TaslakFaturaIptalEtByUUID(ByVal request As P_POS.TurkKepService.TaslakFaturaIptalEtByUUIDRequest) As P_POS.TurkKepService.TaslakFaturaIptalEtByUUIDResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/TaslakFaturaIptalEtByUUID", ReplyAction:="*")>  _
        Function TaslakFaturaIptalEtByUUIDAsync(ByVal request As P_POS.TurkKepService.TaslakFaturaIptalEtByUUIDRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.TaslakFaturaIptalEtByUUIDResponse)
        
        ''' <summary>
        ''' Third numbered member of the UBLFaturaGonder family. As with the others, the same
        ''' caution on resending after a timeout applies.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/UBLFaturaGonder3", ReplyAction:="*")>  _
        Function UBLFaturaGonder3(ByVal request As P_POS.TurkKepService.UBLFaturaGonder3Request) As P_POS.TurkKepService.UBLFaturaGonder3Response
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/UBLFaturaGonder3", ReplyAction:="*")>  _
        Function UBLFaturaGonder3Async(ByVal request As P_POS.TurkKepService.UBLFaturaGonder3Request) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.UBLFaturaGonder3Response)
        
        ''' <summary>
        ''' A send-type action of its own, with a request class distinct from every FaturaGonder
        ''' form. A client-side timeout does not show whether the server acted on the request.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/HataliFaturaTekrarGonder", ReplyAction:="*")>  _
        Function HataliFaturaTekrarGonder(ByVal request As P_POS.TurkKepService.HataliFaturaTekrarGonderRequest) As P_POS.TurkKepService.HataliFaturaTekrarGonderResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/HataliFaturaTekrarGonder", ReplyAction:="*")>  _
        Function HataliFaturaTekrarGonderAsync(ByVal request As P_POS.TurkKepService.HataliFaturaTekrarGonderRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.HataliFaturaTekrarGonderResponse)
        
        ''' <summary>
        ''' Query action with request and response classes of its own.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/FaturaNumarasiSorgula", ReplyAction:="*")>  _
        Function FaturaNumarasiSorgula(ByVal request As P_POS.TurkKepService.FaturaNumarasiSorgulaRequest) As P_POS.TurkKepService.FaturaNumarasiSorgulaResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/FaturaNumarasiSorgula", ReplyAction:="*")>  _
        Function FaturaNumarasiSorgulaAsync(ByVal request As P_POS.TurkKepService.FaturaNumarasiSorgulaRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.FaturaNumarasiSorgulaResponse)
        
        ''' <summary>
        ''' Listing action; whatever the result holds is defined by its response type.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ManuelFaturalariListele", ReplyAction:="*")>  _
        Function ManuelFaturalariListele(ByVal request As P_POS.TurkKepService.ManuelFaturalariListeleRequest) As P_POS.TurkKepService.ManuelFaturalariListeleResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ManuelFaturalariListele", ReplyAction:="*")>  _
        Function ManuelFaturalariListeleAsync(ByVal request As P_POS.TurkKepService.ManuelFaturalariListeleRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.ManuelFaturalariListeleResponse)
        
        ''' <summary>
        ''' Begins the Irsaliye group: send, read, search, Pdf/Html, Taslak, archive and reply
        ''' actions, each split into Giden and Gelen forms where both exist. Every member still has
        ''' its own action and message pair, mirroring the Fatura actions but separate from them.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IrsaliyeFaturaGonder", ReplyAction:="*")>  _
        Function IrsaliyeFaturaGonder(ByVal request As P_POS.TurkKepService.IrsaliyeFaturaGonderRequest) As P_POS.TurkKepService.IrsaliyeFaturaGonderResponse
        
        ''' <summary>
        ''' Same Task rules as every Async member: no cancellation token, and errors are raised when
        ''' the Task is awaited.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IrsaliyeFaturaGonder", ReplyAction:="*")>  _
        Function IrsaliyeFaturaGonderAsync(ByVal request As P_POS.TurkKepService.IrsaliyeFaturaGonderRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.IrsaliyeFaturaGonderResponse)
        
        ''' <summary>
        ''' Giden read action of the Irsaliye group, with a separate Gelen form just below.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenIrsaliyeFaturaOku", ReplyAction:="*")>  _
        Function GidenIrsaliyeFaturaOku(ByVal request As P_POS.TurkKepService.GidenIrsaliyeFaturaOkuRequest) As P_POS.TurkKepService.GidenIrsaliyeFaturaOkuResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenIrsaliyeFaturaOku", ReplyAction:="*")>  _
        Function GidenIrsaliyeFaturaOkuAsync(ByVal request As P_POS.TurkKepService.GidenIrsaliyeFaturaOkuRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GidenIrsaliyeFaturaOkuResponse)
        
        ''' <summary>
        ''' Gelen read action, distinct from the Giden one above by its action string.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GelenIrsaliyeFaturaOku", ReplyAction:="*")>  _
        Function GelenIrsaliyeFaturaOku(ByVal request As P_POS.TurkKepService.GelenIrsaliyeFaturaOkuRequest) As P_POS.TurkKepService.GelenIrsaliyeFaturaOkuResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GelenIrsaliyeFaturaOku", ReplyAction:="*")>  _
        Function GelenIrsaliyeFaturaOkuAsync(ByVal request As P_POS.TurkKepService.GelenIrsaliyeFaturaOkuRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GelenIrsaliyeFaturaOkuResponse)
        
        ''' <summary>
        ''' UBL send form in the Irsaliye group, separate from IrsaliyeFaturaGonder above.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/UBLIrsaliyeFaturaGonder", ReplyAction:="*")>  _
        Function UBLIrsaliyeFaturaGonder(ByVal request As P_POS.TurkKepService.UBLIrsaliyeFaturaGonderRequest) As P_POS.TurkKepService.UBLIrsaliyeFaturaGonderResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/UBLIrsaliyeFaturaGonder", ReplyAction:="*")>  _
        Function UBLIrsaliyeFaturaGonderAsync(ByVal request As P_POS.TurkKepService.UBLIrsaliyeFaturaGonderRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.UBLIrsaliyeFaturaGonderResponse)
        
        ''' <summary>
        ''' Giden search action of the Irsaliye group, with its own request class for search fields.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenIrsaliyeFaturaAra", ReplyAction:="*")>  _
        Function GidenIrsaliyeFaturaAra(ByVal request As P_POS.TurkKepService.GidenIrsaliyeFaturaAraRequest) As P_POS.TurkKepService.GidenIrsaliyeFaturaAraResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenIrsaliyeFaturaAra", ReplyAction:="*")>  _
        Function GidenIrsaliyeFaturaAraAsync(ByVal request As P_POS.TurkKepService.GidenIrsaliyeFaturaAraRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GidenIrsaliyeFaturaAraResponse)
        
        ''' <summary>
        ''' Gelen search counterpart of the action above.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GelenIrsaliyeFaturaAra", ReplyAction:="*")>  _
        Function GelenIrsaliyeFaturaAra(ByVal request As P_POS.TurkKepService.GelenIrsaliyeFaturaAraRequest) As P_POS.TurkKepService.GelenIrsaliyeFaturaAraResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GelenIrsaliyeFaturaAra", ReplyAction:="*")>  _
        Function GelenIrsaliyeFaturaAraAsync(ByVal request As P_POS.TurkKepService.GelenIrsaliyeFaturaAraRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GelenIrsaliyeFaturaAraResponse)
        
        ''' <summary>
        ''' A single action whose name covers both Pdf and Html. Unlike the Fatura group, where they
        ''' are separate actions, one response type serves here.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenIrsaliyePdfHtmlAl", ReplyAction:="*")>  _
        Function GidenIrsaliyePdfHtmlAl(ByVal request As P_POS.TurkKepService.GidenIrsaliyePdfHtmlAlRequest) As P_POS.TurkKepService.GidenIrsaliyePdfHtmlAlResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenIrsaliyePdfHtmlAl", ReplyAction:="*")>  _
        Function GidenIrsaliyePdfHtmlAlAsync(ByVal request As P_POS.TurkKepService.GidenIrsaliyePdfHtmlAlRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GidenIrsaliyePdfHtmlAlResponse)
        
        ''' <summary>
        ''' Gelen counterpart of the combined Pdf/Html action above.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GelenIrsaliyePdfHtmlAl", ReplyAction:="*")>  _
        Function GelenIrsaliyePdfHtmlAl(ByVal request As P_POS.TurkKepService.GelenIrsaliyePdfHtmlAlRequest) As P_POS.TurkKepService.GelenIrsaliyePdfHtmlAlResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GelenIrsaliyePdfHtmlAl", ReplyAction:="*")>  _
        Function GelenIrsaliyePdfHtmlAlAsync(ByVal request As P_POS.TurkKepService.GelenIrsaliyePdfHtmlAlRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GelenIrsaliyePdfHtmlAlResponse)
        
        ''' <summary>
        ''' First Taslak action of the Irsaliye group. The approve and cancel forms follow as
        ''' separate operations.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/TaslakIrsaliyeAra", ReplyAction:="*")>  _
        Function TaslakIrsaliyeAra(ByVal request As P_POS.TurkKepService.TaslakIrsaliyeAraRequest) As P_POS.TurkKepService.TaslakIrsaliyeAraResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/TaslakIrsaliyeAra", ReplyAction:="*")>  _
        Function TaslakIrsaliyeAraAsync(ByVal request As P_POS.TurkKepService.TaslakIrsaliyeAraRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.TaslakIrsaliyeAraResponse)
        
        ''' <summary>
        ''' Approve form in the Irsaliye Taslak set, with its own message types.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/TaslakIrsaliyeOnayla", ReplyAction:="*")>  _
        Function TaslakIrsaliyeOnayla(ByVal request As P_POS.TurkKepService.TaslakIrsaliyeOnaylaRequest) As P_POS.TurkKepService.TaslakIrsaliyeOnaylaResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/TaslakIrsaliyeOnayla", ReplyAction:="*")>  _
        Function TaslakIrsaliyeOnaylaAsync(ByVal request As P_POS.TurkKepService.TaslakIrsaliyeOnaylaRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.TaslakIrsaliyeOnaylaResponse)
        
        ''' <summary>
        ''' Gelen archive-retrieval action of the Irsaliye group. Its archive-sending counterpart
        ''' comes next, and nothing here orders the two.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GelenIrsaliyeArsivdenGeriAl", ReplyAction:="*")>  _
        Function GelenIrsaliyeArsivdenGeriAl(ByVal request As P_POS.TurkKepService.GelenIrsaliyeArsivdenGeriAlRequest) As P_POS.TurkKepService.GelenIrsaliyeArsivdenGeriAlResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GelenIrsaliyeArsivdenGeriAl", ReplyAction:="*")>  _
        Function GelenIrsaliyeArsivdenGeriAlAsync(ByVal request As P_POS.TurkKepService.GelenIrsaliyeArsivdenGeriAlRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GelenIrsaliyeArsivdenGeriAlResponse)
        
        ''' <summary>
        ''' Gelen archive-sending action of the Irsaliye group.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GelenIrsaliyeArsiveGonder", ReplyAction:="*")>  _
        Function GelenIrsaliyeArsiveGonder(ByVal request As P_POS.TurkKepService.GelenIrsaliyeArsiveGonderRequest) As P_POS.TurkKepService.GelenIrsaliyeArsiveGonderResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GelenIrsaliyeArsiveGonder", ReplyAction:="*")>  _
        Function GelenIrsaliyeArsiveGonderAsync(ByVal request As P_POS.TurkKepService.GelenIrsaliyeArsiveGonderRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GelenIrsaliyeArsiveGonderResponse)
        
        ''' <summary>
        ''' A separate action from the combined GelenIrsaliyePdfHtmlAl above, with its own response
        ''' type.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GelenIrsaliyePdfAl", ReplyAction:="*")>  _
        Function GelenIrsaliyePdfAl(ByVal request As P_POS.TurkKepService.GelenIrsaliyePdfAlRequest) As P_POS.TurkKepService.GelenIrsaliyePdfAlResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GelenIrsaliyePdfAl", ReplyAction:="*")>  _
        Function GelenIrsaliyePdfAlAsync(ByVal request As P_POS.TurkKepService.GelenIrsaliyePdfAlRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GelenIrsaliyePdfAlResponse)
        
        ''' <summary>
        ''' Reply action for the Gelen side of the Irsaliye group. It is separate from
        ''' GelenFaturaYanitla near the end, so the request built for one does not serve the other.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GelenIrsaliyeYanitla", ReplyAction:="*")>  _
        Function GelenIrsaliyeYanitla(ByVal request As P_POS.TurkKepService.GelenIrsaliyeYanitlaRequest) As P_POS.TurkKepService.GelenIrsaliyeYanitlaResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GelenIrsaliyeYanitla", ReplyAction:="*")>  _
        Function GelenIrsaliyeYanitlaAsync(ByVal request As P_POS.TurkKepService.GelenIrsaliyeYanitlaRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GelenIrsaliyeYanitlaResponse)
        
        ''' <summary>
        ''' Giden archive-retrieval counterpart of the Gelen action above.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenIrsaliyeArsivdenGeriAl", ReplyAction:="*")>  _
        Function GidenIrsaliyeArsivdenGeriAl(ByVal request As P_POS.TurkKepService.GidenIrsaliyeArsivdenGeriAlRequest) As P_POS.TurkKepService.GidenIrsaliyeArsivdenGeriAlResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenIrsaliyeArsivdenGeriAl", ReplyAction:="*")>  _
        Function GidenIrsaliyeArsivdenGeriAlAsync(ByVal request As P_POS.TurkKepService.GidenIrsaliyeArsivdenGeriAlRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GidenIrsaliyeArsivdenGeriAlResponse)
        
        ''' <summary>
        ''' Giden archive-sending counterpart of the Gelen action above.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenIrsaliyeArsiveGonder", ReplyAction:="*")>  _
        Function GidenIrsaliyeArsiveGonder(ByVal request As P_POS.TurkKepService.GidenIrsaliyeArsiveGonderRequest) As P_POS.TurkKepService.GidenIrsaliyeArsiveGonderResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenIrsaliyeArsiveGonder", ReplyAction:="*")>  _
        Function GidenIrsaliyeArsiveGonderAsync(ByVal request As P_POS.TurkKepService.GidenIrsaliyeArsiveGonderRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GidenIrsaliyeArsiveGonderResponse)
        
        ''' <summary>
        ''' Separate from the combined GidenIrsaliyePdfHtmlAl action above.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenIrsaliyePdfAl", ReplyAction:="*")>  _
        Function GidenIrsaliyePdfAl(ByVal request As P_POS.TurkKepService.GidenIrsaliyePdfAlRequest) As P_POS.TurkKepService.GidenIrsaliyePdfAlResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GidenIrsaliyePdfAl", ReplyAction:="*")>  _
        Function GidenIrsaliyePdfAlAsync(ByVal request As P_POS.TurkKepService.GidenIrsaliyePdfAlRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GidenIrsaliyePdfAlResponse)
        
        ''' <summary>
        ''' Listing action for the Gelen side of the Irsaliye group. It is distinct from
        ''' OnayBekleyenGelenFaturaListele below despite the similar name.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/OnayBekleyenGelenIrsaliyeListele", ReplyAction:="*")>  _
        Function OnayBekleyenGelenIrsaliyeListele(ByVal request As P_POS.TurkKepService.OnayBekleyenGelenIrsaliyeListeleRequest) As P_POS.TurkKepService.OnayBekleyenGelenIrsaliyeListeleResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/OnayBekleyenGelenIrsaliyeListele", ReplyAction:="*")>  _
        Function OnayBekleyenGelenIrsaliyeListeleAsync(ByVal request As P_POS.TurkKepService.OnayBekleyenGelenIrsaliyeListeleRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.OnayBekleyenGelenIrsaliyeListeleResponse)
        
        ''' <summary>
        ''' Cancel form in the Irsaliye Taslak set, and the last Irsaliye member.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/TaslakIrsaliyeIptalEt", ReplyAction:="*")>  _
        Function TaslakIrsaliyeIptalEt(ByVal request As P_POS.TurkKepService.TaslakIrsaliyeIptalEtRequest) As P_POS.TurkKepService.TaslakIrsaliyeIptalEtResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/TaslakIrsaliyeIptalEt", ReplyAction:="*")>  _
        Function TaslakIrsaliyeIptalEtAsync(ByVal request As P_POS.TurkKepService.TaslakIrsaliyeIptalEtRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.TaslakIrsaliyeIptalEtResponse)
        
        ''' <summary>
        ''' Begins three OnayBekleyenGelenFatura listing actions: plain, VknTckn and ByTarih. Each
        ''' has its own request type, so the filter fields a caller sets depend on which form is
        ''' chosen.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/OnayBekleyenGelenFaturaListele", ReplyAction:="*")>  _
        Function OnayBekleyenGelenFaturaListele(ByVal request As P_POS.TurkKepService.OnayBekleyenGelenFaturaListeleRequest) As P_POS.TurkKepService.OnayBekleyenGelenFaturaListeleResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/OnayBekleyenGelenFaturaListele", ReplyAction:="*")>  _
        Function OnayBekleyenGelenFaturaListeleAsync(ByVal request As P_POS.TurkKepService.OnayBekleyenGelenFaturaListeleRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.OnayBekleyenGelenFaturaListeleResponse)
        
        ''' <summary>
        ''' VknTckn form of the listing above, with its own request and response types.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/OnayBekleyenGelenFaturaListeleVknTckn", ReplyAction:="*")>  _
        Function OnayBekleyenGelenFaturaListeleVknTckn(ByVal request As P_POS.TurkKepService.OnayBekleyenGelenFaturaListeleVknTcknRequest) As P_POS.TurkKepService.OnayBekleyenGelenFaturaListeleVknTcknResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/OnayBekleyenGelenFaturaListeleVknTckn", ReplyAction:="*")>  _
        Function OnayBekleyenGelenFaturaListeleVknTcknAsync(ByVal request As P_POS.TurkKepService.OnayBekleyenGelenFaturaListeleVknTcknRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.OnayBekleyenGelenFaturaListeleVknTcknResponse)
        
        ''' <summary>
        ''' The method name and action string start with a lowercase letter, unlike the two forms
        ''' above. Both must keep that exact text, since VB's case-insensitivity does not extend to
        ''' the action string sent on the wire.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/onayBekleyenGelenFaturaListeleByTarih", ReplyAction:="*")>  _
        Function onayBekleyenGelenFaturaListeleByTarih(ByVal request As P_POS.TurkKepService.onayBekleyenGelenFaturaListeleByTarihRequest) As P_POS.TurkKepService.onayBekleyenGelenFaturaListeleByTarihResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/onayBekleyenGelenFaturaListeleByTarih", ReplyAction:="*")>  _
        Function onayBekleyenGelenFaturaListeleByTarihAsync(ByVal request As P_POS.TurkKepService.onayBekleyenGelenFaturaListeleByTarihRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.onayBekleyenGelenFaturaListeleByTarihResponse)
        
        ''' <summary>
        ''' Gelen counterpart of GidenFaturaOku. It has a ByUUID form two members below, and each
        ''' takes its own request type.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GelenFaturaOku", ReplyAction:="*")>  _
        Function GelenFaturaOku(ByVal request As P_POS.TurkKepService.GelenFaturaOkuRequest) As P_POS.TurkKepService.GelenFaturaOkuResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GelenFaturaOku", ReplyAction:="*")>  _
        Function GelenFaturaOkuAsync(ByVal request As P_POS.TurkKepService.GelenFaturaOkuRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GelenFaturaOkuResponse)
        
        ''' <summary>
        ''' Gelen counterpart of GidenFaturaUblGetirByUUID, routed separately by its prefixed action
        ''' string.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GelenFaturaUblGetirByUUID", ReplyAction:="*")>  _
        Function GelenFaturaUblGetirByUUID(ByVal request As P_POS.TurkKepService.GelenFaturaUblGetirByUUIDRequest) As P_POS.TurkKepService.GelenFaturaUblGetirByUUIDResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GelenFaturaUblGetirByUUID", ReplyAction:="*")>  _
        Function GelenFaturaUblGetirByUUIDAsync(ByVal request As P_POS.TurkKepService.GelenFaturaUblGetirByUUIDRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GelenFaturaUblGetirByUUIDResponse)
        
        ''' <summary>
        ''' ByUUID form of GelenFaturaOku, with message types of its own.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GelenFaturaOkuByUUID", ReplyAction:="*")>  _
        Function GelenFaturaOkuByUUID(ByVal request As P_POS.TurkKepService.GelenFaturaOkuByUUIDRequest) As P_POS.TurkKepService.GelenFaturaOkuByUUIDResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GelenFaturaOkuByUUID", ReplyAction:="*")>  _
        Function GelenFaturaOkuByUUIDAsync(ByVal request As P_POS.TurkKepService.GelenFaturaOkuByUUIDRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GelenFaturaOkuByUUIDResponse)
        
        ''' <summary>
        ''' Gelen reply action, with a request type separate from the Irsaliye reply action's.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GelenFaturaYanitla", ReplyAction:="*")>  _
        Function GelenFaturaYanitla(ByVal request As P_POS.TurkKepService.GelenFaturaYanitlaRequest) As P_POS.TurkKepService.GelenFaturaYanitlaResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GelenFaturaYanitla", ReplyAction:="*")>  _
        Function GelenFaturaYanitlaAsync(ByVal request As P_POS.TurkKepService.GelenFaturaYanitlaRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GelenFaturaYanitlaResponse)
        
        ''' <summary>
        ''' First of three Gelen search actions: GelenFaturaAra, GelenFaturaAra2 and
        ''' GelenFaturaAra3. GelenFaturaAraByIssueDate near the top is a fourth. Each number is a
        ''' different action, and each request class defines its own search fields.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GelenFaturaAra", ReplyAction:="*")>  _
        Function GelenFaturaAra(ByVal request As P_POS.TurkKepService.GelenFaturaAraRequest) As P_POS.TurkKepService.GelenFaturaAraResponse
        
        ''' <summary>
        ''' Awaiting this Task in code with a synchronisation context, such as a UI thread, resumes
        ''' the rest of the method on that context once the reply arrives.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GelenFaturaAra", ReplyAction:="*")>  _
        Function GelenFaturaAraAsync(ByVal request As P_POS.TurkKepService.GelenFaturaAraRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GelenFaturaAraResponse)
        
        ''' <summary>
        ''' Second numbered Gelen search action, not an overload of GelenFaturaAra.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GelenFaturaAra2", ReplyAction:="*")>  _
        Function GelenFaturaAra2(ByVal request As P_POS.TurkKepService.GelenFaturaAra2Request) As P_POS.TurkKepService.GelenFaturaAra2Response
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GelenFaturaAra2", ReplyAction:="*")>  _
        Function GelenFaturaAra2Async(ByVal request As P_POS.TurkKepService.GelenFaturaAra2Request) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GelenFaturaAra2Response)
        
        ''' <summary>
        ''' Third numbered Gelen search action, with its own request and response classes.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GelenFaturaAra3", ReplyAction:="*")>  _
        Function GelenFaturaAra3(ByVal request As P_POS.TurkKepService.GelenFaturaAra3Request) As P_POS.TurkKepService.GelenFaturaAra3Response
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GelenFaturaAra3", ReplyAction:="*")>  _
        Function GelenFaturaAra3Async(ByVal request As P_POS.TurkKepService.GelenFaturaAra3Request) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GelenFaturaAra3Response)
        
        ''' <summary>
        ''' Gelen counterpart of GidenFaturaPdfAl. The response size limits of the binding apply to
        ''' any document content it carries.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GelenFaturaPdfAl", ReplyAction:="*")>  _
        Function GelenFaturaPdfAl(ByVal request As P_POS.TurkKepService.GelenFaturaPdfAlRequest) As P_POS.TurkKepService.GelenFaturaPdfAlResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GelenFaturaPdfAl", ReplyAction:="*")>  _
        Function GelenFaturaPdfAlAsync(ByVal request As P_POS.TurkKepService.GelenFaturaPdfAlRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GelenFaturaPdfAlResponse)
        
        ''' <summary>
        ''' Gelen counterpart of GidenFaturaHtmlAl, with separate types.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GelenFaturaHtmlAl", ReplyAction:="*")>  _
        Function GelenFaturaHtmlAl(ByVal request As P_POS.TurkKepService.GelenFaturaHtmlAlRequest) As P_POS.TurkKepService.GelenFaturaHtmlAlResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GelenFaturaHtmlAl", ReplyAction:="*")>  _
        Function GelenFaturaHtmlAlAsync(ByVal request As P_POS.TurkKepService.GelenFaturaHtmlAlRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GelenFaturaHtmlAlResponse)
        
        ''' <summary>
        ''' Gelen counterpart of GidenFaturaTumZarflar. The prefix in the action string is all that
        ''' routes the two apart.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GelenFaturaTumZarflar", ReplyAction:="*")>  _
        Function GelenFaturaTumZarflar(ByVal request As P_POS.TurkKepService.GelenFaturaTumZarflarRequest) As P_POS.TurkKepService.GelenFaturaTumZarflarResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GelenFaturaTumZarflar", ReplyAction:="*")>  _
        Function GelenFaturaTumZarflarAsync(ByVal request As P_POS.TurkKepService.GelenFaturaTumZarflarRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.GelenFaturaTumZarflarResponse)
        
        ''' <summary>
        ''' Listing action separate from YeniGelenFaturaAlindiByUUID and
        ''' YeniGelenFaturaAlindiByFaturaNoVkn at the top of the interface. The contract itself does
        ''' not require calling this before or after either of them.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/YeniGelenFaturalariListele", ReplyAction:="*")>  _
        Function YeniGelenFaturalariListele(ByVal request As P_POS.TurkKepService.YeniGelenFaturalariListeleRequest) As P_POS.TurkKepService.YeniGelenFaturalariListeleResponse
        
        ''' <summary>
        ''' Last Async member. It follows the same pairing rule as all the others: same action, same
        ''' request type, Async suffix and a Task result.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/YeniGelenFaturalariListele", ReplyAction:="*")>  _
        Function YeniGelenFaturalariListeleAsync(ByVal request As P_POS.TurkKepService.YeniGelenFaturalariListeleRequest) As System.Threading.Tasks.Task(Of P_POS.TurkKepService.YeniGelenFaturalariListeleResponse)
        
    End Interface
    
End Namespace
