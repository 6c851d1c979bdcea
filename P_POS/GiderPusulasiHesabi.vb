Imports Utility
Imports Utility.Aritmetik
Imports Extensions

''' <summary>
''' Totals calculator for a receipt; the constructor is private, so instances come only from
''' Hesapla, which fills every property once and returns the object.
''' </summary>
Public NotInheritable Class GiderPusulasiHesabi

    ''' <summary>
    ''' Result for one detail row: prices are unit prices, and the amounts (Iskontosu, KdvMatrahi,
    ''' Kdvsi, FisIskontosu) are for the whole line quantity.
    ''' </summary>
    Public NotInheritable Class SatirSonucu
        Public Property Detay As DataRow
        Public Property Miktar As Decimal
        Public Property HaricFiyat As Decimal
        Public Property DahilFiyat As Decimal
        Public Property IskontoOran As Decimal
        Public Property Iskontosu As Decimal
        Public Property KdvMatrahi As Decimal
        Public Property Kdvsi As Decimal
        Public Property FisIskontosu As Decimal
        Public Property IskontoHesap As Decimal
    End Class

    ''' <summary>
    ''' Filled in the same order as the rows of the detail table passed to Hesapla.
    ''' </summary>
    Public ReadOnly Property Satirlar As New List(Of SatirSonucu)
    Public Property FisIskontoOran As Decimal
    Public Property SatirlarToplami As Decimal
    Public Property SatirIskontoToplam As Decimal
    Public Property FisIskontoToplam As Decimal
    Public Property KdvToplam As Decimal
    Public Property Yuvarlama As Decimal
    Public Property Geneltoplam As Decimal

    Private Sub New()
    End Sub

    Public Shared Function Hesapla(posGecici As DataRow, posGeciciDetay As DataTable, tahsilatIskontoToplami As Decimal) As GiderPusulasiHesabi
        Dim kapsayici = New GiderPusulasiHesabi
        Dim iskontosuzSatirlar = 0D
        Dim satirlarToplami = 0D
        Dim kdvToplami = 0D
        ' Document type starts at 11, becomes 35 for FIS_TIPI 1, 3, 4, 5 or 8 and 36 for 7; it is
        ' used only to decide whether the final rounding adjustment is applied.
        Dim pusulaTur As Integer = 11
        Select Case CInt_(posGecici!FIS_TIPI, 0)
            Case 1, 3, 4, 5
                pusulaTur = 35

            Case 8
                pusulaTur = 35

            Case 7
                pusulaTur = 36
        End Select
        Dim fisToplami As Decimal = CDec_(posGecici!TUTAR, 0)
        Dim fisToplamIndirimleri = CDec_(posGecici!CARI_INDIRIM_TOPLAMI, 0) + tahsilatIskontoToplami
        Dim fisSatirIndirimleri = CDec_(posGecici!SATIR_ISKONTO_TOPLAMI, 0)
        ' Receipt-level discount rate is the receipt discounts as a share of the total before
        ' them, e.g. TUTAR 90 and CARI_INDIRIM_TOPLAMI 10 give 10*100/100 = 10%; a zero sum or
        ' zero subtotal leaves the rate at 0 and avoids dividing by zero.
        Dim fisIndirimleri = fisToplami + fisToplamIndirimleri + fisSatirIndirimleri
        Dim fisIskontoOran = 0D
        If fisIndirimleri <> 0D Then
            Dim fisAraToplam = fisToplami + fisToplamIndirimleri
            If fisAraToplam <> 0D Then
                fisIskontoOran = (fisToplamIndirimleri * 100) / fisAraToplam
            End If
        End If

        For Each sat As DataRow In posGeciciDetay.Rows
            ' Quantity is scaled by the price multiplier and made positive, so returned or
            ' negative lines are priced like normal ones.
            Dim miktar = CDec_(sat!MIKTAR, 0) * CDec_(sat!FIYAT_CARPANI, 0)
            miktar = Math.Abs(miktar)
            Dim kdvOran = CDec_(sat!KDV_PAREKENDE, 0)
            Dim miktarliSatirToplami = CDec_(sat!TUTAR, 0)
            Dim fisiskontoluFiyat = 0D
            Dim dahilFiyat = 0D
            Dim iskontoluFiyat = 0D
            Dim miktarliIskontolar = CDec_(sat!ISKONTO_TUTAR, 0) + CDec_(sat!PROMASYON, 0)

            Dim IskontoyuzdesiYuzde = CDec_(Util.IndirimYuzdesi(sat!ISKONTO.ToString), 0)
            ' Rows with zero MIKTAR keep all prices at 0, so they add nothing to any total.
            If miktar <> 0D Then
                Dim kdvDahilMi = CBool_(sat!KDV_DAHILMI, False)
                ' Without amount discounts the unit price is TUTAR divided by quantity; a
                ' VAT-inclusive price is reduced to net, e.g. 118 at 18% gives 118/118*100 = 100.
                If miktarliIskontolar = 0D Then
                    iskontoluFiyat = miktarliSatirToplami / Math.Abs(miktar)
                    iskontoluFiyat = Math.Abs(iskontoluFiyat)
                    If iskontoluFiyat > 0D Then
                        If kdvDahilMi Then
                            fisiskontoluFiyat = ((iskontoluFiyat / (100D + kdvOran)) * 100D)
                            dahilFiyat = iskontoluFiyat
                        Else
                            fisiskontoluFiyat = iskontoluFiyat
                            dahilFiyat = fisiskontoluFiyat / 100 * (100 + kdvOran)
                        End If
                    End If
                Else
                    If miktarliSatirToplami <> 0D Then
                        ' With amount discounts the unit price adds them back to TUTAR, and the
                        ' percentage read from ISKONTO is replaced by one derived from the
                        ' amounts, e.g. TUTAR 90 with discounts 10 gives 100 - 9000/100 = 10%.
                        iskontoluFiyat = (miktarliSatirToplami + miktarliIskontolar) / Math.Abs(miktar)
                        IskontoyuzdesiYuzde = 100D - ((miktarliSatirToplami * 100D) / (miktarliSatirToplami + miktarliIskontolar))
                        iskontoluFiyat = Math.Abs(iskontoluFiyat)
                        If kdvDahilMi Then
                            fisiskontoluFiyat = ((iskontoluFiyat / (100D + kdvOran)) * 100D)
                            dahilFiyat = iskontoluFiyat
                        Else
                            fisiskontoluFiyat = iskontoluFiyat
                            dahilFiyat = fisiskontoluFiyat / 100 * (100 + kdvOran)
                        End If
                    Else
                        ' A line whose TUTAR is zero but which carries discounts is treated as
                        ' fully free: no price and no discount rate.
                        fisiskontoluFiyat = 0
                        dahilFiyat = 0
                        IskontoyuzdesiYuzde = 0
                    End If
                End If
            End If

            ' Worked line: net price 100, 10% discount, quantity 2 gives discount 20 and base 180;
            ' with a 10% receipt rate the VAT base is 162, and at 18% the VAT is 29.16.
            Dim SatirIskonto = (fisiskontoluFiyat / 100 * IskontoyuzdesiYuzde) * (miktar)
            Dim SatirIskontosuz = (fisiskontoluFiyat * miktar) - SatirIskonto
            SatirIskontosuz = SatirIskontosuz / 100 * (100 - fisIskontoOran)
            Dim satirKdv = SatirIskontosuz / 100 * kdvOran
            ' satirlarToplami collects net amounts before any discount, while iskontosuzSatirlar
            ' collects the line discounts themselves; line VAT is summed unrounded.
            satirlarToplami += fisiskontoluFiyat * miktar
            kdvToplami += satirKdv
            iskontosuzSatirlar += SatirIskonto
            ' Share of the receipt discount falling on this line, equal to the line base before
            ' the receipt rate minus KdvMatrahi.
            Dim satirFisIskontosu = (((fisiskontoluFiyat * miktar) - SatirIskonto) / 100) * fisIskontoOran
            ' The line rate and the receipt rate are joined as "line+receipt" and passed to
            ' Util.IndirimYuzdesi to get one combined rate.
            Dim iskontoHesabi = CDec_(Util.IndirimYuzdesi(CStr(IskontoyuzdesiYuzde) & "+" & CStr(fisIskontoOran)), 0)

            kapsayici.Satirlar.Add(New SatirSonucu With {
                .Detay = sat,
                .Miktar = miktar,
                .HaricFiyat = fisiskontoluFiyat,
                .DahilFiyat = dahilFiyat,
                .IskontoOran = IskontoyuzdesiYuzde,
                .Iskontosu = SatirIskonto,
                .KdvMatrahi = SatirIskontosuz,
                .Kdvsi = satirKdv,
                .FisIskontosu = satirFisIskontosu,
                .IskontoHesap = iskontoHesabi
            })
        Next

        ' Totals are rounded before the receipt discount is worked out, so the receipt discount
        ' comes from the rounded totals and can differ slightly from the sum of the per-line
        ' FisIskontosu values.
        satirlarToplami = Aritmetik.GetInstance.Yuvarla(satirlarToplami)
        iskontosuzSatirlar = Aritmetik.GetInstance.Yuvarla(iskontosuzSatirlar)
        Dim pusulaFisIskonto = ((satirlarToplami - iskontosuzSatirlar) / 100) * fisIskontoOran
        pusulaFisIskonto = Aritmetik.GetInstance.Yuvarla(pusulaFisIskonto)

        Dim toplamKdv = Aritmetik.GetInstance.Yuvarla(kdvToplami)
        Dim genelToplam = (satirlarToplami - iskontosuzSatirlar) - pusulaFisIskonto + toplamKdv
        Dim yuvarlama As Decimal = Nothing

        'alttan çizgili olanlar ile haricten giren fiyat farklı olunca yuvarlanıyor
        If Math.Abs(fisToplami) <> Math.Abs(genelToplam) AndAlso pusulaTur.In(11, 35) Then
            yuvarlama = genelToplam - Math.Abs(fisToplami)
            genelToplam -= yuvarlama
        End If
        pusulaFisIskonto = Aritmetik.GetInstance.Yuvarla(pusulaFisIskonto)
        kapsayici.FisIskontoOran = fisIskontoOran
        kapsayici.SatirlarToplami = satirlarToplami
        kapsayici.SatirIskontoToplam = iskontosuzSatirlar
        kapsayici.FisIskontoToplam = pusulaFisIskonto
        kapsayici.KdvToplam = toplamKdv
        kapsayici.Yuvarlama = yuvarlama
        kapsayici.Geneltoplam = genelToplam

        Return kapsayici
    End Function

    ''' <summary>
    ''' Recomputes the combined rate from the current FisIskontoOran when a receipt rate and a
    ''' positive net price exist; otherwise returns the rate stored when the line was calculated.
    ''' </summary>
    Public Function MerkezIskontoHesap(satir As SatirSonucu) As Decimal
        If Me.FisIskontoOran > 0 AndAlso satir.HaricFiyat > 0 Then
            Return CDec_(Util.IndirimYuzdesi(satir.IskontoOran.ToString + "+" + Me.FisIskontoOran.ToString), 0)
        End If
        Return satir.IskontoHesap
    End Function

End Class
