''' <summary>
''' Picks button font sizes by a binary search against measured text, and caches the resulting fonts
''' per button name and size so that the search runs once per key.
''' </summary>
Public Module FontModule

    Public Function GetFontSize(label As Button, text As String, margin As Integer, minSize As Single, maxSize As Single) As Single
        If text.Length = 0 Then
            Return minSize
        End If

        Dim w As Integer = label.DisplayRectangle.Width - margin
        Dim h As Integer = label.DisplayRectangle.Height - margin
        Using g = label.CreateGraphics()
            ' Each pass halves the range: with 11 to 20 it tries 15.5 first, a fit raises minSize
            ' and an overflow lowers maxSize, until the two are within 0.1 of each other.
            While maxSize - minSize > 0.1
                Dim fontSize = (minSize + maxSize) / 2
                Using ft As New Font(label.Font.FontFamily, fontSize)
                    Dim sz As SizeF = g.MeasureString(text, ft)
                    If sz.Width > w OrElse sz.Height > h Then
                        maxSize = fontSize
                    Else
                        minSize = fontSize
                    End If
                End Using
            End While
            ' minSize is now the largest tried size that fit, or the starting minimum; above 12 it
            ' is passed through CInt_ and reduced by 4.
            Return If(minSize > 12, CInt_(minSize, 0) - 4, minSize)
        End Using

    End Function

    Public ReadOnly HesaplanaFontListesi As New Dictionary(Of String, Font)
    Private ReadOnly _tahsilatButonlariFontList As New Dictionary(Of String, Font)
    Public Sub TahsilatButtonSetFont(buton As Button, Optional yatay As Boolean = True)
        ' The key uses name, width and height, so a resized button gets a new search while equal
        ' keys share one Font object.
        Dim key As String = buton.Name & "W-" & buton.Width & "H-" & buton.Height
        If _tahsilatButonlariFontList.ContainsKey(key) = False Then
            ' Spaces become line breaks only on the first call for a key, before measuring, so the
            ' measured text matches what the button shows.
            If yatay = True Then buton.Text = buton.Text.Trim.Replace(" ", vbCrLf)
            _tahsilatButonlariFontList.Add(key, New Font("Segoe UI", GetFontSize(buton, buton.Text, 0, 11, 20), FontStyle.Regular))
        End If
        buton.Font = _tahsilatButonlariFontList(key)
    End Sub

End Module
