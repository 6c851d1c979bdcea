' Maps between MAC and IP addresses by running arp -a and parsing its table. Both lookups call
' InitializeGetIPsAndMac, which clears the shared list and rebuilds it from fresh output each
' time, so the results follow the current ARP cache. ExecuteCommandLine returns the captured
' output as an in-memory reader.
Imports System.IO

Class IpAndMac
    Public Property Ip As String
    Public Property Mac As String
End Class

Public Class MacToIp
    Private Shared _list As List(Of IpAndMac)

    Private Shared Function ExecuteCommandLine(file As String, Optional arguments As String = "") As StreamReader
        Dim startInfo As New ProcessStartInfo() With {
            .CreateNoWindow = True,
            .WindowStyle = ProcessWindowStyle.Hidden,
            .UseShellExecute = False,
            .RedirectStandardOutput = True,
            .FileName = file,
            .Arguments = arguments
            }

        ' The output is read whole and the process waited for and released, so no handle stays open.
        Using proc As Process = Process.Start(startInfo)
            Dim text As String = proc.StandardOutput.ReadToEnd()
            proc.WaitForExit()
            Return New StreamReader(New MemoryStream(System.Text.Encoding.UTF8.GetBytes(text)))
        End Using
    End Function

    Private Shared Sub InitializeGetIPsAndMac()
        _list = Nothing
        If _list Is Nothing Then
            Dim output As StreamReader = ExecuteCommandLine("arp", "-a")
            Dim lines As New List(Of String)()
            'Read each line from the output
            While Not output.EndOfStream
                Dim line As String = output.ReadLine().Trim()
                lines.Add(line)
            End While
            output.Close()

            ' Only lines containing dynamic or static are kept. Each is split on spaces, with the
            ' first token taken as Ip and the second as Mac.
            _list = (From x In lines Where Not String.IsNullOrEmpty(x) AndAlso (x.Contains("dynamic") OrElse x.Contains("static")) Select x.Split(New String() {" "}, StringSplitOptions.RemoveEmptyEntries)).Select(Function(x) New IpAndMac() With {
                .Ip = x(0).Trim(), .Mac = x(1).Trim()}).ToList()
        End If
    End Sub

    Public Function FindIpFromMacAddress(ByVal macAddress As String) As String
        Dim returIp = String.Empty
        InitializeGetIPsAndMac()

        For Each item In _list
            ' After trimming, the comparison is exact and case-sensitive. The first matching IP
            ' that answers PingSet is returned; otherwise the last match is returned, or an empty
            ' string when nothing matches.
            If item.Mac.Trim() = macAddress.Trim() Then
                returIp = item.Ip
                If Sabitler.PingSet(returIp) Then
                    Return item.Ip
                End If
            End If
        Next
        Return returIp
    End Function

    Public Shared Function FindMacFromIpAddress(ByVal ip As String) As String
        InitializeGetIPsAndMac()
        ' Returns Nothing when no entry has the IP, and SingleOrDefault throws if two entries
        ' share it.
        Return _list.SingleOrDefault(Function(x) x.Ip = ip)?.Mac
    End Function
End Class
