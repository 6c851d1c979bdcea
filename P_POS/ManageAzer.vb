' Sends the sales screen's current basket to the tax service through TaxOperation and records the
' fiscal result on the local sale row. One shared instance, created on first access, owns the
' TaxOperation built from TokenConfig.json in the application folder. Order and Rollback both read
' the product rows and payment summary from Pos_ekrani and group line totals by VAT rate through
' AddVat. They must therefore be called while that screen holds the sale concerned. XReport and
' ZReport request shift reports and show any failure as an error message.
Imports System.Net.Http
Imports Newtonsoft.Json
Imports TaxManager.Requests
Imports TaxManager


Public Class ManageAzer


    Dim _taxOperation As TaxOperation

    ''' <summary>
    ''' Lazy(Of T) in its default mode builds the instance once, even when GetInstance is first read
    ''' from several threads at the same time.
    ''' </summary>
    Private Shared ReadOnly Lazy As Lazy(Of ManageAzer) = New Lazy(Of ManageAzer)(Function() New ManageAzer())

    Public Shared ReadOnly Property GetInstance As ManageAzer
        Get
            Return Lazy.Value
        End Get
    End Property

    Sub New()
        _taxOperation = New TaxOperation(AppDomain.CurrentDomain.BaseDirectory + "TokenConfig.json")
    End Sub

    Public Function Order(ByVal id As Long) As Response.MBAResponse

        Try
            Dim documentItems As New List(Of DocumentItem)
            Dim vats As New List(Of VATData)

            With Pos_ekrani
                For Each urn As Satir In .urunlerPanel.Controls
                    ' Unit price is derived from the line total: Tutar 30 with Miktar 3 gives
                    ' ItemPrice 10.
                    Dim documentItem As New DocumentItem With {.ItemCode = urn.Barkod, .ItemName = urn.Ad, .ItemPrice = (urn.Tutar) / (urn.Miktar), .ItemQuantity = urn.Miktar, .ItemSum = urn.Tutar, .ItemVatPercent = urn.KdvParekende}
                    documentItems.Add(documentItem)
                    AddVat(urn, vats)
                Next

                Dim ozet As TahsilatOzet = .Toplamlar.Ozet

                ' Cash comes from Nakit, cashless from Kredi, prepayment from Veresiye and bonus
                ' from Puan, while CreditSum is always 0.
                Dim saleRequest As New SaleRequest() With {.CashierName = Sabitler.KullaniciAd, .PaymentData = New PaymentDataWithBonus With {.Sum = .Toplamlar.GenelToplam, .CashSum = ozet.Nakit, .CashlessSum = ozet.Kredi, .PrepaymentSum = ozet.Veresiye, .CreditSum = 0, .BonusSum = ozet.Puan}, .Items = documentItems, .VATDatas = vats}
                Dim response As Response.MBAResponse = _taxOperation.Sale(saleRequest)
                If response.IsSucces Then
                    Try
                        Dim azerResult As AzerResult = JsonConvert.DeserializeObject(Of AzerResult)(response.ResponseString)
                        ' The row with the given id is marked as logged and gets the fiscal
                        ' number, with single quotes doubled for the SQL literal. It also gets the
                        ' shift and document numbers parsed from the raw response JSON.
                        Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET KASA_LOG = 1 ,OMNI='" & Replace(response.FiscalNumber, "'", "''") & "' , KASA_Z=" & azerResult.data.shift_document_number & ",KASA_FIS=" & azerResult.data.document_number & " WHERE ID =" & id, True)
                    Catch exLocal As Exception
                        ' The sale is already registered with the tax service, so its response
                        ' is returned even when the local row is not updated.
                    End Try
                End If
                Return response
            End With
        Catch ex As Exception
            ' The shown text prefers the inner exception's message, but the returned response
            ' carries the outer message.
            MsgBox(If(ex.InnerException, ex).Message)
            Return New Response.MBAResponse With {.IsSucces = False, .Mesage = ex.Message}
        End Try
    End Function

    ''' <summary>
    ''' Line totals are summed per VAT rate, with the first entry matching the rate taking the
    ''' amount. For example, lines of 10 and 5 at 18 and a line of 20 at 0 give two entries: 15 at
    ''' 18 and 20 at 0.
    ''' </summary>
    Private Sub AddVat(ByVal urn As Satir, vatDatas As List(Of VATData))
        Dim isAdded As Boolean = False
        For Each vd As VATData In vatDatas
            If vd.VatPercent = urn.KdvParekende Then
                vd.VatSum += urn.Tutar
                isAdded = True
                Exit For

            End If
        Next
        If Not isAdded Then
            vatDatas.Add(New VATData With {.VatSum = urn.Tutar, .VatPercent = urn.KdvParekende})
        End If

    End Sub

    ''' <summary>
    ''' ParentFiscalId is taken from parenFiscalIdlong, and the rollback repeats the current
    ''' basket's totals and VAT breakdown.
    ''' </summary>
    Public Function Rollback(ByVal parenFiscalIdsort As String, ByVal parenFiscalIdlong As String) As Response.MBAResponse
        Dim vatList As New List(Of VATData)
        With Pos_ekrani
            For Each urn As Satir In .urunlerPanel.Controls
                AddVat(urn, vatList)
            Next
            Dim ozet = .Toplamlar.Ozet
            Dim rollbackReq As New RollBackRequest With {.Sum = .Toplamlar.GenelToplam, .CashSum = ozet.Nakit, .CashlessSum = ozet.Kredi, .PrepaymentSum = ozet.Veresiye, .CreditSum = 0, .BonusSum = ozet.Puan, .CashierName = Sabitler.KullaniciAd, .ParentFiscalId = parenFiscalIdlong, .VATDatas = vatList}
            ' Only the service call is guarded; an exception while reading the screen reaches the
            ' caller.
            Try
                Return _taxOperation.Rollback(rollbackReq)
            Catch ex As Exception

                Return New Response.MBAResponse With {.IsSucces = False, .Mesage = ex.Message}
            End Try

        End With
    End Function
    ''' <summary>
    ''' Returns True only when the service reports success; otherwise the service message or
    ''' exception message is shown as an error and False is returned.
    ''' </summary>
    Public Function XReport() As Boolean

        Try

            Dim response As Response.MBAResponse = _taxOperation.GetXReport()
            If response.IsSucces Then
                Return True
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, response.Mesage, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)


                Return False
            End If
        Catch ex As Exception
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)

            Return False
        End Try
    End Function

    ''' <summary>
    ''' Follows the same pattern as XReport, but for the Z report.
    ''' </summary>
    Public Function ZReport() As Boolean
        Try
            Dim response As Response.MBAResponse = _taxOperation.GetZReport()

            If response.IsSucces Then
                Return True
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, response.Mesage, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                Return False
            End If
        Catch ex As Exception
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)

            Return False
        End Try
    End Function
End Class
''' <summary>
''' Shape of the JSON in a successful sale's ResponseString; Order reads only data.document_number
''' and data.shift_document_number from it.
''' </summary>
Public Class AzerResult
    Public Property data As AzerData
    Public Property code As Integer
    Public Property message As String
    Public Property IsSucces As Boolean


End Class
Public Class AzerData
    Public Property document_id As String
    Public Property short_document_id As String
    Public Property document_number As Integer
    Public Property shift_document_number As Integer

End Class
