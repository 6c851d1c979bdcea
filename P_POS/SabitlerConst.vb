''' <summary>
''' Gathers shared values in one module, so its members are reachable by bare name from code in
''' P_POS. All members are constants except two Boolean fields, which act as process-wide state.
''' </summary>
Module SabitlerConst
#Region "GENEL"
    Public Const EXE_VERSIYONU As Double = 1010.7
    Public Const LOCAL As String = "LOCAL"
#End Region

#Region "Onay"
    ''' <summary>
    ''' Yes and no are carried as these exact strings rather than as Booleans.
    ''' </summary>
    Public Const EVET As String = "EVET"
    Public Const HAYIR As String = "HAYIR"
#End Region

#Region "İstisnalar"
    Public Const IPTAL_PORT As String = "COM11"
#End Region

#Region "CARI SABITLERI"
    ''' <summary>
    ''' Tax numbers are kept as 11-character strings so their length and leading digits survive
    ''' unchanged.
    ''' </summary>
    Public Const GENEL_VERGI_NO As String = "11111111111"
    Public Const GENEL_VERGI_NO_YU As String = "22222222222"
#End Region

#Region "PERAKENDE SABITLER"
    ''' <summary>
    ''' Unlike the constants, these two start True and can be changed at run time, and every reader
    ''' in the process then sees the new value.
    ''' </summary>
    Public TahsilatYapabilirApp As Boolean = True
    Public IndirimYapabilirApp As Boolean = True
    ''' <summary>
    ''' Typed as Char with the c suffix, so they compare directly with single characters of a
    ''' string.
    ''' </summary>
    Public Const BOSLUK As Char = " "c
    Public Const NOKTA As Char = "."c
    Public Const SIFIR As Char = "0"c
    Public Const BIR As Char = "1"c
    Public Const TILDA As Char = "~"c

    'Seri No Uzunluğu
    Public Const MAX_SEQUENCES As Int64 = 8000000000000000000
    ''' <summary>
    ''' Both limits fit in Int64, whose maximum is 9,223,372,036,854,775,807; this one is
    ''' 2,000,000,000,000,000,000 below MAX_SEQUENCES.
    ''' </summary>
    Public Const MAX_SEQUENCES_FRNC As Int64 = 6000000000000000000
#End Region

#Region "DIZAYNLAR"
    ''' <summary>
    ''' Design codes are strings, so they are compared as text; IRSALIYE_DIZANY has seven characters
    ''' where the other two have six.
    ''' </summary>
    Public Const FATURA_DIZANY As String = "627309"
    Public Const GIDER_PUSULASI_DIZANY As String = "938029"
    Public Const IRSALIYE_DIZANY As String = "1081646"
#End Region

#Region "TERAZI_MODELLER"
    ''' <summary>
    ''' Several values share prefixes; for example, "CAS" starts "CASED", "CASPDII", "CASECII",
    ''' "CAS_BH2" and "CAS CL-IND". A StartsWith test on "CAS" would therefore match them all, so
    ''' model names need exact comparison.
    ''' </summary>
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
    Public Const DENSI_LP As String = "DENSI_LP"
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
    Public Const TER_CAS_BH2 As String = "CAS_BH2"
    Public Const TER_SELES As String = "SELES"
    Public Const TER_TEM_030 As String = "TEM_TEL_030"
    Public Const TER_SELES_BASKUL As String = "SELES_BASKUL"
#End Region

End Module
