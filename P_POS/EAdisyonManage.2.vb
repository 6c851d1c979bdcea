' Sends the pending adisyon documents for this PC through the current e-document provider and
' records each outcome on its POS_GECICI row. The single instance is created lazily and reached
' through GetInstance. Send loads the unsent list and passes each item to SendWork, which catches
' its own exceptions, so one failing item does not stop the rest.
Imports Extensions

Public Class EAdisyonManage

#Region "Singleton"

    ReadOnly Shared Lazy As New Lazy(Of EAdisyonManage)(Function() New EAdisyonManage)
    Private Sub New()
    End Sub

    Public Shared ReadOnly Property GetInstance As EAdisyonManage
        Get
            Return Lazy.Value
        End Get
    End Property
#End Region
    Public Sub Send()
        ' Nothing is sent unless a sender profile is loaded and the EAdisyon setting is on.
        If Not IsNothing(FactoryFatura.GetInstance.Gonderici) AndAlso EAdisyon Then
            Dim sendInfoList = DataDapper.GetList(Of SendInfoDto)("EXEC POS_GONDERILEMEMIS_ADISYONLAR @PC_ID=" & PcId)
            For Each item In sendInfoList
                SendWork(item)
            Next
        End If
    End Sub

    Private Sub SendWork(item As SendInfoDto)
        Try

            ' A cached Erteleme entry for the receipt skips it until that entry expires, whether
            ' the entry holds a success or a postponed failure.
            If Not IsNothing(Erteleme.GetInstance.Has(item.Fis.ExCacheKeyString)) Then
                Return
            End If

            Dim _efatura As IEfatura = FactoryFatura.GetInstance.Instance()
            If IsNothing(_efatura) Then
                Return
            End If

            Dim fistip = GetFisBasimTipi(item.Fis)

            If fistip.In(0, 3, 4, 5, 8) Then
                Dim donus As EbelgeDonus = Nothing
                donus = _efatura.SendAdisyon(item.Fis, fistip)

                If Not IsNothing(donus) Then
                    If donus.ErrorCode = 0 Then
                        DblLocal.SaveRow("UPDATE POS_GECICI SET ADISYON_URL ='" & Replace(donus.DocumentUrl, "'", "''") & "' , ADISYON_BELGE_NO='" & Replace(donus.BelgeNo, "'", "''") & "' ,ADISYON_STATUS =1 WHERE ID = " & item.PosGecici, True)
                    Else
                        ' A non-zero ErrorCode is stored as the status itself, so code 5 stores
                        ' ADISYON_STATUS=5. The message is cut to its first 499 characters.
                        DblLocal.SaveRow("UPDATE POS_GECICI SET ADISYON_STATUS =" & donus.ErrorCode & ",ADISYON_ERROR_MESSAGE='" & Mid(donus.ErrorMesage, 1, 499).ReplaceTirnak & "' WHERE ID = " & item.PosGecici, True)
                    End If
                Else
                    DblLocal.SaveRow("UPDATE POS_GECICI SET ADISYON_STATUS =" & -1 & ",ADISYON_ERROR_MESSAGE='donus Is Null' WHERE ID = " & item.PosGecici, True)
                End If
            End If

        Catch ex As Exception
        End Try
    End Sub

End Class
