Imports System.Configuration
Imports System.Threading
Imports ImpProSimDLLNet
Imports Newtonsoft.Json
Imports System.Text.RegularExpressions
Imports Extensions

''' <summary>
''' Single shared instance (see Lazy and the private constructor) that runs card purchases on the
''' bank terminal through ImpProDLL. Execute is the only entry point that talks to the terminal. It
''' loads settings, checks the licence through CheckPos, reuses or creates a transaction unique ID,
''' then steps the terminal's state machine until an approval or an error comes back.
''' </summary>
Public Class SybenoBankaPosManage
    Implements IBankaPos

    ''' <summary>
    ''' Fixed id 1 identifies this terminal implementation among IBankaPos implementations.
    ''' </summary>
    Public ReadOnly Property BankaPosId As Integer Implements IBankaPos.BankaPosId
        Get
            Return 1
        End Get
    End Property
    ''' <summary>
    ''' Lazy(Of T) in its default mode builds the instance once, on first access to GetInstance,
    ''' even when several threads ask at the same time.
    ''' </summary>
    Private ReadOnly Shared Lazy As New Lazy(Of SybenoBankaPosManage)(Function() New SybenoBankaPosManage())

    Public Shared ReadOnly Property GetInstance As SybenoBankaPosManage
        Get
            Return SybenoBankaPosManage.Lazy.Value
        End Get
    End Property

    ''' <summary>
    ''' Stays Nothing when the "Desk500" app setting is absent, and Execute then refuses every
    ''' payment. After a successful terminal read, CheckPos overwrites EcrSerialNumber and
    ''' EcrSicilNo.
    ''' </summary>
    Private _info As Desk3500 = Nothing
    ''' <summary>
    ''' Holds up to 20 interface handles filled by Imp_GetInterfaceHandleList; every terminal call
    ''' in this class uses only element 0.
    ''' </summary>
    Private InterfaceList As UInteger() = New UInteger(19) {}
    Private BankTable As Dictionary(Of UShort, String) = New Dictionary(Of UShort, String)

    ''' <summary>
    ''' Handles are fetched before anything else so InterfaceList(0) is populated for later calls. A
    ''' missing setting leaves _info as Nothing instead of failing construction.
    ''' </summary>
    Private Sub New()
        ImpProDLL.Imp_GetInterfaceHandleList(InterfaceList, CType(InterfaceList.Length, UInteger))
        If Not IsNothing(ConfigurationSettings.AppSettings("Desk500")) Then
            Dim json As String = ConfigurationSettings.AppSettings("Desk500")
            _info = JsonConvert.DeserializeObject(Of Desk3500)(json)
        End If
        SetBankTable()
    End Sub

    ''' <summary>
    ''' Set only after a successful terminal read, so the read is done once per process. A failed
    ''' read leaves it False and the next payment tries again.
    ''' </summary>
    Private _IsCheckPos As Boolean = False
    Private tahsilatYapilamadi As String = "</br><size=20>Tahsilat yapılamadı !</size>"

    ''' <summary>
    ''' Reads the terminal identity once, with a 10-second timeout, then runs the licence check on
    ''' every call. It throws when the serial is not licensed, which aborts Execute through its
    ''' Catch.
    ''' </summary>
    Private Sub CheckPos()
        Try
            If _IsCheckPos = False Then
                Dim stTermInfo As New ST_TERMINAL_INFO()
                Dim dRet As UInteger = ImpProDLL.Imp_GetTerminalInfo(InterfaceList(0), stTermInfo, 10000)
                If dRet = 0 Then
                    ' Derives the register number from the terminal serial: keep digits, reverse,
                    ' take at most 12, left-pad with zeros. E.g. "XY-123" gives "123", reversed
                    ' "321", then "000000000321".
                    Dim s2 As String = ReverseString(GetNumericCharacters(stTermInfo.szPosSerialNumber))
                    s2 = Mid(s2, 1, 12).Trim.PadLeft(12, Chr(Asc("0")))

                    _info.EcrSerialNumber = stTermInfo.szPosSerialNumber
                    _info.EcrSicilNo = s2
                    _IsCheckPos = True
                End If
                ' Writes the identity fields as JSON through the error log whenever a read was
                ' attempted, whether or not it succeeded.
                Sabitler.GetLog("ING_CheckPos").WriteError(Newtonsoft.Json.JsonConvert.SerializeObject(New With {_info.CompanyName, _info.EcrVersion, _info.EcrBrand, _info.EcrModel, _info.EcrSerialNumber, _info.EcrSicilNo}))
            End If


        Catch ex As Exception
            ' Any exception during the read is swallowed here. The licence check below still runs
            ' with whatever serial _info already holds.
            _IsCheckPos = False
        End Try
        Dim lisans As Utility.ExBoolean = Sabitler.YazarKasaLisans.Check(_info.EcrSerialNumber)
        If Not lisans.Value Then
            Throw New Exception(Sabitler.Dil.Cevir("BANKA_POSU_LISNANSI_KAYITLI_DEGIL_BAYINIZI_ARAYINIZ", False) & "  EcrSerialNumber : " & _info.EcrSerialNumber)
        End If
    End Sub


    ''' <summary>
    ''' Returns Nothing or empty input unchanged; otherwise returns the characters in reverse order,
    ''' e.g. "123" becomes "321".
    ''' </summary>
    Public Function ReverseString(input As String) As String
        If String.IsNullOrEmpty(input) Then
            Return input
        End If

        ' Stringi karakter dizisine dönüştür
        Dim charArray As Char() = input.ToCharArray()

        ' Dizinin elemanlarını tersine çevir
        Array.Reverse(charArray)

        ' Yeni bir string oluştur ve tersine çevrilmiş diziyi oraya ekle
        Dim reversedString As New String(charArray)

        Return reversedString
    End Function
    ''' <summary>
    ''' Calls ToString on any non-Nothing input and strips every non-digit with the \D pattern, e.g.
    ''' "AB-12 3" gives "123". Nothing gives an empty string.
    ''' </summary>
    Public Function GetNumericCharacters(input As Object) As String
        If input Is Nothing Then
            Return String.Empty
        End If

        ' Gelen değeri string'e dönüştür
        Dim inputString As String = input.ToString()

        ' Yalnızca rakam karakterlerini al
        Dim numericCharacters As String = Regex.Replace(inputString, "\D", "")

        Return numericCharacters
    End Function
    ''' <summary>
    ''' Asks the terminal, with a 10-second timeout, for the last transaction whose unique ID equals
    ''' refNumber. A non-zero return code or any exception yields Nothing, which Execute treats as
    ''' "not found".
    ''' </summary>
    Private Function LastTransactionCheck(refNumber As Long) As ST_TRANS
        Try
            Dim iRet As UInteger
            'Kasa tarafında daha sonradan kaydedilen işlemi yapmadan önce son işlemin aynısı başlanmış mı diye kontrol edilir
            Dim stLastTrans As New ST_TRANS With {.szTransUniqueID = refNumber.ToString(), .TransOptionFlags = ST_TRANS_OPTION_FLAGS.TR_LASTTRAN_LOOKUP_BY_SZTRANSUNIQUEID}
            iRet = ImpProDLL.Imp_LastTransactionLookup(InterfaceList(0), stLastTrans, 10000)
            If iRet = 0 Then
                Return stLastTrans
            End If
            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Takes the amount in lira and an existing reference (0 for a new sale). It returns success
    ''' with the bank id and authorization number, or an error carrying size-markup text. It never
    ''' throws: every failure, including an unlicensed terminal, comes back as an error result.
    ''' </summary>
    Public Function Execute(tutar As Decimal, refNumber As Long) As ResultBankaPos Implements IBankaPos.Execute
        Execute = Nothing
        Try
            If IsNothing(_info) Then
                Return New ResultBankaPos With {.Status = False, .Message = "Banka pos ayarları eksik"}
            End If
            CheckPos()
            ' Converts lira to kuruş for the terminal. If Yuvarla returns 12.35, the value sent is
            ' 1235. A negative amount cannot fit in UInteger and raises an overflow, which the
            ' Catch below turns into an error result.
            Dim netTutar As UInteger = Sabitler.Yuvarla(tutar, 2) * 100

            ' A zero reference starts a fresh sale. The generated ID is written to the current
            ' POS_GECICI row so that a retry of the same sale arrives here with a non-zero
            ' reference.
            If refNumber = 0 Then
                refNumber = GenerateTUID()
                SaveRefNumber(refNumber)
            Else
                ' A retry first checks whether the terminal already completed this ID. It returns
                ' success without charging again only when the amount matches, the bank response
                ' code is 0 and a bank id is present. Otherwise the purchase below is run again
                ' under the same ID.
                Dim ingTrans = LastTransactionCheck(refNumber)
                If Not IsNothing(ingTrans) Then
                    If ingTrans.AmountReceivedFromPOS = netTutar AndAlso Sabitler.Conv.CInt_(ingTrans.szBankAppResponseCode, 0) = 0 AndAlso ingTrans.AuthorizedBankBkmID > 0 Then
                        Return ResultBankaPos.Success(ingTrans.AuthorizedBankBkmID, ingTrans.szAuthorizationNumber)
                    End If
                End If
            End If

            Dim serTransResult As UInteger = ST_TRANS_RESULT_ECR.TR_RES_ERR_UNKNOWN
            Dim Flag As UShort = 1 '' 1:Finansal işlem 2:Finansal işlem biter biter 4:Offline
            ' Timeout per step, in milliseconds (120000 = 2 minutes). The loop resets it on each
            ' in-progress message.
            Dim timeout As UInteger = 120000

            ' Amount is in kuruş and szTransUniqueID carries the reference, which
            ' LastTransactionCheck later uses for lookup. The identity fields come from _info as
            ' updated by CheckPos.
            Dim stTrans As New ST_TRANS With {
                 .Amount = netTutar,
                 .TransType = PROCESS_TYPE.TR_PURCHASE,
                 .TransCurrency = TR_CRNCY.Turkish_Lyra,
                 .TransOptionFlags = 0, '''0 ise Kart okutulup ödeme yapılır.
                .szTransUniqueID = refNumber.ToString,
                .szCompanyName = _info.CompanyName,
                .szCompanyHash = _info.CompanyHash,
                .szEcrVersion = _info.EcrVersion,
                .szEcrBrand = _info.EcrBrand,
                .szEcrModel = _info.EcrModel,
                .szEcrSerialNumber = _info.EcrSicilNo,
                .szEcrSicilNo = _info.EcrSicilNo
                 }
            ' Replaces the 0 set in the initializer: offline connection, spare application and
            ' card balance use are all turned off for this sale.
            stTrans.TransOptionFlags = (ST_TRANS_OPTION_FLAGS.TR_OFF_CNCTN_NOTALLOWED Or ST_TRANS_OPTION_FLAGS.TR_NO_SPARE_APP Or ST_TRANS_OPTION_FLAGS.TR_CRD_BALANCE_NOTALLOWED)
            Dim StateMachine As UInteger
            ' Each call advances the terminal by one step, and the code reads stTrans fields after
            ' each step. The loop is left only through a Return in Case Else or through an
            ' exception.
            While True
                    StateMachine = ImpProDLL.Imp_ExecuteTransactionStep(InterfaceList(0), stTrans, timeout)
                    Select Case StateMachine
                        Case ST_TRANS_RESULT_ECR.TR_RES_IN_PROGRESS_SND_MESSAGE_MSR_SEND_PARAMETERS
                            'Bu mesaj geldiginde ekrana başlatılıyor yazılabilir
                            timeout = 120000
                            Exit Select
                        Case ST_TRANS_RESULT_ECR.TR_RES_IN_PROGRESS_SND_MESSAGE_MSR_READ_CARD
                            ' A contactless NFC tag gets 2,000,000 ms (about 33 minutes) for the
                            ' next step; every other input type gets 2 minutes.
                            If stTrans.stBankSelectionInfo.CardInputType = ST_CARD_INPUT_TYPE.CARD_TYPE_NFC_TAG Then
                                timeout = 2000000
                            Else
                                timeout = 120000
                            End If

                        ' For point-based purchases, the points used across all info requests are
                        ' summed. If they cover the whole amount, the sale becomes a point
                        ' transaction. If they cover only part and the application cannot take
                        ' partial points, it also becomes a point transaction and Amount drops to
                        ' the points total. E.g. Amount 1000, used 400, no partial support gives
                        ' TR_POINTGET with Amount 400.
                        If stTrans.TransType = PROCESS_TYPE.TR_PURCHASE Then
                            If (stTrans.PointUsageScenario = ST_POINT_USE_STATES.EXECUTE_ONLY_POINT_TRANS) OrElse (stTrans.PointUsageScenario = ST_POINT_USE_STATES.EXECUTE_PURCHASE_AFTER_POINT) Then
                                'Totalin kullanıldığı miktarlar Toplanır.
                                Dim CumulativeAmountOfPointInfo As UInteger = 0

                                For i As Byte = 0 To Convert.ToByte(stTrans.stInfoRequest.InfoRequestCount - 1)
                                    CumulativeAmountOfPointInfo += stTrans.stInfoRequest.InfoList(i).Used
                                Next
                                If CumulativeAmountOfPointInfo > 0 Then
                                    If CumulativeAmountOfPointInfo >= stTrans.Amount Then
                                        stTrans.TransType = PROCESS_TYPE.TR_POINTGET
                                    Else
                                        ''DEN-3199 değişikliği ile bu kontrolün backend tarafında kontrol edilmesi isteniliyor.
                                        ''Bu sebeple yapılan kontroller işlemi geçersiz hale getirmeyecektir.
                                        If Not stTrans.stInfoRequest.IsAppPartialPointSupport Then
                                            stTrans.TransType = PROCESS_TYPE.TR_POINTGET
                                            stTrans.Amount = CumulativeAmountOfPointInfo
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        Exit Select
                        Case ST_TRANS_RESULT_ECR.TR_RES_IN_PROGRESS_SND_MESSAGE_MSR_ASK_TO_INSERT_CARDS
                            serTransResult += 2
                            timeout = 120000
                            Exit Select
                        Case ST_TRANS_RESULT_ECR.TR_RES_IN_PROGRESS_SND_MESSAGE_MSR_START_PREAUTH
                            timeout = 120000
                            Exit Select
                        Case ST_TRANS_RESULT_ECR.TR_RES_IN_PROGRESS_SND_MESSAGE_OPEN
                            timeout = 120000
                            ' Blocks until the cashier answers. Only Yes marks the sale as
                            ' accepted by the register; No leaves IsEcrAccepted untouched before
                            ' the next step.
                            Dim conf As DialogResult = MessageBox.Show("İşlem POS üzerinde Onaylandı. Kasa tarafında onaylansın mı?", "Onay Sorgu", MessageBoxButtons.YesNo)
                            If conf = DialogResult.Yes Then
                                stTrans.IsEcrAccepted = ST_ECR_ACCEPTED_FLAGS.TR_RES_ACCEPTED_OPEN_BY_USER
                            End If
                            Exit Select
                        ' Nothing to change while the card is taken out; the loop continues with
                        ' the current timeout.
                        Case ST_TRANS_RESULT_ECR.TR_RES_IN_PROGRESS_SND_MESSAGE_WAIT_TO_TAKE_CARDS
                            Exit Select

                        ' Any state not listed above ends the sale. Approval is detected from the
                        ' response description text, in either spelling of the Turkish I, together
                        ' with a non-zero bank id.
                        Case Else

                        Dim errorMsg = stTrans.szBankAppResponseDesc
                        If (errorMsg.Contains("İŞLEM ONAYLANDI") OrElse errorMsg.Contains("ISLEM ONAYLANDI")) AndAlso stTrans.AuthorizedBankBkmID > 0 Then
                            Return ResultBankaPos.Success(stTrans.AuthorizedBankBkmID, stTrans.szAuthorizationNumber)
                        End If

                        ' The bank-specific description is appended for the log and for the
                        ' message shown. When the combined text is judged empty, the fixed "could
                        ' not collect" message is used instead.
                        errorMsg = errorMsg & " " & stTrans.szBankSpecificResponseDesc


                        If errorMsg.ExNotEmpty() Then
                            Sabitler.GetLog("SybenoBankaPosManage").WriteError(errorMsg)
                            errorMsg = "</br><size=20>" & errorMsg & "</size>"
                        Else
                            errorMsg = tahsilatYapilamadi
                        End If
                        Return ResultBankaPos.Errorr(errorMsg)

                    End Select
                End While
            Catch ex As Exception
                ' Logs only the exception message and returns it under the fixed failure text,
                ' separated by a line break.
                Sabitler.GetLog("SybenoBankaPosManage").WriteError(ex.Message)
                Return ResultBankaPos.Errorr(tahsilatYapilamadi & vbCrLf & ex.Message)
            End Try
    End Function

    ''' <summary>
    ''' Updates the POS_GECICI row whose ID is Pos_ekrani.Id, with the reference built directly into
    ''' the SQL text.
    ''' </summary>
    Private Shared Sub SaveRefNumber(refNumber As Long)
        Sabitler.DblLocal.SaveRow("UPDATE POS_GECICI SET REFNUMBER=" & Sabitler.Conv.Clng_(refNumber, 0L) & " WHERE ID =" & Pos_ekrani.Id, True)
    End Sub

    ''' <summary>
    ''' Keeps the first 16 characters of the DLL-generated ID. Substring throws
    ''' ArgumentOutOfRangeException if the DLL returns fewer. The String result is converted to Long
    ''' where Execute assigns it.
    ''' </summary>
    Private Function GenerateTUID() As String
        Dim szTrnsUniqueID As String = ""
        Dim TransactionIdMaxLenght As Integer = 16
        'Bankaya iletilecek olan islem takip numarasi olusturuluyor.
        ImpProDLL.Imp_GenerateUniqueID(szTrnsUniqueID)
        szTrnsUniqueID = szTrnsUniqueID.Substring(0, TransactionIdMaxLenght)
        Return szTrnsUniqueID
    End Function

    ''' <summary>
    ''' Builds a multi-line text of every result field of stTrans. The heading is chosen in order:
    ''' approved, declined, ended (with RetCode 0 meaning messages were missing), else still
    ''' processing. E.g. a decline with RetCode 255 reads "RetCode:00FF".
    ''' </summary>
    Private Sub DisplayTransactionResult(ByRef stTrans As ST_TRANS, RetCode As UInteger, IsEnd As Boolean)

        Dim textBuilder As String = ""

        If stTrans.TransactionResult = ST_TRANS_RESULT_NO.TR_RESULT_APPROVED Then
            textBuilder += "Result:" & stTrans.TransactionResult.ToString() & " - TRANSACTION APPROVED" & Environment.NewLine
        ElseIf stTrans.TransactionResult = ST_TRANS_RESULT_NO.TR_RESULT_DECLINED Then
            textBuilder += "Result:" & stTrans.TransactionResult.ToString() & " - TRANSACTION DECLINED (RetCode:" & RetCode.ToString("X4") & ")" & Environment.NewLine
        ElseIf IsEnd Then
            If RetCode = 0 Then
                textBuilder += "Result:" & stTrans.TransactionResult.ToString() & " - TRANSACTION END WITH ERROR (some messages have not been received)" & Environment.NewLine
            Else
                textBuilder += "Result:" & stTrans.TransactionResult.ToString() & " - TRANSACTION END WITH ERROR (RetCode:" & RetCode.ToString("X4") & ")" & Environment.NewLine

            End If
        Else
            textBuilder += "Result:" & stTrans.TransactionResult.ToString() & " - TRANSACTION PROCESSING..." & Environment.NewLine
        End If

        textBuilder += "Transaction Unique ID : " & stTrans.szTransUniqueID & Environment.NewLine
        textBuilder += "Amount Sent To POS : " & stTrans.Amount.ToString() & Environment.NewLine
        textBuilder += "Amount Received From POS : " & stTrans.AmountReceivedFromPOS.ToString() & Environment.NewLine

        textBuilder += "AuthorizedAmount : " & stTrans.AuthorizedAmount.ToString() & Environment.NewLine
        ' The bank id is printed as four hex digits. IsDefaultbankSet is False here, so an id of 0
        ' is named "UNKNOWN".
        textBuilder += "AuthorizedBank : " & stTrans.AuthorizedBankBkmID.ToString("X4") & " : " & GetBankName(stTrans.AuthorizedBankBkmID, False) & Environment.NewLine
        textBuilder += "szMerchantID : " & stTrans.szMerchantID & Environment.NewLine
        textBuilder += "szTerminalID : " & stTrans.szTerminalID & Environment.NewLine
        textBuilder += "szBatch : " & stTrans.szBatch & Environment.NewLine
        textBuilder += "szStan : " & stTrans.szStan & Environment.NewLine
        textBuilder += "szTransactionDateTime : " & stTrans.szTransactionDateTime & Environment.NewLine
        textBuilder += "szPan : " & stTrans.szPan & Environment.NewLine
        textBuilder += "CardInputType : " & stTrans.CardInputType.ToString() & Environment.NewLine
        textBuilder += "CardType : " & stTrans.CardType.ToString("X2") & " (" & stTrans.CardType.ToString() & ")" & Environment.NewLine
        textBuilder += "TransactionInfoFlags : " & stTrans.TransactionInfoFlags.ToString() & Environment.NewLine
        textBuilder += "BankAppFlags : " & stTrans.BankAppFlags.ToString() & Environment.NewLine
        textBuilder += "szAuthorizationNumber : " & stTrans.szAuthorizationNumber & Environment.NewLine
        textBuilder += "szRRN : " & stTrans.szRRN & Environment.NewLine
        textBuilder += "szTransReferenceCode : " & stTrans.szTransReferenceCode & Environment.NewLine

        textBuilder += "szEmvResponseCode : " & stTrans.szEmvResponseCode & Environment.NewLine
        textBuilder += "szBankAppResponseCode : " & stTrans.szBankAppResponseCode & Environment.NewLine
        textBuilder += "szBankAppResponseDesc : " & stTrans.szBankAppResponseDesc & Environment.NewLine
        textBuilder += "BankSpecificResponseCode : " & stTrans.BankSpecificResponseCode.ToString("X4") & Environment.NewLine
        textBuilder += "szBankSpecificResponseDesc : " & stTrans.szBankSpecificResponseDesc & Environment.NewLine

        textBuilder += "szShpCrdProductDescription : " & stTrans.szShpCrdProductDescription & Environment.NewLine
        textBuilder += "szShpCrdCampaingDescription : " & stTrans.szShpCrdCampaingDescription & Environment.NewLine
        textBuilder += "szShpCrdInstallmentCount : " & stTrans.szShpCrdInstallmentCount & Environment.NewLine
        textBuilder += "szShpCrdInterestRate : " & stTrans.szShpCrdInterestRate & Environment.NewLine
        textBuilder += "szShpCrdCampaignCode : " & stTrans.szShpCrdCampaignCode & Environment.NewLine
        textBuilder += "szShpCrdProductCode : " & stTrans.szShpCrdProductCode & Environment.NewLine

        textBuilder += "EcrPaymentType : " & stTrans.EcrPaymentType.ToString("X8") & Environment.NewLine

        textBuilder += "szQrMerchantVKN : " & stTrans.szQrMerchantVKN & Environment.NewLine
        textBuilder += "szQrFastReferenceNo : " & stTrans.szQrFastReferenceNo & Environment.NewLine
        textBuilder += "szQrFastMessageQueryNo : " & stTrans.szQrFastMessageQueryNo & Environment.NewLine
        textBuilder += "szQrFastMessageAuthNo : " & stTrans.szQrFastMessageAuthNo & Environment.NewLine
        textBuilder += "szQrFastBankCodeSender : " & stTrans.szQrFastBankCodeSender & Environment.NewLine
        textBuilder += "szQrFastBankCodeReceiver : " & stTrans.szQrFastBankCodeReceiver & Environment.NewLine
        textBuilder += "szQrFastIbanSender : " & stTrans.szQrFastIbanSender & Environment.NewLine
        textBuilder += "szQrFastIbanReceiver : " & stTrans.szQrFastIbanReceiver & Environment.NewLine
        textBuilder += "szQrFastSenderName : " & stTrans.szQrFastSenderName & Environment.NewLine
        textBuilder += "szQrFastReceiverName : " & stTrans.szQrFastReceiverName & Environment.NewLine
        textBuilder += "szQrFastReceiverPaticipantCode : " & stTrans.szQrFastReceiverPaticipantCode & Environment.NewLine

        textBuilder += Environment.NewLine & "szIDLEVersiyon : " & stTrans.szIDLEVersiyon & Environment.NewLine & Environment.NewLine

        ' Point and discount entries are listed up to each Count, so a Count of 0 prints only the
        ' header line.
        textBuilder += "Point Count : " & stTrans.stPoint.Count & Environment.NewLine
        For i As Integer = 0 To stTrans.stPoint.Count - 1
            textBuilder += " -- Amount : " & stTrans.stPoint.stPointInfo(i).Amount & Environment.NewLine
            textBuilder += " -- PointTypeCode : " & stTrans.stPoint.stPointInfo(i).PointTypeCode & Environment.NewLine
            textBuilder += " -- szBankSpecificResponseDesc : " & stTrans.stPoint.stPointInfo(i).szDescription & Environment.NewLine
        Next

        textBuilder += "Discount Count : " & stTrans.stDiscount.Count & Environment.NewLine
        For i As Integer = 0 To stTrans.stDiscount.Count - 1
            textBuilder += " -- Amount : " & stTrans.stDiscount.stDiscountInfo(i).Amount & Environment.NewLine
            textBuilder += " -- szBankSpecificResponseDesc : " & stTrans.stDiscount.stDiscountInfo(i).szDescription & Environment.NewLine
        Next
    End Sub


    ''' <summary>
    ''' Id 0 gives "Tanımlı değil" only when IsDefaultbankSet is True. Otherwise the name comes from
    ''' BankTable, e.g. 46 gives "AKBANK", and any id not in the table gives "UNKNOWN".
    ''' </summary>
    Public Function GetBankName(BankBkmId As UShort, IsDefaultbankSet As Boolean) As String
        If BankBkmId = 0 AndAlso IsDefaultbankSet Then
            Return "Tanımlı değil"
        End If

        If BankTable.ContainsKey(BankBkmId) Then
            Return BankTable(BankBkmId)
        End If
        Return "UNKNOWN"
    End Function

    ''' <summary>
    ''' Replaces the empty dictionary created at field initialization; called once from the
    ''' constructor, so GetBankName works from the first instance on.
    ''' </summary>
    Private Sub SetBankTable()
        BankTable = New Dictionary(Of UShort, String) From {
            {10, "ZİRAATBANK"},
            {12, "HALKBANK"},
            {15, "VAKIF"},
            {17, "CITIBANK"},
            {32, "TEB"},
            {46, "AKBANK"},
            {62, "GARANTI"},
            {64, "ISBANK"},
            {67, "YKB"},
            {111, "FINANS"},
            {103, "FINANS-OLD"},
            {123, "HSBC"},
            {134, "DENIZBANK"},
            {143, "AKTIFBANK"},
            {206, "TFKB"},
            {59, "SEKER"},
            {124, "ABank"},
            {901, "MAS"},
            {1067, "YKB METRO"},
            {3072, "!HALKBANK"},
            {9082, "WorldlinePAY"},
            {8083, "ÖdealPF"},
            {9081, "Paye"},
            {9080, "Setcard"},
            {9086, "Tepe"},
            {9068, "Multinet"},
            {9058, "Sodexo"},
            {9069, "Edenred"},
            {9070, "Metropol"}
        }
    End Sub
End Class
