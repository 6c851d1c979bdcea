''' <summary>
''' Puts a keyboard-icon button inside the right edge of a textbox, and clicking it launches the
''' on-screen keyboard with an argument naming the target textbox, then focuses that textbox.
''' _konumlan holds the most recently registered textbox as the fallback target.
''' </summary>
Module KlavyeYerlestir
    Dim _konumlan As TextBox
    ''' <summary>
    ''' Only the most recently registered textbox is remembered; KlavyeClick targets the textbox
    ''' that holds the clicked button.
    ''' </summary>
    Public Sub klavye_yerlestir(ByVal ara As TextBox)
        Dim klv As New Button With {.Height = ara.Height + 3, .Width = 80, .Image = Image.FromFile(Application.StartupPath & "\resim\keyboard.png"), .ImageAlign = ContentAlignment.MiddleCenter, .Tag = 0}
        ' Right-aligned inside the textbox; the -3 top offset and the extra height let the button
        ' cover the textbox border.
        klv.Location = New Point(ara.Width - klv.Width, -3)
        klv.FlatStyle = FlatStyle.Flat
        klv.BackColor = Color.White
        klv.ForeColor = Color.White
        klv.TabStop = False
        ara.Controls.Add(klv)
        _konumlan = ara
        AddHandler klv.Click, AddressOf KlavyeClick
    End Sub

    Public Sub KlavyeClick(sender As Object, e As EventArgs)
        Dim hedef As TextBox = TryCast(TryCast(sender, Control)?.Parent, TextBox)
        If hedef Is Nothing Then hedef = _konumlan
        KlavyeButon.LaunchOnScreenKeyboard("false 7 " & hedef.Name)
        hedef.Focus()

    End Sub

    Public Sub KalKlavyeClick2(sender As Object, e As EventArgs)
        ' Ignores the sender and always targets the last registered textbox, so klavye_yerlestir
        ' must run first.
        KlavyeButon.LaunchOnScreenKeyboard("false 7 " & _konumlan.Name)

    End Sub

End Module
