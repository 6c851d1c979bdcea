Imports Newtonsoft.Json
Imports Extensions

Public Class Result
    Public Property Onay As Boolean
    Public Property Mesaj As String
    Public Odemeler As String

    ''' <summary>
    ''' Resets to the failure state with empty text, so an instance can be reused for the next call.
    ''' </summary>
    Public Sub Clear()
        Odemeler = String.Empty
        Onay = False
        Mesaj = String.Empty
    End Sub

    ''' <summary>
    ''' The format is status|message|payments. The status is "0" when Onay is True and "1"
    ''' otherwise, the same convention as Code = 0 for success in the service results.
    ''' </summary>
    Public Overrides Function ToString() As String
        If Onay Then
            Return "0|" & Mesaj & "|" & Odemeler
        Else
            Return "1|" & Mesaj & "|" & Odemeler
        End If
    End Function
End Class

Public Class OmniConnectionInfo

    <JsonProperty("name")>
    Public Property Name As String
    <JsonProperty("pasword")>
    Public Property Pasword As String
    <JsonProperty("url")>
    Public Property Url As String

    ''' <summary>
    ''' Only the name and password are required here; Url is not checked.
    ''' </summary>
    Public ReadOnly Property Success As Boolean
        Get
            Return Name.ExNotEmpty AndAlso Pasword.ExNotEmpty
        End Get
    End Property
End Class

Public Class Item

    ''' <summary>
    ''' Məhsulun (Malın, Xidmətin) adı
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty("itemName")>
    Public Property ItemName As String

    ''' <summary>
    ''' Məhsulun giriş kodunun tipi
    ''' </summary>
    ''' <remarks>
    ''' <list type="bullet">
    '''     <item>0 - Kod yoxdur</item>
    '''     <item>1 - Məhsulun XİFİR (Bir neçə rəqəm) kodu</item>
    '''     <item>2 - Məhsulun barkodu</item>
    ''' </list>
    ''' </remarks>
    ''' <returns></returns>
    <JsonProperty("itemCodeType")>
    Public Property ItemCodeType As Integer

    ''' <summary>
    ''' Məhsulun (Malın, Xidmətin) kodu
    ''' </summary>
    ''' <remarks>
    ''' Sənəd verilənləri ilə əlaqəsi olduqda, bu kod "code_int" kimi göstərilmiş məhsulun
    ''' kodu üzrə verilənləri əldə etmək üçün istifadə olunur.
    ''' Əgər bu kod tərəzi üzərində çəkilmiş kod deyilsə, kodun məzmunu məhsulu dəqiq
    ''' müəyyənləşdirmək üçün istifadə olunur.
    ''' </remarks>
    ''' <returns></returns>
    <JsonProperty("itemCode")>
    Public Property ItemCode As String

    ''' <summary>
    ''' Məhsul üçün miqdarın təsvir növü
    ''' </summary>
    ''' <remarks>
    ''' <list type="bullet">
    '''     <item>0 - Ədəd</item>
    '''     <item>1 - Çəki</item>
    ''' </list>
    ''' </remarks>
    ''' <returns></returns>
    <JsonProperty("itemQuantityType")>
    Public Property ItemQuantityType As Integer

    ''' <summary>
    ''' Məhsulun miqdarı
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty("itemQuantity")>
    Public Property ItemQuantity As Double

    ''' <summary>
    ''' Vahidlərin qiyməti
    ''' </summary>
    ''' <remarks>
    ''' Qiymət olaraq mənfi olmayan ədəd göstərilir. Bu dəyər itemSum daxil olan şəkildə
    ''' "itemPrice" dəyəridirsə, dəyər tamlıqla göndərilir. Əxər "itemPrice" “itemSum” olan məbləğdən endirimlər
    ''' çıxDociləcəsə, buraya məbləğin çıxılandan əvvəlki qiyməti göndərilir.
    ''' Məxaric sənədləri üçün əvəzlənmə kimi istifadə olunan istiqamətlər üçün
    ''' "itemPrice" və “itemSum” mənfi işarə ilə göndərilir.
    ''' <example>
    '''     <code>
    '''         1 manat dəyərində sənədi təşkil edərkən,
    '''         məxaric əvəzlənmə istiqamətindən istifadə etsəniz,
    '''         "itemPrice" dəyəri "-1" kimi göstəriləcəkdir.
    '''     </code>
    ''' </example>
    ''' </remarks>
    ''' <returns></returns>
    <JsonProperty("itemPrice")>
    Public Property ItemPrice As Double

    ''' <summary>
    ''' Məbləğ
    ''' </summary>
    ''' <remarks>
    ''' Qiymət olaraq mənfi olmayan ədəd göstərilir. Bu dəyər itemSum daxil olan şəkildə
    ''' "itemPrice" dəyəridirsə, dəyər tamlıqla göndərilir. Əxər "itemPrice" “itemSum” olan məbləğdən endirimlər
    ''' çıxDociləcəsə, buraya məbləğin çıxılandan əvvəlki qiyməti göndərilir.
    ''' Məxaric sənədləri üçün əvəzlənmə kimi istifadə olunan istiqamətlər üçün
    ''' "itemPrice" və “itemSum” mənfi işarə ilə göndərilir.
    ''' <example>
    '''     <code>
    '''         1 manat dəyərində sənədi təşkil edərkən,
    '''         məxaric əvəzlənmə istiqamətindən istifadə etsəniz,
    '''         "itemSum" dəyəri "-1" kimi göstəriləcəkdir.
    '''     </code>
    ''' </example>
    ''' </remarks>
    ''' <returns></returns>
    <JsonProperty("itemSum")>
    Public Property ItemSum As Double

    ''' <summary>
    ''' ƏDV dərəcəsi.
    ''' </summary>
    ''' <remarks>
    ''' Məhsula (Mala, Xidmətə) daxil edilən ƏDV-nin dərəcəsini göstərir. Misal üçün, məhsul üçün ƏDV 18% təyin olunubsa, dəyər 18 kimi göstəriləcəkdir. Məhsul üçün imtiyaz dərəcə tətbiq olunursa dəyər -1 kimi göndərilir.
    ''' </remarks>
    <JsonProperty("itemVatPercent")>
    Public Property ItemVatPercent As Double

    ''' <summary>
    ''' Məbləğ
    ''' </summary>
    ''' <remarks>
    ''' Qiymət olaraq mənfi olmayan ədəd göstərilir. Bu dəyər itemSum daxil olan şəkildə
    ''' "itemPrice" dəyəridirsə, dəyər tamlıqla göndərilir. Əxər "itemPrice" “itemSum” olan məbləğdən endirimlər
    ''' çıxılacəqsa, buraya endirim məbləği göndərilir.
    ''' Məxaric sənədləri üçün əvəzlənmə kimi istifadə olunan istiqamətlər üçün
    ''' "itemPrice" və “itemSum” mənfi işarə ilə göndərilir.
    ''' <example>
    '''     <code>
    '''         1 manat dəyərində sənədi təşkil edərkən,
    '''         məxaric əvəzlənmə istiqamətindən istifadə etsəniz,
    '''         "discount" dəyəri "1" kimi göstəriləcəkdir.
    '''     </code>
    ''' </example>
    ''' </remarks>
    ''' <returns></returns>
    <JsonProperty("discount")>
    Public Property Discount As Double
End Class

Public Class VatAmount

    ''' <summary>
    ''' Əlavə edilən ƏDV məbləği
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty("vatSum")>
    Public Property VatSum As Double

    ''' <summary>
    ''' Əlavə edilən ƏDV-nin dərəcəsi
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty("vatPercent")>
    Public Property VatPercent As Decimal
End Class

Public Class Data
    <JsonProperty("cashier")>
    Public Property Cashier As String
    <JsonProperty("currency")>
    Public Property Currency As String
    <JsonProperty("items")>
    Public Property Items As List(Of Item)

    Public Sub New()
        SetValue()
    End Sub

    Public Sub New(ByVal refundLongDocumentId As String, ByVal refundShortDocumentId As String, ByVal refundNumber As String)
        ' The refund fields are kept only when both the long and short ids are non-empty.
        ' Otherwise all three are set to Nothing, even when a refund number was passed in.
        If refundLongDocumentId.ExNotEmpty AndAlso refundShortDocumentId.ExNotEmpty Then
            Me.RefundLongDocumentId = refundLongDocumentId
            Me.RefundShortDocumentId = refundShortDocumentId
            Me.RefundNumber = refundNumber
        Else
            Me.RefundLongDocumentId = Nothing
            Me.RefundShortDocumentId = Nothing
            Me.RefundNumber = Nothing
        End If
        ' SetValue does not touch the refund fields, so calling it after they are assigned leaves
        ' them intact.
        SetValue()
    End Sub

    ''' <summary>
    ''' Reads the current state of Pos_ekrani and the cashier from Sabitler, so the receipt reflects
    ''' the till at the moment this object is constructed.
    ''' </summary>
    Private Sub SetValue()
        Cashier = Sabitler.KullaniciAd
        Currency = "AZN"
        Items = New List(Of Item)
        VatAmounts = New List(Of VatAmount)

        With Pos_ekrani
            Dim Odeme As TahsilatOzet = .Toplamlar.Ozet
            Dim CariIndirim As Decimal = .Toplamlar.CariIndirimTutari + .Toplamlar.YazarkasaIcinIndirimToplami
            ' Share of the receipt-level discount per unit of undiscounted value. For example, a
            ' discount of 10 with a discounted total of 90 gives 10 / (90 + 10) = 0.1, so a line
            ' of 20 takes 2.
            Dim xc As Decimal = If(.Toplamlar.GenelToplamTahsilatIndirimli + CariIndirim = 0D, 0D, CariIndirim / (.Toplamlar.GenelToplamTahsilatIndirimli + CariIndirim))
            Dim JamiIndirim As Decimal = CariIndirim
            ' With no rows, Items and VatAmounts stay empty and all payment sums keep their
            ' default of 0.
            If .urunlerPanel.Controls.Count > 0 Then
                Dim Sayi As Integer = 0
                For Each Urn As Satir In Pos_ekrani.urunlerPanel.Controls
                    Sayi += 1
                    Dim UrunIndirimi As Decimal = 0
                    ' Lines get a share only when there is a positive receipt discount. Otherwise
                    ' the discount adjustment leaves ItemSum equal to Urn.Tutar.
                    If CariIndirim > 0 AndAlso xc > 0 Then
                        UrunIndirimi = Sabitler.YuvarlaSatir(Urn.Tutar * xc)
                        JamiIndirim = JamiIndirim - UrunIndirimi
                    End If
                    ' ItemSum is the line total after its share of the receipt discount. Discount
                    ' reports the line's own discount plus that share.
                    Dim UrunTutari As Decimal = Urn.Tutar - UrunIndirimi
                    Dim item As New Item With {
                                            .ItemName = Urn.Ad,
                                            .ItemCodeType = GetItemCodeType(Urn),
                                            .ItemCode = Urn.Barkod,
                                            .ItemQuantityType = GetQuantityType(Urn),
                                            .ItemQuantity = CDbl(Urn.Miktar),
                                            .ItemPrice = CDbl(UrunTutari / Urn.Miktar),
                                            .ItemSum = CDbl(UrunTutari),
                                            .Discount = CDbl(Urn.IskontoTutar + UrunIndirimi),
                                            .ItemVatPercent = CDbl(Urn.KdvParekende)
                                        }
                    Items.Add(item)
                    ' Each line's share is rounded, so the shares may not add up to CariIndirim.
                    ' JamiIndirim holds what is left, and the last row absorbs it so the item
                    ' discounts match the receipt discount exactly. For example, if three shares
                    ' round to 0.33 each from a discount of 1.00, the last line takes another
                    ' 0.01.
                    If (Sayi = .urunlerPanel.Controls.Count) AndAlso (CariIndirim > 0) AndAlso (JamiIndirim <> 0) Then
                        Items.Last.Discount += CDbl(JamiIndirim)
                        Items.Last.ItemSum -= CDbl(JamiIndirim)
                        Items.Last.ItemPrice = Items.Last.ItemSum / CDbl(Urn.Miktar)
                    End If
                    ' This must run after the last-row adjustment. item is the same object as
                    ' Items.Last, so the VAT group then includes the remainder. Moving it earlier
                    ' would make the VAT sums differ from the item sums.
                    AddVat(item, Urn.KdvParekende)
                Next
                ' The totals come from the till summary, not from the built items. CreditSum is
                ' always sent as 0.
                Sum = CDbl(.Toplamlar.GenelToplamTahsilatIndirimli)
                CashSum = CDbl(Odeme.Nakit)
                CashlessSum = CDbl(Odeme.Kredi)
                PrepaymentSum = CDbl(Odeme.Veresiye)
                CreditSum = 0
                BonusSum = CDbl(Odeme.Puan)
            End If

        End With
    End Sub

    ''' <summary>
    ''' Groups lines by VAT rate. VatSum accumulates the line sums for that rate, not the tax
    ''' portion, and one entry is kept per distinct rate.
    ''' </summary>
    Private Sub AddVat(ByVal urn As Item, ByVal kdv As Decimal)
        For Each itm As VatAmount In VatAmounts
            If itm.VatPercent = kdv Then
                itm.VatSum += urn.ItemSum
                Exit Sub
            End If
        Next
        VatAmounts.Add(New VatAmount With
                       {
                        .VatSum = urn.ItemSum,
                        .VatPercent = kdv
                       })
    End Sub

    Private Function GetQuantityType(ByVal urn As Satir) As Integer
        ' The first two characters of the barcode are checked against the weighed-item prefixes. A
        ' match sends quantity type 1 (weight), anything else sends 0 (count).
        Return If(Sabitler.TeraziTartimBayragi.Contains(Mid(urn.Barkod, 1, 2)), 1, 0)
    End Function

    Private Function GetItemCodeType(ByVal urn As Satir) As Integer
        ' IsNumeric is tested first, so a Nothing barcode gives False before Length is read. A
        ' 13-digit code passing the EAN-13 check maps to 2, an 8-digit code passing the EAN-8
        ' check maps to 1, and everything else maps to 0.
        If IsNumeric(urn.Barkod) AndAlso (urn.Barkod.Length = 13) AndAlso (Sabitler.BarkodChecksumEan13(urn.Barkod)) Then
            Return 2
        ElseIf IsNumeric(urn.Barkod) AndAlso (urn.Barkod.Length = 8) AndAlso (Sabitler.BarkodChecksumEan8(urn.Barkod)) Then
            Return 1
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Məxaric sənədini əvəzləyən əvvəlki sənədin uzun Id-si
    ''' </summary>
    ''' <remarks>
    ''' Məxaric əvəzləmə sənədinin təşkil edilməsi zamanı göstərilməlidir.
    ''' </remarks>
    <JsonProperty("parentDocument")>
    Public Property RefundLongDocumentId As String
    ''' <summary>
    ''' Məxaric sənədini əvəzləyən əvvəlki sənədin qısa Id-si
    ''' </summary>
    ''' <remarks>
    ''' Məxaric əvəzləmə sənədinin təşkil edilməsi zamanı göstərilməlidir.
    ''' </remarks>
    <JsonProperty("refund_short_document_id")>
    Public Property RefundShortDocumentId As String

    ''' <summary>
    ''' Məxaric sənədini əvəzləyən əvvəlki sənədin nömrəsi
    ''' </summary>
    ''' <remarks>
    ''' Məxaric əvəzləmə sənədinin təşkil edilməsi zamanı göstərilməlidir.
    ''' </remarks>
    <JsonProperty("refund_document_number")>
    Public Property RefundNumber As String

    <JsonProperty("vatAmounts")>
    Public Property VatAmounts As List(Of VatAmount)

    ''' <summary>
    ''' Yekun məbləğ
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty("sum")>
    Public Property Sum As Double

    ''' <summary>
    ''' Nağd ödəmə məbləği
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty("cashSum")>
    Public Property CashSum As Double

    ''' <summary>
    ''' Nağdsız ödəmə məbləği
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty("cashlessSum")>
    Public Property CashlessSum As Double


    ''' <summary>
    ''' Borc məbləği
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty("prepaymentSum")>
    Public Property PrepaymentSum As Double

    ''' <summary>
    ''' Kreditlə ödəmə məbləği
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty("creditSum")>
    Public Property CreditSum As Double

    ''' <summary>
    ''' Bonus
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty("bonusSum")>
    Public Property BonusSum As Double


End Class

Public Class CheckData
    ''' <summary>
    ''' Fısın növü
    ''' </summary>
    ''' <returns>
    ''' <list type="bullet">
    '''     <item>10 - Nağd vəsaitin daxil edilməsi</item>
    '''     <item>11 - Nağd vəsaitin çıxarılması</item>
    '''     <item>12 - X Hesabatı</item>
    '''     <item>13 - Z Hesabatı</item>
    '''     <item>14 - Növbənin vəziyyəti barədə məlumatın alınması</item>
    '''     <item>15 - Evotor-da növbə açılması</item>
    '''     <item>16 - Qəbz çapı</item>
    '''     <item>21 - Cari vəziyyət üzrə məlumatın alınması</item>
    '''     <item>31 - OFD-də növbə açılması</item>
    ''' </list>
    ''' </returns>
    <JsonProperty("check_type")>
    Public Property CheckType As Integer
End Class

Public Class LoginInfo
    <JsonProperty("requestData")>
    Public Property RequestData As Object

    Public Sub New(ByVal name As String, ByVal pasword As String)
        ' Anonymous-type member names are serialized as written and become the JSON keys. Renaming
        ' name, password or checkData changes the request.
        RequestData = New With
                      {
                       .name = name,
                       .password = pasword,
                       .checkData = New CheckData With {.CheckType = 40}
                      }
    End Sub
End Class

Public Class ShiftStatusInfo
    <JsonProperty("requestData")>
    Public Property RequestData As Object

    Public Sub New(ByVal accessToken As String)
        ' Check type 14 asks for the shift status, using the token passed in rather than the
        ' stored one.
        RequestData = New With
                      {
                       .access_token = accessToken,
                       .checkData = New CheckData With {.CheckType = 14}
                      }
    End Sub
End Class

Public Class ShiftOpenInfo
    <JsonProperty("requestData")>
    Public Property RequestData As Object

    Public Sub New()
        ' The access token is read once, when this object is created. A token obtained afterwards
        ' is not picked up by an existing instance.
        RequestData = New With
                      {
                       .access_token = ManageOmni.GetInstance.LoginInfo.AccessToken,
                       .checkData = New CheckData With {.CheckType = 15}
                      }
    End Sub
End Class

Public Class XReport
    <JsonProperty("requestData")>
    Public Property RequestData As Object

    Public Sub New()
        ' The access token is read once, when this object is created. Check type 12 requests an X
        ' report.
        RequestData = New With
                      {
                       .access_token = ManageOmni.GetInstance.LoginInfo.AccessToken,
                       .checkData = New CheckData With {.CheckType = 12}
                      }
    End Sub
End Class

Public Class ZReport
    <JsonProperty("requestData")>
    Public Property RequestData As Object

    Public Sub New()
        ' The access token is read once, when this object is created. Check type 13 requests a Z
        ' report.
        RequestData = New With
                      {
                       .access_token = ManageOmni.GetInstance.LoginInfo.AccessToken,
                       .checkData = New CheckData With {.CheckType = 13}
                      }
    End Sub
End Class

Public Class ResultCodeMessage
    <JsonProperty("code")>
    Public Property Code As Integer

    <JsonProperty("message")>
    Public Property Message As String

    Public ReadOnly Property Success As Boolean
        Get
            ' The service reports success as code 0; any other code means the request failed and
            ' Message holds the reason.
            Return Code = 0
        End Get
    End Property
End Class

Public Class ResultSale
    <JsonProperty("code")>
    Public Property Code As Integer

    ''' <summary>
    ''' Sənәd nömrәsi
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty("document_number")>
    Public Property DocumentNumber As Integer

    ''' <summary>
    ''' Sənәdin uzun identifikatoru
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty("long_id")>
    Public Property LongId As String

    ''' <summary>
    ''' Nәticә: әlavә çap üçün lazımi mәlumat
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty("message")>
    Public Property Message As String

    ''' <summary>
    ''' Növbə ərzindəki sənəd nömrəsi
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty("shift_document_number")>
    Public Property ShiftDocumentNumber As Integer

    ''' <summary>
    ''' Sənəd identifikatoru (15 simvol)
    ''' </summary>
    ''' <returns></returns>
    <JsonProperty("short_id")>
    Public Property ShortId As String

    Public ReadOnly Property Success As Boolean
        Get
            ' As with ResultCodeMessage, code 0 is success. The document ids and numbers are only
            ' meaningful in that case.
            Return Code = 0
        End Get
    End Property
End Class
