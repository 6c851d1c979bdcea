Imports EFaturaUtil
Imports Extensions
Imports System.IO
Imports Utility

Public Class MySoftFaturaM
    Implements IEfatura
    ''' <summary>
    ''' Shared by all instances. It is set only once, by the first constructor call that finds it
    ''' empty, to a Temp folder under the e-document folder.
    ''' </summary>
    Private Shared _tempPah As String

    Private ReadOnly _gonderici As GondericiInfo

    Public Shared DespatchCustomerList As List(Of EFaturaMusteri)

    Public Sub New(gonderici As GondericiInfo)
        _gonderici = gonderici
        If _tempPah.ExEmpty Then
            _tempPah = Path.Combine(EFaturaUtil.EBelgeConsts.GetInstance.Klasor, "Temp")
        End If
    End Sub


    ''' <summary>
    ''' Builds the invoice XML for the receipt and posts it for the given recipient alias. If no XML
    ''' is produced, it returns a fresh result without sending anything. If the response reports
    ''' success, it writes the send time, the UUID and the document number to FIS, and the number to
    ''' the receipt's FINANS rows. Failures give ErrorCode -1.
    ''' </summary>
    Public Function SendFatura(fis As Long, aliciAlias As String) As EbelgeDonus Implements IEfatura.SendFatura
        Dim sonuc As New EbelgeDonus
        Try
            Dim xml = CreateXml.GetInstance.Fatura(fis, _gonderici)
            If IsNothing(xml) OrElse IsNothing(xml.Xml) Then Return sonuc
            Dim taskSend = System.Threading.Tasks.Task.Run(Function() HttpMySoft.GetInstance.InvoiceSend(_gonderici, xml, aliciAlias))
            If taskSend.IsFaulted AndAlso Not taskSend.Exception Is Nothing Then
                Throw taskSend.Exception
            End If
            ' Result blocks until the HTTP call ends. A fault in the call is rethrown as an
            ' AggregateException and handled by the Catch below.
            Dim value As SendInvoiceResult = taskSend.Result

            If Not IsNothing(value) Then
                ' A Nothing ID becomes an empty string, so the SQL built below always gets a
                ' string.
                sonuc.BelgeNo = If(Not IsNothing(value.invoiceId), value.invoiceId, "")
                sonuc.Uid = If(Not IsNothing(value.invoiceUUID), value.invoiceUUID, "")
                ' It is set to 0 first and changed to -1 only when the response reports failure.
                sonuc.ErrorCode = 0
                If value.IsSucces Then
                    DataLayer.GetInstance.SaveRow("UPDATE FIS SET E_FATURA_GIDIS_ZAMANI=GETDATE(),E_FATURA_GIDIS_KODU='" & sonuc.Uid.ReplaceTirnak & "',BELGENO='" & sonuc.BelgeNo.ReplaceTirnak & "' WHERE ID=" & fis.ToString)
                    DataLayer.GetInstance.SaveRow("UPDATE FINANS SET BELGENO='" & sonuc.BelgeNo.ReplaceTirnak & "' WHERE FIS=" & fis.ToString)
                Else
                    sonuc.ErrorCode = -1
                    sonuc.Hata(value.GetErrorMessage)
                End If
            Else
                ' With no response, the error text goes into Uid rather than into an error
                ' message.
                sonuc.Uid = "Bilinmeyen hata"
                sonuc.ErrorCode = -1
            End If
        Catch ex As Exception
            Sabitler.HataYaz.Log(ex, Me.GetType.Name & "/SendFatura/")
            ' The exception message is returned in Uid, and ErrorCode is -1.
            sonuc.Uid = ex.Message
            sonuc.ErrorCode = -1
        End Try
        Return sonuc
    End Function


    ''' <summary>
    ''' Follows the same flow as SendFatura but sends an e-archive document. Only print types 4, 5
    ''' and 6 produce XML. For any other type it shows a required-field message, xml stays Nothing,
    ''' and the empty result is returned without sending.
    ''' </summary>
    Public Function SendArsiv(fis As Long, belgeBasimTipi As Integer) As EbelgeDonus Implements IEfatura.SendArsiv
        Dim sonuc As New EbelgeDonus
        Try
            Dim xml As XmlDonus = Nothing
            If belgeBasimTipi.In(4, 5, 6) Then
                xml = CreateXml.GetInstance.Arsiv(fis, _gonderici)
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.BOSGECILEMEZ, "FIS_BASIM_TIPI_BOS", "")
            End If
            If IsNothing(xml) OrElse IsNothing(xml.Xml) Then Return sonuc

            Dim taskSend = System.Threading.Tasks.Task.Run(Function() HttpMySoft.GetInstance.ArchivevSend(_gonderici, xml))
            If taskSend.IsFaulted AndAlso Not taskSend.Exception Is Nothing Then
                Throw taskSend.Exception
            End If
            Dim value As SendInvoiceResult = taskSend.Result

            If Not IsNothing(value) Then
                sonuc.BelgeNo = If(Not IsNothing(value.invoiceId), value.invoiceId, "")
                sonuc.Uid = If(Not IsNothing(value.invoiceUUID), value.invoiceUUID, "")
                sonuc.ErrorCode = 0
                If value.IsSucces Then
                    DataLayer.GetInstance.SaveRow("UPDATE FIS SET E_FATURA_GIDIS_ZAMANI=GETDATE(),E_FATURA_GIDIS_KODU='" & sonuc.Uid.ReplaceTirnak & "',BELGENO='" & sonuc.BelgeNo.ReplaceTirnak & "' WHERE ID=" & fis.ToString)
                    DataLayer.GetInstance.SaveRow("UPDATE FINANS SET BELGENO='" & sonuc.BelgeNo.ReplaceTirnak & "' WHERE FIS=" & fis.ToString)
                Else
                    sonuc.ErrorCode = -1
                    sonuc.Hata(value.GetErrorMessage)
                End If
            Else
                sonuc.Uid = "Bilinmeyen hata"
                sonuc.ErrorCode = -1
            End If
        Catch ex As Exception
            ' The log context names SendFatura even though this is the archive path.
            Sabitler.HataYaz.Log(ex, "MySoft/SendFatura/")
            sonuc.Uid = ex.Message
            sonuc.ErrorCode = -1
        End Try
        Return sonuc
    End Function

    Public Function SendIrsaliye(fis As Long, firmaAlias As String) As EbelgeDonus Implements IEfatura.SendIrsaliye
        Throw New NotImplementedException
    End Function

    Public Function SendAdisyon(fis As Long, belgeBasimTipi As Integer) As EbelgeDonus Implements IEfatura.SendAdisyon
        Throw New NotImplementedException
    End Function

    Public Function EfaturaMuklefimi(vegiNumarasi As String) As ResultEfaturaMukellefimi Implements IEfatura.EfaturaMuklefimi
        Throw New NotImplementedException
    End Function


    ''' <summary>
    ''' Checks the envelope status only for the first entry in values. An empty list throws, which
    ''' is caught, and 0 is returned. Known provider codes map to local values, for example 940
    ''' gives 1 ("Tamamlandı") and 960 gives 80. An unknown code is passed through as an integer, or
    ''' 0 if it cannot be converted. A nonzero value is saved through EUtil.StatusSave. An
    ''' unsuccessful response or any exception returns 0 and saves nothing.
    ''' </summary>
    Public Function GetStatus(values As StatusList) As Integer Implements IEfatura.GetStatus

        Dim statusDegeri = 0
        Try
            Dim taskStatue = System.Threading.Tasks.Task.Run(Function() HttpMySoft.GetInstance.InvoiceGetStatus(_gonderici, values.Values.First().Uid))
            If taskStatue.IsFaulted AndAlso Not taskStatue.Exception Is Nothing Then
                Throw taskStatue.Exception
            End If
            Dim sonuc As InvoiceGetStatusResultMySoft = taskStatue.Result
            Dim status As String = String.Empty
            If sonuc.succeed Then
                Select Case sonuc.data.envelopeStatusCode
                    Case 910
                        statusDegeri = 10
                        status = "Taslak"
                        Exit Select
                    Case 900
                        statusDegeri = 20
                        status = "Gönderilmeden İptal Edildi"
                        Exit Select
                    Case 920
                        statusDegeri = 60
                        status = "Gibe Gönderim Kuyruğunda"
                        Exit Select
                    Case 925
                        statusDegeri = 4
                        status = "Gibe Gönderildi"
                        Exit Select
                    Case 960
                        statusDegeri = 80
                        status = "Hatalı Fatura"
                        Exit Select
                    Case 940
                        statusDegeri = 1
                        status = "Tamamlandı"
                        Exit Select
                    Case Else
                        ' If the raw code cannot be converted, the default of 0 means the check
                        ' below skips saving.
                        statusDegeri = Sabitler.Conv.CInt_(sonuc.data.envelopeStatusCode, 0)
                        status = sonuc.data.envelopeStatusText
                        Exit Select
                End Select
                If statusDegeri <> 0 Then
                    EUtil.StatusSave(statusDegeri, status)
                End If
            End If
        Catch ex As Exception
        End Try
        Return statusDegeri
    End Function

End Class
