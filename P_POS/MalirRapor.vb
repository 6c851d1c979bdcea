''' <summary>
''' Prints fiscal reports on a Hugin register. HUGIN is the entry point and takes a report type, an
''' optional Z-number range, an optional date range and a detail flag. It calls HUGIN_KASAYA_BAGLAN
''' only while the shared HPrinter is Nothing. The connection uses a serial port when "COM" plus
''' YazarkasaPort is listed in Portlar, and otherwise uses TCP to YazarkasaIp if it answers a ping.
''' Both methods share HPrinter, HuginPort and Client, and any failure resets HPrinter to Nothing so
''' the next call reconnects. After connecting, both methods check printer status and sign in a
''' cashier when needed.
''' </summary>
Public Class MalirRapor
    Public Enum RaporTipi
        X
        Z
        Z_NOLU
        Z_TARIHLI
    End Enum

    ''' <summary>
    ''' Builds the device description and connects. It signals failure only by leaving HPrinter
    ''' Nothing, which HUGIN checks right after the call.
    ''' </summary>
    Private Sub HUGIN_KASAYA_BAGLAN()
        Try

            If IsNothing(HPrinter) Then
                Dim JH As New JsonHelper

                'HUGIN BU BİLGİLERİ İSTİYOR EN AZINDAN
                Dim DeviceConfig As New Hugin.Common.DeviceInfo With {.Brand = "HUGIN", .IP = System.Net.IPAddress.Parse(YazarkasaIp.ToString)}
                DeviceConfig.IPProtocol = CType(1, Hugin.Common.IPProtocol)
                DeviceConfig.Model = CihazModel
                DeviceConfig.Port = YazarkasaPort
                ' The serial number is left-padded with zeros to eight characters, so 1234 becomes
                ' 00001234.
                DeviceConfig.TerminalNo = YazarkasaSerino.ToString.PadLeft(8, "0"c)
                ' Version is the last write date of the running assembly file, in short date
                ' format.
                DeviceConfig.Version = New System.IO.FileInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).LastWriteTime.ToShortDateString
                ' SerialNum is the first eight characters of the MD5 hash of the value returned by
                ' GetMBId.
                DeviceConfig.SerialNum = JH.CreateMD5(JH.GetMBId()).Substring(0, 8)


                HPrinter = New Hugin.POS.CompactPrinter.FP300.CompactPrinter With {.FiscalRegisterNo = YazarkasaSerino}

                Dim IsCom As Boolean = False
                ' Serial is preferred, so TCP is tried only when the COM name is not in Portlar.
                If Portlar.Contains("COM" & YazarkasaPort) Then
                    ' An already open port is reused as is, and its settings are left untouched.
                    If Not HuginPort.IsOpen Then
                        HuginPort.PortName = "COM" & YazarkasaPort
                        HuginPort.BaudRate = 115200
                        HuginPort.WriteTimeout = 4600
                        HuginPort.ReadTimeout = 4600
                        HuginPort.ReadBufferSize = 40000
                        HuginPort.Open()
                    End If
                    IsCom = True

                ElseIf _ping(YazarkasaIp) Then
                    Dim RemoteEP As New System.Net.IPEndPoint(System.Net.IPAddress.Parse(YazarkasaIp.ToString), YazarkasaPort)
                    Client = New System.Net.Sockets.Socket(Net.Sockets.AddressFamily.InterNetwork, Net.Sockets.SocketType.Stream, Net.Sockets.ProtocolType.Tcp)
                    ' The receive timeout is 4500 ms, slightly under the 4600 ms serial timeouts.
                    Client.ReceiveTimeout = 4500
                    Client.Connect(RemoteEP)
                Else
                    Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Hata, "KASA_BAGLANTINIZI_KOTROL_EDIN", "Ip: " & YazarkasaIp & "  Port: " & YazarkasaPort.ToString, False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                    Client.Close()
                    HPrinter = Nothing
                    Exit Sub

                End If

                If IsCom Then
                    If Not HPrinter.Connect(HuginPort, DeviceConfig) Then
                        Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Hata, "Eşleme yapılamadı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                        HuginPort.Close()
                        HPrinter = Nothing
                        Exit Sub
                    End If
                Else
                    If Not HPrinter.Connect(Client, DeviceConfig) Then
                        Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Hata, "Eşleme yapılamadı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                        Client.Close()
                        HPrinter = Nothing
                        Exit Sub
                    End If
                End If

            End If

            ' Status is a pipe-separated string, and its second field is compared with "10" to
            ' decide on cashier sign-in. If there are fewer than two fields, an exception is
            ' thrown and handled by the Catch.
            Dim CashierInf = Split(HPrinter.CheckPrinterStatus, "|")(1).ToString.Trim

            If CashierInf = "10" Then
                HPrinter.SignInCashier(9, "14710")
            End If

        Catch ex As Exception
            ' Err.Number maps the caught exception to a classic VB error code. Only 57 and 91 show
            ' a message, but every failure still drops HPrinter.
            Select Case Err.Number
                Case 57 'DEVICE I/O ERROR

                    Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Hata, "KASA_BAGLANTINIZI_KOTROL_EDIN", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                Case 91 ' PRİNTER NOTHING
                    Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Hata, "CONFIG_AYARLARI_EKSIK_OLABILIR", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
            End Select
            If Client IsNot Nothing Then Client.Close()
            HPrinter = Nothing
        End Try

    End Sub
    ''' <summary>
    ''' Returns True only when the report runs without an exception and, for a Z report, the
    ''' printer's code is "0". The splash screen closes in Finally on every path.
    ''' </summary>
    Public Function HUGIN(RT As RaporTipi, Optional Z1 As Integer = 0, Optional Z2 As Integer = 0, Optional T1 As Date = Nothing, Optional T2 As Date = Nothing, Optional DETAYLI As Boolean = False) As Boolean
        Try

            SplashScreenManagerr.OpenSplashScreen()

            ' Reachability is checked before every report, even when HPrinter already exists.
            If Not Portlar.Contains("COM" & YazarkasaPort) AndAlso Not _ping(YazarkasaIp) Then
                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Hata, "KASA_BAGLANTINIZI_KOTROL_EDIN", "Ip: " & YazarkasaIp & "  Port: " & YazarkasaPort.ToString, False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                Client.Close()
                HPrinter = Nothing
                Return False
            End If

            If IsNothing(HPrinter) Then
                HUGIN_KASAYA_BAGLAN()
            End If

            ' This check catches a failed connect, since HUGIN_KASAYA_BAGLAN reports failure only
            ' by leaving HPrinter Nothing.
            If IsNothing(HPrinter) Then
                Sabitler.Msg.Mesajiver(Mesajci.MesajTuru.Hata, "KASA_BAGLANTINIZI_KOTROL_EDIN", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                Return False
            End If

            Dim JH As New JsonHelper

            Dim CashierInf = Split(HPrinter.CheckPrinterStatus, "|")(1).ToString.Trim

            If CashierInf = "10" Then
                HPrinter.SignInCashier(9, "14710")
            End If

            Select Case RT
                Case RaporTipi.X
                    HPrinter.PrintXReport(2)
                Case RaporTipi.Z
                    ' The result is pipe-separated with the error code first. Only "0" records the
                    ' Z report through POS_Z_RAPORU_AL, with single quotes in the user name
                    ' doubled.
                    Dim s() As String = Split(HPrinter.PrintZReport, "|")
                    If s(0) = "0" Then 'ERR_CODE
                        DblLocal.SaveRow("EXEC POS_Z_RAPORU_AL @PC_ID = " & PcId & ",@LOKASYON = " & Lokasyon & ",@KULLANICI ='" & Replace(KullaniciAd, "'", "''") & "'", True)

                    Else
                        ' On a nonzero code, CloseFM still runs before the function returns False.
                        HPrinter.CloseFM()
                        Return False
                    End If

                ' Z_NOLU uses Z1 to Z2 and Z_TARIHLI uses T1 to T2. Omitted arguments stay at
                ' their defaults of 0 and Nothing.
                Case RaporTipi.Z_NOLU
                    HPrinter.PrintPeriodicZZReport(Z1, Z2, 2, DETAYLI)
                Case RaporTipi.Z_TARIHLI
                    HPrinter.PrintPeriodicDateReport(T1, T2, 2, DETAYLI)
            End Select

            HPrinter.CloseFM()
            Return True
        Catch ex As Exception
            ' Any exception, including one from a malformed status string, returns False without a
            ' message.
            Return False
        Finally
            SplashScreenManagerr.CloseSplashScreen()
        End Try
    End Function
End Class
