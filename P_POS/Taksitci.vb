' Computes installment schedules and single due dates for three kinds of account: kartTipim 1
' reads KESIM_GUNU and SON_ODEME_GUNU from BANKA_KART, 3 reads similar days from CARI, and 2 reads
' GECIS_GUNU and BANKA_GECIS_SEKLI from BANKA_POS. Types 1 and 3 build each due date from those
' two month days. Type 2 counts forward through the S_TATILMI day table. TaksitHesap returns the
' whole schedule. PosVadesiVer and KrediKartiVadesiVer give one due date counted from today with
' the same POS and card rules.
Option Strict Off
Option Explicit On
Public Class Taksitci

    ''' <summary>
    ''' Returns a taksitSayisi-by-2 string array: column 0 holds each due date and column 1 its
    ''' amount. Each part is YuvarlaAlt of tutar/taksitSayisi, and whatever is left after
    ''' subtracting all parts is added to the first row. For any kartTipim other than 1, 2 or 3, the
    ''' entries are left unset. erteleme pushes every date that many months later in types 1 and 3.
    ''' </summary>
    Function TaksitHesap(ByVal kartTipim As Integer, ByVal kartId As Int64, ByVal tutar As Decimal, ByVal baslangigTarihi As Date, ByVal taksitSayisi As Integer, Optional ByVal erteleme As Integer = 0) As String(,)

        Dim ay As Integer
        Dim yil As Integer
        Dim tarih As Date
        Dim Gtarihi As Date
        Dim Dizi(,) As String

        ReDim Dizi(taksitSayisi - 1, 1)
        Dim SQL As String
        If kartTipim = 1 Then
            Dim kartKesimGunu As Integer = 0
            Dim sonOdemeGunu As Integer = 0
            Dim sonOdemeGunu1 As Integer = 0
            SQL = "SELECT KESIM_GUNU, SON_ODEME_GUNU FROM BANKA_KART  WHERE ID =" & kartId

            Dim dt As DataTable = dblLocal.GetDataTable(SQL)
            If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
                kartKesimGunu = CInt_(dt.Rows(0)("KESIM_GUNU"), 0)
                sonOdemeGunu = CInt_(dt.Rows(0)("SON_ODEME_GUNU"), 0)
                sonOdemeGunu1 = CInt_(dt.Rows(0)("SON_ODEME_GUNU"), 0)
            End If
            ' A missing payment day defaults to 28, which exists in every month. A 31 is built as
            ' 30 here, and sonOdemeGunu1 keeps the raw value so the lost day can be added back.
            If sonOdemeGunu = 0 Then
                sonOdemeGunu = 28
            End If
            If sonOdemeGunu = 31 Then
                sonOdemeGunu = 30
            End If
            For taksit As Integer = 1 To taksitSayisi
                ay = baslangigTarihi.Month
                ' When the payment day comes before the cut-off day, the first payment moves to
                ' the next month. Example: KESIM_GUNU 10 and SON_ODEME_GUNU 5 with a start in
                ' month 3 give ay = 4.
                If sonOdemeGunu < kartKesimGunu Then
                    ay = ay + 1
                End If
                yil = baslangigTarihi.Year
                ' A start on or after the cut-off day moves the schedule one more month.
                ' Continuing the example, a start on day 15 makes installment 1 due on day 5 of
                ' month 5, while a start on day 8 gives day 5 of month 4. Installment k adds k-1
                ' months.
                If baslangigTarihi.Day >= kartKesimGunu Then
                    ' Clamping to 28 keeps CDate from building a day that month 2 lacks. Month 1
                    ' is clamped too, because the next DateAdd moves it into month 2.
                    If (ay = 1 Or ay = 2) And sonOdemeGunu > 28 Then
                        sonOdemeGunu = 28
                    End If
                    ' The text is day.month.year, so CDate relies on a culture that reads the day
                    ' first.
                    tarih = CDate(sonOdemeGunu & "." & ay & "." & yil)
                    tarih = DateAdd("m", 1, tarih)
                    Gtarihi = DateAdd("m", taksit - 1, tarih)
                    ' A raw 31 was built as day 30. Adding one day gives the 31st in 31-day months
                    ' and the 1st of the next month in shorter ones.
                    If sonOdemeGunu1 = 31 Then
                        Gtarihi = DateAdd("d", 1, Gtarihi)
                    End If
                    If erteleme > 0 Then
                        Gtarihi = DateAdd("m", erteleme, Gtarihi)
                    End If
                    Dizi(taksit - 1, 0) = Gtarihi.ToString()
                    Dizi(taksit - 1, 1) = YuvarlaAlt(CDec_((tutar / taksitSayisi), 0)).ToString()
                Else
                    If ay = 2 And sonOdemeGunu > 28 Then
                        sonOdemeGunu = 28
                    End If
                    tarih = CDate(sonOdemeGunu & "." & ay & "." & yil)
                    Gtarihi = DateAdd("m", taksit - 1, tarih)
                    If sonOdemeGunu1 = 31 Then
                        Gtarihi = DateAdd("d", 1, Gtarihi)
                    End If
                    If erteleme > 0 Then
                        Gtarihi = DateAdd("m", erteleme, Gtarihi)
                    End If
                    Dizi(taksit - 1, 0) = Gtarihi.ToString()
                    Dizi(taksit - 1, 1) = YuvarlaAlt(CDec_((tutar / taksitSayisi), 0)).ToString()
                End If
            Next

            ' tutar is ByVal, so reusing it for the remainder leaves the caller's value alone.
            ' Example: if three parts of 100 come out as 33.33 each, the remainder of 0.01 makes
            ' the first part 33.34.
            For taksit As Integer = 0 To taksitSayisi - 1
                tutar = tutar - CDec_(Dizi(taksit, 1), 0)
            Next

            Dizi(0, 1) = CDec_(Dizi(0, 1), 0) + tutar

        ElseIf kartTipim = 2 Then
            Dim takipGunu As Integer
            Dim tatilAlgoritmasi As Integer

            SQL = "SELECT GECIS_GUNU, BANKA_GECIS_SEKLI FROM BANKA_POS WHERE ID =" & kartId

            Dim dt As DataTable = dblLocal.GetDataTable(SQL)

            ' Without a BANKA_POS row, the defaults are a 30-day period and the count-every-day
            ' rule. A stored GECIS_GUNU of 0 also becomes 30.
            takipGunu = 30
            tatilAlgoritmasi = 1
            If dt.Rows.Count > 0 Then
                takipGunu = CInt_(dt.Rows(0)("GECIS_GUNU"), 0)
                If takipGunu = 0 Then
                    takipGunu = 30
                End If
                tatilAlgoritmasi = CInt_(dt.Rows(0)("BANKA_GECIS_SEKLI"), 0)
            End If

            For taksit As Integer = 1 To taksitSayisi
                ' BANKA_GECIS_SEKLI 2 counts only rows with TATILMI=0, while other values count
                ' every day. The inner query takes the first takipGunu*taksit days after the
                ' start, and the outer descending sort puts the last of them first. With 30 days,
                ' installment 2 falls on the 60th counted day. erteleme is not applied here.
                If tatilAlgoritmasi = 2 Then
                    SQL = "SELECT * FROM  (SELECT TOP " & takipGunu * taksit & " GUNAY FROM S_TATILMI " &
                         "WHERE (GUNAY >" & TarihiCevir(baslangigTarihi.ToString()) & ") And TATILMI=0 ORDER BY GUNAY)  AS TATIL ORDER BY GUNAY DESC"
                Else
                    SQL = "SELECT * FROM  (SELECT TOP " & takipGunu * taksit & " GUNAY FROM S_TATILMI " &
                         "WHERE (GUNAY >" & TarihiCevir(baslangigTarihi.ToString()) & ") ORDER BY GUNAY)  AS TATIL ORDER BY GUNAY DESC "
                End If

                Gtarihi = TariheCevir(dblLocal.GetString(SQL))
                Dizi(taksit - 1, 0) = Gtarihi.ToString()
                Dizi(taksit - 1, 1) = YuvarlaAlt(CDec_(tutar / taksitSayisi, 0)).ToString()
            Next

            For taksit As Integer = 0 To taksitSayisi - 1
                tutar = tutar - CDec_(Dizi(taksit, 1), 0)
            Next

            Dizi(0, 1) = CDec_(Dizi(0, 1), 0) + tutar

        ElseIf kartTipim = 3 Then

            Dim kartKesimGunu As Integer = 0
            Dim sonOdemeGunu As Integer = 0
            Dim sonOdemeGunu1 As Integer = 0

            ' Here TAKSIT_GUNU takes the cut-off role and TAKSIT_KESIM_GUNU the payment day, and
            ' the credit-card date rules then follow.
            SQL = "SELECT TAKSIT_GUNU, TAKSIT_KESIM_GUNU FROM CARI WHERE ID =" & kartId

            Dim dt As DataTable = dblLocal.GetDataTable(SQL)
            If dt.Rows.Count > 0 Then

                kartKesimGunu = CInt_(dt.Rows(0)("TAKSIT_GUNU"), 0)
                sonOdemeGunu = CInt_(dt.Rows(0)("TAKSIT_KESIM_GUNU"), 0)
                sonOdemeGunu1 = CInt_(dt.Rows(0)("TAKSIT_KESIM_GUNU"), 0)
            End If

            If sonOdemeGunu = 0 Then
                sonOdemeGunu = 28
            End If
            If sonOdemeGunu = 31 Then
                sonOdemeGunu = 30
            End If

            For taksit As Integer = 1 To taksitSayisi
                ay = baslangigTarihi.Month
                If sonOdemeGunu < kartKesimGunu Then
                    ay = ay + 1
                End If
                yil = baslangigTarihi.Year
                If baslangigTarihi.Day >= kartKesimGunu Then
                    If (ay = 1 Or ay = 2) And sonOdemeGunu > 28 Then
                        sonOdemeGunu = 28
                    End If
                    tarih = CDate(sonOdemeGunu & "." & ay & "." & yil)
                    tarih = DateAdd("m", 1, tarih)
                    Gtarihi = DateAdd("m", taksit - 1, tarih)
                    If sonOdemeGunu1 = 31 Then
                        Gtarihi = DateAdd("d", 1, Gtarihi)
                    End If
                    If erteleme > 0 Then
                        Gtarihi = DateAdd("m", erteleme, Gtarihi)
                    End If
                    Dizi(taksit - 1, 0) = Gtarihi.ToString()
                    ' In this branch the quotient goes to YuvarlaAlt without CDec_.
                    Dizi(taksit - 1, 1) = YuvarlaAlt(tutar / taksitSayisi).ToString()
                Else
                    If ay = 2 And sonOdemeGunu > 28 Then
                        sonOdemeGunu = 28
                    End If
                    tarih = CDate(sonOdemeGunu & "." & ay & "." & yil)
                    Gtarihi = DateAdd("m", taksit - 1, tarih)
                    If sonOdemeGunu1 = 31 Then
                        Gtarihi = DateAdd("d", 1, Gtarihi)
                    End If
                    If erteleme > 0 Then
                        Gtarihi = DateAdd("m", erteleme, Gtarihi)
                    End If
                    Dizi(taksit - 1, 0) = Gtarihi.ToString()
                    Dizi(taksit - 1, 1) = YuvarlaAlt(tutar / taksitSayisi).ToString()
                End If
            Next

            For taksit As Integer = 0 To taksitSayisi - 1
                tutar = tutar - CDec_(Dizi(taksit, 1), 0)
            Next

            Dizi(0, 1) = CDec_(Dizi(0, 1), 0) + tutar

        End If

        TaksitHesap = Dizi

    End Function

    ''' <summary>
    ''' Gives one POS due date counted from today, with the same defaults and day rule as type 2.
    ''' The takipGunu days are sorted ascending, so the wanted date is the last row.
    ''' </summary>
    Function PosVadesiVer(ByVal kartId As Int64) As Date

        Dim sql As String
        Dim dt As DataTable = dblLocal.GetDataTable("SELECT GECIS_GUNU, BANKA_GECIS_SEKLI FROM BANKA_POS  WHERE ID =" & kartId)

        Dim takipGunu As Integer = 30
        Dim tatilAlgoritmasi As Integer = 1

        If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
            takipGunu = CInt_(dt.Rows(0)("GECIS_GUNU"), 0)
            If takipGunu = 0 Then
                takipGunu = 30
            End If
            tatilAlgoritmasi = CInt_(dt.Rows(0)("BANKA_GECIS_SEKLI"), 0)
        End If

        If tatilAlgoritmasi = 2 Then
            sql = "SELECT TOP " & takipGunu & " GUNAY FROM S_TATILMI WHERE (GUNAY >" & TarihiCevir(Date.Now.Date.ToString()) & ") And TATILMI=0 ORDER BY GUNAY"
        Else
            sql = "SELECT TOP " & takipGunu & " GUNAY FROM S_TATILMI WHERE (GUNAY >" & TarihiCevir(Date.Now.Date.ToString()) & ") ORDER BY GUNAY"
        End If

        Return TariheCevir(dblLocal.GetTextSonsatir(sql))

    End Function

    ''' <summary>
    ''' Gives the due date for a card payment made today, using the type-1 rules for a single
    ''' installment without erteleme.
    ''' </summary>
    Function KrediKartiVadesiVer(ByVal kartId As Int64) As Date

        Dim ay As Integer
        Dim yil As Integer

        Dim tarih As Date

        Dim dt As DataTable

        Dim sql As String

        Dim kartKesimGunu As Integer = 0
        Dim sonOdemeGunu As Integer = 0
        Dim sonOdemeGunu1 As Integer = 0

        sql = "SELECT KESIM_GUNU, SON_ODEME_GUNU FROM BANKA_KART WHERE ID =" & kartId
        dt = dblLocal.GetDataTable(sql)

        If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
            kartKesimGunu = CInt_(dt.Rows(0)("KESIM_GUNU"), 0)
            sonOdemeGunu = CInt_(dt.Rows(0)("SON_ODEME_GUNU"), 0)
            sonOdemeGunu1 = CInt_(dt.Rows(0)("SON_ODEME_GUNU"), 0)
        End If

        If sonOdemeGunu = 0 Then
            sonOdemeGunu = 28
        End If

        If sonOdemeGunu = 31 Then
            sonOdemeGunu = 30
        End If

        ay = Date.Now.Month

        If sonOdemeGunu < kartKesimGunu Then
            ay = ay + 1
        End If

        yil = Date.Now.Year

        If Date.Now.Day >= kartKesimGunu Then
            If (ay = 1 Or ay = 2) And sonOdemeGunu > 28 Then
                sonOdemeGunu = 28
            End If

            tarih = CDate(sonOdemeGunu & "." & ay & "." & yil)

            tarih = DateAdd("m", 1, tarih)

            If sonOdemeGunu1 = 31 Then
                tarih = DateAdd("d", 1, tarih)
            End If

            KrediKartiVadesiVer = tarih
        Else
            If ay = 2 And sonOdemeGunu > 28 Then
                sonOdemeGunu = 28
            End If

            tarih = CDate(sonOdemeGunu & "." & ay & "." & yil)

            If sonOdemeGunu1 = 31 Then
                tarih = DateAdd("d", 1, tarih)
            End If

            KrediKartiVadesiVer = tarih
        End If

    End Function

End Class
