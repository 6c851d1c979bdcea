' Adds an on-screen keyboard button to text boxes and closes processes by name. nx puts the button
' on a TextBox and stores that box in a shared field. A click calls the keyboard launcher with the
' box's name and gives focus back to the box.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Module KlavyeYerlestir
    ''' <summary>
    ''' Holds the last TextBox given to nx. KlavyeClick uses it when the clicked button's parent is
    ''' not a TextBox.
    ''' </summary>
    Dim _konumlan As TextBox
    Public Sub nx(ByVal ara As TextBox)
        Dim daxa As New Button
        With daxa
            .Height = ara.Height + 3
            .Width = 80
            .Image = Image.FromFile(Application.StartupPath & "\resim\keyboard.png")
            .ImageAlign = ContentAlignment.MiddleCenter
            .Tag = 0
        End With
        ' Puts the button at the box's right edge. For example, a 200-wide box gets it at x=120.
        daxa.Location = New Point(ara.Width - daxa.Width, -3)
        daxa.FlatStyle = FlatStyle.Flat
        daxa.BackColor = Color.White
        daxa.ForeColor = Color.White
        daxa.TabStop = False
        ara.Controls.Add(daxa)
        _konumlan = ara
        AddHandler daxa.Click, AddressOf KlavyeClick
    End Sub
    Public Sub KlavyeClick(sender As Object, e As EventArgs)
        Dim hedef As TextBox = _konumlan
        Dim tiklanan As Button = TryCast(sender, Button)
        ' Uses the button's own parent, so each box targets itself despite the shared field.
        If tiklanan IsNot Nothing AndAlso TypeOf tiklanan.Parent Is TextBox Then
            hedef = DirectCast(tiklanan.Parent, TextBox)
        End If
        Sabitler.KlavyeButon.LaunchOnScreenKeyboard("false 7 " & hedef.Name)
        hedef.Focus()
    End Sub
    Public Sub KalKlavyeClickHariciLabel(sender As Object, e As EventArgs)
        Sabitler.KlavyeButon.LaunchOnScreenKeyboard("false 7 YOK")
    End Sub

    Public Sub ProgramKapat(ByVal sTitle As String)
        'bu kod ile program kapatılır
        On Error Resume Next
        Dim pname As Process() = Process.GetProcessesByName(sTitle)
        For Each prog In pname
            ' Because of Resume Next, a failed Kill still reaches Exit Sub, so only the first
            ' match is tried.
            prog.Kill()
            Exit Sub
        Next
        If sTitle = "osk" Then
            pname = Process.GetProcessesByName("Keyboard")
            For Each prog In pname
                prog.Kill()
                Exit Sub
            Next
        End If
        Err.Clear()
    End Sub
    Public Sub TarihSaatAyarlariniKapat()
        On Error Resume Next
        ' SystemSettings is closed only if SystemSettingsAdminFlows was found.
        If Kapat("SystemSettingsAdminFlows") Then
            Kapat("SystemSettings")
        End If
        Err.Clear()
    End Sub
    Private Function Kapat(ByVal captionProgram As String) As Boolean
        On Error Resume Next
        Dim pname As Process() = Process.GetProcessesByName(captionProgram)
        For Each prog In pname
            prog.Kill()
            ' Returns True after the first Kill attempt, even if that Kill raised an error.
            Return True
        Next
        Return False
    End Function
End Module
