' Looks up IP and MAC pairs by running arp -a and parsing its output into a shared list of
' IpAndMac entries. Each lookup rebuilds that list first, so results reflect the ARP cache at call
' time, and every call overwrites the shared list. Only lines containing the words dynamic or
' static are kept.
Imports System.Net.NetworkInformation
Imports System.Runtime.InteropServices

Class IpAndMac
    Public Property Ip() As String
    Public Property Mac() As String
End Class
Public Class MacToIp


    Private Shared _list As List(Of IpAndMac)

    ''' <summary>
    ''' Waits for the process and returns its redirected output as a reader; the caller reads it to
    ''' the end.
    ''' </summary>
    Private Shared Function ExecuteCommandLine(ByVal file As String, Optional ByVal arguments As String = "") As System.IO.StreamReader
        Dim process As New Process
        Dim processStartInfo As New ProcessStartInfo
        processStartInfo.CreateNoWindow = True
        processStartInfo.WindowStyle = ProcessWindowStyle.Hidden
        processStartInfo.UseShellExecute = False
        processStartInfo.RedirectStandardOutput = True
        processStartInfo.FileName = file
        processStartInfo.Arguments = arguments
        process.StartInfo = processStartInfo
        process.Start()
        ' Reading all output before WaitForExit keeps the child from blocking on a full output
        ' pipe.
        Dim output As String = process.StandardOutput.ReadToEnd()
        process.WaitForExit()
        process.Dispose()
        ' The captured text is wrapped in a new in-memory reader, so the caller can read lines
        ' after the process has been disposed.
        Return New System.IO.StreamReader(New System.IO.MemoryStream(System.Text.Encoding.UTF8.GetBytes(output)))
    End Function

    Private Shared Sub InitializeGetIPsAndMac()
        ' Clearing the list makes the following test always pass, so arp runs on every lookup.
        _list = Nothing
        If _list Is Nothing Then
            Dim result As System.IO.StreamReader = ExecuteCommandLine("arp", "-a")
            Dim result1 As New List(Of String)
            While result.EndOfStream = False
                Dim line As String = result.ReadLine().Trim
                result1.Add(line)
            End While
            result.Close()
            ' For a line laid out as IP, MAC, type, the first field becomes Ip and the second
            ' becomes Mac after splitting on runs of spaces.
            _list = (From x In result1 Where Not String.IsNullOrEmpty(x) AndAlso (x.Contains("dynamic") OrElse x.Contains("static")) Let parts = x.Split(New String() {" "}, StringSplitOptions.RemoveEmptyEntries) Select New IpAndMac With {.Ip = parts(0).Trim, .Mac = parts(1).Trim}).ToList
        End If
    End Sub

    ''' <summary>
    ''' MACs are compared exactly after trimming, so the caller's separators and case must match
    ''' arp's. The first matching IP for which _ping returns True is returned. If none does, the
    ''' last matching IP is returned, or an empty string when nothing matched.
    ''' </summary>
    Public Function FindIpFromMacAddress(ByVal macAddress As String) As String
        Dim bulunanIP As String = ""
        InitializeGetIPsAndMac()
        For Each s As IpAndMac In _list
            If s.Mac.Trim = macAddress.Trim Then
                bulunanIP = s.Ip
                If _ping(bulunanIP) = True Then
                    Return s.Ip
                End If
            End If
        Next
        Return bulunanIP
    End Function

    Public Shared Function FindMacFromIpAddress(ByVal ip As String) As String
        InitializeGetIPsAndMac()
        ' Returns Nothing when no entry has this IP. Throws when more than one entry has it.
        Return (From x In _list Where (x.Ip = ip)).SingleOrDefault?.Mac
    End Function


End Class
