' A flat, borderless WinForms button that fits a bold font of size 10 to 12 to its bounds.
' ButonDuzenle sets the text colour from the back colour and the hover colour, and records the
' current size in _controlSize. OnVisibleChanged refits the font only when the button becomes
' visible at a size different from the recorded one. So calling ButonDuzenle first suppresses that
' refit until the size changes.
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Public Class MyGrupButton
    Inherits Button


    Public Sub New()
        FlatStyle = FlatStyle.Flat
        FlatAppearance.BorderSize = 0
        Font = New Font("Segoe UI Semibold", 9, FontStyle.Bold)
        ForeColor = Color.White
        ImageAlign = ContentAlignment.MiddleCenter
        TextAlign = ContentAlignment.MiddleCenter
        Margin = New Padding(0, 0, 1, 1)
        Padding = New Padding(0)
        TabStop = False
    End Sub
    ''' <summary>
    ''' This is the size the font was last fitted for, or the size recorded by ButonDuzenle.
    ''' </summary>
    Private _controlSize As Size

    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        MyBase.OnVisibleChanged(e)
        ' The refit runs only when the button becomes visible at a new size and its parent has a
        ' parent of its own.
        If Visible AndAlso _controlSize <> Size AndAlso Not IsNothing(Parent.Parent) Then
            _controlSize = Size
            SizeLabelFont()
        End If
    End Sub

    Public Sub ButonDuzenle()
        ForeColor = Sabitler.YaziRengi(BackColor)
        _controlSize = Size
        ' ARGB values are compared, so any red or crimson back colour matches by value. The hover
        ' colour then becomes black instead of crimson.
        If BackColor.ToArgb = Color.Red.ToArgb OrElse BackColor.ToArgb = Color.Crimson.ToArgb Then
            FlatAppearance.MouseOverBackColor = Color.Black
        Else
            FlatAppearance.MouseOverBackColor = Color.Crimson
        End If
    End Sub
    Private Sub SizeLabelFont()
        If Text.Length > 0 Then
            ' Spaces become line breaks, so each word is measured on its own line.
            Dim textformat As String = Sabitler.TemizleGetsize(Text).Replace(" ", vbCrLf)
            Using g As Graphics = CreateGraphics()
                ' The size just below the first size from 10 to 12 whose measured text reaches the
                ' button's width or height is kept, never below 10. If none does, 12 is used.
                For fontsize As Integer = 10 To 12
                    Using f As New Font(Font.FontFamily, fontsize, FontStyle.Bold)
                        Dim newSize As SizeF = g.MeasureString(textformat, f)
                        If newSize.Width >= Width OrElse newSize.Height >= Height Then
                            Font = New Font(Font.FontFamily, Math.Max(10, fontsize - 1), FontStyle.Bold)
                            ' The font is set first, then hyphens and plus signs in the shown text
                            ' turn into line breaks.
                            Text = Text.Replace("-", vbCrLf).Replace("+", vbCrLf)
                            Return
                        End If
                    End Using
                Next
            End Using
            Font = New Font(Font.FontFamily, 12, FontStyle.Bold)
            Text = Text.Replace("-", vbCrLf).Replace("+", vbCrLf)
        End If
    End Sub

End Class
