''' <summary>
''' Runs the automatic Z report as a single shared instance. GetInstance overwrites the shared
''' schedule, print flag and design id on every call and returns that instance. BugunuKotrolEt
''' handles today once the scheduled time has passed, and DunuKotrolEt checks the day before. Both
''' build a filter Hashtable and hand it to Yazdir, which needs closed documents without a Z number.
''' Yazdir takes a Z number from POS_Z_RAPORU_AL and, if printing is enabled, prints or shows the
''' report with the chosen design.
''' </summary>
Public class OtomatikZRaporuAl
    ''' <summary>
    ''' GetInstance must set this before DunuKotrolEt runs, since subtracting a day from MinValue
    ''' throws.
    ''' </summary>
    Private Shared _otomatikZSaati As DateTime = DateTime.MinValue
    Private shared _otomatikZYazdirilirMi As Boolean
    Private Shared _otomatikZDizaynId As Long
    ''' <summary>
    ''' No shown code resets this, so the daily check runs at most once for the life of the single
    ''' instance.
    ''' </summary>
    Private _bugunKiOtomatikZAlinmis As Boolean = False
    Private Shared ReadOnly Instance As OtomatikZRaporuAl = New OtomatikZRaporuAl()

    Public Sub DunuKotrolEt()
        ' The filter grows with each step: the control lookup sees only PC and day, the
        ' pending-data check adds LOKASYON, and Yazdir also receives KULLANICI.
        Dim where As Hashtable = New Hashtable() From {
            {
                "PC_ID", PcId},
            {
                "OTOMATIK_Z_GUNU", DateAdd(DateInterval.Day, -1, _otomatikZSaati)}
            }

        If Not DblLocal.IsFind("POS_OTOMATIK_Z_KOTROL" , where) Then
            where.Add("LOKASYON", Lokasyon)
            If  DblLocal.IsFind("POS_Z_ALINACAK_BILGI_VARMI", where) Then
                where.Add("KULLANICI", KullaniciAd)
                Yazdir(where)
            End If
        End If
    End Sub

    Public Sub BugunuKotrolEt()
        If Not _bugunKiOtomatikZAlinmis AndAlso _otomatikZSaati <= DateTime.Now Then
            Dim where As Hashtable = New Hashtable() From {
                {"PC_ID", PcId}, 
                {"OTOMATIK_Z_GUNU", _otomatikZSaati}
            }
            If Not DblLocal.IsFind("POS_OTOMATIK_Z_KOTROL" , where) Then
                where.Add("LOKASYON", Lokasyon)
                where.Add("KULLANICI", KullaniciAd)
                Yazdir(where)
            End If
            ' The flag is set even when a control record already existed, so later calls skip the
            ' lookup.
            _bugunKiOtomatikZAlinmis=true
        End If
    End Sub

    Private Sub Yazdir(where As Hashtable)
        ' Goes on only if this PC and location have at least one closed document with Z_NO 0.
        If DblLocal.IsFind("SELECT TOP 1 ID FROM POS_GECICI WHERE KAPANDI=1 AND Z_NO=0 AND PC_ID =" & PcId & " AND LOKASYON =" & Lokasyon) Then
            Dim z_no As Integer = DblLocal.GetInt("POS_Z_RAPORU_AL", where)
            ' A z_no of 0 or less, printing turned off, or design id 0 stops here.
            If z_no > 0 AndAlso _otomatikZYazdirilirMi AndAlso _otomatikZDizaynId <> 0 Then
                Dim raporAdi As String
                ' The design id picks the report procedure; only 25435891 selects the short one,
                ' and any other id uses POS_Z_YAZ.
                Select Case _otomatikZDizaynId
                    Case 25419720, 25437365
                         raporAdi = "POS_Z_YAZ"
                    Case 25435891
                         raporAdi = "POS_Z_YAZ_KISA"
                    Case Else
                         raporAdi = "POS_Z_YAZ"
                End Select

                Dim dataSet As DataSet = DblLocal.GetDataset(raporAdi , _
                                                             New Hashtable() From {
                                                                {"LOKASYON",Lokasyon}, 
                                                                {"Z_NO", z_no}, 
                                                                {"PC_ID",pcId}
                                                             },
                                                             "RaporVerisi")
                If Not IsNothing(dataSet) Then
                    RaporuYazVeyaGoster(dataSet, _
                                                 "Z", _
                                                 new BelgeDizayn(), _
                                                 _otomatikZDizaynId.ToString() ,
                                                 "Z No : " & z_no)
                Else
                    Msg.Mesajiver(Mesajci.MesajTuru.SqlBalantisorunu,"",  "" ,False,2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                End If
            End If
        End If
    End Sub

    Private Sub RaporuYazVeyaGoster(ByVal dataSet As DataSet, ByVal raporTuru As String, ByVal bd As BelgeDizayn, ByVal dizaynId As String, ByVal emailIzinZNo As String)
        ' Cash register brand 2 uses the Pbt990 action, and every other value uses Otomatik.
        If YazarkasaMarkasi <> 2 Then
            bd.DizaynAcXveZRaporu(BelgeDizayn.Aksiyon.Otomatik , dizaynId, dataSet, raporTuru, emailIzinZNo)
        Else
            bd.DizaynAcXveZRaporu(BelgeDizayn.Aksiyon.Pbt990 , dizaynId, dataSet, raporTuru, emailIzinZNo)
        End If
    End Sub

    Private Sub New()
    End Sub

    Public shared Function GetInstance(ByVal otomatikZSaati As DateTime , _
                                       ByVal otomatikZYazdirilirMi As Boolean , _
                                       ByVal otomatikZDizaynId As Long) As OtomatikZRaporuAl
        _otomatikZSaati = otomatikZSaati
        _otomatikZYazdirilirMi=otomatikZYazdirilirMi
        _otomatikZDizaynId =  otomatikZDizaynId

        Return Instance
    End Function
End Class
