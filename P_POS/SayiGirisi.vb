' An on-screen numeric keypad that types into the Deger text box, whose text Sayi returns; Mask
' picks integer or decimal entry. Digit and C buttons share one handler, and the decimal key has
' its own.
Partial Public Class SayiGirisi


    Public Event ClearEvet()

    Public ReadOnly Property Sayi() As String
        Get
            Return Deger.Text
        End Get
    End Property

    ''' <summary>
    ''' With the default "MASK_INT" the decimal key is hidden and b0 spans two rows to fill its
    ''' space; otherwise the key shows ".". The mask name is kept in ToolTipTitle before
    ''' Sabitler.Dil.SetMask gets the box.
    ''' </summary>
    Public Sub Mask(Optional mask As String = "MASK_INT")
        If mask <> "MASK_INT" Then
            Me.bn.Text = "."
        Else
            bn.Visible = False
            anapanel.SetRowSpan(b0, 2)
        End If
        Deger.ToolTipTitle = mask
        Sabitler.Dil.SetMask(Deger)
    End Sub


    Private Sub bn_Click(sender As Object, e As EventArgs) Handles bn.Click
        ' Only one point is allowed, so pressing it again on "1.5" does nothing; the caret then
        ' moves to the end.
        If InStr(Deger.Text, ".") = 0 Then
            Deger.Text &= "."
            Deger.Focus
            Deger.SelectionStart = Deger.Text.Length
        End If
    End Sub

    Private Sub Sayilar_Click(sender As Object, e As EventArgs) Handles b0.Click, b1.Click, b2.Click, b3.Click, b4.Click, b5.Click, b6.Click, b7.Click, b8.Click, b9.Click, C.Click
        Dim button As String = TryCast(sender, Button).Text
        Select Case button
            Case "C"
                Deger.text=string.empty
                deger.Focus
                RaiseEvent ClearEvet()
            Case Else
                If deger.Enabled = False Then
                    Exit Sub
                End If
                ' Any selection, even partial, makes the digit replace the whole text.
                If deger.SelectionLength > 0 Then
                    deger.Text = button
                    Exit Select
                End If
                If button="."  then
                    If INSTR(Deger.Text, ".")=0  then
                        Deger.Text &= button
                    End If
                Else
                    Deger.Text &= button
                End If

        End Select
    End Sub
End Class
