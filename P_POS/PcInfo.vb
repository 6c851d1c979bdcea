' Identifies this POS machine by a hardware-derived key and matches it against the device records.
' Check stores the key and the machine name in Sabitler. It looks the key up through GET_POS_PC
' and, on a match, loads the device's ID, group and three e-document series into Sabitler, pushing
' a changed machine name to the server. An unknown key is registered through Save. Check returns
' True only when the record exists and all three series prefixes verify; otherwise it requests new
' series numbers and returns False.
Imports System.Management
Imports System.Net.NetworkInformation
Imports System.Security.Cryptography
Imports System

Public Class PcInfo

    Public Function Check() As Boolean
        Sabitler.PcKod = CpuId()
        Sabitler.PcAd = SystemInformation.ComputerName.Trim()

        ' The key is embedded as a SQL string literal, so single quotes are doubled to keep it
        ' inside the quotes.
        Using Dt As Utility.ResultDataTable = Sabitler.DblLocal.GetDataTable("EXEC GET_POS_PC @KOD='" & Sabitler.PcKod.Replace("'", "''") & "'")
            If Dt.NotNothing Then
                ' Only the first row is read; a match is assumed to return at least one row.
                Sabitler.PcId = Sabitler.Clng_(Dt.Value.Rows(0)("ID"), 0)
                Sabitler.PcGrupId = Sabitler.Clng_(Dt.Value.Rows(0)("USTID"), 0)
                Dim PcAdi As String = Dt.Value.Rows(0)("AD").ToString.Trim()
                Sabitler.ESeriNolar = New EBelgeSeriNolar
                Sabitler.ESeriNolar.Efatura = Dt.Value.Rows(0)("POS_E_FATURA_SERI").ToString.Trim()
                Sabitler.ESeriNolar.Earsiv = Dt.Value.Rows(0)("POS_E_ARSIV_SERI").ToString.Trim()
                Sabitler.ESeriNolar.Eirsaliye = Dt.Value.Rows(0)("POS_E_IRSALIYE_SERI").ToString.Trim()
                If Sabitler.PcAd <> PcAdi Then
                    UpdateName()
                End If


                If Sabitler.ESeriNolar.VerifyEfaturaPrefix AndAlso Sabitler.ESeriNolar.VerifyEarsivPrefix AndAlso Sabitler.ESeriNolar.VerifyEirsaliyePrefix Then

                Else
                    Dim BelgeSeri As New EfisSeri
                    ' Series are requested for the existing ID, but Check still returns False for
                    ' this run.
                    BelgeSeri.AddPcAdEbelgeSerino(Sabitler.PcId)
                    Return False
                End If

            Else
                Save()
                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.GUL, "CIHAZ_SISTEME_KAYDEDILIYOR", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "")
                ' A newly registered or unregistered device always fails this check.
                Return False
            End If
            Return True
        End Using
    End Function
    ''' <summary>
    ''' Sends the current machine name for the known PcId to the server's PC_KAYDET routine; if the
    ''' server is unreachable the rename is silently skipped.
    ''' </summary>
    Private Sub UpdateName()
        Using Server As New DataServer
            If Server.IsConnetDatabase Then
                Dim IslemTipi As String = "S"
                Dim tablo As String = "PC_AD"
                Dim Parametreler As New Collections.Hashtable From {{"ID", Sabitler.PcId}, {"AD", Sabitler.PcAd}, {"IS", IslemTipi}, {"TABLO", tablo}}
                Server.LocalToServer(New ArrayList From {Parametreler}, "PC_KAYDET", Nothing)
            End If
        End Using
    End Sub
    Private Sub Save()
        Using Server As New DataServer
            If Server.IsConnetDatabase Then
                ' Checks the server directly so a device already registered there is not inserted
                ' twice.
                If Server.IsFind("SELECT ID FROM PC_AD WHERE KOD='" & Sabitler.PcKod.Replace("'", "''") & "'") = False Then
                    Dim IslemTipi As String = "S"
                    Dim tablo As String = "PC_AD"
                    ' ID 0 is sent for a new record; the server's assigned ID is then read from
                    ' KayitDurumu.
                    Dim Parametreler As New Collections.Hashtable From {{"ID", 0}, {"KOD", Sabitler.PcKod}, {"AD", Sabitler.PcAd}, {"IS", IslemTipi}, {"TABLO", tablo}}
                    Server.LocalToServer(New ArrayList From {Parametreler}, "PC_KAYDET", Nothing)

                    If Not Server.KayitDurumu.Hatavarmi Then
                        Dim BelgeSeri As New EfisSeri
                        ' Series numbers are created for the new ID only when the save reported no
                        ' error.
                        BelgeSeri.AddPcAdEbelgeSerino(Server.KayitDurumu.Id)
                    End If

                End If
            Else
                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.UZUL, "connectionyok", "SERVER", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "")
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Builds the machine key from all processor IDs plus the first physical disk serial, falling
    ''' back to the BIOS serial when the disk serial is blank. Any exception switches to a second
    ''' scheme built from the processor, baseboard and BIOS serials.
    ''' </summary>
    Private Function CpuId() As String
        Dim _cpuIds As String
        Try
            Dim computer = "."
            Dim wmi = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & computer & "\root\cimv2")
            Dim processors = wmi.ExecQuery("Select * from Win32_Processor")
            Dim cpuInfo As String = String.Empty
            For Each cpu In processors
                cpuInfo = cpuInfo.ToString + ", " + cpu.ProcessorId.ToString
            Next
            ' Every ID is prefixed with ", ", so dropping the first two characters removes the
            ' leading separator: with processors A and B the text ", A, B" becomes "A, B".
            If cpuInfo.Length > 0 Then cpuInfo = cpuInfo.Substring(2)
            Dim moSearcher As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher("SELECT * FROM Win32_DiskDrive  WHERE DeviceID= '\\\\.\\PHYSICALDRIVE0'")
            Dim sHDD As String = String.Empty

            For Each moItem As ManagementObject In moSearcher.Get()
                sHDD = moItem("SerialNumber").ToString().Trim()
                ' Only the first matching disk is used.
                Exit For
            Next
            ' No separator is placed between the processor part and the disk serial.
            cpuInfo = cpuInfo + sHDD
            If String.IsNullOrWhiteSpace(sHDD) Then

                Dim BIOViD As String = String.Empty
                Try

                    Dim Search = New System.Management.ManagementObjectSearcher("SELECT * FROM Win32_BIOS")

                    For Each Info As ManagementObject In Search.Get()

                        BIOViD = Info("SerialNumber").ToString().Trim()

                        Exit For

                    Next


                Catch ex As Exception
                    BIOViD = String.Empty
                End Try
                cpuInfo = cpuInfo + BIOViD
            End If
            Return CpuIdCheck(cpuInfo)

        Catch ex As Exception
            Dim processorID As String = String.Empty
            Dim motherboardID As String = String.Empty
            Dim bIOViD As String = String.Empty
            Try
                Dim mc As New ManagementClass("win32_processor")
                Dim moc As ManagementObjectCollection = mc.GetInstances()
                For Each mo As ManagementObject In moc
                    ' The loop overwrites on each pass, so only the last processor's ID remains.
                    processorID = mo.Properties("processorID").Value.ToString()
                Next
            Catch exr As Exception
                ' Each source fails on its own and leaves an empty part, so the key can still be
                ' built from the remaining sources.
                processorID = String.Empty
            End Try

            Try
                Dim moboard = GetObject("WinMgmts: ")
                Dim mbs = moboard.InstancesOf("Win32_BaseBoard")
                For Each mbo In mbs
                    motherboardID = motherboardID & mbo.SerialNumber
                Next
            Catch exr As Exception
                motherboardID = String.Empty
            End Try

            Try
                Dim Search = New System.Management.ManagementObjectSearcher("SELECT * FROM Win32_BIOS")
                For Each Info As ManagementObject In Search.Get()
                    bIOViD = Info("SerialNumber").ToString().Trim()
                    Exit For
                Next
            Catch exr As Exception
                bIOViD = String.Empty
            End Try

            ' All three parts are concatenated with no separator; if every source failed the key
            ' is empty.
            _cpuIds = processorID + motherboardID + bIOViD
            Return CpuIdCheck(_cpuIds)
        End Try
    End Function
    ''' <summary>
    ''' When "VOLUME" appears in any letter case, the whole key is uppercased and each occurrence is
    ''' replaced by a MAC address. For example "abcVolume12" becomes "ABC" plus the MAC plus "12".
    ''' Otherwise the key is returned unchanged, including its case.
    ''' </summary>
    Private Function CpuIdCheck(cpuIds As String) As String
        ' InStr is 1-based and returns 0 when the text is absent, so any positive result means it
        ' was found.
        If InStr(cpuIds.ToUpper, "Volume".ToUpper) > 0 Then
            cpuIds = cpuIds.ToUpper.Replace("Volume".ToUpper, GetMacAddress)
        End If
        Return cpuIds
    End Function
    ''' <summary>
    ''' Returns the MAC of the first adapter reporting IPEnabled, in the order WMI lists them, or an
    ''' empty string when none does.
    ''' </summary>
    Private Function GetMacAddress() As String
        Dim mc As ManagementClass = New ManagementClass("Win32_NetworkAdapterConfiguration")
        Dim moc As ManagementObjectCollection = mc.GetInstances()
        For Each mo As ManagementObject In moc
            If Sabitler.CBool_(mo("IPEnabled"), False) Then
                Return mo("MacAddress").ToString()
            End If
        Next
        Return String.Empty
    End Function
End Class
