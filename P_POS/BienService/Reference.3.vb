Namespace BienService

    ''' <summary>
    ''' XmlSerializer writes these enum values under the tempuri.org namespace as their member
    ''' names, not their numbers, so renaming a member changes the XML text exchanged with the
    ''' service. The explicit numbers appear only when a value is cast to or from an integer in
    ''' code.
    ''' </summary>
    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Enum AliasType
        ''' <summary>
        ''' The four members are the invoice and despatch kinds, each split into a receiver box and
        ''' a sender box.
        ''' </summary>
        InvoiceReceiverbox = 0
        InvoiceSenderbox = 1
        DespatchReceiverbox = 2
        DespatchSenderbox = 3
    End Enum

    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Enum CustomerOwnerType
        Government = 0
        [Private] = 1
        Vuk507Government = 2
        Vuk507Private = 3
    End Enum

    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Enum CustomerReportPeriodFormat
        YearMonth = 0
        YearWeek = 1
        YearMonthDay = 2
        ''' <summary>
        ''' Auto is bracketed only because it is a Visual Basic keyword; the serialized text is
        ''' plain Auto, and the same holds for Private, Default, Error and Return elsewhere here.
        ''' </summary>
        [Auto] = 3
    End Enum

    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Enum CustomerServiceType
        ''' <summary>
        ''' The values run without gaps from 0 to 26. CType on an enum does not validate, so an
        ''' integer outside that range still converts without error into an unnamed value.
        ''' </summary>
        EInvoice = 0
        SubscriveArchive = 1
        EArchive = 2
        ETicket = 3
        EArchiveArchive = 4
        EDespatch = 5
        EDespatchArchive = 6
        EseVoucher = 7
        EpReceipt = 8
        EseVoucherArchive = 9
        EpReceiptArchive = 10
        ''' <summary>
        ''' ERevenue_Old (11) and ERevenue_New (12) are separate values, and their underscore names
        ''' are the exact serialized text.
        ''' </summary>
        ERevenue_Old = 11
        ERevenue_New = 12
        ELedger = 13
        ELedgerArchive = 14
        ELedgerVip = 15
        Reconciliation = 16
        GuestCheck = 17
        ForeignExchange = 18
        GibArchive = 19
        EBReceipt = 20
        PreAccounting = 21
        LucaIntegration = 22
        InsuranceCommission = 23
        DocumentAccess = 24
        ExpenseReceipt = 25
        EAssetsLedger = 26
    End Enum

    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Enum CustomerSourceType
        [Default] = 0
        eBelge = 1
        Hepsiburada = 2
        Trendyol = 3
        ''' <summary>
        ''' K_01 to K_03 are the literal XML names for 4 to 6 and must stay spelled exactly as
        ''' written.
        ''' </summary>
        K_01 = 4
        K_02 = 5
        K_03 = 6
        Paynet = 7
        KiviPelnovan507 = 8
        Odeal507 = 9
        Pelnovan507 = 10
    End Enum

    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Enum CustomerStatus
        Passive = 0
        WaitingForActive = 1
        ''' <summary>
        ''' Active is the single value 2, and WaitingForActive (1) and WaitingForPassive (3) are
        ''' distinct from it, so a test for the active state has to compare against Active exactly.
        ''' </summary>
        Active = 2
        WaitingForPassive = 3
        Invalid = 4
    End Enum

    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Enum CustomerType
        Enterprise = 0
        Person = 1
    End Enum

    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Enum DocumentAccessFileType
        ''' <summary>
        ''' All (0) and Default (1) sit apart from the three concrete formats Xml, Pdf and Html,
        ''' which hold 2 to 4.
        ''' </summary>
        All = 0
        [Default] = 1
        Xml = 2
        Pdf = 3
        Html = 4
    End Enum

    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Enum DocumentResponseEntityStatus
        Waiting = 0
        Queued = 1
        Processing = 2
        SentToGib = 3
        Success = 4
        ''' <summary>
        ''' Error (5) comes after Success (4), so a test such as value &gt;= Success would also
        ''' match Error; compare against the specific members instead.
        ''' </summary>
        [Error] = 5
    End Enum

    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Enum DocumentResponseStatus
        ''' <summary>
        ''' Approved is 0, so a field of this type that was never set reads as Approved.
        ''' </summary>
        Approved = 0
        Declined = 1
        [Return] = 2
    End Enum

    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Enum EnvelopeStatus
        ''' <summary>
        ''' NoEnvelope is 0 and is therefore the value of any field of this type that was never set.
        ''' </summary>
        NoEnvelope = 0
        Preparing = 1
        EnvelopIsQueued = 2
        EnvelopIsProcessing = 3
        FileIsNotZip = 4
        InvalidEnvelopIdLength = 5
        EnvelopCouldNotCopiedFromArchive = 6
        CouldNotOpenZip = 7
        ZipIsEmpty = 8
        FileIsNotXml = 9
        EnvelopeIdAndXmlNameMustBeSame = 10
        CouldNotParseDocument = 11
        EnvelopeIdNotFound = 12
        EnvelopeIdAndZipNameMustBeSame = 13
        InvalidVersion = 14
        SchematronCheckFailed = 15
        XmlSchemaCheckFailed = 16
        CouldNotTakeTcknVknForSigner = 17
        CouldNotSaveSigniture = 18
        EnvelopeIdIsAlreadyUsed = 19
        EnvelopeContainsIdIsAlreadyUsed = 20
        CouldNotCheckPermission = 21
        DoesNotHaveSenderUnitPermission = 22
        DoesNotHavePostBoxPermission = 23
        CouldNotCheckSignPermission = 24
        SignerHasNoPermission = 25
        IllegalSign = 26
        CouldNotCheckAddress = 27
        AddressNotFound = 28
        DoesNotHaveEntegratorApplication = 29
        CouldNotPrepareSystemResponse = 30
        SystemError = 31
        ''' <summary>
        ''' The values are not ordered by outcome. EnvelopedProcessSuccessfully (32) and
        ''' CompletedSuccessfully (38) sit among failure codes such as 33 to 37, so no numeric range
        ''' separates success from failure.
        ''' </summary>
        EnvelopedProcessSuccessfully = 32
        CouldNotSendDocumentToTheAddress = 33
        DocumentSendingFailedWillNotRetry = 34
        TargetDoesNotSendSystemResponse = 35
        TargetSendFailedSystemResponse = 36
        InvoiceLinkedToCancel = 37
        CompletedSuccessfully = 38
        CouldNotFindEnvelopeId = 39
    End Enum

    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Enum GIBFaalKodlari
        ''' <summary>
        ''' Belirtilmemis is 0 here and in GIBSirketTurleri, so a field left at its default value
        ''' reads as this member in both enums.
        ''' </summary>
        Belirtilmemis = 0
        Faal = 1
        Tanimsiz = 2
    End Enum

    <System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "4.7.2053.0"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Enum GIBSirketTurleri
        Belirtilmemis = 0
        Gercek = 1
        Adi = 2
        Kollektif = 3
        AdiKomandit = 4
        ESHKomandit = 5
        LTD = 6
        Anonim = 7
        Koop = 8
        Diger = 9
    End Enum

End Namespace
