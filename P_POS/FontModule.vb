Imports System.Drawing
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms

Public Module FontModule
    Public ReadOnly HesaplanaFontListesi As New Dictionary(Of String, Font)
    Private ReadOnly _tahsilatButonlariFontList As New Dictionary(Of String, Font)


    ''' <summary>
    ''' Binary search between minSize and maxSize for the largest point size whose measured text
    ''' fits the display rectangle less the margin. It stops when the range is within 0.1, and
    ''' minSize always holds a size that fits. Sizes above 12 are converted with Sabitler.CInt_ and
    ''' reduced by 4 points.
    ''' </summary>
    <Extension()>
    Public Function GetFontSize(label As Button, text As String, margin As Integer,
                                minSize As Single, maxSize As Single) As Single
        ' Empty text returns minSize without measuring.
        If text.Length = 0 Then
            Return minSize
        End If
        ' compute bounds of the specified margins
        Dim maxWidth As Integer = label.DisplayRectangle.Width - margin
        Dim maxHeight As Integer = label.DisplayRectangle.Height - margin
        Using grafik As Graphics = label.CreateGraphics()
            While maxSize - minSize > 0.1F

                Dim pointSize As Single = (minSize + maxSize) / 2
                Using sizedFont As New Font(label.Font.FontFamily, pointSize)
                    Dim size As SizeF = grafik.MeasureString(text, sizedFont)
                    If size.Width > maxWidth OrElse size.Height > maxHeight Then
                        maxSize = pointSize
                    Else
                        minSize = pointSize
                    End If
                End Using
            End While
            Return If(minSize > 12, (Sabitler.CInt_(minSize, 0) - 4), minSize)
        End Using
    End Function

    <Extension()>
    Public Sub TahsilatButtonSetFont(buton As Button, Optional yatay As Boolean = True)
        ' The cache key combines name and size, so a resized button gets a new font. Buttons that
        ' share a name and size share one Font object.
        Dim key = buton.Name & "W-" & buton.Width & "H-" & buton.Height
        If _tahsilatButonlariFontList.ContainsKey(key) = False Then
            ' Spaces become line breaks only on the first call for a key. Later calls apply the
            ' cached font and leave the text as it is.
            If yatay Then
                buton.Text = buton.Text.Trim.Replace(" ", vbCrLf)
            End If
            _tahsilatButonlariFontList.Add(key, New Font("Segoe UI", GetFontSize(buton, buton.Text, 0, 11, 20), FontStyle.Regular))
        End If

        buton.Font = _tahsilatButonlariFontList(key)
    End Sub

End Module
