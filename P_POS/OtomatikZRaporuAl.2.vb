''' <summary>
''' Runs the automatic Z report for this PC as a single instance, whose time, print flag and design
''' id live in shared fields set by GetInstance. Callers get the instance from GetInstance and then
''' call BugunuKotrolEt or DunuKotrolEt. Each checks POS_OTOMATIK_Z_KOTROL for this PC and day, and
''' when no row is found it calls Yazdir. Yazdir requires a closed POS_GECICI row with Z_NO 0 for
''' this PC and location, and it gets a Z number from POS_Z_RAPORU_AL. If printing is on and a
''' design id is set, it loads the report data and hands it to BelgeDizayn.
''' </summary>
Public Class OtomatikZRaporuAl

  Private Shared _otomatikZYazdirilirMi As Boolean
  Private Shared _otomatikZSaati As DateTime = Date.MinValue
  Private Shared _otomatikZDizaynId As Long
  ''' <summary>
  ''' Once True, BugunuKotrolEt does nothing more for the life of the instance. Nothing in this
  ''' class sets it back to False.
  ''' </summary>
  Private _bugunKiOtomatikZAlinmis As Boolean = False
  Private Shared ReadOnly Instance As New OtomatikZRaporuAl
  ''' <summary>
  ''' Looks at the day before the configured time. If GetInstance has not set a time, the field is
  ''' Date.MinValue and subtracting a day raises an error.
  ''' </summary>
  Public Sub DunuKotrolEt()
    Dim where As New Hashtable From {
          {"PC_ID", Sabitler.PcId},
          {"OTOMATIK_Z_GUNU", DateAdd(DateInterval.Day, -1, _otomatikZSaati)}
        }

    If (Not Sabitler.DblLocal.Has("POS_OTOMATIK_Z_KOTROL", where)) Then

      ' The same table gains LOKASYON before the second check and KULLANICI before Yazdir, so each
      ' query receives the keys added so far.
      where.Add("LOKASYON", Sabitler.Lokasyon)
      If (Sabitler.DblLocal.Has("POS_Z_ALINACAK_BILGI_VARMI", where)) Then
        where.Add("KULLANICI", Sabitler.KullaniciAd)
        Yazdir(where)
      End If

    End If
  End Sub

  Public Sub BugunuKotrolEt()


    If (Not _bugunKiOtomatikZAlinmis) Then

      ' The flag is set even when a control row already exists, so today is checked only once
      ' after the time has passed.
      If (_otomatikZSaati <= Date.Now()) Then
        Dim where As New Hashtable From {
          {"PC_ID", Sabitler.PcId},
          {"OTOMATIK_Z_GUNU", _otomatikZSaati}
        }

        If (Not Sabitler.DblLocal.Has("POS_OTOMATIK_Z_KOTROL", where)) Then
          where.Add("LOKASYON", Sabitler.Lokasyon)
          where.Add("KULLANICI", Sabitler.KullaniciAd)
          Yazdir(where)
        End If
        _bugunKiOtomatikZAlinmis = True
      End If

    End If

  End Sub

  Private Sub Yazdir(where As Hashtable)
    If (Sabitler.DblLocal.HasResult("SELECT TOP 1 ID FROM POS_GECICI WHERE KAPANDI=1 AND Z_NO=0 AND PC_ID =" & Sabitler.PcId & " AND LOKASYON =" & Sabitler.Lokasyon).Value) Then
      Dim zNo As Integer = Sabitler.DblLocal.GetInt("POS_Z_RAPORU_AL", where)
      ' Only a positive Z number leads on to printing.
      If (zNo > 0) Then
        If (_otomatikZYazdirilirMi) Then
          If (_otomatikZDizaynId <> 0) Then

            Dim spAdi As String
            ' Only design id 25435891 selects POS_Z_YAZ_KISA. The two listed ids and every other
            ' id use POS_Z_YAZ.
            Select Case _otomatikZDizaynId
              Case 25437365, 25419720
                spAdi = "POS_Z_YAZ"
              Case 25435891
                spAdi = "POS_Z_YAZ_KISA"
              Case Else
                spAdi = "POS_Z_YAZ"
            End Select

            Dim dataSet = Sabitler.DblLocal.GetDataset(spAdi, New Hashtable From {{"LOKASYON", Sabitler.Lokasyon}, {"Z_NO", zNo}, {"PC_ID", Sabitler.PcId}}, "RaporVerisi")

            If (Not IsNothing(dataSet)) Then
              RaporuYazVeyaGoster(dataSet, "Z", BelgeDizayn.GetInstance, _otomatikZDizaynId.ToString, "Z No : " & zNo)
            Else
              ' A missing dataset only shows the SQL connection message for 2000 and prints
              ' nothing.
              Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.SQL_BALANTISORUNU, "", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            End If

          End If
        End If
      End If
    End If
  End Sub

  Private Sub RaporuYazVeyaGoster(dataSet As DataSet, raporTuru As String, bd As BelgeDizayn, dizaynId As String, emailIzinZNo As String)
    bd.DizaynAcXveZRaporu(BelgeDizayn.Aksiyon.OTOMATIK, dizaynId, dataSet, raporTuru, emailIzinZNo)
  End Sub


  Private Sub New()
  End Sub

  ''' <summary>
  ''' Every call overwrites the shared settings, so the values from the last call apply to all
  ''' holders of the instance.
  ''' </summary>
  Public Shared Function GetInstance(otomatikZSaati As DateTime, otomatikZYazdirilirMi As Boolean, otomatikZDizaynId As Long) As OtomatikZRaporuAl
    _otomatikZSaati = otomatikZSaati
    _otomatikZYazdirilirMi = otomatikZYazdirilirMi
    _otomatikZDizaynId = otomatikZDizaynId
    Return Instance
  End Function

End Class
