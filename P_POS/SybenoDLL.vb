' Drives a fiscal receipt device through the GMPSmartDLLNet library: the constructor keeps the
' first interface handle, Ping_Eco and Esles check reachability and pair with the device, and
' FisBaslat or FaturaBaslat open a document whose reference is stored in ReferansNumarasi. Sale
' lines, footer messages and end-of-receipt steps are queued as hex strings in _bachList by
' BachListEkle and sent together by BachYaz, which packs them with GetBatchCommand. Payments,
' discounts, voids and closing act directly on ReferansNumarasi, and FisiKapat resets it to 0.
' Most public methods write into the shared _result field and return that same instance, so a
' result held by a caller changes on the next call. UrunYaz needs the list created by FisBaslat or
' FaturaBaslat, and FisBitir discards unsent lines, so queued items are flushed with BachYaz
' before finishing.
Imports Extensions

Public Class SybenoDLL
#Region "DEGISKENLER"
#Region "GENEL DEGISKENLER"
    ''' <summary>
    ''' ZNo and FNo are copied from the device ticket after OdemeNakitDiger succeeds, after FisBitir
    ''' reads the ticket back, and in BitmemisFisVarmi; otherwise they keep their last values.
    ''' </summary>
    Public ZNo As Integer
    Public FNo As UShort
    ''' <summary>
    ''' Set only by Esles and read by EslesmeKontrol, so pairing is attempted on demand and repeated
    ''' only while this is False.
    ''' </summary>
    Public Eslesti As Boolean
    ''' <summary>
    ''' Reference of the open document: FisBaslat and FaturaBaslat set it from FP3_Start, FisiKapat,
    ''' Raporlar and DepartmanGonder reset it to 0, and the payment, discount, void and batch calls
    ''' use it as their target.
    ''' </summary>
    Public ReferansNumarasi As ULong
    ''' <summary>
    ''' Stays 0 when the constructor finds no interface handle; Ping_Eco then returns the cleared
    ''' result without contacting the device.
    ''' </summary>
    Private ReadOnly _currentInterface As UInteger
    ''' <summary>
    ''' Never assigned after this initializer, so FisBaslat passes a length of 0 for it.
    ''' </summary>
    Private ReadOnly _tsmSign() As Byte = Nothing
    ''' <summary>
    ''' Receives ticket state from device calls; Yenim_stTicket replaces it with an empty structure
    ''' before most of them.
    ''' </summary>
    Private _mStTicket As GMPSmartDLLNet.ST_TICKET
    ''' <summary>
    ''' Pending batch entries as uppercase hex strings, each holding a 4-byte command type, a 2-byte
    ''' length and the payload; it stays Nothing until FisBaslat, FaturaBaslat, FisBitir or
    ''' FisBitirNakit creates it.
    ''' </summary>
    Private _bachList As ArrayList
#End Region
    ''' <summary>
    ''' Format of one payment inside Result.Odemeler: type, amount and bank id separated by commas
    ''' and ended by a semicolon.
    ''' </summary>
    Private Const OdemeDonus As String = "{0},{1},{2};"
    Private ReadOnly _cihazSeriNo As String
    Private ReadOnly _cihazIp As String
    Private _result As Result = New Result

#End Region
    Public Enum FaturaTipi
        FATURA
        E_FATURA
        E_ARSIV
    End Enum

#Region "CTOR"
    Public Sub New(cihazSeriNo As String, cihazIp As String)
        _cihazSeriNo = cihazSeriNo
        _cihazIp = cihazIp

        Dim arrays(19) As UInt32
        Dim uid(63) As Byte
        ' Only the first of up to 20 returned handles is kept; when the list call returns 0 or
        ' less, _currentInterface stays 0.
        If GMPSmartDLLNet.GMPSmartDLLNet.FP3_GetInterfaceHandleList(arrays, CUInt(arrays.Length)) > 0 Then
            GMPSmartDLLNet.GMPSmartDLLNet.FP3_GetInterfaceID(arrays(0), uid, CUInt(uid.Length))
            _currentInterface = arrays(0)
        End If
    End Sub
#End Region

#Region "FUNCTIONLAR"

#Region "BAGLANTI"
    ''' <summary>
    ''' Sends FP3_Echo with a 10-second timeout and retries at once on any non-zero code, so at most
    ''' six echoes are tried before Onay False is returned with the formatted error. Even the
    ''' success message goes through HataGoster, so it also carries the device serial number and IP.
    ''' </summary>
    Function Ping_Eco() As Result
        _result.Clear()
        If _currentInterface <= 0 Then Return _result

        Dim counter As Integer = 0
lbl:
        Dim stEchoOutputData As GMPSmartDLLNet.ST_ECHO = New GMPSmartDLLNet.ST_ECHO
        Dim retCode As UInteger = GMPSmartDLLNet.Json_GMPSmartDLL.FP3_Echo(_currentInterface, stEchoOutputData, 10000)
        If retCode <> 0 Then
            counter += 1
            If counter >= 6 Then
                _result.Mesaj = HataGoster(retCode, "Cihaza ulaşılamıyor <br> Çihaz bağlatısını <color=#ff0000>KONTROL<color> ediniz" & "{FP3_Echo}")
                _result.Onay = False : Return _result
            Else
                GoTo lbl
            End If
        End If
        _result.Mesaj = HataGoster(retCode, "Cihaz şu anda ulaşılabiliyor" & "{FP3_Echo}")
        _result.Onay = True : Return _result
    End Function

    ''' <summary>
    ''' Requires a successful Ping_Eco, then pairs with FP3_StartPairingInit using fixed
    ''' external-device fields and the current local date and time. Pairing is confirmed by reading
    ''' one TLV byte, and only then is Eslesti set True. With acikFisVarsaKapat it also probes with
    ''' FP3_Start and closes the open document when code 2080 comes back.
    ''' </summary>
    Function Esles(Optional acikFisVarsaKapat As Boolean = False) As Result
        _result = Ping_Eco()
        If Not _result.Onay Then Return _result

        Dim pairInputData As GMPSmartDLLNet.ST_GMP_PAIR = New GMPSmartDLLNet.ST_GMP_PAIR()

        pairInputData.szExternalDeviceBrand = "SYBENO"
        pairInputData.szExternalDeviceModel = "IWE280"
        pairInputData.szExternalDeviceSerialNumber = "12344567"
        pairInputData.szEcrSerialNumber = _cihazSeriNo
        pairInputData.szProcOrderNumber = "000001"
        Dim Saat As String = DateTime.Now.ToString("HH:mm:ss")
        Dim Tarih As String = DateTime.Now.ToString("dd.MM.yy")
        ' "dd.MM.yy" and "HH:mm:ss" are both eight characters, so taking positions 0, 3 and 6
        ' drops the separators and gives six digits in ddMMyy and HHmmss form.
        pairInputData.szProcDate = Tarih.Substring(0, 2) & Tarih.Substring(3, 2) & Tarih.Substring(6, 2)
        pairInputData.szProcTime = Saat.Substring(0, 2) & Saat.Substring(3, 2) & Saat.Substring(6, 2)


        Dim pairOutputData As GMPSmartDLLNet.ST_GMP_PAIR_RESP = New GMPSmartDLLNet.ST_GMP_PAIR_RESP
        Dim retCode As UInteger = GMPSmartDLLNet.Json_GMPSmartDLL.FP3_StartPairingInit(_currentInterface, pairInputData, pairOutputData, 60000)
        If retCode <> 0 Then
            _result.Mesaj = HataGoster(retCode, "Eşleşme yapılamadı" & "{FP3_StartPairingInit}")
            _result.Onay = False : Eslesti = False
            Return _result
        End If

        Threading.Thread.Sleep(100)

        Dim tagValue(0) As Byte
        Dim tagValueLen As Short = 0
        ' The one-byte buffer receives the TLV value; a first byte of 1 only shows a warning box,
        ' and pairing still counts as successful.
        retCode = GMPSmartDLLNet.GMPSmartDLLNet.FP3_GetTlvData(_currentInterface, CType(14675561, UInt32), tagValue, CType(tagValue.Length, Short), tagValueLen)
        If retCode = 0 Then
            If tagValue(0) = 1 Then
                MessageBox.Show("Uçuş modu açık lütfen kapatınız")
            End If
            Eslesti = True
            _result.Mesaj = "Eşleşti" : _result.Onay = True
        Else
            _result.Mesaj = HataGoster(retCode, "Eşleşme yapılamadı" & "{FP3_GetTlvData}")
            _result.Onay = False : Eslesti = False
            Return _result
        End If

        ' Without acikFisVarsaKapat the method ends here with the pairing result.
        If Not acikFisVarsaKapat Then Return _result

        Dim atom(23) As Byte

        For i As Integer = 0 To atom.Length - 1
            atom(i) = &HFF
        Next

        ' Called with a 24-byte array filled with 0xFF and no signature or tag data; only code
        ' 2080 leads to FisiKapat, which closes ReferansNumarasi.
        retCode = GMPSmartDLLNet.GMPSmartDLLNet.FP3_Start(_currentInterface, ReferansNumarasi, CType(0, Byte), atom, atom.Length, Nothing, 0, Nothing, 0, 60000)

        If retCode <> 2080 Then
            If retCode = 0 Then
                _result.Mesaj = "Eşleşti" : _result.Onay = True
            Else
                _result.Mesaj = HataGoster(retCode, "") : _result.Onay = True
            End If
        Else
            _result = FisiKapat()
            If Not _result.Onay Then Return _result
            _result.Mesaj = "Eşleşti" : _result.Onay = True
        End If

        Return _result
    End Function

    ''' <summary>
    ''' Esles runs only while Eslesti is False; its outcome reaches the caller only through Eslesti,
    ''' and _result is left as Esles set it.
    ''' </summary>
    Private Function EslesmeKontrol() As Boolean
        If Not Eslesti Then Esles()
        Return Eslesti
    End Function
#End Region

#Region "FİS"
    Private Sub YenibachList()
        _bachList = Nothing
        _bachList = New ArrayList()
    End Sub

    Private Sub Yenim_stTicket()
        _mStTicket = Nothing
        _mStTicket = New GMPSmartDLLNet.ST_TICKET
    End Sub

    ''' <summary>
    ''' Requires pairing, empties the pending batch and ticket, then calls FP3_Start until it
    ''' returns something other than 2080. Code 2080 voids and closes the returned reference and
    ''' tries again, and a failing close ends the loop with that result. On 0 the reference is
    ''' stored, the header of type tip is printed and FP3_OptionFlags is applied before success is
    ''' reported.
    ''' </summary>
    Function FisBaslat(Optional tip As GMPSmartDLLNet.TTicketType = GMPSmartDLLNet.TTicketType.PRN_TICKET) As Result
        If Not EslesmeKontrol() Then
            _result.Mesaj = "Eşleşme yok" : _result.Onay = False
            Return _result
        End If
        _result.Clear()
        YenibachList()
        Yenim_stTicket()
        Dim retCode As UInteger
        Dim tag As [Byte]() = New Byte() {&H54, &H54, &H54, &H54, &H54, &H54, &H54}
        Do
            Dim refNo As ULong = 0
            ' refNo is reset to 0 on each pass; if it comes back 0, FisIptal and FisiKapat below
            ' fall back to ReferansNumarasi.
            retCode = GMPSmartDLLNet.GMPSmartDLLNet.FP3_Start(_currentInterface, refNo, 0, New [Byte](23) {}, 24, _tsmSign, If(_tsmSign Is Nothing, 0, _tsmSign.Length), tag, 7, 10000)
            If retCode <> 2080 Then
                If retCode = 0 Then
                    ReferansNumarasi = refNo
                    retCode = GMPSmartDLLNet.GMPSmartDLLNet.FP3_TicketHeader(_currentInterface, ReferansNumarasi, tip, 60000)
                    If retCode <> 0 Then
                        _result.Mesaj = HataGoster(retCode, "Fiş başlığı basılamadı" & "{FP3_TicketHeader}")
                        _result.Onay = False : Return _result
                    Else
                        ' Leaves the loop for the option-flag step with retCode 0.
                        GoTo lbl
                    End If
                Else
                    _result.Mesaj = HataGoster(retCode, "Fiş başlatılamadı" & "{FP3_Start}")
                    _result.Onay = False : Return _result
                End If
            Else
                ' The void's result is overwritten by the close's, so only FisiKapat decides
                ' whether the loop retries.
                _result = FisIptal(refNo)
                _result = FisiKapat(refNo)
            End If
        Loop While _result.Onay = True
        Return _result
lbl:
        If retCode = 0 Then
            Dim flags As ULong = 0
            retCode = GMPSmartDLLNet.GMPSmartDLLNet.FP3_OptionFlags(_currentInterface, ReferansNumarasi, flags, CType(7, ULong), CType(0, ULong), 60000)

            If retCode <> 0 Then
                _result.Mesaj = HataGoster(retCode, "Fiş başlatılamadı" & "{FP3_OptionFlags}")
                _result.Onay = False : Return _result
            End If
        End If

        If retCode <> 0 Then
            retCode = GMPSmartDLLNet.GMPSmartDLLNet.FP3_Close(_currentInterface, ReferansNumarasi, 60000)
            If retCode <> 0 Then
                _result.Mesaj = HataGoster(retCode, "Fiş başlatılamadı" & "{FP3_OptionFlags}")
                _result.Onay = False : Return _result
            End If
        End If

        _result.Mesaj = "Fiş başlatıltı" : _result.Onay = True
        Return _result
    End Function

    ''' <summary>
    ''' Builds the invoice record first, then opens a document with FP3_Start, retrying after void
    ''' and close while code 2080 comes back, stores the reference, applies option flags, sends the
    ''' invoice with FP3_SetInvoice and prints an invoice header, where code 2078 is also accepted.
    ''' tip becomes the source byte through its enum value, so FATURA, E_FATURA and E_ARSIV give 0,
    ''' 1 and 2.
    ''' </summary>
    Function FaturaBaslat(tip As FaturaTipi, faturaNo As String, tc As String, vergiNo As String, Optional irsaliyelimi As Boolean = False) As Result
        If Not EslesmeKontrol() Then
            _result.Mesaj = "Eşleşme yok" : _result.Onay = False
            Return _result
        End If

        Dim pOptionFlags As ULong = 0
        Const pFlags As ULong = 0
        Dim invoiceInfo As GMPSmartDLLNet.ST_INVIOCE_INFO = New GMPSmartDLLNet.ST_INVIOCE_INFO With {
            .source = CByte(tip), .amount = 0, .currency = 949, .no = New Byte(24) {}
        }
        ' The number's bytes go into the 25-byte field, tc and vergiNo into 12-byte fields; a
        ' longer string makes Array.Copy throw.
        ConvertAscToBcdArray(faturaNo, invoiceInfo.no)

        invoiceInfo.tck_no = New Byte(11) {}
        ConvertAscToBcdArray(tc, invoiceInfo.tck_no)

        invoiceInfo.vk_no = New Byte(11) {}
        ConvertAscToBcdArray(vergiNo, invoiceInfo.vk_no)

        Dim dateTmp = Date.Now
        invoiceInfo.date = New Byte(2) {}
        ' Day, month and the last two year digits are joined into six digits and read two at a
        ' time as hex, so each byte shows two decimal digits (a day of 12 becomes 0x12);
        ' Array.Reverse then gives year, month, day order.
        ConvertstringToHexArray($"{dateTmp.Day.ToString().PadLeft(2, "0"c)}{dateTmp.Month.ToString().PadLeft(2, "0"c)}{dateTmp.Year.ToString().Substring(2, 2).PadLeft(2, "0"c)}", invoiceInfo.date)
        Array.Reverse(invoiceInfo.date)

        ' Bit 0 of flag marks the invoice when irsaliyelimi is True.
        If irsaliyelimi Then invoiceInfo.flag = invoiceInfo.flag Or &H1UI


        _result.Clear()
        YenibachList()
        Yenim_stTicket()

        Dim refNo As ULong
        Dim retCode As UInteger

lbl:
        ' refNo is reset before each attempt; a void or close that fails is returned instead of
        ' retrying.
        refNo = 0

        retCode = GMPSmartDLLNet.GMPSmartDLLNet.FP3_Start(_currentInterface, refNo, 0, GetUniqueIdByInterface(), 24, Nothing, 0, Nothing, 0, 60000)
        If retCode = 2080 Then
            _result = FisIptal(refNo)
            _result = FisiKapat(refNo)
            If _result.Onay Then
                GoTo lbl
            Else
                Return _result
            End If
        End If

        If retCode <> 0 Then
            _result.Mesaj = HataGoster(retCode, "Fatura başlatılamadı" & "{FP3_Start}")
            _result.Onay = False : Return _result
        End If

        ReferansNumarasi = refNo

        retCode = GMPSmartDLLNet.GMPSmartDLLNet.FP3_OptionFlags(_currentInterface, ReferansNumarasi, pOptionFlags, CType(7, ULong), pFlags, 60000)
        If retCode <> 0 Then
            _result.Mesaj = HataGoster(retCode, "Fatura başlatılamadı" & "{FP3_OptionFlags}")
            _result.Onay = False : Return _result
        End If

        retCode = GMPSmartDLLNet.Json_GMPSmartDLL.FP3_SetInvoice(_currentInterface, ReferansNumarasi, invoiceInfo, _mStTicket, 60000)
        If retCode <> 0 Then
            _result.Mesaj = HataGoster(retCode, "Fatura başlatılamadı" & "{FP3_SetInvoice}")
            _result.Onay = False : Return _result
        End If

        retCode = GMPSmartDLLNet.GMPSmartDLLNet.FP3_TicketHeader(_currentInterface, ReferansNumarasi, GMPSmartDLLNet.TTicketType.PRN_INVOICE, 60000)
        ' Code 2078 from the header call is treated like success.
        If retCode <> 0 AndAlso retCode <> 2078 Then
            _result.Mesaj = HataGoster(retCode, "Fatura başlatılamadı" & "{FP3_TicketHeader}")
            _result.Onay = False : Return _result
        End If
        _result.Mesaj = "Fatura başlatıldı" : _result.Onay = True
        Return _result
    End Function

    ''' <summary>
    ''' Packs one prepared command as bytes 0-3 the command type, bytes 4-5 the payload length, then
    ''' the payload, both numbers stored low byte first, and queues the hex form of all bufferLen +
    ''' 6 bytes. For commandType &amp;HFF8A89 and bufferLen 300 the entry starts "898AFF002C01".
    ''' </summary>
    Private Sub BachListEkle(commandName As String, commandType As Integer, bufferx() As Byte, bufferLen As Integer)
        Dim pValues(bufferLen + 6 - 1) As Byte

        Dim atom(3) As Byte : Dim atomLen As Integer = 0
        ' ToString("X2") gives "FF8A89" here; stringToByteArray reverses it to 89 8A FF, and the
        ' fourth byte of atom stays 0.
        stringToByteArray(commandType.ToString("X2"), atom, atomLen)
        Buffer.BlockCopy(atom, 0, pValues, 0, 4)

        Dim lengths(1) As Byte
        Dim lengthsLen As Integer = 0
        Dim x As String = bufferLen.ToString("X2")
        ' An odd digit count is padded so the hex splits into whole bytes: 300 is "12C", padded to
        ' "012C" and stored as 2C 01, while 20 gives the single byte 14 followed by 00.
        If x.Length Mod 2 = 1 Then x = "0" & x
        stringToByteArray(x, lengths, lengthsLen)
        Buffer.BlockCopy(lengths, 0, pValues, 4, 2)

        Buffer.BlockCopy(bufferx, 0, pValues, 6, bufferLen)

        _bachList.Add(ByteArrayToString(pValues, bufferLen + 6))
    End Sub

    ''' <summary>
    ''' Queues one sale line, plus a minus entry for sira when indirim is positive, without
    ''' contacting the device. When the queue holds 25 or more entries it is flushed through BachYaz
    ''' at once and that result is returned. fiyat and miktar go unchanged into amount and count,
    ''' tartili into the unit type and kacaBolunur into the count precision.
    ''' </summary>
    Function UrunYaz(sira As UShort, departman As Integer, fiyat As UInteger, miktar As UInteger, ad As String, Optional barkod As String = "", Optional tartili As Byte = 0, Optional indirim As Integer = 0, Optional kacaBolunur As Byte = 0) As Result
        _result.Clear()

        Dim saleItem As GMPSmartDLLNet.ST_ITEM = New GMPSmartDLLNet.ST_ITEM
        saleItem.type = 1
        saleItem.subType = 0
        ' departman is 1-based; department 1 becomes index 0.
        saleItem.deptIndex = CType(departman - 1, Byte)
        saleItem.amount = fiyat
        saleItem.currency = 949
        saleItem.count = miktar
        saleItem.unitType = tartili
        saleItem.pluPriceIndex = 0
        saleItem.countPrecition = kacaBolunur
        saleItem.name = ad
        saleItem.barcode = barkod


        Try
            Dim buffer(1024 - 1) As Byte
            Dim bufferLen As Integer = GMPSmartDLLNet.Json_GMPSmartDLL.prepare_ItemSale(buffer, buffer.Length, saleItem)
            BachListEkle("prepare_SetTaxFree", &HFF8A89, buffer, bufferLen)

            If indirim > 0 Then
                bufferLen = GMPSmartDLLNet.GMPSmartDLLNet.prepare_Minus(buffer, buffer.Length, indirim, sira)
                BachListEkle("prepare_Minus", &HFF8A89, buffer, bufferLen)
            End If

            ' One product can add two entries, so the queue may pass 25 before this flush.
            If _bachList.Count >= 25 Then
                _result = BachYaz("")
                If _result.Onay Then
                    YenibachList()
                End If
                Return _result
            End If
            _result.Mesaj = "Ürün eklendi" : _result.Onay = True
            Return _result
        Catch ex As Exception
            _result.Mesaj = ex.Message
            _result.Onay = False
            Return _result
        End Try
    End Function

    ''' <summary>
    ''' Turns the queue into TLV records with GetBatchCommand and walks them: tags FF8A89 and FF8B89
    ''' are sent with FP3_MultipleCommand against ReferansNumarasi, while FF8A80 and FF8B80 stop the
    ''' walk. A non-zero call code or a non-zero per-subcommand code fails the batch and leaves the
    ''' queue as it was. An empty queue returns Onay True with a "nothing to write" message; m only
    ''' changes the message wording.
    ''' </summary>
    Function BachYaz(sicilNo As String, Optional m As String = "Ürün") As Result
        _result.Clear()

        Dim retCode As UInteger = 0
        Dim sendBuf(1024 * 16 - 1) As Byte

        Dim pMultiReturnCode(1024 - 1) As GMPSmartDLLNet.ST_MULTIPLE_RETURN_CODE
        Dim pStTicket As GMPSmartDLLNet.ST_TICKET = New GMPSmartDLLNet.ST_TICKET()

        Dim tag As UInteger = 0
        Dim value As Byte() = New Byte(1024 * 16 - 1) {}
        Dim valueLen As UShort = 0
        Dim pOutMultiReturnCodeNum As UShort = &H200
        ' Every entry queued in this class uses &HFF8A89, so GetBatchCommand merges the whole
        ' queue into one TLV record and a single FP3_MultipleCommand call.
        Dim sendBufferLen As UShort = CUShort(GetBatchCommand(sendBuf))

        If sendBufferLen = 0 Then
            _result.Mesaj = $"Yazılacak {m} bulunamadı" & "{sendBufferLen == 0)}"
            _result.Onay = True : Return _result
        End If

        Dim i As UShort = 0
        ' Each pass reads tag, two-byte length and value starting at i and moves i past them; the
        ' loop also ends as soon as retCode becomes non-zero.
        Do While i < sendBufferLen AndAlso retCode = 0
            i += GMPSmartDLLNet.GMPSmartDLLNet.gmpReadTLVtag(tag, sendBuf, i)
            i += GMPSmartDLLNet.GMPSmartDLLNet.gmpReadTLVlen_HL(valueLen, sendBuf, i)

            Buffer.BlockCopy(sendBuf, CType(i, Integer), value, 0, CType(valueLen, Integer))
            i += valueLen
            Dim len As UShort = 0

            If tag = &HFF8A89 OrElse tag = &HFF8B89 Then
                retCode = GMPSmartDLLNet.Json_GMPSmartDLL.FP3_MultipleCommand(_currentInterface, ReferansNumarasi, pMultiReturnCode, pOutMultiReturnCodeNum, value, valueLen, pStTicket, 600000)
                pOutMultiReturnCodeNum += len
            ElseIf tag = &HFF8A80 OrElse tag = &HFF8B80 Then
                ' &HFFFF is non-zero, so these tags end the loop and the method reports
                ' HataGoster's text for that code.
                retCode = &HFFFFUI
                pOutMultiReturnCodeNum += len
            End If
        Loop

        If retCode <> 0 Then
            _result.Mesaj = HataGoster(retCode, "") : _result.Onay = False
            Return _result
        End If

        For j As Integer = 0 To pOutMultiReturnCodeNum - 1
            Dim ret_retCode(256 - 1) As Byte

            ' Slots that are Nothing, or whose subcommand index or subcommand is 0, are skipped;
            ' the first remaining slot with a non-zero retcode ends the method with its error.
            If pMultiReturnCode(j) IsNot Nothing AndAlso pMultiReturnCode(j).indexOfSubCommand <> 0 AndAlso pMultiReturnCode(j).subCommand <> 0 Then
                GMPSmartDLLNet.GMPSmartDLLNet.GetErrorMessage(pMultiReturnCode(j).retcode, ret_retCode)
                If pMultiReturnCode(j).retcode <> 0 Then
                    _result.Mesaj = HataGoster(pMultiReturnCode(j).retcode, "") : _result.Onay = False
                    Return _result
                End If
            End If
        Next

        ' The pending list is emptied only after the whole batch was accepted, so failed entries
        ' are kept for another try.
        YenibachList()
        _result.Mesaj = $"Toplu {m} yazdırıldı" : _result.Onay = True
        Return _result
    End Function

    ''' <summary>
    ''' Decodes each queued hex string, reads its tag and length, and appends its payload to a
    ''' running value; consecutive entries with the same tag share one TLV, and a tag change writes
    ''' the collected value with gmpSetTLV_HL. Returns the number of bytes written to sendBuffer, 0
    ''' for an empty queue.
    ''' </summary>
    Private Function GetBatchCommand(sendBuffer As Byte()) As Integer
        Dim tag As UInteger = 0
        Dim sendBufferLen As Integer = 0
        Dim value() As Byte = New Byte(1024 * 16 - 1) {}
        Dim valueLen As UShort = 0

        For Each tmpBych As String In _bachList
            Dim _sendBuffer(1024 - 1) As Byte : Dim sendLen As Integer = 0
            Dim tmpValueLen As UShort = 0
            ' stringToByteArray decodes the whole entry reversed, so its last four bytes are the
            ' command type and the two before them the length, now high byte first:
            ' "898AFF002C01..." ends with 01 2C 00 FF 8A 89, giving tag &HFF8A89 and length 300.
            stringToByteArray(tmpBych, _sendBuffer, sendLen)

            If sendLen <> 0 Then
                Dim tmpTag As UInteger
                Dim strTmp As String = String.Empty
                For i As Integer = sendLen - 4 To sendLen - 1
                    strTmp += _sendBuffer(i).ToString("X2")
                Next
                tmpTag = UInteger.Parse(strTmp, Globalization.NumberStyles.HexNumber)

                Dim strLen As String = String.Empty
                For i As Integer = sendLen - 6 To sendLen - 4 - 1
                    strLen += _sendBuffer(i).ToString("X2")
                Next
                tmpValueLen = UShort.Parse(strLen, Globalization.NumberStyles.HexNumber)

                ' The first entry's tag opens the first group.
                If tag = 0 Then tag = tmpTag

                If tag <> tmpTag Then
                    sendBufferLen += GMPSmartDLLNet.GMPSmartDLLNet.gmpSetTLV_HL(sendBuffer, sendBufferLen, CType(tag, UInteger), value, valueLen)
                    valueLen = 0
                    tag = tmpTag
                End If

                ' The entry is decoded again in stored order so the payload can be copied from
                ' offset 6.
                stringToByteArray_Rev(tmpBych, _sendBuffer, sendLen)
                Buffer.BlockCopy(_sendBuffer, 6, value, CType(valueLen, Integer), CType(tmpValueLen, Integer))
                valueLen += tmpValueLen
            End If
        Next

        ' Writes the last group, which the loop itself never emits.
        If valueLen <> 0 Then
            sendBufferLen += GMPSmartDLLNet.GMPSmartDLLNet.gmpSetTLV_HL(sendBuffer, sendBufferLen, CType(tag, UInteger), value, valueLen)
        End If
        Return sendBufferLen
    End Function

    ''' <summary>
    ''' Applies a subtotal discount of indirim straight to the device with FP3_Minus; lines still
    ''' waiting in _bachList reach the device only at the next BachYaz, after this discount.
    ''' </summary>
    Function AltIndirim(indirim As Integer) As Result
        _result.Clear()

        Yenim_stTicket()
        Dim retCode As UInteger = GMPSmartDLLNet.Json_GMPSmartDLL.FP3_Minus(_currentInterface, ReferansNumarasi, indirim, "İndirim", _mStTicket, &HFFFFUS, 60000)
        If retCode <> 0 Then
            _result.Mesaj = HataGoster(retCode, "") : _result.Onay = False
            Return _result
        End If
        _result.Mesaj = "İndirim yapıldı" : _result.Onay = True
        Return _result
    End Function

    ''' <summary>
    ''' Sends one payment of type tip for tutar with FP3_Payment and an Integer.MaxValue timeout; on
    ''' success ZNo and FNo are taken from the returned ticket. Only PMT_ING_POS_AIR_02 gets a
    ''' payment name.
    ''' </summary>
    Function OdemeNakitDiger(tutar As UInteger, tip As GMPSmartDLLNet.EPaymentTypes) As Result
        _result.Clear()
        Yenim_stTicket()

        Dim retCode As UInteger
        Dim pStPayment(0) As GMPSmartDLLNet.ST_PAYMENT_REQUEST
        For i As Integer = 0 To pStPayment.Length - 1
            pStPayment(i) = New GMPSmartDLLNet.ST_PAYMENT_REQUEST
        Next
        pStPayment(0).typeOfPayment = CUInt(tip)
        pStPayment(0).subtypeOfPayment = 0
        pStPayment(0).payAmount = tutar
        pStPayment(0).payAmountCurrencyCode = 949

        If tip = GMPSmartDLLNet.EPaymentTypes.PMT_ING_POS_AIR_02 Then
            pStPayment(0).paymentName = "SYBENO"
        End If

        retCode = GMPSmartDLLNet.Json_GMPSmartDLL.FP3_Payment(_currentInterface, ReferansNumarasi, pStPayment(0), _mStTicket, Integer.MaxValue)
        If retCode <> 0 Then
            _result.Mesaj = HataGoster(retCode, "Ödeme alınamadı" & "{FP3_Payment}" & tip.ToString() & "") : _result.Onay = False
            Return _result
        Else
            ZNo = _mStTicket.ZNo
            FNo = _mStTicket.FNo
            _result.Mesaj = "Ödeme alındı" : _result.Onay = True
            Return _result
        End If
    End Function

    ''' <summary>
    ''' Requires at least one payment application on the device, then requests a card payment of
    ''' tutar with bank id bankaId. taksitSayisi 0 selects subtype 1; any other value, such as 3,
    ''' selects subtype 2 with that installment count. An exception from FP3_Payment returns Mesaj
    ''' "1803", and code 2085 asks the cashier whether to retry, allowing one more attempt.
    ''' </summary>
    Function OdemeBanka(tutar As UInteger, Optional bankaId As UShort = 0, Optional taksitSayisi As Integer = 0) As Result
        _result.Clear()

        Dim retCode As UInteger
        Dim pApplicationNumber As Byte = 0
        Dim pNumberOfPaymentApplications As Byte = 0 ' out
        Dim pStPayment_ApplicationInfo(23) As GMPSmartDLLNet.ST_PAYMENT_APPLICATION_INFO ' out
        retCode = GMPSmartDLLNet.Json_GMPSmartDLL.FP3_GetPaymentApplicationInfo(_currentInterface, pApplicationNumber, pNumberOfPaymentApplications, pStPayment_ApplicationInfo, CByte(24))

        If retCode <> 0 Then
            _result.Mesaj = HataGoster(retCode, "") : _result.Onay = False
            Return _result
        End If

        If pNumberOfPaymentApplications = 0 Then
            _result.Mesaj = "Banka Ödeme uygulaması bulunamadı" : _result.Onay = False
            Return _result
        End If

        Dim pStPayment(0) As GMPSmartDLLNet.ST_PAYMENT_REQUEST
        For i As Integer = 0 To pStPayment.Length - 1
            pStPayment(i) = New GMPSmartDLLNet.ST_PAYMENT_REQUEST
        Next

        pStPayment(0).subtypeOfPayment = CType(If(taksitSayisi = 0, 1, 2), UInteger)
        Dim InstallmentCount As Integer = taksitSayisi
        Dim Bonus As Integer = 0

        pStPayment(0).typeOfPayment = CType(GMPSmartDLLNet.EPaymentTypes.PMT_BKM_CC, UInteger)
        pStPayment(0).payAmount = tutar
        pStPayment(0).payAmountBonus = CType(Bonus, UInteger)
        pStPayment(0).payAmountCurrencyCode = 949
        pStPayment(0).bankBkmId = bankaId
        pStPayment(0).numberOfinstallments = CType(InstallmentCount, UShort)
        pStPayment(0).transactionFlag = 0
        ' The fixed text is encoded with the system default encoding, and its byte count fills
        ' rawDataLen.
        pStPayment(0).rawData = Text.Encoding.Default.GetBytes("RawData from external application for the payment application")

        pStPayment(0).rawDataLen = CType(pStPayment(0).rawData.Length, UShort)
        Try
            retCode = GMPSmartDLLNet.Json_GMPSmartDLL.FP3_Payment(_currentInterface, ReferansNumarasi, pStPayment(0), _mStTicket, Integer.MaxValue)
        Catch ex As Exception
            _result.Mesaj = "1803"
            _result.Onay = False : Return _result
        End Try
        Select Case retCode
            Case 0
                _result.Mesaj = "Banka ödemesi alındı" : _result.Onay = True
                Return _result
            Case 2085
                If Sabitler.SorSoru("Ödeme başarısız tekrar denemek ister misiniz ?", "DIKKAT", "", False, False, True, "EVET", "HAYIR", 0) Then
                    retCode = GMPSmartDLLNet.Json_GMPSmartDLL.FP3_Payment(_currentInterface, ReferansNumarasi, pStPayment(0), _mStTicket, Integer.MaxValue)
                    If retCode = 0 Then
                        _result.Mesaj = "Banka ödemesi alındı" : _result.Onay = True
                        Return _result
                    Else
                        _result.Mesaj = HataGoster(retCode, "Banka ödemesi alınamadı" & "{FP3_Payment}") : _result.Onay = False
                        Return _result
                    End If
                End If
                _result.Mesaj = "Kasiyer tahsilattan vazgeçti " : _result.Onay = False
                Return _result
        End Select

        _result.Mesaj = HataGoster(retCode, "Banka ödemesi alınamadı" & "{FP3_Payment}") : _result.Onay = False
        Return _result

    End Function

    ''' <summary>
    ''' Checks that the device reports at least one VAS application, then sends a payment of type 8
    ''' for tutar, with yemekCekiId carried in bankBkmId.
    ''' </summary>
    Function OdemeYemekCeki(tutar As UInteger, Optional yemekCekiId As UShort = 0) As Result
        _result.Clear()
        Dim retCode As UInteger

        Dim pNumberOfVasApps As Byte = 24
        Dim pNumberOfVasAppsAvailable As Byte = 0
        Dim pVasAppInfo(23) As GMPSmartDLLNet.ST_PAYMENT_APPLICATION_INFO
        For i As Integer = 0 To pVasAppInfo.Length - 1
            pVasAppInfo(i) = New GMPSmartDLLNet.ST_PAYMENT_APPLICATION_INFO
        Next

        retCode = GMPSmartDLLNet.Json_GMPSmartDLL.FP3_GetVasApplicationInfo(_currentInterface, pNumberOfVasApps, pNumberOfVasAppsAvailable, pVasAppInfo, CUShort(8))
        If retCode <> 0 Then
            _result.Mesaj = HataGoster(retCode, "") : _result.Onay = False
            Return _result
        End If

        If pNumberOfVasAppsAvailable = 0 Then
            _result.Mesaj = "ÖKC Üzerinde Ödeme Uygulanaması Bulunamadı" : _result.Onay = False
            Return _result
        End If

        Dim pStPayment(0) As GMPSmartDLLNet.ST_PAYMENT_REQUEST
        For i As Integer = 0 To pStPayment.Length - 1
            pStPayment(i) = New GMPSmartDLLNet.ST_PAYMENT_REQUEST
        Next
        pStPayment(0).typeOfPayment = 8
        pStPayment(0).subtypeOfPayment = 0
        pStPayment(0).payAmount = tutar
        pStPayment(0).payAmountCurrencyCode = 949
        pStPayment(0).bankBkmId = yemekCekiId
        pStPayment(0).numberOfinstallments = 0
        retCode = GMPSmartDLLNet.Json_GMPSmartDLL.FP3_Payment(_currentInterface, ReferansNumarasi, pStPayment(0), _mStTicket, Integer.MaxValue)
        If retCode = 0 Then
            _result.Mesaj = "Yemek çeki ödemesi alındı" : _result.Onay = True
            Return _result
        Else
            _result.Mesaj = HataGoster(retCode, "Yemek çeki ödemesi alınamadı" & Chr(10)) : _result.Onay = False
            Return _result
        End If
    End Function

    ''' <summary>
    ''' Discards whatever is still queued, then queues totals and payments, the pre-MF block,
    ''' Mesajx's footer lines and the MF block, and sends them as one batch. After success it reads
    ''' the ticket back, copies ZNo and FNo and lists the payments in Odemeler. If FP3_GetTicket
    ''' fails, Onay stays True and Odemeler is empty.
    ''' </summary>
    Function FisBitir(Optional bakiye As String = "", Optional puanHediyeCeki As String = "", Optional cagriNo As String = "") As Result
        _result.Clear()
        Yenim_stTicket()
        YenibachList()

        Dim buffer(1024 - 1) As Byte
        Dim bufferLen As Integer = GMPSmartDLLNet.GMPSmartDLLNet.prepare_PrintTotalsAndPayments(buffer, buffer.Length)
        BachListEkle("prepare_PrintTotalsAndPayments", &HFF8A89, buffer, bufferLen)

        buffer = New Byte(1024 - 1) {}
        bufferLen = GMPSmartDLLNet.GMPSmartDLLNet.prepare_PrintBeforeMF(buffer, buffer.Length)
        BachListEkle("prepare_PrintBeforeMF", &HFF8A89, buffer, bufferLen)

        'bakiye2, puan hediye ceki veya qr kod gibi ihtiyacın varsa buraya yaz.
        Mesajx(bakiye, puanHediyeCeki, cagriNo, False, True)

        buffer = New Byte(1024 - 1) {}
        bufferLen = GMPSmartDLLNet.GMPSmartDLLNet.prepare_PrintMF(buffer, buffer.Length)
        BachListEkle("prepare_PrintMF", &HFF8A89, buffer, bufferLen)

        _result = BachYaz("", "Fiş sonu")
        If _result.Onay Then
            Dim retCode = GMPSmartDLLNet.Json_GMPSmartDLL.FP3_GetTicket(_currentInterface, ReferansNumarasi, _mStTicket, 60000)
            If _result.Onay AndAlso retCode = 0 Then
                ZNo = _mStTicket.ZNo
                FNo = _mStTicket.FNo

                Dim Odeme As String = ""

                If Not _mStTicket Is Nothing AndAlso Not _mStTicket.stPayment Is Nothing Then
                    ' Payments are read up to the first empty slot; a payment of type 1 and amount
                    ' 1500 without bank data adds "1,1500,;", and a bank payment also carries its
                    ' bankBkmId after the second comma.
                    For Each OdmTip As GMPSmartDLLNet.ST_PAYMENT In _mStTicket.stPayment
                        If OdmTip Is Nothing Then Exit For
                        Dim KartBankaID As String = ""
                        If Not OdmTip.stBankPayment Is Nothing Then
                            KartBankaID = OdmTip.stBankPayment.bankBkmId.ToString()
                        End If
                        Odeme += String.Format(OdemeDonus, OdmTip.typeOfPayment.ToString(), OdmTip.payAmount.ToString(), KartBankaID)
                    Next
                End If
                _result.Odemeler = Odeme
                Return _result
            Else
                _result.Odemeler = ""
                Return _result
            End If
        Else
            Return _result
        End If
    End Function

    ''' <summary>
    ''' Sends the same batch as FisBitir but does not read the ticket back: on success Odemeler is
    ''' built only from tutar as "1,&lt;tutar&gt;," and ZNo and FNo keep their earlier values.
    ''' </summary>
    Function FisBitirNakit(Optional bakiye As String = "", Optional puanHediyeCeki As String = "", Optional cagriNo As String = "", Optional tutar As String = "") As Result
        _result.Clear()
        Yenim_stTicket()
        YenibachList()

        Dim buffer(1024 - 1) As Byte
        Dim bufferLen As Integer = GMPSmartDLLNet.GMPSmartDLLNet.prepare_PrintTotalsAndPayments(buffer, buffer.Length)
        BachListEkle("prepare_PrintTotalsAndPayments", &HFF8A89, buffer, bufferLen)

        buffer = New Byte(1024 - 1) {}
        bufferLen = GMPSmartDLLNet.GMPSmartDLLNet.prepare_PrintBeforeMF(buffer, buffer.Length)
        BachListEkle("prepare_PrintBeforeMF", &HFF8A89, buffer, bufferLen)

        'bakiye2, puan hediye ceki veya qr kod gibi ihtiyacın varsa buraya yaz.
        Mesajx(bakiye, puanHediyeCeki, cagriNo, False, True)

        buffer = New Byte(1024 - 1) {}
        bufferLen = GMPSmartDLLNet.GMPSmartDLLNet.prepare_PrintMF(buffer, buffer.Length)
        BachListEkle("prepare_PrintMF", &HFF8A89, buffer, bufferLen)

        _result = BachYaz("", "Fiş sonu")
        If _result.Onay Then
            _result.Odemeler = $"1,{tutar},"
            Return _result
        Else
            Return _result
        End If

    End Function

    ''' <summary>
    ''' Builds the footer lines in order: a fixed thank-you, puanHediyeCeki, then cagriNo or, when
    ''' grafik is True and cagriNo is empty, a bitmap path, then bakiye and the cashier's initials
    ''' after "K : ". With bach the lines are queued as one entry; otherwise they are printed at
    ''' once on kapatilmamisFisNumarasi, or on ReferansNumarasi when that is 0. Any exception
    ''' returns False.
    ''' </summary>
    Function Mesajx(Optional bakiye As String = "", Optional puanHediyeCeki As String = "", Optional cagriNo As String = "", Optional grafik As Boolean = True, Optional bach As Boolean = True, Optional kapatilmamisFisNumarasi As ULong = 0) As Boolean
        Try
            Dim len As UShort = 2
            If bakiye.ExNotEmpty Then len += 1
            If cagriNo.ExNotEmpty Then len += 1
            If puanHediyeCeki.ExNotEmpty OrElse grafik Then len += 1

            Dim kasiyer = Sabitler.KullaniciAd.ExIlkHarfler
            If kasiyer.ExNotEmpty Then
                kasiyer = "K : " & kasiyer
                len += 1
            End If

            ' The same len sizes the array and is passed to the device as the message count.
            Dim tmpMsg(len - 1) As GMPSmartDLLNet.ST_USER_MESSAGE
            For i As Integer = 0 To tmpMsg.Length - 1
                tmpMsg(i) = New GMPSmartDLLNet.ST_USER_MESSAGE
            Next
            Dim index As Integer = 0

            Dim tmpMessage As String = "Teşekkür Ederiz"
            tmpMsg(index).flag = &H2010
            tmpMsg(index).message = tmpMessage
            ' Lengths are cast to Byte, so a message over 255 characters throws and Mesajx returns
            ' False.
            tmpMsg(index).len = CType(tmpMessage.Length, Byte)

            index += 1
            If puanHediyeCeki.ExNotEmpty Then
                tmpMsg(index).flag = &H2010
                tmpMsg(index).message = puanHediyeCeki
                tmpMsg(index).len = CType(puanHediyeCeki.Length, Byte)

                index += 1
            End If

            If cagriNo.ExNotEmpty Then
                tmpMsg(index).flag = &H10
                tmpMsg(index).message = cagriNo
                tmpMsg(index).len = CType(cagriNo.Length, Byte)

                index += 1
            ElseIf grafik Then
                tmpMsg(index).flag = &H410
                tmpMsg(index).message = "/Bitmap/INGEW.bmp"
                tmpMsg(index).len = CType("/Bitmap/INGEW.bmp".Length, Byte)

                index += 1
            End If

            If bakiye.ExNotEmpty Then
                tmpMsg(index).flag = &H2010
                tmpMsg(index).message = bakiye
                tmpMsg(index).len = CType(bakiye.Length, Byte)

                index += 1
            End If

            If kasiyer.ExNotEmpty Then
                tmpMsg(index).flag = &H14
                tmpMsg(index).message = kasiyer
                tmpMsg(index).len = CType(kasiyer.Length, Byte)
            End If


            If bach Then
                Dim buffer(1024 - 1) As Byte
                Dim bufferLen As Integer = GMPSmartDLLNet.Json_GMPSmartDLL.prepare_PrintUserMessage(buffer, buffer.Length, tmpMsg, len)
                BachListEkle("prepare_PrintUserMessage", &HFF8A89, buffer, bufferLen)
                Return True
            Else
                _mStTicket = New GMPSmartDLLNet.ST_TICKET
                ' _mStTicket is renewed and handed to the print call; the method returns True only
                ' for code 0.
                Return GMPSmartDLLNet.Json_GMPSmartDLL.FP3_PrintUserMessage(_currentInterface, If(kapatilmamisFisNumarasi > 0, kapatilmamisFisNumarasi, ReferansNumarasi), tmpMsg, len, _mStTicket, 60000) = 0
            End If
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Voids every line of kapaTilacakFis, or of ReferansNumarasi when 0 is passed, with
    ''' FP3_VoidAll; code &amp;H815 gets its own message. Callers in this class follow it with
    ''' FisiKapat.
    ''' </summary>
    Function FisIptal(Optional kapaTilacakFis As ULong = 0) As Result
        _result.Clear()
        Yenim_stTicket()
        If kapaTilacakFis = 0 Then kapaTilacakFis = ReferansNumarasi

        Dim retCode As UInteger = GMPSmartDLLNet.Json_GMPSmartDLL.FP3_VoidAll(_currentInterface, kapaTilacakFis, _mStTicket, 60000)
        If retCode <> 0 Then
            _result.Mesaj = HataGoster(retCode, If(retCode = &H815, "Ödeme yapılmış fiş iptal edilemez" & "{FP3_VoidAll}", "Fiş iptal edilemedi" & "{FP3_VoidAll}")) : _result.Onay = False
            Return _result
        End If
        _result.Mesaj = "Fiş iptal edildi" : _result.Onay = True
        Return _result
    End Function

    ''' <summary>
    ''' Voids the payment at index on ReferansNumarasi, waiting up to 600 seconds.
    ''' </summary>
    Function OdemeIptal(Optional index As UShort = 0) As Result
        _result.Clear()
        Yenim_stTicket()

        Dim retCode As UInteger = GMPSmartDLLNet.Json_GMPSmartDLL.FP3_VoidPayment(_currentInterface, ReferansNumarasi, index, _mStTicket, 600000)
        If retCode <> 0 Then
            _result.Mesaj = HataGoster(retCode, "Ödeme iptal edilemedi" & "{FP3_VoidPayment}") : _result.Onay = False
            Return _result
        End If
        _result.Mesaj = "Ödeme iptal edildi" : _result.Onay = True
        Return _result
    End Function

    ''' <summary>
    ''' Closes kapaTilacakFis, or ReferansNumarasi when 0 is passed, and on success sets
    ''' ReferansNumarasi to 0 even when another reference was closed. _result is not cleared first,
    ''' so Odemeler keeps its earlier value.
    ''' </summary>
    Function FisiKapat(Optional kapaTilacakFis As ULong = 0) As Result
        If kapaTilacakFis = 0 Then kapaTilacakFis = ReferansNumarasi

        Dim retCode As UInteger = GMPSmartDLLNet.GMPSmartDLLNet.FP3_Close(_currentInterface, kapaTilacakFis, 60000)
        If retCode <> 0 Then
            _result.Mesaj = HataGoster(retCode, "Açık fiş kapatılamadı" & "{FP3_Close}") : _result.Onay = False
            Return _result
        End If
        ReferansNumarasi = 0 : _result.Mesaj = "Açık fiş kapatıldı" : _result.Onay = True
        Return _result
    End Function
#End Region

#Region "METOTLAR"
    ''' <summary>
    ''' Copies str.Length bytes of the default-encoded text to the start of arr; arr must be at
    ''' least that long.
    ''' </summary>
    Private Sub ConvertAscToBcdArray(str As String, ByRef arr() As Byte)
        Array.Copy(Text.Encoding.Default.GetBytes(str), 0, arr, 0, str.Length)
    End Sub

    ''' <summary>
    ''' Reads s two characters at a time as hex bytes in order and copies them to the start of
    ''' outByteArr; s is expected to have even length, e.g. "000000088000" becomes 00 00 00 08 80
    ''' 00.
    ''' </summary>
    Private Shared Sub ConvertstringToHexArray(s As String, ByRef outByteArr() As Byte)
        Dim tmpKeyBuffer(CInt(s.Length / 2 - 1)) As Byte

        For i As Integer = 0 To tmpKeyBuffer.Length - 1
            Dim tmpPerHex As String = s.Substring(i * 2, 2)
            tmpKeyBuffer(i) = Convert.ToByte(tmpPerHex, 16)
        Next
        Array.Copy(tmpKeyBuffer, 0, outByteArr, 0, tmpKeyBuffer.Length)
    End Sub
    Private Function GetUniqueIdByInterface() As Byte()
        Return New Byte(23) {}
    End Function
    ''' <summary>
    ''' Codes 32 and 61447 return only their decimal text. Other codes are looked up with
    ''' GetErrorMessage and returned as markup: mesaj in bold red with any part in braces on its own
    ''' small line, then the code in hex, the lowercased device description, and the device serial
    ''' and IP. For 2080 the code line reads "0x0820".
    ''' </summary>
    Private Function HataGoster(hataKodu As UInteger, mesaj As String) As String
        Select Case hataKodu
            Case 32
                Return "32"
            Case 61447
                Return "61447"
        End Select

        Dim retErrMess(256 - 1) As Byte
        GMPSmartDLLNet.GMPSmartDLLNet.GetErrorMessage(hataKodu, retErrMess)

        Dim cihazbilgi = "<size=8>Cihaz seri no :" & _cihazSeriNo & " <br> Cihaz ip: " & _cihazIp & "</size>"
        Dim hataAciklama = "<size=8>Hata kodu     : 0x" & hataKodu.ToString("X2").PadLeft(4, "0"c) & "<br>" & "Hata açıklama : " & GMPSmartDLLNet.GMP_Tools.SetEncoding(retErrMess).Trim().ToLower().ToString & "</size>"

        Return "<size=12><b><color=#ff0000>" & mesaj.Replace("{", "<br><size=8><color=#ffffff>").Replace("}", "</color></size><br>") & "</color></b></size>" _
               & "<br><br><br>" _
               & hataAciklama _
               & cihazbilgi
    End Function
    ''' <summary>
    ''' Decodes a hex string into bytes in reverse order, e.g. "FF8A89" into 89 8A FF, and reports
    ''' the byte count through outByteArrLen; outByteArr must hold that many.
    ''' </summary>
    Private Sub stringToByteArray(s As String, outByteArr() As Byte, ByRef outByteArrLen As Integer)
        Dim tmpKeyBuffer(CInt(s.Length / 2 - 1)) As Byte
        For i As Integer = 0 To tmpKeyBuffer.Length - 1
            Dim tmpPerHex As String = s.Substring(i * 2, 2)
            tmpKeyBuffer(tmpKeyBuffer.Length - 1 - i) = Convert.ToByte(tmpPerHex, 16)
        Next

        outByteArrLen = tmpKeyBuffer.Length
        Array.Copy(tmpKeyBuffer, 0, outByteArr, 0, tmpKeyBuffer.Length)
    End Sub

    ''' <summary>
    ''' Returns the first bufferLen bytes as uppercase two-digit hex with no separators, the inverse
    ''' of stringToByteArray_Rev.
    ''' </summary>
    Private Function ByteArrayToString(buffer As [Byte](), bufferLen As Integer) As String
        Dim str As String = String.Empty
        For x As Integer = 0 To bufferLen - 1
            str += buffer(x).ToString("X2")
        Next
        Return str
    End Function

    ''' <summary>
    ''' Like stringToByteArray but keeps the byte order, so "FF8A89" gives FF 8A 89.
    ''' </summary>
    Private Sub stringToByteArray_Rev(s As String, outByteArr() As Byte, ByRef outByteArrLen As Integer)
        Dim tmpKeyBuffer(CInt(s.Length / 2 - 1)) As Byte
        For i As Integer = 0 To tmpKeyBuffer.Length - 1
            Dim tmpPerHex As String = s.Substring(i * 2, 2)
            tmpKeyBuffer(i) = Convert.ToByte(tmpPerHex, 16)
        Next
        outByteArrLen = tmpKeyBuffer.Length
        Array.Copy(tmpKeyBuffer, 0, outByteArr, 0, tmpKeyBuffer.Length)
    End Sub

    ''' <summary>
    ''' This decides what to do with a receipt left open. If the device total, pFisTutari and the
    ''' paid amount are all equal, printing is finished and Mesaj is "0"; if it cannot be finished, an error. If nothing is paid, or no
    ''' payment has a BKM bank id above 0, the receipt is voided and closed. When a bank payment
    ''' exists it is left untouched and an error is reported.
    ''' </summary>
    Public Function BitmemisFisVarmi(kapatilmamisFisNumarasi As ULong, pFisTutari As UInteger) As Result
        Yenim_stTicket()

        Dim pOptionFlags As ULong = 0
        ' A failure of FP3_OptionFlags or FP3_GetTicket on the given reference returns Onay False
        ' with an empty Odemeler.
        Dim retCode As UInteger = GMPSmartDLLNet.GMPSmartDLLNet.FP3_OptionFlags(_currentInterface, kapatilmamisFisNumarasi, pOptionFlags, CType(7, ULong), CType(0, ULong), 60000)
        If retCode = 0 Then
            retCode = GMPSmartDLLNet.Json_GMPSmartDLL.FP3_GetTicket(_currentInterface, kapatilmamisFisNumarasi, _mStTicket, 60000)
            If retCode = 0 Then
                ZNo = _mStTicket.ZNo
                FNo = _mStTicket.FNo

                Dim Odeme As String = ""

                Dim OdemeMiktari As UInteger = _mStTicket.TotalReceiptPayment
                Dim toplamTutar = _mStTicket.TotalReceiptAmount


                Dim inviomatPosVarmi As Boolean = False
                If Not IsNothing(_mStTicket?.stPayment) Then
                    For Each OdmTip In _mStTicket.stPayment
                        If IsNothing(OdmTip) Then Exit For
                        Dim KartBankaID As UShort = 0
                        If Not OdmTip.stBankPayment Is Nothing Then
                            KartBankaID = OdmTip.stBankPayment.bankBkmId
                            If KartBankaID > 0 Then
                                inviomatPosVarmi = True
                            End If
                        End If
                        ' Unlike FisBitir, bankBkmId is always written here, 0 when the payment
                        ' has no bank part.
                        Odeme += String.Format(OdemeDonus, OdmTip.typeOfPayment.ToString(), OdmTip.payAmount.ToString(), KartBankaID.ToString())
                    Next
                End If

                ' A device total of 2500 with pFisTutari 2500 and 2500 paid goes to completion;
                ' 2500 paid against a total of 3000 goes to the void branches.
                If toplamTutar = pFisTutari AndAlso pFisTutari = OdemeMiktari Then
                    ' Completion counts only when the MF step reached status 3.
                    If BitmemisFisVarsaTamamlamaya_calis(kapatilmamisFisNumarasi, _mStTicket) <> 3 Then
                        _result.Onay = False : _result.Mesaj = "Fiş tamamlanamadı" : _result.Odemeler = Odeme : Return _result
                    End If
                    _result.Onay = True : _result.Mesaj = "0" : _result.Odemeler = Odeme : Return _result
                Else
                    If OdemeMiktari = 0 Then
                        _result = FisIptal(kapatilmamisFisNumarasi)
                        ' The close's result is discarded; Onay is False with "FişVarTahsilatYok"
                        ' either way.
                        FisiKapat(kapatilmamisFisNumarasi)
                        _result.Onay = False : _result.Mesaj = "FişVarTahsilatYok" : _result.Odemeler = ""
                        Return _result
                    Else
                        If inviomatPosVarmi = False Then
                            ' A void or close that fails is returned with its own message.
                            _result = FisIptal(kapatilmamisFisNumarasi)
                            If _result.Onay Then _result = FisiKapat(kapatilmamisFisNumarasi)
                            If _result.Onay Then _result.Onay = False : _result.Mesaj = "FişFarklıBankaTahsilatiYok"
                            _result.Odemeler = ""
                            Return _result
                        Else
                            _result.Onay = False : _result.Mesaj = "-1|BankaTahsilatı vardı işlem yapılamadı" : _result.Odemeler = Odeme : Return _result
                        End If
                    End If
                End If
            Else
                _result.Mesaj = HataGoster(retCode, "Fiş kontrol edilemedi" & "{FP3_GetTicket}") : _result.Onay = False : _result.Odemeler = ""
                Return _result
            End If
        Else
            _result.Mesaj = HataGoster(retCode, "Fiş kontrol edilemedi" & "{FP3_OptionFlags}") : _result.Onay = False : _result.Odemeler = ""
            Return _result
        End If
    End Function

    ''' <summary>
    ''' Acts only when the ticket's total and payment are both positive and equal, printing totals
    ''' and payments, the pre-MF block and the MF block on the given reference and treating 0 or
    ''' 2080 as success at each step. status holds the number of the last step that succeeded, 0
    ''' when none did or nothing was attempted. Exceptions are shown in a message box and the status
    ''' reached so far is returned.
    ''' </summary>
    Public Function BitmemisFisVarsaTamamlamaya_calis(kapatilmamisFisNumarasi As ULong, mStTicket As GMPSmartDLLNet.ST_TICKET) As Integer
        Dim status As Integer = 0

        Try
            If Not mStTicket Is Nothing Then
                If mStTicket.TotalReceiptAmount > 0 AndAlso mStTicket.TotalReceiptPayment > 0 AndAlso mStTicket.TotalReceiptAmount = mStTicket.TotalReceiptPayment Then
                    Dim retCode As UInteger = GMPSmartDLLNet.GMPSmartDLLNet.FP3_PrintTotalsAndPayments(_currentInterface, kapatilmamisFisNumarasi, 60000)
                    If retCode = 0 OrElse retCode = 2080 Then status = 1
                    retCode = GMPSmartDLLNet.GMPSmartDLLNet.FP3_PrintBeforeMF(_currentInterface, kapatilmamisFisNumarasi, 60000)
                    If retCode = 0 OrElse retCode = 2080 Then status = 2
                    ' Footer lines are printed directly only when the pre-MF step returned exactly
                    ' 0.
                    If retCode = 0 Then Mesajx("", "", "", False, False, kapatilmamisFisNumarasi)
                    retCode = GMPSmartDLLNet.GMPSmartDLLNet.FP3_PrintMF(_currentInterface, kapatilmamisFisNumarasi, 600000)
                    If retCode = 0 OrElse retCode = 2080 Then status = 3
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        Return status
    End Function

    ''' <summary>
    ''' Runs the device report selected by funcFlag with sifre as supervisor password, optionally
    ''' limited to a Z number range and a date range; success resets ReferansNumarasi to 0. Without
    ''' pairing it returns _result as Esles left it.
    ''' </summary>
    Function Raporlar(funcFlag As Integer, Optional sifre As String = "0000", Optional ilkZno As Integer = 0, Optional sonZno As Integer = 0, Optional tarihKontrolu As Boolean = False, Optional baslangicTarihi As Date? = Nothing, Optional bitisTarihi As Date? = Nothing) As Result
        If Not EslesmeKontrol() Then Return _result

        Dim parameters As GMPSmartDLLNet.ST_FUNCTION_PARAMETERS = New GMPSmartDLLNet.ST_FUNCTION_PARAMETERS
        Dim mode As GMPSmartDLLNet.FunctionFlags = CType(funcFlag, GMPSmartDLLNet.FunctionFlags)

        ' The Z range is sent only when both bounds are positive.
        If ilkZno > 0 AndAlso sonZno > 0 Then
            parameters.ZNo_Start = Convert.ToUInt32(ilkZno)
            parameters.ZNo_Finish = Convert.ToUInt32(sonZno)
        End If

        parameters.supervisor = New Byte(12) {}

        ' The supervisor field has 13 bytes, so a longer password makes Array.Copy throw.
        Array.Copy(Text.Encoding.Default.GetBytes(sifre), parameters.supervisor, sifre.Length)

        ' Dates cover whole days, from 00:00:00 on the start day to 23:59:59 on the end day, with
        ' the year cut to its last two digits.
        If tarihKontrolu AndAlso baslangicTarihi.HasValue And bitisTarihi.HasValue Then
            parameters.date_Start.day = CType(baslangicTarihi.Value.Day, Byte)
            parameters.date_Start.month = CType(baslangicTarihi.Value.Month, Byte)
            parameters.date_Start.year = Convert.ToByte(baslangicTarihi.Value.Year.ToString().Substring(2, 2))
            parameters.time_Start.hour = 00
            parameters.time_Start.minute = 00
            parameters.time_Start.second = 00
            parameters.date_Finish.day = CType(bitisTarihi.Value.Day, Byte)
            parameters.date_Finish.month = CType(bitisTarihi.Value.Month, Byte)
            parameters.date_Finish.year = Convert.ToByte(bitisTarihi.Value.Year.ToString().Substring(2, 2))
            parameters.time_Finish.hour = 23
            parameters.time_Finish.minute = 59
            parameters.time_Finish.second = 59
        End If

        Dim retCode As UInteger = GMPSmartDLLNet.Json_GMPSmartDLL.FP3_FunctionReports(_currentInterface, CType(mode, Integer), parameters, 120000)
        If retCode = 0 Then
            ReferansNumarasi = 0 : _result.Mesaj = "Rapor alındı" : _result.Onay = True
            Return _result
        Else
            _result.Mesaj = HataGoster(retCode, "Rapor alınamadı" & "{FP3_FunctionReports}") : _result.Onay = False
            Return _result
        End If
    End Function

    ''' <summary>
    ''' After pairing, sets the ticket limit, rewrites the receipt header from baslik, reads tax
    ''' rates and departments, and sends 12 departments built from dt. baslik needs at least 10
    ''' elements, and element 9 is applied only when non-empty. Code 2417 from the header or
    ''' department step asks for a Z report; an empty sifre skips FP3_SetDepartments and reports
    ''' &amp;HF00B. Without pairing it returns Onay False.
    ''' </summary>
    Function DepartmanGonder(dt As DataTable, baslik As String(), Optional ticketLimit As String = "88000", Optional sifre As String = "0000") As Result
        If EslesmeKontrol() Then
            Dim pValueTaxRates(7) As GMPSmartDLLNet.ST_TAX_RATE
            Dim pValueDepts(11) As GMPSmartDLLNet.ST_DEPARTMENT
            Dim retCode As UInteger
            Dim limitValue(5) As Byte
            ' ticketLimit is left-padded to 12 digits and packed two digits per byte: "88000"
            ' becomes "000000088000" and then the six bytes 00 00 00 08 80 00.
            ConvertstringToHexArray(ticketLimit.PadLeft(12, "0"c), limitValue)
            retCode = GMPSmartDLLNet.GMPSmartDLLNet.FP3_SetTlvData(_currentInterface, 14675284UI, limitValue, CUShort(6))
            If retCode <> 0 Then
                _result.Mesaj = HataGoster(retCode, "Fiyat limiti ayarlanamdı" & "{FP3_SetTlvData}") : _result.Onay = False
                Return _result
            End If

            Dim pStTicketHeader As GMPSmartDLLNet.ST_TICKET_HEADER = New GMPSmartDLLNet.ST_TICKET_HEADER

            Dim pHeaderReturnCode As UShort = 0
            Dim pOutNumberOfHeaderLines As UShort = 0
            retCode = GMPSmartDLLNet.Json_GMPSmartDLL.FP3_GetTicketHeader(_currentInterface, &HFFUS, pStTicketHeader, pHeaderReturnCode, 60000)
            If retCode <> 0 Then
                _result.Mesaj = HataGoster(retCode, "Başlık bilgileri okunamadı" & "{FP3_GetTicketHeader}") : _result.Onay = False
                Return _result
            End If

            pStTicketHeader.szMerchName1 = baslik(0)
            pStTicketHeader.szMerchName2 = baslik(1)
            pStTicketHeader.szMerchAddr1 = baslik(2)
            pStTicketHeader.szMerchAddr2 = baslik(3)
            pStTicketHeader.szMerchAddr3 = baslik(4)
            pStTicketHeader.VATOffice = baslik(5)
            pStTicketHeader.VATNumber = baslik(6)
            pStTicketHeader.MersisNo = baslik(7)
            pStTicketHeader.TicariSicilNo = baslik(8)
            If baslik(9) <> "" Then
                pStTicketHeader.WebAddress = baslik(9)
            End If
            retCode = GMPSmartDLLNet.Json_GMPSmartDLL.FP3_FunctionChangeTicketHeader(_currentInterface, sifre, pHeaderReturnCode, pOutNumberOfHeaderLines, pStTicketHeader, 600000)

            If retCode = 2417 Then
                _result.Mesaj = HataGoster(retCode, "Programı kapatıp Kasadan <size=24><color=#ff0000>Z</color></size> raporu almalısınız") : _result.Onay = False
                Return _result
            End If

            ' Code 2080 from the header change is accepted like success.
            If retCode <> 0 AndAlso retCode <> 2080 Then
                _result.Mesaj = HataGoster(retCode, "Başlıklar gönderilemedi" & "{FP3_FunctionChangeTicketHeader}") : _result.Onay = False
                Return _result
            End If

            Dim pNumberOfTaxRates As Integer = 0
            Dim pOutNumberOfTaxRates As Integer = 0

            Dim pNumberOfDept As Integer = 0
            Dim pOutNumberOfDept As Integer = 0

            retCode = GMPSmartDLLNet.Json_GMPSmartDLL.FP3_GetTaxRates(_currentInterface, pOutNumberOfTaxRates, pNumberOfTaxRates, pValueTaxRates, 8)
            If retCode <> 0 Then
                _result.Mesaj = HataGoster(retCode, "Kdvler alınamadı" & "{FP3_GetTaxRates}") : _result.Onay = False
                Return _result
            End If

            retCode = GMPSmartDLLNet.Json_GMPSmartDLL.FP3_GetDepartments(_currentInterface, pOutNumberOfDept, pNumberOfDept, pValueDepts, 12)
            If retCode <> 0 Then
                _result.Mesaj = HataGoster(retCode, "Departmanlar alınamadı" & "{FP3_GetDepartments}") : _result.Onay = False
                Return _result
            End If

            ' All 12 slots are replaced after reading, so departments not named by a row of dt are
            ' sent as new empty structures.
            For i As Integer = 0 To pValueDepts.Length - 1
                pValueDepts(i) = New GMPSmartDLLNet.ST_DEPARTMENT
            Next

            For Each rw As DataRow In dt.Rows
                ' KASA_DEPARTMAN_NO is 1-based and must be 1 to 12 to fit pValueDepts.
                Dim DeptNo As Integer = Convert.ToInt32(rw("KASA_DEPARTMAN_NO")) - 1
                Dim DeptName As String = Convert.ToString(rw("AD"))
                ' The rate is scaled by 100 and matched against the device's taxRate values, so a
                ' KDV_PAREKENDE of 18 looks for 1800; no match leaves tax index 0.
                Dim Kdv As UShort = Convert.ToUInt16(Convert.ToDecimal(rw("KDV_PAREKENDE")) * 100D)

                Dim indexTaxRateSet As Integer = 0
                For j As Integer = 0 To pNumberOfTaxRates - 1
                    If pValueTaxRates(j).taxRate = Kdv Then
                        indexTaxRateSet = j
                        Exit For
                    End If
                Next
                pValueDepts(DeptNo).u8TaxIndex = Convert.ToByte(indexTaxRateSet)
                pValueDepts(DeptNo).szDeptName = DeptName
                pValueDepts(DeptNo).iUnitType = CType([Enum].Parse(GetType(GMPSmartDLLNet.EItemUnitTypes), "ITEM_NUMBER", True), GMPSmartDLLNet.EItemUnitTypes)
                ' Every department gets price 100, unit ITEM_NUMBER, currency CURRENCY_TL and the
                ' largest possible limit.
                pValueDepts(DeptNo).u64Price = Convert.ToUInt64(100)
                pValueDepts(DeptNo).iCurrencyType = CType([Enum].Parse(GetType(GMPSmartDLLNet.ECurrency), "CURRENCY_TL", True), GMPSmartDLLNet.ECurrency)
                pValueDepts(DeptNo).u64Limit = ULong.MaxValue
            Next

            retCode = &HF00BUI
            If sifre <> "" Then retCode = GMPSmartDLLNet.Json_GMPSmartDLL.FP3_SetDepartments(_currentInterface, pValueDepts, CType(12, Byte), sifre)

            Select Case retCode
                Case 0
                    ReferansNumarasi = 0 : _result.Mesaj = "Departmanlar gönderildi" : _result.Onay = True
                    Return _result
                Case 2417
                    _result.Mesaj = HataGoster(retCode, "Programı kapatıp Kasadan <size=24><color=#ff0000>Z</color></size> raporu almalısınız") : _result.Onay = False
                    Return _result
                Case Else
                    _result.Mesaj = HataGoster(retCode, "Departmanlar gönderilemedi" & "{FP3_SetDepartments}") : _result.Onay = False
                    Return _result
            End Select
        End If
        _result.Onay = False : Return _result
    End Function

#End Region

#End Region
End Class
