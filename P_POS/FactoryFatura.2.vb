Imports System.Configuration
Imports DevExpress.XtraEditors
Imports EFaturaUtil
Imports Extensions
Imports Utility.Enumlar

''' <summary>
''' Faturanın gönderileceği entegratörü pos_setting dataninda TANIMLI olanı ceker
''' </summary>
''' <remarks></remarks>
Public Class FactoryFatura

    ''' <summary>
    ''' Public and mutable. SetSetting and SetEfis overwrite its fields before any integrator client
    ''' is built from it.
    ''' </summary>
    Public Gonderici As GondericiInfo
    ''' <summary>
    ''' Series prefix that SeriNo and SeriNoFis return for EGiderPusulasi documents.
    ''' </summary>
    Private Const GiderPusulasiSeriOneki As String = "GIP"
    ''' <summary>
    ''' Lazy(Of T) with a factory runs the constructor once even under concurrent first access, so
    ''' settings are applied a single time.
    ''' </summary>
    Public Shared ReadOnly Property GetInstance() As FactoryFatura
        Get
            Return Lazy.Value
        End Get
    End Property
    ''' <summary>
    ''' Order matters here. The sender must be loaded before SetSetting rewrites it, and SetSetting
    ''' may show dialogs or end the process before the country data and warm-up run.
    ''' </summary>
    Private Sub New()
        Gonderici = GondericiManege.WithLokasyon(Lokasyon).Gonderici
        SetSetting()
        ' AndAlso binds tighter than OrElse, so this reads (EFatura AndAlso ExistsExe) OrElse
        ' Is507.
        If Gonderici.EFatura AndAlso TaxFree.ExistsExe OrElse YazarKasaUtil.Marka.Is507 Then
            'ülke bilgileri yükleniyor, ENTEGRASYON APİ KOD istiyor
            UlkerKodlarData = DblLocal.GetDataTable("SELECT  ID,KOD,AD FROM ULKE  ORDER BY AD").Value
        End If
        GiderPusulasiIsindir()
    End Sub

    ''' <summary>
    ''' Runs on the thread pool without being awaited, so the constructor returns before the warm-up
    ''' finishes.
    ''' </summary>
    Private Sub GiderPusulasiIsindir()
        If EGiderPusulasi AndAlso Gonderici.Entegrator = Entegratorler.UYUMSOFT Then
            Task.Run(Sub() UyumsoftEGiderPusulasi.Isindir(Gonderici))
        End If
    End Sub

    Private Shared ReadOnly Lazy As New Lazy(Of FactoryFatura)(Function() New FactoryFatura())
    ''' <summary>
    ''' Picks the client by Gonderici.Entegrator, and unrecognised values fall back to the first
    ''' case's client. One case returns Nothing without logging, and any exception is logged before
    ''' Nothing is returned, so callers must handle Nothing.
    ''' </summary>
    Public Function Instance() As IEfatura
        Try
            Select Case Gonderici.Entegrator
                Case Entegratorler.DIGITAL_PLANET
                    Return DigitalPlanet.GetInstance(Gonderici)
                Case Entegratorler.EDM
                    Return Edm.GetInstance(Gonderici)
                Case Entegratorler.TURKKEP
                    Return TurkKep.GetInstance(Gonderici)
                Case Entegratorler.KOLAYSOFT
                    Return KolaySoft.GetInstance(Gonderici)
                Case Entegratorler.UYUMSOFT
                    Return Uyumsoft.GetInstance(Gonderici)
                Case Entegratorler.BIEN
                    Return Bien.GetInstance(Gonderici)
                Case Entegratorler.SUPER
                    Return Super.GetInstance(Gonderici)
                Case Entegratorler.KOLAYBI
                    Return Nothing
                Case Else
                    Return DigitalPlanet.GetInstance(Gonderici)
            End Select
        Catch ex As Exception
            HataYaz.Log(ex, NameOf(FactoryFatura) & "/" & NameOf(Instance) & "/")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns a client only when EGiderPusulasi is on and the single matching integrator is
    ''' configured. Otherwise it returns Nothing, and exceptions are logged first.
    ''' </summary>
    Public Function GiderPusulasiInstance() As IEGiderPusulasi
        If Not EGiderPusulasi Then Return Nothing
        Try
            Select Case Gonderici.Entegrator
                Case Entegratorler.UYUMSOFT
                    Return UyumsoftEGiderPusulasi.GetInstance(Gonderici)
                Case Else
                    Return Nothing
            End Select
        Catch ex As Exception
            HataYaz.Log(ex, NameOf(FactoryFatura) & "/" & NameOf(GiderPusulasiInstance) & "/")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' E-fis mode wins over e-fatura. The "efis" app setting is trimmed and upper-cased, so " hayir
    ''' " becomes "HAYIR" and switches e-fis off for this run. The code strings are passed unchanged
    ''' to FillEfaturaTipleriData.
    ''' </summary>
    Private Sub SetSetting()
        If Gonderici.EFis Then
            If Not IsNothing(ConfigurationManager.AppSettings().Item("efis")) Then
                Dim value As String = ConfigurationManager.AppSettings.Item("efis")
                If value.Trim.ToUpper = "HAYIR" Then
                    SetAppConfigNotEfis()
                    Exit Sub
                End If
            End If
            SetEfis()
        ElseIf Gonderici.EFatura Then
            SetSayiFormat()
            If LisansIrsaliye Then
                FillEfaturaTipleriData("0,2,3,4,5,8,10,11")
            Else
                FillEfaturaTipleriData("0,2,3,4,5,7,8")

            End If
        Else
            SetSayiFormat()
            FillEfaturaTipleriData("0,1,2,7")
        End If

    End Sub

    ''' <summary>
    ''' Turns Gonderici.EFis off, clears the fis credentials and forces the two default receipt
    ''' types to 0 when they fall outside 0, 1, 2 and 7. The sequence check is skipped.
    ''' </summary>
    Private Sub SetAppConfigNotEfis()
        Gonderici.EFis = False
        Gonderici.FisFirmaKodu = String.Empty
        Gonderici.FisKullaniciAdi = String.Empty
        Gonderici.FisSifre = String.Empty
        Gonderici.FisAlias = String.Empty
        If Not DefaultFisTipi.In(0, 1, 2, 7) Then
            DefaultFisTipi = 0
        End If
        If Not PosSatislarindaVarsayilanFisTuru.In(0, 1, 2, 7) Then
            PosSatislarindaVarsayilanFisTuru = 0
        End If
        If LisansIrsaliye Then
            FillEfaturaTipleriData("0,2,3,4,5,8,10,11")
        Else
            FillEfaturaTipleriData("0,2,3,4,5,7,8")
        End If
        BilgilendirEbelgeTanimlariKotrol()
    End Sub

    Private Sub BilgilendirEbelgeTanimlariKotrol()
        Using bilgilendirFrm As New BilgilendirFrm
            bilgilendirFrm.metinLabel.Text = Dil.Cevir("E_BELGE_BILGILERI_KOTROL_EDILMELI")
            bilgilendirFrm.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Copies the fis integrator and credentials into the Fatura fields, which clients such as Edm
    ''' read at login, so this must run before Instance builds a client. It then fixes both default
    ''' types to 4, applies the number format and checks the sequences.
    ''' </summary>
    Private Sub SetEfis()
        Gonderici.Entegrator = Gonderici.FisEntegratorler
        Gonderici.FaturaFirmaKodu = Gonderici.FisFirmaKodu
        Gonderici.FaturaKullaniciAdi = Gonderici.FisKullaniciAdi
        Gonderici.FaturaSifre = Gonderici.FisSifre
        Gonderici.FaturaAlias = Gonderici.FisAlias
        Sabitler.PosSatislarindaVarsayilanFisTuru = 4
        Sabitler.DefaultFisTipi = 4 'yeni fiş açılanda içeride sorulmasın diye
        If Sabitler.LisansIrsaliye Then
            Sabitler.FillEfaturaTipleriData("2,3,4,5,8,10,11")
        Else
            Sabitler.FillEfaturaTipleriData("2,3,4,5,7,8")
        End If
        SetSayiFormat()
        FisSequencesControl()
    End Sub

    ''' <summary>
    ''' For e-fatura, totals use 2 decimals and row decimals are capped at 4. With Yuvarlamasayisi 6
    ''' this gives "{0:n4}" and "{0:n2}", and the mask becomes "n4" once the wrapper is stripped.
    ''' </summary>
    Private Sub SetSayiFormat()
        If Gonderici.EFatura Then
            Sabitler.YuvarlamasayisiAlt = 2
            If Sabitler.Yuvarlamasayisi > 4 Then
                Sabitler.Yuvarlamasayisi = 4
            End If
        End If
        Sabitler.SayiFormatiSatir = "{0:n" & Sabitler.Yuvarlamasayisi.ToString & "}"
        Sabitler.SayiFormatiToplam = "{0:n" & Sabitler.YuvarlamasayisiAlt.ToString & "}"
        Sabitler.Sayi.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Sabitler.Sayi.Mask.EditMask = Sabitler.SayiFormatiSatir.Replace("{0:", "").Replace("}", "")
        Sabitler.Sayi.Mask.UseMaskAsDisplayFormat = True
        Sabitler.Sayi.AllowMouseWheel = False
    End Sub
    ''' <summary>
    ''' Only in e-fis mode, checks that the three SQL Server sequences named by ESeriNolar exist.
    ''' The first missing one ends the program.
    ''' </summary>
    Public Sub FisSequencesControl()
        If Not Gonderici.EFis Then Exit Sub
        If Not DblLocal.HasResult("SELECT name FROM sys.sequences Where name = '" & ESeriNolar.Efatura & "'").Value Then
            BilgilendirProgramiKapat(SetErrorMessage("Fatura", ESeriNolar.Efatura))
        End If
        If Not DblLocal.HasResult("SELECT name FROM sys.sequences Where name = '" & ESeriNolar.Earsiv & "'").Value Then
            BilgilendirProgramiKapat(SetErrorMessage("Arsiv", ESeriNolar.Earsiv))
        End If
        If Not DblLocal.HasResult("SELECT name FROM sys.sequences Where name = '" & ESeriNolar.Eirsaliye & "'").Value Then
            BilgilendirProgramiKapat(SetErrorMessage("İrsaliye", ESeriNolar.Eirsaliye))
        End If
    End Sub

    ''' <summary>
    ''' End terminates the whole process as soon as the dialog closes, without running further code.
    ''' </summary>
    Private Sub BilgilendirProgramiKapat(messsage As String)
        Using bilgilendirFrm As New BilgilendirFrm
            bilgilendirFrm.metinLabel.Text = messsage
            bilgilendirFrm.ShowDialog()
        End Using
        End
    End Sub

    Private Function SetErrorMessage(value As String, seri As String) As String
        Return "<color=blue><size=14>E-" & value & " Sequences bulunamadı !" & "</size></color><br>" & seri & "<br> Program  kapatılacak"
    End Function

    ''' <summary>
    ''' Gives the series prefix for a new document number. It is "_ID" for one integrator and by
    ''' default, empty for two, and otherwise comes from SeriNo or SeriNoFis depending on the
    ''' integrator and EFis.
    ''' </summary>
    Public Shared Function BelgeNoSabiti(ByVal gonderici As GondericiInfo, ByVal tip As EbelgeTuru) As String
        Select Case gonderici.Entegrator
            Case Entegratorler.DIGITAL_PLANET
                Return "_ID"
            Case Entegratorler.EDM
                Return SeriNo(gonderici, tip)
            Case Entegratorler.TURKKEP
                Return String.Empty
            Case Entegratorler.KOLAYSOFT
                Return String.Empty
            Case Entegratorler.UYUMSOFT
                If gonderici.EFis Then
                    Return SeriNoFis(tip)
                Else
                    Return SeriNo(gonderici, tip)
                End If
            Case Entegratorler.BIEN
                Return SeriNoFis(tip)
            Case Entegratorler.SUPER
                If gonderici.EFis Then
                    Return SeriNoFis(tip)
                Else
                    Return SeriNo(gonderici, tip)
                End If
            Case Else
                Return "_ID"
        End Select

    End Function

    ''' <summary>
    ''' Uses the first configured series. An empty or absent list, or an unhandled type, yields
    ''' String.Empty.
    ''' </summary>
    Private Shared Function SeriNo(ByVal gonderici As GondericiInfo, ByVal tip As EbelgeTuru) As String
        Select Case tip
            Case EbelgeTuru.Arsiv
                If gonderici.ArsivSerileri.ExNotEmptyList Then
                    Return gonderici.ArsivSerileri.Item(0)
                End If
            Case EbelgeTuru.Fatura
                If gonderici.FaturaSerileri.ExNotEmptyList Then
                    Return gonderici.FaturaSerileri.Item(0)
                End If
            Case EbelgeTuru.Adisyon
                Return ESeriNolar.Adisyon
            Case EbelgeTuru.EGiderPusulasi
                Return GiderPusulasiSeriOneki
            Case Else

        End Select
        Return String.Empty
    End Function

    ''' <summary>
    ''' Returns the same sequence names that FisSequencesControl requires, or String.Empty for other
    ''' types.
    ''' </summary>
    Private Shared Function SeriNoFis(ByVal tip As EbelgeTuru) As String
        If tip = EbelgeTuru.Arsiv Then
            Return ESeriNolar.Earsiv
        ElseIf tip = EbelgeTuru.Fatura Then
            Return ESeriNolar.Efatura
        ElseIf tip = EbelgeTuru.Adisyon Then
            Return ESeriNolar.Adisyon
        ElseIf tip = EbelgeTuru.EGiderPusulasi Then
            Return GiderPusulasiSeriOneki
        End If
        Return String.Empty
    End Function
End Class
