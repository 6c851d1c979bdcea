Imports Extensions

''' <summary>
''' Row shape that Dapper fills from the unsent-bills procedure. Fis is the receipt passed to the
''' provider and used as the deferral key. PosGecici is the ID of the local POS_GECICI row that
''' receives the outcome. Uid is not read in this class.
''' </summary>
Public Class SendInfoDto
    Public Fis As Long = 0
    Public Uid As String
    Public PosGecici As Long = 0
End Class

Public Class EAdisyonManage

    ''' <summary>
    ''' Lazy builds the single instance on first access to GetInstance. The private constructor
    ''' stops any other instance from being created.
    ''' </summary>
    Private Shared ReadOnly Lazy As New Lazy(Of EAdisyonManage)(Function() New EAdisyonManage())

    Private Sub New()

    End Sub

    Public Shared ReadOnly Property GetInstance As EAdisyonManage
        Get
            Return Lazy.Value
        End Get
    End Property

    ''' <summary>
    ''' Does nothing when there is no provider sender or the EAdisyon setting is off. Otherwise it
    ''' asks the main database for this PC's unsent bills and sends them one at a time, in the order
    ''' they are returned.
    ''' </summary>
    Public Sub [Send]()
        If IsNothing(FactoryFatura.GetInstance.Gonderici) Then Return
        If Not Sabitler.EAdisyon Then Return

        Dim items = DataDapper.GetList(Of SendInfoDto)("EXEC POS_GONDERILEMEMIS_ADISYONLAR @PC_ID=" & Sabitler.PcId)

        For Each item In items
            SendWork(item)
        Next
    End Sub

    ''' <summary>
    ''' Any exception is swallowed here, so one failing bill never stops the loop in Send, and its
    ''' row is left as it was.
    ''' </summary>
    Private Sub SendWork(item As SendInfoDto)
        Try

            ' A bill whose receipt ID has an entry in Erteleme is skipped for this pass and left
            ' untouched.
            Dim e = Erteleme.GetInstance.Has(item.Fis.ExCacheKeyString)
            If Not IsNothing(e) Then Return

            Dim efatura As IEfatura = FactoryFatura.GetInstance.Instance
            If IsNothing(efatura) Then Return
            Dim belgeBasimTipi = EUtil.GetFisBasimTipi(item.Fis)
            'sadece efatura idler
            If belgeBasimTipi.In(0, 3, 4, 5, 8) Then
                Dim sonuc As EbelgeDonus = Nothing
                sonuc = efatura.SendAdisyon(item.Fis, belgeBasimTipi)
                If Not IsNothing(sonuc) Then
                    If sonuc.ErrorCode = 0 Then
                        ' On success it stores the link and document number. Nothing becomes an
                        ' empty string, and status 1 marks the bill as sent.
                        Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET ADISYON_URL ='" & If(sonuc.DocumentUrl, "").ReplaceTirnak & "' , ADISYON_BELGE_NO='" & If(sonuc.BelgeNo, "").ReplaceTirnak & "' ,ADISYON_STATUS =1 ,ADISYON_ERROR_MESSAGE='' WHERE ID = " & item.PosGecici, True)
                    Else
                        ' The provider's error code becomes the status. The message is cut to its
                        ' first 499 characters.
                        Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET ADISYON_STATUS =" & sonuc.ErrorCode & ",ADISYON_ERROR_MESSAGE='" & Mid(sonuc.ErrorMesage, 1, 499).ReplaceTirnak & "' WHERE ID = " & item.PosGecici, True)
                    End If
                Else
                    ' Status -1 records that the provider returned nothing.
                    Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET ADISYON_STATUS =" & -1 & ",ADISYON_ERROR_MESSAGE='donus Is Null' WHERE ID = " & item.PosGecici, True)
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub
End Class
