Imports P_POS
Imports QUALALIA
Imports System.Configuration
Imports System.Diagnostics
Imports System.Runtime.InteropServices
Imports System.IO
Namespace Global.QUALALIA
''' <summary>
''' Helper methods for opening/closing the on-screen keyboard.
''' </summary>
Public Class KeyboardManager

    ''' <summary>
    ''' The path to the osk.exe
    ''' </summary>
    Private _osk As String = Nothing

    ''' <summary>
    ''' The Language setting must exist, since Trim on a missing key throws. The custom keyboard
    ''' needs tr-TR, Keyboard.exe in the working folder and non-empty arguments.
    ''' </summary>
    Public Sub LaunchOnScreenKeyboard(Optional ByVal arguments As String = "false 7 erp12")
        If (ConfigurationManager.AppSettings("Language").Trim = "tr-TR") Then 'Türkçe klavye
            If (File.Exists("Keyboard.exe")) AndAlso arguments <> String.Empty Then
                BizimKlavye(arguments)
            Else
                WindowsKlavye()
            End If
        Else
            WindowsKlavye()
        End If
    End Sub

    Private Sub WindowsKlavye()
        Dim oldValue As Long
        'only one instance of the keyboard at a time...
        Dim allProcesses() As Process = Process.GetProcessesByName("osk")
        ' Works as a toggle: if osk is running, the first instance is killed and nothing is
        ' launched.
        For Each proc As Process In allProcesses
            proc.Kill()
            Exit Sub
        Next proc

        ' Launch on-screen keyboard.
        OskPath()
        If Environment.Is64BitOperatingSystem Then
            ' Redirection is off only around the start, so a 32-bit process reaches the 64-bit
            ' System32. If disabling fails, nothing starts.
            If Wow64DisableWow64FsRedirection(oldValue) Then
                Process.Start(_osk)
                Wow64RevertWow64FsRedirection(New IntPtr(oldValue))
            End If
        Else
            Process.Start(_osk)
        End If
    End Sub

    Private Sub BizimKlavye(ByVal arguments As String)

        Dim oldValue As Long

        'only one instance of the keyboard at a time...
        Dim allProcesses() As Process = Process.GetProcessesByName("Keyboard")
        ' Same toggle as the Windows keyboard.
        For Each proc As Process In allProcesses
            proc.Kill()
            Exit Sub
        Next proc

        ' Disposing releases only the Process object; the started keyboard keeps running.
        Using proc1 As New Process()

            proc1.StartInfo.UseShellExecute = False
            proc1.StartInfo.FileName = "Keyboard.exe"
            proc1.StartInfo.Arguments = arguments
            proc1.StartInfo.CreateNoWindow = True
            proc1.StartInfo.UseShellExecute = False

            proc1.StartInfo.RedirectStandardError = True
            proc1.StartInfo.RedirectStandardInput = True
            proc1.StartInfo.RedirectStandardOutput = True

            If Environment.Is64BitOperatingSystem Then
                If Wow64DisableWow64FsRedirection(oldValue) Then
                    proc1.Start()
                    Wow64RevertWow64FsRedirection(New IntPtr(oldValue))
                End If
            Else
                proc1.Start()
            End If
        End Using

    End Sub

    ''' <summary>
    ''' Get the path to the osk.exe.
    ''' </summary>
    Private Sub OskPath()
        Dim windowsFolderPath As String = Environment.GetEnvironmentVariable("WINDIR")

        ' Resolved once and cached for later launches.
        If _osk Is Nothing Then
            ' Note: Do not call Environment.GetFolderPath(Environment.SpecialFolder.System) here because on 64-bit machines
            ' it will return the 32-bit version of system folder. So, explicitly specify the system folder.
            _osk = Path.Combine(Path.Combine(windowsFolderPath, "system32"), "osk.exe")

            If Not File.Exists(_osk) Then
                ' Note: Even if the OS is 64-bit, the OSK is not available at Windows\System32 if the process is 32-bit.
                ' Let's try the system folder returned by Environment.GetFolderPath().
                _osk = Environment.GetFolderPath(Environment.SpecialFolder.System) + "\osk.exe"

                If Not File.Exists(_osk) Then
                    ' Fall back to osk.exe on the path if the file is not found at either location.
                    _osk = "osk.exe"
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' oldvalue holds the token that the matching Revert call restores.
    ''' </summary>
    <DllImport("kernel32", SetLastError:=True)>
    Public Shared Function Wow64DisableWow64FsRedirection(ByRef oldvalue As Long) As Boolean
    End Function

    <DllImport("kernel32", SetLastError:=True)>
    Public Shared Function Wow64EnableWow64FsRedirection(ByRef oldvalue As Long) As Boolean
    End Function

    <DllImport("kernel32", SetLastError:=True)>
    Private Shared Function Wow64RevertWow64FsRedirection(ByVal oldvalue As IntPtr) As Boolean
    End Function
End Class
End Namespace
