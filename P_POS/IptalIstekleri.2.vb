' Polls the local database for pending cancel requests and shows at most one alert for them at a
' time. A single shared instance keeps the call counter, the period and the open alert form. Start
' is meant to be called repeatedly and queries only when the counter hits the period. Close
' shortens that period to 1, so the next Start queries at once. Clicking the alert loads the
' request's id into Pos_ekrani when the sales screen is free.
Imports DevExpress.XtraBars.Alerter
Imports Extensions

Public Class MasaAdId
    Public Id As Long
    Public Ad As String
End Class

Public Class IptalIstekleri
    ''' <summary>
    ''' Lazy creates the single instance on the first GetInstance access.
    ''' </summary>
    Private Shared ReadOnly Lazy As New Lazy(Of IptalIstekleri)(Function() New IptalIstekleri())

    Private _mesaj As Mesajci

    ''' <summary>
    ''' Starting at -1 makes the first Start call reach 0, and 0 Mod 20 is 0, so the first call
    ''' queries immediately.
    ''' </summary>
    Private _count As Integer = -1

    ''' <summary>
    ''' With 20, queries happen when _count is a multiple of 20. Close sets it to 1 so any count
    ''' matches once, and it is then reset to 20.
    ''' </summary>
    Private _mod As Integer = 20

    Private _mesajForm As AlertForm

    Private Sub New()
    End Sub

    ''' <summary>
    ''' IptalIstekleri esyaninin tek ornegini dondurur
    ''' </summary>
    ''' <returns></returns>
    Public Shared ReadOnly Property GetInstance() As IptalIstekleri
        Get
            Return Lazy.Value
        End Get
    End Property

    Public Sub Start()
        ' Nothing is polled while a previous alert is still open.
        If Sabitler.Re AndAlso (IsNothing(_mesaj) OrElse _mesaj.Kapandi) Then
            _count += 1
            If _count Mod _mod = 0 Then
                _mod = 20
                Dim sonuc = DataDapper.GetValue(Of GorsonIptalIstegi)("EXEC POS_TERMINALDEN_IPTAL_BEKLEYEN", False, 120, "LOCAL")
                If Not IsNothing(sonuc) Then
                    ' A request already open in the sales screen raises no alert.
                    If SatisEkranindaAcik(sonuc.Id) Then Exit Sub
                    If IsNothing(_mesaj) Then _mesaj = New Mesajci()
                    _mesaj.Kapandi = False
                    _mesaj.ShowMessage(Mesajci.MesajTuru.DIGER, "IPTAL_BEKLEYEN_GARSON_ISTEKLERI_VAR", sonuc.ToString(), False, 2000000, "", "", "", Mesajci.MesajKonumu.SAG_UST, "", Sub(alertForm) MasayiAc(sonuc.Id, alertForm),
                                                                        Sub(alertForm) MesajFormuAcildi(alertForm))
                End If
            End If
        End If
    End Sub

    Public Sub Close()
        If Not IsNothing(_mesajForm) Then
            _mesajForm.Close()
            _mesajForm = Nothing
        End If
        _mod = 1
    End Sub

    Private Sub MesajFormuAcildi(form As AlertForm)
        _mesajForm = form
    End Sub

    Private Sub MasayiAc(id As Long, alertForm As AlertForm)
        ' Acts only when the sales screen is closed or holds Id 0, so an ongoing sale is not
        ' replaced.
        If SatisEkraniBosmu() Then
            Pos_ekrani.Yeni(Nothing, 0, 0, -1, "", "")
            Pos_ekrani.Id = id
            If Not IsNothing(alertForm) Then alertForm.Visible = False
            ' When the screen is not open, it is shown modally owned by AnaFrm and the alert is
            ' closed after the dialog returns; otherwise AlYadaBul is called on the open screen.
            If Not IsOpenedForm("Pos_ekrani") Then
                Pos_ekrani.ShowDialog(AnaFrm)
                If Not IsNothing(alertForm) Then alertForm.Close()
            Else
                Pos_ekrani.AlYadaBul()
            End If
        End If
    End Sub

    Private Function SatisEkranindaAcik(id As Long) As Boolean
        Return IsOpenedForm("Pos_ekrani") AndAlso Pos_ekrani.Id = id
    End Function

    Private Function SatisEkraniBosmu() As Boolean
        Return Not IsOpenedForm("Pos_ekrani") OrElse Pos_ekrani.Id = 0
    End Function

End Class

Class GorsonIptalIstegi
    Public Id As Long
    Public Masa As String
    Public Sebep As String
    Public Garson As String
    Public Overrides Function ToString() As String
        ' Builds the alert text: the table in red at size 12, the reason at size 14, then the
        ' waiter, separated by line breaks.
        Return "<br><size=12><color=red>" + Masa + "</color></size><br><size=14>" + Sebep + "</size><br>" + Garson
    End Function
End Class

Public Class BekleyenDto
    Public Property Id As Long
    Public Property Tutar As Decimal
    Public Property Notu As String
    Public Property Personel As String
End Class
