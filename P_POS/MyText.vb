' DevExpress text box that recomputes its maximum length after each key release. The base limit is
' read from Tag, and each Turkish letter in the current text lowers it by one.
Imports DevExpress.XtraEditors

Public Class MyText
    Inherits TextEdit

    Private turkceKarekterler As New List(Of Char) From {"ş"c, "Ş"c,
            "ü"c, "Ü"c, "ö"c, "Ö"c, "İ"c, "ğ"c, "Ğ"c, "ı"c, "ç"c, "Ç"c}

    Protected Overrides Sub OnKeyUp(ByVal e As KeyEventArgs)
        MyBase.OnKeyUp(e)
        KarekterSayisi()
    End Sub

    Private Sub KarekterSayisi()
        Try
            Dim toplam As Integer = 0
            Dim harfler() As Char = Me.Text.ToArray
            For Each x As Char In harfler
                If turkceKarekterler.Contains(x) Then
                    toplam += 1
                End If
            Next
            ' E.g. Tag 20 and text "şeker" give MaxLength 19; any exception is swallowed and
            ' leaves the previous MaxLength in place.
            If toplam > 0 Then
                Me.Properties.MaxLength = CInt_(Me.Tag, 0) - toplam
            Else
                Me.Properties.MaxLength = CInt_(Me.Tag, 0)
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
