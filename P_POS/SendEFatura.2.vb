''' <summary>
''' Sends a stored receipt to the e-document service through one shared instance and reports the
''' outcome as a string. Send does nothing when e-invoicing is off or the print type is not one of
''' four e-document types. Otherwise it retries the service call, then either stores the returned
''' document number on the local temporary row or shows a failure dialog and returns a message. An
''' empty return covers both the skipped case and the successful case.
''' </summary>
Public Class SendEFatura
#Region "Tek Nesne"
    Private Shared ReadOnly Lazy As Lazy(Of SendEFatura) = New Lazy(Of SendEFatura)(Function() New SendEFatura())

    Private Sub New()

    End Sub

    Public Shared ReadOnly Property GetInstance() As SendEFatura
        Get
            Return Lazy.Value
        End Get
    End Property

#End Region

    Public Function Send(serverFisId As Long, posGeciciId As Long, Optional kacKezDenenecek As Integer = 0, Optional hasMessage As Boolean = True) As String
        If Not FactoryFatura.GetInstance.Gonderici.EFatura Then
            Return String.Empty
        End If

        Dim mesaj As String = String.Empty
        Dim kacKez As Integer

        If kacKezDenenecek = 0 Then kacKezDenenecek = 3
        Dim basimTipi = EUtil.GetFisBasimTipi(serverFisId)

        If basimTipi.In(EFaturaUtil.FisBasimTipi.Fatura, EFaturaUtil.FisBasimTipi.PerakendeSatis, EFaturaUtil.FisBasimTipi.Adisyon, EFaturaUtil.FisBasimTipi.EArsiv) Then

            Dim sonuc As EbelgeDonus
            Do
                kacKez += 1
                WaitingMessage.BekleyiciMessageSetDescription(Sabitler.SabitText.EBelgeGonderiliyor)
                ' The service is fetched again on each attempt, and a Nothing service ends Send at
                ' once with a text message and no dialog.
                Dim srv = FactoryFatura.GetInstance.Instance()
                If IsNothing(srv) Then Return "Servis tanımları kotrol edilmeli"

                sonuc = Nothing

                If basimTipi = EFaturaUtil.FisBasimTipi.Fatura Then
                    Dim militaryAlias = EUtil.GetAlias(serverFisId)

                    ' With no alias, sonuc stays Nothing, so the message is shown again on every
                    ' attempt until the limit.
                    If Not militaryAlias.ExEmpty Then
                        sonuc = srv.SendFatura(serverFisId, militaryAlias)
                    Else
                        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.DIGER, "E_BELGE_BULUNAMADI")
                    End If
                Else

                    If basimTipi = EFaturaUtil.FisBasimTipi.Adisyon Then
                        sonuc = srv.SendFatura(serverFisId, "") 'tanımsız olarak önceden ç alınmış adisyonların yeniden onaylatıyor. Successless olduğu için numarası almıyor onu belgenumarasıda  OnayEfaturaArsivAdisyon  guncelleniyor
                    Else
                        sonuc = srv.SendArsiv(serverFisId, basimTipi)
                    End If

                End If
                ' A kacKezDenenecek of zero becomes 3 above. With that limit, attempts 1 to 3
                ' continue on a Nothing result and attempt 4 exits, so the service is called up to
                ' four times.
                If Not IsNothing(sonuc) OrElse kacKez > kacKezDenenecek Then
                    Exit Do

                Else
                    WaitingMessage.BekleyiciMessageSetDescription(Sabitler.SabitText.EBelgeYenidenGonderiliyor & kacKez)
                End If

            Loop

            ' A returned result fails when it has a nonzero ErrorCode or no document number.
            ' hasMessage suppresses the dialog only here, while the Nothing case below always
            ' shows it.
            If Not IsNothing(sonuc) Then
                If sonuc.ErrorCode <> 0 OrElse sonuc.BelgeNo.ExEmpty Then
                    If hasMessage Then EntegratoreYazilamadi(sonuc.Uid)
                    mesaj = Dil.Cevir(sonuc.Uid) & " Belge göderilemedi yazılmayacak"
                    GetLog(GetType(SendEFatura).ToString).WriteError(sonuc.Uid)
                Else
                    ' Single quotes in the number are doubled so it stays one SQL literal.
                    DblLocal.SaveRow("UPDATE POS_GECICI SET ADISYON_GONDERILE_BILIR =1, BELGE_NUMARASI='" + Replace(sonuc.BelgeNo, "'", "''") + "' WHERE ID = " + posGeciciId.ToString, True)
                    WaitingMessage.BekleyiciMessageSetDescription(Sabitler.SabitText.EBelgeGonderidi)
                End If
            Else
                EntegratoreYazilamadi()
                mesaj = "ENTAGRATORE_YAZILAMDI_CIKTI_VERILEMEZ"
            End If

        End If
        Return mesaj
    End Function

    Private Sub EntegratoreYazilamadi(Optional hata As String = "")
        ' The dialog is modal, so Send waits until the user closes it, and Using disposes the form
        ' afterwards.
        Using _bilgilendirFrm As New BilgilendirFrm
            _bilgilendirFrm.EkAcikalama = Dil.Cevir(hata, True)
            _bilgilendirFrm.metinLabel.Text = Dil.Cevir("ENTAGRATORE_YAZILAMDI_CIKTI_VERILEMEZ")
            _bilgilendirFrm.ShowDialog()
        End Using
    End Sub

End Class
