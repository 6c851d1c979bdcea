' Sends a sale to a Hugin fiscal cash register. Fis checks that the register can be reached,
' connects through KasayaBaglan when HPrinter is Nothing, and clears any pending receipt. It then
' prints a header chosen by document type and sends the items, discounts and payments from the POS
' screen as one JSONDocument. KasayaBaglan pairs a CompactPrinter over either a serial port or a
' TCP socket, then signs in a cashier. HPrinter set to Nothing means there is no usable
' connection, so failure paths close the shared Client and clear HPrinter, and the next Fis call
' reconnects.
Imports P_POS
Imports System.Net
Imports System.Net.Sockets
Imports DevExpress.XtraEditors
Imports Hugin.Common
Imports Hugin.POS.CompactPrinter.FP300
Imports Newtonsoft.Json

Namespace Global.QUALALIA
Public Class HuginMain
    ''' <summary>
    ''' Returns True when the sale was printed and finished on the POS screen, or when a
    ''' GiderPusulasi needs no register. Returns False on connection, status or print errors. When
    ''' belgeBilgi.Iptal is True, the items are printed and the receipt is then voided.
    ''' </summary>
    Public Function Fis(ByVal belgeBilgi As BelgeTipi) As Boolean
        Dim huginErrorCode As HuginHataKodlari
        If belgeBilgi.Tipi = BelgeTipi.Tip.GiderPusulasi Then
            Pos_ekrani.YazarKasaBelgesiniBitir(belgeBilgi, False)
            Return True
        End If
        ' The outer Finally re-enables the screen, and it also runs for each early Return below.
        Pos_ekrani.Enabled = False
        Try
            Try
                ' The register counts as reachable when its COM name is in Portlar or its IP
                ' answers a ping; KasayaBaglan tries the same two routes in the same order.
                If (Not Portlar.Contains("COM" & YazarkasaPort)) And (Not _ping(YazarkasaIp)) Then
                    If Not IsNothing(Client) Then Client.Close()
                    If Not IsNothing(HPrinter) Then HPrinter = Nothing
                    huginErrorCode = New HuginHataKodlari("1000|0", "Ip: " & YazarkasaIp & ControlChars.NewLine & "Port: " & YazarkasaPort.ToString, False)
                    Return False
                End If
                Dim c_JsonHelper As New JsonHelper
                Dim mJSONDOCUMENT As New JSONDocument
                Dim A As Decimal
                ' KasayaBaglan leaves HPrinter Nothing when it fails, and the check two lines down
                ' turns that into a False result.
                If IsNothing(HPrinter) Then KasayaBaglan()
                SplashScreenManagerr.OpenSplashScreen()
                If IsNothing(HPrinter) Then Return False
                Dim mSaleJson As String = ""
                ' Status 5 closes the open receipt and gives up on this sale. Status 2 voids the
                ' open receipt and carries on.
                huginErrorCode = New HuginHataKodlari(HPrinter.CheckPrinterStatus(), "", False)
                If huginErrorCode.Status = 5 Then
                    huginErrorCode = New HuginHataKodlari(HPrinter.CloseReceipt(False), "", False)
                    Return False
                End If
                If huginErrorCode.Status = 2 Then
                    huginErrorCode = New HuginHataKodlari(HPrinter.VoidReceipt(), "", False)
                End If
                ' Invoice types pass the tax number, the remaining amount read from KalanLbl and a
                ' type code of 1, 2 or 3. A plain receipt gets a header without arguments. Any
                ' header error stops the sale before items are sent.
                Select Case belgeBilgi.Tipi
                    Case BelgeTipi.Tip.Fatura
                        huginErrorCode = New HuginHataKodlari(HPrinter.PrintDocumentHeader(belgeBilgi.VergiNumarasi, CDec_(Pos_ekrani.KalanLbl.Text, 0D), 1), "", True)
                        belgeBilgi.FaturaYazilacakMi = True
                        If huginErrorCode.Errorr > 0 Then Return False
                    Case BelgeTipi.Tip.EFatura
                        huginErrorCode = New HuginHataKodlari(HPrinter.PrintDocumentHeader(belgeBilgi.VergiNumarasi, CDec_(Pos_ekrani.KalanLbl.Text, 0D), 2), "", True)
                        If huginErrorCode.Errorr > 0 Then Return False
                    Case BelgeTipi.Tip.EArsiv
                        huginErrorCode = New HuginHataKodlari(HPrinter.PrintDocumentHeader(belgeBilgi.VergiNumarasi, CDec_(Pos_ekrani.KalanLbl.Text, 0D), 3), "", True)
                        If huginErrorCode.Errorr > 0 Then Return False
                    Case BelgeTipi.Tip.Fis
                        huginErrorCode = New HuginHataKodlari(HPrinter.PrintDocumentHeader(), "", True)
                        If huginErrorCode.Errorr > 0 Then Return False
                End Select
                Try
                    Dim mIadeToplam As Decimal = 0
                    ' A row with Tutar zero or above becomes a fiscal item. A negative row is a
                    ' return: its absolute value is added to mIadeToplam and sent as part of the
                    ' document discount.
                    For Each O As Satir In Pos_ekrani.urunlerPanel.Controls
                        If O.Tutar >= 0 Then

                            Dim mJSONItem As New JSONItem With {
                                .Id = O.Sira,
                                .Name = Turkcelestir(Mid(Temizle(O.Ad, False), 1, 20).PadRight(20, " "c))
                            }
                            Dim mFiyatToplama As Decimal
                            ' A complimentary row (Fiyat 0 but a positive IkramOncesiFiyat) is
                            ' printed at its former price with an adjustment equal to the full
                            ' line. For example, former price 10 and quantity 2 give Price 10 and
                            ' an adjustment of 20, which nets to zero.
                            If O.Fiyat = 0 And O.IkramOncesiFiyat > 0 Then
                                A = YuvarlaSatir(O.IkramOncesiFiyat)
                                mFiyatToplama = YuvarlaSatir(A * O.Miktar)
                            Else
                                ' The price multiplier and the row's extras, spread over the
                                ' quantity, go into one unit price. For example, Fiyat 10,
                                ' FiyatCarpani 1, extras 4 and Miktar 2 give 10 + 4 / 2 = 12. The
                                ' row's discount plus promotion becomes its adjustment.
                                A = YuvarlaSatir(O.Fiyat * O.FiyatCarpani + (O.EkfiyatToplami + O.EkfiyatToplamiBirlikteSatilanlar) / O.Miktar)
                                mFiyatToplama = O.IskontoTutar + O.Promasyon
                            End If

                            mJSONItem.Price = A
                            mJSONItem.Quantity = O.Miktar
                            ' Status 0 marks a whole quantity and 1 a fractional one: 3 Mod 1 is
                            ' 0, while 1.5 Mod 1 is 0.5.
                            If mJSONItem.Quantity Mod 1 = 0 Then
                                mJSONItem.Status = 0
                            Else
                                mJSONItem.Status = 1
                            End If

                            mJSONItem.DeptId = CInt_(O.Departman, 0)
                            ' An adjustment is added only for a positive amount, and it keeps
                            ' Adjustment's default Type, Discount.
                            If mFiyatToplama > 0 Then
                                Dim mJSONAdj As New Adjustment
                                mJSONAdj.Amount = mFiyatToplama
                                mJSONItem.Adj = mJSONAdj
                            End If

                            mJSONDOCUMENT.FiscalItems.Add(mJSONItem)
                        Else
                            mIadeToplam += Math.Abs(O.Tutar)
                        End If
                    Next
                    If belgeBilgi.Iptal = False Then

                        ' The customer discount, the collection discount and the returned rows go
                        ' out as one document-level discount, e.g. 5 + 2 + 3 = 10.
                        Dim mToplamIndirimTutar As Decimal = Pos_ekrani.CariIndirimTutari + Pos_ekrani.Toplamlar.GetTahsilatIndirimiTotal + mIadeToplam
                        If mToplamIndirimTutar > 0 Then
                            Dim mJSONAdj As New Adjustment
                            mJSONAdj.Type = Adjustment.AdjustmentType.Discount
                            mJSONAdj.Amount = YuvarlaSatir(mToplamIndirimTutar)
                            mJSONDOCUMENT.Adjustments.Add(mJSONAdj)
                        End If

                        Dim mNakit As Decimal = 0
                        Dim mKrediTutar As Decimal = 0
                        For i1 As Integer = 0 To Pos_ekrani.Toplamlar.Tahsilatlar.Count - 1
                            Dim mTahsilat = Pos_ekrani.Toplamlar.Tahsilatlar(i1)
                            ' Collections on the user's cash box or with KartId -1 count as cash;
                            ' any other card id counts as credit card.
                            If mTahsilat.KartId = KullaniciKasasi Or mTahsilat.KartId = -1 Then '-1 nakit 
                                mNakit += mTahsilat.Alacak
                            Else
                                mKrediTutar += mTahsilat.Alacak
                            End If
                        Next
                        ' When the cash handed over is larger than the summed cash, it replaces
                        ' it, so 100 handed over against 80 collected is printed as 100 cash.
                        If belgeBilgi.Para > mNakit Then mNakit = belgeBilgi.Para
                        If mNakit > 0 Then
                            Dim mJSONPayment As New PaymentInfo
                            ' At most two payments are sent: cash at index 0 and card at index 1.
                            mJSONPayment.Index = 0
                            mJSONPayment.PaidTotal = mNakit
                            mJSONPayment.Type = PaymentInfo.PayType.Cash
                            mJSONDOCUMENT.Payments.Add(mJSONPayment)
                        End If
                        If mKrediTutar > 0 Then
                            Dim mJSONPayment As New PaymentInfo
                            mJSONPayment.Index = 1
                            mJSONPayment.PaidTotal = mKrediTutar
                            mJSONPayment.Type = PaymentInfo.PayType.CreditCard

                            'Bu seri ile başlayanlar kart okutsada komut gönderilmiyor kasaya manuel girilecek.
                            If Mid(YazarkasaSerino, 1, 2) = "FO" Then

                                mJSONPayment.viaByEFT = True

                            End If
                            mJSONDOCUMENT.Payments.Add(mJSONPayment)
                        End If
                        mJSONDOCUMENT.FooterNotes.Add(belgeBilgi.Rpi)
                        mSaleJson = c_JsonHelper.JsonSerializer(mJSONDOCUMENT)
                        huginErrorCode = New HuginHataKodlari(HPrinter.PrintJSONDocumentDeptOnly(mSaleJson), "", False)

                        ' Success needs no error and a status other than 2, the status the earlier
                        ' check answers with VoidReceipt. Otherwise the receipt is voided so the
                        ' register is not left in the middle of a sale.
                        If huginErrorCode.Errorr = 0 AndAlso huginErrorCode.Status <> 2 Then
                            Pos_ekrani.YazarKasaBelgesiniBitir(belgeBilgi, False)
                            Return True
                        Else
                            huginErrorCode = New HuginHataKodlari(HPrinter.VoidReceipt(), "", False)
                            Return False
                        End If
                    End If
                    ' Cancelled documents reach this point: items and footer are printed without
                    ' discounts or payments, then voided. The return value comes from
                    ' huginErrorCode as last set, not from these two calls.
                    mJSONDOCUMENT.FooterNotes.Add(belgeBilgi.Rpi)
                    mSaleJson = c_JsonHelper.JsonSerializer(mJSONDOCUMENT)
                    HPrinter.PrintJSONDocumentDeptOnly(mSaleJson)
                    HPrinter.VoidReceipt()
                    If huginErrorCode.Errorr = 0 Then Return True
                    Return False
                Catch ex As Exception
                    ' Any exception while building or sending the document drops the connection,
                    ' so the next call reconnects.
                    If Not IsNothing(Client) Then Client.Close()
                    If Not IsNothing(HPrinter) Then HPrinter = Nothing
                    Return False
                End Try
            Catch ex As Exception
                If Not IsNothing(Client) Then Client.Close()
                If Not IsNothing(HPrinter) Then HPrinter = Nothing
                ' Err.Number 5, 57 and 91 map to code 1000, the same code used for an unreachable
                ' register, with the exception message. Any other error maps to 1001 with the
                ' exception source.
                Select Case Err.Number
                    Case 5, 57, 91
                        huginErrorCode = New HuginHataKodlari("1000|0", "Kasa serin no :" & YazarkasaSerino & ControlChars.NewLine & "Ip: " & YazarkasaIp & ControlChars.NewLine & "Port: " & YazarkasaPort.ToString & ControlChars.NewLine & ex.Message, False)
                    Case Else
                        huginErrorCode = New HuginHataKodlari("1001|0", "Kasa serin no :" & YazarkasaSerino & ControlChars.NewLine & "Ip: " & YazarkasaIp & ControlChars.NewLine & "Port: " & YazarkasaPort.ToString & ControlChars.NewLine & ex.Source, False)
                End Select
                Return False
            End Try
        Finally
            ' This runs on every exit, including the unreachable-register return, which happens
            ' before the splash is opened.
            Pos_ekrani.Enabled = True
            SplashScreenManagerr.CloseSplashScreen()
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Leaves a paired and signed-in register in HPrinter, with Client holding the socket on the
    ''' TCP route. On a refusal it shows a message or builds an error code, closes Client and sets
    ''' HPrinter to Nothing, which is the only failure signal callers get. Fis calls it only when
    ''' HPrinter is Nothing, before opening its own splash.
    ''' </summary>
    Private Sub KasayaBaglan()
        Try
            ' When HPrinter already exists, pairing is skipped and only the cashier check and
            ' sign-in run.
            If IsNothing(HPrinter) Then
                SplashScreenManagerr.OpenSplashScreen()
                SplashScreenManagerr.SetDescriptionSplashScreen("Kasa ile eşleşiliyor")

                Dim c_JsonHelper As New JsonHelper
                Dim deviceInfo As New DeviceInfo
                deviceInfo.Brand = "HUGIN"
                deviceInfo.IP = IPAddress.Parse(YazarkasaIp.ToString)
                deviceInfo.IPProtocol = CType(1, Hugin.Common.IPProtocol)
                deviceInfo.Model = CihazModel
                deviceInfo.Port = YazarkasaPort
                ' The serial number is left-padded with zeros to eight characters, e.g. 1234
                ' becomes 00001234.
                deviceInfo.TerminalNo = YazarkasaSerino.ToString.PadLeft(8, "0"c)
                ' Version is the last-write date of the running assembly, in short date form.
                deviceInfo.Version = (New System.IO.FileInfo(Reflection.Assembly.GetExecutingAssembly.Location)).LastWriteTime.ToShortDateString
                ' SerialNum is the first eight characters of the MD5 string that JsonHelper makes
                ' from GetMBId.
                deviceInfo.SerialNum = c_JsonHelper.CreateMD5(c_JsonHelper.GetMBId()).Substring(0, 8)
                HPrinter = New CompactPrinter
                HPrinter.FiscalRegisterNo = YazarkasaSerino
                Dim IfPort As Boolean = False
                ' The COM port is tried before TCP, the same order as the reachability test in
                ' Fis, and a port that is already open is reused as it stands.
                If (Portlar.Contains("COM" & YazarkasaPort)) Then
                    If HuginPort.IsOpen = False Then
                        HuginPort.PortName = "COM" & YazarkasaPort
                        HuginPort.BaudRate = 115200
                        HuginPort.WriteTimeout = 4600
                        HuginPort.ReadTimeout = 4600
                        HuginPort.ReadBufferSize = 40000
                        HuginPort.Open()
                    End If

                    IfPort = True
                ElseIf _ping(YazarkasaIp) Then
                    Dim ipEndPoint = New IPEndPoint(IPAddress.Parse(YazarkasaIp.ToString), YazarkasaPort)
                    ' The socket goes into the shared Client so that Fis and every cleanup path
                    ' here can close it.
                    Client = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp) With {.ReceiveTimeout = 4500}
                    Client.Connect(ipEndPoint)

                Else
                    Msg.Mesajiver(Mesajci.MesajTuru.Hata, "KASA_BAGLANTINIZI_KOTROL_EDIN", "Ip: " & YazarkasaIp & "  Port: " & YazarkasaPort.ToString, False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                    If Not IsNothing(Client) Then Client.Close()
                    If Not IsNothing(HPrinter) Then HPrinter = Nothing
                    Exit Sub
                End If
                ' IfPort picks which transport Connect pairs over; both failure branches clean up
                ' the same way.
                If IfPort = True Then
                    If HPrinter.Connect(HuginPort, deviceInfo) = False Then
                        Msg.Mesajiver(Mesajci.MesajTuru.Hata, "Eşleme yapılamadı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                        If Not IsNothing(Client) Then Client.Close()
                        If Not IsNothing(HPrinter) Then HPrinter = Nothing
                        Exit Sub
                    End If
                Else
                    If HPrinter.Connect(Client, deviceInfo) = False Then
                        Msg.Mesajiver(Mesajci.MesajTuru.Hata, "Eşleme yapılamadı", "", False, 2000, "", "", "", Mesajci.MesajKonumu.Ustte)
                        If Not IsNothing(Client) Then Client.Close()
                        If Not IsNothing(HPrinter) Then HPrinter = Nothing
                        Exit Sub
                    End If
                End If
            End If
            ' Sign-in runs only after validation succeeds; a refusal from either leaves HPrinter Nothing.
            Dim huginErrorCode = New HuginHataKodlari(HPrinter.CheckCashierIsValid(9, "14710"), "", False)
            If huginErrorCode.Errorr = 0 Then huginErrorCode = New HuginHataKodlari(HPrinter.SignInCashier(9, "14710"), "", False)
            If huginErrorCode.Errorr > 0 Then
                If Not IsNothing(Client) Then Client.Close()
                If Not IsNothing(HPrinter) Then HPrinter = Nothing
                Exit Sub
            End If
        Catch ex As Exception
            ' This uses the same 1000/1001 split as Fis, but carries the exception message in both
            ' cases.
            Select Case Err.Number
                Case 5, 57, 91
                    Dim huginErrorCode = New HuginHataKodlari("1000|0", "Kasa serin no :" & YazarkasaSerino & ControlChars.NewLine & "Ip: " & YazarkasaIp & ControlChars.NewLine & "Port: " & YazarkasaPort.ToString & ControlChars.NewLine & ex.Message, False)
                Case Else
                    Dim huginErrorCode = New HuginHataKodlari("1001|0", "Kasa serin no :" & YazarkasaSerino & ControlChars.NewLine & "Ip: " & YazarkasaIp & ControlChars.NewLine & "Port: " & YazarkasaPort.ToString & ControlChars.NewLine & ex.Message, False)
            End Select
            ' Any exception ends with the same cleanup, so Fis sees the failure only as HPrinter
            ' being Nothing.
            If Not IsNothing(Client) Then Client.Close()
            If Not IsNothing(HPrinter) Then HPrinter = Nothing
            Exit Sub
        Finally
            ' This closes the splash that this method opened, before Fis opens its own.
            SplashScreenManagerr.CloseSplashScreen()
        End Try
    End Sub
End Class
End Namespace
