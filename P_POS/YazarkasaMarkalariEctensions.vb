Imports Extensions
Imports P_POS.YazarKasaUtil

''' <summary>
''' Every capability except IsGeneric is an explicit brand list, so a new Markalar member reports
''' False everywhere until it is added to each list it supports.
''' </summary>
Module YazarkasaMarkalariEctensions
    ''' <summary>
    ''' Uses In as a membership test over nine brands; Omni, Azer, Pelnovan and None are left out,
    ''' so for those values the limit check reports False.
    ''' </summary>
    <Runtime.CompilerServices.Extension()>
    Public Function HasLimitAsimiKontrolu(value As Markalar) As Boolean
        Return value.In(Markalar.Vera,
                        Markalar.Hugin,
                        Markalar.Beko,
                        Markalar.Mx,
                        Markalar.Sybeno,
                        Markalar.SybenoV2,
                        Markalar.Profilo,
                        Markalar.Inpos,
                        Markalar.Quadanex)
    End Function

    ''' <summary>
    ''' Pelnovan is the only member listed, so this is the one capability that a single brand alone
    ''' reports.
    ''' </summary>
    <Runtime.CompilerServices.Extension()>
    Public Function Is507(value As Markalar) As Boolean
        Return value.In(Markalar.Pelnovan)
    End Function

    ''' <summary>
    ''' NoKasa and IsKasa are exact complements based on None: every Markalar value, including an
    ''' integer with no named member, makes exactly one of them True.
    ''' </summary>
    <Runtime.CompilerServices.Extension()>
    Public Function NoKasa(value As Markalar) As Boolean
        Return value = Markalar.None
    End Function

    <Runtime.CompilerServices.Extension()>
    Public Function IsKasa(value As Markalar) As Boolean
        Return value <> Markalar.None
    End Function

    <Runtime.CompilerServices.Extension()>
    Public Function IsGeneric(value As Markalar) As Boolean
        ' Numeric test: Profilo (20), Inpos, Pelnovan, SybenoV2 and Quadanex (24) are generic, as is
        ' any later value from 20 up; None (0) and the brands below 20 never are.
        Return value >= Markalar.Profilo
    End Function

    ''' <summary>
    ''' The twelve brands here are the limit-check list plus Omni, Azer and Pelnovan; None is
    ''' excluded, so without a register this report is never offered.
    ''' </summary>
    <Runtime.CompilerServices.Extension()>
    Public Function HasMaliRapor(value As Markalar) As Boolean
        Return value.In(Markalar.Vera,
                        Markalar.Hugin,
                        Markalar.Beko,
                        Markalar.Mx,
                        Markalar.Sybeno,
                        Markalar.SybenoV2,
                        Markalar.Profilo,
                        Markalar.Inpos,
                        Markalar.Omni,
                        Markalar.Azer,
                        Markalar.Pelnovan,
                        Markalar.Quadanex)
    End Function

    ''' <summary>
    ''' Only three brands are listed, so Vera, Mx, Beko and the other generic brands report False
    ''' for bank reports.
    ''' </summary>
    <Runtime.CompilerServices.Extension()>
    Public Function HasBankReport(value As Markalar) As Boolean
        Return value.In(Markalar.Hugin,
                        Markalar.Profilo,
                        Markalar.SybenoV2)
    End Function


    ''' <summary>
    ''' Mx and SybenoV2 are the only brands listed here, a subset of the interval-report list below.
    ''' </summary>
    <Runtime.CompilerServices.Extension()>
    Public Function HasSonZTekrar(value As Markalar) As Boolean
        Return value.In(Markalar.Mx, Markalar.SybenoV2)
    End Function

    <Runtime.CompilerServices.Extension()>
    Public Function HasAralikliRapor(value As Markalar) As Boolean
        ' The limit-check list without Vera: eight brands, and Vera appears only in the limit,
        ' fiscal-report, detailed-report, loyalty, credit, balance and drawer lists.
        Return value.In(Markalar.Hugin,
                        Markalar.Beko,
                        Markalar.Mx,
                        Markalar.Sybeno,
                        Markalar.SybenoV2,
                        Markalar.Profilo,
                        Markalar.Inpos,
                        Markalar.Quadanex)
    End Function

    ''' <summary>
    ''' Vera, Hugin and Mx, the only brands that support detailed reports.
    ''' </summary>
    <Runtime.CompilerServices.Extension()>
    Public Function HasDetayliRapor(value As Markalar) As Boolean
        Return value.In(Markalar.Vera,
                        Markalar.Hugin,
                        Markalar.Mx)
    End Function

    <Runtime.CompilerServices.Extension()>
    Public Function HasPuan(value As Markalar) As Boolean
        ' None is included, so this list reports True even when no register is configured; Beko is
        ' the one named brand that is absent.
        Return value.In(Markalar.None,
                        Markalar.Vera,
                        Markalar.Hugin,
                        Markalar.Mx,
                        Markalar.Sybeno,
                        Markalar.SybenoV2,
                        Markalar.Profilo,
                        Markalar.Inpos,
                        Markalar.Omni,
                        Markalar.Azer,
                        Markalar.Pelnovan,
                        Markalar.Quadanex)
    End Function

    ''' <summary>
    ''' The same twelve members as HasPuan and HasBakiye, but each list is separate, so adding a
    ''' brand to one does not change the others.
    ''' </summary>
    <Runtime.CompilerServices.Extension()>
    Public Function HasVeresiye(value As Markalar) As Boolean
        Return value.In(Markalar.None,
                        Markalar.Vera,
                        Markalar.Hugin,
                        Markalar.Mx,
                        Markalar.Sybeno,
                        Markalar.SybenoV2,
                        Markalar.Profilo,
                        Markalar.Inpos,
                        Markalar.Omni,
                        Markalar.Azer,
                        Markalar.Pelnovan,
                        Markalar.Quadanex)
    End Function

    <Runtime.CompilerServices.Extension()>
    Public Function HasBakiye(value As Markalar) As Boolean
        ' Matches the HasPuan and HasVeresiye lists, including None, so balance handling stays
        ' available without a register.
        Return value.In(Markalar.None,
                        Markalar.Vera,
                        Markalar.Hugin,
                        Markalar.Mx,
                        Markalar.Sybeno,
                        Markalar.SybenoV2,
                        Markalar.Profilo,
                        Markalar.Inpos,
                        Markalar.Omni,
                        Markalar.Azer,
                        Markalar.Pelnovan,
                        Markalar.Quadanex
                        )
    End Function

    <Runtime.CompilerServices.Extension()>
    Public Function HasCekmece(value As Markalar) As Boolean
        ' Five brands in a different order from the other lists; order has no effect on a
        ' membership test.
        Return value.In(Markalar.Vera,
                        Markalar.Mx,
                        Markalar.Inpos,
                        Markalar.Hugin,
                        Markalar.SybenoV2)
    End Function


    <Runtime.CompilerServices.Extension()>
    Public Function HasMobilTahsilat(value As Markalar) As Boolean
        ' The interval-report list minus Hugin and Beko, so Hugin supports interval reports but
        ' not mobile collection.
        Return value.In(Markalar.Mx,
                        Markalar.Sybeno,
                        Markalar.SybenoV2,
                        Markalar.Profilo,
                        Markalar.Inpos,
                        Markalar.Quadanex
                        )
    End Function

End Module
