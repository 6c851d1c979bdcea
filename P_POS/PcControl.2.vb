' Identifies this machine by a hardware-derived code and looks it up with GET_POS_PC in the local
' database. When Sabitler.HasEszamanlama is set and the server is reachable, it also looks the
' code up on the server. It then publishes the id, group, group code and e-document series
' prefixes into Sabitler. An unknown machine is registered on the server through Save and Check
' returns False. Check also returns False when local and server ids cannot be reconciled or any
' prefix fails verification. CpuId builds the code from WMI serials and CpuIdCheck adjusts it.
Imports System.Management
Imports Extensions
Imports P_POS.DataDapper
Public Class PcControl
    Implements IDisposable

    Private _disposed As Boolean = False

    ''' <summary>
    ''' errormessage is only cleared on success. On every False path it keeps whatever the caller
    ''' passed in.
    ''' </summary>
    Public Function Check(ByRef errormessage As String) As Boolean
        ' PcKod and PcAd are set before any lookup, because Save and UpdateName read them from
        ' Sabitler.
        Sabitler.PcKod = CpuId()
        Sabitler.PcAd = SystemInformation.ComputerName.Trim()
        ' Single quotes are doubled so the code stays inside the SQL literal. A Nothing result
        ' means no row matched the code.
        Dim pcKontrols = GetValue(Of GetPosPc)("EXEC GET_POS_PC @KOD='" & Sabitler.PcKod.Replace("'", "''") & "'", False, 120, "LOCAL")
        If IsNothing(pcKontrols) Then
            Save()
            Return False
        End If
        If Sabitler.HasEszamanlama Then
            If Sabitler.DblServer.HasConnectServer() Then
                Dim pcKontrolr = GetValueServer(Of GetPosPc)("EXEC GET_POS_PC @KOD='" & Sabitler.PcKod.Replace("'", "''") & "'", False, 120, "SERVER")
                If IsNothing(pcKontrolr) Then
                    Save()
                    Return False
                End If
                ' The server id wins only when a PC_AD row with that id already exists locally and
                ' POS_UPDATE_PC_ID succeeds. For example, with local 5 and server 9, the procedure
                ' runs with @LOCAL=5, @SERVER=9, and PcId becomes 9.
                If pcKontrols.ID <> pcKontrolr.ID Then
                    If Sabitler.DblLocal.HasResult("SELECT ID FROM PC_AD WHERE ID=" & pcKontrolr.ID).Value Then
                        If Sabitler.DblLocal.SaveRow("EXEC POS_UPDATE_PC_ID @LOCAL=" & pcKontrols.ID & ", @SERVER=" & pcKontrolr.ID, True) Then
                            pcKontrols = pcKontrolr
                        Else
                            Return False
                        End If
                    Else
                        Return False
                    End If
                End If
            End If
        End If

        Sabitler.PcId = pcKontrols.ID
        Sabitler.PcGrupId = pcKontrols.USTID

        ' The group code comes from the parent row (USTID). When that is empty, the machine's own
        ' code is used, and spaces and CR/CRLF breaks are then stripped, e.g. "A B" & vbCrLf
        ' becomes "AB".
        Sabitler.PcKodGrup = Sabitler.DblLocal.GetString("SELECT KOD FROM PC_AD WHERE ID = " & Sabitler.PcGrupId)
        If Sabitler.PcKodGrup.ExEmpty() Then
            Sabitler.PcKodGrup = Sabitler.PcKod
        End If
        Sabitler.PcKodGrup = Sabitler.PcKodGrup.Replace(" ", "").Replace(vbCrLf, "").Replace(vbCr, "")
        Sabitler.ESeriNolar =
            New EBelgeSeriNolar With {.Efatura = pcKontrols.POS_E_FATURA_SERI, .Earsiv = pcKontrols.POS_E_ARSIV_SERI, .Eirsaliye = pcKontrols.POS_E_IRSALIYE_SERI, .Adisyon = pcKontrols.POS_ADISYON_SERI}
        ' A changed Windows computer name is pushed to the server row.
        If Not Sabitler.PcAd = pcKontrols.AD Then UpdateName()
        ' Any failed prefix check assigns series for this PC and still returns False, so the
        ' caller sees failure on this run.
        If Not Sabitler.ESeriNolar.VerifyEfaturaPrefix() OrElse Not Sabitler.ESeriNolar.VerifyEarsivPrefix() OrElse Not Sabitler.ESeriNolar.VerifyEirsaliyePrefix() OrElse Not Sabitler.ESeriNolar.VerifyAdisyonPrefix Then
            Dim sr As New EfisSeri
            sr.AddPcAdEbelgeSerino(Sabitler.PcId)
            Return False
        Else
            errormessage = String.Empty

            Return True
        End If
    End Function

    Private Sub UpdateName()
        ' This is skipped silently when the server database is unreachable. The single row carries
        ' ID, AD, IS and TABLO for PcKotrolLocalToServer.
        Using sdbl As New ServerDataLayer
            If sdbl.HasConnectDatabase() Then
                Dim slist = New ArrayList From {
                                    New Hashtable From {
                                        {"ID", Sabitler.PcId},
                                        {"AD", Sabitler.PcAd},
                                        {"IS", "S"},
                                        {"TABLO", "PC_AD"}
                                    }
                                        }
                sdbl.PcKotrolLocalToServer(slist)
            End If
        End Using
    End Sub

    Private Sub Save()
        Using sdbl As New ServerDataLayer()
            If sdbl.HasConnectDatabase() Then
                ' An existing server row with this KOD means nothing to insert, so the Then branch
                ' is empty.
                If sdbl.Has("SELECT ID FROM PC_AD WHERE KOD='" & Sabitler.PcKod.Replace("'", "''") & "'").Value Then
                Else
                    Dim slist = New ArrayList From {
                                    New Hashtable From {
                                        {"ID", 0},
                                        {"KOD", Sabitler.PcKod},
                                        {"AD", Sabitler.PcAd},
                                        {"IS", "S"},
                                        {"TABLO", "PC_AD"}
                                    }
                                        }

                    sdbl.PcKotrolLocalToServer(slist)
                    ' Series are assigned only after a successful insert, using the new id
                    ' reported in KayitDurumu.
                    If Not sdbl.KayitDurumu.Hatavarmi Then
                        ''Ebelge Prefixlerini atma
                        Dim sr As New EfisSeri
                        sr.AddPcAdEbelgeSerino(sdbl.KayitDurumu.Id)
                    End If
                End If

            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "connectionyok", "SERVER", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            End If
        End Using
    End Sub

    Private Function CpuId() As String
        Try
            Dim mos As Object
            Dim s As String = "."

            ' Primary path: all processor ids are joined with ", ", then the first PHYSICALDRIVE0
            ' serial is appended. For processors "A" and "B" and disk "D", this gives ", A, B",
            ' then "A, B", then "A, BD".
            mos = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & s & "\root\cimv2").ExecQuery("SELECT * from Win32_Processor")
            Dim cpuIds As String = String.Empty
            For Each mbi In mos
                cpuIds = cpuIds & ", " & mbi.ProcessorId
            Next mbi

            ' This drops the leading ", " placed before the first id.
            If cpuIds.Length > 0 Then cpuIds = cpuIds.Substring(2)

            Dim wmi As New System.Management.ManagementObjectSearcher("SELECT * FROM Win32_DiskDrive  WHERE DeviceID= '\\\\.\\PHYSICALDRIVE0'")
            Dim wmiResult As String = String.Empty
            For Each mo As System.Management.ManagementObject In wmi.Get()
                wmiResult = mo("SerialNumber").ToString().Trim()
                Exit For
            Next
            cpuIds = cpuIds & wmiResult

            ' The BIOS serial is appended only when the disk serial is empty, and a BIOS failure
            ' contributes nothing.
            If wmiResult.ExEmpty() Then
                Dim str As String = String.Empty
                Try
                    Dim wmi3 = New System.Management.ManagementObjectSearcher("SELECT * FROM Win32_BIOS")
                    For Each mo As System.Management.ManagementObject In wmi3.Get()
                        str = mo("SerialNumber").ToString().Trim()
                        Exit For
                    Next
                Catch ex As Exception
                    str = ""
                End Try

                cpuIds = cpuIds & str
            End If
            CpuId = CpuIdCheck(cpuIds)
        Catch ex As Exception
            ' Fallback when anything in the primary path throws: the processor id, then all
            ' baseboard serials, then the first BIOS serial. Each piece becomes empty on its own
            ' failure.
            Dim islemciId As String = String.Empty
            Dim wmcpuId As String = String.Empty
            Dim bios As String = String.Empty
            Try
                Dim mc As ManagementClass = New ManagementClass("win32_processor")
                Dim moc As ManagementObjectCollection = mc.GetInstances()
                ' There is no Exit For here, so the last processor's id is kept.
                For Each mo As System.Management.ManagementObject In moc
                    islemciId = mo.Properties("processorID").Value.ToString()
                Next
            Catch exc As Exception
                islemciId = String.Empty
            End Try

            Try
                Dim objMOS As Object
                Dim objMOC As Object
                objMOS = GetObject("WinMgmts: ")
                objMOC = objMOS.InstancesOf("Win32_BaseBoard")
                For Each objMO In objMOC
                    wmcpuId = wmcpuId & objMO.SerialNumber
                Next
            Catch esx As Exception
                wmcpuId = String.Empty
            End Try

            Try
                Dim wmi = New System.Management.ManagementObjectSearcher("SELECT * FROM Win32_BIOS")
                For Each mo As System.Management.ManagementObject In wmi.Get()
                    bios = mo("SerialNumber").ToString().Trim()
                    Exit For
                Next
            Catch exb As Exception
                bios = String.Empty
            End Try

            Dim s = islemciId & wmcpuId & bios
            CpuId = CpuIdCheck(s)
        End Try
    End Function

    Private Function CpuIdCheck(cpuIds As String) As String
        ' The computer name is appended when the code contains any entry of SeriNo.Series.List or
        ' contains a comma. On the primary path, a comma means more than one processor, so "A, BD"
        ' gets the name appended.
        If SeriNo.Series.List.Any(Function(name) cpuIds.Contains(name)) Then
            cpuIds = cpuIds & SystemInformation.ComputerName
        ElseIf cpuIds.ToLower.Contains(",") Then
            cpuIds = cpuIds & SystemInformation.ComputerName
        End If

        ' A case-insensitive "Volume" is replaced by the MAC address of the first IP-enabled
        ' adapter. In that case the whole code is also upper-cased.
        If InStr(cpuIds.ToUpper(), "Volume".ToUpper()) > 0 Then
            cpuIds = cpuIds.ToUpper().Replace("Volume".ToUpper(), MacVer())
        End If

        Return cpuIds
    End Function

    Private Function MacVer() As String
        Dim mc As New ManagementClass("Win32_NetworkAdapterConfiguration")
        For Each mo As System.Management.ManagementObject In mc.GetInstances()
            ' An IPEnabled value that cannot be read counts as False, so that adapter is skipped.
            If Not Sabitler.Conv.CBool_(mo("IPEnabled"), False) Then Continue For

            Return mo("MacAddress").ToString()
        Next

        ' With no IP-enabled adapter, "Volume" is replaced by an empty string.
        Return String.Empty
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' No resources are held, so disposing only records the state.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Me._disposed Then
        Else
            Me._disposed = True
        End If
    End Sub
End Class
