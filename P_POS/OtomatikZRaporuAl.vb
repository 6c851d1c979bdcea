''' <summary>
''' A single shared instance. Its settings are replaced on every GetInstance call.
''' </summary>
Public Class OtomatikZRaporuAl
    ''' <summary>
    ''' This stays MinValue until GetInstance runs, so GetInstance must be called before either
    ''' check.
    ''' </summary>
    Private Shared _otomatikZSaati As DateTime = DateTime.MinValue
    Private Shared _otomatikZYazdirilirMi As Boolean
    Private Shared _otomatikZDizaynId As Long
    ''' <summary>
    ''' This is an instance field on the one instance, and GetInstance resets it when the Z time
    ''' moves to another day. Once True, BugunuKotrolEt does nothing until then.
    ''' </summary>
    Private _bugunKiOtomatikZAlinmis As Boolean = False

    ''' <summary>
    ''' The check is for the day before the set Z time. It stops if a control record already exists
    ''' for this PC, and again if the location has nothing pending. The where table grows step by
    ''' step, so each query gets only the keys added so far.
    ''' </summary>
    Public Sub DunuKotrolEt()
        Dim where As New Hashtable
        where.Add("PC_ID", Sabitler.PcId)
        where.Add("OTOMATIK_Z_GUNU", DateAdd(DateInterval.Day, -1, _otomatikZSaati))
        If (Sabitler.DblLocal.Has("POS_OTOMATIK_Z_KOTROL", where) = True) Then Exit Sub
        where.Add("LOKASYON", Sabitler.Lokasyon)
        If Sabitler.DblLocal.Has("POS_Z_ALINACAK_BILGI_VARMI", where) = False Then Exit Sub
        where.Add("KULLANICI", Sabitler.KullaniciAd)
        Yazdir(where)
    End Sub


    Public Sub BugunuKotrolEt()
        If _bugunKiOtomatikZAlinmis = True Then Exit Sub
        ' The test above skips until the set time has passed. After that the flag is set whether
        ' or not a report was printed, so the check runs once.
        If _otomatikZSaati > Date.Now Then Exit Sub 'Otomatik z saati gelmeden yazdirma
        Dim where As New Hashtable
        where.Add("PC_ID", Sabitler.PcId)
        where.Add("OTOMATIK_Z_GUNU", _otomatikZSaati)
        If (Sabitler.DblLocal.Has("POS_OTOMATIK_Z_KOTROL", where) = False) Then
            where.Add("LOKASYON", Sabitler.Lokasyon)
            where.Add("KULLANICI", Sabitler.KullaniciAd)
            Yazdir(where)
        End If
        _bugunKiOtomatikZAlinmis = True
    End Sub

    Private Sub New()

    End Sub

    Private Shared ReadOnly Instance As New OtomatikZRaporuAl()

    Private Sub Yazdir(ByVal where As Hashtable)
        Dim dt As DataSet
        Dim raporAdi As String
        ' This stops unless this PC and location have a closed receipt with Z_NO 0.
        If Sabitler.DblLocal.HasResult("SELECT TOP 1 ID FROM POS_GECICI WHERE KAPANDI=1 AND Z_NO=0 AND PC_ID =" & PcId & " AND LOKASYON =" & Lokasyon).Value = False Then Exit Sub
        ' The Z is taken here, before the print settings are checked. So a Z number is created
        ' even when printing is off or no design id is set.
        Dim zNo As Int32 = Sabitler.DblLocal.GetInt("POS_Z_RAPORU_AL", where)

        If zNo <= 0 Then Exit Sub 'Z raporu olusacak kasada satis olmamis 

        If _otomatikZYazdirilirMi = False Then Exit Sub
        If _otomatikZDizaynId = 0 Then Exit Sub 'Dizayn Id setli degil bir sorun var raporlama hatalarina bak
        Try


            ' Only 25435891 selects the short report; every other id, listed or not, uses
            ' POS_Z_YAZ.
            Select Case _otomatikZDizaynId
                Case 25419720
                    raporAdi = "POS_Z_YAZ"
                Case 25435891
                    raporAdi = "POS_Z_YAZ_KISA"
                Case 25437365
                    raporAdi = "POS_Z_YAZ"
                Case Else
                    raporAdi = "POS_Z_YAZ"
            End Select

            dt = Sabitler.DblLocal.GetDataset(raporAdi, New Hashtable From {
                                                        {"LOKASYON", Lokasyon},
                                                        {"Z_NO", zNo},
                                                        {"PC_ID", PcId}
                                                        }, "RaporVerisi")
            ' When no dataset comes back, the SQL connection message is shown and nothing is
            ' printed.
            If IsNothing(dt) = False Then
                RaporuYazVeyaGoster(dt, "Z", BelgeDizayn.GetInstance, _otomatikZDizaynId.ToString, "Z No : " & zNo)
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.SQL_BALANTISORUNU, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                Exit Sub
            End If
        Finally

        End Try

    End Sub

    Private Sub RaporuYazVeyaGoster(ByVal dataSet As DataSet, ByVal raporTuru As String, ByVal bd As BelgeDizayn, ByVal dizaynId As String, ByVal emailIzinZNo As String)
        ' The report is opened with the OTOMATIK action, and the "Z No : n" text is passed as the
        ' last argument.
        bd.DizaynAcXveZRaporu(BelgeDizayn.Aksiyon.OTOMATIK, dizaynId, dataSet, raporTuru, emailIzinZNo)
    End Sub


    ''' <summary>
    ''' Every call overwrites the shared time, print flag and design id, then returns the same
    ''' instance.
    ''' </summary>
    Public Shared Function GetInstance(ByVal otomatikZSaati As DateTime, ByVal otomatikZYazdirilirMi As Boolean, ByVal otomatikZDizaynId As Long) As OtomatikZRaporuAl
        If otomatikZSaati.Date <> _otomatikZSaati.Date Then Instance._bugunKiOtomatikZAlinmis = False
        _otomatikZSaati = otomatikZSaati
        _otomatikZYazdirilirMi = otomatikZYazdirilirMi
        _otomatikZDizaynId = otomatikZDizaynId
        Return Instance
    End Function

End Class
