Namespace TurkKepService
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>
    <System.Runtime.Serialization.DataContractAttribute(Name:="Profile", [Namespace]:="http://tempuri.org/")>
    Public Enum Profile
        ''' <summary>
        ''' Because the type carries DataContractAttribute, DataContractSerializer writes only
        ''' members marked with EnumMemberAttribute, and it writes each as its name rather than its
        ''' number. None is 0, the value every unset Profile field or variable holds, so an
        ''' unassigned profile goes out as "None". This differs from QuantityType and TaxType, where
        ''' 0 is a real member (MetricCarat, KDVGercek) and None is 1. Code here cannot rely on 0
        ''' meaning "nothing chosen" across these enums.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        None = 0

        ''' <summary>
        ''' No Value is given, so the wire text is the member name exactly as spelled,
        ''' "TEMELFATURA". Matching is by exact string, so the service must send and expect the same
        ''' name with the same case. The number 1 stays inside this process and never appears in the
        ''' message. Renaming this member changes the contract even though the number is unchanged.
        ''' To keep a different member name with the old wire text, set Value explicitly, as
        ''' QuantityType.SET1 does with "SET".
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        TEMELFATURA = 1

        ''' <summary>
        ''' Deserialization maps each incoming name back to a member. A name the service sends that
        ''' has no member here, for example a profile added on the service side, makes
        ''' DataContractSerializer throw rather than fall back to None. Members therefore have to
        ''' track the service's list. Adding a member only on this side is harmless until it is
        ''' sent, because the service will reject a name it does not know.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        TICARIFATURA = 2

        ''' <summary>
        ''' The enum is not restricted to its members, so an Integer can be cast into Profile at run
        ''' time. For example, CType(9, Profile) gives a value with no EnumMemberAttribute.
        ''' Serializing that value throws, because no member name exists to write. Checking with
        ''' [Enum].IsDefined before sending catches this, since only 0 through 6 are defined here.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        IHRACAT = 3

        ''' <summary>
        ''' Wire text and number are independent, so renumbering members does not affect messages.
        ''' It does change any integer that code in this program stores or compares. For example, a
        ''' value saved as 4 would read back as a different profile if the members were reordered.
        ''' Keep each existing number fixed and give new members the next free number.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        EARSIVFATURA = 4

        ''' <summary>
        ''' Members are contiguous from 0 to 6 with no gaps, so [Enum].GetValues returns them in
        ''' numeric order, 0 to 6. A list built from that call shows this member sixth, after None
        ''' and the four members before it.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        YOLCUBERABERFATURA = 5

        ''' <summary>
        ''' This is the highest member, so valid Profile values span 0 through 6. Any range check or
        ''' lookup array sized from the enum must grow if a member is added after this one.
        ''' </summary>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        TEMELIRSALIYE = 6
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>
    <System.Runtime.Serialization.DataContractAttribute(Name:="QuantityType", [Namespace]:="http://tempuri.org/")>
    Public Enum QuantityType

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        MetricCarat = 0

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        None = 1

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        Yil = 2

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        Kutu = 3

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        CL = 4

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        CM3 = 5

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        CM = 6

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        Gun = 7

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        GR = 8

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        Saat = 9

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        KG = 10

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        kJ = 11

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        KM = 12

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        KWH = 13

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        Litre = 14

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        Dakika = 15

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        ML = 16

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        MM = 17

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        Ay = 18

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        M2 = 19

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        M3 = 20

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        M = 21

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        Adet = 22

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        NetTon = 23

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        Paket = 24

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        Rulo = 25

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        Saniye = 26

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        [Set] = 27

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        Ton = 28

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        [Byte] = 29

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        BinAdet = 30

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute(Value:="SET")>
        SET1 = 31
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>
    <System.Runtime.Serialization.DataContractAttribute(Name:="TaxType", [Namespace]:="http://tempuri.org/")>
    Public Enum TaxType

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        KDVGercek = 0

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        None = 1

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        STOPAJ = 2

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        KKDFKesinti = 3

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        OTV1Liste = 4

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        OTV3Liste = 5

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        OTV4Liste = 6

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        OTV3AListe = 7

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        OTV3BListe = 8

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        OTV3CLISTE = 9

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        DV = 10

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        DV5035SK = 11

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        OIV = 12

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        OIV5035SK = 13

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        KDVTEVKIFAT = 14

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        BANKASMV4961SK = 15

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        OTV2LISTE = 16

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        BORSATESCILUCRETI = 17

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        ENERJIFONU = 18

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        ELKVEHVGTUKVER = 19

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        TRTPAYI = 20

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        ELKTUKVER = 21

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        TELSIZKULLANIM = 22

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        TELSIZRUHSAT = 23

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        CEVTEMVER = 24

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        Withholding_601 = 25

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        Withholding_602 = 26

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        Withholding_603 = 27

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        Withholding_604 = 28

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        Withholding_605 = 29

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        Withholding_606 = 30

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        Withholding_607 = 31

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        Withholding_608 = 32

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        Withholding_609 = 33

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        Withholding_610 = 34

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        Withholding_611 = 35

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        Withholding_612 = 36

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        Withholding_613 = 37

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        Withholding_614 = 38

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        Withholding_615 = 39

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        Withholding_616 = 40

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        Withholding_617 = 41

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        Withholding_618 = 42

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        Withholding_619 = 43

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        Withholding_620 = 44

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        Withholding_621 = 45

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        Withholding_622 = 46

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        Withholding_623 = 47

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        Withholding_650 = 48
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>
    <System.Runtime.Serialization.DataContractAttribute(Name:="TransportMode", [Namespace]:="http://tempuri.org/")>
    Public Enum TransportMode

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        TransportModeNotSpecified = 0

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        MaritimeTransport = 1

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        RailTransport = 2

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        RoadTransport = 3

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        AirTransport = 4

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        Mail = 5

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        MultimodalTransport = 6

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        FixedtransportInstallations = 7

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        InlandWaterTransport = 8

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        TransportModeNotApplicable = 9
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>
    <System.Runtime.Serialization.DataContractAttribute(Name:="PartyType", [Namespace]:="http://tempuri.org/")>
    Public Enum PartyType

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        None = 0

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        Ozel = 1

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        Kamu = 2
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>
    <System.Runtime.Serialization.DataContractAttribute(Name:="ServiceResult", [Namespace]:="http://tempuri.org/")>
    Public Enum ServiceResult

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        NONE = 0

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        SUCCESFULL = 1

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        [ERROR] = 2
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>
    <System.Runtime.Serialization.DataContractAttribute(Name:="ReceiptType", [Namespace]:="http://tempuri.org/")>
    Public Enum ReceiptType

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        None = 0

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        AVANS = 1

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        YEMEK_FIS = 2

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        EFATURA = 3

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        EFATURA_IRSALIYE = 4

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        EARSIV = 5

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        EARSIV_IRSALIYE = 6

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        FATURA = 7

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        OTOPARK = 8

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        FATURA_TAHSILAT = 9

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        FATURA_TAHSILAT_KOMISYONLU = 10
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>
    <System.Runtime.Serialization.DataContractAttribute(Name:="InvoiceQueryType", [Namespace]:="http://tempuri.org/")>
    Public Enum InvoiceQueryType

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        NONE = 0

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        INVOICEID = 1

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        UUID = 2
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>
    <System.Runtime.Serialization.DataContractAttribute(Name:="InvoiceType", [Namespace]:="http://tempuri.org/")>
    Public Enum InvoiceType

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        None = 0

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        SATIS = 1

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        IADE = 2

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        ISTISNA = 3

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        TEVKIFAT = 4

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        IHRACKAYITLI = 5

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        OZELMATRAH = 6

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        SGK = 7

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        SEVK = 8
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")>
    <System.Runtime.Serialization.DataContractAttribute(Name:="ExtraIdentityType", [Namespace]:="http://tempuri.org/")>
    Public Enum ExtraIdentityType

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        None = 0

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        HIZMETNO = 1

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        MUSTERINO = 2

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        TESISATNO = 3

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        TELEFONNO = 4

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        DISTRIBUTORNO = 5

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        TICARETSICILNO = 6

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        TAPDKNO = 7

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        BAYINO = 8

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        ABONENO = 9

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        SAYACNO = 10

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        URETICINO = 11

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        CIFTCINO = 12

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        IMALATCINO = 13

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        DOSYANO = 14

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        HASTANO = 15

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        BARCODENO = 16

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        SIGORTANO = 17

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        PERSICILNO = 18

        '''<remarks/>
        <System.Runtime.Serialization.EnumMemberAttribute()>
        DEPARTMAN = 19
    End Enum
End Namespace
