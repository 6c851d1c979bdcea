' Carries the order data of a single delivery-platform order in one of five public fields, leaving
' the others Nothing. Each shared factory function builds a new instance with only its own field
' filled. Id rebuilds such a wrapper from stored order ids, and Clear empties every field so the
' same instance can be reused.
Imports Utility

Public Class EntegrasyonInfo
    Public YemekSepetiOrderInfo As YemekSepetiInfo
    Public NorsatiaPaketOrderInfo As NorsatiaPaketInfo
    Public BurdanbiOrderInfo As Utility.BurdanbiOrderInfo
    Public GetirOrderInfo As Utility.GetirOrderInfo
    Public TrendyolOrderInfo As Utility.Trendyol.Content
    ''' <summary>
    ''' Holds only the given object and does not copy it, so later changes to info are seen through
    ''' YemekSepetiOrderInfo.
    ''' </summary>
    Public Shared Function YemekSepeti(info As YemekSepetiInfo) As EntegrasyonInfo
        Return New EntegrasyonInfo() With {.YemekSepetiOrderInfo = info}
    End Function
    Public Shared Function NorsatiaPaket(info As NorsatiaPaketInfo) As EntegrasyonInfo
        Return New EntegrasyonInfo() With {.NorsatiaPaketOrderInfo = info}
    End Function
    Public Shared Function Burdanbi(info As Utility.BurdanbiOrderInfo) As EntegrasyonInfo
        Return New EntegrasyonInfo() With {.BurdanbiOrderInfo = info}
    End Function
    Public Shared Function Getir(info As Utility.GetirOrderInfo) As EntegrasyonInfo
        Return New EntegrasyonInfo() With {.GetirOrderInfo = info}
    End Function
    Public Shared Function Trendyol(info As Utility.Trendyol.Content) As EntegrasyonInfo
        Return New EntegrasyonInfo() With {.TrendyolOrderInfo = info}
    End Function

    ''' <summary>
    ''' Picks the first integration whose id is set, checking Yemek Sepeti, NorsatiaPaket, Burdanbi,
    ''' Getir, then Trendyol. Zero or empty ids count as unset. Returns Nothing when none is set.
    ''' </summary>
    Public Shared Function Id(yemekSepetiOrderId As Integer, yemekSepetiDukkanIndex As Long, NorsatiaPaketOrederId As Integer, BurdanbiOrderId As Long, GetirOrderId As String, TrendyolOrderId As String) As EntegrasyonInfo
        Dim sonuc As EntegrasyonInfo

        If yemekSepetiOrderId > 0 Then
            ' Only the store index and the order id are restored, so every other order detail is
            ' left at its default. For example, order 5021 in store 3 gives YemekSepetiInfo(3)
            ' with Order.Id "5021".
            sonuc = YemekSepeti(New YemekSepetiInfo(yemekSepetiDukkanIndex) With {.Order = New YemekSepetiDto.Order With {.Id = yemekSepetiOrderId.ToString()}})
        ElseIf NorsatiaPaketOrederId > 0 Then
            sonuc = NorsatiaPaket(New NorsatiaPaketInfo With {.id = NorsatiaPaketOrederId})

        ElseIf BurdanbiOrderId > 0 Then
            sonuc = Burdanbi(New Utility.BurdanbiOrderInfo() With {.orderId = BurdanbiOrderId})
        ElseIf GetirOrderId.ExNotEmpty Then
            sonuc = Getir(New Utility.GetirOrderInfo() With {.id = GetirOrderId})
        ElseIf TrendyolOrderId.ExNotEmpty Then
            sonuc = Trendyol(New Utility.Trendyol.Content() With {.id = TrendyolOrderId})
        Else

            sonuc = Nothing
        End If

        Return sonuc
    End Function
    ''' <summary>
    ''' Sets all five order fields to Nothing, including the ones the factories never filled.
    ''' </summary>
    Public Sub Clear()
        NorsatiaPaketOrderInfo = Nothing
        BurdanbiOrderInfo = Nothing
        YemekSepetiOrderInfo = Nothing
        GetirOrderInfo = Nothing
        TrendyolOrderInfo = Nothing
    End Sub

End Class
