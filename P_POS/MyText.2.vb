''' <summary>
''' After each key is released, counts how many characters in the text come from a fixed set of
''' Turkish letters. It then sets MaxLength to the limit taken from Tag minus that count. For
''' example, a Tag of 20 and text containing one "ş" and one "ü" gives a MaxLength of 18.
''' </summary>
Public Class MyText
    Inherits DevExpress.XtraEditors.TextEdit
    ''' <summary>
    ''' The list holds dotted capital İ and dotless ı but not plain i or I, so only non-ASCII
    ''' letters reduce the limit.
    ''' </summary>
    Private turkceKarekterler As List(Of Char) = New List(Of Char) From {"ş"c, "Ş"c, "ü"c, "Ü"c, "ö"c, "Ö"c, "İ"c, "ğ"c, "Ğ"c, "ı"c, "ç"c, "Ç"c}

    Protected Overrides Sub OnKeyUp(e As KeyEventArgs)
        MyBase.OnKeyUp(e)
        KarekterSayisi()
    End Sub

    Private Sub KarekterSayisi()
        Dim turkceKarekterSayisi As Integer = 0
        Dim karekterler() As Char = Me.Text.ToArray
        For Each k As Char In karekterler
            If turkceKarekterler.Contains(k) Then
                turkceKarekterSayisi += 1
            End If
        Next

        If turkceKarekterSayisi > 0 Then
            Me.Properties.MaxLength = CInt_(Me.Tag, 0) - turkceKarekterSayisi
        Else
            Me.Properties.MaxLength = CInt_(Me.Tag, 0)
        End If
    End Sub

End Class
