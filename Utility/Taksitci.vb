' Computes installment schedules, as lists of due date and amount, for account, POS and credit
' card payments, and also single due dates for POS and credit cards. Every schedule splits the
' total evenly and rounds each share through the shared Aritmetik instance. The rounding remainder
' then goes on the last installment, so the shares add back up to the total. Card and POS rules
' come from the BANKA_KART or BANKA_POS row for the given id, and POS dates are found by counting
' rows of the S_TATILMI day table in date order. GetInstance hands out one shared instance, whose
' constructor reads a company setting once.
Imports Utility.Sabitler
Imports System.Data

Public Class Taksitci

    Private ReadOnly _dbl As DataLayer
    Private ReadOnly _art As Aritmetik
    ''' <summary>
    ''' Read only in the constructor, so a later change to that company setting is not seen by an
    ''' instance that already exists.
    ''' </summary>
    Private ReadOnly _kalanTaksidiSonaEkle As Boolean

#Region "Singleton & Constructor"

    Private Shared _instance As Taksitci
    Private Shared ReadOnly [Lock] As New Object


    ''' <summary>
    ''' Creation happens under the lock, so concurrent first calls still share one instance; every
    ''' call takes the lock, even after creation.
    ''' </summary>
    Public Shared ReadOnly Property GetInstance() As Taksitci
        Get
            SyncLock [Lock]
                If IsNothing(_instance) Then
                    _instance = New Taksitci
                End If
                Return _instance
            End SyncLock
        End Get
    End Property

    Public Sub New()
        _dbl = DataLayer.GetInstance
        _art = Aritmetik.GetInstance
        ' Any nonzero KALANI_SON_TAKSITE_EKLE value sets the flag; this query runs on each New,
        ' including the one GetInstance makes.
        _kalanTaksidiSonaEkle = _dbl.GetInt("SELECT KALANI_SON_TAKSITE_EKLE FROM FIRMASABITLERI").Value <> 0
    End Sub

#End Region


    ''' <summary>
    ''' Unlike TaksitCari, AY and TUTAR put the first installment on baslangigTarihi itself and keep
    ''' its day of month, while GUN puts the first one gun days after the start; any other period
    ''' yields no installments.
    ''' </summary>
    Public Function TaksitCariYeniden(ByVal taksitSayisi As Integer, ByVal baslangigTarihi As Date, ByVal tutar As Decimal, ByVal taksitPeriyodu As String, ByVal gun As Integer, ByVal taksitTutarim As Decimal) As List(Of TaksitValue)
        Dim taksitler As New List(Of TaksitValue)

        Select Case taksitPeriyodu
            Case "AY", "TUTAR"
                ' Each date is taken from the fixed start, not from the previous one, so AddMonths
                ' clamps only that month: a start on the 31st gives the 30th in a 30-day month and
                ' the 31st again in the next 31-day month.
                For i As Integer = 0 To taksitSayisi - 1
                    taksitler.Add(New TaksitValue() With {.Tarih = baslangigTarihi.AddMonths(i), .Tutar = _art.YuvarlaSatir(tutar / taksitSayisi)})
                Next
            Case "GUN"
                For i As Integer = 0 To taksitSayisi - 1
                    Dim aralik As Integer = gun * (i + 1)
                    taksitler.Add(New TaksitValue() With {.Tarih = baslangigTarihi.AddDays(aralik), .Tutar = _art.YuvarlaSatir(tutar / taksitSayisi)})
                Next
        End Select
        TaksitArtaniniEke(tutar, taksitler)
        Return taksitler

    End Function

    ''' <summary>
    ''' Builds dd.MM.yyyy text that is implicitly converted to Date, placing the due date on day
    ''' taksitGunu of taksitTarihi's month, or on its last day if the month is shorter. February is capped at 28.
    ''' </summary>
    Private Function TaksitTarihiCheck(ByVal taksitTarihi As Date, ByVal taksitGunu As Integer) As Date


        If taksitTarihi.Month = 2 AndAlso taksitGunu > 28 Then
            Return "28." & taksitTarihi.Month.ToString().PadLeft(2, "0") & "." & taksitTarihi.Year
        Else
            ' Example: day 31 in a 30-day month gives Min(31, 30) = 30, padded to two digits
            ' before the month and year are appended.
            Return Math.Min(taksitGunu, Date.DaysInMonth(taksitTarihi.Year, taksitTarihi.Month)).ToString.PadLeft(2, "0") & "." & taksitTarihi.Month.ToString.PadLeft(2, "0") & "." & taksitTarihi.Year
        End If
    End Function

    ''' <summary>
    ''' Defaults are written back into parametre, so the caller's object sees Gunu 15 when it was 0
    ''' and ErtelemeGunu 30 when it was 31; dates are then built per period, and the rounding
    ''' remainder goes on the last one.
    ''' </summary>
    Public Function TaksitCari(ByVal parametre As TaksitCariParametre) As List(Of TaksitValue)
        Dim taksitler As New List(Of TaksitValue)
        If parametre.Gunu = 0 Then
            parametre.Gunu = 15
        End If

        If parametre.ErtelemeGunu = 31 Then
            parametre.ErtelemeGunu = 30
        End If


        Select Case parametre.Periyot
            Case "AY", "TUTAR"

                Dim baslangicTarih As Date = parametre.BaslangigTarihi

                ' If the document day plus the delay still falls no later than the due day, the
                ' start moves back a month, so the loop starting at i = 1 lands the first
                ' installment in the start month. Example: document day 5, delay 5, due day 15
                ' gives 10 <= 15, so the first installment is on the 15th of BaslangigTarihi's
                ' month; with document day 12 the sum is 17 > 15 and it falls a month later.
                If parametre.FisTarihi.Day + parametre.ErtelemeGunu <= parametre.Gunu Then baslangicTarih = baslangicTarih.AddMonths(-1)

                For i As Integer = 1 To parametre.Sayi
                    ' Each month is taken from the fixed start, then TaksitTarihiCheck sets day
                    ' Gunu, clamped to that month's length.
                    Dim dt As Date = baslangicTarih.AddMonths(i)

                    taksitler.Add(New TaksitValue() With {.Tarih = TaksitTarihiCheck(dt, parametre.Gunu), .Tutar = _art.YuvarlaSatir(parametre.Tutar / parametre.Sayi)})
                Next

            Case "GUN"
                For i As Integer = 0 To parametre.Sayi - 1
                    ' The first installment is ArtirimSayisi days after the start, the next twice
                    ' that, and so on; with the default of 1 they fall on consecutive days.
                    taksitler.Add(New TaksitValue() With {.Tarih = parametre.BaslangigTarihi.AddDays(parametre.ArtirimSayisi * (i + 1)), .Tutar = _art.YuvarlaSatir(parametre.Tutar / parametre.Sayi)})
                Next
        End Select
        ' An unknown period or a count of zero leaves the list empty before the remainder is
        ' applied.
        TaksitArtaniniEke(parametre.Tutar, taksitler)
        Return taksitler
    End Function

    ''' <summary>
    ''' Subtracts every rounded share from the total; whatever is left, positive or negative, is
    ''' added to the last installment so the list sums exactly to the total. With no installments
    ''' and a nonzero total, Count - 1 is -1 and the indexer throws.
    ''' </summary>
    Private Sub TaksitArtaniniEke(ByVal tutar As Decimal, ByVal taksitler As List(Of TaksitValue))
        For Each ts As TaksitValue In taksitler
            tutar -= ts.Tutar
        Next

        ' Example: if each of three shares of 100 rounds to 33.33, 0.01 remains and the last share
        ' becomes 33.34.
        If tutar = 0 Then Return

        If _kalanTaksidiSonaEkle Then
            taksitler(taksitler.Count - 1).Tutar += tutar
        Else
            taksitler(taksitler.Count - 1).Tutar += tutar
        End If
    End Sub

#Region "Taksitler Pos Kredi kartı"
    ''' <summary>
    ''' Each due date is the n-th row of S_TATILMI after the start date, where n is the transfer day
    ''' count times the installment number; the TOP query returns the first n rows in date order and
    ''' its last row is taken.
    ''' </summary>
    Public Function TaksitPos(ByVal taksitSayisi As Integer, ByVal kartId As Long, ByVal baslangigTarihi As Date, ByVal tutar As Decimal) As List(Of TaksitValue)
        Dim taksitler As New List(Of TaksitValue)
        Dim dt As DataTable = _dbl.GetDataTable("SELECT GECIS_GUNU, BANKA_GECIS_SEKLI FROM BANKA_POS  WHERE ID =" & kartId).Value

        ' Used when there is no BANKA_POS row; a stored transfer day count of 0 also falls back to
        ' 30.
        Dim gecis As Integer = 30
        Dim sekil As Integer = 1
        If dt.Rows.Count > 0 Then
            gecis = Sabitler.Conv.CInt_(dt.Rows(0)("GECIS_GUNU"), 0)
            If gecis = 0 Then gecis = 30
            sekil = Sabitler.Conv.CInt_(dt.Rows(0)("BANKA_GECIS_SEKLI"), 0)
        End If

        For i As Integer = 0 To taksitSayisi - 1
            Dim sqlTop As String
            ' Mode 2 counts only rows with TATILMI = 0, while any other mode counts every row.
            ' Example: 30 days and three installments run queries for TOP 30, 60 and 90 rows.
            If sekil = 2 Then
                sqlTop = "SELECT TOP " & gecis * (i + 1) & " GUNAY From S_TATILMI  WHERE (GUNAY >" & Sabitler.Conv.CDateToString_(baslangigTarihi.ToString) & ") And TATILMI=0 ORDER BY GUNAY"
            Else
                sqlTop = "SELECT TOP " & gecis * (i + 1) & " GUNAY From S_TATILMI  WHERE (GUNAY >" & Sabitler.Conv.CDateToString_(baslangigTarihi.ToString) & ") ORDER BY GUNAY"
            End If

            taksitler.Add(New TaksitValue() With {.Tarih = Sabitler.Conv.StringToDate(_dbl.GetStringLastRow(sqlTop).Value), .Tutar = _art.YuvarlaSatir(tutar / taksitSayisi)})
        Next

        ' Same remainder rule as TaksitArtaniniEke, folded with Aggregate.
        tutar = taksitler.Aggregate(tutar, Function(current, value) current - value.Tutar)
        If tutar <> 0 Then
            taksitler(taksitler.Count - 1).Tutar += tutar
        End If

        Return taksitler

    End Function

    ''' <summary>
    ''' One due date per month, starting with the first statement that includes baslangigTarihi, set
    ''' by the card's cut day and last payment day, and pushed back by erteleme months when that is
    ''' positive.
    ''' </summary>
    Public Function TaksitKrediKarti(ByVal taksitSayisi As Integer, ByVal kartId As Long, ByVal baslangigTarihi As Date, ByVal erteleme As Integer, ByVal tutar As Decimal) As List(Of TaksitValue)
        Dim taksitler As New List(Of TaksitValue)

        Dim kesimGunu As Integer = 0
        Dim sonOdemeGunu As Integer = 0


        Dim taksitTarihi As Date
        Dim issonOdemeGunuTamamen31 As Boolean

        Dim dt As DataTable = _dbl.GetDataTable("SELECT KESIM_GUNU, SON_ODEME_GUNU FROM BANKA_KART  WHERE ID =" & kartId).Value
        If dt.Rows.Count > 0 Then
            kesimGunu = Sabitler.Conv.CInt_(dt.Rows(0)("KESIM_GUNU"), 0)
            sonOdemeGunu = Sabitler.Conv.CInt_(dt.Rows(0)("SON_ODEME_GUNU"), 0)
            ' Remembers a stored 31 before it is lowered to 30 below, so each date can later be
            ' moved one day forward.
            issonOdemeGunuTamamen31 = Sabitler.Conv.CInt_(dt.Rows(0)("SON_ODEME_GUNU"), 0) = 31
        End If

        ' With no card row or an empty value the payment day is 28; 31 becomes 30 and gets its day
        ' back after the date is built.
        If sonOdemeGunu = 0 Then sonOdemeGunu = 28
        If sonOdemeGunu = 31 Then sonOdemeGunu = 30

        Dim ay As Integer = baslangigTarihi.Month
        Dim yil As Integer = baslangigTarihi.Year
        ' When the cut day is not after the payment day, the payment falls in the cut's own month,
        ' and only a start after the cut day adds a month. Otherwise the payment is in the
        ' following month, plus one more when the start is past the cut. Example: cut 10, payment
        ' 20, start day 15 gives next month's 20th; cut 25, payment 5, start day 26 gives the 5th
        ' two months on.
        If kesimGunu <= sonOdemeGunu Then
            If baslangigTarihi.Day > kesimGunu Then ay += 1
        Else
            ay += 1
            If baslangigTarihi.Day > kesimGunu Then ay += 1
        End If

        For i As Integer = 0 To taksitSayisi - 1
            ' ay can reach 14 before the loop and is not changed inside it, so this rollover takes
            ' effect only on the first pass; later months come from AddMonths.
            If ay > 12 Then
                yil += 1
                ay = ay - 12
            End If

            ' A February base month caps the day at 28, so every installment built from it uses
            ' the 28th.
            If ay = 2 And sonOdemeGunu > 28 Then sonOdemeGunu = 28

            ' Each date is the base month's payment day plus i months; AddMonths clamps to shorter
            ' months, so a base of January 30 gives February 28 or 29, then March 30.
            taksitTarihi = GetDate(sonOdemeGunu, ay, yil).AddMonths(i)

            If issonOdemeGunuTamamen31 Then
                ' A stored 31 is rebuilt as the 30th plus one day: January 30 becomes 31, and a
                ' clamped February 28 becomes March 1.
                taksitTarihi = taksitTarihi.AddDays(1)
            End If

            If erteleme > 0 Then
                taksitTarihi = taksitTarihi.AddMonths(erteleme)
            End If

            taksitler.Add(New TaksitValue() With {.Tarih = taksitTarihi, .Tutar = _art.YuvarlaSatir(tutar / taksitSayisi)})

        Next

        tutar = taksitler.Aggregate(tutar, Function(current, value) current - value.Tutar)
        If tutar <> 0 Then
            taksitler(taksitler.Count - 1).Tutar += tutar
        End If

        Return taksitler
    End Function

    ''' <summary>
    ''' Builds d.M.yyyy text that Visual Basic converts to Date implicitly, so the current culture's
    ''' date format decides how it is read, and a day that does not exist in the month throws.
    ''' </summary>
    Private Function GetDate(ByVal sonOdeme As Integer, ByVal ay As Integer, ByVal yil As Integer) As Date
        Return sonOdeme & "." & ay & "." & yil
    End Function

    ''' <summary>
    ''' Single POS due date: the gecis-th row of S_TATILMI after baslangigTarihi, counting only
    ''' TATILMI = 0 rows in mode 2. Here a stored 0 falls back to 1 day, whereas TaksitPos falls
    ''' back to 30.
    ''' </summary>
    Public Function GetPosVadesi(ByRef kartId As Long, ByRef baslangigTarihi As Date) As Date
        Dim dt As DataTable = _dbl.GetDataTable("SELECT GECIS_GUNU, BANKA_GECIS_SEKLI FROM BANKA_POS  WHERE ID =" & kartId).Value

        ' Using disposes the table when the result is returned.
        Using dt
            Dim gecis As Integer = 30
            Dim sekil As Integer = 1
            If dt.Rows.Count > 0 Then
                gecis = Sabitler.Conv.CInt_(dt.Rows(0)("GECIS_GUNU"), 0)
                If gecis = 0 Then gecis = 1
                sekil = Sabitler.Conv.CInt_(dt.Rows(0)("BANKA_GECIS_SEKLI"), 0)
            End If

            Dim sqlTop As String
            If sekil = 2 Then
                sqlTop = "SELECT TOP " & gecis & " GUNAY From S_TATILMI  WHERE (GUNAY >" & Sabitler.Conv.CDateToString_(baslangigTarihi.ToString) & ") And TATILMI=0 ORDER BY GUNAY"
            Else
                sqlTop = "SELECT TOP " & gecis & " GUNAY From S_TATILMI  WHERE (GUNAY >" & Sabitler.Conv.CDateToString_(baslangigTarihi.ToString) & ") ORDER BY GUNAY"
            End If

            Return Sabitler.Conv.StringToDate(_dbl.GetStringLastRow(sqlTop).Value)
        End Using

    End Function

    ''' <summary>
    ''' Single credit card due date; sonOdemeGunu31 keeps the stored value so that a 31 can be
    ''' rebuilt as 30 plus one day.
    ''' </summary>
    Public Function GetKrediKartiVadesi(ByRef kartId As Long, ByRef baslangigTarihi As Date) As Date
        Dim dt As DataTable = _dbl.GetDataTable("SELECT KESIM_GUNU, SON_ODEME_GUNU FROM BANKA_KART  WHERE ID =" & kartId).Value
        Dim taksitTarihi As Date

        Using dt
            Dim kesimGunu As Integer = 0
            Dim sonOdemeGunu As Integer = 0
            Dim sonOdemeGunu31 As Integer = 0


            If dt.Rows.Count > 0 Then
                kesimGunu = Sabitler.Conv.CInt_(dt.Rows(0)("KESIM_GUNU"), 0)
                sonOdemeGunu = Sabitler.Conv.CInt_(dt.Rows(0)("SON_ODEME_GUNU"), 0)
                sonOdemeGunu31 = Sabitler.Conv.CInt_(dt.Rows(0)("SON_ODEME_GUNU"), 0)
            End If

            If sonOdemeGunu = 0 Then sonOdemeGunu = 28
            If sonOdemeGunu = 31 Then sonOdemeGunu = 30

            Dim ay As Integer = baslangigTarihi.Month
            ' A payment day earlier than the cut day belongs to the following month.
            If sonOdemeGunu < kesimGunu Then ay += 1

            Dim yıl As Integer = baslangigTarihi.Year
            If ay > 12 Then
                ay -= 12
                yıl += 1
            End If
            ' Here a start on the cut day itself already moves to the next statement, one month
            ' further, whereas TaksitKrediKarti moves only when the day is strictly after the cut.
            If baslangigTarihi.Day >= kesimGunu Then
                ' January is capped too, because AddMonths(1) below shifts that date into
                ' February.
                If (ay = 1 Or ay = 2) And sonOdemeGunu > 28 Then sonOdemeGunu = 28
                taksitTarihi = CDate(sonOdemeGunu & "." & ay & "." & yıl).AddMonths(1)
                If sonOdemeGunu31 = 31 Then
                    taksitTarihi = taksitTarihi.AddDays(1)
                End If

                Return taksitTarihi
            Else
                If ay = 2 And sonOdemeGunu > 28 Then sonOdemeGunu = 28
                taksitTarihi = sonOdemeGunu & "." & ay & "." & yıl

                If sonOdemeGunu31 = 31 Then
                    taksitTarihi = taksitTarihi.AddDays(1)
                End If

                Return taksitTarihi
            End If
        End Using

    End Function
#End Region

End Class
