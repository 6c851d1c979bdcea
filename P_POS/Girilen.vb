Class Girilen

    Public Event SayiDegisti(ByVal kacKarekter As Integer)
    Private _text As String = String.Empty


    Public Sub SetTex(value As String)

        ' Empty, whitespace, vbCr and vbCrLf all fail this test and drop to the clearing branch.
        If Not String.IsNullOrWhiteSpace(value) AndAlso value <> vbBack AndAlso value <> vbCr AndAlso value <> vbCrLf Then
            _text &= value
        ElseIf value = vbBack AndAlso _text.Length > 1 Then
            _text = Mid(_text, 1, _text.Length - 1)
        Else
            _text = String.Empty
        End If

        ' Raised on every call, even when the length is unchanged.
        RaiseEvent SayiDegisti(_text.Length)
    End Sub

    Public Function GetText() As String

        Return _text.Trim

    End Function

    Public Function GetRakam() As String
        Return Utility.Util.TrimRakam(_text)
    End Function

    Public Function GetLength() As Integer

        Return _text.Length

    End Function

    Public Sub Clear()

        ' An empty string takes the clearing branch, so listeners still receive 0.
        Call SetTex("")

    End Sub


End Class
