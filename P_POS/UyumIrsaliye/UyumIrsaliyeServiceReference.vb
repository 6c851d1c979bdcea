Option Strict Off
Option Explicit On


Namespace UyumIrsaliye
    
    ''' <summary>
    ''' Unlike the DataContract enums in TurkKepService, this type is written by XmlSerializer,
    ''' chosen by XmlTypeAttribute and the System.Xml generator. XmlSerializer also puts member
    ''' names, not numbers, on the wire, and matches them exactly. An incoming name with no member
    ''' here makes deserialization throw. Government is 0, so an owner type that is never assigned
    ''' is sent as "Government", since this enum has no None member to mark "not set". The
    ''' tempuri.org namespace must match the service's schema for the element to bind.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum CustomerOwnerType
        
        '''<remarks/>
        Government = 0
        
        '''<remarks/>
        [Private] = 1
        
        '''<remarks/>
        Vuk507Government = 2
        
        '''<remarks/>
        Vuk507Private = 3
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum CustomerServiceType
        
        '''<remarks/>
        EInvoice = 0
        
        '''<remarks/>
        SubscriveArchive = 1
        
        '''<remarks/>
        EArchive = 2
        
        '''<remarks/>
        ETicket = 3
        
        '''<remarks/>
        EArchiveArchive = 4
        
        '''<remarks/>
        EDespatch = 5
        
        '''<remarks/>
        EDespatchArchive = 6
        
        '''<remarks/>
        EseVoucher = 7
        
        '''<remarks/>
        EpReceipt = 8
        
        '''<remarks/>
        EseVoucherArchive = 9
        
        '''<remarks/>
        EpReceiptArchive = 10
        
        '''<remarks/>
        ERevenue_Old = 11
        
        '''<remarks/>
        ERevenue_New = 12
        
        '''<remarks/>
        ELedger = 13
        
        '''<remarks/>
        ELedgerArchive = 14
        
        '''<remarks/>
        ELedgerVip = 15
        
        '''<remarks/>
        Reconciliation = 16
        
        '''<remarks/>
        GuestCheck = 17
        
        '''<remarks/>
        ForeignExchange = 18
        
        '''<remarks/>
        GibArchive = 19
        
        '''<remarks/>
        EBReceipt = 20
        
        '''<remarks/>
        PreAccounting = 21
        
        '''<remarks/>
        LucaIntegration = 22
        
        '''<remarks/>
        InsuranceCommission = 23
        
        '''<remarks/>
        DocumentAccess = 24
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum CustomerSourceType
        
        '''<remarks/>
        [Default] = 0
        
        '''<remarks/>
        eBelge = 1
        
        '''<remarks/>
        Hepsiburada = 2
        
        '''<remarks/>
        Trendyol = 3
        
        '''<remarks/>
        K_01 = 4
        
        '''<remarks/>
        K_02 = 5
        
        '''<remarks/>
        K_03 = 6
        
        '''<remarks/>
        Paynet = 7
        
        '''<remarks/>
        KiviPelnovan507 = 8
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum CustomerStatus
        
        '''<remarks/>
        Passive = 0
        
        '''<remarks/>
        WaitingForActive = 1
        
        '''<remarks/>
        Active = 2
        
        '''<remarks/>
        WaitingForPassive = 3
        
        '''<remarks/>
        Invalid = 4
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum CustomerType
        
        '''<remarks/>
        Enterprise = 0
        
        '''<remarks/>
        Person = 1
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum DespatchListSortingColumn
        
        '''<remarks/>
        [Default] = 0
        
        '''<remarks/>
        Id = 1
        
        '''<remarks/>
        CreateDate = 2
        
        '''<remarks/>
        ActualDespatchDate = 3
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum DespatchProfileType
        
        '''<remarks/>
        Base = 0
        
        '''<remarks/>
        HksDespatch = 1
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum DespatchStatus
        
        '''<remarks/>
        Deleted = 0
        
        '''<remarks/>
        Draft = 1
        
        '''<remarks/>
        Canceled = 2
        
        '''<remarks/>
        Queued = 3
        
        '''<remarks/>
        Processing = 4
        
        '''<remarks/>
        SentToGib = 5
        
        '''<remarks/>
        Approved = 6
        
        '''<remarks/>
        PartialApproved = 7
        
        '''<remarks/>
        WaitingForApprovement = 8
        
        '''<remarks/>
        [Error] = 9
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum DespatchTypeEnum
        
        '''<remarks/>
        Sending = 0
        
        '''<remarks/>
        Print = 1
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum DocumentAccessFileType
        
        '''<remarks/>
        All = 0
        
        '''<remarks/>
        [Default] = 1
        
        '''<remarks/>
        Xml = 2
        
        '''<remarks/>
        Pdf = 3
        
        '''<remarks/>
        Html = 4
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum EnvelopeStatus
        
        '''<remarks/>
        NoEnvelope = 0
        
        '''<remarks/>
        Preparing = 1
        
        '''<remarks/>
        EnvelopIsQueued = 2
        
        '''<remarks/>
        EnvelopIsProcessing = 3
        
        '''<remarks/>
        FileIsNotZip = 4
        
        '''<remarks/>
        InvalidEnvelopIdLength = 5
        
        '''<remarks/>
        EnvelopCouldNotCopiedFromArchive = 6
        
        '''<remarks/>
        CouldNotOpenZip = 7
        
        '''<remarks/>
        ZipIsEmpty = 8
        
        '''<remarks/>
        FileIsNotXml = 9
        
        '''<remarks/>
        EnvelopeIdAndXmlNameMustBeSame = 10
        
        '''<remarks/>
        CouldNotParseDocument = 11
        
        '''<remarks/>
        EnvelopeIdNotFound = 12
        
        '''<remarks/>
        EnvelopeIdAndZipNameMustBeSame = 13
        
        '''<remarks/>
        InvalidVersion = 14
        
        '''<remarks/>
        SchematronCheckFailed = 15
        
        '''<remarks/>
        XmlSchemaCheckFailed = 16
        
        '''<remarks/>
        CouldNotTakeTcknVknForSigner = 17
        
        '''<remarks/>
        CouldNotSaveSigniture = 18
        
        '''<remarks/>
        EnvelopeIdIsAlreadyUsed = 19
        
        '''<remarks/>
        EnvelopeContainsIdIsAlreadyUsed = 20
        
        '''<remarks/>
        CouldNotCheckPermission = 21
        
        '''<remarks/>
        DoesNotHaveSenderUnitPermission = 22
        
        '''<remarks/>
        DoesNotHavePostBoxPermission = 23
        
        '''<remarks/>
        CouldNotCheckSignPermission = 24
        
        '''<remarks/>
        SignerHasNoPermission = 25
        
        '''<remarks/>
        IllegalSign = 26
        
        '''<remarks/>
        CouldNotCheckAddress = 27
        
        '''<remarks/>
        AddressNotFound = 28
        
        '''<remarks/>
        DoesNotHaveEntegratorApplication = 29
        
        '''<remarks/>
        CouldNotPrepareSystemResponse = 30
        
        '''<remarks/>
        SystemError = 31
        
        '''<remarks/>
        EnvelopedProcessSuccessfully = 32
        
        '''<remarks/>
        CouldNotSendDocumentToTheAddress = 33
        
        '''<remarks/>
        DocumentSendingFailedWillNotRetry = 34
        
        '''<remarks/>
        TargetDoesNotSendSystemResponse = 35
        
        '''<remarks/>
        TargetSendFailedSystemResponse = 36
        
        '''<remarks/>
        InvoiceLinkedToCancel = 37
        
        '''<remarks/>
        CompletedSuccessfully = 38
        
        '''<remarks/>
        CouldNotFindEnvelopeId = 39
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum GIBFaalKodlari
        
        '''<remarks/>
        Belirtilmemis = 0
        
        '''<remarks/>
        Faal = 1
        
        '''<remarks/>
        Tanimsiz = 2
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Enum GIBSirketTurleri
        
        '''<remarks/>
        Belirtilmemis = 0
        
        '''<remarks/>
        Gercek = 1
        
        '''<remarks/>
        Adi = 2
        
        '''<remarks/>
        Kollektif = 3
        
        '''<remarks/>
        AdiKomandit = 4
        
        '''<remarks/>
        ESHKomandit = 5
        
        '''<remarks/>
        LTD = 6
        
        '''<remarks/>
        Anonim = 7
        
        '''<remarks/>
        Koop = 8
        
        '''<remarks/>
        Diger = 9
    End Enum

End Namespace
