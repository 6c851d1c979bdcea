Imports P_POS.Mesajci
Imports Extensions

''' <summary>
''' Sends a sale to whichever integrator FactoryFatura provides and records the outcome in the local
''' POS_GECICI row. Send handles the e-invoice, e-archive and adisyon print types, and SendIrsaliye
''' handles dispatch notes. Both do nothing when e-invoicing is switched off. Otherwise they read
''' the print type of the server receipt and call the integrator in a retry loop until it returns a
''' result. They then either save the document number or open a blocking warning dialog. Each
''' returns an empty string on success or when nothing applies, and a message otherwise. The single
''' instance from GetInstance keeps no state between calls.
''' </summary>
Public Class SendEFatura
    Private Shared ReadOnly Lazy As New Lazy(Of SendEFatura)(Function() New SendEFatura())

    Public Shared ReadOnly Property GetInstance() As SendEFatura
        Get
            Return Lazy.Value
        End Get
    End Property

    Private Sub New()
    End Sub

    Public Function Send(serverFisId As Long, posGeciciId As Long, Optional kacKezDenenecek As Integer = 0, Optional hasMessage As Boolean = True) As String
        If FactoryFatura.GetInstance.Gonderici.EFatura = False Then Return String.Empty
        ' The default of 0 becomes 3.
        If kacKezDenenecek = 0 Then kacKezDenenecek = 3
        Dim result As String = String.Empty
        Dim belgeBasimTipi As Integer = EUtil.GetFisBasimTipi(serverFisId)
        ' EARSIV_SMS is not in this list, so Send does nothing for such receipts and returns an
        ' empty string.
        If belgeBasimTipi.In({EFaturaUtil.FisBasimTipi.EFATURA, EFaturaUtil.FisBasimTipi.EARSIV_EMAIL, EFaturaUtil.FisBasimTipi.EARSIV_KAGIT, EFaturaUtil.FisBasimTipi.EADISYON}) Then
            Dim kactimdenendi As Integer

            Dim ebelge As IEfatura
            Dim eBelgeDonus As EbelgeDonus

            Do While True
                kactimdenendi += 1
                WaitingMessage.BekleyiciMessageSetDescription(SabitText.EBelgeGonderiliyor)
                ' The integrator is fetched again on every attempt. If the factory gives Nothing,
                ' the method returns at once with a message and no dialog.
                ebelge = FactoryFatura.GetInstance.Instance
                If IsNothing(ebelge) Then
                    Return "Servis tanımları kotrol edilmeli"
                End If
                eBelgeDonus = Nothing
                If belgeBasimTipi = EFaturaUtil.FisBasimTipi.EFATURA Then
                    Dim aliasV = EUtil.GetAlias(serverFisId)
                    ' With no alias, only a message is shown and eBelgeDonus stays Nothing. The
                    ' alias is then looked up again and the message repeated on each retry.
                    If Not aliasV.ExEmpty Then
                        eBelgeDonus = ebelge.SendFatura(serverFisId, aliasV)
                    Else
                        Msg.ShowMessage(MesajTuru.DIGER, "E_BELGE_BULUNAMADI")
                    End If
                ElseIf belgeBasimTipi = EFaturaUtil.FisBasimTipi.EADISYON Then
                    ' Adisyon receipts go through SendFatura with an empty alias, not through
                    ' SendAdisyon.
                    eBelgeDonus = ebelge.SendFatura(serverFisId, "")
                Else
                    eBelgeDonus = ebelge.SendArsiv(serverFisId, belgeBasimTipi)
                End If
                ' Attempts stop at the first non-Nothing result or after kacKezDenenecek+1 tries.
                ' With 3, attempts 1 to 3 that return Nothing retry (3>3 is false), and attempt 4
                ' exits whatever it returns.
                If Not IsNothing(eBelgeDonus) OrElse kactimdenendi > kacKezDenenecek Then Exit Do

                WaitingMessage.BekleyiciMessageSetDescription(SabitText.EBelgeYenidenGonderiliyor & kactimdenendi)
            Loop

            If Not IsNothing(eBelgeDonus) Then
                ' A result counts as sent only when ErrorCode is 0 and BelgeNo is not ExEmpty. The
                ' integrators put the error text in Uid, and here it is shown, translated into the
                ' return value and logged.
                If eBelgeDonus.ErrorCode <> 0 OrElse eBelgeDonus.BelgeNo.ExEmpty Then
                    If hasMessage Then
                        EntegratoreYazilamadi(eBelgeDonus.Uid)
                    End If
                    result = Dil.Cevir(eBelgeDonus.Uid, False) & " Belge göderilemedi yazılmayacak"
                    GetLog(GetType(SendEFatura).ToString).WriteError(eBelgeDonus.Uid)
                Else
                    ' Marks the temporary sale row as sendable and stores the document number,
                    ' with single quotes doubled so the number fits inside the SQL string literal.
                    DblLocal.SaveRow("UPDATE POS_GECICI SET ADISYON_GONDERILE_BILIR =1, BELGE_NUMARASI='" & Replace(eBelgeDonus.BelgeNo, "'", "''") & "' WHERE ID = " & posGeciciId, True)
                    WaitingMessage.BekleyiciMessageSetDescription(SabitText.EBelgeGonderidi)
                End If
            Else
                ' Reached only when every attempt returned Nothing.
                EntegratoreYazilamadi("")
                result = "ENTAGRATORE_YAZILAMDI_CIKTI_VERILEMEZ"
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Follows the same flow as Send, but only for the IRSALIYE print type and through the
    ''' integrator's SendIrsaliye.
    ''' </summary>
    Public Function SendIrsaliye(serverFisId As Long, posGeciciId As Long, Optional kacKezDenenecek As Integer = 0, Optional hasMessage As Boolean = True) As String

        If FactoryFatura.GetInstance.Gonderici.EFatura = False Then Return String.Empty
        If kacKezDenenecek = 0 Then kacKezDenenecek = 3
        Dim result As String = String.Empty
        Dim belgeBasimTipi As Integer = EUtil.GetFisBasimTipi(serverFisId)
        If belgeBasimTipi = EFaturaUtil.FisBasimTipi.IRSALIYE Then
            Dim kactimdenendi As Integer

            Dim ebelge As IEfatura
            Dim eBelgeDonus As EbelgeDonus

            Do While True
                kactimdenendi += 1
                WaitingMessage.BekleyiciMessageSetDescription(SabitText.EBelgeGonderiliyor)
                ebelge = FactoryFatura.GetInstance.Instance
                If IsNothing(ebelge) Then
                    Return "Servis tanımları kotrol edilmeli"
                End If

                ' KolaySoft returns Nothing here, so with it every attempt runs. TurkKep returns
                ' an empty EbelgeDonus, which ends the loop after one attempt.
                eBelgeDonus = ebelge.SendIrsaliye(serverFisId, belgeBasimTipi)

                If Not IsNothing(eBelgeDonus) OrElse kactimdenendi > kacKezDenenecek Then Exit Do

                WaitingMessage.BekleyiciMessageSetDescription(SabitText.EBelgeYenidenGonderiliyor & kactimdenendi)
            Loop

            If Not IsNothing(eBelgeDonus) Then
                If eBelgeDonus.ErrorCode <> 0 OrElse eBelgeDonus.BelgeNo.ExEmpty Then
                    If hasMessage Then
                        EntegratoreYazilamadi(eBelgeDonus.Uid)
                    End If
                    result = Dil.Cevir(eBelgeDonus.Uid, False) & " Belge göderilemedi yazılmayacak"
                    GetLog(GetType(SendEFatura).ToString).WriteError(eBelgeDonus.Uid)
                Else
                    DblLocal.SaveRow("UPDATE POS_GECICI SET ADISYON_GONDERILE_BILIR =1, BELGE_NUMARASI='" & Replace(eBelgeDonus.BelgeNo, "'", "''") & "' WHERE ID = " & posGeciciId, True)
                    WaitingMessage.BekleyiciMessageSetDescription(SabitText.EBelgeGonderidi)
                End If
            Else
                EntegratoreYazilamadi("")
                result = "ENTAGRATORE_YAZILAMDI_CIKTI_VERILEMEZ"
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Shows a modal dialog that blocks until staff close it. The translated error text goes into
    ''' the extra explanation, below the fixed "cannot print" notice.
    ''' </summary>
    Private Sub EntegratoreYazilamadi(Optional ByVal hata As String = "")
        Using bw As New BilgilendirFrm
            bw.EkAcikalama = Sabitler.Dil.Cevir(hata, True)
            bw.metinLabel.Text = Sabitler.Dil.Cevir("ENTAGRATORE_YAZILAMDI_CIKTI_VERILEMEZ", False)
            bw.ShowDialog()
        End Using
    End Sub

End Class
