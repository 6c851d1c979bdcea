' Submits unsent e-invoices and e-archive receipts for this PC and keeps their status in the local
' POS_GECICI table. Send() loads the pending list and routes each item through Send(item).
' Receipts the server still reports as unsent go to SendWork, which checks status, submits by
' print type and stores the result. Other receipts go to CheckStatusServer, which takes over a
' document number the server already holds. Check() refreshes many documents in one provider call.
Imports Extensions

Public Class EFisManage
#Region "Singleton"

    ReadOnly Shared Lazy As New Lazy(Of EFisManage)(Function() New EFisManage)
    Private Sub New()
    End Sub

    Public Shared ReadOnly Property GetInstance As EFisManage
        Get
            Return Lazy.Value
        End Get
    End Property
#End Region
    Public Sub Send()

        If FactoryFatura.GetInstance.Gonderici.EFis Then

            Dim sendInfoList = DataDapper.GetList(Of SendInfoDto)("EXEC POS_GONDERILEMEMIS_EBELGELER @PC_ID=" & PcId)
            For Each item In sendInfoList
                Send(item)
            Next
        End If

    End Sub

    ''' <summary>
    ''' This method is public so a single receipt can be sent directly, and it repeats the EFis
    ''' check that Send() makes.
    ''' </summary>
    Public Sub Send(item As SendInfoDto)

        If FactoryFatura.GetInstance.Gonderici.EFis Then

            If DblServer.EBelgeGonderilmeMis(item.Fis) Then
                SendWork(item)
                Return
            End If
            CheckStatusServer(item)
        End If
    End Sub

    Public Sub Check()
        Try

            Dim _efatura As IEfatura = FactoryFatura.GetInstance.Instance()
            If IsNothing(_efatura) Then
                Return
            End If
            Dim st = DataDapper.GetList(Of StatusList.Status)("EXEC POS_E_BELGE_STATUS @PC_ID=" & PcId)
            ' An empty status list skips the provider call, and any error is swallowed.
            If st.Count > 0 Then
                Dim x As New StatusList
                x.AddRange(st)
                _efatura.GetStatus(x)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SendWork(item As SendInfoDto)
        Try

            Dim _efatura As IEfatura = FactoryFatura.GetInstance.Instance()

            If IsNothing(_efatura) Then
                Return
            End If

            Dim xl As New StatusList
            xl.Add(item.PosGecici, item.Uid)
            'Durumu Kontrol Et
            If _efatura.GetStatus(xl) <> 0 Then Return

            Dim fistip = GetFisBasimTipi(item.Fis)

            ' Type 3 goes as an e-invoice with the receiver's alias, type 8 as an e-invoice with
            ' an empty alias, and types 4 and 5 as e-archive. Any other type gets no status
            ' update.
            If fistip.In(3, 4, 5, 8) Then
                Dim donus As EbelgeDonus = Nothing
                If fistip = 3 Then
                    Dim alias1 = EUtil.GetAlias(item.Fis)
                    donus = _efatura.SendFatura(item.Fis, alias1)
                ElseIf fistip = 8 Then
                    donus = _efatura.SendFatura(item.Fis, "")
                Else
                    donus = _efatura.SendArsiv(item.Fis, fistip)
                End If

                If Not IsNothing(donus) Then
                    If donus.ErrorCode = 0 Then
                        DblLocal.SaveRow("UPDATE POS_GECICI SET ADISYON_GONDERILE_BILIR = 1 ,URL ='" & Replace(donus.DocumentUrl, "'", "''") & "' , BELGE_NUMARASI='" & Replace(donus.BelgeNo, "'", "''") & "' WHERE ID = " & item.PosGecici, True)

                        UpdateEGonderStatus(item.PosGecici, 1, "Gonderildi")
                    Else
                        ' The message joins Uid and code with a slash: Uid "X" with code 7 gives
                        ' "X/7", and a Nothing Uid gives "/7".
                        UpdateEGonderStatus(item.PosGecici, 0, donus.Uid?.Replace("'", " ") & "/" & donus.ErrorCode)
                    End If
                Else
                    UpdateEGonderStatus(item.PosGecici, 0, "Not Gönderildi")
                End If
            End If

        Catch ex As Exception
            UpdateEGonderStatus(item.PosGecici, 0, "Not Gönderildi")
        End Try
    End Sub

    Private Sub CheckStatusServer(item As SendInfoDto)
        Dim belgeNo As String = DblServer.GetString("EXEC POS_E_BELGE_CHECK_SERVER @ID=" & item.Fis & ",@UUID='" & Replace(item.Uid, "'", "''") & "'")

        ' Only a 16-character number whose characters 3 to 6 read as a year later than last year
        ' is taken over. For example, "ABC2025000000001" passes in 2025 because 2025 > 2024, but
        ' fails in 2026.
        If belgeNo.ExNotEmpty AndAlso belgeNo.Length = 16 Then
            If Conv.CInt_(belgeNo.Substring(3, 4), 0) > Date.Now.Year - 1 Then
                UpdatePosGecicBelgeNumarasi(item, belgeNo)
                UpdateEGonderStatus(item.PosGecici, 1, "Gonderildi")
            End If
        End If

    End Sub

    Private Shared Sub UpdatePosGecicBelgeNumarasi(item As SendInfoDto, belgeNo As String)
        DblLocal.SaveRow("UPDATE POS_GECICI SET  BELGE_NUMARASI='" & Replace(belgeNo, "'", "''") & "' WHERE ID = " & item.PosGecici, True)
    End Sub

    Private Sub UpdateEGonderStatus(posGecici As Long, status As Integer, mesaj As String)
        Dim sql = "EXEC POS_GECICI_EGONDER_UPDATE @MESAJ='" & Replace(mesaj, "'", "''") & "', @STATUS=" & status & ",@ID=" & posGecici
        DblLocal.SaveRow(sql, True)
    End Sub


End Class
