Imports Hugin.POS.CompactPrinter.FP300
Imports Extensions

''' <summary>
''' Prints fiscal reports on the Hugin register through the printer, port and socket held by
''' HuginMain.GetInstance. The connection is made on first use and reused while HPrinter is set.
''' </summary>
Public Class HuginMaliRapor

    ''' <summary>
    ''' X is the daily report and Z the closing report. Z_NOLU and Z_TARIHLI print Z ranges by
    ''' number or by date, and GUNSONU prints the end-of-day report.
    ''' </summary>
    Public Enum RaporTipi
        X
        Z
        Z_NOLU
        Z_TARIHLI
        GUNSONU
    End Enum
    ''' <summary>
    ''' Builds the printer connection only when HPrinter is Nothing. It then checks status and signs
    ''' in the cashier on every call. Every failure leaves HPrinter as Nothing, which is how Hugin
    ''' detects that the connection failed.
    ''' </summary>
    Private Sub KasayaBaglan()
        Try
            If IsNothing(HuginMain.GetInstance.HPrinter) Then
                Dim jsonHelper1 As New JsonHelper
                Dim DeviceInfo1 As New Global.Hugin.Common.DeviceInfo With {.Brand = "HUGIN",
                           .IP = System.Net.IPAddress.Parse(YazarKasaUtil.Ip.ToString)}
                DeviceInfo1.IPProtocol = Global.Hugin.Common.IPProtocol.TCP
                DeviceInfo1.Model = YazarKasaUtil.CihazModel
                DeviceInfo1.Port = YazarKasaUtil.Port
                DeviceInfo1.TerminalNo = YazarKasaUtil.Serino.ToString.PadLeft(8, "0"c)

                ' The version sent to the register is the last-write date of the running assembly,
                ' in short date form.
                DeviceInfo1.Version = New IO.FileInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).LastWriteTime.ToShortDateString
                ' SerialNum is the first 8 characters of JsonHelper.CreateMD5 applied to GetMBId's
                ' result.
                DeviceInfo1.SerialNum = jsonHelper1.CreateMD5(jsonHelper1.GetMBId()).Substring(0, 8)

                HuginMain.GetInstance.HPrinter = New CompactPrinter With {.FiscalRegisterNo = YazarKasaUtil.Serino}

                Dim isCom As Boolean = False
                ' The configured port number is also read as a COM number. E.g. Port 3 uses serial
                ' "COM3" when Sabitler.Portlar lists it; otherwise a TCP connection to Ip:Port is
                ' made.
                If Sabitler.Portlar.Contains("COM" & YazarKasaUtil.Port) Then

                    ' A port that is already open is reused as is; only a closed port gets 115200
                    ' baud, 4.6-second timeouts and a 40000-byte read buffer.
                    If Not HuginMain.GetInstance.HuginPort.IsOpen Then
                        HuginMain.GetInstance.HuginPort.PortName = "COM" & YazarKasaUtil.Port
                        HuginMain.GetInstance.HuginPort.BaudRate = 115200
                        HuginMain.GetInstance.HuginPort.WriteTimeout = 4600
                        HuginMain.GetInstance.HuginPort.ReadTimeout = 4600
                        HuginMain.GetInstance.HuginPort.ReadBufferSize = 40000
                        HuginMain.GetInstance.HuginPort.Open()
                    End If

                    isCom = True
                Else
                    ' The socket gets a 4.5-second receive timeout, and Connect throws if the
                    ' register is unreachable; the Catch below handles that.
                    Dim ekr As New System.Net.IPEndPoint(System.Net.IPAddress.Parse(YazarKasaUtil.Ip.ToString), YazarKasaUtil.Port)

                    HuginMain.GetInstance.ClientHugin = New System.Net.Sockets.Socket(System.Net.Sockets.AddressFamily.InterNetwork,
                                                                    System.Net.Sockets.SocketType.Stream,
                                                                    System.Net.Sockets.ProtocolType.Tcp) With {.ReceiveTimeout = 4500}

                    HuginMain.GetInstance.ClientHugin.Connect(ekr)

                End If
                '' Bağlan;
                If Not isCom Then
                    ' A failed pairing closes the socket and clears HPrinter so the next call
                    ' starts over.
                    If HuginMain.GetInstance.HPrinter.Connect(HuginMain.GetInstance.ClientHugin, DeviceInfo1) = False Then
                        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "Eşleme yapılamadı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                        HuginMain.GetInstance.ClientHugin.Close()
                        HuginMain.GetInstance.HPrinter = Nothing

                        Exit Sub
                    End If
                Else
                    If HuginMain.GetInstance.HPrinter.Connect(HuginMain.GetInstance.HuginPort, DeviceInfo1) = False Then
                        Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "Eşleme yapılamadı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                        HuginMain.GetInstance.HuginPort.Close()
                        HuginMain.GetInstance.HPrinter = Nothing

                        Exit Sub
                    End If
                End If

            End If
            ' The status reply is split on "|". The cashier is signed in when its second field is
            ' "10". A reply with fewer than two fields throws into the Catch, which clears
            ' HPrinter.
            Dim hugstat() As String = Split(HuginMain.GetInstance.HPrinter.CheckPrinterStatus, "|")
            If hugstat(1).ToString.Trim = "10" Then
                HuginMain.GetInstance.HPrinter.SignInCashier(HuginMain.GetInstance.HuginKasiyer, HuginMain.GetInstance.HuginSifre)
            End If

        Catch ex As Exception

            ' Err.Number is taken from the caught exception: 57 and 91 each show their own
            ' message, and any other number shows nothing.
            Select Case Err.Number
                Case 57
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "KASA_BAGLANTINIZI_KOTROL_EDIN", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                Case 91
                    Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "CONFIG_AYARLARI_EKSIK_OLABILIR", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
            End Select
            If Not IsNothing(HuginMain.GetInstance.ClientHugin) Then
                HuginMain.GetInstance.ClientHugin.Close()
            End If
            HuginMain.GetInstance.HPrinter = Nothing
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Returns True whenever no exception occurred, even if the register reported an error status,
    ''' which HuginError shows instead. The ZNo and date arguments are read only by Z_NOLU and
    ''' Z_TARIHLI, and detayli is passed to those two calls.
    ''' </summary>
    Public Function Hugin(raporTipi As RaporTipi, Optional ilkZNo As Integer = 0, Optional SonZNo As Integer = 0, Optional ilkTarih As Date = Nothing, Optional sonTarih As Date = Nothing, Optional detayli As Boolean = False) As Boolean
        Try
            WaitingMessage.BekleyiciMessageOpen()
            If IsNothing(HuginMain.GetInstance.HPrinter) Then
                KasayaBaglan()
            End If
            If IsNothing(HuginMain.GetInstance.HPrinter) Then
                Sabitler.Msg.ShowMessage(Mesajci.MesajTuru.HATA, "KASA_BAGLANTINIZI_KOTROL_EDIN", "", False, 2000, "", "", "", Mesajci.MesajKonumu.USTTE, "", Nothing, Nothing, Nothing)
                Return False
            End If
            ' The cashier is signed in before every report, even when KasayaBaglan already did so.
            HuginMain.GetInstance.HPrinter.SignInCashier(HuginMain.GetInstance.HuginKasiyer, HuginMain.GetInstance.HuginSifre)


            Dim res As String
            Select Case raporTipi
                Case HuginMaliRapor.RaporTipi.X
                    res = HuginMain.GetInstance.HPrinter.PrintXReport(2)
                    Dim results() As String = Split(res, "|")
                    ' The first "|" field is the result code. X and Z treat both "0" and "42" as
                    ' success; the range and end-of-day reports accept only "0".
                    If Not results(0).In({"0", "42"}) Then
                        HuginError.GetInstance.Status(results(0), "", False, True, True)
                    End If
                Case HuginMaliRapor.RaporTipi.Z
                    res = HuginMain.GetInstance.HPrinter.PrintZReport
                    Dim results() As String = Split(res, "|")



                    If results(0).In({"0", "42"}) Then
                        ' After a successful Z, the user is asked to confirm that the register
                        ' produced it, and Sabitler.KasadanZRaporuAlindiPostanRaporAl runs only on
                        ' Yes.
                        If Sabitler.SorSoru("YAZARKASA_Z_RAPORUNU_CIKARDIMI", "DIKKAT", "", False, False, True, "EVET", "HAYIR", 0, False) Then
                            Sabitler.KasadanZRaporuAlindiPostanRaporAl()

                        End If

                    Else
                        HuginError.GetInstance.Status(results(0), "", False, True, True)

                    End If

                Case HuginMaliRapor.RaporTipi.Z_NOLU
                    res = HuginMain.GetInstance.HPrinter.PrintPeriodicZZReport(ilkZNo, SonZNo, 2, detayli)
                    Dim results() As String = Split(res, "|")
                    If results(0) <> "0" Then HuginError.GetInstance.Status(results(0), "", False, True, True)


                Case HuginMaliRapor.RaporTipi.Z_TARIHLI

                    res = HuginMain.GetInstance.HPrinter.PrintPeriodicDateReport(ilkTarih, sonTarih, 2, detayli)
                    Dim results() As String = Split(res, "|")
                    If results(0) <> "0" Then HuginError.GetInstance.Status(results(0), "", False, True, True)
                Case HuginMaliRapor.RaporTipi.GUNSONU
                    res = HuginMain.GetInstance.HPrinter.PrintEndDayReport
                    Dim results() As String = Split(res, "|")
                    If results(0) <> "0" Then HuginError.GetInstance.Status(results(0), "", False, True, True)

            End Select

            ' Runs after every report type, even when a status error was shown, but is skipped
            ' when a print call throws.
            HuginMain.GetInstance.HPrinter.CloseFM()
            Return True
        Catch ex As Exception
            Return False
        Finally
            ' The waiting message opened at the start is closed on every path, including the early
            ' Return False.
            WaitingMessage.BekleyiciMessageClose()
        End Try
    End Function


End Class
