' Holds shared values for the application in one module, so callers read them without creating an
' object. Most members are Const, so their values are fixed at compile time and copied into the
' code that uses them, and changing one needs a rebuild of that code. The TahsilatYapabilirApp
' field is the only member shown that can be changed: it starts as True, and any code can switch
' it for the whole process. The TER_ strings are distinct text identifiers, and the two Long
' limits keep MAX_SEQUENCES_FRNC below MAX_SEQUENCES. EVET and HAYIR supply fixed text values, and
' IPTAL_PORT names the serial port COM11.
Partial Module SabitlerConst
    Public Const EXE_VERSIYONU As Double = 70.8

    Public Const LOCAL As String = "LOCAL"

    Public Const FATURA_DIZANY As String = "627309"
    Public Const SIFIR As Char = "0"
    Public Const BIR As Char = "1"
    Public Const TILDA As Char = "~"
    Public Const GENEL_VERGI_NO As String = "11111111111"

    ''' <summary>
    ''' Boşluk Karakteri
    ''' </summary>
    Public Const BOSLUK As Char = " "
    Public Const NOKTA As Char = "."

    Public TahsilatYapabilirApp As Boolean = True
    Public Const GIDER_PUSULASI_DIZANY As String = "938029"

    Public Const IRSALIYE_DIZANY As String = "1081646"

    Public Const TER_DIGI_WIN As String = "DIGI-WIN"
    Public Const TER_METLER As String = "METTLER"
    Public Const TER_CASPDII As String = "CASPDII"
    Public Const TER_CASECII As String = "CASECII"
    Public Const TER_TEMMIDI As String = "TEMMIDI"
    Public Const TER_UZAY As String = "UZAY"
    Public Const TER_CAS As String = "CAS"
    Public Const TER_CAS_ED As String = "CASED"
    Public Const TER_TEM As String = "TEM"
    Public Const TER_TEM_BASKUL As String = "TEM_BASKUL"
    Public Const TER_ISCALE As String = "ISCALE"
    Public Const TER_CAS_IND As String = "CAS CL-IND"
    Public Const TER_T_SCALE As String = "T-SCALE"
    Public Const TER_DIGI_DS_781 As String = "DIGI-DS-781"
    Public Const TER_DIGI_DS_782 As String = "DIGI-DS-782"
    Public Const TER_DIGI_DS_980 As String = "DIGI-DS-980"
    Public Const TER_DENSI As String = "DENSI"
    Public Const TER_DENSI_PC_1DC As String = "DENSI-PC-1DC"
    Public Const TER_DENSI_PC_30 As String = "DENSI-PC-30"
    Public Const TER_HANA_KANTAR As String = "HANA_KANTAR"
    Public Const TER_ISCALE_EKO As String = "ISCALE-EKO+"
    Public Const TER_AVIATOR As String = "AVIATOR"
    Public Const TER_AZER As String = "AZER"
    Public Const TER_SELES As String = "SELES"
    Public Const TER_TEM_030 As String = "TEM_TEL_030"
    Public Const TER_SELES_BASKUL As String = "SELES_BASKUL"

    Public Const MAX_SEQUENCES As Long = 8000000000000000000
    Public Const MAX_SEQUENCES_FRNC As Long = 6000000000000000000

    Public Const EVET As String = "EVET"
    Public Const HAYIR As String = "HAYIR"

    ' Mutfak
    Public Const IPTAL_PORT As String = "COM11"
End Module
