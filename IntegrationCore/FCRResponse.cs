/*
 * Decodes response packets from a fiscal cash register into typed result objects. Every public
 * Parse method passes ParseResponse three things: the raw bytes, the message id it expects and one
 * tag callback. ParseResponse checks the header, walks the tag-length-value items and handles the
 * sequence, date, time and response-code tags itself. It passes every other tag to the callback
 * together with the result object to fill. Each callback reads fixed-offset fields, mostly BCD
 * numbers and fixed-width strings through UtilGMP, and reports where the next item starts. The
 * outcome is kept in parseError, which the Parse methods return or copy onto their result;
 * sequence, terminal date and response code also stay on the instance after the call.
 */
using System;
using System.Collections.Generic;
using System.Net.NetworkInformation;
using System.Net.Sockets;
using System.Text;

namespace IntegrationCore
{
    /// <summary>
    /// FCR_N3 fiscal printer protocole response parser
    /// </summary>
    internal class FCRResponse
    {
        /// <summary>
        /// Response messageId(4Byte)
        /// </summary>
        int messageId;
        /// <summary>
        /// Filled by ParseResponse from the first three bytes of the packet and then compared with
        /// the id the calling Parse method expects.
        /// </summary>
        internal int MessageId
        {
            get { return messageId; }
            set { messageId = value; }
        }
        /// <summary>
        /// Response message length
        /// </summary>
        int messageLength;
        internal int MessageLength
        {
            get { return messageLength; }
            set { messageLength = value; }
        }
        /// <summary>
        /// messageHeader
        /// </summary>
        string termSerialInTG;
        internal string TermSerialInTG
        {
            get { return termSerialInTG; }
            set { termSerialInTG = value; }
        }
        /// <summary>
        /// Terminal sequence
        /// </summary>
        int sequence;
        /// <summary>
        /// Taken from the terminal-sequence tag as a three-byte BCD number. It keeps its previous
        /// value when a response has no such tag, because ParseResponse resets only parseError.
        /// </summary>
        internal int Sequence
        {
            get { return sequence; }
            set { sequence = value; }
        }
        /// <summary>
        /// Terminal date
        /// </summary>
        DateTime terminalDate;
        /// <summary>
        /// The date tag sets this and the date-time tag then adds a time to it, so a packet must
        /// carry the date before the time. Otherwise the time is added to whatever date the
        /// instance already held.
        /// </summary>
        internal DateTime TerminalDate
        {
            get { return terminalDate; }
            set { terminalDate = value; }
        }
        /// <summary>
        /// System date
        /// </summary>
        DateTime systemDate;
        internal DateTime SystemDate
        {
			get { return this.systemDate; }
			set { this.systemDate = value; }
		}
        /// <summary>
        /// Response of details
        /// </summary>
        List<byte> detail;
        /// <summary>
        /// Starts as an empty list from the constructor; none of the tag parsing in this class adds
        /// to it.
        /// </summary>
        internal List<byte> Details
        {
            get { return detail; }
            set { detail = value; }
        }
        string responseCode;
        /// <summary>
        /// Two characters read from the response-code tag. "00" means no error, and ParseResponse
        /// maps any other value onto FcrError.
        /// </summary>
        internal string ResponseCode
        {
            get { return responseCode; }
            set { responseCode = value; }
        }
        /// <summary>
        /// parsing sirasinda herhangi bir problem olursa
        /// </summary>
        FcrError parseError;
        /// <summary>
        /// Reset to None at the start of each ParseResponse call and returned or copied by every
        /// Parse method. OnFiscalReferenceTag also writes it directly.
        /// </summary>
        internal FcrError ParsingError
        {
            get { return parseError; }
            set { parseError = value; }
        }
		/// <summary>
		/// Only the detail list is created here; all other state is filled by parsing.
		/// </summary>
		internal FCRResponse()
		{
			this.detail = new List<byte>();
        }

        /// <summary>
        /// Contract for tag callbacks: index points at the first value byte, tagLen bytes are known
        /// to lie within len, outIndex must be set past whatever the callback consumed, and
        /// objToFill is the result object the caller created. A returned error is recorded only if
        /// no earlier error exists.
        /// </summary>
        private delegate FcrError OnUnknownTag(byte[] data, int index, out int outIndex, int tag, int tagLen, object objToFill);

        /// <summary>
        /// Validates the header of one packet and walks its items, storing a problem in parseError
        /// and returning it. Each stage runs only while parseError is still None, so a bad length
        /// skips the id check and a wrong id skips item parsing. len is the count of valid bytes,
        /// which may be fewer than the array holds.
        /// </summary>
        private FcrError ParseResponse(byte[] response, int len, int expectedMsgId, OnUnknownTag onUnknownTag, object objToFill)
        {
            // Cleared first so an error from an earlier packet parsed by this instance does not
            // carry into this result.
            this.parseError = FcrError.None;
			int index = 0;

			if (FcrError.None == this.parseError)
            {//total message should have at least 5 bytes
                // Fewer than 5 bytes cannot hold the id and a length. A len beyond the array end
                // would let the loop read past the buffer. A null array is also stopped here
                // before any read.
                if (null == response || 5 > len || len > response.Length)
                {
                    this.parseError = FcrError.InvalidMessagePacket;
                }
            }
            if (FcrError.None == this.parseError)
            {//parsing messageId
                // The id takes three bytes. A mismatch means the reply belongs to another command,
                // and the items are left unparsed.
                this.MessageId = UtilGMP.ByteArrayToHex(response, index, 3); //2 to 3 GMP
                if (expectedMsgId != MessageId)
                {
                    this.parseError = FcrError.UnexpectedMessageId;
                }
                else
                {//parsing messageLength
                    index += 3;
                    // GetLength reads the encoded length after the id and moves index past it, so
                    // index now points at the first item.
                    int messageLen = UtilGMP.GetLength(response, index, out index);
                    // The declared length may not exceed what follows the three id bytes: with len
                    // 40, a declared 38 fails while 37 passes. A smaller declared length is
                    // accepted, and the loop below still runs to len rather than to the declared
                    // end.
                    if (messageLen > len - 3) // gmp
                    {//check len
                        this.parseError = FcrError.InvalidMessageLen;
                    }
                }
            }
            if (FcrError.None == this.parseError)
            {//read each item
                // The fixed-size reads here and in the callbacks can run past the buffer or meet
                // malformed text. IndexOutOfRangeException, ArgumentException (including its
                // out-of-range subclass) and FormatException are turned into InvalidMessagePacket.
                // Other exception types are not caught, for example an InvalidCastException from a
                // callback given the wrong result type.
                try
                {
                    // Each pass reads one tag and its length, then a case or the callback moves
                    // index past the value. The loop ends when index reaches len, or at the first
                    // bad block length.
                    while (index < len)
                    {
                        int tag = UtilGMP.GetTag(response, index, out index);
                        // tagLen is the declared size of the value that starts at the updated
                        // index.
                        int tagLen = UtilGMP.GetLength(response, index, out index);
                        // A negative length or one running past len is refused before any value
                        // byte is read; at index 30 with len 40, a tagLen of 11 is refused while
                        // 10 passes.
                        if (0 > tagLen || tagLen > len - index)
                        {
                            this.parseError = FcrError.InvalidBlockLen;
                            break;
                        }
                        switch (tag)
                        {
                            case (int)fcrResponseTag.rspTagTerminalSequence:
								// The sequence is a three-byte BCD value, and index moves by a
								// fixed 3 rather than by tagLen.
								this.sequence = UtilGMP.ConvertBcdToInt(response, index, 3);
								index += 3;
                                break;
                            case (int)fcrResponseTag.rspTagTerminalNumDate:
                                // GetDateFromBcd returns the date and passes the position after it
                                // back through its out parameter.
                                this.terminalDate = UtilGMP.GetDateFromBcd(response, index, out index);
                                break;
                            case (int)fcrResponseTag.rspTagTerminalNumDateTime:
                                // The time is added onto terminalDate, so the result is a full
                                // timestamp only if the date tag came earlier in this packet.
                                this.terminalDate = UtilGMP.AddTimeFromBcd(response, index, out index, this.terminalDate);
                                break;
                            case (int)fcrResponseTag.rspTagResponseCode:
                                // Two bytes decoded with UtilGMP's default encoding into the
                                // textual response code.
                                this.responseCode = UtilGMP.DefaultEncoding.GetString(response, index, 2);
                                // A non-"00" code sets parseError unconditionally, replacing any
                                // earlier error. It does not stop the loop, so later items are
                                // still handed to the callback.
                                if (false == this.responseCode.Equals("00"))
                                {
									// A code with a non-'0' first character and a second character
									// at or above 'A' becomes first digit times 100 plus the
									// letter's distance from 'A': "1A" gives 100 and "2C" gives
									// 202. Any other code is read as a decimal number, so "05"
									// gives 5. A code such as "0A" makes Convert.ToInt32 throw
									// FormatException, which the handlers below turn into
									// InvalidMessagePacket.
									if ('0' != this.responseCode[0]
										&& this.responseCode[1] >= 'A')
									{
										this.parseError = (FcrError)(((this.responseCode[0] - 48) * 100)
											+ (this.responseCode[1] - 65));
									}
									else
									{
										this.parseError = (FcrError)Convert.ToInt32(this.responseCode);
									}
								}
								// The code always consumes two bytes, whatever tagLen says.
								index += 2;
                                break;
                            default:
								// Tags not handled above go to the callback, which must set index
								// past the value. Its error is kept only when nothing failed
								// earlier, so the first problem found wins over later callback
								// errors.
								if (null != onUnknownTag)
								{
									FcrError tagError = onUnknownTag(response, index, out index, tag, tagLen, objToFill);
									if (FcrError.None != tagError && FcrError.None == this.parseError)
									{
										this.parseError = tagError;
									}
								}
								else
								{
									// Without a callback, the value is skipped by its declared
									// length.
									index += tagLen;
								}
								break;
                        }
                    }
                }
                catch (IndexOutOfRangeException)
                {
                    this.parseError = FcrError.InvalidMessagePacket;
                }
                catch (ArgumentException)
                {
                    this.parseError = FcrError.InvalidMessagePacket;
                }
                catch (FormatException)
                {
                    this.parseError = FcrError.InvalidMessagePacket;
                }
            }
            // The same value stays in parseError, which is what the Parse methods below read after
            // this call.
            return this.parseError;
        }


        /// <summary>
        /// Callback for replies whose values are not needed. It skips each tag by its declared
        /// length and never reports an error.
        /// </summary>
        private FcrError OnDefaultMsgTag(byte[] data, int index, out int outIndex, int tag, int tagLen, object dummyObj)
        {
            outIndex = index;
            outIndex += tagLen;
            return FcrError.None;
        }

        /// <summary>
        /// Fills a FiscalReference from the fiscal-reference reply; objFiscalRef must be a
        /// FiscalReference or the cast throws. Each case moves offset past what it read, and the
        /// final position goes back through outIndex.
        /// </summary>
        private FcrError OnFiscalReferenceTag(byte[] data, int offset, out int outIndex, int tag, int tagLen, object objFiscalRef)
        {
            FiscalReference fiscalReference = (FiscalReference)objFiscalRef;
            FcrError returnError = FcrError.None;

            outIndex = offset;
            switch (tag)
            {
                case (int)fcrResponseTag.rspTagFRFiscalAndLastDocNo:
                    // The block holds an 11-byte fiscal id, a 2-byte BCD last Z number and a
                    // 3-byte BCD last document number, 16 bytes in all. A shorter block sets the
                    // instance parseError directly instead of returning an error.
                    if (16 > tagLen)
                    {
                        this.parseError = FcrError.InvalidBlockLen;
                    }
                    else
                    {
                        fiscalReference.FiscalId = UtilGMP.DefaultEncoding.GetString(data, offset, 11);
                        offset += 11;

                        fiscalReference.LastZNo = UtilGMP.ConvertBcdToInt(data, offset, 2);
                        offset += 2;

                        fiscalReference.LastDocNo = UtilGMP.ConvertBcdToInt(data, offset, 3);
                        offset += 3;
                    }
                    break;
                case (int)fcrResponseTag.rspTagFRVatGroupVersion:
                    // Version and reference tags are BCD numbers whose width is the tag length
                    // itself.
                    fiscalReference.VatGrpVersion = UtilGMP.ConvertBcdToInt(data, offset, tagLen);
                    offset += tagLen;
                    break;
                case (int)fcrResponseTag.rspTagFRSectionVersion:
                    fiscalReference.SectionVersion = UtilGMP.ConvertBcdToInt(data, offset, tagLen);
                    offset += tagLen;
                    break;
                case (int)fcrResponseTag.rspTagFRProductVersion:
                    fiscalReference.ProductVersion = UtilGMP.ConvertBcdToInt(data, offset, tagLen);
                    offset += tagLen;
                    break;
                case (int)fcrResponseTag.rspTagFRSaleReferenceNr:
                    fiscalReference.SaleReferenceNr = UtilGMP.ConvertBcdToInt(data, offset, tagLen);
                    offset += tagLen;
                    break;
                case (int)fcrResponseTag.rspTagFRBankListVersion:
                    // One BCD count byte is followed by 26-byte records: a 2-byte BCD bank id and
                    // a 24-byte name. Two banks use 1 + 2 × 26 = 53 bytes, and offset advances by
                    // the records read rather than by tagLen.
                    int desBnkCount1 = UtilGMP.ConvertBcdToInt(data, offset, 1);
                    offset += 1;
                    for (int i = 0; i < desBnkCount1; i++)
                    {
                        int id = UtilGMP.ConvertBcdToInt(data, offset, 2);
                        offset += 2;
                        String name = UtilGMP.DefaultEncoding.GetString(data, offset, 24);
                        offset += 24;
                        BankInfo bnk = new BankInfo(id, name);
                        fiscalReference.BankInfo.Add(bnk);
                    }
                    break;
                case (int)fcrResponseTag.rspTagFRBankListVersionEx:
                    // Same layout as the plain bank list. Both tags append to the same BankInfo
                    // list, so a reply carrying both yields the combined entries.
                    int desBnkCount2 = UtilGMP.ConvertBcdToInt(data, offset, 1);
                    offset += 1;
                    for (int i = 0; i < desBnkCount2; i++)
                    {
                        int id2 = UtilGMP.ConvertBcdToInt(data, offset, 2);
                        offset += 2;
                        String name2 = UtilGMP.DefaultEncoding.GetString(data, offset, 24);
                        offset += 24;
                        BankInfo bnk2 = new BankInfo(id2, name2);
                        fiscalReference.BankInfo.Add(bnk2);
                    }
                    break;
                default:
                    // Other tags are skipped by their declared length so the following tags stay
                    // aligned.
                    offset += tagLen;
                    break;
            }

            outIndex = offset;
            return returnError;
        }

        /// <summary>
        /// Fills a CardInfoResponse. The bank-card block is a fixed 53-byte record: a 2-byte BCD
        /// acquirer id, one status byte, three 6-byte BCD point values with two decimals and a
        /// 32-byte hash.
        /// </summary>
        private FcrError OnCardInfoTag(byte[] data, int offset, out int outIndex, int tag, int tagLen, object objCardInfoRef)
        {
            CardInfoResponse cir = (CardInfoResponse)objCardInfoRef;
            FcrError returnError = FcrError.None;

            outIndex = offset;
            switch (tag)
            {
                case (int)fcrResponseTag.rspTagCrdInfoBankCardInfo:
                    cir.AcquirerId = UtilGMP.ConvertBcdToInt(data, offset, 2);
                    offset += 2;

                    // Only a raw byte value of 1 counts as success; any other value gives false.
                    cir.IsSuccess = data[offset] == 1;
                    offset += 1;

                    cir.PointsA = UtilGMP.ConvertBcdToDecimal(data, offset, 6, 2);
                    offset += 6;
                    cir.PointsB = UtilGMP.ConvertBcdToDecimal(data, offset, 6, 2);
                    offset += 6;
                    cir.PointsC = UtilGMP.ConvertBcdToDecimal(data, offset, 6, 2);
                    offset += 6;
                    // Each hash byte becomes two upper-case hex digits, so 32 bytes give a
                    // 64-character string. It is appended to PanHash, and string concatenation
                    // treats a null start as empty.
                    for (int i = 0; i < 32; i++) //must be 32 byte
                    {
                        cir.PanHash = cir.PanHash + String.Format("{0:X2}", data[offset + i]);
                    }
                    offset += 32;
                    break;
                default:
                    offset += tagLen;
                    break;
            }

            outIndex = offset;
            return returnError;
        }

        /// <summary>
        /// Fills a SeparatedResponse. Summary, detail and prompt blocks are copied out as arrays of
        /// tagLen bytes and parsed by the response object itself. The two id tags both go to its
        /// reference number.
        /// </summary>
        private FcrError OnSeparatedSaleTag(byte[] data, int offset, out int outIndex, int tag, int tagLen, object objCardInfoRef)
        {
            SeparatedResponse sr = (SeparatedResponse)objCardInfoRef;
            FcrError returnError = FcrError.None;

            outIndex = offset;
            switch (tag)
            {
                case (int)fcrResponseTag.rspTagCrdSrvSummaryInfo:
                    byte[] summaryData = UtilGMP.GetBytesFromOffset(data, offset, tagLen);
                    sr.ParseSummaryDetail(summaryData);
                    offset += tagLen;
                    break;
                case (int)fcrResponseTag.rspTagCrdSrvDetailInfo:
                    byte[] detailData = UtilGMP.GetBytesFromOffset(data, offset, tagLen);
                    sr.ParseErrorDetail(detailData);
                    offset += tagLen;
                    break;
                case (int)fcrResponseTag.rspTagFRSaleReferenceNr:
                case (int)fcrResponseTag.rspTagCrdSrvDetailId:
                    // Both id tags share this path: a BCD number tagLen bytes wide handed to
                    // SetReferenceNumber.
                    int ID = UtilGMP.ConvertBcdToInt(data, offset, tagLen);
                    sr.SetReferenceNumber(ID);
                    offset += tagLen;
                    break;
                case (int)fcrResponseTag.rspTagCrdSrvPromtRequest:
                    byte[] promtData = UtilGMP.GetBytesFromOffset(data, offset, tagLen);
                    sr.PromtRequest(promtData);
                    offset += tagLen;
                    break;
                default:
                    offset += tagLen;
                    break;
            }

            outIndex = offset;
            return returnError;
        }
        
        /// <summary>
        /// Reads only the sale reference number from a sale-request reply into ResultDetails; every
        /// other tag is skipped by length.
        /// </summary>
        private FcrError OnSaleRequestTag(
            byte[] data,
            int offset,
            out int outIndex,
            int tag,
            int tagLen,
            object objResultDetails)
        {
            ResultDetails resultDetails = (ResultDetails)objResultDetails;

            FcrError returnError = FcrError.None;

            outIndex = offset;
            switch (tag)
            {
                case (int)fcrResponseTag.rspTagFRSaleReferenceNr:
                    resultDetails.SaleRefNr = UtilGMP.ConvertBcdToInt(data, offset, tagLen);
                    offset += tagLen;
                    break;
                default:
                    offset += tagLen;
                    break;
            }

            outIndex = offset;
            return returnError;
        }

        /// <summary>
        /// Fills a BankResponse. Unlike the other callbacks, it moves outIndex directly: the
        /// reference case advances by tagLen, while the extension case advances by exactly the
        /// bytes it reads.
        /// </summary>
        private FcrError OnBankOperationTag(
            byte[] data,
            int offset,
            out int outIndex,
            int tag,
            int tagLen,
            object objBankResponse)
        {
			BankResponse bankResponse = (BankResponse)objBankResponse;

            FcrError returnError = FcrError.None;

            outIndex = offset;
            switch (tag)
            {
                case (int)fcrResponseTag.rspTagCrdSrvRefId:
                    // The reference is a 12-byte string; any further bytes in the value are passed
                    // over by the tagLen step.
                    bankResponse.ReferenceNr = UtilGMP.DefaultEncoding.GetString(data, offset, 12);
                    outIndex += tagLen;
                    break;
                case (int)fcrResponseTag.rspTagCrdSrvBaTranExData:
                    // The extension record is 47 bytes: 3-byte BCD batch and STAN numbers, then
                    // 12, 6, 15 and 8 bytes of text for RRN, authorization, merchant and terminal
                    // codes. No acquirer id is read from this block, so 0 is passed.
                    BankPaymentExtention bankPaymentEx = new BankPaymentExtention(0);

                    bankPaymentEx.BatchNo = UtilGMP.ConvertBcdToInt(data, outIndex, 3);
                    outIndex += 3;
                    bankPaymentEx.StanNo = UtilGMP.ConvertBcdToInt(data, outIndex, 3);
                    outIndex += 3;
                    bankPaymentEx.BankRRN = UtilGMP.DefaultEncoding.GetString(data, outIndex, 12);
                    outIndex += 12;
                    bankPaymentEx.AuthCode = UtilGMP.DefaultEncoding.GetString(data, outIndex, 6);
                    outIndex += 6;
                    bankPaymentEx.MerchantCode = UtilGMP.DefaultEncoding.GetString(data, outIndex, 15);
                    outIndex += 15;
                    bankPaymentEx.TerminalCode = UtilGMP.DefaultEncoding.GetString(data, outIndex, 8);
                    outIndex += 8;
                    bankResponse.BankPayExt = bankPaymentEx;
                    break;
                default:
                    outIndex += tagLen;
                    break;
            }

            return returnError;
        }

        /// <summary>
        /// This and the other short Parse methods check only the header and response code for one
        /// message id. They skip every item value and return the resulting error.
        /// </summary>
        internal FcrError ParseKeyLock(byte[] response, int len)
        {
            this.ParseResponse(
                response,
                len,
                (int)fcrMsgIds.rspCommandKeyLock,
                OnDefaultMsgTag,
                null);

            return this.parseError;
        }

        internal FcrError ParseOpenDrawer(byte[] response, int len)
        {
            this.ParseResponse(
                response,
                len,
                (int)fcrMsgIds.rspCommandOpenDrawer,
                OnDefaultMsgTag,
                null);

            return this.parseError;
        }

        /// <summary>
        /// The result object is created first so the callback has a target. The parse outcome is
        /// then copied into it, and it is returned even on failure, holding whatever fields were
        /// filled before the error.
        /// </summary>
        internal FiscalReference ParseFiscalReference(byte[] response, int len)
        {
            FiscalReference fiscalReference = new FiscalReference();

            this.ParseResponse(
                response,
                len,
                (int)fcrMsgIds.rspCommandFiscalRef,
                OnFiscalReferenceTag,
                fiscalReference);

            // Copied from the shared field after ParseResponse, so the FiscalReference carries the
            // same error the instance now holds.
            fiscalReference.ResponseError = this.parseError;
 
            return fiscalReference;
        }

        internal FcrError ParseSettingDownload(byte[] response, int len)
        {
            this.ParseResponse(
                response,
                len,
                (int)fcrMsgIds.rspCommandKeyLock,
                OnDefaultMsgTag,
                null);

            return this.parseError;
        }

        /// <summary>
        /// Returns ResultDetails holding the sale reference number, if one was present, plus the
        /// parse error passed through SetResponseError.
        /// </summary>
        internal ResultDetails ParseSaleRequest(byte[] response, int len)
        {
            ResultDetails resultDetails = new ResultDetails();
            this.ParseResponse(
                response,
                len,
                (int)fcrMsgIds.rspCommandSaleRequest,
                OnSaleRequestTag,
                resultDetails);

            resultDetails.SetResponseError(this.ParsingError);
            return resultDetails;
        }

        /// <summary>
        /// Decodes a sale-result reply into ResultDetails. Every case ends with outIndex set to
        /// offset + tagLen, so how much a case reads does not move where the next tag begins. Cases
        /// that step through outIndex use it only as a working cursor.
        /// </summary>
        private FcrError OnSaleResultTag(
            byte[] data,
            int offset,
            out int outIndex,
            int tag,
            int tagLen,
            object objResultDetails)
        {
            ResultDetails resultDetails = (ResultDetails)objResultDetails;

            FcrError returnError = FcrError.None;
            outIndex = offset;
            switch (tag)
            {
                // The reference number is passed over here without being stored.
                case (int)fcrResponseTag.rspTagFRSaleReferenceNr:
                    offset += tagLen;
                    break;
                // Receipt and Z tags share one layout. It starts with the fiscal id (11), the Z
                // number (2) and the receipt number (3) in BCD, then a date and time. Receipt, Z
                // and ERU numbers follow, then the totals, payment records and card numbers.
                case (int)fcrResponseTag.rspTagFRReceiptNr:
                case (int)fcrResponseTag.rspTagFRZNr:
                    outIndex = offset;
                    resultDetails.FiscalId
                        = UtilGMP.DefaultEncoding.GetString(data, outIndex, 11);

                    outIndex += 11;

                    int ZNo = UtilGMP.ConvertBcdToInt(data, outIndex, 2);
                    outIndex += 2;
                    int ReceiptNo = UtilGMP.ConvertBcdToInt(data, outIndex, 3);
                    outIndex += 3;

                    resultDetails.SetZNo(ZNo);
                    resultDetails.SetDocNo(ReceiptNo);

                    resultDetails.ReceiptDate
                        = UtilGMP.GetDateFromBcd(data, outIndex, out outIndex);
                    resultDetails.ReceiptDate
                        = UtilGMP.AddTimeFromBcd(data, outIndex, out outIndex, resultDetails.ReceiptDate);
                    
                    // The receipt and Z numbers are read a second time after the timestamp and
                    // handed to the same setters again, together with the ERU number.
                    ReceiptNo = UtilGMP.ConvertBcdToInt(data, outIndex, 3);
                    outIndex += 3;
                    ZNo = UtilGMP.ConvertBcdToInt(data, outIndex, 2);
                    outIndex += 2;
                    
                    int EruNo = UtilGMP.ConvertBcdToInt(data, outIndex, 2);
                    outIndex += 2;

                    resultDetails.SetZNo(ZNo);
                    resultDetails.SetDocNo(ReceiptNo);
                    resultDetails.SetEruNo(EruNo);

                    // Each total is a 6-byte BCD value with two implied decimals: the twelve
                    // digits 000000012345 stand for 123.45.
                    resultDetails.SaleAmount = UtilGMP.ConvertBcdToDecimal(data, outIndex, 6, 2);
                    outIndex += 6;
                    resultDetails.VatAmount = UtilGMP.ConvertBcdToDecimal(data, outIndex, 6, 2);
                    outIndex += 6;
                    resultDetails.CashPayment = UtilGMP.ConvertBcdToDecimal(data, outIndex, 6, 2);
                    outIndex += 6;
                    resultDetails.CardTotalPayment = UtilGMP.ConvertBcdToDecimal(data, outIndex, 6, 2);
                    outIndex += 6;
                    resultDetails.OtherPayTotal = UtilGMP.ConvertBcdToDecimal(data, outIndex, 6, 2);
                    outIndex += 6;
                    resultDetails.WalletPayment = UtilGMP.ConvertBcdToDecimal(data, outIndex, 6, 2);
                    outIndex += 6;
                    // The foreign-currency total is a 2-byte BCD type code plus a 6-byte amount,
                    // combined into one ExchangePayment.
                    int exchangeType = UtilGMP.ConvertBcdToInt(data, outIndex, 2);
                    outIndex += 2;
                    Decimal exchageAmount = UtilGMP.ConvertBcdToDecimal(data, outIndex, 6, 2);
                    outIndex += 6;
                    resultDetails.ExchangeTotalPayInTL = new ExchangePayment(exchangeType, exchageAmount);
                    resultDetails.SubtotalDiscount = UtilGMP.ConvertBcdToDecimal(data, outIndex, 6, 2);
                    outIndex += 6;
                    resultDetails.BankTotalDiscount = UtilGMP.ConvertBcdToDecimal(data, outIndex, 6, 2);
                    outIndex += 6;
                    resultDetails.BankTotalCommission = UtilGMP.ConvertBcdToDecimal(data, outIndex, 6, 2);
                    outIndex += 6;

                    // A one-byte BCD count of bank payment records follows. Each record is 30
                    // bytes: acquirer (2), operation type (1), installments (1), points (6),
                    // currency (2), amount (6), issuer discount (6) and a 6-byte card number.
                    int numberOfBankError = UtilGMP.ConvertBcdToInt(data, outIndex, 1);
                    outIndex += 1;

                    for (int i = 0; i < numberOfBankError; i++)
                    {
                        BankPayment payment = new BankPayment();

                        payment.AcquirerId = UtilGMP.ConvertBcdToInt(data, outIndex, 2);
                        outIndex += 2;
                        payment.OperationType = UtilGMP.ConvertBcdToInt(data, outIndex, 1);
                        outIndex += 1;
                        payment.Installment = UtilGMP.ConvertBcdToInt(data, outIndex, 1);
                        outIndex += 1;
                        payment.PointsToUse = UtilGMP.ConvertBcdToDecimal(data, outIndex, 6, 2);
                        outIndex += 6;
                        payment.CurrencyCode = UtilGMP.ConvertBcdToInt(data, outIndex, 2);
                        outIndex += 2;
                        payment.Amount = UtilGMP.ConvertBcdToDecimal(data, outIndex, 6, 2);
                        outIndex += 6;
                        payment.SetIssuerDiscount(UtilGMP.ConvertBcdToDecimal(data, outIndex, 6, 2));
                        outIndex += 6;


                        string splittedCardNo = "";
                        // Each of the six card bytes becomes two hex digits, and a zero byte
                        // becomes the masked text "** **** ". For example, bytes 45 12 34 00 00 78
                        // give "451234** **** ** **** 78".
                        for (int cardIndex = 0; cardIndex < 6; cardIndex++)
                        {
                            if (data[outIndex] == 0)
                            {
                                splittedCardNo = splittedCardNo + "** ****" + " ";
                            }
                            else
                            {
                                splittedCardNo = splittedCardNo + Convert.ToString(data[outIndex], 16).PadLeft(2, '0');
                            }
                            outIndex += 1;
                        }
                        payment.SetCardNo(splittedCardNo);

                        resultDetails.BankPayments.Add(payment);
                    }

                    offset += tagLen;
                    break;
                // A BCD count byte is followed by 7-byte entries: a 1-byte id and a 6-byte amount.
                // Three entries take 1 + 3 × 7 = 22 bytes.
                case (int)fcrResponseTag.rspTagFRADDExchangeTypes:
                    int exchangeCount = UtilGMP.ConvertBcdToInt(data, outIndex, 1);
                    outIndex += 1;
                    for (int i = 0; i < exchangeCount; i++)
                    {
                        int exchangeId = UtilGMP.ConvertBcdToInt(data, outIndex, 1);
                        outIndex += 1;
                        Decimal exchangeVal = UtilGMP.ConvertBcdToDecimal(data, outIndex, 6, 2);
                        outIndex += 6;
                        ExchangePayment ep = new ExchangePayment(exchangeId, exchangeVal);
                        resultDetails.ExchangePayments.Add(ep);
                    }

                    offset += tagLen;
                    break;

                case (int)fcrResponseTag.rspTagFRADDOtherPayment:
                    // Other payments use the same count-plus-7-byte layout as the exchange entries
                    // above.
                    int otherCount = UtilGMP.ConvertBcdToInt(data, outIndex, 1);
                    outIndex += 1;
                    for (int i = 0; i < otherCount; i++)
                    {
                        int otherId = UtilGMP.ConvertBcdToInt(data, outIndex, 1);
                        outIndex += 1;
                        Decimal otherVal = UtilGMP.ConvertBcdToDecimal(data, outIndex, 6, 2);
                        outIndex += 6;
                        OtherPayment op = new OtherPayment(otherId, otherVal);
                        resultDetails.OtherPayments.Add(op);
                    }

                    offset += tagLen;
                    break;
                
                // A BCD count byte is followed by 98-byte records. Each holds acquirer (1), batch
                // (3), STAN (3), three 6-byte point values, RRN (12), authorization code (6),
                // merchant (15), terminal (8) and a 32-byte hash.
                case (int)fcrResponseTag.rspTagFRADDBankPayData:
                    outIndex = offset;
                    int payCount = UtilGMP.ConvertBcdToInt(data, outIndex, 1);
                    // A fresh list is assigned, so a second tag of this kind in the same packet
                    // replaces the first one's entries.
                    resultDetails.BankPayExtentions = new List<BankPaymentExtention>();
                    outIndex += 1;
                    for (int i = 0; i < payCount; i++)
                    {
                        int acquirerId = UtilGMP.ConvertBcdToInt(data, outIndex, 1);
                        outIndex += 1;

                        BankPaymentExtention bankPaymentEx = new BankPaymentExtention(acquirerId);

                        bankPaymentEx.BatchNo = UtilGMP.ConvertBcdToInt(data, outIndex, 3);
                        outIndex += 3;
                        bankPaymentEx.StanNo = UtilGMP.ConvertBcdToInt(data, outIndex, 3);
                        outIndex += 3;
                        bankPaymentEx.PointA = UtilGMP.ConvertBcdToDecimal(data, outIndex, 6, 2);
                        outIndex += 6;
                        bankPaymentEx.PointB = UtilGMP.ConvertBcdToDecimal(data, outIndex, 6, 2);
                        outIndex += 6;
                        bankPaymentEx.PointC = UtilGMP.ConvertBcdToDecimal(data, outIndex, 6, 2);
                        outIndex += 6;
                        bankPaymentEx.BankRRN = UtilGMP.DefaultEncoding.GetString(data, outIndex, 12);
                        outIndex += 12;
                        bankPaymentEx.AuthCode = UtilGMP.DefaultEncoding.GetString(data, outIndex, 6);
                        outIndex += 6;
                        bankPaymentEx.MerchantCode = UtilGMP.DefaultEncoding.GetString(data, outIndex, 15);
                        outIndex += 15;
                        bankPaymentEx.TerminalCode = UtilGMP.DefaultEncoding.GetString(data, outIndex, 8);
                        outIndex += 8;

                        for (int i2 = 0; i2 < 32; i2++) //must be 32 byte
                        {
                            // The hash is built by appending hex pairs, the same way as in
                            // OnCardInfoTag.
                            bankPaymentEx.PanHash = bankPaymentEx.PanHash + String.Format("{0:X2}", data[outIndex + i2]);
                        }
                        outIndex += 32;

                        resultDetails.BankPayExtentions.Add(bankPaymentEx);
                    }
                    offset += tagLen;
                    break;

                // Bank error messages are 104-byte entries: a 2-byte BCD acquirer id, two bytes
                // shown as four hex digits and 100 bytes of text. The do-while reads at least one
                // entry and stops once itemOffset reaches tagLen, so a tagLen of 208 yields two
                // entries and 150 also yields two.
                case (int)fcrResponseTag.rspTagFRAddErrMessage:
                    int itemOffset = 0;
                    outIndex = offset;
                    List<BankRespCode> codeList = new List<BankRespCode>();
                    do
                    {
                        BankRespCode item = new BankRespCode();
                        item.AcquireId = UtilGMP.ConvertBcdToInt(data, outIndex + itemOffset, 2);
                        itemOffset += 2;
                        item.ErrorCode = String.Format("{0:X2}{1:X2}", data[outIndex + itemOffset], data[outIndex + itemOffset + 1]);
                        itemOffset += 2;
                        item.ErrorMsg = UtilGMP.DefaultEncoding.GetString(data, outIndex + itemOffset, 100);
                        itemOffset += 100;
                        codeList.Add(item);
                    } while (itemOffset < tagLen);
                    resultDetails.BankRespCodes = codeList;
                    offset += tagLen;
                    break;

                case (int)fcrResponseTag.rspTagFRAddVatGroupDetails:
                    int index1 = 0, vatItemCount;
                    outIndex = offset;
                    resultDetails.VatGrpDetails = new List<VatGrpDetails>();
                    vatItemCount = UtilGMP.ConvertBcdToInt(data, outIndex, 1);
                    outIndex += 1;
                    for (index1 = 0; index1 < vatItemCount; index1++)
                    {
                        // The rate is a 2-byte BCD value divided by 100 with integer division, so
                        // 1800 gives 18 and 850 gives 8. Each entry is 14 bytes: rate, base and
                        // VAT amount.
                        int vatRate = UtilGMP.ConvertBcdToInt(data, outIndex, 2) / 100;
                        outIndex += 2;
                        decimal vatBase = UtilGMP.ConvertBcdToDecimal(data, outIndex, 6, 2);
                        outIndex += 6;
                        decimal vatValue = UtilGMP.ConvertBcdToDecimal(data, outIndex, 6, 2);
                        outIndex += 6;
                        VatGrpDetails grpDetails = new VatGrpDetails(vatRate, vatBase, vatValue);
                        resultDetails.VatGrpDetails.Add(grpDetails);
                    }
                    offset += tagLen;
                    break;

                case (int)fcrResponseTag.rspTagFRKeyLockStatus:
                    // Only a first byte of 1 means locked; the rest of the value is passed over by
                    // tagLen.
                    resultDetails.CrKeyLocked = (data[outIndex] == 1);
                    offset += tagLen;
                    break;

                default:
                    offset += tagLen;
                    break;
            }

            outIndex = offset;
            return returnError;
        }
        /// <summary>
        /// Fills a ZResponse. Block parsers that may throw are wrapped, so a failure becomes
        /// ZCouldNotBeParsed for that tag. ParseResponse records that error only if none exists
        /// yet, and parsing carries on with the next tag.
        /// </summary>
        private FcrError OnXZReportTag(
            byte[] data,
            int offset,
            out int outIndex,
            int tag,
            int tagLen,
            object objZResponse)
        {
            ZResponse zResponse = (ZResponse)objZResponse;
            FcrError returnError = FcrError.None;

            outIndex = offset;
            switch (tag)
            {
                case (int)fcrResponseTag.rspTagFRZReportInfo:

                    try
                    {
                        // ZDetail reads straight from the shared buffer at offset. The extension
                        // and cashier blocks below are first copied into arrays of exactly tagLen
                        // bytes.
                        ZDetail zDetail = new ZDetail(data, offset);
                        zResponse.SetZBlock(zDetail);
                    }
                    catch
                    {
                        returnError = FcrError.ZCouldNotBeParsed;
                    }

                    offset += tagLen;
                    break;

                case (int)fcrResponseTag.rspTagFRADDReportZNr:
                    int extraZno = UtilGMP.ConvertBcdToInt(data, offset, tagLen);
                    offset += tagLen;
                    break;

                case (int)fcrResponseTag.rspTagFRADDZReportExtension:
                    try
                    {
                        byte[] ZRaporExtention = new byte[tagLen];
                        // Copying exactly tagLen bytes gives ZReportExtention a buffer bounded by
                        // the declared block size.
                        Array.Copy(data, offset, ZRaporExtention, 0, tagLen);
                        ZReportExtention zExtention
                            = new ZReportExtention(ZRaporExtention);
                        zResponse.SetZReportExtention(zExtention);
                    }
                    catch
                    {
                        returnError = FcrError.ZCouldNotBeParsed;
                    }
                    offset += tagLen;
                    break;

                case (int)fcrResponseTag.rspTagFRADDZCashierData:
                    try
                    {
                        byte[] cashData = new byte[tagLen];
                        Array.Copy(data, offset, cashData, 0, tagLen);
                        ZCashierData cashBlock
                            = new ZCashierData(cashData);
                        zResponse.SetCashierBlock(cashBlock);
                    }
                    catch
                    {
                        returnError = FcrError.ZCouldNotBeParsed;
                    }

                    offset += tagLen;
                    break;

                default:
                    offset += tagLen;
                    break;
            }

            outIndex = offset;
            return returnError;
        }

        /// <summary>
        /// Fills a caller-supplied SettingData from one block of a settings reply. Version and
        /// block tags are BCD numbers tagLen bytes wide, and each list tag starts with a BCD count
        /// followed by fixed records. The list cases swallow any exception inside their try and
        /// keep the records added before it. Every case still advances by tagLen.
        /// </summary>
        private FcrError OnSettingUpload(
            byte[] data,
            int offset,
			out int outIndex,
			int tag,
            int tagLen,
            object objSettingData)
        {
            SettingData settingData = (SettingData)objSettingData;
            FcrError returnError = FcrError.None;

            outIndex = offset;
            switch (tag)
            {
                case (int)fcrResponseTag.rspTagFRABlockNumber:
                    settingData.BlockNumber = UtilGMP.ConvertBcdToInt(data, offset, tagLen);
                    offset += tagLen;
                    break;

                case (int)fcrResponseTag.rspTagFRABlockCount:
                    settingData.BlockCount = UtilGMP.ConvertBcdToInt(data, offset, tagLen);
                    offset += tagLen;
                    break;

                case (int)fcrResponseTag.rspTagFRSectionVersion:
                    settingData.HeadItems.SectionVersion
                        = UtilGMP.ConvertBcdToInt(data, offset, tagLen);
                    offset += tagLen;
                    break;

                case (int)fcrResponseTag.rspTagFRProductVersion:
                    settingData.HeadItems.ProductVersion
                        = UtilGMP.ConvertBcdToInt(data, offset, tagLen);
                    offset += tagLen;
                    break;

                case (int)fcrResponseTag.rspTagFRVatGroupVersion:
                    settingData.HeadItems.VatGrpVersion
                        = UtilGMP.ConvertBcdToInt(data, offset, tagLen);
                    offset += tagLen;
                    break;

                case (int)fcrResponseTag.rspTagFRADDSections:
                    try
                    {
                        // len is a cursor into data here, not a length.
                        int len = offset;

                        int itemCount = UtilGMP.ConvertBcdToInt(data, len, 1);
                        len++;


                        for (int i = 0; i < itemCount; i++)
                        {
                            CrSection section = new CrSection();

                            // One BCD byte holds both the section and the VAT group, split by 16:
                            // a decoded 35 gives section 2 and VAT group 3.
                            int gNo = UtilGMP.ConvertBcdToInt(data, len, 1);
                            len++;
                            section.SectionId = gNo / 16;
                            section.VatGroup = gNo % 16;

                            // The name field is 17 bytes. If the byte at position 11 within it is
                            // non-zero, only the first 6 bytes form the name; otherwise the first
                            // 11 do. The cursor always skips all 17, so each record is 1 + 17 + 6
                            // = 24 bytes.
                            int charLen = 11;
                            if (data[len + charLen] > 0)
                            {
                                charLen = 6;
                            }

                            byte[] sectionNameBuffer =
                                UtilGMP.GetBytesFromOffset(data, len, charLen);

                            len += 17;

                            // NUL padding is trimmed from both ends of the decoded name.
                            section.Name
                                = UtilGMP.DefaultEncoding.GetString(sectionNameBuffer).Trim('\0');

                            section.Price = UtilGMP.ConvertBcdToDecimal(data, len, 6, 2);
                            len += 6;

                            settingData.Sections.Add(section);
                        }
                    }
                    catch { }
                    offset += tagLen;
                    break;

                case (int)fcrResponseTag.rspTagFRADDProducts:
                    try
                    {
                        int len = offset;
                        int itemCount = UtilGMP.ConvertBcdToInt(data, len, 1);
                        len++;

                        for (int i = 0; i < itemCount; i++)
                        {
                            CrProduct crproduct = new CrProduct();

                            // A product record is 24 bytes plus the name length: barcode (7-byte
                            // BCD), PLU (3), section (1), flag byte, one skipped byte, stock (4
                            // bytes, three decimals), name length (1), name and price (6).
                            crproduct.Barcode
                                = UtilGMP.ConvertBcdToLong(data, len, 7).ToString();

                            len += 7;
                            crproduct.PluNo = UtilGMP.ConvertBcdToInt(data, len, 3);
                            len += 3;
                            crproduct.Section = UtilGMP.ConvertBcdToInt(data, len, 1);
                            len++;
                            crproduct.PluFlag = data[len];
                            len++;
                            len++; //unused
                            crproduct.Stock = UtilGMP.ConvertBcdToDecimal(data, len, 4, 3);
                            len += 4;
                            int charLen = UtilGMP.ConvertBcdToInt(data, len, 1);

                            // A name length below 2 is replaced by 11, so a length byte of 0 or 1
                            // still reads an 11-byte name.
                            if (charLen < 2)
                            {
                                charLen = 11;
                            }

                            len++;
                            byte[] productNameBuffer =
                                UtilGMP.GetBytesFromOffset(data, len, charLen);

                            len += charLen;
                            crproduct.ProductName
                                = UtilGMP.DefaultEncoding.GetString(productNameBuffer).Trim('\0');

                            crproduct.Price = UtilGMP.ConvertBcdToDecimal(data, len, 6, 2);
                            len += 6;

                            settingData.Products.Add(crproduct);
                        }

                    }
                    catch { }
                    offset += tagLen;
                    break;

                case (int)fcrResponseTag.rspTagFRADDVatGroups:
                    try
                    {
                        int len = offset;
                        // VAT group records are 3 bytes: a BCD number and a 2-byte rate divided by
                        // 100 with integer division.
                        int itemCount = UtilGMP.ConvertBcdToInt(data, len, 1);
                        len++;

                        for (int i = 0; i < itemCount; i++)
                        {
                            CrVatGroup vatgr = new CrVatGroup();
                            vatgr.No = UtilGMP.ConvertBcdToInt(data, len, 1);
                            len += 1;
                            vatgr.VatRate = UtilGMP.ConvertBcdToInt(data, len, 2) / 100;
                            len += 2;

                            settingData.VatGroups.Add(vatgr);
                        }

                    }
                    catch { }
                    offset += tagLen;
                    break;

                case (int)fcrResponseTag.rspTagFRADDReceiptDescription:
                    try
                    {
                        // Receipt header lines are 25 bytes each: a BCD line number and 24 bytes
                        // of text.
                        int len = offset;
                        int itemCount = UtilGMP.ConvertBcdToInt(data, len, 1);
                        len++;

                        for (int i = 0; i < itemCount; i++)
                        {
                            CrReceiptHeader hitem = new CrReceiptHeader();
                            hitem.LineNo = UtilGMP.ConvertBcdToInt(data, len, 1);
                            len += 1;
                            byte[] productNameBuffer =
                                UtilGMP.GetBytesFromOffset(data, len, 24);

                            len += 24;
                            hitem.LineText = UtilGMP.DefaultEncoding.GetString(productNameBuffer).Trim('\0');
                            settingData.ReceipHeaders.Add(hitem);
                        }

                    }
                    catch { }
                    offset += tagLen;
                    break;

                case (int)fcrResponseTag.rspTagFRADDCashierData:
                    try
                    {
                        int len = offset;
                        // The cashier count takes two BCD bytes, unlike the one-byte counts of the
                        // other lists. Each cashier record is 28 bytes: id (2), name (16) and
                        // password (10).
                        int itemCount = UtilGMP.ConvertBcdToInt(data, len, 2);
                        len += 2;

                        for (int i = 0; i < itemCount; i++)
                        {
                            CrCashier cr = new CrCashier();
                            cr.Id = UtilGMP.ConvertBcdToInt(data, len, 2);
                            len += 2;
                            byte[] cashierNameBuffer =
                                UtilGMP.GetBytesFromOffset(data, len, 16);

                            len += 16;
                            cr.Name = UtilGMP.DefaultEncoding.GetString(cashierNameBuffer).Trim('\0');
                            byte[] cashierPassBuffer =
                                UtilGMP.GetBytesFromOffset(data, len, 10);

                            len += 10;
                            cr.Password = UtilGMP.DefaultEncoding.GetString(cashierPassBuffer).Trim('\0');
                            settingData.Cashiers.Add(cr);
                        }

                    }
                    catch { }
                    offset += tagLen;
                    break;

                case (int)fcrResponseTag.rspTagFRADDExchangeTypes:
                    try
                    {
                        int len = offset;
                        // Exchange records are 13 bytes: id (1), a 6-byte name and a 6-byte BCD
                        // rate with four decimals.
                        int itemCount = UtilGMP.ConvertBcdToInt(data, len, 1);
                        len += 1;

                        for (int i = 0; i < itemCount; i++)
                        {
                            CrExchange cr = new CrExchange();
                            cr.Id = UtilGMP.ConvertBcdToInt(data, len, 1);
                            len += 1;
                            byte[] nameBuffer =
                                UtilGMP.GetBytesFromOffset(data, len, 6);

                            len += 6;
                            cr.Name = UtilGMP.DefaultEncoding.GetString(nameBuffer).Trim('\0');
                            cr.Rate = UtilGMP.ConvertBcdToDecimal(data, len, 6, 4);
                            len += 6;
                            settingData.Exchanges.Add(cr);
                        }

                    }
                    catch { }
                    offset += tagLen;
                    break;

                case (int)fcrResponseTag.rspTagFRADDOtherPayment:
                    try
                    {
                        int len = offset;
                        // Other payment types are 16 bytes each: id (1) and a 15-byte name.
                        int itemCount = UtilGMP.ConvertBcdToInt(data, len, 1);
                        len += 1;

                        for (int i = 0; i < itemCount; i++)
                        {
                            CrOtherPayType crop = new CrOtherPayType();
                            crop.Id = UtilGMP.ConvertBcdToInt(data, len, 1);
                            len += 1;
                            byte[] opNameBuffer =
                                UtilGMP.GetBytesFromOffset(data, len, 15);

                            len += 15;
                            crop.Name = UtilGMP.DefaultEncoding.GetString(opNameBuffer).Trim('\0');
                            settingData.OtherPayTypes.Add(crop);
                        }

                    }
                    catch { }
                    offset += tagLen;
                    break;

                case (int)fcrResponseTag.rspTagFRADDOtherSettings:
                    // Other settings form one fixed 31-byte layout outside any try. An
                    // out-of-range byte read here is not caught locally and reaches the handlers
                    // in ParseResponse. Discount and surcharge use integer division by 100, as the
                    // VAT rates do.
                    int index = offset;
                    settingData.OtherSettings = new CROtherSettings();
                    settingData.OtherSettings.ReceiptLimit = UtilGMP.ConvertBcdToDecimal(data, index, 6, 2);
                    index += 6;
                    settingData.OtherSettings.DefaultDiscount = UtilGMP.ConvertBcdToInt(data, index, 2) / 100;
                    index += 2;
                    settingData.OtherSettings.DefaultSurcharge = UtilGMP.ConvertBcdToInt(data, index, 2) / 100;
                    index += 2;
                    // Ten bytes between the surcharge and the flags are skipped. Each flag is true
                    // only when its byte is exactly 1.
                    index += 10;//unused block
                    settingData.OtherSettings.StockControl = data[index] == 1;
                    index += 1;
                    settingData.OtherSettings.PrinterQuality = data[index];
                    index += 1;
                    settingData.OtherSettings.OpenDrawerOnPay = data[index] == 1;
                    index += 1;
                    settingData.OtherSettings.PrintPluBarcodeOnSale = data[index] == 1;
                    index += 1;
                    settingData.OtherSettings.PrintInvoiceCopy = data[index] == 1;
                    index += 1;
                    settingData.OtherSettings.SpecBrcdScale = UtilGMP.ConvertBcdToInt(data, index, 2);
                    index += 2;
                    settingData.OtherSettings.SpecBrcdAmount = UtilGMP.ConvertBcdToInt(data, index, 2);
                    index += 2;
                    settingData.OtherSettings.SpecBrcdCount = UtilGMP.ConvertBcdToInt(data, index, 2);
                    index += 2;
                    offset += tagLen;
                    break;

                default:
                    offset += tagLen;
                    break;
            }

            outIndex = offset;
            return returnError;
        }
        /// <summary>
        /// Decodes the sale-result reply with OnSaleResultTag; the header must carry the same
        /// message id as a sale-request reply.
        /// </summary>
        internal ResultDetails ParseSaleResult(byte[] response, int len)
        {
            ResultDetails resultDetails = new ResultDetails();
            this.ParseResponse(
                response,
                len,
                (int)fcrMsgIds.rspCommandSaleRequest,
                OnSaleResultTag,
                resultDetails);

            // The error is attached whether or not parsing succeeded, so callers check it before
            // trusting the totals.
            resultDetails.SetResponseError(this.ParsingError);
            return resultDetails;
        }

        /// <summary>
        /// Builds a ZResponse from a report reply and attaches the parse outcome, even if some
        /// blocks were not decoded.
        /// </summary>
        internal ZResponse ParseXZReport(byte[] response, int len)
        {
            ZResponse zResponse = new ZResponse();
            this.ParseResponse(
                response,
                len,
                (int)fcrMsgIds.rspCommandXZReport,
                OnXZReportTag,
                zResponse);

            zResponse.SetResponseError(this.ParsingError);
            return zResponse;
        }

        internal FcrError ParseEruCopy(byte[] response, int len)
        {
            this.ParseResponse(
                response,
                len,
                (int)fcrMsgIds.rspCommandGetERU,
                OnDefaultMsgTag,
                null);

            return this.parseError;
        }

        internal FcrError ParseExternalPrnSettings(byte[] response, int len)
        {
            this.ParseResponse(
                response,
                len,
                (int)fcrMsgIds.rspCommandFiscalPrtr,
                OnDefaultMsgTag,
                null);

            return this.parseError;
        }

        internal FcrError ParseSetZTime(byte[] response, int len)
        {
            this.ParseResponse(
                response,
                len,
                (int)fcrMsgIds.rspCommandSetZTime,
                OnDefaultMsgTag,
                null);

            return this.parseError;
        }

        internal FcrError ParseFastOps(byte[] response, int len)
        {
            this.ParseResponse(
                response,
                len,
                (int)fcrMsgIds.rspCommandOpenDrawer,
                OnDefaultMsgTag,
                null);

            return this.parseError;
        }

        internal FcrError ParseSlipMsg(byte[] response, int len)
        {
            this.ParseResponse(
                response,
                len,
                (int)fcrMsgIds.rspCommandSlipMsg,
                OnDefaultMsgTag,
                null);

            return this.parseError;
        }

        internal FcrError ParseRemoveSettings(byte[] response, int len)
        {
            this.ParseResponse(
                response,
                len,
                (int)fcrMsgIds.rspCommandRemoveSettings,
                OnDefaultMsgTag,
                null);

            return this.parseError;
        }

        internal FcrError ParseBitmapResponse(byte[] response, int len)
        {
            this.ParseResponse(
                response,
                len,
                (int)fcrMsgIds.rspCommandBitmap,
                OnDefaultMsgTag,
                null);

            return this.parseError;
        }

		/// <summary>
		/// FcrN3 dokumanda bulamadim
		/// </summary>
		internal FcrError ParseTranFileResponse(byte[] response, int len)
        {
            this.ParseResponse(
                response,
                len,
                (int)fcrMsgIds.rspCommandTransmitFile, //16748035
                OnDefaultMsgTag,
                null);

            // ParsingError returns the same field the neighbouring methods return directly.
            return this.ParsingError;
        }

        internal FcrError ParseBulkPluResponse(byte[] response, int len)
        {
            this.ParseResponse(
                response,
                len,
                (int)fcrMsgIds.rspCommandPLU,
                OnDefaultMsgTag,
                null);

            return this.parseError;
        }

        /// <summary>
        /// Returns a BankResponse with the reference number or payment extension, when present, and
        /// the parse error.
        /// </summary>
        internal BankResponse ParseBankOptions(byte[] response, int len)
        {
			BankResponse bankResponse = new BankResponse();

			this.ParseResponse(
                response,
                len,
                (int)fcrMsgIds.rspCommandPaymentDevice,
                OnBankOperationTag,
				bankResponse);

            bankResponse.SetResponseError(this.ParsingError);
            return bankResponse;
        }

        internal FcrError ParseReturnReceipt(byte[] response, int len)
        {
            this.ParseResponse(
                response,
                len,
                (int)fcrMsgIds.rspCommandCopy,
                OnDefaultMsgTag,
                null);

            return this.parseError;
        }

		/// <summary>
		/// Unlike the other Parse methods, the target SettingData comes from the caller. Repeated
		/// calls for successive blocks therefore append to the same lists, while OtherSettings is
		/// replaced on each matching tag.
		/// </summary>
		internal FcrError ParseSettingUpload(byte[] response, int len, SettingData settingData)
        {
            this.ParseResponse(
                response,
                len,
                (int)fcrMsgIds.rspCommandSetting,
                OnSettingUpload,
                settingData);

            return this.ParsingError;
        }

        /// <summary>
        /// Returns card information with the parse error attached through SetResponseError.
        /// </summary>
        internal CardInfoResponse ParseCardInfo(byte[] response, int len)
        {
			CardInfoResponse cardInfoResponse = new CardInfoResponse();
			this.ParseResponse(
                response,
                len,
                (int)fcrMsgIds.rspCommandCardInfo,
                OnCardInfoTag,
				cardInfoResponse);

            cardInfoResponse.SetResponseError(this.ParsingError);
            return cardInfoResponse;
        }

        /// <summary>
        /// Returns a SeparatedResponse whose blocks were handed to its own parse methods, with the
        /// parse outcome attached.
        /// </summary>
        internal SeparatedResponse ParseSeparated(byte[] recvData, int len)
        {
            SeparatedResponse separatedResponse = new SeparatedResponse();
            this.ParseResponse(
                recvData,
                len,
                (int)fcrMsgIds.rspCommandSeparatedSale,
                OnSeparatedSaleTag,
                separatedResponse);

            separatedResponse.SetResponseError(this.ParsingError);
            return separatedResponse;
        }

        /// <summary>
        /// As with the other status-only parses, OnDefaultMsgTag skips the log payload; only the
        /// outcome is returned.
        /// </summary>
        internal FcrError ParseDeviceLog(byte[] response, int len)
        {
            this.ParseResponse(
                response,
                len,
                (int)fcrMsgIds.rspCommandMalfunctionInfo,
                OnDefaultMsgTag,
                null);

            return this.ParsingError;
        }

        internal FcrError ParseCinemaReport(byte[] response, int len)
        {
            this.ParseResponse(
                response,
                len,
                (int)fcrMsgIds.rspCommandCinemeXReport,
                OnDefaultMsgTag,
                null);

            return this.ParsingError;
        }

        /// <summary>
        /// Checks the report reply's header and response code only and returns the resulting error.
        /// </summary>
        internal FcrError ParseFMReport(byte[] response, int len)
        {
            this.ParseResponse(
                response,
                len,
                (int)fcrMsgIds.rspCommandEODReport,
                OnDefaultMsgTag,
                null);

            return this.parseError;
        }
    }
}
