/*
 * Manages pairing data and serial-port messaging for an OKC device through one shared instance
 * returned by Instance(). Pairing settings are stored per serial number as an XML file, and
 * pairing details as a .pml file holding two length fields, encrypted data and an HMAC-SHA256 tag.
 * GetPair loads both files into Config, and SavePair writes them. SendReceiveMessage packs a
 * message, and SendWait opens the port and writes it. WaitResponse then parses the ACK, STX,
 * header, content and ETX reply. FindOKC and Ping locate the device by probing ports through the
 * same lazily created _PortUtil that the send path uses.
 */
using System;
using System.Linq;
using System.Text;
using RalriVo.Utils;

using System.Xml.Serialization;
using System.IO;
using System.Security.Cryptography;
using System.Threading;
using RalriVo.TLVV;

namespace RalriVo.OKC
{
    internal class OKCOpr
    {
        /// <summary>
        /// Single shared instance; Instance() creates it on first use and returns the same object
        /// afterwards.
        /// </summary>
        private static OKCOpr _OKCOpr = null;

        /// <summary>
        /// File-name template for the XML pairing settings; {0} is the serial number, so serial
        /// "ABC123" gives "ABC123_okc.xml" in the application base directory.
        /// </summary>
        private static string _PairFile = "{0}_okc.xml";
        /// <summary>
        /// File-name template for the encrypted pairing-detail file; serial "ABC123" gives
        /// "ABC123.pml" in the same directory.
        /// </summary>
        private static string _PairDetFile = "{0}.pml";

        private OKCPair _LastPair;
        private OKCPair _PairDet;
        private DeviceInfo _ExtInfo;

        #region deserialize
        private OKCOpr()
        {
        }
        /// <summary>
        /// Mesaj formatına çevirmek için gerekli bilgiler
        /// </summary>
        /// <param name="pairDetail"></param>
        /// <returns></returns>
        private OKCPairDet ParsePairDet(byte[] pairDetail)
        {
            // Fields are read in sequence with consecutive Get calls, so the order and widths
            // below define the plaintext layout: 20+20+12+30 text bytes, 1 index byte,
            // 16+16+32+32+16 key bytes and 2 period bytes, 197 bytes in all.
            OKCPairDet pairDet = new OKCPairDet();

            ArrHelp pairDetail2 = new ArrHelp(pairDetail);

            pairDet.OKCVendorName = HexUtil.GetString(pairDetail2.Get(20), 0, 20);
            pairDet.OKCVendorModel = HexUtil.GetString(pairDetail2.Get(20), 0, 20);
            pairDet.OKCSerial = HexUtil.GetString(pairDetail2.Get(12), 0, 12);
            pairDet.OKCVersion = HexUtil.GetString(pairDetail2.Get(30), 0, 30);

            pairDet.DeviceIndex = HexUtil.BcdToInt(pairDetail2.Get(1), 0, 1);

            pairDet.OKCRandomBtye = pairDetail2.Get(16);
            pairDet.ExtRandomByte = pairDetail2.Get(16);
            pairDet.KENC = pairDetail2.Get(32);
            pairDet.KHMAC = pairDetail2.Get(32);
            pairDet.IV = pairDetail2.Get(16);

            pairDet.KeyCancelPeriod = HexUtil.BcdToInt(pairDetail2.Get(2), 0, 2);

            return pairDet;
        }

        /// <summary>
        /// Returns null when the .pml file is missing, cannot be read, fails the HMAC check or
        /// throws while parsing; on an HMAC mismatch the file is also deleted.
        /// </summary>
        private OKCPairDet ReadPairDet(string serialNo)
        {
            OKCPairDet pairDet = null;
            string pmlfile = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, string.Format(_PairDetFile, serialNo));
            if (File.Exists(pmlfile))
            {
                try
                {
                    byte[] byteInfoLen = new byte[4];
                    byte[] encPairInfo = null;
                    byte[] infoHmac = null;
                    int nEncPairInfoLen = 0;
                    int nInfoHmacLen = 0;

                    ArrHelp totalBytes = null;
                    using (FileStream stream = new FileStream(pmlfile, FileMode.Open, FileAccess.Read))
                    {
                        // The whole file is loaded into memory; it is expected to hold only the
                        // small frame written by SavePair.
                        totalBytes = new ArrHelp((int)stream.Length);
                        stream.Read(totalBytes.Data, 0, (int)stream.Length);
                    }

                    if (totalBytes != null)
                    {
                        // Frame layout mirrors SavePair: 2-byte ciphertext length, 2-byte HMAC
                        // length, then ciphertext, then HMAC.
                        nEncPairInfoLen = HexUtil.BcdToInt(totalBytes.Get(2), 0, 2);
                        nInfoHmacLen = HexUtil.BcdToInt(totalBytes.Get(2), 0, 2);
                        encPairInfo = new byte[nEncPairInfoLen];
                        infoHmac = new byte[nInfoHmacLen];
                        Array.Copy(totalBytes.Get(nEncPairInfoLen), encPairInfo, nEncPairInfoLen);
                        Array.Copy(totalBytes.Get(nInfoHmacLen), infoHmac, nInfoHmacLen);

                        if (nEncPairInfoLen > 0 && encPairInfo != null)
                        {
                            //parse etme işlemleri
                            byte[] aesKey = HexUtil.HexStrToByte(Properties.Resources.temp);
                            //Sha(specConcate(me->Serial))
                            byte[] temp = SHA256Managed.Create().ComputeHash(HexUtil.GetBytes(OKCAPI.VendorSerial)); ;
                            // The key material must match SavePair exactly: the SHA-256 of the
                            // vendor serial is used as the first AES argument and as the HMAC key,
                            // and the resource-derived bytes are used as the second AES argument.
                            byte[] pairDetail = GMP3Helper.AesDecrypt(temp, aesKey, encPairInfo);
                            HMACSHA256 hmac = new HMACSHA256(temp);

                            // The HMAC is taken over the decrypted data before padding is removed,
                            // because SavePair computed its tag over the padded plaintext;
                            // removing the padding first would make every comparison fail.
                            byte[] reshmac = hmac.ComputeHash(pairDetail, 0, pairDetail.Length);

                            pairDetail = GMP3Helper.AesRemovePad(pairDetail, pairDetail.Length);

                            // 08.11.2013
                            bool bOK = HexUtil.Compare(reshmac, infoHmac, nInfoHmacLen);
                            // Only the first nInfoHmacLen bytes are compared; a failed check
                            // removes the file, so the next GetPair treats the device as unpaired.
                            if (!bOK)
                            {
                                File.Delete(pmlfile);
                            }
                            else
                                pairDet = ParsePairDet(pairDetail);
                        }
                    }
                }
                catch (Exception ex)
                {
                }
            }
            return pairDet;
        }
        #endregion

        /// <summary>
        /// Deserializes the XML pairing settings for the serial number; returns null if the file is
        /// absent or cannot be deserialized, and always closes the reader.
        /// </summary>
        internal OKCPair ReadPair(string serialNo)
        {
            OKCPair oKCPair = null;

            StreamReader sr = null;
            try {
                string pmdfile = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, string.Format(_PairFile, serialNo));
                if (File.Exists(pmdfile))
                {
                    sr = new StreamReader(pmdfile);

                    XmlSerializer s = new XmlSerializer(typeof(OKCPair));
                    oKCPair = (OKCPair)s.Deserialize(sr);
                }
            } catch {
            } finally {
                if(sr != null) {
                    sr.Close();
                }
            }
            return oKCPair;
        }


        /// <summary>
        /// Eşleşme ile ilgili devtch dosyası ve eşleşme bilgileri
        /// </summary>
        /// <param name="serialNo"></param>
        /// <param name="pairDet"></param>
        /// <param name="pair"></param>
        /// <returns></returns>
        internal bool ReadPairInfo(string serialNo, ref OKCPairDet pairDet, ref OKCPair pair)
        {
            // Both reads are independent and either result may be null; the method returns true in
            // every case, so callers must check the ref values.
            pairDet = ReadPairDet(serialNo);
            pair = ReadPair(serialNo);
            return true;
        }


        /// <summary>
        /// Eşlemde kullanıcının girmiş olduğu ip ve port bilgileri okc pair classına yüklenerek serialize edilmiş halidir.
        /// Dosyasını uygulama dizini altında "serial_no"_okc.xml olarak kaydeder
        /// </summary>
        /// <param name="pairInfo"></param>
        /// <param name="pairData"></param>
        /// <param name="nPairDataLen"></param>
        /// <returns></returns>
        internal static bool SavePair(OKCPair pairInfo, byte[] pairData, int nPairDataLen)
        {
            //IRC Manual Section 8.1.5.5.3.1
            byte[] aesKey = HexUtil.HexStrToByte(Properties.Resources.temp);
            //Sha(specConcate(me->Serial))
            byte[] temp = SHA256Managed.Create().ComputeHash(HexUtil.GetBytes(OKCAPI.VendorSerial));
            // Pads before hashing and encrypting so that ReadPairDet, which hashes the decrypted
            // data before unpadding, sees the same bytes.
            byte[] pairDetail = GMP3Helper.AesPad(pairData, nPairDataLen);
            HMACSHA256 hmac = new HMACSHA256(temp);

            // HMAC-SHA256 yields a 32-byte tag, which becomes the reshmac.Length written into the
            // frame header.
            byte[] reshmac = hmac.ComputeHash(pairDetail, 0, pairDetail.Length);

            byte[] encPairInfo = GMP3Helper.AesEncrypt(temp, aesKey, pairDetail, pairDetail.Length);

            // 08.11.2013
            string pmlfile = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, string.Format(_PairDetFile, pairInfo.SerialNo));
            try {
                // Any existing .pml file is removed first because File.OpenWrite does not
                // truncate, and a shorter new frame would otherwise leave old trailing bytes.
                if (File.Exists(pmlfile))
                    File.Delete(pmlfile);

                // Frame size is two 2-byte length fields plus ciphertext plus tag; for example, a
                // 208-byte ciphertext and a 32-byte tag give 4 + 208 + 32 = 244 bytes.
                int nLen = 2 * 2 + encPairInfo.Length + reshmac.Length;
                ArrHelp pairData2 = new ArrHelp(nLen);

                pairData2.Copy(HexUtil.IntToBcd(encPairInfo.Length, 2), 0, 2);
                pairData2.Copy(HexUtil.IntToBcd(reshmac.Length, 2), 0, 2);
                pairData2.Copy(encPairInfo, 0, encPairInfo.Length);
                pairData2.Copy(reshmac, 0, reshmac.Length);

                using (FileStream stream = File.OpenWrite( pmlfile))
                {
                    // Offset has advanced past all four copies, so it equals nLen and the full
                    // frame is written.
                    stream.Write(pairData2.Data, 0, pairData2.Offset);
                    stream.Flush();
                }
            } catch(Exception) {

            }

            // 08.11.2013 sonu

            pmlfile = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, string.Format(_PairFile, pairInfo.SerialNo));
            try {
                // The XML settings file is overwritten rather than appended, and it is written
                // even if the .pml write failed.
                using (StreamWriter sw = new StreamWriter(pmlfile, false))
                {
                    XmlSerializer s = new XmlSerializer(typeof(OKCPair));
                    s.Serialize(sw, pairInfo);
                }
            } catch(Exception) {

            }

            // Returns true whether or not either file write succeeded, because exceptions from
            // both writes are caught here.
            return true;
        }

        internal static OKCOpr Instance()
        {
            if (_OKCOpr == null)
                _OKCOpr = new OKCOpr();

            return _OKCOpr;
        }

        internal DeviceInfo ExtInfo
        {
            get { return _ExtInfo; }
        }

        /// <summary>
        /// Stores the caller's device description, which ExtInfo exposes afterwards.
        /// </summary>
        internal void InitOpr(DeviceInfo extInfo)
        {
            _ExtInfo = extInfo;
        }


        /// <summary>
        /// Probes for the device using the port saved in Config.CurrentOKC and, on success, writes
        /// the confirmed port and serial back into it; returns false when no pairing settings are
        /// loaded or the probe fails.
        /// </summary>
        internal bool SetPortOKC(string serialNo)
        {
            if (Config.CurrentOKC != null)
            {
                string comport = Config.CurrentOKC.Port;
                if (FindOKC(ref serialNo, ref comport)
                    == LocalErrors.ER_SUCCESS)
                {
                    Config.CurrentOKC.Port = comport;
                    Config.CurrentOKC.SerialNo = serialNo;
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Pair işlemi kontrolü
        /// </summary>
        /// <returns></returns>
        internal bool IsNeedPair()
        {
            // Pairing is skipped only when settings, details and status are all loaded and the
            // status reports no pairing is needed; any missing object forces a pairing.
            if (Config.CurrentOKC != null && Config.CurrentOKCDet != null
                && Config.CurrentOKCStatus != null && !Config.CurrentOKCStatus.NeedPair)
                return false;
            return true;
        }


        internal void GetPair(string serialNo) {
            OKCPairDet pairDet = null;
            OKCPair oKCPair = null;
            // Loads both pairing files; either may come back null.
            ReadPairInfo(serialNo, ref pairDet, ref oKCPair);
            Config.CurrentOKC = oKCPair;

            if(Config.CurrentOKC == null) {
                // Without a saved XML file, default settings are used: the requested serial, a
                // 10000 ms timeout and CommType 0.
                Config.CurrentOKC = new OKCPair {SerialNo = serialNo, TimeOut = 10000, CommType = 0 };
            }
            Config.CurrentOKCDet = pairDet;
            // 14.11.2013
            Config.IsPaireSucces = false;
            // Pairing counts as successful only when both files loaded and the serial inside the
            // decrypted details equals the serial in the XML settings.
            if (pairDet != null && oKCPair != null && pairDet.OKCSerial == oKCPair.SerialNo)
                Config.IsPaireSucces = true;
        }

        internal SerialPortUtil PortUtil
        {
            get { return _PortUtil; }
        }

        private SerialPortUtil _PortUtil = null;

        /// <summary>
        /// Closes the existing port so it can be reconfigured, or creates a port helper with no
        /// configuration if none exists yet.
        /// </summary>
        private void ResetPortUtil()
        {
            if (_PortUtil != null)
            {
                if (_PortUtil.Port.IsOpen)
                    _PortUtil.Port.Close();
            }
            else if (_PortUtil == null)
            {
                _PortUtil = new SerialPortUtil();
                _PortUtil.Init(null);
            }
        }


        /// <summary>
        /// Creates the port helper only once, taking the port name and timeout from
        /// Config.CurrentOKC if present; later changes to Config.CurrentOKC do not reach an
        /// existing helper. Always returns ER_SUCCESS.
        /// </summary>
        private LocalErrors InitPort()
        {
            if (_PortUtil == null)
            {
                _PortUtil = new SerialPortUtil();
                SerialPortConfigurationType config = new SerialPortConfigurationType();

                if (Config.CurrentOKC != null)
                {
                    config.COMPortName = Config.CurrentOKC.Port;
                    config.TimeOut = Config.CurrentOKC.TimeOut;
                }
                _PortUtil.Init(config);
            }
            return LocalErrors.ER_SUCCESS;
        }

        /// <summary>
        /// Okc'den Mesaj Paketini aldıktan sonraki kısım
        /// </summary>
        /// <param name="message"></param>
        /// <param name="nMessageLen"></param>
        /// <param name="response"></param>
        /// <param name="nResponseLen"></param>
        /// <param name="nWaitTimeOut"></param>
        /// <returns></returns>
        private LocalErrors SendWait(byte[] message, int nMessageLen, ref byte[] response, ref int nResponseLen, int nWaitTimeOut)
        {
            LocalErrors eRc = InitPort();
            if (eRc != LocalErrors.ER_SUCCESS)
                return eRc;

            try
            {
                // Opens the port on demand, so a port closed by FindOKC or ResetPortUtil is
                // reopened here.
                if (!_PortUtil.Port.IsOpen)
                {
                    _PortUtil.Port.Open();
                }

                // Unread bytes from an earlier exchange are discarded so that WaitResponse does
                // not mistake them for the reply to this message.
                if (_PortUtil.Port.BytesToRead > 0)
                {
                    _PortUtil.Port.Read(new byte[_PortUtil.Port.BytesToRead], 0, _PortUtil.Port.BytesToRead);
                }
                _PortUtil.Port.Write(message, 0, nMessageLen);
            }
            catch (Exception ex)
            {
                // Any failure while opening, draining or writing is reported as ER_COMOPEN, and no
                // response is awaited.
                eRc = LocalErrors.ER_COMOPEN;
                return eRc;
            }

            return WaitResponse(ref response, ref nResponseLen, nWaitTimeOut);
        }

        /// <summary>
        /// States of the reply parser in WaitResponse, advancing from the ACK/NAK byte through STX,
        /// the length header and the content to the closing byte.
        /// </summary>
        private enum responsestatus
        {
            NONE,
            Wait_ACK_NAK,
            Wait_GMPHDR,
            Wait_GMPSTX,
            Wait_GMPContent,
            Wait_GMPETX,
        }
        /// <summary>
        /// Polls the port every 100 ms and steps through responsestatus; on success, response holds
        /// the header, content and LRC bytes, and nResponseLen is their count, excluding the ACK,
        /// STX and closing byte.
        /// </summary>
        private LocalErrors WaitResponse(ref byte[] response, ref int nResponseLen, int nWaitTimeOut)
        {
            // Overall deadline, measured from now; a WAIT-WAIT signal from the device resets it.
            DateTime dtWaitStart = DateTime.Now.AddMilliseconds(nWaitTimeOut);
            // Second deadline, used only while bIsFirstRead is false and the parser is waiting for
            // ACK/NAK or the header.
            DateTime dt1stReplicate = DateTime.Now.AddMilliseconds(GMP3Const.FirstResponseTimeOut);

            LocalErrors eRc = LocalErrors.ER_SUCCESS;
            bool bHandle = true;

            bool bReceived = false;
            int nWriteIdx = 0;

            byte bRead = 0;
            int nBytesReadable = 0;
            int nActualLen = 0;
            int nLen = 0;

            bool bIsFirstRead = true;
            // Buffer size bounds the accepted frame; the length check on the header keeps nLen
            // plus LRC plus header within this size.
            response = new byte[GMPConst.MAX_MSG_LEN * 2];

            try
            {
                responsestatus currentStatus = responsestatus.Wait_ACK_NAK;
                nLen = 0;

                while (bHandle)
                {
                    Thread.Sleep(100);
                    nBytesReadable = _PortUtil.Port.BytesToRead;

                    switch (currentStatus)
                    {
                        case responsestatus.NONE:
                            break;
                        case responsestatus.Wait_ACK_NAK:
                            if (nBytesReadable == 0)
                            {
                                break;
                            }

                            bRead = (byte)_PortUtil.Port.ReadByte();
                            // An ACK moves on to STX; a NAK ends with ER_ACKRED, which
                            // SendReceiveMessage retries; any other byte is dropped and the parser
                            // keeps waiting.
                            if (bRead == GMP3Const.ACK)
                            {
                                currentStatus = responsestatus.Wait_GMPSTX;
                            }
                            else if (bRead == GMP3Const.NAK)
                            {
                                eRc = LocalErrors.ER_ACKRED;
                                return eRc;
                            }
                            break;
                        case responsestatus.Wait_GMPSTX:
                            if (nBytesReadable == 0)
                            {
                                break;
                            }

                            bRead = (byte)_PortUtil.Port.ReadByte();
                            if (bRead == GMP3Const.STX)
                            {
                                currentStatus = responsestatus.Wait_GMPHDR;
                            }
                            else if (bRead == GMP3Const.PING)
                            {
                                bRead = (byte)_PortUtil.Port.ReadByte();
                                if (bRead == GMP3Const.PING)
                                {
                                    nBytesReadable = _PortUtil.Port.BytesToRead;
                                    if (nBytesReadable > 0)
                                    {
                                        nWriteIdx = 0;
                                        nResponseLen = _PortUtil.Port.Read(response, nWriteIdx, Math.Min(GMPConst.LEN_SERIAL, nBytesReadable));
                                        return LocalErrors.ER_SUCCESS;
                                    }
                                }
                            }
                            else if (bRead == GMP3Const.WAIT)
                            {
                                bRead = (byte)_PortUtil.Port.ReadByte();

                                // WAIT-WAIT means the device needs more time: parsing restarts at
                                // the ACK wait with an extended deadline.
                                if (bRead == GMP3Const.WAIT)
                                {
                                    currentStatus = responsestatus.Wait_ACK_NAK;
                                    nWriteIdx = 0;
                                    bIsFirstRead = true;
                                    dtWaitStart = DateTime.Now.AddMilliseconds(nWaitTimeOut);
                                }
                                else
                                {

                                }
                            }
                            else
                            {
                                // Any other byte in place of STX ends the wait with ER_ACKRED.
                                eRc = LocalErrors.ER_ACKRED;
                                return eRc;
                            }
                            break;
                        case responsestatus.Wait_GMPHDR:
                            // Waits until the whole header is available; setting nBytesReadable to
                            // 0 lets the deadline check below fire even while a partial header
                            // sits in the buffer.
                            if (nBytesReadable < GMPConst.LEN_HDRLEN)
                            {
                                nBytesReadable = 0;
                                break;
                            }

                            // The header is stored at the start of response, so the buffer and the
                            // final length include it.
                            nActualLen = _PortUtil.Port.Read(response, nWriteIdx, GMPConst.LEN_HDRLEN);

                            // WAIT and PING pairs are also accepted in header position, with the
                            // same handling as in the STX state.
                            if (response[nWriteIdx] == GMP3Const.WAIT && response[nWriteIdx + 1] == GMP3Const.WAIT)
                            {
                                currentStatus = responsestatus.Wait_ACK_NAK;
                                nWriteIdx = 0;
                                bIsFirstRead = true;
                                dtWaitStart = DateTime.Now.AddMilliseconds(nWaitTimeOut);
                                break;
                            }
                            else if (response[nWriteIdx] == GMP3Const.PING && response[nWriteIdx + 1] == GMP3Const.PING)
                            {
                                nBytesReadable = _PortUtil.Port.BytesToRead;
                                if (nBytesReadable > 0)
                                {
                                    nWriteIdx = 0;
                                    nResponseLen = _PortUtil.Port.Read(response, nWriteIdx, Math.Min(GMPConst.LEN_SERIAL, nBytesReadable));
                                    return LocalErrors.ER_SUCCESS;
                                }
                            }
                            // The first header bytes give the content length; negative or
                            // oversized values end with ER_COMREAD before any content is read.
                            nLen = HexUtil.Byte2short(response, nWriteIdx);
                            if (nLen < 0 || nLen + GMPConst.LEN_LRC + GMPConst.LEN_HDRLEN > response.Length)
                            {
                                eRc = LocalErrors.ER_COMREAD;
                                return eRc;
                            }
                            nWriteIdx += GMPConst.LEN_HDRLEN;
                            currentStatus = responsestatus.Wait_GMPContent;
                            break;
                        case responsestatus.Wait_GMPContent:
                            // Bytes still expected are content plus LRC plus header, minus what is
                            // stored; the read is capped at that so the closing byte stays in the
                            // port. For example, nLen 100 with 40 bytes already past the header
                            // reads at most 60 + LEN_LRC.
                            int nRemaining = nLen + GMPConst.LEN_LRC + GMPConst.LEN_HDRLEN - nWriteIdx;
                            if (nBytesReadable >= nRemaining)
                            {
                                nBytesReadable = nRemaining;
                            }

                            nActualLen = _PortUtil.Port.Read(response, nWriteIdx, nBytesReadable);
                            nWriteIdx += nActualLen;

                            if (nWriteIdx >= (nLen + GMPConst.LEN_LRC + GMPConst.LEN_HDRLEN))
                            {
                                currentStatus = responsestatus.Wait_GMPETX;
                            }
                            else
                            {
                            }

                            break;
                        case responsestatus.Wait_GMPETX:
                            // Reads the closing byte directly, without checking BytesToRead; only
                            // GMP3Const.EXT completes the frame, and any other byte gives
                            // ER_ACKRED.
                            bRead = (byte)_PortUtil.Port.ReadByte();
                            if (bRead == GMP3Const.EXT)
                            {
                                bHandle = false;
                                bReceived = true;
                            }
                            else
                            {
                                eRc = LocalErrors.ER_ACKRED;
                                return eRc;
                            }
                            break;
                    }

                    // The overall deadline is checked only on polls where no bytes were available,
                    // and only when nWaitTimeOut is positive; zero or less waits without limit.
                    if (nBytesReadable == 0 && bHandle && nWaitTimeOut > 0 &&
                    DateTime.Now.CompareTo(dtWaitStart) >= 0)
                    {
                        eRc = LocalErrors.ER_COMTIMEOUT;
                        break;
                    }

                    if (bHandle && !bIsFirstRead && (currentStatus == responsestatus.Wait_ACK_NAK || currentStatus == responsestatus.Wait_GMPHDR) &&
                    DateTime.Now.CompareTo(dt1stReplicate) >= 0)
                    {
                        eRc = LocalErrors.ER_COMTIMEOUT;
                        break;
                    }
                }
            }
            catch (Exception ex)
            {

            }

            if (bReceived)
            {
                // On success the length is everything stored in response: header, content and LRC.
                nResponseLen = nWriteIdx;
                eRc = LocalErrors.ER_SUCCESS;
            }
            else
            {
                // If the loop left without a result, for example through an exception, the last
                // byte read decides the error: a NAK after stored data gives ER_ACKRED, otherwise
                // ER_COMREAD.
                if (eRc == LocalErrors.ER_SUCCESS)
                {
                    if (nWriteIdx > 0 && bRead == GMP3Const.NAK)
                        eRc = LocalErrors.ER_ACKRED;
                    else
                        eRc = LocalErrors.ER_COMREAD;
                }
            }

            return eRc;
        }

        /// <summary>
        /// Okca mesaj gönderme client server ile
        /// </summary>
        /// <param name="message"></param>
        /// <param name="result"></param>
        /// <param name="nWaitTimeOut"></param>
        /// <returns></returns>
        internal LocalErrors SendReceiveMessage(GMP_Message message,
               MsgResult result, int nWaitTimeOut, bool encripted = false)
        {
            #region Gönderilen Mesajın Biçimlendirilmesi
            // The configured OKC serial is stamped on every message before packing.
            message.SerialNumber = Config.OKCSerial;
            message.HasTPDU = false;

            int nLenInMsg = 0;
            byte[] organBoard = new byte[1];

            //package the message 
            LocalErrors res = (LocalErrors)MessagePacker.GetMessagePacket3(
                message, 
                Config.OKCSerial, 
                ref organBoard,
                ref nLenInMsg,
                encripted);

            #endregion

            #region Paketin gönderilmesi

            byte[] response = new byte[1];
            int nReceviedLen = 0;

            //none encrypt sends
            int nRetryCnt = 0;
            LocalErrors res2 = LocalErrors.ER_SUCCESS;
            do
            {
                // Resends the whole packet while the device answers with ER_ACKRED, for at most
                // three attempts; for example, three NAKs leave the loop with nRetryCnt 3 and
                // ER_ACKRED. Any other result stops the retries.
                res2 = SendWait(organBoard, nLenInMsg, ref response, ref nReceviedLen, nWaitTimeOut);
                if (res2 == LocalErrors.ER_ACKRED)
                    ++nRetryCnt;
                else
                {
                    break;
                }
            } while (nRetryCnt < 3);


            #endregion

            // A transport failure is copied into result and returned without parsing.
            if (res2 != LocalErrors.ER_SUCCESS)
            {
                result.LocalError = res2;
                return res2;
            }

            #region Gönderilen paket üstünde boş mesaj oluşturuluyor
            result.Message = new GMP_Message();
            // result.LocalError holds the parse outcome of the first reply, and this value is what
            // the method returns.
            result.LocalError = (LocalErrors)
                MessagePacker.ParseTLVMsg(result.Message, response, nReceviedLen, true);
            
            //must follow the new send or receive only  
            if (result.RespCode == "88") 
            {
                // Response code "88" means a second reply follows: it is awaited without
                // resending, and it replaces result.Message only if it parses without error.
                // result.LocalError still reflects the first parse.
                res2 = WaitResponse(ref response, ref nReceviedLen, nWaitTimeOut);

                if (res2 == LocalErrors.ER_SUCCESS)
                {
                    GMP_Message msg2 = new GMP_Message();

                    res2 = (LocalErrors)MessagePacker.ParseTLVMsg(msg2, response, nReceviedLen, true);
                    if (res2 == LocalErrors.ER_SUCCESS)
                        result.Message = msg2;
                } 
            }
            #endregion

            return result.LocalError;
        }

        internal LocalErrors Ping(out string serialNo)
        {
            byte[] response = new byte[1];
            // The probe frame is STX followed by two PING bytes, which WaitResponse answers by
            // returning the device's serial bytes.
            byte[] organMsg = new byte[] { GMP3Const.STX, GMP3Const.PING, GMP3Const.PING };
            byte[] bDeviceIndex = null;
            if (Config.CurrentOKCDet != null)
                bDeviceIndex = HexUtil.IntToBcd(Config.CurrentOKCDet.DeviceIndex, 1);
            int nReceviedLen = 0;

            serialNo = "";

            // Without a port helper, the ping becomes a full port search. FindOKC creates the
            // helper through ResetPortUtil before calling IsPortOKC, so the nested Ping takes the
            // send path below instead of recursing again.
            if (_PortUtil == null)
            {
                string comport = "";
                return FindOKC(ref serialNo, ref comport);
            }

            // Uses a fixed 1500 ms deadline so probing unresponsive ports stays short.
            LocalErrors res2 = SendWait(organMsg, organMsg.Length, ref response, ref nReceviedLen, 1500);
            if (res2 == LocalErrors.ER_SUCCESS && nReceviedLen > 0)
            {

                // The serial is decoded from at most LEN_SERIAL received bytes with
                // HexUtil.TREncoding; it stays empty when nothing is received.
                serialNo = HexUtil.TREncoding.GetString(response, 0, Math.Min(nReceviedLen, GMPConst.LEN_SERIAL));
            }
            return res2;
        }

        /// <summary>
        /// Points the shared helper at comport, pings, and closes the port again; returns the
        /// reported serial, or an empty string on failure or exception.
        /// </summary>
        private string IsPortOKC(string comport)
        {
            try
            {
                _PortUtil.SetPort(comport);
                string serialNo = string.Empty;
                LocalErrors result = this.Ping(out serialNo);
                if (_PortUtil.Port.IsOpen)
                    _PortUtil.Port.Close();
                if (result == LocalErrors.ER_SUCCESS && serialNo.Length > 0)
                    return serialNo;
            }
            catch (Exception ex)
            {
            }
            return string.Empty;
        }

        /// <summary>
        /// Outputs are cleared first, so on failure both serialNo and comport come back empty. A
        /// non-empty oldSerial requires the responding device to report that same serial, while an
        /// empty one accepts any device.
        /// </summary>
        internal LocalErrors FindOKC(ref string serialNo, ref string comport)
        {
            string oldSerial = serialNo;
            string oldPort = comport;
            serialNo = "";
            comport = "";
            ResetPortUtil();
            // When a port is already known, only that port is probed and no scan follows; a
            // mismatch or no answer returns ER_GeneralErr at once.
            if (!string.IsNullOrEmpty(oldPort))
            {
                serialNo = IsPortOKC(oldPort);
                if (!string.IsNullOrEmpty(serialNo) && (string.IsNullOrEmpty(oldSerial) || oldSerial.Equals(serialNo)))
                {
                    comport = oldPort;
                    // The found port is stored in the helper's configuration so later SendWait
                    // calls use it.
                    _PortUtil.Config.COMPortName = comport;
                    return LocalErrors.ER_SUCCESS;
                }
                return LocalErrors.ER_GeneralErr;
            }


            string[] ports = SerialPortUtil.GetPortNames();
            // Ports are probed in the order GetPortNames returns them, and the first matching
            // device wins; the port is closed after each failed probe.
            foreach (var p in ports)
            {
                try
                {
                    serialNo = IsPortOKC(p);
                    if (!string.IsNullOrEmpty(serialNo) && (string.IsNullOrEmpty(oldSerial) || oldSerial.Equals(serialNo)))  // 28.01.2015
                    {
                        comport = p;
                        _PortUtil.Config.COMPortName = comport;
                        return LocalErrors.ER_SUCCESS;
                    }
                }
                catch (Exception ex)
                {
                }
                if (_PortUtil.Port.IsOpen)
                    _PortUtil.Port.Close();
            }
            return LocalErrors.ER_GeneralErr;
        }
    }
}
