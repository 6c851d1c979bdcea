' Sends the document for a server fis through the selected IEfatura on the caller's thread,
' retrying while the send returns Nothing. On success the returned BelgeNo is written to the local
' POS_GECICI row. On failure a dialog is shown and a message string goes back to the caller.
Imports System.Threading
Public Class Send

    Private Sub New()
    End Sub


    Private Shared _instance As Send
    Private Shared ReadOnly [Lock] As New Object

    Public Shared ReadOnly Property GetInstance As Send
        Get
            SyncLock [Lock]
                If IsNothing(Send._instance) Then
                    Send._instance = New Send
                End If

                Return Send._instance
            End SyncLock
        End Get
    End Property

    ''' <summary>
    ''' Returns String.Empty when neither Fatura nor Arsiv is on, when the print type is not 3, 4, 5
    ''' or 8, or after a successful send. Any other value is a message.
    ''' </summary>
    Public Function es(serverFisId As Long, posGeciciId As Long) As String

        If Not Sabitler.EConst.Fatura AndAlso Not Sabitler.EConst.Arsiv Then Return String.Empty
        Dim s = String.Empty

        Dim kez As Integer
        Dim fisTip As Integer = Sabitler.DblServer.GetInt("EXEC GET_FIS_BASIM_TIPI @FIS=" & serverFisId)
        If fisTip.In(3, 4, 5, 8) Then
            Dim x As EbelgeDonus = Nothing
            ' kez rises before each attempt, and the loop exits once x is set or kez exceeds 3. At
            ' most four sends are made: attempts 1 to 3 retry on Nothing, and attempt 4 exits
            ' regardless.
            Do
                kez += 1
                WaitingMessage.WaitingMessageSetDescription(Sabitler.SabitText.EBelgeGonderiliyor)

                Dim instance = New FactoryEFatura().Instance
                If IsNothing(instance) Then
                    Return "Servis tanımları kotrol edilmeli"
                End If
                x = Nothing
                ' Type 3 needs the ALIAS from E_FATURA_FIS_EFATURAMI. If that lookup returns
                ' nothing, x stays Nothing and the loop tries again.
                If fisTip = 3 Then
                    Using dr = Sabitler.DblServer.GetDataTableServer("EXEC E_FATURA_FIS_EFATURAMI @FIS=" & serverFisId)
                        If dr.NotNothing Then
                            x = instance.SendFatura(serverFisId, dr.Value.Rows(0)("ALIAS").ToString)
                        Else
                            Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.DIGER, "E_BELGE_BULUNAMADI", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                        End If
                    End Using
                ElseIf fisTip = 8 Then
                    x = instance.SendFatura(serverFisId, "")
                Else
                    x = instance.SendArsiv(serverFisId, fisTip)
                End If
                If Not IsNothing(x) OrElse kez > 3 Then
                    Exit Do

                Else
                    WaitingMessage.WaitingMessageSetDescription(Sabitler.SabitText.EBelgeYenidenGonderiliyor & kez)
                End If

            Loop

            If Not IsNothing(x) Then

                ' A returned result still fails when ErrorCode is non-zero or BelgeNo is empty.
                ' Its Uid is then shown, returned and logged as the error text.
                If x.ErrorCode <> 0 OrElse x.BelgeNo.ExEmpty Then
                    EntegratoreYazilamadi(x.Uid)
                    s = Sabitler.Dil.Cevir(x.Uid, False) & " Belge göderilemedi yazılmayacak"
                    Sabitler.GetLog(GetType(Send).ToString).WriteError(x.Uid)
                Else
                    ' Single quotes are doubled because BelgeNo is placed inside a SQL string
                    ' literal.
                    Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET  BELGE_NUMARASI='" & Replace(x.BelgeNo, "'", "''") & "' WHERE ID = " & posGeciciId, True)
                    WaitingMessage.WaitingMessageSetDescription(Sabitler.SabitText.EBelgeGonderidi)
                End If
            Else
                EntegratoreYazilamadi()
                s = "ENTAGRATORE_YAZILAMDI_CIKTI_VERILEMEZ"
            End If

        End If

        Return s

    End Function


    Private Sub EntegratoreYazilamadi(Optional ByVal hata As String = "")
        Using frm As New BilgilendirFrm
            frm.EkAcikalama = Sabitler.Dil.Cevir(hata, True)
            frm.metinLabel.Text = Sabitler.Dil.Cevir("ENTAGRATORE_YAZILAMDI_CIKTI_VERILEMEZ", False)
            frm.ShowDialog()
        End Using
    End Sub


End Class
