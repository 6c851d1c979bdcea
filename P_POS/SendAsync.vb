' Sends the document for a fis only when GetStatus on its uid returns 0, and records the outcome
' on the local POS_GECICI row through POS_GECICI_EGONDER_UPDATE. Send calls SendWork directly on
' the caller's thread once a connection is found, with no retry and no dialog. CheckStatusServer
' instead asks a server procedure for an existing number and marks the row accepted when a valid
' one comes back.
Imports System.Threading
Public Class SendAsync

    Private Sub New()
    End Sub

    Private Shared _instance As SendAsync
    Private Shared ReadOnly [Lock] As New Object

    Public Shared ReadOnly Property GetInstance As SendAsync
        Get
            SyncLock [Lock]
                If IsNothing(SendAsync._instance) Then
                    SendAsync._instance = New SendAsync
                End If

                Return SendAsync._instance
            End SyncLock
        End Get
    End Property


    ''' <summary>
    ''' Carries the server fis id, the uid and the local POS_GECICI id to SendWork.
    ''' </summary>
    Private Class SendInfo
        Public Id As Long = 0
        Public Uid As String
        Public PosGecici As Long = 0
    End Class

    Public Sub Send(ByVal fis As Long, ByVal posGecici As Long, ByVal uid As String)
        If InternetConnection.GetInstance.IsConnededNet() Then
            SendWork(New SendInfo() With {.Id = fis, .PosGecici = posGecici, .Uid = uid})
        End If
    End Sub

    Private Sub SendWork(ByVal param As SendInfo)
        Try
            If Not Sabitler.EConst.Fatura AndAlso Not Sabitler.EConst.Arsiv Then Exit Sub

            Dim instance = New FactoryEFatura().Instance
            If IsNothing(instance) Then Exit Sub


            Dim list As New StatusList()
            list.Add(param.PosGecici, param.Uid)
            ' A non-zero GetStatus result stops here, with no send and no status update.
            If instance.GetStatus(list) <> 0 Then
                Exit Sub
            End If


            Dim fisTip As Integer = Sabitler.DblServer.GetInt("EXEC GET_FIS_BASIM_TIPI @FIS=" & param.Id)
            If fisTip.In(3, 4, 5, 8) Then
                Dim r As EbelgeDonus = Nothing
                If fisTip = 3 Then
                    Using dr = Sabitler.DblServer.GetDataTableServer("EXEC E_FATURA_FIS_EFATURAMI @FIS=" & param.Id)
                        If dr.NotNothing Then
                            r = instance.SendFatura(param.Id, dr.Value.Rows(0)("ALIAS").ToString)
                        End If
                    End Using
                ElseIf fisTip = 8 Then
                    r = instance.SendFatura(param.Id, "")
                Else
                    r = instance.SendArsiv(param.Id, fisTip)
                End If

                ' Only ErrorCode decides success here, so an empty BelgeNo is still written and
                ' marked Kabul.
                If Not IsNothing(r) Then
                    If r.ErrorCode = 0 Then
                        Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET  BELGE_NUMARASI='" & Replace(r.BelgeNo, "'", "''") & "' WHERE ID = " & param.PosGecici, True)
                        UpdateStatus(param.PosGecici, Utility.Enumlar.EbelgeStatus.Kabul, "Gonderildi")
                    Else
                        ' Example: a Uid of "a'b" with ErrorCode 7 is stored as "a b/7".
                        UpdateStatus(param.PosGecici, Utility.Enumlar.EbelgeStatus.KabulEdilmedi, r.Uid.Replace("'", " ") & "/" & r.ErrorCode)
                    End If
                Else
                    UpdateStatus(param.PosGecici, Utility.Enumlar.EbelgeStatus.KabulEdilmedi, "Not Gönderildi")
                End If

            End If
        Catch ex As Exception
            ' An exception anywhere in the try block, including in GetStatus or a query, marks the
            ' row KabulEdilmedi.
            UpdateStatus(param.PosGecici, Utility.Enumlar.EbelgeStatus.KabulEdilmedi, "Not Gönderildi")
        End Try
    End Sub

    Public Sub CheckStatusServer(ByVal posGecici As Long, ByVal fis As Long, ByVal uuid As String)
        Dim x = Sabitler.DblServer.GetString("EXEC POS_E_BELGE_CHECK_SERVER @ID=" & fis & ",@UUID='" & Replace(uuid, "'", "''") & "'")
        ' Accepted only when the string is exactly 16 characters long and the four starting at
        ' index 3 parse to more than 2019. For example, "ABC2024000000001" yields 2024 and is
        ' saved, while a non-numeric slice yields 0 and is ignored.
        If x.ExNotEmpty AndAlso x.Length = 16 Then
            If Sabitler.Conv.CInt_(x.Substring(3, 4), 0) > 2019 Then
                Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET  BELGE_NUMARASI='" & Replace(x, "'", "''") & "' WHERE ID = " & posGecici, True)
                UpdateStatus(posGecici, Utility.Enumlar.EbelgeStatus.Kabul, "Gonderildi")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Quotes in mesaj are doubled for the SQL literal, and status is passed as the integer value
    ''' of the EbelgeStatus member.
    ''' </summary>
    Private Sub UpdateStatus(ByVal posGecici As Long, ByVal status As Integer, ByVal mesaj As String)

        Dim sqlText = "EXEC POS_GECICI_EGONDER_UPDATE @MESAJ='" & Replace(mesaj, "'", "''") & "', @STATUS=" & status & ",@ID=" & posGecici

        Sabitler.DblLocal.SaveRow(sqlText, True)

    End Sub

End Class
