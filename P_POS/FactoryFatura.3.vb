Imports EFaturaUtil
Imports Utility
Imports Utility.Enumlar

''' <summary>
''' Chooses and configures the e-document integrator for the current location. The private
''' constructor, run once through GetInstance, loads the sender settings for Sabitler.Lokasyon and
''' then calls SetSetting. SetSetting rewrites shared Sabitler values such as allowed document
''' types, default slip types and number formats. In e-fis mode it also copies the fis credentials
''' and integrator into the fatura fields that Instance and the integrator classes read.
''' BelgeNoSabiti and its helpers return the serial prefix each integrator expects.
''' </summary>
Public Class FactoryFatura
    Public Gonderici As GondericiInfo
    Private Shared ReadOnly Lazy As Lazy(Of FactoryFatura) = New Lazy(Of FactoryFatura)(Function() New FactoryFatura())

    Public Shared ReadOnly Property GetInstance() As FactoryFatura
        Get
            Return Lazy.Value
        End Get
    End Property

    Private Sub New()
        Gonderici = GondericiManege.WithLokasyon(Sabitler.Lokasyon).Gonderici
        SetSetting()
        ' The country table is loaded only when e-invoicing is on and TaxFree.ExistsExe holds, or
        ' when YazarkasaMarkalariEctensions.Is507 holds for YazarKasaUtil.Marka.
        If (Gonderici.EFatura AndAlso TaxFree.ExistsExe) OrElse YazarkasaMarkalariEctensions.Is507(YazarKasaUtil.Marka) Then
            Sabitler.UlkerKodlarData = Sabitler.DblLocal.GetDataTable("SELECT  ID,KOD,AD FROM ULKE  ORDER BY AD").Value
        End If
    End Sub

    ''' <summary>
    ''' Because SetSetting already ran in the constructor, in e-fis mode Gonderici.Entegrator here
    ''' is the fis integrator. Any exception from the integrator factories returns Nothing instead
    ''' of being passed on.
    ''' </summary>
    Public Function Instance() As IEfatura
        Try
            Select Case Gonderici.Entegrator
                Case Entegratorler.KLAYSOFT
                    Return DigitalPlanet.GetInstance(Gonderici)
                Case Entegratorler.EDM
                    Return Edm.GetInstance(Gonderici)
                Case Entegratorler.Tumkep
                    Return TurkKep.GetInstance(Gonderici)
                Case Entegratorler.KOLAYSOFT
                    Return KolaySoft.GetInstance(Gonderici)
                Case Entegratorler.UYUMSOFT
                    Return Uyumsoft.GetInstance(Gonderici)
                Case Entegratorler.Bien
                    Return Bien.GetInstance(Gonderici)
                Case Entegratorler.Super
                    Return Super.GetInstance(Gonderici)
                ' An unknown integrator gets the same class as KLAYSOFT.
                Case Else
                    Return DigitalPlanet.GetInstance(Gonderici)
            End Select
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The three branches are e-fis, e-fatura and neither. In e-fis mode an "efis" app setting
    ''' equal to HAYIR, after trimming and upper-casing, turns e-fis back off. Otherwise the fis
    ''' credentials take over. Each branch ends with a document type list passed to
    ''' FillEfaturaTipleriData.
    ''' </summary>
    Private Sub SetSetting()
        If Gonderici.EFis Then
            If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("efis")) AndAlso System.Configuration.ConfigurationManager.AppSettings("efis").Trim.ToUpper = "HAYIR" Then
                SetAppConfigNotEfis()
            Else
                SetEfis()
            End If
        Else
            If Gonderici.EFatura Then
                SetSayiFormat()
                If Sabitler.LisansIrsaliye Then
                    ' An irsaliye licence adds types 10 and 11 and drops 7.
                    Sabitler.FillEfaturaTipleriData("0,2,3,4,5,8,10,11")
                Else
                    Sabitler.FillEfaturaTipleriData("0,2,3,4,5,7,8")
                End If
            Else
                SetSayiFormat()
                Sabitler.FillEfaturaTipleriData("0,1,2,7")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Turns e-fis off, clears the e-fis credentials and resets any default slip type outside 0,
    ''' 1, 2 and 7 to 0, then asks the user to check the e-document settings.
    ''' </summary>
    Private Sub SetAppConfigNotEfis()
        Gonderici.EFis = False
        Gonderici.FisFirmaKodu = String.Empty
        Gonderici.FisKullaniciAdi = String.Empty
        Gonderici.FisSifre = String.Empty
        Gonderici.FisAlias = String.Empty
        If Not Sabitler.DefaultFisTipi.In(0, 1, 2, 7) Then Sabitler.DefaultFisTipi = 0
        If Not Sabitler.PosSatislarindaVarsayilanFisTuru.In(0, 1, 2, 7) Then Sabitler.PosSatislarindaVarsayilanFisTuru = 0
        If Sabitler.LisansIrsaliye Then
            Sabitler.FillEfaturaTipleriData("0,2,3,4,5,8,10,11")
        Else
            Sabitler.FillEfaturaTipleriData("0,2,3,4,5,7,8")
        End If
        SetSayiFormat()
        BilgilendirEbelgeTanimlariKotrol()
    End Sub

    Private Sub BilgilendirEbelgeTanimlariKotrol()
        Using frm As New BilgilendirFrm
            frm.metinLabel.Text = Sabitler.Dil.Cevir("E_BELGE_BILGILERI_KOTROL_EDILMELI", False)
            frm.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Makes the e-fis integrator and credentials the active fatura settings. It forces the default
    ''' slip types to 4 and leaves 0 out of the allowed list. It ends by checking the required
    ''' sequences, which can end the program.
    ''' </summary>
    Private Sub SetEfis()
        Gonderici.Entegrator = Gonderici.FisEntegratorler
        Gonderici.FaturaFirmaKodu = Gonderici.FisFirmaKodu
        Gonderici.FaturaKullaniciAdi = Gonderici.FisKullaniciAdi
        Gonderici.FaturaSifre = Gonderici.FisSifre
        Gonderici.FaturaAlias = Gonderici.FisAlias
        Sabitler.PosSatislarindaVarsayilanFisTuru = 4
        Sabitler.DefaultFisTipi = 4
        If Sabitler.LisansIrsaliye Then
            Sabitler.FillEfaturaTipleriData("2,3,4,5,8,10,11")
        Else
            Sabitler.FillEfaturaTipleriData("2,3,4,5,7,8")
        End If
        SetSayiFormat()
        FisSequencesControl()
    End Sub
    ''' <summary>
    ''' In e-fatura mode, totals use 2 decimals and line values at most 4. For example,
    ''' Yuvarlamasayisi 6 becomes 4, which gives the line format "{0:n4}" with edit mask "n4" and
    ''' the total format "{0:n2}".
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
    ''' Each of the three serial sequences must exist in the local database. The first one missing
    ''' shows its message and ends the process, so the checks after it never run.
    ''' </summary>
    Public Sub FisSequencesControl()
        If Gonderici.EFis Then
            If Not Sabitler.DblLocal.HasResult("SELECT name FROM sys.sequences Where name = '" & Sabitler.ESeriNolar.Efatura & "'").Value Then
                BilgilendirProgramiKapat(SetErrorMessage("Fatura", Sabitler.ESeriNolar.Efatura))
            End If
            If Not Sabitler.DblLocal.HasResult("SELECT name FROM sys.sequences Where name = '" & Sabitler.ESeriNolar.Earsiv & "'").Value Then
                BilgilendirProgramiKapat(SetErrorMessage("Arsiv", Sabitler.ESeriNolar.Earsiv))
            End If
            If Not Sabitler.DblLocal.HasResult("SELECT name FROM sys.sequences Where name = '" & Sabitler.ESeriNolar.Eirsaliye & "'").Value Then
                BilgilendirProgramiKapat(SetErrorMessage("İrsaliye", Sabitler.ESeriNolar.Eirsaliye))
            End If
        End If
    End Sub

    ''' <summary>
    ''' The bare End statement terminates the whole application once the dialog is closed.
    ''' </summary>
    Private Sub BilgilendirProgramiKapat(messsage As String)
        Using frm As New BilgilendirFrm
            frm.metinLabel.Text = messsage
            frm.ShowDialog()
        End Using
        End
    End Sub

    Private Function SetErrorMessage(value As String, seri As String) As String
        ' The colour, size and break tags format the text for the form's label.
        Return "<color=blue><size=14>E-" & value & " Sequences bulunamadı !</size></color><br>" & seri & "<br> Program  kapatılacak"
    End Function

    ''' <summary>
    ''' Returns "_ID" for KLAYSOFT and unknown integrators and an empty string for Tumkep and
    ''' KOLAYSOFT. EDM always uses the sender's configured series. UYUMSOFT and Super use the fixed
    ''' e-fis series when EFis is set and the sender's series otherwise. Bien always uses the fixed
    ''' e-fis series.
    ''' </summary>
    Public Shared Function BelgeNoSabiti(gonderici As GondericiInfo, tip As EbelgeTuru) As String
        Select Case gonderici.Entegrator
            Case Entegratorler.KLAYSOFT
                Return "_ID"
            Case Entegratorler.EDM
                Return SeriNo(gonderici, tip)
            Case Entegratorler.Tumkep
                Return String.Empty
            Case Entegratorler.KOLAYSOFT
                Return String.Empty
            Case Entegratorler.UYUMSOFT
                If gonderici.EFis Then
                    Return SeriNoFis(tip)
                Else
                    Return SeriNo(gonderici, tip)
                End If
            Case Entegratorler.Bien
                Return SeriNoFis(tip)
            Case Entegratorler.Super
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
    ''' Uses the first configured series for archive and invoice types. An empty list, or any other
    ''' document type, falls through to an empty string.
    ''' </summary>
    Private Shared Function SeriNo(gonderici As GondericiInfo, tip As EbelgeTuru) As String
        Select Case tip
            Case EbelgeTuru.EARSIV
                If gonderici.ArsivSerileri.ExNotEmptyList Then
                    Return gonderici.ArsivSerileri(0)
                End If
            Case EbelgeTuru.EFATURA
                If gonderici.FaturaSerileri.ExNotEmptyList Then
                    Return gonderici.FaturaSerileri(0)
                End If
            Case EbelgeTuru.EADISYON
                Return Sabitler.ESeriNolar.Adisyon
        End Select
        Return String.Empty
    End Function

    Private Shared Function SeriNoFis(tip As EbelgeTuru) As String
        If tip = EbelgeTuru.EARSIV Then
            Return Sabitler.ESeriNolar.Earsiv
        ElseIf tip = EbelgeTuru.EFATURA Then
            Return Sabitler.ESeriNolar.Efatura
        ElseIf tip = EbelgeTuru.EADISYON Then
            Return Sabitler.ESeriNolar.Adisyon
        End If
        Return String.Empty
    End Function
End Class
