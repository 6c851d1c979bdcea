Imports Extensions

''' <summary>
''' Models the JSON exchanged with a fiscal cash register service: connection settings, a sale
''' receipt built from the POS screen, login, shift and report requests, and the replies. Data
''' builds its receipt while it is constructed, reading the Pos_ekrani form. It walks the product
''' rows, spreads the extra discount over them by share, pushes any rounding remainder onto the last
''' row and totals item sums per VAT rate. Each request class wraps an anonymous requestData object
''' carrying a CheckData code. ShiftOpenInfo, XReport and ZReport read the access token from
''' ManageOmni, so a token must already be held there. Replies count as successful when code is 0.
''' </summary>
Public Class OmniConnectionInfo
    <Newtonsoft.Json.JsonPropertyAttribute("name")>
    Public Property Name As String
    <Newtonsoft.Json.JsonPropertyAttribute("pasword")>
    Public Property Pasword As String
    <Newtonsoft.Json.JsonPropertyAttribute("url")>
    Public Property Url As String
    ''' <summary>
    ''' True only when both Name and Pasword pass ExNotEmpty; Url is not checked.
    ''' </summary>
    Public ReadOnly Property Success As Boolean
        Get
            Return Name.ExNotEmpty AndAlso Pasword.ExNotEmpty
        End Get
    End Property
End Class

''' <summary>
''' One receipt line. ItemSum is the amount after all discounts, and ItemPrice is derived from it so
''' that price times quantity gives the sum.
''' </summary>
Public Class Item
    <Newtonsoft.Json.JsonPropertyAttribute("itemName")>
    Public Property ItemName As String
    <Newtonsoft.Json.JsonPropertyAttribute("itemCodeType")>
    Public Property ItemCodeType As Integer
    <Newtonsoft.Json.JsonPropertyAttribute("itemCode")>
    Public Property ItemCode As String
    <Newtonsoft.Json.JsonPropertyAttribute("itemQuantityType")>
    Public Property ItemQuantityType As Integer
    <Newtonsoft.Json.JsonPropertyAttribute("itemQuantity")>
    Public Property ItemQuantity As Double
    <Newtonsoft.Json.JsonPropertyAttribute("itemPrice")>
    Public Property ItemPrice As Double
    <Newtonsoft.Json.JsonPropertyAttribute("itemSum")>
    Public Property ItemSum As Double
    <Newtonsoft.Json.JsonPropertyAttribute("itemVatPercent")>
    Public Property ItemVatPercent As Double
    <Newtonsoft.Json.JsonPropertyAttribute("discount")>
    Public Property Discount As Double

End Class
''' <summary>
''' VatSum totals the ItemSum of every row at this rate, as summed by AddVat; no tax is computed
''' from it.
''' </summary>
Public Class VatAmount
    <Newtonsoft.Json.JsonPropertyAttribute("vatSum")>
    Public Property VatSum As Double
    <Newtonsoft.Json.JsonPropertyAttribute("vatPercent")>
    Public Property VatPercent As Decimal
End Class

Public Class Data
    <Newtonsoft.Json.JsonPropertyAttribute("cashier")>
    Public Property Cashier As String
    <Newtonsoft.Json.JsonPropertyAttribute("currency")>
    Public Property Currency As String
    <Newtonsoft.Json.JsonPropertyAttribute("items")>
    Public Property Items As List(Of Item)
    <Newtonsoft.Json.JsonPropertyAttribute("sum")>
    Public Property Sum As Double
    <Newtonsoft.Json.JsonPropertyAttribute("cashSum")>
    Public Property CashSum As Double
    <Newtonsoft.Json.JsonPropertyAttribute("cashlessSum")>
    Public Property CashlessSum As Double
    <Newtonsoft.Json.JsonPropertyAttribute("prepaymentSum")>
    Public Property PrepaymentSum As Double
    <Newtonsoft.Json.JsonPropertyAttribute("creditSum")>
    Public Property CreditSum As Double
    <Newtonsoft.Json.JsonPropertyAttribute("bonusSum")>
    Public Property BonusSum As Double
    <Newtonsoft.Json.JsonPropertyAttribute("vatAmounts")>
    Public Property VatAmounts As List(Of VatAmount)
    <Newtonsoft.Json.JsonPropertyAttribute("incomingSum")>
    Public Property IncomingSum As Double
    ''' <summary>
    ''' The JSON key here is parentDocument, unlike the property name.
    ''' </summary>
    <Newtonsoft.Json.JsonPropertyAttribute("parentDocument")>
    Public Property RefundLongDocumentId As String
    <Newtonsoft.Json.JsonPropertyAttribute("refund_short_document_id")>
    Public Property RefundShortDocumentId As String
    <Newtonsoft.Json.JsonPropertyAttribute("refund_document_number")>
    Public Property RefundNumber As String

    ''' <summary>
    ''' Refund fields stay Nothing, so the receipt carries no parent document.
    ''' </summary>
    Public Sub New()
        SetValue()
    End Sub


    Public Sub New(ByVal refundLongDocumentId As String, ByVal refundShortDocumentId As String, ByVal refundNumber As String)

        ' Refund data is kept only when both ids pass ExNotEmpty; otherwise all three fields are
        ' cleared, even a given refund number.
        If refundLongDocumentId.ExNotEmpty AndAlso refundShortDocumentId.ExNotEmpty Then
            Me.RefundLongDocumentId = refundLongDocumentId
            Me.RefundShortDocumentId = refundShortDocumentId
            Me.RefundNumber = refundNumber
        Else
            Me.RefundLongDocumentId = Nothing
            Me.RefundShortDocumentId = Nothing
            Me.RefundNumber = Nothing
        End If

        ' Runs after the refund fields are set, so the receipt always reflects the form as it is
        ' at construction time.
        SetValue()
    End Sub

    Private Sub SetValue()
        Cashier = Sabitler.KullaniciAd
        Currency = "AZN"
        Items = New List(Of Item)
        VatAmounts = New List(Of VatAmount)

        ' Everything below reads the live POS form, so Data must be created while that form holds
        ' the sale.
        Dim frm = Pos_ekrani
        Dim tahsilat = frm.Toplamlar.Ozet
        Dim indirimliTutar = frm.Toplamlar.CariIndirimTutari + frm.Toplamlar.YazarkasaIcinIndirimToplami
        ' pay is the discount's share of the pre-discount total. With a discount of 10 and a
        ' discounted total of 90, pay = 10 / 100 = 0.1, so a row of 30 gets 3.
        Dim pay = indirimliTutar / (frm.Toplamlar.GenelToplamTahsilatIndirimli + indirimliTutar)

        ' Tracks the discount not yet handed out, so rounding losses can be given to the last row.
        Dim indirimArtan = indirimliTutar
        ' With no rows, Items and VatAmounts stay empty and every sum keeps its default of 0,
        ' though Cashier and Currency are still set.
        If frm.urunlerPanel.Controls.Count > 0 Then
            Dim i = 0
            ' Every control in the panel is cast to Satir, so the panel must hold only Satir rows.
            For Each urn As Satir In Pos_ekrani.urunlerPanel.Controls
                ' i counts rows so the last one can be recognised.
                i = i + 1

                Dim iskonto As Decimal = 0
                If indirimliTutar > 0 AndAlso pay > 0 Then
                    ' Each row's share is rounded by YuvarlaSatir, so the shares may not add up
                    ' exactly to the discount.
                    iskonto = Sabitler.YuvarlaSatir(urn.Tutar * pay)
                    indirimArtan -= iskonto
                End If

                Dim itemSum = urn.Tutar - iskonto
                Dim itm As Item = New Item() With {
                    .ItemName = urn.Ad,
                    .ItemCodeType = GetItemCodeType(urn),
                    .ItemCode = urn.Barkod,
                    .ItemQuantityType = GetQuantityType(urn),
                    .ItemQuantity = urn.Miktar,
                    .ItemPrice = itemSum / urn.Miktar,
                    .ItemSum = itemSum,
                    .Discount = urn.IskontoTutar + iskonto,
                     .ItemVatPercent = urn.KdvParekende
                }
                Items.Add(itm)

                ' On the last row, whatever remainder is left (positive or negative) goes onto
                ' that row, so the row discounts total exactly indirimliTutar.
                If i = frm.urunlerPanel.Controls.Count AndAlso indirimliTutar > 0 Then
                    If indirimArtan <> 0 Then
                        Items.Last.Discount += indirimArtan
                        Items.Last.ItemSum -= indirimArtan
                        Items.Last.ItemPrice = Items.Last.ItemSum / urn.Miktar
                    End If
                End If

                ' Called after the remainder adjustment; itm is the same object as Items.Last, so
                ' the VAT total includes the adjusted sum.
                AddVat(itm, urn.KdvParekende)
            Next

            ' Sum comes from the form's discounted total, not from adding up ItemSum.
            Sum = frm.Toplamlar.GenelToplamTahsilatIndirimli
            CashSum = tahsilat.Nakit
            CashlessSum = tahsilat.Kredi
            PrepaymentSum = tahsilat.Veresiye
            CreditSum = 0
            BonusSum = tahsilat.Puan
            IncomingSum = tahsilat.Para
        End If
    End Sub

    ''' <summary>
    ''' Adds the row's sum to the existing entry with the same rate, or starts a new entry, so each
    ''' rate appears once.
    ''' </summary>
    Private Sub AddVat(urn As Item, kdv As Decimal)
        For Each vt In VatAmounts
            If vt.VatPercent = kdv Then
                vt.VatSum += urn.ItemSum
                Return
            End If
        Next

        VatAmounts.Add(New VatAmount With {.VatSum = urn.ItemSum, .VatPercent = kdv})
    End Sub
    ''' <summary>
    ''' Returns 1 when the barcode's first two characters appear in TeraziTartimBayragi, otherwise
    ''' 0.
    ''' </summary>
    Private Function GetQuantityType(ByVal urn As Satir) As Integer
        Return If(Sabitler.TeraziTartimBayragi.Contains(Mid(urn.Barkod, 1, 2)), 1, 0)
    End Function

    ''' <summary>
    ''' Returns 2 for a 13-digit numeric barcode that passes BarkodChecksumEan13, 1 for an 8-digit
    ''' one that passes BarkodChecksumEan8, and 0 otherwise, including when the checksum fails.
    ''' </summary>
    Private Function GetItemCodeType(ByVal urn As Satir) As Integer
        If IsNumeric(urn.Barkod) AndAlso urn.Barkod.Length = 13 Then
            If Sabitler.BarkodChecksumEan13(urn.Barkod) Then Return 2
        ElseIf IsNumeric(urn.Barkod) AndAlso urn.Barkod.Length = 8 Then
            If Sabitler.BarkodChecksumEan8(urn.Barkod) Then Return 1
        End If

        Return 0
    End Function
End Class

Public Class CheckData
    <Newtonsoft.Json.JsonPropertyAttribute("check_type")>
    Public Property CheckType As Integer
End Class

Public Class LoginInfo
    <Newtonsoft.Json.JsonPropertyAttribute("requestData")>
    Public Property RequestData As Object
    Public Sub New(ByVal name As String, ByVal pasword As String)
        ' The anonymous type's member names become the JSON keys, so they must match the service's
        ' spelling exactly.
        RequestData = New With {.name = name, .password = pasword, .checkData = New CheckData With {.CheckType = 40}}
    End Sub
End Class

Public Class ShiftStatusInfo
    <Newtonsoft.Json.JsonPropertyAttribute("requestData")>
    Public Property RequestData As Object

    Public Sub New(ByVal accessToken As String)
        ' Unlike the classes below, the token is passed in by the caller rather than read from
        ' ManageOmni.
        RequestData = New With {.access_token = accessToken, .checkData = New CheckData With {.CheckType = 14}}
    End Sub
End Class
Public Class ShiftOpenInfo
    <Newtonsoft.Json.JsonPropertyAttribute("requestData")>
    Public Property RequestData As Object

    Public Sub New()
        ' The token is read once, at construction, so it must be current before this object is
        ' built.
        RequestData = New With {.access_token = ManageOmni.GetInstance.LoginInfo.AccessToken, .checkData = New CheckData With {.CheckType = 15}}
    End Sub
End Class

Public Class XReport
    <Newtonsoft.Json.JsonPropertyAttribute("requestData")>
    Public Property RequestData As Object

    Public Sub New()
        RequestData = New With {.access_token = ManageOmni.GetInstance.LoginInfo.AccessToken, .checkData = New CheckData With {.CheckType = 12}}
    End Sub
End Class

Public Class ZReport
    <Newtonsoft.Json.JsonPropertyAttribute("requestData")>
    Public Property RequestData As Object

    Public Sub New()
        RequestData = New With {.access_token = ManageOmni.GetInstance.LoginInfo.AccessToken, .checkData = New CheckData With {.CheckType = 13}}
    End Sub
End Class

Public Class ResultCodeMessage
    <Newtonsoft.Json.JsonPropertyAttribute("code")>
    Public Property Code As Integer
    <Newtonsoft.Json.JsonPropertyAttribute("message")>
    Public Property Message As String

    Public ReadOnly Property Success As Boolean
        Get
            ' Any nonzero code counts as failure, and Message holds the service's text.
            Return Code = 0
        End Get
    End Property
End Class

Public Class ResultSale
    <Newtonsoft.Json.JsonPropertyAttribute("code")>
    Public Property Code As Integer
    <Newtonsoft.Json.JsonPropertyAttribute("document_number")>
    Public Property DocumentNumber As Integer
    <Newtonsoft.Json.JsonPropertyAttribute("long_id")>
    Public Property LongId As String
    <Newtonsoft.Json.JsonPropertyAttribute("message")>
    Public Property Message As String
    <Newtonsoft.Json.JsonPropertyAttribute("shift_document_number")>
    Public Property ShiftDocumentNumber As Integer
    <Newtonsoft.Json.JsonPropertyAttribute("short_id")>
    Public Property ShortId As String

    ''' <summary>
    ''' Success depends only on code; the document ids and numbers are read as the service returns
    ''' them.
    ''' </summary>
    Public ReadOnly Property Success As Boolean
        Get
            Return Code = 0
        End Get
    End Property
End Class
