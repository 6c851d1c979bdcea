Imports DevExpress.XtraBars.Alerter

Public Class IptalIstekleri

    Private Sub New()
    End Sub

    Private _mesaj As Mesajci
    Private _count As Integer = -1
    Const modCons As Integer = 20
    Private _mod As Integer = modCons
    Private _mesajForm As AlertForm

    ''' <summary>
    ''' Lazy singleton: the private constructor means every caller shares the one instance, and with
    ''' it the poll counter and the open alert.
    ''' </summary>
    Private Shared ReadOnly Lazy As Lazy(Of IptalIstekleri) =
            New Lazy(Of IptalIstekleri)(Function() New IptalIstekleri())

    Public Shared ReadOnly Property GetInstance As IptalIstekleri
        Get
            Return Lazy.Value
        End Get
    End Property


    ''' <summary>
    ''' Called repeatedly; it queries the database only when _count Mod _mod is 0. _count starts at
    ''' -1, so the first call queries, and after that every 20th call does.
    ''' </summary>
    Public Sub Start()
        ' Skips polling while an existing message has not yet been marked Kapandi.
        If Not Sabitler.Re OrElse (Not IsNothing(_mesaj) AndAlso Not _mesaj.Kapandi) Then Return
        Dim sr As GorsonIptalIstegi
        _count += 1
        If _count Mod _mod <> 0 Then Return
        ' This resets the interval after a Close set it to 1. For example, if Close runs and the
        ' next call brings _count to 7, that call queries because 7 Mod 1 is 0. The following
        ' query then comes at _count 20, which is 13 calls later.
        _mod = modCons
        ' Yields one pending request, or Nothing when there is none.
        sr = DataDapper.GetValue(Of GorsonIptalIstegi)("EXEC POS_TERMINALDEN_IPTAL_BEKLEYEN", False, 120, "LOCAL")
        If IsNothing(sr) Then Return

        ' No alert is raised when the sale screen already shows this table.
        If SatisEkranindaAcik(sr.Id) Then Return
        If IsNothing(_mesaj) Then _mesaj = New Mesajci()
        _mesaj.Kapandi = False
        ' The first callback stores the shown alert so Close can reach it. Clicking the alert
        ' opens the table.
        _mesaj.ShowMessage(Mesajci.MesajTuru.DIGER, "IPTAL_BEKLEYEN_GARSON_ISTEKLERI_VAR", sr.ToString, False,
           2000000,
           "",
           "",
           "",
           Mesajci.MesajKonumu.SAG_UST, "",
           Nothing,
           Sub(alertForm) MesajFormuAcildi(alertForm),
           Sub(alertForm) MasayiAc(sr.Id, alertForm))
    End Sub


    Public Sub Close()
        If Not IsNothing(_mesajForm) Then
            _mesajForm.Close()
            _mesajForm = Nothing

        End If
        ' With a modulus of 1, the next Start call polls at once.
        _mod = 1
    End Sub

    Private Sub MesajFormuAcildi(form As AlertForm)
        _mesajForm = form
    End Sub

    ''' <summary>
    ''' Does nothing unless the sale screen is closed or has Id 0. When the screen is closed, it
    ''' opens modally over AnaFrm and the alert closes once the dialog returns. Otherwise AlYadaBul
    ''' is used.
    ''' </summary>
    Private Sub MasayiAc(id As Int64, alertForm As AlertForm)
        If Not SatisEkraniBosmu() Then Return
        Pos_ekrani.Yeni(Nothing, 0L, 0L, -1, "", "", False)
        Pos_ekrani.Id = id
        If Not IsNothing(alertForm) Then alertForm.Visible = False
        If Not IsOpenedForm("Pos_ekrani") Then
            Pos_ekrani.ShowDialog(AnaFrm)
            If Not IsNothing(alertForm) Then alertForm.Close()
        Else
            Pos_ekrani.AlYadaBul()
        End If

    End Sub

    Private Function SatisEkranindaAcik(id As Int64) As Boolean
        If Not IsOpenedForm("Pos_ekrani") Then Return False
        Return Pos_ekrani.Id = id

    End Function

    Private Function SatisEkraniBosmu() As Boolean
        If Not IsOpenedForm("Pos_ekrani") Then Return True
        Return Pos_ekrani.Id = 0
    End Function

End Class

Class GorsonIptalIstegi
    Public Id As Int64
    Public Masa As String
    Public Sebep As String
    Public Garson As String

    Public Overrides Function ToString() As String
        ' Builds the alert text: the table in red at size 12, the reason at size 14, then the
        ' waiter.
        Return $"<br><size=12><color=red>{Masa}</color></size><br><size=14>{Sebep}</size><br>{Garson}"
    End Function


End Class
