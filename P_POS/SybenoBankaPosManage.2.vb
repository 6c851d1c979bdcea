' Runs card payments on a bank POS terminal through the ImpProDLL and Json_ImpProDLL interop calls
' and is exposed to the rest of the program as the IBankaPos implementation with id 1. A single
' lazily created instance reads the terminal interface handles and the Desk500 device settings
' once, in its constructor. Execute calls CheckPos to read the terminal serial and check its
' license. It then either returns an earlier completed transaction for a known reference or stores
' a new reference, and drives the transaction step by step until the terminal returns a step code
' it does not handle. The outcome becomes a ResultBankaPos based on the response text and the
' authorizing bank id, while GetBankName and DisplayTransactionResult turn a transaction into
' readable text.
Imports System.Configuration
Imports Newtonsoft.Json
Imports ImpProSimDLLNet
Imports Extensions

Public Class SybenoBankaPosManage
    Implements IBankaPos

    ''' <summary>
    ''' The fixed id 1 identifies this implementation among IBankaPos providers.
    ''' </summary>
    Public ReadOnly Property BankaPosId As Integer Implements IBankaPos.BankaPosId
        Get
            Return 1
        End Get
    End Property
    ''' <summary>
    ''' Stays Nothing when the Desk500 setting is missing, and Execute then refuses to run; CheckPos
    ''' overwrites its serial and registry number with values read from the terminal.
    ''' </summary>
    Private _info As Desk3500 = Nothing
    ''' <summary>
    ''' Twenty handle slots filled by Imp_GetInterfaceHandleList; every terminal call in this class
    ''' uses only the first handle.
    ''' </summary>
    Private InterfaceList(19) As UInteger

    ''' <summary>
    ''' Lazy with a factory creates the single instance on the first GetInstance access; in its
    ''' default mode the factory runs only once, even when threads race.
    ''' </summary>
    Shared ReadOnly Lazy As Lazy(Of SybenoBankaPosManage) = New Lazy(Of SybenoBankaPosManage)(Function() New SybenoBankaPosManage())

    Public Shared ReadOnly Property GetInstance() As SybenoBankaPosManage
        Get
            Return Lazy.Value
        End Get
    End Property


    ''' <summary>
    ''' Tablodaki Banka kodlarına karşılık gelen Banka Adlarını tutan Dictionary nesnesi
    ''' </summary>
    ''' <remarks></remarks>
    Dim BankTable As Dictionary(Of UShort, String) = New Dictionary(Of UShort, String)

    ''' <summary>
    ''' Generic failure text with the same line break and size markup that Execute wraps around
    ''' terminal messages.
    ''' </summary>
    ReadOnly tahsilatYapilamadi As String = "</br><size=20>Tahsilat yapılamadı !</size>"


    ''' <summary>
    ''' Handles are read first because every later terminal call passes InterfaceList(0). The
    ''' Desk500 setting holds a JSON object whose property names match the Desk3500 fields.
    ''' </summary>
    Private Sub New()
        ImpProDLL.Imp_GetInterfaceHandleList(InterfaceList, InterfaceList.Length)
        If Not IsNothing(ConfigurationSettings.AppSettings("Desk500")) Then
            Dim getDesk_3500Ayarlari = ConfigurationSettings.AppSettings("Desk500")
            _info = JsonConvert.DeserializeObject(Of Desk3500)(getDesk_3500Ayarlari)
        End If

        SetBankTable()
    End Sub

    ''' <summary>
    ''' Set after a successful terminal read, so the serial number is read from the terminal only
    ''' once per process.
    ''' </summary>
    Private _IsCheckPos As Boolean = False
    ''' <summary>
    ''' Reads the terminal serial once, derives a 12-character registry number from it, and checks
    ''' the serial against the license store on every call. An unlicensed serial throws, and Execute
    ''' turns that into an error result.
    ''' </summary>
    Private Sub CheckPos()
        Try
            If _IsCheckPos = False Then
                Dim TerminalInfo As New ST_TERMINAL_INFO
                ' A return value of 0 marks success; on any other value the flag stays False and
                ' the next call tries again.
                If Json_ImpProDLL.Imp_GetTerminalInfo(InterfaceList(0), TerminalInfo, 10000) = 0 Then
                    Dim s As String = TerminalInfo.szPosSerialNumber.ToString()
                    ' The first three characters and the next twelve are converted separately by
                    ' ExStrCharToNumber, and their numeric values are added, with an unparsable
                    ' part counting as 0. For example, parts giving 123 and 456789 add to 456912,
                    ' which becomes 000000456912.
                    Dim p1 As String = ExStrCharToNumber(Mid(s, 1, 3))
                    Dim p2 As String = ExStrCharToNumber(Mid(s, 4, 12))
                    s = (Sabitler.Conv.Clng_(p1, 0) + Sabitler.Conv.Clng_(p2, 0)).ToString()
                    ' Mid keeps at most 12 characters and PadLeft fills shorter results with
                    ' zeros, so EcrSicilNo always ends up exactly 12 characters long.
                    s = Mid(s, 1, 12).Trim().PadLeft(12, "0"c)
                    _info.EcrSerialNumber = TerminalInfo.szPosSerialNumber
                    _info.EcrSicilNo = s
                    _IsCheckPos = True
                End If
            End If
        Catch ex As Exception
            ' Any exception while reading leaves the flag cleared, so the read is retried on the
            ' next call.
            _IsCheckPos = False
        End Try
        ' Runs even when the read failed, and in that case the license store decides on the serial
        ' already held in _info from the settings.
        If Sabitler.YazarKasaLisans.Check(_info.EcrSerialNumber).Value = False Then
            Throw New Exception(Sabitler.Dil.Cevir("BANKA_POSU_LISNANSI_KAYITLI_DEGIL_BAYINIZI_ARAYINIZ", False) & "  EcrSerialNumber : " & _info.EcrSerialNumber)
        End If
    End Sub
    ''' <summary>
    ''' Asks the terminal for the last transaction with the given unique id; returns the filled
    ''' transaction on result 0 and Nothing on any other result or on an exception.
    ''' </summary>
    Private Function LastTransactionCheck(refNumber As Long) As ST_TRANS
        Try
            Dim stTrans As New ST_TRANS With {.szTransUniqueID = refNumber.ToString(), .TransOptionFlags = 0}
            If Json_ImpProDLL.Imp_LastTransactionLookup(InterfaceList(0), stTrans, 10000) = 0 Then
                Return stTrans
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Charges tutar on the terminal. A refNumber of 0 starts a new transaction with a fresh id. A
    ''' non-zero refNumber is looked up first, so a completed payment is returned again instead of
    ''' being charged twice.
    ''' </summary>
    Public Function Execute(tutar As Decimal, refNumber As Long) As ResultBankaPos Implements IBankaPos.Execute
        Try
            ' Checked before CheckPos because CheckPos writes into _info.
            If IsNothing(_info) Then
                Return New ResultBankaPos() With {.Status = False, .Message = "Banka pos ayarları eksik"}
            End If
            CheckPos()
            ' The amount is sent in hundredths: the value from Sabitler.Yuvarla(tutar, 2) times
            ' 100, so a rounded 12.35 is sent as 1235.
            Dim Amount As UInteger = Sabitler.Yuvarla(tutar, 2) * 100
            Dim Step_ As UInteger
            Dim BankStep As UShort
            Dim WaitTime As UInteger

            If refNumber = 0 Then
                ' The 16-character id string is converted to Long on assignment, so a non-numeric
                ' id ends in the Catch. The id is stored before the charge starts.
                refNumber = GenerateTUID()
                SaveRefNumber(refNumber)
            Else
                Dim stTrans_ = LastTransactionCheck(refNumber)
                ' An earlier transaction is reused only when it has the same amount, a response
                ' code that converts to 0 and a non-zero authorizing bank; otherwise a new
                ' transaction runs under the same id.
                If Not IsNothing(stTrans_) AndAlso stTrans_.AmountReceivedFromPOS = Amount AndAlso Sabitler.Conv.CInt_(stTrans_.szBankAppResponseCode, 0) = 0 AndAlso stTrans_.AuthorizedBankBkmID > 0 Then
                    Return ResultBankaPos.Success(stTrans_.AuthorizedBankBkmID, stTrans_.szAuthorizationNumber)
                End If
            End If


            Step_ = 49153
            BankStep = 1
            ' WaitTime &H1D4C0, which is 120000 in decimal, is the wait passed to the first step
            ' call; the handled step codes set it again before each following call.
            WaitTime = &H1D4C0UI

            Dim stTrans As New ST_TRANS
            Dim i As Byte

            stTrans.Amount = Amount
            stTrans.TransType = 1
            stTrans.TransCurrency = 949

            stTrans.TransOptionFlags = 0

            stTrans.szTransUniqueID = refNumber.ToString()
            ' The device identity comes from the Desk500 settings, except the serial and registry
            ' fields, which both receive the registry number derived in CheckPos.
            stTrans.szCompanyName = _info.CompanyName
            stTrans.szCompanyHash = _info.CompanyHash
            stTrans.szEcrVersion = _info.EcrVersion
            stTrans.szEcrBrand = _info.EcrBrand
            stTrans.szEcrModel = _info.EcrModel
            stTrans.szEcrSerialNumber = _info.EcrSicilNo
            stTrans.szEcrSicilNo = _info.EcrSicilNo

            ' The option flags sent with the transaction are 2056; the earlier 0 is overwritten.
            stTrans.TransOptionFlags = 2056
            ' Each call runs one step and returns a step code. The handled codes adjust the wait
            ' or the transaction and loop again, and any other code ends the loop, leaving the
            ' outcome in stTrans.
            Do

                Step_ = Json_ImpProDLL.Imp_ExecuteTransactionStep(InterfaceList(0), stTrans, WaitTime)

                Select Case Step_
                    Case 4097
                        WaitTime = &H1D4C0UI
                    Case 4102
                    Case 4098
                        ' Card input type 8 gets the longer wait &H1E8480 (2000000); every other
                        ' input type gets &H1D4C0.
                        If stTrans.stBankSelectionInfo.CardInputType = 8 Then
                            WaitTime = &H1E8480UI
                        Else
                            WaitTime = &H1D4C0UI
                        End If
                        If stTrans.TransType = 1 Then
                            ' For a type 1 transaction with point usage scenario 1 or 2, the Used
                            ' points of all info entries are summed. If the total covers the
                            ' amount, TransType becomes 3 and the amount is unchanged. If not, and
                            ' partial points are unsupported, TransType becomes 3 and Amount is
                            ' cut to the total. For Amount 1000: 1500 used gives type 3 and 1000;
                            ' 400 used without partial support gives type 3 and 400; with partial
                            ' support nothing changes.
                            If stTrans.PointUsageScenario = 1 OrElse stTrans.PointUsageScenario = 2 Then
                                Dim TotalPointAmount As UInteger = 0
                                For i = 0 To stTrans.stInfoRequest.InfoRequestCount - 1
                                    TotalPointAmount += stTrans.stInfoRequest.InfoList(i).Used
                                Next
                                If TotalPointAmount > 0 Then
                                    If TotalPointAmount >= stTrans.Amount Then
                                        stTrans.TransType = 3
                                    Else
                                        If stTrans.stInfoRequest.IsAppPartialPointSupport = True Then
                                            'Kısmi puan ödemesi destekleniyor
                                        Else
                                            stTrans.TransType = 3
                                            stTrans.Amount = TotalPointAmount
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Case 4099
                        BankStep += 2
                        WaitTime = &H1D4C0UI
                    Case 4100
                        WaitTime = &H1D4C0UI
                    Case 4101
                        WaitTime = &H1D4C0UI
                        ' Blocks on a Yes/No dialog; only Yes sets IsEcrAccepted to 32768, and No
                        ' leaves it unchanged for the next step.
                        If MessageBox.Show("İşlem POS üzerinde Onaylandı. Kasa tarafında onaylansın mı?", "Onay Sorgu", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                            stTrans.IsEcrAccepted = 32768
                        End If
                    Case Else
                        Exit Do
                End Select
            Loop

            ' Success needs the response description to contain İŞLEM ONAYLANDI, with or without
            ' Turkish letters, and a non-zero authorizing bank; anything else falls through to the
            ' error result.
            Dim response = stTrans.szBankAppResponseDesc
            If response.Contains("İŞLEM ONAYLANDI") OrElse response.Contains("ISLEM ONAYLANDI") Then
                If stTrans.AuthorizedBankBkmID > 0 Then
                    Return ResultBankaPos.Success(stTrans.AuthorizedBankBkmID, stTrans.szAuthorizationNumber)
                End If
            End If
            ' The error text joins both descriptions, is logged and wrapped in the same markup as
            ' tahsilatYapilamadi; when ExNotEmpty rejects it, the generic text is used instead.
            Dim hataMsg = stTrans.szBankAppResponseDesc & " " & stTrans.szBankSpecificResponseDesc
            If hataMsg.ExNotEmpty() Then
                Sabitler.GetLog("SybenoBankaPosManage").WriteError(hataMsg)
                hataMsg = "</br><size=20>" & hataMsg & "</size>"
            Else
                hataMsg = Me.tahsilatYapilamadi
            End If
            Return ResultBankaPos.Errorr(hataMsg)
        Catch ex As Exception
            ' Any exception, including the license exception from CheckPos, is logged and returned
            ' as an error with its message appended.
            Sabitler.GetLog("SybenoBankaPosManage").WriteError(ex.Message)
            Return ResultBankaPos.Errorr(Me.tahsilatYapilamadi & vbNewLine & ex.Message)
        End Try

    End Function
    ''' <summary>
    ''' Stores the id on the POS_GECICI row whose ID is the current Pos_ekrani.Id.
    ''' </summary>
    Private Shared Sub SaveRefNumber(refNumber As Long)
        Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET REFNUMBER=" & Sabitler.Conv.Clng_(refNumber, 0) & " WHERE ID =" & Pos_ekrani.Id, True)
    End Sub
    ''' <summary>
    ''' Imp_GenerateUniqueID fills the string by reference; only its first 16 characters are kept,
    ''' so a shorter result makes Substring throw.
    ''' </summary>
    Private Function GenerateTUID() As String
        Dim TUID As String = ""
        Dim uIDLength As Integer = 16
        ImpProDLL.Imp_GenerateUniqueID(TUID)

        TUID = TUID.Substring(0, uIDLength)
        Return TUID
    End Function
    ''' <summary>
    ''' Builds a multi-line text of the transaction. Result 1 reads as approved and 2 as declined.
    ''' Any other result reads as an error when IsEnd is set, with RetCode 0 read as missing
    ''' messages, and as still processing otherwise. Codes are written in hex, e.g. RetCode 4098
    ''' shows as 1002.
    ''' </summary>
    Private Sub DisplayTransactionResult(ByRef stTrans As ST_TRANS, RetCode As UInteger, IsEnd As Boolean)
        Dim s As String = ""
        If stTrans.TransactionResult = 1 Then
            s += "Result:" & stTrans.TransactionResult.ToString() & " - TRANSACTION APPROVED" & Environment.NewLine
        ElseIf stTrans.TransactionResult = 2 Then
            s += "Result:" & stTrans.TransactionResult.ToString() & " - TRANSACTION DECLINED (RetCode:" & RetCode.ToString("X4") & ")" & Environment.NewLine
        Else
            If IsEnd Then
                If RetCode = 0 Then
                    s += "Result:" & stTrans.TransactionResult.ToString() & " - TRANSACTION END WITH ERROR (some messages have not been received)" & Environment.NewLine
                Else
                    s += "Result:" & stTrans.TransactionResult.ToString() & " - TRANSACTION END WITH ERROR (RetCode:" & RetCode.ToString("X4") & ")" & Environment.NewLine
                End If
            Else
                s += "Result:" & stTrans.TransactionResult.ToString() & " - TRANSACTION PROCESSING..." & Environment.NewLine
            End If
        End If
        s += "Transaction Unique ID : " + stTrans.szTransUniqueID + Environment.NewLine
        s += "Amount Sent To POS : " + stTrans.Amount.ToString() + Environment.NewLine
        s += "Amount Received From POS : " + stTrans.AmountReceivedFromPOS.ToString() + Environment.NewLine
        s += "AuthorizedAmount : " + stTrans.AuthorizedAmount.ToString() + Environment.NewLine
        ' The bank id is shown in hex and through GetBankName without the default-bank case, so an
        ' id of 0 reads UNKNOWN.
        s += "AuthorizedBank : " + stTrans.AuthorizedBankBkmID.ToString("X4") + " : " + GetBankName(stTrans.AuthorizedBankBkmID, False) + Environment.NewLine
        s += "szMerchantID : " + stTrans.szMerchantID + Environment.NewLine
        s += "szTerminalID : " + stTrans.szTerminalID + Environment.NewLine
        s += "szBatch : " + stTrans.szBatch + Environment.NewLine
        s += "szStan : " + stTrans.szStan + Environment.NewLine
        s += "szTransactionDateTime : " + stTrans.szTransactionDateTime + Environment.NewLine
        s += "szPan : " + stTrans.szPan + Environment.NewLine
        s += "CardInputType : " + stTrans.CardInputType.ToString() + Environment.NewLine
        s += "CardType : " + stTrans.CardType.ToString("X2") + " (" + stTrans.CardType.ToString() + ")" + Environment.NewLine
        s += "TransactionInfoFlags : " + stTrans.TransactionInfoFlags.ToString() + Environment.NewLine
        s += "BankAppFlags : " + stTrans.BankAppFlags.ToString() + Environment.NewLine
        s += "szAuthorizationNumber : " + stTrans.szAuthorizationNumber + Environment.NewLine
        s += "szRRN : " + stTrans.szRRN + Environment.NewLine
        s += "szTransReferenceCode : " + stTrans.szTransReferenceCode + Environment.NewLine
        s += "szEmvResponseCode : " + stTrans.szEmvResponseCode + Environment.NewLine
        s += "szBankAppResponseCode : " + stTrans.szBankAppResponseCode + Environment.NewLine
        s += "szBankAppResponseDesc : " + stTrans.szBankAppResponseDesc + Environment.NewLine
        s += "BankSpecificResponseCode : " + stTrans.BankSpecificResponseCode.ToString("X4") + Environment.NewLine
        s += "szBankSpecificResponseDesc : " + stTrans.szBankSpecificResponseDesc + Environment.NewLine
        s += "szShpCrdProductDescription : " + stTrans.szShpCrdProductDescription + Environment.NewLine
        s += "szShpCrdCampaingDescription : " + stTrans.szShpCrdCampaingDescription + Environment.NewLine
        s += "szShpCrdInstallmentCount : " + stTrans.szShpCrdInstallmentCount + Environment.NewLine
        s += "szShpCrdInterestRate : " + stTrans.szShpCrdInterestRate + Environment.NewLine
        s += "szShpCrdCampaignCode : " + stTrans.szShpCrdCampaignCode + Environment.NewLine
        s += "szShpCrdProductCode : " + stTrans.szShpCrdProductCode + Environment.NewLine
        s += "EcrPaymentType : " + stTrans.EcrPaymentType.ToString("X8") + Environment.NewLine
        s += "szQrMerchantVKN : " + stTrans.szQrMerchantVKN + Environment.NewLine
        s += "szQrFastReferenceNo : " + stTrans.szQrFastReferenceNo + Environment.NewLine
        s += "szQrFastMessageQueryNo : " + stTrans.szQrFastMessageQueryNo + Environment.NewLine
        s += "szQrFastMessageAuthNo : " + stTrans.szQrFastMessageAuthNo + Environment.NewLine
        s += "szQrFastBankCodeSender : " + stTrans.szQrFastBankCodeSender + Environment.NewLine
        s += "szQrFastBankCodeReceiver : " + stTrans.szQrFastBankCodeReceiver + Environment.NewLine
        s += "szQrFastIbanSender : " + stTrans.szQrFastIbanSender + Environment.NewLine
        s += "szQrFastIbanReceiver : " + stTrans.szQrFastIbanReceiver + Environment.NewLine
        s += "szQrFastSenderName : " + stTrans.szQrFastSenderName + Environment.NewLine
        s += "szQrFastReceiverName : " + stTrans.szQrFastReceiverName + Environment.NewLine
        s += "szQrFastReceiverPaticipantCode : " + stTrans.szQrFastReceiverPaticipantCode + Environment.NewLine
        s += Environment.NewLine + "szIDLEVersiyon : " + stTrans.szIDLEVersiyon + Environment.NewLine + Environment.NewLine

        s += "Point Count : " & stTrans.stPoint.Count & System.Environment.NewLine
        ' The loops run Count times over the point and discount arrays; a Count of 0 adds only the
        ' header line.
        For i As Integer = 0 To stTrans.stPoint.Count - 1
            s += " -- Amount : " & stTrans.stPoint.stPointInfo(i).Amount & System.Environment.NewLine
            s += " -- PointTypeCode : " & stTrans.stPoint.stPointInfo(i).PointTypeCode & System.Environment.NewLine
            s += " -- szBankSpecificResponseDesc : " + stTrans.stPoint.stPointInfo(i).szDescription + Environment.NewLine
        Next

        s += "Discount Count : " & stTrans.stDiscount.Count & System.Environment.NewLine
        For i As Integer = 0 To stTrans.stDiscount.Count - 1
            s += " -- Amount : " & stTrans.stDiscount.stDiscountInfo(i).Amount & System.Environment.NewLine
            s += " -- szBankSpecificResponseDesc : " + stTrans.stDiscount.stDiscountInfo(i).szDescription + Environment.NewLine
        Next
    End Sub
    ''' <summary>
    ''' Id 0 gives the not-defined text only when IsDefaultbankSet is True; any other id is looked
    ''' up in BankTable, and ids not listed give UNKNOWN.
    ''' </summary>
    Public Function GetBankName(BankBkmId As UShort, IsDefaultbankSet As Boolean) As String
        If BankBkmId = 0 AndAlso IsDefaultbankSet Then
            Return "Tanımlı değil"
        ElseIf BankTable.ContainsKey(BankBkmId) Then
            Return BankTable(BankBkmId)
        End If
        Return "UNKNOWN"
    End Function
    ''' <summary>
    ''' Replaces the field's initial empty dictionary with a new one holding bank ids and display
    ''' names; Add throws on a repeated key, so each id may appear only once.
    ''' </summary>
    Private Sub SetBankTable()
        BankTable = New Dictionary(Of UShort, String)()
        BankTable.Add(10, "ZİRAATBANK")
        BankTable.Add(12, "HALKBANK")
        BankTable.Add(15, "VAKIF")
        BankTable.Add(17, "CITIBANK")
        BankTable.Add(32, "TEB")
        BankTable.Add(46, "AKBANK")
        BankTable.Add(62, "GARANTI")
        BankTable.Add(64, "ISBANK")
        BankTable.Add(67, "YKB")
        BankTable.Add(111, "FINANS")
        BankTable.Add(103, "FINANS-OLD")
        BankTable.Add(123, "HSBC")
        BankTable.Add(134, "DENIZBANK")
        BankTable.Add(143, "AKTIFBANK")
        BankTable.Add(206, "TFKB")
        BankTable.Add(59, "SEKER")
        BankTable.Add(124, "ABank")
        BankTable.Add(901, "MAS")
        BankTable.Add(1067, "YKB METRO")
        BankTable.Add(3072, "!HALKBANK")
        BankTable.Add(9082, "WorldlinePAY")
        BankTable.Add(8083, "ÖdealPF")
        BankTable.Add(9081, "Paye")
        BankTable.Add(9080, "Setcard")
        BankTable.Add(9086, "Tepe")
        BankTable.Add(9068, "Multinet")
        BankTable.Add(9058, "Sodexo")
        BankTable.Add(9069, "Edenred")
        BankTable.Add(9070, "Metropol")
    End Sub
End Class
