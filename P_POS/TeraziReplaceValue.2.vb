' Pulls a weight out of raw text from a scale, one function per reading format. Each function
' parses the text only by fixed markers, substring positions and splits, and returns the number
' text, "0.000" or an empty string when the format is not matched. No state is shared, so the
' functions can be called in any order. Several of them pass the extracted text through TrimSayi
' and then TeraziUcHane before returning it.
Imports Ortak.Degerler
Imports Extensions
Imports Utility.Util

Public Module TeraziReplaceValue


    Function Metler(ByVal gelen As String) As String
        ' The match is case-sensitive, so a lowercase "kg" gives an empty result.
        If gelen.Contains("KG") Then
            Return Split(gelen, "KG")(0)
        End If
        Return String.Empty
    End Function

    Function DigiDs980(ByVal gelen As String) As String
        ' When the text ends in CR, Split leaves an empty last element, so the second-to-last
        ' piece holds the final reading line.
        Dim arr As String() = Split(gelen.Replace("AB", "").Replace(vbLf, ""), vbCr)
        Dim werty As String = arr(arr.Length - 2).Trim()

        If werty.Length = 7 Then
            Return werty
        Else
            Return "0.000"
        End If
    End Function

    Function Densi(ByVal gelen As String) As String

        ' InStr is 1-based and gives 0 when there is no match, so x = 0 means neither marker was
        ' found.
        Dim x As Integer = CInt_(InStr(gelen, ",GS,"), 0)
        If x = 0 Then x = CInt_(InStr(gelen, ",NT,"), 0)
        ' This takes the 8 characters after the four-character marker. For example, with
        ' ",GS,00012500" the digits 12500 divide by 1000 to give "12.5".
        Dim yeni As String = Mid(gelen, x + 4, 8)
        If (x > 0 And Len(gelen) > x + 16) Then
            yeni = (CDec_(TrimSayi(yeni), 0D) / 1000).ToString()
            Return yeni
        End If
        Return String.Empty
    End Function

    Function DensiPc30(ByVal gelen As String) As String
        If gelen.Contains(",S,G,") AndAlso gelen.Contains("kg") Then
            Dim parts As String() = Split(gelen, ",S,G,")
            If parts.Length >= 1 Then
                ' parts(1) is the text between the first ",S,G," and the next one. For example,
                ' ",S,G,  1.250kg" returns "  1.250".
                Dim parts2 As String() = Split(parts(1), "kg")
                If parts2.Length > 0 Then
                    Return parts2(0)
                End If
            End If
        End If
        Return String.Empty
    End Function

    Function DigiDs782(ByVal gelen As String) As String
        Dim arr1 As String() = Split(gelen, "@")
        Dim arr2 As String() = Split(arr1(arr1.Length - 1), vbCr)
        ' The first line of the last "@" block is a status letter. Only "B" returns a weight, and
        ' only when its second line has at least 7 characters; "C" and any other status give
        ' "0.000".
        Select Case arr2(0).ToString().Trim()
            Case "B"
                Dim sonuc As String = arr2(1)

                If sonuc.Length < 7 Then
                    GoTo err
                End If

                Return sonuc

            Case "C"

                Return "0.000"
            Case Else
                GoTo err

        End Select

err:
        Return "0.000"
    End Function

    Function DigiDs81(ByVal gelen As String) As String

        If InStr(gelen, "B") > 0 Then
            Dim arr1 As String() = Split(gelen, "@")
            If arr1.Length < 2 Then Return "0.000"
            ' Unlike DigiDs782, this reads the block before the last "@" and needs a second line
            ' of exactly 7 characters.
            Dim arr2 As String() = Split(arr1(arr1.Length - 2), vbCr)
            If arr2.Length > 1 AndAlso arr2(1).Length = 7 Then
                Return arr2(1)
            End If
        End If
        Return "0.000"
    End Function

    Function CasEd(ByVal gelen As String) As String
        If gelen.Contains("Weight") Then
            Dim arr As String() = Split(gelen, "Weight :")
            If arr.Length > 1 Then
                Return Split(arr(1), "kg")(0)
            End If
        End If
        Return "0.000"
    End Function

    Function CasEcii(ByVal gelen As String) As String

        If gelen.StartsWith("net:", StringComparison.Ordinal) Then
            Return "0.000"
        ElseIf gelen.StartsWith("NET:", StringComparison.Ordinal) Then
            ' The unit is checked before "kg" and "g" are stripped. A value without "kg" counts as
            ' grams, so "NET: 1250 g" becomes 1250 / 1000 = 1.25 before Yuvarla is applied with 3.
            Dim kg As Boolean = gelen.Contains("kg")

            gelen = gelen.Replace("kg", "").Replace("g", "").Replace(vbCr, "").Replace("NET:", "").Replace(" ", "")

            If Not kg Then gelen = (Sabitler.Conv.CDec_(gelen, 0D) / 1000).ToString()

            Return Yuvarla(Sabitler.Conv.CDec_(gelen, 0D), 3).ToString()
        Else
            Return "0.000"
        End If

    End Function

    Function CasCLInd(ByVal gelen As String) As String
        If gelen.Contains("kg") Then
            Dim arr As String() = Split(gelen, "kg")
            If arr.Length > 0 Then
                Dim alanlar As String() = Split(arr(0), ",")
                ' This takes the fourth comma-separated field before the first "kg".
                If alanlar.Length > 3 Then Return TeraziUcHane(TrimSayi(alanlar(3)))
            End If
        End If
        Return "0.000"
    End Function

    Function Tem030(ByVal gelen As String) As String
        Dim arr As String() = Split(gelen, vbCrLf)
        If arr.Length > 0 Then
            ' Split breaks on every "000", so parca(1) is only the text between the first and
            ' second "000" on the first line.
            Dim parca As String() = Split(arr(0), "000")
            If parca.Length > 1 Then Return TeraziUcHane(TrimSayi(parca(1)))
        End If
        Return "0.000"
    End Function

    Function SelesBaskul(ByVal gelen As String) As String
        If gelen.Contains("kg") Then
            Dim arr As String() = Split(gelen, "kg")
            If arr.Length > 0 Then
                Return TeraziUcHane(TrimSayi(arr(0)))
            End If
        End If
        Return "0.000"
    End Function

    Function Iscale(ByVal gelen As String) As String


        Dim x As Integer = InStr(gelen, "Net Ag.:")
        ' atla is the marker length to skip. It is 8 for "Net Ag.:" and 2 for the ".:" fallback,
        ' and after the skip the next 9 characters must be numeric.
        Dim atla As Integer = 8
        If x = 0 Then
            x = InStr(gelen, ".:")
            atla = 2
        End If

        Dim yeni As String = Mid(gelen, x + atla, 9)
        If (x > 0 And Len(gelen) >= x + 9 And IsNumeric(yeni)) Then
            Return Split(yeni, "kg")(0)
        End If
        Return String.Empty
    End Function

    Function Aviator(ByVal gelen As String) As String
        ' This keeps everything before the first "k", with control characters trimmed.
        Return TrimSayi(gelen.Split("k")(0).TrimControlChar())
    End Function

    Function IscaleEko(ByVal gelen As String) As String
        ' Lines containing "Dara" are rejected. Otherwise the weight is the text between the first
        ' and second colon.
        If Not gelen.Contains("Dara") Then
            Dim parca As String() = gelen.Split(":")
            If parca.Length < 2 Then Return String.Empty
            Dim ftext As String = TeraziUcHane(TrimSayi(parca(1)))
            If IsNumeric(ftext) Then
                Return ftext
            End If
        End If
        Return String.Empty
    End Function

    Function Tem(ByVal gelen As String) As String

        Dim x As Integer = InStr(gelen, "+")
        If x = 0 Then x = InStr(gelen, "@1")
        ' When "+" is present, the 8 characters after it are taken, and the text must reach past x
        ' + 9.
        Dim yeni As String = Mid(gelen, x + 1, 8)
        If (x > 0 And Len(gelen) > x + 9) Then
            Return Split(yeni, "kg")(0)
        End If
        Return String.Empty
    End Function

    Function TemBaskul(ByVal gelen As String) As String


        Dim x As Integer = InStr(gelen, "+")
        If x = 0 Then x = InStr(gelen, "@1")
        Dim yeni As String = Mid(gelen, x + 1, 8)
        If (x > 0 And Len(gelen) > x + 9) Then
            yeni = TeraziUcHane(TrimSayi(yeni))
            Return yeni
        End If
        Return String.Empty
    End Function

    Function Uzay(ByVal gelen As String) As String
        Dim arr As String() = Split(gelen, vbCr)
        If arr.Length > 0 Then
            ' The "0" start value also acts as the "not found" sentinel tested after each line.
            Dim ftext As String = 0.ToString
            ' Exit For leaves only the inner loop, so the outer loop stops once a value is found; the
            ' result is the first positive number on the latest such line, or "0".
            For i As Integer = arr.Length - 1 To 0 Step -1
                For Each item As String In Split(arr(i).ToString().Trim(), " ")
                    If Not String.IsNullOrWhiteSpace(item) AndAlso IsNumeric(item) AndAlso CDec_(item, 0D) > 0 Then
                        ftext = item
                        Exit For
                    End If
                Next
                If ftext <> "0" Then Exit For
            Next
            Return ftext
        End If
        Return String.Empty
    End Function

    Function PosTerazi(ByVal gelen As String) As String

        Dim sonuc As String = "0.000"

        ' Replace removes every copy of the prefix, and the weight runs up to the first "P". For
        ' example, "WGT:1 1.250P" gives " 1.250", while any other prefix keeps "0.000".
        If gelen.StartsWith("WGT:1") Then
            sonuc = gelen.Replace("WGT:1", "")
            sonuc = sonuc.Split("P")(0)
        ElseIf gelen.StartsWith("WGT:0") Then
            sonuc = gelen.Replace("WGT:0", "")
            sonuc = sonuc.Split("P")(0)
        ElseIf gelen.StartsWith("WGT:3") Then
            sonuc = gelen.Replace("WGT:3", "")
            sonuc = sonuc.Split("P")(0)
        End If

        Return sonuc
    End Function

    Friend Function Azer(ByVal gelen As String) As String


        If gelen.Contains("kg") Then

            Dim bslangic As Integer = -1

            ' The first "S" is preferred over "U" as the start marker, and the weight is the text
            ' after it up to "kg". For example, "US  1.250kg" is cut at the "S" and yields "
            ' 1.250", which passes the 4-character minimum.
            If gelen.Contains("S") Then
                bslangic = InStr(gelen, "S")
            ElseIf gelen.Contains("U") Then
                bslangic = InStr(gelen, "U")
            End If

            If bslangic = -1 Then Return String.Empty

            gelen = Mid(gelen, bslangic + 1)
            Dim x As Integer = InStr(gelen, "kg")
            Dim yeni As String = Mid(gelen, 1, x - 1)
            If yeni.Length >= 4 Then
                Dim sonuc As String = TeraziUcHane(TrimSayi(yeni))
                If sonuc.Length > 0 Then
                    Return sonuc
                End If
            End If

        End If

        Return String.Empty
    End Function

End Module
