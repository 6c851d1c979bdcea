''' <summary>
''' Holds shared settings and input helpers: the user name and connection strings that SetConfig and
''' SetYedekConfig fill, the log prefix that LogFile reads, and a shared CastConvert instance.
''' ClearText normalizes free text, while the Tcn and Vkn extensions check numeric strings by
''' recomputing their check digits. KullaniciAdi stays Nothing until SetConfig runs, so log entries
''' written before then carry an empty user name.
''' </summary>
Module Sabitler

    Friend KullaniciAdi As String
    Friend ConnectionString As String
    Friend YedekConnectionString As String
    Friend Const GENEL_VERGI_NO As String = "11111111111"
    Friend ErrorFileHarfi As String = "E"              'Sadece Münferit Firmalar için Farklı Log Dosyası Oluşturmak İçin Kullanılır.

    Friend Conv As CastConvert = CastConvert.GetInstance

    ''' <summary>
    ''' Upper-cases the text, removes quotes, ?, &lt;, &gt;, !, &amp; and _, removes dots as well
    ''' when nokta is True, and turns line breaks into spaces. Empty or whitespace-only text gives
    ''' String.Empty, but other text comes back untrimmed.
    ''' </summary>
    Friend Function ClearText(ByVal kod As String, Optional ByVal nokta As Boolean = False) As String
        If kod.Trim.Length > 0 Then

            kod = UCase(kod)
            kod = Replace(kod, "'", "")
            kod = Replace(kod, "?", "")
            kod = Replace(kod, "<", "")
            kod = Replace(kod, ">", "")
            kod = Replace(kod, "!", "")
            kod = Replace(kod, "'", "")
            kod = Replace(kod, "&", "")
            kod = Replace(kod, "_", "")
            ''Sadece excell nokta su anda kullanılmıyor.
            If nokta Then
                kod = Replace(kod, ".", "")
            End If
            kod = Replace(kod, " ", " ")
            kod = Replace(kod, vbNewLine, " ")

            Return kod
        Else
            Return String.Empty
        End If
    End Function

    <System.Runtime.CompilerServices.Extension>
    Friend Function Tcn(ByVal tc As String) As Boolean
        If Not IsNumeric(tc) = True Or Not tc.Length = 11 Then
            Return False
        End If
        Dim TcSayisi As Long
        Dim Son11, IlkDokuz As Long
        Dim B1, B2, B3, B4, B5, B6, B7, B8, B9 As Long
        Dim Hane10, Hane11 As Long

        TcSayisi = Long.Parse(tc)
        IlkDokuz = Long.Parse(Left(tc, 9))
        B1 = Long.Parse(Mid(tc, 1, 1))
        B2 = Long.Parse(Mid(tc, 2, 1))
        B3 = Long.Parse(Mid(tc, 3, 1))
        B4 = Long.Parse(Mid(tc, 4, 1))
        B5 = Long.Parse(Mid(tc, 5, 1))
        B6 = Long.Parse(Mid(tc, 6, 1))
        B7 = Long.Parse(Mid(tc, 7, 1))
        B8 = Long.Parse(Mid(tc, 8, 1))
        B9 = Long.Parse(Mid(tc, 9, 1))

        ' Mod binds tighter than subtraction. Example: for the first nine digits 123456789, the
        ' odd-position sum is 25 and the even sum is 20, so Hane10 = (10 - 95 Mod 10) Mod 10 = 5
        ' and Hane11 = (10 - 100 Mod 10) Mod 10 = 0, which matches 12345678950.
        Hane10 = ((10 - ((B1 + B3 + B5 + B7 + B9) * 3 +
                 (B2 + B4 + B6 + B8)) Mod 10) Mod 10)

        Hane11 = (10 - ((B2 + B4 + B6 + B8 + Hane10) * 3 +
                 (B1 + B3 + B5 + B7 + B9)) Mod 10) Mod 10

        Son11 = ((IlkDokuz * 100) + (Hane10 * 10) + Hane11)

        If Son11 = TcSayisi Then
            Return True
        Else
            Return False
        End If
    End Function

    <System.Runtime.CompilerServices.Extension>
    Friend Function Vkn(ByVal vn As String) As Boolean
        If Not IsNumeric(vn) = True Or Not vn.Length = 10 Then
            Return False
        End If

        Dim V1, V2, V3, V4, V5, V6, V7, V8, V9, V10 As Integer

        If vn.Length = 10 Then

            ' Each digit is shifted by 9 down to 1, modulo 10, before weighting; for 1234567890
            ' every shift gives 0, so Toplam is 0 and the tenth digit 0 passes.
            V1 = (Conv.CInt_(Mid(vn, 1, 1), 0) + 9) Mod 10
            V2 = (Conv.CInt_(Mid(vn, 2, 1), 0) + 8) Mod 10
            V3 = (Conv.CInt_(Mid(vn, 3, 1), 0) + 7) Mod 10
            V4 = (Conv.CInt_(Mid(vn, 4, 1), 0) + 6) Mod 10
            V5 = (Conv.CInt_(Mid(vn, 5, 1), 0) + 5) Mod 10
            V6 = (Conv.CInt_(Mid(vn, 6, 1), 0) + 4) Mod 10
            V7 = (Conv.CInt_(Mid(vn, 7, 1), 0) + 3) Mod 10
            V8 = (Conv.CInt_(Mid(vn, 8, 1), 0) + 2) Mod 10
            V9 = (Conv.CInt_(Mid(vn, 9, 1), 0) + 1) Mod 10
            V10 = Conv.CInt_(Mid(vn, 10, 1), 0)

            Dim A1, A2, A3, A4, A5, A6, A7, A8, A9 As Integer
            A1 = V1 * 512 Mod 9
            A2 = V2 * 256 Mod 9
            A3 = V3 * 128 Mod 9
            A4 = V4 * 64 Mod 9
            A5 = V5 * 32 Mod 9
            A6 = V6 * 16 Mod 9
            A7 = V7 * 8 Mod 9
            A8 = V8 * 4 Mod 9
            A9 = V9 * 2 Mod 9
            ' A nonzero shifted digit whose product is 0 mod 9 counts as 9; for example, 9*512 Mod
            ' 9 = 0 becomes 9, while a shifted 0 stays 0.
            If V1 <> 0 AndAlso A1 = 0 Then A1 = 9
            If V2 <> 0 AndAlso A2 = 0 Then A2 = 9
            If V3 <> 0 AndAlso A3 = 0 Then A3 = 9
            If V4 <> 0 AndAlso A4 = 0 Then A4 = 9
            If V5 <> 0 AndAlso A5 = 0 Then A5 = 9
            If V6 <> 0 AndAlso A6 = 0 Then A6 = 9
            If V7 <> 0 AndAlso A7 = 0 Then A7 = 9
            If V8 <> 0 AndAlso A8 = 0 Then A8 = 9
            If V9 <> 0 AndAlso A9 = 0 Then A9 = 9

            Dim Toplam As Integer

            Toplam = A1 + A2 + A3 + A4 + A5 + A6 + A7 + A8 + A9
            If Toplam Mod 10 = 0 Then
                Toplam = 0
            Else
                Toplam = 10 - (Toplam Mod 10)
            End If

            If Toplam = V10 Then
                Return True
            Else
                Return False
            End If

        Else
            Return False
        End If

    End Function


End Module

Public Module Start

    ''' <summary>Keeps the connection string of the backup (local) database.</summary>
    Public Sub SetYedekConfig(constr As String)
        YedekConnectionString = constr
    End Sub

    ''' <summary>
    ''' The globals are assigned before the connection check, so they stay set even when it throws;
    ''' a failed check raises UtilityException with the error text, and otherwise its Value is
    ''' returned.
    ''' </summary>
    Public Function SetConfig(constr As String, kullaniciAd As String, Optional errorFileName As String = "E") As Boolean
        ConnectionString = constr
        KullaniciAdi = kullaniciAd
        ErrorFileHarfi = errorFileName
        Using sc As ResultBool = DataLayer.GetInstance.IsConnetDatabase
            If sc.IsError Then
                Throw New UtilityException("Data ile bağlantı sağlanamadı " & vbNewLine & sc.ErrorMessage)
            End If
            Return sc.Value
        End Using
    End Function

End Module
