' Computes payment due dates for a sale. TaksitHesap spreads an amount into installments for a
' credit card (type 1), a POS terminal (type 2) or a current account (type 3), reading cut-off and
' due days or settlement-day settings from BANKA_KART, BANKA_POS and CARI through
' Sabitler.DblLocal. KrediKartiVadesiVer and PosVadesiVer return the single next due date from
' today, using the same card and POS rules. The VadeTarihiHesapla module maps a numeric rule code
' to a due date derived from a transaction date, shifting weekends for several codes. No state is
' kept between calls.
Imports P_POS
Namespace Global.QUALALIA
Public Class Taksitci
    ''' <summary>Kullanıılarak bir tutarın bir ödeme tipinde kaç taksitle , hangi tarihler arasında ödeneceğini bildiren fonsiyon </summary>
    ''' <param name="kartTipim">1-KrediKartı , 2- Pos ise bankaId kart ise kartId , 3- Cari hesap ise finansman tip id si</param>
    ''' <param name="kartId">Ödeme yapılacak banka kartı veya pos ya da cari hesap id si</param>
    ''' <param name="tutar">Ödeme yapıcak olan toplam tutar</param>
    ''' <param name="baslangigTarihi">İlk ödeme tarihi</param>
    ''' <param name="taksitSayisi">İstenilen taksit sayısı</param>
    ''' <param name="erteleme">Taksitlerin kaç ay ertelenmesi isteniyorsa o sayı verilir </param>
    ''' <returns>Taksitleri iki sutunlu bir komut olarak geri döndürür , 0 sütununda tarih , 1 sütununda ise o tarihlerde yapılacak ödeme geri dönüdürlür</returns>
    Public Function TaksitHesap(ByVal kartTipim As Integer, ByVal kartId As Int64, ByVal tutar As Decimal, _
                                     ByVal baslangigTarihi As Date, ByVal taksitSayisi As Integer, Optional ByVal erteleme As Integer = 0) As String(,)
        Dim Aymiz, Yilimiz As Integer
        Dim sonuc As String
        Dim Veri As DataTable
        Dim HesaplanacakTarih, geciciTarih As Date
        Dim RobotTarih, GecisAyiSayisi As Integer

        ' Each row holds one installment: column 0 is the due date as text and column 1 the amount
        ' as text. A kartTipim other than 1, 2 or 3 returns the array with every cell left
        ' Nothing.
        Dim TaksitTarihleri(taksitSayisi - 1, 1) As String
        If kartTipim = 1 Then
            ' SonOdemeTarihi keeps the raw due day before clamping, so a stored 31 can still be
            ' told apart from 30 further down.
            Dim KesimGunu As Integer = 0, SonOdemeGunu As Integer = 0, SonOdemeTarihi As Integer = 0
            sonuc = "SELECT KESIM_GUNU, SON_ODEME_GUNU FROM BANKA_KART  WHERE ID =" & kartId
            Veri = Sabitler.DblLocal.GetDataTable(sonuc)
            If Not IsNothing(Veri) Then
                If Veri.Rows.Count > 0 Then
                    KesimGunu = CInt_(Veri.Rows(0)("KESIM_GUNU"), 0)
                    SonOdemeGunu = CInt_(Veri.Rows(0)("SON_ODEME_GUNU"), 0)
                    SonOdemeTarihi = CInt_(Veri.Rows(0)("SON_ODEME_GUNU"), 0)
                End If
            End If

            ' A missing or zero due day falls back to 28, and 31 is clamped to 30. The 31 case is
            ' restored below by adding one day.
            If SonOdemeGunu = 0 Then SonOdemeGunu = 28
            If SonOdemeGunu = 31 Then SonOdemeGunu = 30
            For RobotTarih = 1 To taksitSayisi
                Aymiz = baslangigTarihi.Month
                ' When the due day comes before the cut-off day, the statement closes in one month
                ' and is paid in the next, so the base month moves forward. Example: cut-off 15,
                ' due 5, start in March gives April.
                If SonOdemeGunu < KesimGunu Then Aymiz = Aymiz + 1
                Yilimiz = baslangigTarihi.Year
                ' A purchase on or after the cut-off day falls into the following statement, so
                ' this branch pushes the base one more month. Example: cut-off 15, due 5, start 20
                ' March gives 5 April, then +1 month gives 5 May for the first installment and 5
                ' June for the second.
                If baslangigTarihi.Day >= KesimGunu Then
                    ' The base month is January and is moved one month below, so the day is capped
                    ' at 28 to stay valid in February.
                    If Aymiz = 1 And SonOdemeGunu > 28 Then SonOdemeGunu = 28
                    ' The string is built as day.month.year, so CDate needs a culture that reads
                    ' dates in that order.
                    HesaplanacakTarih = CDate(SonOdemeGunu & "." & Aymiz & "." & Yilimiz)
                    HesaplanacakTarih = DateAdd("m", 1, HesaplanacakTarih)
                    ' Each installment is offset from the same base date rather than from the
                    ' previous one. A base on day 30 therefore gives 28 or 29 February and then 30
                    ' March again, because DateAdd clamps to the month end only for that month.
                    geciciTarih = DateAdd("m", RobotTarih - 1, HesaplanacakTarih)
                    ' Restores a stored due day of 31 after the clamp to 30. For example, 30 July
                    ' + 1 day is 31 July, while 30 April + 1 day becomes 1 May.
                    If SonOdemeTarihi = 31 Then geciciTarih = DateAdd("d", 1, geciciTarih)

                    ' erteleme shifts every installment by the same number of months, after the
                    ' day-31 adjustment.
                    If erteleme > 0 Then geciciTarih = DateAdd("m", erteleme, geciciTarih)
                    TaksitTarihleri(RobotTarih - 1, 0) = geciciTarih.ToString
                    ' Each row gets the equal share rounded by YuvarlaAlt, and the leftover is
                    ' settled after the loop.
                    TaksitTarihleri(RobotTarih - 1, 1) = YuvarlaAlt(CDec_(tutar / taksitSayisi, 0)).ToString
                Else
                    ' No extra month is added here, so only a February base month needs the day
                    ' capped at 28.
                    If Aymiz = 2 And SonOdemeGunu > 28 Then SonOdemeGunu = 28
                    HesaplanacakTarih = CDate(SonOdemeGunu & "." & Aymiz & "." & Yilimiz)
                    geciciTarih = DateAdd("m", RobotTarih - 1, HesaplanacakTarih)
                    If SonOdemeTarihi = 31 Then geciciTarih = DateAdd("d", 1, geciciTarih)

                    If erteleme > 0 Then geciciTarih = DateAdd("m", erteleme, geciciTarih)
                    TaksitTarihleri(RobotTarih - 1, 0) = geciciTarih.ToString
                    TaksitTarihleri(RobotTarih - 1, 1) = YuvarlaAlt(CDec_(tutar / taksitSayisi, 0)).ToString
                End If
            Next

            ' Subtracts every stored share from tutar, leaving the rounding remainder. Example: if
            ' each of 3 shares from 100 comes out as 33.33, tutar ends at 0.01.
            For RobotTarih = 0 To taksitSayisi - 1
                tutar = tutar - CDec_(TaksitTarihleri(RobotTarih, 1), 0)
            Next

            ' The remainder goes to the first installment, so the rows sum to the original amount
            ' (33.34 + 33.33 + 33.33 in the example above).
            TaksitTarihleri(0, 1) = CDec_(TaksitTarihleri(0, 1), 0) + tutar

        ElseIf kartTipim = 2 Then
            ' In the POS branch, GECIS_GUNU is the number of days counted per installment and
            ' defaults to 30 when missing or zero. BANKA_GECIS_SEKLI picks which days count.
            sonuc = "SELECT GECIS_GUNU, BANKA_GECIS_SEKLI FROM BANKA_POS WHERE ID =" & kartId
            Veri = Sabitler.DblLocal.GetDataTable(sonuc)
            Dim pGecisGunu As Integer = 30
            Dim pGecis As Integer = 1

            If (Veri.Rows.Count > 0) Then
                pGecisGunu = CInt_(Veri.Rows(0)("GECIS_GUNU"), 0)
                If (pGecisGunu = 0) Then pGecisGunu = 30
                pGecis = CInt_(Veri.Rows(0)("BANKA_GECIS_SEKLI"), 0)
            End If

            ' Installment k counts pGecisGunu × k days after the start date in S_TATILMI. Example:
            ' with 30 days, the third installment uses TOP 90.
            For GecisAyiSayisi = 1 To taksitSayisi
                ' Setting 2 counts only rows with TATILMI=0, while any other setting counts every
                ' listed day.
                If pGecis = 2 Then
                    ' The inner query takes the first N days after the start in ascending order,
                    ' and the outer query reverses them so that the N-th day becomes the first
                    ' row. That value is read back as the due date.
                    sonuc = "SELECT * FROM  (SELECT TOP " & (pGecisGunu * GecisAyiSayisi) & " GUNAY FROM S_TATILMI WHERE (GUNAY >" & Sabitler.TarihiCevir(baslangigTarihi.ToString) & ") And TATILMI=0 ORDER BY GUNAY)  AS TATIL ORDER BY GUNAY DESC"
                Else
                    sonuc = "SELECT * FROM  (SELECT TOP " & (pGecisGunu * GecisAyiSayisi) & " GUNAY FROM S_TATILMI WHERE (GUNAY >" & Sabitler.TarihiCevir(baslangigTarihi.ToString) & ") ORDER BY GUNAY)  AS TATIL ORDER BY GUNAY DESC "
                End If

                geciciTarih = TariheCevir(Sabitler.DblLocal.GetString(sonuc))
                TaksitTarihleri(GecisAyiSayisi - 1, 0) = geciciTarih.ToString
                ' Uses the same equal-share rounding as the credit card branch, with the remainder
                ' added to the first row below.
                TaksitTarihleri(GecisAyiSayisi - 1, 1) = YuvarlaAlt(CDec_(tutar / taksitSayisi, 0)).ToString
            Next

            For RobotTarih = 0 To taksitSayisi - 1
                tutar = tutar - CDec_(TaksitTarihleri(RobotTarih, 1), 0)
            Next

            TaksitTarihleri(0, 1) = CDec_(TaksitTarihleri(0, 1), 0) + tutar
        ElseIf kartTipim = 3 Then
            ' The current-account branch reuses the credit card date rules, but TAKSIT_GUNU acts
            ' as the cut-off day and TAKSIT_KESIM_GUNU as the due day.
            Dim KesimGunu As Integer = 0, SonOdemeGunu As Integer = 0, SonOdemeTarihi As Integer = 0
            sonuc = "SELECT TAKSIT_GUNU, TAKSIT_KESIM_GUNU FROM CARI WHERE ID =" & kartId
            Veri = Sabitler.DblLocal.GetDataTable(sonuc)

            If Veri.Rows.Count > 0 Then
                KesimGunu = CInt_(Veri.Rows(0)("TAKSIT_GUNU"), 0)
                SonOdemeGunu = CInt_(Veri.Rows(0)("TAKSIT_KESIM_GUNU"), 0)
                SonOdemeTarihi = CInt_(Veri.Rows(0)("TAKSIT_KESIM_GUNU"), 0)
            End If

            If SonOdemeGunu = 0 Then SonOdemeGunu = 28
            If SonOdemeGunu = 31 Then SonOdemeGunu = 30
            For RobotTarih = 1 To taksitSayisi
                Aymiz = baslangigTarihi.Month
                If SonOdemeGunu < KesimGunu Then Aymiz = Aymiz + 1
                Yilimiz = baslangigTarihi.Year

                If baslangigTarihi.Day >= KesimGunu Then
                    If Aymiz = 1 And SonOdemeGunu > 28 Then SonOdemeGunu = 28
                    HesaplanacakTarih = CDate(SonOdemeGunu & "." & Aymiz & "." & Yilimiz)
                    HesaplanacakTarih = DateAdd("m", 1, HesaplanacakTarih)
                    geciciTarih = DateAdd("m", RobotTarih - 1, HesaplanacakTarih)
                    If SonOdemeTarihi = 31 Then geciciTarih = DateAdd("d", 1, geciciTarih)

                    If erteleme > 0 Then geciciTarih = DateAdd("m", erteleme, geciciTarih)
                    TaksitTarihleri(RobotTarih - 1, 0) = geciciTarih.ToString
                    ' Unlike the other branches, the share goes to YuvarlaAlt without passing
                    ' through CDec_ first.
                    TaksitTarihleri(RobotTarih - 1, 1) = YuvarlaAlt(tutar / taksitSayisi).ToString
                Else
                    If Aymiz = 2 And SonOdemeGunu > 28 Then SonOdemeGunu = 28
                    HesaplanacakTarih = CDate(SonOdemeGunu & "." & Aymiz & "." & Yilimiz)
                    geciciTarih = DateAdd("m", RobotTarih - 1, HesaplanacakTarih)
                    If SonOdemeTarihi = 31 Then geciciTarih = DateAdd("d", 1, geciciTarih)

                    If erteleme > 0 Then geciciTarih = DateAdd("m", erteleme, geciciTarih)
                    TaksitTarihleri(RobotTarih - 1, 0) = geciciTarih.ToString
                    TaksitTarihleri(RobotTarih - 1, 1) = YuvarlaAlt(tutar / taksitSayisi).ToString
                End If
            Next

            For RobotTarih = 0 To taksitSayisi - 1
                tutar = tutar - CDec_(TaksitTarihleri(RobotTarih, 1), 0)
            Next

            TaksitTarihleri(0, 1) = CDec_(TaksitTarihleri(0, 1), 0) + tutar
        End If

        Return TaksitTarihleri

    End Function

    ''' <summary>
    ''' Returns the settlement date of a POS payment made today by counting GECIS_GUNU days after
    ''' today in S_TATILMI, with the same BANKA_GECIS_SEKLI rule as TaksitHesap. When no row is
    ''' found, it counts 30 days of every kind.
    ''' </summary>
    Public Function PosVadesiVer(ByVal kartId As Int64) As DateTime
        Dim sonuc As String
        Dim Veri As DataTable

        sonuc = "SELECT GECIS_GUNU, BANKA_GECIS_SEKLI FROM BANKA_POS  WHERE ID =" & kartId
        Veri = Sabitler.DblLocal.GetDataTable(sonuc)
        Dim pGecisGunu As Integer = 30
        Dim pGecis As Integer = 1


        If Not IsNothing(Veri) Then
            If (Veri.Rows.Count > 0) Then
                pGecisGunu = CInt_(Veri.Rows(0)("GECIS_GUNU"), 0)
                If (pGecisGunu = 0) Then pGecisGunu = 30
                pGecis = CInt_(Veri.Rows(0)("BANKA_GECIS_SEKLI"), 0)
            End If
        End If

        If pGecis = 2 Then
            ' Unlike TaksitHesap, the days stay in ascending order here, so the N-th counted day
            ' is the final row of the result.
            sonuc = "SELECT TOP " & pGecisGunu & " GUNAY FROM S_TATILMI WHERE (GUNAY >" & Sabitler.TarihiCevir(Date.Now.Date.ToString) & ") And TATILMI=0 ORDER BY GUNAY"
        Else
            sonuc = "SELECT TOP " & pGecisGunu & " GUNAY FROM S_TATILMI WHERE (GUNAY >" & Sabitler.TarihiCevir(Date.Now.Date.ToString) & ") ORDER BY GUNAY"
        End If

        Return (TariheCevir(New DataBase().GetTextSonsatir(sonuc))) ' GetTextSonsatir stands on DataBase, not on DblLocal
    End Function

    ''' <summary>
    ''' Returns the due date for a credit card purchase made today, using the same cut-off and
    ''' due-day rules as the first installment in TaksitHesap, without any deferral.
    ''' </summary>
    Public Function KrediKartiVadesiVer(ByVal kartId As Int64) As DateTime
        Dim Aymiz, Yilimiz As Integer
        Dim sonuc As String
        Dim Veri As DataTable
        Dim timeVadesi, HesaplanacakTarih As Date

        ' If no row is found, the cut-off stays 0 and the due day becomes 28. Today then always
        ' passes the cut-off test, so the result is the 28th of next month.
        Dim KesimGunu As Integer = 0, SonOdemeGunu As Integer = 0, SonOdemeTarihi As Integer = 0
        sonuc = "SELECT KESIM_GUNU, SON_ODEME_GUNU FROM BANKA_KART WHERE ID =" & kartId
        Veri = Sabitler.DblLocal.GetDataTable(sonuc)
        If Not IsNothing(Veri) Then
            If Veri.Rows.Count > 0 Then
                KesimGunu = CInt_(Veri.Rows(0)("KESIM_GUNU"), 0)
                SonOdemeGunu = CInt_(Veri.Rows(0)("SON_ODEME_GUNU"), 0)
                SonOdemeTarihi = CInt_(Veri.Rows(0)("SON_ODEME_GUNU"), 0)
            End If
        End If

        If SonOdemeGunu = 0 Then SonOdemeGunu = 28
        If SonOdemeGunu = 31 Then SonOdemeGunu = 30

        Aymiz = Date.Now.Month
        If SonOdemeGunu < KesimGunu Then Aymiz = Aymiz + 1
        Yilimiz = Date.Now.Year

        If Date.Now.Day >= KesimGunu Then
            If Aymiz = 1 And SonOdemeGunu > 28 Then SonOdemeGunu = 28
            HesaplanacakTarih = CDate(SonOdemeGunu & "." & Aymiz & "." & Yilimiz)
            HesaplanacakTarih = DateAdd("m", 1, HesaplanacakTarih)
            If SonOdemeTarihi = 31 Then HesaplanacakTarih = DateAdd("d", 1, HesaplanacakTarih)

            timeVadesi = HesaplanacakTarih
        Else
            If Aymiz = 2 And SonOdemeGunu > 28 Then SonOdemeGunu = 28
            HesaplanacakTarih = CDate(SonOdemeGunu & "." & Aymiz & "." & Yilimiz)
            If SonOdemeTarihi = 31 Then HesaplanacakTarih = DateAdd("d", 1, HesaplanacakTarih)

            timeVadesi = HesaplanacakTarih
        End If

        Return timeVadesi
    End Function


End Class

''' <summary>
''' Maps a due-date rule code to a concrete date. Codes 1–6, 16 and 20 count from the first of the
''' transaction's month, while 7–15 and 18 work from the transaction date itself.
''' </summary>
Module VadeTarihiHesapla

    ''' <summary>Finans tanımlarında İşlem Tarihinden Vade Tarihini hesaplamak için kullanılır.</summary>
    ''' <param name="tarihi">Finansman'ın İşlem Tarihi.</param>
    ''' <param name="xTarihi">Vadenin X Günü Yapılsın kriterinde gün olarak kullanılacak değer.</param>
    ''' <returns>Finansman'ın Vade Tarihi.</returns>
    Public Function GetExpiryDate(ByVal tarihi As Date, ByVal tip As Long, Optional ByVal xTarihi As Long = 0) As Date
        ' tmp keeps the original transaction date while tarihi is moved to the first of its month,
        ' so month-based codes compute from day 1.
        Dim tmp As Date = tarihi, result As Date
        tarihi = DateSerial(tarihi.Year, tarihi.Month, 1)
        Select Case tip
            Case 1
                ' Code 1 gives the first day of the next month, e.g. 17 March becomes 1 April.
                result = DateAdd(DateInterval.Month, 1, tarihi)
            Case 2
                ' Code 2 gives the last day of the next month: 1 March + 2 months − 1 day = 30
                ' April.
                result = DateAdd(DateInterval.Month, 2, tarihi).AddDays(-1)
            Case 3
                result = DateAdd(DateInterval.Month, 1, tarihi)
                ' Codes 3, 6, 20 and 16 move a Saturday or Sunday forward to the following Monday.
                Select Case result.DayOfWeek
                    Case DayOfWeek.Sunday : result = DateAdd(DateInterval.Day, 1, result)
                    Case DayOfWeek.Saturday : result = DateAdd(DateInterval.Day, 2, result)
                End Select
            Case 4
                result = DateAdd(DateInterval.Month, 2, tarihi).AddDays(-1)
                Select Case result.DayOfWeek
                    ' Code 4 moves a weekend back to the Friday before, which keeps the date
                    ' inside the month.
                    Case DayOfWeek.Sunday : result = DateAdd(DateInterval.Day, -2, result)
                    Case DayOfWeek.Saturday : result = DateAdd(DateInterval.Day, -1, result)
                End Select
            Case 5
                ' Code 5 gives the 15th of the next month, code 6 the 16th and code 20 the 8th.
                result = DateAdd(DateInterval.Month, 1, tarihi).AddDays(14)
            Case 6
                result = DateAdd(DateInterval.Month, 1, tarihi).AddDays(15)
                Select Case result.DayOfWeek
                    Case DayOfWeek.Sunday : result = DateAdd(DateInterval.Day, 1, result)
                    Case DayOfWeek.Saturday : result = DateAdd(DateInterval.Day, 2, result)
                End Select
            Case 20
                result = DateAdd(DateInterval.Month, 1, tarihi).AddDays(7)
                Select Case result.DayOfWeek
                    Case DayOfWeek.Sunday : result = DateAdd(DateInterval.Day, 1, result)
                    Case DayOfWeek.Saturday : result = DateAdd(DateInterval.Day, 2, result)
                End Select
            Case 16 'X Günü
                ' If the transaction day is past xTarihi, the due date is day xTarihi of the next
                ' month, otherwise of the same month. Example: with xTarihi 10, 20 March gives 10
                ' April and 5 March gives 10 March.
                If tmp.Day > xTarihi Then
                    result = DateAdd(DateInterval.Month, 1, tarihi).AddDays(xTarihi - 1)
                Else
                    result = tarihi.AddDays(xTarihi - 1)
                End If
                Select Case result.DayOfWeek
                    Case DayOfWeek.Sunday : result = DateAdd(DateInterval.Day, 1, result)
                    Case DayOfWeek.Saturday : result = DateAdd(DateInterval.Day, 2, result)
                End Select
            Case 7
                ' Code 7 gives the same day one month later, clamped by DateAdd to the month's
                ' last day (31 January becomes 28 or 29 February). Code 8 adds the weekend shift.
                result = DateAdd(DateInterval.Month, 1, tmp)
            Case 8
                result = DateAdd(DateInterval.Month, 1, tmp)
                Select Case result.DayOfWeek
                    Case DayOfWeek.Sunday : result = DateAdd(DateInterval.Day, 1, result)
                    Case DayOfWeek.Saturday : result = DateAdd(DateInterval.Day, 2, result)
                End Select
            Case 9
                ' Codes 9–15 keep the transaction date if it already falls on the target weekday
                ' (Sunday through Saturday), otherwise they take the next such day.
                ' DayOfWeek.Sunday is 0, so this > test matches any other day.
                If tmp.DayOfWeek > DayOfWeek.Sunday Then
                    result = GuneGoreTarihiVer(DayOfWeek.Sunday, tmp)
                Else
                    result = tmp
                End If
            Case 10 'Pazartesiye Göre Tarihi Ver
                If tmp.DayOfWeek <> DayOfWeek.Monday Then
                    result = GuneGoreTarihiVer(DayOfWeek.Monday, tmp)
                Else
                    result = tmp
                End If
            Case 11 'Sali Gunune Gore Tarihi Ver
                If tmp.DayOfWeek <> DayOfWeek.Tuesday Then
                    result = GuneGoreTarihiVer(DayOfWeek.Tuesday, tmp)
                Else
                    result = tmp
                End If
            Case 12 'Carşamba Gunune Gore Tarihi Ver
                If tmp.DayOfWeek <> DayOfWeek.Wednesday Then
                    result = GuneGoreTarihiVer(DayOfWeek.Wednesday, tmp)
                Else
                    result = tmp
                End If
            Case 13  'Persembe Gunune Gore Tarihi Ver
                If tmp.DayOfWeek <> DayOfWeek.Thursday Then
                    result = GuneGoreTarihiVer(DayOfWeek.Thursday, tmp)
                Else
                    result = tmp
                End If
            Case 14  'Cuma Gunune Gore Tarihi Ver
                If tmp.DayOfWeek <> DayOfWeek.Friday Then
                    result = GuneGoreTarihiVer(DayOfWeek.Friday, tmp)
                Else
                    result = tmp
                End If
            Case 15  'Cumartesi Gunune Gore Tarihi Ver
                If tmp.DayOfWeek <> DayOfWeek.Saturday Then
                    result = GuneGoreTarihiVer(DayOfWeek.Saturday, tmp)
                Else
                    result = tmp
                End If
            Case 18
                ' Code 18 keeps the transaction date unchanged. Any unknown code returns Date.Now,
                ' including the current time of day.
                result = tmp
            Case Else
                result = Date.Now
        End Select
        Return result
    End Function

    ''' <summary>
    ''' Steps forward one day at a time from the day after tarih_gelen and returns the first date
    ''' whose DayOfWeek equals gun. Any seven consecutive days cover every weekday, so a gun from 0
    ''' to 6 always matches within seven steps. Other values run out the loop and fall back to
    ''' today's date. Example: Wednesday with gun = Monday gives the Monday five days later.
    ''' </summary>
    Private Function GuneGoreTarihiVer(ByVal gun As Long, ByVal tarih_gelen As DateTime) As DateTime
        For i As Long = 0 To gun + 6
            tarih_gelen = DateAdd(DateInterval.Day, 1, tarih_gelen)
            If gun = tarih_gelen.DayOfWeek Then
                Return tarih_gelen
            End If
        Next
        Return System.DateTime.Now.Date
    End Function
End Module

End Namespace
