''' <summary>
''' Builds up typed input one piece at a time, treats backspace, Enter and empty input as edits, and
''' raises SayiDegisti with the new length after every change.
''' </summary>
Friend Class Girilen

    Private _text As String = String.Empty

    Public Event SayiDegisti(ByVal kacKarekter As Integer)
    Public Sub SetTex(ByVal value As String)
        If value <> "" AndAlso value <> vbBack AndAlso value <> vbCr AndAlso value <> vbCrLf Then
            _text += value
        ElseIf value = vbBack AndAlso _text.Length > 1 Then
            _text = Mid(_text, 1, _text.Length - 1)
        Else
            ' Empty input, Enter, or backspace on a one-character buffer all land here and empty
            ' it; Clear relies on this.
            _text = ""
        End If
        RaiseEvent SayiDegisti(_text.Length)
    End Sub

    Public Function GetText() As String
        Return _text.Trim
    End Function

    Public Function GetRakam() As String
        Return Sabitler.TrimRakam(_text)
    End Function

    Public Function GetLength() As Integer
        Return _text.Length
    End Function

    Public Sub Clear()
        Me.SetTex("")
    End Sub
End Class
