Imports Extensions

Public Class PcControl
    Implements IDisposable

    Private _disposed As Boolean = False
    ''' <summary>
    ''' Builds a hardware code for the PC and looks it up locally. When sync is on, it lines the
    ''' local ID up with the server's. It then fills the Sabitler PC fields and e-document series.
    ''' Returns False when the PC is unregistered, the IDs cannot be reconciled, or a series prefix
    ''' fails; errormessage is cleared only on success and otherwise left untouched.
    ''' </summary>
    Public Function Check(ByRef errormessage As String) As Boolean

        ' PcKod must be set first because the lookups below and Save both read it.
        Sabitler.PcKod = CpuId()

        Sabitler.PcAd = SystemInformation.ComputerName.Trim

        ' Single quotes are doubled so the code can sit inside the quoted @KOD literal.
        Dim l_PcVal = DataDapper.GetValue(Of GetPosPc)("EXEC GET_POS_PC @KOD='" & Sabitler.PcKod.Replace("'", "''") & "'", False, 120, "LOCAL")

        ' An unknown PC goes to Save, which registers it on the server. Check still returns False
        ' on this run, even when that registration succeeds.
        If IsNothing(l_PcVal) Then
            Call Save()
            Return False
        Else
            ' The server is compared only when sync is enabled and reachable; otherwise the local
            ' record is used as it stands.
            If Sabitler.HasEszamanlama AndAlso Sabitler.DblServer.HasConnectServer() Then
                Dim l_PcValServer = DataDapper.GetValueServer(Of GetPosPc)("EXEC GET_POS_PC @KOD='" & Sabitler.PcKod.Replace("'", "''") & "'", False, 120, "SERVER")

                If IsNothing(l_PcValServer) Then
                    Call Save()
                    Return False
                End If

                ' When the IDs differ, POS_UPDATE_PC_ID remaps the local ID to the server's. This
                ' happens only if a local PC_AD row with the server ID already exists. After
                ' success, l_PcVal is the server record, so every field set below comes from the
                ' server row.
                If l_PcVal.ID <> l_PcValServer.ID Then
                    If Sabitler.DblLocal.HasResult("SELECT ID FROM PC_AD WHERE ID=" & l_PcValServer.ID).Value Then
                        If Sabitler.DblLocal.SaveRow("EXEC POS_UPDATE_PC_ID @LOCAL=" & l_PcVal.ID & ", @SERVER=" & l_PcValServer.ID, True) Then
                            l_PcVal = l_PcValServer
                        Else
                            Return False
                        End If
                    Else
                        Return False
                    End If

                End If
            End If


            Sabitler.PcId = l_PcVal.ID

            Sabitler.PcGrupId = l_PcVal.USTID

            ' The group code is the KOD of the parent PC_AD row named by USTID, falling back to
            ' the PC's own code when that is empty.
            Sabitler.PcKodGrup = Sabitler.DblLocal.GetString("SELECT KOD FROM PC_AD WHERE ID = " & Sabitler.PcGrupId)

            If Sabitler.PcKodGrup.ExEmpty Then Sabitler.PcKodGrup = Sabitler.PcKod

            ' Removes spaces, CR LF pairs and lone CRs.
            Sabitler.PcKodGrup = Sabitler.PcKodGrup.Replace(" ", "").Replace(vbCrLf, "").Replace(vbCr, "")

            Sabitler.ESeriNolar = New EBelgeSeriNolar With {
                    .Efatura = l_PcVal.POS_E_FATURA_SERI,
                    .Earsiv = l_PcVal.POS_E_ARSIV_SERI,
                    .Eirsaliye = l_PcVal.POS_E_IRSALIYE_SERI,
                    .Adisyon = l_PcVal.POS_ADISYON_SERI
                }

            ' A changed machine name is pushed to the server only; the local record is not updated
            ' here.
            If Sabitler.PcAd <> l_PcVal.AD Then
                Call UpdateName()
            End If

            ' Fails if any of the e-fatura, e-arşiv or e-irsaliye prefixes fails, or the adisyon
            ' prefix fails. Series are then added for this PcId and False is returned, although
            ' the Sabitler fields above are already filled.
            If Not (Sabitler.ESeriNolar.VerifyEfaturaPrefix AndAlso Sabitler.ESeriNolar.VerifyEarsivPrefix AndAlso Sabitler.ESeriNolar.VerifyEirsaliyePrefix) OrElse Not Sabitler.ESeriNolar.VerifyAdisyonPrefix Then
                Call New EfisSeri().AddPcAdEbelgeSerino(Sabitler.PcId)
                Return False
            End If
            errormessage = String.Empty
            Return True
        End If

    End Function

    ''' <summary>
    ''' Sends one row (ID, AD, IS, TABLO) to PcKotrolLocalToServer; does nothing if the server
    ''' database cannot be reached.
    ''' </summary>
    Private Sub UpdateName()
        Dim entityrows As ArrayList
        Dim hashtable As Hashtable

        Using ServerData As New ServerDataLayer

            If ServerData.HasConnectDatabase Then

                hashtable = New Hashtable
                hashtable.Add("ID", Sabitler.PcId)
                hashtable.Add("AD", Sabitler.PcAd)
                hashtable.Add("IS", "S")
                hashtable.Add("TABLO", "PC_AD")
                entityrows = New ArrayList
                entityrows.Add(hashtable)
                ServerData.PcKotrolLocalToServer(entityrows)
            End If
        End Using

    End Sub

    ''' <summary>
    ''' Registers the PC on the server with ID 0 and attaches e-document series to the ID in
    ''' KayitDurumu, but only when the save reports no error. Shows an error message when there is
    ''' no connection.
    ''' </summary>
    Private Sub Save()
        Dim entityrows As ArrayList
        Dim hashtable As Hashtable

        Using ServerData As New ServerDataLayer

            If ServerData.HasConnectDatabase Then

                ' The existence check keeps a second PC_AD row with the same KOD from being
                ' inserted.
                If Not ServerData.Has("SELECT ID FROM PC_AD WHERE KOD='" & Sabitler.PcKod.Replace("'", "''") & "'").Value Then

                    hashtable = New Hashtable
                    hashtable.Add("ID", 0)
                    hashtable.Add("KOD", Sabitler.PcKod)
                    hashtable.Add("AD", Sabitler.PcAd)
                    hashtable.Add("IS", "S")
                    hashtable.Add("TABLO", "PC_AD")
                    entityrows = New ArrayList
                    entityrows.Add(hashtable)
                    ServerData.PcKotrolLocalToServer(entityrows)
                    If Not ServerData.KayitDurumu.Hatavarmi Then
                        Call New EfisSeri().AddPcAdEbelgeSerino(ServerData.KayitDurumu.Id)

                    End If

                End If
            Else
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "connectionyok", "SERVER", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            End If

        End Using

    End Sub

    ''' <summary>
    ''' Main path: comma-joined ProcessorIds of all processors, then the PHYSICALDRIVE0 serial, or
    ''' the BIOS serial when that is empty. For example, CPUs "A" and "B" with disk "S" give "A,
    ''' BS". Any exception here switches to the fallback below. Both paths end in CpuIdCheck.
    ''' </summary>
    Private Function CpuId() As String
        Dim strCpu As String

        Try

            Dim strCpuId As String
            Dim sPath As String = "."
            Dim objWMIService As Object = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & sPath & "\root\cimv2")
            Dim objItems As Object = objWMIService.ExecQuery("SELECT * from Win32_Processor")

            strCpuId = String.Empty
            For Each objItem In objItems
                strCpuId &= ", " & objItem.ProcessorId
            Next
            ' Drops the leading ", " left by the first append.
            If strCpuId.Length > 0 Then strCpuId = strCpuId.Substring(2)

            'Disk Seri Okuma
            Dim query As New System.Management.ManagementObjectSearcher("SELECT * FROM Win32_DiskDrive  WHERE DeviceID= '\\\\.\\PHYSICALDRIVE0'")
            Dim hddSerialNumber = String.Empty

            For Each wmi_HD As Management.ManagementObject In query.Get
                hddSerialNumber = wmi_HD("SerialNumber").ToString().Trim()
                Exit For
            Next

            strCpuId += hddSerialNumber

            ' BIOS is read only when the disk gave no serial. A failing BIOS query just leaves it
            ' empty and keeps the main path.
            If hddSerialNumber.ExEmpty Then

                Dim bios As String = String.Empty
                Try
                    Dim query2 As New System.Management.ManagementObjectSearcher("SELECT * FROM Win32_BIOS")
                    For Each wmi_HD As Management.ManagementObject In query2.Get
                        bios = wmi_HD("SerialNumber").ToString().Trim()
                        Exit For
                    Next
                Catch ex As Exception
                    bios = String.Empty
                End Try

                strCpuId += bios

            End If

            strCpu = CpuIdCheck(strCpuId)

        Catch ex As Exception

            'DİSK BİLGİSİNİ ALAMADIĞI İÇİN CPU ID VE SATIŞ NOKTASI İSMİNİ ALIYOR.


            Dim cpu As String = String.Empty

            Try
                Dim wmi As New Management.ManagementClass("win32_processor")
                Dim instances As Management.ManagementObjectCollection = wmi.GetInstances()

                ' Each pass overwrites cpu, so only the last processor's ID is kept, unlike the
                ' main path.
                For Each info As Management.ManagementObject In instances
                    cpu = info.Properties("processorID").Value.ToString()
                Next
            Catch ex2 As Exception
                cpu = String.Empty
            End Try

            Dim baseBoard As String = String.Empty

            Try
                ' WMI sınıfına erişim elde edilir ve işlem yapmak istediğimiz sınıf seçilir.
                Dim objWMIService = GetObject("WinMgmts: ")
                ' sınıfa ait örneklerin toplandığı nesne elde edilir.
                Dim instances = objWMIService.InstancesOf("Win32_BaseBoard")
                Dim info
                ' Late-bound COM access; every board's SerialNumber is appended.
                For Each info In instances
                    ' seçilen sınıfa ait tüm örneklerin bilgileri elde edilir.
                    baseBoard &= info.SerialNumber
                Next
            Catch ex3 As Exception
                baseBoard = String.Empty
            End Try

            Dim bios As String = String.Empty
            Try
                Dim query As New System.Management.ManagementObjectSearcher("SELECT * FROM Win32_BIOS")
                For Each wmi_HD As Management.ManagementObject In query.Get
                    bios = wmi_HD("SerialNumber").ToString().Trim()
                    Exit For
                Next
            Catch ex3 As Exception
                bios = String.Empty
            End Try

            Dim strCpuId As String = cpu & baseBoard & bios
            strCpu = CpuIdCheck(strCpuId)
        End Try

        Return strCpu
    End Function

    ''' <summary>
    ''' Appends the computer name when the string contains any SeriNo.Series.List entry or a comma,
    ''' as with multiple processors. Then, if "VOLUME" appears in any case, the whole string is
    ''' uppercased and that word is replaced by the MAC address. For example, "A, BS" becomes "A,
    ''' BS" plus the computer name.
    ''' </summary>
    Private Function CpuIdCheck(cpuIds As String) As String
        Dim sonuc As Boolean = SeriNo.Series.List.Any(Function(name) cpuIds.Contains(name))

        If sonuc Then
            cpuIds = cpuIds & SystemInformation.ComputerName
        ElseIf cpuIds.ToLower.Contains(",") Then
            cpuIds = cpuIds & SystemInformation.ComputerName
        End If

        If InStr(cpuIds.ToUpper, "Volume".ToUpper) > 0 Then
            cpuIds = cpuIds.ToUpper.Replace("Volume".ToUpper, MacVer())
        End If

        Return cpuIds
    End Function

    ''' <summary>
    ''' Returns the MacAddress of the first adapter whose IPEnabled converts to True (False by
    ''' default), or an empty string if none does.
    ''' </summary>
    Private Function MacVer() As String
        Dim query As New Management.ManagementClass("Win32_NetworkAdapterConfiguration")
        For Each mo As Management.ManagementObject In query.GetInstances()
            If Sabitler.Conv.CBool_(mo("IPEnabled"), False) Then
                Return mo("MacAddress").ToString()
            End If
        Next

        Return String.Empty
    End Function


    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)

        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Only sets the flag; later calls return at once.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)

        If _disposed Then Return

        If disposing Then

            ' Dispose Managed Resource
        End If

        ' Free Unmanaged Resource


        _disposed = True
    End Sub

End Class
