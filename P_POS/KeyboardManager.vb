' Opens or closes an on-screen keyboard. When the Language setting is tr-TR and Keyboard.exe is
' found, it runs that program with the given arguments; otherwise it runs the Windows osk.exe.
' Each launcher first looks for a running instance of its program. If it finds one, it kills the
' first one found and returns without starting anything, so a second call works as a toggle. On
' 64-bit Windows, file-system redirection is turned off around the start and then restored with
' the value the disable call returned.
Imports Extensions

Public Class KeyboardManager
    ''' <summary>
    ''' Full path to osk.exe, filled once by OskPath and reused on later calls.
    ''' </summary>
    Private _osk As String = Nothing
    Public Declare Function Wow64DisableWow64FsRedirection Lib "kernel32" (ByRef oldvalue As Int64) As Boolean
    Private Declare Function Wow64RevertWow64FsRedirection Lib "kernel32" (ByVal oldvalue As IntPtr) As Boolean

    Public Sub LaunchOnScreenKeyboard(Optional arguments As String = "false 7 erp12")
        ' The Language key has to be present, because a missing value is Nothing and Trim on it
        ' throws. Any language other than tr-TR goes straight to the Windows keyboard.
        If System.Configuration.ConfigurationManager.AppSettings("Language").Trim() = "tr-TR" Then
            ' The relative name is resolved against the current working directory. If the file is
            ' not there, or ExNotEmpty does not hold for the arguments, the Windows keyboard is
            ' used instead.
            If System.IO.File.Exists("Keyboard.exe") AndAlso arguments.ExNotEmpty Then
                BizimKlavye(arguments)
                Exit Sub
            End If

            WindowsKlavye()
            Exit Sub
        End If

        WindowsKlavye()
    End Sub

    Private Sub WindowsKlavye()
        Dim g As Long
        Dim Osklar = Process.GetProcessesByName("osk")
        For Each osk In Osklar
            osk.Kill()
            Exit Sub
        Next

        OskPath()

        If Environment.Is64BitOperatingSystem Then
            ' g receives the previous redirection state, which the revert call needs. If disabling
            ' fails, osk is started with redirection left as it was.
            If Wow64DisableWow64FsRedirection(g) = True Then
                System.Diagnostics.Process.Start(_osk)
                Wow64RevertWow64FsRedirection(New IntPtr(g))
            Else
                System.Diagnostics.Process.Start(_osk)
            End If
        Else
            System.Diagnostics.Process.Start(_osk)
        End If
    End Sub

    Private Sub BizimKlavye(ByVal arguments As String)
        Dim Osklar = Process.GetProcessesByName("Keyboard")
        For Each osk In Osklar
            osk.Kill()
            Exit Sub
        Next

        Dim g As Long
        ' Leaving the Using disposes only the Process component; the keyboard that was started
        ' keeps running.
        Using pr As New Process()
            ' Shell execution has to be off for the standard streams to be redirected, and
            ' CreateNoWindow keeps a console window from appearing.
            pr.StartInfo.UseShellExecute = False
            pr.StartInfo.FileName = "Keyboard.exe"
            pr.StartInfo.Arguments = arguments
            pr.StartInfo.CreateNoWindow = True
            pr.StartInfo.UseShellExecute = False
            pr.StartInfo.RedirectStandardError = True
            pr.StartInfo.RedirectStandardInput = True
            pr.StartInfo.RedirectStandardOutput = True

            If Environment.Is64BitOperatingSystem Then
                If Wow64DisableWow64FsRedirection(g) = True Then
                    pr.Start()
                    Wow64RevertWow64FsRedirection(New IntPtr(g))
                Else
                    pr.Start()
                End If
            Else
                pr.Start()
            End If
        End Using
    End Sub

    Private Sub OskPath()
        Dim sysnative As String
        sysnative = System.Environment.GetEnvironmentVariable("WINDIR")
        ' Only the first call searches. The existence checks run while redirection is still in
        ' effect, because the caller turns it off only after this method returns.
        If _osk Is Nothing Then
            _osk = System.IO.Path.Combine(System.IO.Path.Combine(sysnative, "system32"), "osk.exe")
            If Not System.IO.File.Exists(_osk) Then
                _osk = System.Environment.GetFolderPath(Environment.SpecialFolder.System) & "\osk.exe"
                If Not System.IO.File.Exists(_osk) Then
                    _osk = "osk.exe" ' will probably fail
                End If
            End If
        End If
    End Sub
End Class
