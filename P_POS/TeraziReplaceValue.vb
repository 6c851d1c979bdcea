Imports Extensions
Imports Utility.Util

''' <summary>
''' Each function takes one raw scale message and returns the weight as text; they share no state,
''' so any of them can be called on its own and in any order.
''' </summary>
Public Module TeraziReplaceValue
    ''' <summary>
    ''' Returns everything before the first "KG" unchanged, so leading spaces or signs reach the
    ''' caller, for example "  1.250KG" gives "  1.250"; without "KG" the result is empty.
    ''' </summary>
    Public Function Metler(gelen As String) As String
        Dim gelenNet As String
        If gelen.Contains("KG") Then
            Dim t() As String = Split(gelen, "KG")
            gelenNet = t(0)
            Return gelenNet
        Else
        End If
        Return String.Empty
    End Function

    Public Function DigiDs980(gelen As String) As String
        Dim gelenNet As String
        Dim t() As String
        ' The message is expected to end with a carriage return, so the next-to-last piece holds
        ' the weight: "AB001.250" plus a carriage return splits into "001.250" and "", and the
        ' first of these is picked.
        t = Split(gelen.Replace("AB", "").Replace(vbLf, ""), vbCr)
        gelenNet = t(t.Length - 2).Trim
        ' Only a seven-character value is accepted; any other length gives "0.000".
        If gelenNet.Length = 7 Then
            Return gelenNet
        Else
            Return "0.000"
        End If
    End Function

    Public Function Densi(gelen As String) As String
        Dim gelenNet As String
        Dim b As Integer
        ' Looks for ",GS," first and falls back to ",NT,"; InStr is 1-based and gives 0 when the
        ' marker is absent.
        b = CInt_(InStr(gelen, ",GS,"), 0)
        If b = 0 Then b = CInt_(InStr(gelen, ",NT,"), 0)
        ' Takes the eight characters right after the four-character marker; the number is then
        ' divided by 1000, so a raw 1250 becomes 1.25.
        gelenNet = Mid(gelen, b + 4, 8)
        If b > 0 And Len(gelen) > b + 16 Then
            gelenNet = TrimSayi(gelenNet)
            gelenNet = (CDec_(gelenNet) / 1000).ToString
            Return gelenNet
        Else
            Return String.Empty
        End If
    End Function

    Public Function DensiPc30(gelen As String) As String
        'SV,N,G,002.096 kg,TL,00004,00008
        If gelen.Contains(",S,G,") AndAlso gelen.Contains("kg") Then
            Dim parcala() As String = Split(gelen, ",S,G,")
            ' The Contains test guarantees the marker, so parcala(1) exists; the result is the
            ' text between ",S,G," and the next "kg", so ",S,G,002.096 kg" gives "002.096 " with
            ' its trailing space.
            If Not parcala.Length < 1 Then
                Dim dataSon() As String = Split(parcala(1), "kg")
                If dataSon.Length > 0 Then
                    Return dataSon(0)
                End If
            End If
        End If
        Return String.Empty
    End Function


    Public Function DigiDs782(gelen As String) As String
        ' Keeps the text after the last "@" and splits it on carriage returns: the first piece is
        ' a status letter and the second is the weight. For "@B", a carriage return, then
        ' "001.250", status "B" returns "001.250"; "C", any other letter or a weight shorter than
        ' seven characters gives "0.000".
        Dim veri() = Split(gelen, "@")
        veri = Split(veri(veri.Length - 1), vbCr)
        Select Case veri(0).ToString.Trim
            Case "B"
                Dim gelenNet = veri(1)
                If gelenNet.Length >= 7 Then
                    Return gelenNet
                End If
            Case "C"
                Return "0.000"
        End Select
        Return "0.000"
    End Function

    Public Function DigiDs81(gelen As String) As String
        Dim gelenNet As String
        Dim t() As String
        If InStr(gelen, "B") > 0 Then
            t = Split(gelen, "@")
            ' Uses the piece between the last two "@" signs, so the message must end in "@". Its
            ' second line must be exactly seven characters.
            If t.Length < 2 Then Return "0.000"
            t = Split(t(t.Length - 2), vbCr)
            If t.Length < 2 Then Return "0.000"
            gelenNet = t(1)
            If gelenNet.Length = 7 Then
                Return gelenNet
            End If
        End If
        Return "0.000"
    End Function

    Public Function CasEd(gelen As String) As String
        If gelen.Contains("Weight") Then
            Dim gelenNet As String
            Dim t() As String
            ' Returns the text between "Weight :" and the next "kg", so "Weight : 1.250 kg" gives
            ' " 1.250 ".
            t = Split(gelen, "Weight :")
            If t.Length > 1 Then
                gelenNet = Split(t(1), "kg")(0)
                Return gelenNet
            End If
        End If
        Return "0.000"
    End Function

    Public Function CasEcii(gelen As String) As String
        ' A lowercase "net:" prefix is always rejected; only "NET:" is parsed.
        If gelen.StartsWith("net:", StringComparison.Ordinal) Then Return "0.000"
        If gelen.StartsWith("NET:", StringComparison.Ordinal) Then
            Dim gram As Boolean = Not gelen.Contains("kg") AndAlso gelen.Contains("g")
            ' "kg" is removed before "g" so that both units disappear. The gram flag was recorded
            ' first, so "NET: 1250 g" becomes 1250, then 1.25, before rounding to three places;
            ' a kilogram reading is kept as it is.
            gelen = gelen.Replace("kg", "").Replace("g", "").Replace(vbCr, "").Replace("NET:", "").Replace(" ", "")
            If gram Then gelen = (Conv.CDec_(gelen) / 1000).ToString
            Return Yuvarla(Conv.CDec_(gelen), 3).ToString
        End If
        Return "0.000"
    End Function

    Public Function CasCLInd(gelen As String) As String
        If gelen.Contains("kg") Then
            Dim t() As String = Split(gelen, "kg")
            'NtA 5
            'NtU 0
            '+Nt     0,024 kg
            If t.Length > 0 Then
                ' Takes the fourth comma-separated field of the text before the first "kg"; with
                ' fewer than four fields there is no reading.
                Dim alanlar() As String = Split(t(0), ",")
                If alanlar.Length > 3 Then Return TeraziUcHane(TrimSayi(alanlar(3)))
            End If
        End If
        Return "0.000"
    End Function

    Public Function DensiLp(gelen As String) As String
        '   +00,00006,00000090
        If gelen.Contains("kg") Then
            Dim t() As String = Split(gelen, ",")
            If t.Length > 0 Then
                ' The "kg" test only gates parsing; the weight is the second comma-separated
                ' field, which is "00006" in the sample above.
                Dim sSayi = TrimSayi(t(1))
                Return TeraziUcHane(sSayi)
            End If
        End If
        Return "0.000"
    End Function

    Public Function Tem030(gelen As String) As String
        '000US000000,0001001001131314begin}3/9/2002 
        Dim t() As String = Split(gelen, vbCrLf)
        If t.Length > 0 Then
            ' Uses the piece after the first "000" in the first CRLF-separated line; a line
            ' without "000" gives no reading.
            Dim parca() As String = Split(t(0), "000")
            If parca.Length > 1 Then Return TeraziUcHane(TrimSayi(parca(1)))
        End If
        Return "0.000"
    End Function

    Public Function SelesBaskul(gelen As String) As String
        '   +14.645kg
        If gelen.Contains("kg") Then
            Dim t() As String = Split(gelen, "kg")
            If t.Length > 0 Then
                ' In the sample above, "   +14.645" is the text passed on for trimming and
                ' formatting.
                Dim sSayi = TrimSayi(t(0))
                Return TeraziUcHane(sSayi)
            End If
        End If
        Return "0.000"
    End Function

    Public Function Iscale(gelen As String) As String
        Dim gelenNet As String
        Dim b As Integer
        Dim t() As String
        ' The 9-character window starts 8 characters after the marker, which is right after "Net
        ' Ag.:". For "Net Ag.:   1.250", b is 1 and the window is "   1.250", which is numeric and
        ' is returned.
        b = InStr(gelen, "Net Ag.:")
        If b = 0 Then b = InStr(gelen, ".:") - 6
        gelenNet = Mid(gelen, b + 8, 9)
        If b > 0 And Len(gelen) >= b + 9 And IsNumeric(gelenNet) Then
            t = Split(gelenNet, "kg")
            Return t(0)
        Else
            Return String.Empty
        End If
    End Function

    Public Function Aviator(gelen As String) As String
        ' Keeps everything before the first lowercase "k" with no unit check; a message without
        ' "k" is used whole.
        Dim gelenNet As String = TrimSayi(gelen.Split("k"c)(0).TrimControlChar)
        Return gelenNet
    End Function

    Public Function CasBh2(gelen As String) As String
        If gelen.Contains("kg") Then
            Dim gelenNet As String = TrimSayi(gelen.Split("k"c)(0).TrimControlChar)
            Return TeraziUcHane(gelenNet)
        Else
            Return "0.000"
        End If
    End Function

    Public Function IscaleEko(gelen As String) As String
        If Not gelen.Contains("Dara") Then
            ' Messages containing "Dara" are rejected. The text between the first and second
            ' colons is formatted and returned only if it is numeric; a message without a colon
            ' gives an empty result.
            Dim parca() As String = gelen.Split(":"c)
            If parca.Length < 2 Then Return String.Empty
            Dim Snt = TeraziUcHane(TrimSayi(parca(1)))
            If IsNumeric(Snt) Then Return Snt
        End If
        Return String.Empty
    End Function
    Public Function Tem(gelen As String) As String
        Dim gelenNet As String
        Dim b As Integer
        Dim t() As String
        b = InStr(gelen, "+")
        If b = 0 Then b = InStr(gelen, "@1")
        ' The window starts right after "+", or at the "1" of "@1". For "+0001.250kg", b is 1, the
        ' window is "0001.250" and the length 11 exceeds 10.
        gelenNet = Mid(gelen, b + 1, 8)
        If b > 0 And Len(gelen) > b + 9 Then
            t = Split(gelenNet, "kg")
            Return t(0)
        Else
            Return String.Empty
        End If
    End Function
    Public Function TemBaskul(gelen As String) As String
        Dim gelenNet As String
        Dim b As Integer
        b = InStr(gelen, "+")
        If b = 0 Then b = InStr(gelen, "@1")
        gelenNet = Mid(gelen, b + 1, 8)
        If b > 0 And Len(gelen) > b + 9 Then
            ' Uses the same window as Tem but formats it instead of cutting at "kg".
            gelenNet = TeraziUcHane(TrimSayi(gelenNet))
            Return gelenNet
        Else
            Return String.Empty
        End If
    End Function
    Public Function Uzay(gelen As String) As String
        Dim t() As String = Split(gelen, vbCr)
        If t.Length > 0 Then
            'CPA5000
            ' 12.27kg
            ' 112.97kg
            Dim gelenNet As String = 0.ToString
            ' Scans lines from last to first and stops at the first line with a positive numeric
            ' token, so the latest reading wins, and "0" remains when none has one.
            For i = t.Length - 1 To 0 Step -1
                Dim t2() As String = Split(t(i).ToString.Trim, " ")
                For Each str As String In t2
                    If Not String.IsNullOrWhiteSpace(str) AndAlso IsNumeric(str) AndAlso CDec_(str) > 0 Then
                        gelenNet = str
                        Exit For
                    End If
                Next
                If gelenNet <> "0" Then Exit For
            Next
            Return gelenNet
        Else
            Return String.Empty
        End If

    End Function
    Public Function PosTerazi(gelen As String) As String
        ' Any prefix other than WGT:1, WGT:0 or WGT:3 returns "0.000". Otherwise the prefix is
        ' removed and the text before the first "P" is kept, so "WGT:1 1.250P00" gives " 1.250".
        Dim gelenNet As String = "0.000"
        If gelen.StartsWith("WGT:1") Then
            gelenNet = gelen.Replace("WGT:1", "")
            gelenNet = gelenNet.Split("P"c)(0)
        ElseIf gelen.StartsWith("WGT:0") Then
            gelenNet = gelen.Replace("WGT:0", "")
            gelenNet = gelenNet.Split("P"c)(0)
        ElseIf gelen.StartsWith("WGT:3") Then
            gelenNet = gelen.Replace("WGT:3", "")
            gelenNet = gelenNet.Split("P"c)(0)
        End If
        Return gelenNet
    End Function

    Friend Function Azer(gelen As String) As String
        If gelen.Contains("kg") Then
            Dim index As Integer = -1

            ' The first "S" is searched for first, and the first "U" only when there is no "S".
            ' For "S 1.250kg", the text after "S" is " 1.250kg", and " 1.250" before "kg" passes
            ' the four-character minimum.
            If gelen.Contains("S") Then
                index = InStr(gelen, "S")
            ElseIf gelen.Contains("U") Then
                index = InStr(gelen, "U")
            End If
            If index = -1 Then
                Return String.Empty
            Else
                gelen = Mid(gelen, index + 1)
                Dim dizin_kg As Integer = InStr(gelen, "kg")
                Dim gelenNet As String = Mid(gelen, 1, dizin_kg - 1)
                If gelenNet.Length >= 4 Then
                    gelenNet = TrimSayi(gelenNet)
                    Dim snt = TeraziUcHane(gelenNet)
                    ' An empty formatted value falls through to the empty result.
                    If snt.Length > 0 Then
                        Return snt
                    End If
                End If
            End If
        End If
        Return String.Empty

    End Function
End Module
