Imports System.Windows.Forms

''' <summary>What the P_POS tests share: message boxes closed by a timer so no test waits on one.</summary>
Friend Module Ortak
    ''' <summary>Runs the job, closing each form it opens (the program's message boxes and waiting windows).</summary>
    Friend Sub MesajlariKapat(is_ As Action, ParamArray kalsin As Form())
        Dim ana = Application.OpenForms.Cast(Of Form).Concat(kalsin).ToList()
        Using t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   For Each k In Application.OpenForms.Cast(Of Form).Where(Function(x) Not ana.Contains(x)).ToList()
                                       k.Close()
                                   Next
                               End Sub
            t.Start()
            is_()
        End Using
    End Sub

    ''' <summary>Shows the form as its callers do, closing what its Load opens.</summary>
    Friend Sub Goster(f As Form)
        MesajlariKapat(Sub()
                           f.Show()
                           Application.DoEvents()
                       End Sub, f)
    End Sub

    ''' <summary>Clicks the control: PerformClick on a shown button, else its Click raised as a press raises it (a label).</summary>
    Friend Sub Tikla(c As Control, Optional dogrudan As Boolean = False)
        If Not dogrudan AndAlso TypeOf c Is IButtonControl Then
            DirectCast(c, IButtonControl).PerformClick()
        Else
            GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, {EventArgs.Empty})
        End If
    End Sub

    Private _oturumAcik As Boolean

    ''' <summary>Opens the session as AnaFrm's Load does before the sale screen: this PC's row, the company settings,
    ''' then the cashier's login (password 123456 of 01_POS.sql). Once per run: the program keeps it in Sabitler.</summary>
    Friend Sub OturumAc()
        If _oturumAcik Then Return
        _oturumAcik = True
        Dim mesaj = String.Empty
        Xunit.Assert.True(New P_POS.PcControl().Check(mesaj), mesaj)
        P_POS.Giris.GirisKontrol()
        MesajlariKapat(Sub()
                           Using sifre As New QUALALIA.SifreGirisFrm(False)
                               Xunit.Assert.True(sifre.KullaniciBilgileriniVer("123456"))
                           End Using
                       End Sub)
    End Sub

    ''' <summary>The program's main screen, its default instance (My.Forms.AnaFrm), as the tests open it: behind the licence. Its
    ''' Load starts a worker that runs the licence check, which refuses here and ends the process, as the program's code says;
    ''' that worker is replaced by an idle one before the screen is shown.</summary>
    Friend Function AnaEkran() As P_POS.AnaFrm
        Dim forms = GetType(P_POS.AnaFrm).Assembly.GetType("P_POS.My.MyProject", True).GetProperty("Forms", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).GetValue(Nothing)
        Dim f = DirectCast(forms.GetType().GetProperty("AnaFrm").GetValue(forms), P_POS.AnaFrm)
        GetType(P_POS.AnaFrm).GetField("_WorkerTarihAlici", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(f, New System.ComponentModel.BackgroundWorker())
        Return f
    End Function

    ''' <summary>The control of that name, checked to sit on the form.</summary>
    Friend Function Uzerinde(f As Form, ad As String) As Control
        Dim c = f.Controls.Find(ad, True).FirstOrDefault()
        Xunit.Assert.True(c IsNot Nothing, f.Name & " has no " & ad)
        Return c
    End Function
End Module
