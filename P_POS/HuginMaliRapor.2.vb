' Prints fiscal reports (X, Z, Z ranges by number or by date, end of day) on a register reached
' through the CompactPrinter library. Hugin is the public entry point: it shows a waiting message,
' calls KasayaBaglan when the shared HuginMain instance holds no printer, signs the cashier in and
' then sends the requested report. KasayaBaglan opens either a COM port or a TCP socket and keeps
' both on HuginMain, so later calls reuse them. Whenever pairing or setup fails, it leaves
' HPrinter as Nothing, which is how Hugin tells that no device is available.
Imports Hugin.Common
Imports Hugin.POS.CompactPrinter.FP300
Imports System.IO.Ports
Imports Extensions

Public Class HuginMaliRapor

    ''' <summary>
    ''' Builds a new connection only while HuginMain.GetInstance.HPrinter is Nothing; an existing
    ''' printer is reused and only its cashier status is checked. Failures reach the caller as a
    ''' message and a cleared HPrinter, never as an exception.
    ''' </summary>
    Private Sub KasayaBaglan()
        Try
            If IsNothing(HuginMain.GetInstance.HPrinter) Then
                Dim JsonHelper1 As New JsonHelper

                ' DeviceInfo describes this program to the register during pairing; Ip is parsed
                ' even on the serial path, so a value IPAddress.Parse rejects ends in the Catch.
                Dim HuginSettings As New DeviceInfo With {.Brand = "HUGIN", .IP = Net.IPAddress.Parse(YazarKasaUtil.Ip.ToString())}
                HuginSettings.IPProtocol = 1
                HuginSettings.Model = YazarKasaUtil.CihazModel
                HuginSettings.Port = YazarKasaUtil.Port
                ' The terminal number is the register serial left-padded with zeros to eight
                ' characters, e.g. 1234 becomes 00001234.
                HuginSettings.TerminalNo = YazarKasaUtil.Serino.ToString().PadLeft(8, "0")
                ' Version is the last write date of the running assembly as a short date string,
                ' not an assembly version number.
                HuginSettings.Version = New IO.FileInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).LastWriteTime.ToShortDateString
                ' SerialNum is the first eight characters of JsonHelper1.CreateMD5 applied to the
                ' value from GetMBId.
                HuginSettings.SerialNum = JsonHelper1.CreateMD5(JsonHelper1.GetMBId()).Substring(0, 8)

                ' HPrinter is set before any transport is opened, so every failure path below must
                ' reset it to Nothing, as the Connect checks and the Catch do.
                HuginMain.GetInstance.HPrinter = New CompactPrinter With {.FiscalRegisterNo = YazarKasaUtil.Serino}

                Dim PortMi As Boolean = False
                ' The configured Port value serves both as a COM number and as a TCP port: if
                ' "COM" plus Port is listed in Sabitler.Portlar the serial path is taken,
                ' otherwise a socket to Ip:Port is opened.
                If Sabitler.Portlar.Contains("COM" & YazarKasaUtil.Port) Then
                    ' The shared port is configured and opened only when it is closed, so a port
                    ' left open by an earlier call is reused with its existing settings.
                    If Not HuginMain.GetInstance.HuginPort.IsOpen Then
                        Dim _portName As String = "COM" & YazarKasaUtil.Port
                        Dim _baudRate As Integer = 115200
                        HuginMain.GetInstance.HuginPort.PortName = _portName
                        HuginMain.GetInstance.HuginPort.BaudRate = _baudRate
                        HuginMain.GetInstance.HuginPort.WriteTimeout = 4600
                        HuginMain.GetInstance.HuginPort.ReadTimeout = 4600
                        HuginMain.GetInstance.HuginPort.ReadBufferSize = 40000

                        HuginMain.GetInstance.HuginPort.Open()
                    End If
                    PortMi = True
                Else
                    Dim IpEndPoint As New Net.IPEndPoint(Net.IPAddress.Parse(YazarKasaUtil.Ip.ToString()), YazarKasaUtil.Port)
                    ' The 4500 receive timeout is set before connecting; Connect blocks until the
                    ' register answers or the attempt fails.
                    HuginMain.GetInstance.ClientHugin = New Net.Sockets.Socket(Net.Sockets.AddressFamily.InterNetwork, Net.Sockets.SocketType.Stream, Net.Sockets.ProtocolType.Tcp) With {.ReceiveTimeout = 4500}
                    HuginMain.GetInstance.ClientHugin.Connect(IpEndPoint)
                End If

                If PortMi Then
                    ' On pairing failure the serial port is closed and HPrinter cleared, so Hugin
                    ' finds no printer and shows its own connection message.
                    If Not HuginMain.GetInstance.HPrinter.Connect(HuginMain.GetInstance.HuginPort, HuginSettings) Then
                        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "Eşleme yapılamadı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                        HuginMain.GetInstance.HuginPort.Close()
                        HuginMain.GetInstance.HPrinter = Nothing
                        Exit Sub
                    End If
                Else
                    If Not HuginMain.GetInstance.HPrinter.Connect(HuginMain.GetInstance.ClientHugin, HuginSettings) Then
                        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "Eşleme yapılamadı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                        HuginMain.GetInstance.ClientHugin.Close()
                        HuginMain.GetInstance.HPrinter = Nothing
                        Exit Sub
                    End If
                End If
            End If

            ' CheckPrinterStatus returns fields separated by "|"; when the second field is 10 the
            ' cashier is signed in again. A status without "|" makes index 1 throw and lands in
            ' the Catch.
            If Split(HuginMain.GetInstance.HPrinter.CheckPrinterStatus, "|")(1).ToString.Trim = "10" Then
                HuginMain.GetInstance.HPrinter.SignInCashier(HuginMain.GetInstance.HuginKasiyer, HuginMain.GetInstance.HuginSifre)
            End If
        Catch ex As Exception

            ' Err.Number is filled from the caught exception; 91 is the Visual Basic number for
            ' using a null object reference, and numbers other than 57 and 91 show no message.
            Select Case Err.Number
                Case 57
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "KASA_BAGLANTINIZI_KOTROL_EDIN", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                Case 91
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "CONFIG_AYARLARI_EKSIK_OLABILIR", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
            End Select

            ' Only the socket is closed here; an open serial port stays open on HuginMain for the
            ' next attempt.
            If HuginMain.GetInstance.ClientHugin IsNot Nothing Then HuginMain.GetInstance.ClientHugin.Close()
            HuginMain.GetInstance.HPrinter = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' Selects the branch in Hugin: Z_NOLU uses the Z number range arguments and Z_TARIHLI the date
    ''' range arguments.
    ''' </summary>
    Public Enum RaporTipi
        X
        Z
        Z_NOLU
        Z_TARIHLI
        GUNSONU
    End Enum


    ''' <summary>
    ''' Returns True whenever the report commands run without an exception, even when the register
    ''' reports an error status, which is only shown through HuginError. False means no printer or
    ''' an exception. The optional dates default to Date.MinValue through Nothing, so Z_TARIHLI
    ''' callers must pass both dates.
    ''' </summary>
    Public Function Hugin(ByVal raporTipi As RaporTipi, Optional ByVal ilkZNo As Integer = 0,
                          Optional ByVal SonZNo As Integer = 0, Optional ByVal ilkTarih As Date = Nothing,
                          Optional ByVal sonTarih As Date = Nothing, Optional detayli As Boolean = False) As Boolean
        Try
            WaitingMessage.BekleyiciMessageOpen()

            If IsNothing(HuginMain.GetInstance.HPrinter) Then
                KasayaBaglan()
            End If


            ' Checked again because KasayaBaglan signals failure only by leaving HPrinter as
            ' Nothing; the Finally still closes the waiting message after this Return.
            If IsNothing(HuginMain.GetInstance.HPrinter) Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "KASA_BAGLANTINIZI_KOTROL_EDIN", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing)
                Return False
            End If


            ' Signs in on every call, unlike KasayaBaglan, which signs in only on status 10.
            HuginMain.GetInstance.HPrinter.SignInCashier(HuginMain.GetInstance.HuginKasiyer, HuginMain.GetInstance.HuginSifre)

            Select Case raporTipi
                Case RaporTipi.X

                    Dim yazdirStatus As String() = Split(HuginMain.GetInstance.HPrinter.PrintXReport(2), "|")

                    ' Both 0 and 42 in the first field are accepted for an X report; any other
                    ' value goes to HuginError.
                    If Not yazdirStatus(0).In({"0", "42"}) Then HuginError.GetInstance.Status(yazdirStatus(0), "", False, True, True)

                Case RaporTipi.Z
                    Dim yazdirStatus As String() = Split(HuginMain.GetInstance.HPrinter.PrintZReport(), "|")

                    ' Only an accepted Z report runs the local POS_Z_RAPORU_AL procedure with PC
                    ' id, location and user name, then calls KasadanZRaporuAlindiPostanRaporAl.
                    ' Single quotes in the name are doubled so it stays one string literal.
                    If yazdirStatus(0).In({"0", "42"}) Then
                        Sabitler.DblLocal.SaveRow("EXEC POS_Z_RAPORU_AL @PC_ID = " & Sabitler.PcId & ",@LOKASYON = " & Sabitler.Lokasyon & ",@KULLANICI ='" & Replace(Sabitler.KullaniciAd, "'", "''") & "'", True)
                        Sabitler.KasadanZRaporuAlindiPostanRaporAl()
                    Else
                        HuginError.GetInstance.Status(yazdirStatus(0), "", False, True, True)
                    End If

                Case RaporTipi.Z_NOLU

                    Dim yazdirStatus As String() = Split(HuginMain.GetInstance.HPrinter.PrintPeriodicZZReport(ilkZNo, SonZNo, 2, detayli), "|")

                    ' The range reports accept only status 0, unlike X and Z, which also accept
                    ' 42.
                    If yazdirStatus(0) <> "0" Then HuginError.GetInstance.Status(yazdirStatus(0), "", False, True, True)

                Case RaporTipi.Z_TARIHLI

                    Dim yazdirStatus As String() = Split(HuginMain.GetInstance.HPrinter.PrintPeriodicDateReport(ilkTarih, sonTarih, 2, detayli), "|")

                    If yazdirStatus(0) <> "0" Then HuginError.GetInstance.Status(yazdirStatus(0), "", False, True, True)


                Case RaporTipi.GUNSONU

                    Dim yazdirStatus As String() = Split(HuginMain.GetInstance.HPrinter.PrintEndDayReport(), "|")
                    If yazdirStatus(0) <> "0" Then HuginError.GetInstance.Status(yazdirStatus(0), "", False, True, True)

            End Select

            ' CloseFM runs after every branch, including after an error status.
            HuginMain.GetInstance.HPrinter.CloseFM()

            Return True
        Catch ex As Exception

            ' The exception is swallowed; the caller only receives False.
            Return False
        Finally
            WaitingMessage.BekleyiciMessageClose()
        End Try
    End Function

End Class
