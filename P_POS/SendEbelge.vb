' Sends one server receipt as an e-document through a single shared instance and records the
' outcome. Send does nothing unless EFatura or EArsiv is set, then reads the receipt's print type
' from the server. For types 3, 4 and 5 it calls an IEfatura from FactoryEFatura, retrying while
' no response comes back. A good response has its document number written to the local POS_GECICI
' row. A failed response shows a dialog through EntegratoreYazilamadi and returns a non-empty
' text.
Imports [Shared]
Public Class SendEbelge
    Private Sub New()

    End Sub

    ''' <summary>
    ''' Built once when the type initialises; the private constructor leaves GetInstance as the only
    ''' way to reach it.
    ''' </summary>
    Private Shared ReadOnly Instance As New SendEbelge

    Public Shared ReadOnly Property GetInstance() As SendEbelge
        Get
            Return Instance
        End Get
    End Property

    ''' <summary>
    ''' An empty result means either success or that sending was skipped; any other text means no
    ''' document number was stored.
    ''' </summary>
    Public Function Send(serverFisId As Long, posGeciciId As Long) As String
        If Not EFatura AndAlso Not EArsiv Then
            Return String.Empty
        End If
        Dim sonuc As String = String.Empty
        Dim basimTipi As Integer = DblServer.GetInt("EXEC GET_FIS_BASIM_TIPI @FIS=" & serverFisId)

        ' Any other print type sends nothing and returns an empty string.
        If basimTipi.In(3, 4, 5) Then
            Dim denemeSayisi As Integer
            Dim uyeCevap As EbelgeDonus
            Dim ebelge As IEfatura
            While True
                denemeSayisi += 1
                SetDescriptionSplashScreen(SabitText.EBelgeGonderiliyor)
                ' A new sender is taken from the factory on every attempt.
                ebelge = (New FactoryEFatura()).Instance()
                uyeCevap = Nothing

                If basimTipi = 3 Then
                    Using eFaturaUyeMi As DataTable = DblServer.GetDataTableServer("EXEC E_FATURA_FIS_EFATURAMI @FIS=" & serverFisId)
                        If Not IsNothing(eFaturaUyeMi) AndAlso eFaturaUyeMi.Rows.Count > 0 Then
                            Dim user As String = eFaturaUyeMi.Rows(0)("NAME").ToString().Trim()
                            Dim exTin As String = eFaturaUyeMi.Rows(0)("ALIAS").ToString()
                            uyeCevap = ebelge.SendFatura(serverFisId, exTin)
                        Else
                            ' With no rows, uyeCevap stays Nothing, so the loop retries and this
                            ' message shows again.
                            Msg.Mesajiver(Mesajci.MesajTuru.Diger, "E_BELGE_BULUNAMADI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                        End If
                    End Using
                Else
                    uyeCevap = ebelge.SendArsiv(serverFisId, basimTipi)
                End If

                ' The counter rises before each attempt, so there are at most four tries: after
                ' three Nothing responses, the fourth sets it to 4, which is greater than 3.
                If Not IsNothing(uyeCevap) OrElse denemeSayisi > 3 Then
                    Exit While
                Else
                    SetDescriptionSplashScreen(SabitText.EBelgeYenidenGonderiliyor & denemeSayisi)
                End If
            End While
            If Not IsNothing(uyeCevap) Then
                ' An error code or a blank document number both count as failure, even when a
                ' response object exists.
                If uyeCevap.ErrorCode <> 0 OrElse String.IsNullOrWhiteSpace(uyeCevap.BelgeNo) Then
                    EntegratoreYazilamadi(Dil.Cevir(uyeCevap.Uid, False))
                    sonuc = Dil.Cevir(uyeCevap.Uid, False) & " Belge göderilemedi yazılmayacak"
                Else
                    DblLocal.SaveRow("UPDATE POS_GECICI SET  " &
"BELGE_NUMARASI='" & uyeCevap.BelgeNo.Replace("'", "''") & "' WHERE ID = " & posGeciciId, True)
                    SetDescriptionSplashScreen(SabitText.EBelgeGonderidi)
                End If
            Else
                EntegratoreYazilamadi("")
                ' Returned as the untranslated key, unlike the error branch above.
                sonuc = "ENTAGRATORE_YAZILAMDI_CIKTI_VERILEMEZ"
            End If
        End If

        Return sonuc
    End Function

    ''' <summary>
    ''' The modal dialog blocks until closed and shows the translated error above the fixed
    ''' not-written message.
    ''' </summary>
    Private Sub EntegratoreYazilamadi(Optional hata As String = "")
        Using bFrm As New BilgilendirFrm
            bFrm.metinLabel.Text = Dil.Cevir(hata, False) & vbCrLf & Dil.Cevir("ENTAGRATORE_YAZILAMDI_CIKTI_VERILEMEZ", False)
            bFrm.ShowDialog()
        End Using
    End Sub
End Class
