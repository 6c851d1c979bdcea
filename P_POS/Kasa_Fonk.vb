Imports Newtonsoft.Json
Imports System.Configuration

#Region "AZER SOFT POS"
Public Class AzerData
    Public Property document_id As String
    Public Property short_document_id As String
    Public Property document_number As Integer
    Public Property shift_document_number As Integer
End Class
Public Class AzerResult
    Public Property data As AzerData
    Public Property code As Integer
    Public Property message As String
    Public Property IsSucces As Boolean

End Class

Public Class ManageAzer

    ''' <summary>
    ''' One TaxOperation client serves every call, so all requests share the token configuration
    ''' loaded when the instance is built.
    ''' </summary>
    Private _taxOperation As TaxManager.TaxOperation

    ''' <summary>
    ''' Lazy(Of T) in its default mode is thread-safe, so the constructor runs at most once even
    ''' if two threads read GetInstance first.
    ''' </summary>
    Private Shared ReadOnly Lazy As New Lazy(Of ManageAzer)(Function() New ManageAzer())
    Public Shared ReadOnly Property GetInstance As ManageAzer
        Get
            Return Lazy.Value
        End Get
    End Property


    Sub New()
        ' The token file path is built from the application base directory, so
        ' TokenConfig.json must sit beside the executable.
        _taxOperation = New TaxManager.TaxOperation(AppDomain.CurrentDomain.BaseDirectory & "TokenConfig.json")
    End Sub

    ''' <summary>
    ''' Builds a sale request from the item rows on the POS screen and its totals, then sends
    ''' it. On success it marks the local POS_GECICI row with the fiscal and receipt numbers.
    ''' Failures come back as an MBAResponse with IsSucces false instead of as exceptions.
    ''' </summary>
    Public Function Order(ByVal id As Long) As TaxManager.Response.MBAResponse
        Try
            Dim documentList As New List(Of TaxManager.Requests.DocumentItem)
            Dim vatDatas As New List(Of TaxManager.Requests.VATData)

            With P_POS.Pos_ekrani
                ' Every control in urunlerPanel is cast to Satir, so a control of another type
                ' throws InvalidCastException, which the catch below turns into a failed
                ' response.
                For Each kald In .urunlerPanel.Controls
                    Dim p As Satir = DirectCast(kald, Satir)
                    ' Unit price is derived as line total over quantity, so Tutar 30 with
                    ' Miktar 3 gives 10. Miktar must be non-zero for the price to be
                    ' meaningful.
                    Dim aa As New TaxManager.Requests.DocumentItem With {
                    .ItemCode = p.Barkod,
                    .ItemName = p.Ad,
                    .ItemPrice = p.Tutar / p.Miktar,
                    .ItemQuantity = p.Miktar,
                    .ItemSum = p.Tutar,
                   .ItemVatPercent = p.KdvParekende
                }
                    documentList.Add(aa)

                    ' Groups the line totals by VAT percent, so the request carries one
                    ' VATData per rate.
                    AddVat(p, vatDatas)
                Next

                Dim ozet = .Toplamlar.Ozet

                ' The payment split comes from the screen summary: cash as cash, card as
                ' cashless, on-account as prepayment and points as bonus. CreditSum is always
                ' sent as zero.
                Dim saleRequest = New TaxManager.Requests.SaleRequest With {
                .CashierName = Sabitler.KullaniciAd,
                .PaymentData = New TaxManager.Requests.PaymentDataWithBonus With {
                    .Sum = P_POS.Pos_ekrani.Toplamlar.GenelToplam,
                    .CashSum = ozet.Nakit,
                    .CashlessSum = ozet.Kredi,
                    .PrepaymentSum = ozet.Veresiye,
                    .CreditSum = 0,
                    .BonusSum = ozet.Puan
                },
                .Items = documentList,
                .VATDatas = vatDatas
            }

                Dim ss As TaxManager.Response.MBAResponse = _taxOperation.Sale(saleRequest)

                If ss.IsSucces = True Then
                    Try
                        ' ResponseString is parsed a second time to reach the shift and receipt
                        ' numbers kept in its data object.
                        Dim aa As AzerResult = JsonConvert.DeserializeObject(Of AzerResult)(ss.ResponseString)
                        ' Single quotes are doubled because the value is spliced into the SQL
                        ' text. A missing FiscalNumber is stored as an empty string.
                        Dim fiscalNumber As String = If(ss.FiscalNumber, "").Replace("'", "''")
                        ' KASA_LOG = 1 flags the row as sent to the tax service. The id is the
                        ' caller's local sale row.
                        Sabitler.DblLocal.SaveRow($"UPDATE POS_GECICI SET KASA_LOG = 1 ,OMNI='{fiscalNumber}' , KASA_Z={aa.data.shift_document_number},KASA_FIS={aa.data.document_number} WHERE ID ={id.ToString}", True)
                    Catch exLocal As Exception
                        ' The sale is already registered with the tax service, so its
                        ' response is returned even when the local row is not updated.
                    End Try
                End If

                Return ss
            End With

        Catch ex As Exception
            MsgBox(If(ex.InnerException, ex).Message)

            ' An exception becomes a failed response carrying its message, so callers check
            ' IsSucces in one place.
            Dim a As New TaxManager.Response.MBAResponse
            a.IsSucces = False
            a.Mesage = ex.Message
            Return a
        End Try

    End Function

    ''' <summary>
    ''' Adds the row's Tutar to the entry with the same VatPercent, or appends a new entry. Exit
    ''' For stops at the first match, so each rate appears once. For example, rows of 10 at 18,
    ''' 5 at 18 and 7 at 0 give two entries: 15 at 18 and 7 at 0.
    ''' </summary>
    Private Sub AddVat(urn As Satir, vatDatas As List(Of TaxManager.Requests.VATData))
        Dim cont As Boolean = False
        For Each azerVat In vatDatas
            If azerVat.VatPercent = urn.KdvParekende Then
                azerVat.VatSum += urn.Tutar
                cont = True
                Exit For
            End If

        Next
        If cont = False Then
            vatDatas.Add(New TaxManager.Requests.VATData With {
                    .VatSum = urn.Tutar,
                    .VatPercent = urn.KdvParekende
                })
        End If


    End Sub

    ''' <summary>
    ''' Sends a refund against the earlier receipt identified by parenFiscalIdlong. It uses the
    ''' screen's current rows for VAT grouping and its totals for the payments. Unlike Order, it
    ''' writes nothing to the local database.
    ''' </summary>
    Public Function Rollback(ByVal parenFiscalIdsort As String, parenFiscalIdlong As String) As TaxManager.Response.MBAResponse
        Dim vatDatas As New List(Of TaxManager.Requests.VATData)

        With P_POS.Pos_ekrani
            For Each kald In .urunlerPanel.Controls
                Dim p As Satir = DirectCast(kald, Satir)

                AddVat(p, vatDatas)
            Next

            Dim ozet = .Toplamlar.Ozet
            Dim a As New TaxManager.Requests.RollBackRequest With {
           .Sum = P_POS.Pos_ekrani.Toplamlar.GenelToplam,
            .CashSum = ozet.Nakit,
            .CashlessSum = ozet.Kredi,
            .PrepaymentSum = ozet.Veresiye,
            .CreditSum = 0,
            .BonusSum = ozet.Puan,
                .CashierName = Sabitler.KullaniciAd,
            .ParentFiscalId = parenFiscalIdlong,
            .VATDatas = vatDatas
           }

            ' Only the service call is guarded, so an exception while reading the screen rows
            ' above reaches the caller.
            Try
                Return _taxOperation.Rollback(a)
            Catch ex As Exception
                Dim b As New TaxManager.Response.MBAResponse
                b.IsSucces = False
                b.Mesage = ex.Message
                Return b
            End Try

        End With
    End Function

    ''' <summary>
    ''' Requests an X report. A failure the service reports and a thrown exception both show an
    ''' error message at the top for 2000 and return False.
    ''' </summary>
    Public Function XReport() As Boolean

        Try
            Dim res = _taxOperation.GetXReport()
            If res.IsSucces Then
                Return True
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, res.Mesage, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            End If
            Return False
        Catch ex As Exception
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Follows the same flow as XReport but requests the Z report.
    ''' </summary>
    Public Function ZReport() As Boolean

        Try
            Dim res = _taxOperation.GetZReport()
            If res.IsSucces Then
                Return True
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, res.Mesage, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            End If
            Return False
        Catch ex As Exception
            Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, ex.Message, "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            Return False
        End Try

    End Function


End Class


#End Region


#Region "Bos banka pos"


''' <summary>
''' Fallback driver used when no card terminal is configured. It reports success at once with
''' bank id 0 and an empty approval code, so card payments go ahead without a terminal.
''' </summary>
Public Class BosBankaPos
    Implements IBankaPos
    Public ReadOnly Property BankaPosId As Integer Implements IBankaPos.BankaPosId
        Get
            Return 0
        End Get
    End Property

    Public Function Execute(tutar As Decimal, refNumber As Long) As ResultBankaPos Implements IBankaPos.Execute
        Return ResultBankaPos.Success(0, "")
    End Function
End Class

''' <summary>
''' Result of a card terminal call. Create it through Errorr or Success so that Status matches
''' the other fields. Errorr leaves OnayKodu as Nothing.
''' </summary>
Public Class ResultBankaPos
    Public Status As Boolean
    Public Message As String
    Public BankaId As Long
    Public OnayKodu As String

    Public Shared Function Errorr(message As String) As ResultBankaPos
        Return New ResultBankaPos With {
            .Status = False,
            .Message = message,
            .BankaId = 0
       }
    End Function
    Public Shared Function Success(bankaId As Long, onayKodu As String) As ResultBankaPos
        Return New ResultBankaPos With {
            .Status = True,
            .Message = "",
            .BankaId = bankaId,
            .OnayKodu = onayKodu
       }
    End Function

End Class

''' <summary>
''' Chooses the card terminal driver from the BankaPosModel app setting on the first call.
''' </summary>
Public Class FactoryBankaPos
    ''' <summary>
    ''' Once set, this driver is returned on every later call, so a change to the setting takes
    ''' effect only after the process restarts.
    ''' </summary>
    Private Shared _instance As IBankaPos = Nothing

    Public Shared Function GetInstance() As IBankaPos
        If Not IsNothing(_instance) Then
            Return _instance
        End If
        Dim modelName As String = String.Empty
        ' A missing setting leaves modelName empty. ToUpper makes the match case-insensitive,
        ' so "sybeno" also selects the Sybeno driver.
        If Not IsNothing(System.Configuration.ConfigurationManager.AppSettings("BankaPosModel")) Then
            modelName = System.Configuration.ConfigurationManager.AppSettings("BankaPosModel").ToUpper()
        End If
        Select Case modelName
            Case "SYBENO"
                _instance = SybenoBankaPosManage.GetInstance

            ' Any other value, including an empty one, falls back to the driver that always
            ' succeeds.
            Case Else
                _instance = New BosBankaPos
        End Select
        Return _instance
    End Function

End Class

#End Region
