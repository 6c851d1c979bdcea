/*
 * Converts GMP_Message trees to byte frames and back. PackData writes each field as tag bytes,
 * then a length, then the value. PackTLV recurses, so a node with children carries their packed
 * bytes as its own value. GetMessagePacket3 packs the root's children and can encrypt them;
 * PackMessage3 then wraps them in STX, a length header, the serial number, the message-type tag,
 * an LRC byte and a closing byte. PackMessage builds a frame without STX and with an optional
 * TPDU. ParseTLVMsg checks the length and the LRC, then rebuilds the tree through ParseTLV.
 */
using System;
using System.Text;
using RalriVo.OKC;

namespace RalriVo.TLVV
{
    internal static class MessagePacker
    {
        /// <summary>
        /// Packs only the root's children, back to back, and leaves out the message type so
        /// PackMessage3 can add it around content that may be encrypted. PackData may regrow the
        /// array, and only the first nDataLen bytes of the result are meaningful.
        /// </summary>
        internal static byte[] GetMessageContent3(this GMP_Message message, ref int nDataLen)
        {
            byte[] dataB = new byte[GMPConst.MAX_MSG_LEN * 2];
            nDataLen = 0;
            int writeIx = 0;
            foreach (var kv in message.MesageTypeTLV.Childs)
            {
                nDataLen += PackTLV(kv.Value, ref dataB, ref writeIx);

            }
            return dataB;
        }
        /// <summary>
        /// Always returns 0; the frame comes back in packet and its length in nPacketLen. After
        /// encryption, the whole returned array counts as content.
        /// </summary>
        internal static int GetMessagePacket3(this GMP_Message  message, string okcSerial, ref byte[] packet, ref int nPacketLen, bool encrypted = false)
        {
            int nMessageDataLen = 0;
            byte[] content = message.GetMessageContent3(ref nMessageDataLen);
            if (encrypted)
            {
                content = GMP3Helper.EncryptMessageData(content, nMessageDataLen);
                nMessageDataLen = content.Length;
            }
            if (string.IsNullOrEmpty(okcSerial))
                okcSerial = new string(' ', GMPConst.LEN_SERIAL);
            packet = MessagePacker.PackMessage3(message.MesageType,content, nMessageDataLen, okcSerial, encrypted, ref nPacketLen);
            return 0;

        }
        private static byte GetMessageSelection(bool encrypted)
        {
            byte nSelByte = GMP3Const.MessageSource;
            nSelByte |= (encrypted) ? GMP3Const.MessageEncripted : GMP3Const.MessageClear;
            return nSelByte;
        }
        private static byte[] PackMessage3(int nMessageType, byte[] content, int nContentLen, string okcSerial, bool encrypted, ref int msgLen)
        {
            byte[] outMessage = new byte[GMPConst.MAX_MSG_LEN];
            byte[] piDevIndex = new byte[1];
            if (OKC.Config.CurrentOKCDet != null)
                piDevIndex = HexUtil.IntToBcd(OKC.Config.CurrentOKCDet.DeviceIndex, 1);
            msgLen = 0;
            // From here the frame is STX, length header, serial, the message-type TLV holding the
            // content, LRC, and finally the closing byte. msgLen ends as the full frame length.
            outMessage[msgLen++] = GMP3Const.STX;
            msgLen = MessagePacker.PackMessageContent(nMessageType, content, nContentLen, okcSerial, msgLen, ref outMessage);
            outMessage[msgLen++] = GMP3Const.EXT;
            return outMessage;
        }
        internal static int PackMessageContent(int nMessageType, byte[] content, int nContentLen, string okcSerial, int nStartPackIndex, ref byte[] packet)
        {
            int i = nStartPackIndex;
            i += (int)GMPConst.LEN_HDRLEN;
            byte[] bSN = Encoding.ASCII.GetBytes(okcSerial);
            Array.Copy(bSN, 0, packet, i, (int)GMPConst.LEN_SERIAL);
            i += GMPConst.LEN_SERIAL;
            int nMsgLen = MessagePacker.PackData(nMessageType, content, nContentLen,ref packet,ref i);
            // nMsgLen counts the serial, the TLV and the LRC, and the header value leaves out the
            // LRC. For example, a 10-byte TLV gives a header value of 10 + LEN_SERIAL.
            nMsgLen += GMPConst.LEN_SERIAL + (int)GMPConst.LEN_LRC;
            var nDataLen = nMsgLen - (int)GMPConst.LEN_LRC;
            var bswappedData = (ushort)HexUtil.FIX_ENDIAN_16(nDataLen);
            Array.Copy(BitConverter.GetBytes(bswappedData), 0, packet, nStartPackIndex, (int)GMPConst.LEN_HDRLEN);
            // The checksum covers nDataLen bytes starting right after the header, which are the
            // serial and the TLV. It is written at i, directly after the TLV.
            byte nLRC = HexUtil.CalculateXORC(packet, nMsgLen - (int)GMPConst.LEN_LRC, nStartPackIndex + (int)GMPConst.LEN_HDRLEN);
            packet[i++] = nLRC;
            return i;
        }


        /// <summary>
        /// Frame layout: length header, the TPDU when HasTPDU is set, the serial, the whole root
        /// TLV including the message-type tag, then the LRC. Returns the total length including the
        /// header.
        /// </summary>
        internal static int PackMessage(this GMP_Message message, ref byte[] outMsg, byte[] terminalSeriNo, byte[] tpdu)
        {
            int i = 0;
            i += (int)GMPConst.LEN_HDRLEN;
            // PackTLV still grows this buffer when the message needs more room, and the ref
            // parameter hands the grown array back to the caller.
            if (outMsg == null || outMsg.Length < 512) outMsg = new byte[512]; //512 enough
            if (message.TPDULen > 0)
            {
                Array.Copy(tpdu, 0, outMsg, i, message.TPDULen);
                i += message.TPDULen;
            }
            Array.Copy(terminalSeriNo, 0, outMsg, i, GMPConst.LEN_SERIAL);
            i += GMPConst.LEN_SERIAL;
            int nMsgLen = MessagePacker.PackTLV(message.MesageTypeTLV, ref outMsg, ref  i);
            nMsgLen += message.TPDULen + GMPConst.LEN_SERIAL + (int)GMPConst.LEN_LRC;
            var nDataLen = nMsgLen - (int)GMPConst.LEN_LRC;
            var bswappedData = (ushort)HexUtil.FIX_ENDIAN_16(nDataLen);
            byte[] bDataLen = BitConverter.GetBytes(bswappedData);
            Array.Copy(bDataLen, 0, outMsg, 0, (int)GMPConst.LEN_HDRLEN);
            byte nLRC = HexUtil.CalculateXORC(outMsg, nMsgLen - (int)GMPConst.LEN_LRC, (int)GMPConst.LEN_HDRLEN);
            // nMsgLen + header - LRC is the index just after the TLV, which is where the checksum
            // byte goes.
            outMsg[nMsgLen + (int)GMPConst.LEN_HDRLEN - (int)GMPConst.LEN_LRC] = nLRC;
            return nMsgLen + (int)GMPConst.LEN_HDRLEN;
        }
        /// <summary>
        /// Returns the number of bytes written to outMsg. A node with children ignores its own
        /// Data: the children are packed into a scratch buffer first, so the length of that buffer
        /// is known before the node's length prefix is written.
        /// </summary>
        internal static int PackTLV(TLV tlv, ref byte[] outMsg, ref int ptrIx)
        {
            int i = 0;

            if (tlv.Childs.Count > 0)
            {
                byte[] data = new byte[GMPConst.MAX_MSG_LEN];
                int dataIx = 0;
                foreach (var kv in tlv.Childs)
                {
                    i += PackTLV(kv.Value, ref data, ref dataIx);
                }
                return MessagePacker.PackData(tlv.TAG, data, dataIx, ref outMsg, ref ptrIx);
            }
            else
                return MessagePacker.PackData(tlv.TAG, tlv.Data, tlv.DataLen, ref outMsg, ref ptrIx);
        }
        /// <summary>
        /// Grows the size in 1024-byte steps, at least once, until it reaches nTotalLen + 100.
        /// Example: a size of 1024 with 1100 needed gives 2048, because 2048 is at least 1200.
        /// </summary>
        internal static int GetNewArrSize(int nCurrentSize, int nTotalLen)
        {
            do
            {
                nCurrentSize += 1024;
            } while (nCurrentSize < nTotalLen + 100);

            return nCurrentSize;
        }
        /// <summary>
        /// Returns how many extra length bytes follow the length byte; 0 means the length fits in
        /// the byte itself. The bounds are exclusive, so 100 gives 0, 200 gives 1 and 255 gives 2.
        /// </summary>
        internal static int GetLengthForTLV(int nDataLen)
        {
            if (nDataLen < 128)
                return 0;
            else if (nDataLen < 255)
                return 1;
            else if (nDataLen < 65535)
                return 2;
            else if (nDataLen < 16777215)
                return 3;
            else if (nDataLen < 4294967295)
                return 4;
            return 0; //Not possible!
        }
        internal static int PackData(int nTAG, byte[] bData, int nLen, ref byte[] outMsg, ref int ptrIx)
        {
            int packLen = nLen;
            // The buffer is grown before the empty check, leaving at least 50 spare bytes past the
            // value for the tag and length bytes.
            if (outMsg.Length < ptrIx + nLen + 50)
            {
                int newSize = MessagePacker.GetNewArrSize(outMsg.Length, ptrIx + nLen);
                HexUtil.ResizeArray(ref outMsg, newSize);
            }
            // A value of zero or negative length writes nothing, not even the tag, so empty fields
            // disappear from the packet.
            if (nLen <= 0)
                return 0;
            byte nTST = 0;
            // Tag bytes are written from bits 16-23 down to bits 0-7, skipping any zero byte; bits
            // above 23 are dropped. Example: tag 0x00DF41 is written as DF 41.
            for (int i = 2; i >= 0; i--)
            {
                nTST = (byte)(nTAG >> (i * 8));
                if ((nTST & 0xff) != 0)
                {
                    outMsg[ptrIx] = nTST;
                    packLen++;
                    ptrIx += 1;
                }

            }
            // Otherwise a count byte is written (MASK_NEXTBYTE combined with the count), followed
            // by the last nLenBytes of the four bytes of the FIX_ENDIAN_32 result. Example: nLen
            // 300 needs 2 length bytes, so packLen is 300 + tag bytes + 3.
            int nLenBytes = MessagePacker.GetLengthForTLV(nLen);
            if (nLenBytes == 0)
            {
                outMsg[ptrIx] = (byte)nLen;
                packLen++;
                ptrIx += 1;
            }
            else
            {
                outMsg[ptrIx] = (byte)(GMPConst.MASK_NEXTBYTE | nLenBytes);
                packLen++;
                ptrIx += 1;
                int nData = HexUtil.FIX_ENDIAN_32(nLen);
                Array.Copy(BitConverter.GetBytes(nData), 4 - nLenBytes, outMsg, ptrIx, nLenBytes);
                ptrIx += nLenBytes;
                packLen += nLenBytes;
            }
            Array.Copy(bData, 0, outMsg, ptrIx, nLen);
            ptrIx += nLen;
            return packLen;
        }
        /// <summary>
        /// Returns ER_PARSE for a null, too short or too long buffer or a bad TLV body, and
        /// ER_CHECKSUM for an LRC mismatch. When isInternal is set, no TPDU is expected.
        /// </summary>
        internal static LocalErrors ParseTLVMsg(this GMP_Message message, byte[] bData, int nDataLen, bool isInternal)
        {
            message.ClearMsg();
            message.HasTPDU = !isInternal;
            if (bData == null || nDataLen > bData.Length ||
                nDataLen < (int)GMPConst.LEN_HDRLEN + message.TPDULen + GMPConst.LEN_SERIAL + (int)GMPConst.LEN_LRC)
                return LocalErrors.ER_PARSE;
            int nParseLen = 0;
            // The LRC is checked first, over the received length minus the header and the LRC
            // byte. The header value is only read afterwards.
            ushort nLenInPckDataType = (UInt16)(nDataLen - (int)GMPConst.LEN_HDRLEN - (int)GMPConst.LEN_LRC);
            byte piLRC = HexUtil.CalculateXORC(bData, nLenInPckDataType, (int)GMPConst.LEN_HDRLEN);
            if (piLRC != bData[nDataLen - (int)GMPConst.LEN_LRC])
            {
                return LocalErrors.ER_CHECKSUM;
            }
            nLenInPckDataType = 0;

            nLenInPckDataType = (UInt16)HexUtil.GET_ENDIAN_16(bData);

            nParseLen += GMPConst.LEN_HDRLEN;
            if (message.TPDULen > 0)
            {
                Array.Copy(bData, nParseLen, message.TPDU, 0, GMPConst.LEN_TPDU);
                nParseLen += GMPConst.LEN_TPDU;
            }
            message.SerialNumber = Encoding.ASCII.GetString(bData, nParseLen, GMPConst.LEN_SERIAL);
            nParseLen += GMPConst.LEN_SERIAL;
            // ParseTLV writes the outer tag into the root, so MesageType then holds the received
            // message type. The header value minus the TPDU and the serial limits the TLV body.
            int nDataParseLen = ParseTLV(bData, ref nParseLen, message.MesageTypeTLV, nLenInPckDataType - GMPConst.LEN_SERIAL - message.TPDULen);
            if (nDataParseLen < 0)
                return LocalErrors.ER_PARSE;
            return LocalErrors.ER_SUCCESS;
        }
        /// <summary>
        /// Parses one TLV starting at index into tlv and returns the number of bytes used. It
        /// returns 0 when only TAG_NULL padding was left, -1 when the tag or length is cut off or
        /// uses more than 4 length bytes, -2 when the value runs past the limit, and -3 when more
        /// than iMaxLen bytes are used. On success, index points just after the value.
        /// </summary>
        internal static int ParseTLV(byte[] bData, ref int index, TLV tlv, int iMaxLen)
        {
            int i;
            int tlvTag = 0;
            int end = index + iMaxLen;
            if (end > bData.Length)
                end = bData.Length;
            for (i = index; i < end; i++)
            {
                if (bData[i] != GMPConst.TAG_NULL)
                {
                    break;
                }
            }
            if (i >= end)
            {
                index = i;
                return 0;
            }
            int totalLen = 1;
            tlvTag = bData[i];
            i++;

            // A tag byte that carries MASK_NEXTBYTE is followed by another tag byte. With these
            // two checks, a tag has at most three bytes.
            if ((tlvTag & GMPConst.MASK_NEXTBYTE) == GMPConst.MASK_NEXTBYTE)
            {
                if (i >= end)
                    return -1;
                tlvTag = (tlvTag << 8) + bData[i];
                i++;
                totalLen++;
            }
            if ((tlvTag & GMPConst.MASK_NEXTBYTE) == GMPConst.MASK_NEXTBYTE)
            {
                if (i >= end)
                    return -1;
                tlvTag = (tlvTag << 8) + bData[i];
                i++;
                totalLen++;
            }
            if (i >= end)
            {
                return -1;
            }
            totalLen++;
            int valueLen, lenBytes;
            // For a flagged length byte, its low bits give how many length bytes follow, and
            // Byte2Int reads them. Otherwise the length is the byte itself masked by
            // MASK_LENBYTES.
            if ((bData[i] & GMPConst.MASK_NEXTBYTE) == GMPConst.MASK_NEXTBYTE)
            {
                lenBytes = bData[i] & GMPConst.MASK_LENBYTES;
                if (lenBytes > 4 || lenBytes >= end - i)
                    return -1;
                valueLen = HexUtil.Byte2Int(bData, i + 1, lenBytes);
                totalLen += lenBytes;
            }
            else
            {
                lenBytes = 0;
                valueLen = bData[i] & (int)GMPConst.MASK_LENBYTES;
            }
            i += lenBytes + 1;
            if (valueLen < 0 || valueLen > end - i)
            {
                return -2;
            }
            index = i + valueLen;

            tlv.TAG = tlvTag;
            // The FF8800 test must come before the DF8000 test, because any tag that matches the
            // first mask also matches the second. Example: 0xFF8A01 is parsed for children, while
            // 0xDF8205 is a leaf whose value is copied. A tag matching neither mask is also parsed
            // for children, and its Data is left as it was.
            if ((tlvTag & 0xFF8800) == 0xFF8800)
            {
                tlv.SetData(null, valueLen);
            }
            else if ((tlvTag & 0xDF8000) == 0xDF8000)
            {
                tlv.SetData(bData, i, valueLen);
                return totalLen + valueLen;
            }

            // Each child gets valueLen as its limit. A child that found only padding (returned 0)
            // is not stored, and a later child with the same tag replaces an earlier one.
            int j = i;
            while (j < (i + valueLen))
            {
                TLV m_Item = new TLV(tlv);
                int nLen = ParseTLV(bData, ref j, m_Item, valueLen);
                if (nLen < 0)
                    return nLen;
                totalLen += nLen;
                if (nLen > 0)
                    tlv.Childs[m_Item.TAG] = m_Item;
            }
            if (totalLen > iMaxLen)
                return -3;
            return totalLen;
        }
    }
}
