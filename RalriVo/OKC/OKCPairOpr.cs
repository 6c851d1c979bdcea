/*
 * Pairs with an OKC device through three request/response steps and keeps the derived session
 * keys. PairOKC runs InitMessage, KeyReqMessage and CloseMessage in that order through the OKCOpr
 * singleton, and private fields carry state between the steps. Init must supply the device's
 * random bytes, certificate, DH prime, generator and index before KeyReq derives keys, and KeyReq
 * must set KENC and IVFirst before Close uses them. Send failures and a non-zero ErrCode return a
 * LocalErrors value, while missing or unverified fields throw OKCException out of PairOKC.
 */
using System;
using System.Text;
using RalriVo.TLVV;
using RalriVo.Utils;

namespace RalriVo.OKC
{
    internal class OKCPairOpr
    {
        #region Private Variables
        private string _OKCSerial;
        private OKCAPI _OKCApi;
        /// <summary>
        /// These key buffers are sized 32 and 16 bytes and are handed by ref to the PRF calls in
        /// CreateAllKeys.
        /// </summary>
        private byte[] _KHMAC = new byte[32];
        private byte[] _IVFirst = new byte[16];
        private byte[] _KENC = new byte[32];
        private byte[] _IV = new byte[16];
        /// <summary>
        /// _LastRandomByte holds this side's 16 random bytes from InitMessage, and _OKCRandomBtye
        /// holds the device's bytes from the init response. CalculateSeed joins them in that order.
        /// </summary>
        private byte[] _LastRandomByte;
        private string _DriverVersion;
        private byte[] _PairUniqueValue;

        private DeviceInfo _OKCDevice;
        private byte[] _OKCRandomBtye;
        private string _OKCVersion;
        private byte[] _OKCPubCert;
        private byte[] _DHp;
        private byte[] _DHg;
        /// <summary>
        /// Each of the three responses overwrites the device index, so the value saved is the one
        /// from Close.
        /// </summary>
        private int _DeviceIndex;
        private int _KeyCancelPeriod;
        private byte[] _CryptogramB;
        /// <summary>
        /// CryptogramB is sent in KeyReq. CryptogramA comes back signed and, combined with
        /// _PrivateKey and the prime, yields the shared value _PRM.
        /// </summary>
        private byte[] _CryptogramA;
        private byte[] _PrivateKey;
        private byte[] _PRM;
        #endregion 
    
        internal LocalErrors PairOKC(string sokcSerial)
        {
            _OKCSerial = sokcSerial;
            _OKCApi = OKCAPI.GetInstance();

            LocalErrors retVal;

            #region Connect To OKC if OKC Serial No Null
            // With no serial given, a ping discovers it and records the port and serial on
            // Config.CurrentOKC, creating that object if needed. With a serial given,
            // Config.CurrentOKC is left as it is, and SaveOKCPair uses it unchanged.
            if (string.IsNullOrEmpty(_OKCSerial))
            {
                retVal = OKCOpr.Instance().Ping(out _OKCSerial);

                if (retVal != LocalErrors.ER_SUCCESS) return retVal;

                if (Config.CurrentOKC == null)
                {
                    Config.CurrentOKC = new OKCPair();
                }

                Config.CurrentOKC.Port = OKCOpr.Instance().PortUtil.Config.COMPortName;
                Config.CurrentOKC.SerialNo = _OKCSerial;

            }
            #endregion 

            #region 1)Init Msg
            retVal = InitMessage();
            if (retVal != LocalErrors.ER_SUCCESS) return retVal;
            #endregion


            #region 2)KeyReq Msg
            retVal = KeyReqMessage();
            if (retVal != LocalErrors.ER_SUCCESS) return retVal;
            #endregion


            #region 3)Close Msg
            retVal = CloseMessage();
            // Keys are published and saved only after Close is accepted, so a failed handshake
            // leaves Config.CurrentOKCDet and the stored pair untouched.
            if (retVal != LocalErrors.ER_SUCCESS) return retVal;
            else { SaveOKCPair(); }
            #endregion

            return retVal;

        }

        /// <summary>
        /// Publishes the pairing to Config and writes a 197-byte block: vendor name 20, model 20,
        /// serial 12, version 30, BCD device index 1, device random 16, own random 16, KENC 32,
        /// KHMAC 32, IV 16 and BCD key cancel period 2.
        /// </summary>
        private void SaveOKCPair()
        {
            Config.CurrentOKCDet = new OKCPairDet
            {
                OKCVendorName = _OKCDevice.VendorName,
                OKCVendorModel = _OKCDevice.VendorModel,
                OKCSerial = _OKCSerial,
                OKCVersion = _OKCVersion,
                DeviceIndex = _DeviceIndex,
                OKCRandomBtye = _OKCRandomBtye,
                ExtRandomByte = _LastRandomByte,
                KENC = _KENC,
                KHMAC = _KHMAC,
                IV = _IV,
                KeyCancelPeriod = _KeyCancelPeriod
            };

            ArrHelp arr = new ArrHelp(2048);
            arr.Copy(HexUtil.GetBytes(_OKCDevice.VendorName, 0, 20), 20);

            arr.Copy(HexUtil.GetBytes(_OKCDevice.VendorModel, 0, 20), 20);

            arr.Copy(HexUtil.GetBytes(_OKCSerial, 0, 12), 12);

            arr.Copy(HexUtil.GetBytes(_OKCVersion, 0, 30), 30);

            arr.Copy(HexUtil.IntToBcd(_DeviceIndex, 1), 1);

            arr.Copy(_OKCRandomBtye, 16);
            arr.Copy(_LastRandomByte, 16);
            arr.Copy(_KENC, 32);
            arr.Copy(_KHMAC, 32);
            arr.Copy(_IV, 16);

            arr.Copy(HexUtil.IntToBcd(_KeyCancelPeriod, 2), 2);

            // The length passed is the written Offset, 197, not the 2048-byte buffer size.
            OKCOpr.SavePair(Config.CurrentOKC, arr.Data, arr.Offset);

            Config.IsPaireSucces = true;
        }



        
        #region Private Methods

        private byte[] CalculateSeed()
        {
            byte[] seed = new byte[32];
            // The seed is 32 bytes: this side's random bytes fill positions 0 to 15 and the
            // device's fill 16 to 31.
            Array.Copy(_LastRandomByte, 0, seed, 0, 16);
            Array.Copy(_OKCRandomBtye, 0, seed, 16, 16);
            return seed;
        }

        private bool CreateAllKeys()
        {
            // The shared value comes from the device's CryptogramA, this side's private exponent
            // and the DH prime. KeyReqMessage made the same call with the generator to build
            // CryptogramB.
            _PRM = (GMP3Helper.CreateCryptogram(_CryptogramA, _PrivateKey, _DHp));

            byte[] seed = CalculateSeed();

            byte[] K = new byte[32];
            // Each derivation is keyed by the previous output and uses the same seed. PRM gives K
            // under the first label, then K gives KHMAC, KHMAC gives IVFirst and IVFirst gives
            // KENC under the second label, so these lines must stay in this order.
            GMP3Helper.TLS12_PRF_SHA256(_PRM, HexUtil.GetBytes("GMP-3 istek"), seed, ref K);
            GMP3Helper.TLS12_PRF_SHA256(K, HexUtil.GetBytes("GMP-3 anahtarlar"), seed, ref _KHMAC);
            GMP3Helper.TLS12_PRF_SHA256(_KHMAC, HexUtil.GetBytes("GMP-3 anahtarlar"), seed, ref _IVFirst);
            GMP3Helper.TLS12_PRF_SHA256(_IVFirst, HexUtil.GetBytes("GMP-3 anahtarlar"), seed, ref _KENC);
            // The session IV is the derived IV that the close message's KCV and pair unique value
            // prove to the register, so later KCVs and encrypted messages match its keys.
            Array.Copy(_IVFirst, 0, _IV, 0, 16);

            return true;
        }


        private LocalErrors CheckInitResponse(MsgResult initResp)
        {
            _OKCDevice = new DeviceInfo();
            //ECR Vendor Name
            TLV tlvVendorName = initResp.GetTag(TLV_MSGFIELDS.MF_OKCEX_ECRVendorNm);
            // Each required tag that is missing or empty throws OKCException with its own
            // LocalErrors code. This method itself only ever returns ER_SUCCESS.
            if (tlvVendorName == null || tlvVendorName.DataLen == 0) throw new OKCException(LocalErrors.ER_ECRInfMissing, "OKC Üretici Markası Alanı Boş");

            //ECR Vendor Model
            TLV tlvVendorModel = initResp.GetTag(TLV_MSGFIELDS.MF_OKCEX_ECRModel);
            if (tlvVendorModel == null || tlvVendorModel.DataLen == 0) throw new OKCException(LocalErrors.ER_ECRInfMissing, "OKC Üretici Model Alanı Boş");

            //ECR Serial
            TLV tlvVendorSerial = initResp.GetTag(TLV_MSGFIELDS.MF_OKCEX_ECRSeriNo);
            if (tlvVendorSerial == null || tlvVendorSerial.DataLen == 0) throw new OKCException(LocalErrors.ER_ECRInfMissing, "OKC Seri Numarası Alanı Boş");


            _OKCDevice.VendorName = HexUtil.GetString(tlvVendorName.Data, 0, tlvVendorName.DataLen);
            _OKCDevice.VendorModel = HexUtil.GetString(tlvVendorModel.Data, 0, tlvVendorModel.DataLen);
            _OKCDevice.VendorSerial = HexUtil.GetString(tlvVendorSerial.Data, 0, tlvVendorSerial.DataLen);

            //ECR Random Bytes
            TLV tlvECRRandomBytes = initResp.GetTag(TLV_MSGFIELDS.MF_OKCEX_ExtECRRandomBytes);
            if (tlvECRRandomBytes == null || tlvECRRandomBytes.DataLen == 0) throw new OKCException(LocalErrors.ER_InitMsgFieldMissing, "OKC Rastsal Sayısı Boş");
            _OKCRandomBtye = tlvECRRandomBytes.Data;

            //ECR Driver Ver
            TLV tlvECRDriverVer = initResp.GetTag(TLV_MSGFIELDS.MF_OKCEX_DriverVersion);
            // The driver version is the only optional field; when it is absent, _OKCVersion keeps
            // its previous value.
            if (tlvECRDriverVer != null && tlvECRDriverVer.DataLen > 0) _OKCVersion = HexUtil.GetString(tlvECRDriverVer.Data, 0, tlvECRDriverVer.DataLen);

            //ECR Public Key
            TLV tlvECRPubCert = initResp.GetTag(TLV_MSGFIELDS.MF_OKCEX_OKCPubCert);
            if (tlvECRPubCert == null || tlvECRPubCert.DataLen == 0) throw new OKCException(LocalErrors.ER_InitMsgFieldMissing, "OKC Açık Anahtar Alanı Boş");
            _OKCPubCert = tlvECRPubCert.Data;

            // The root, sub-root and device certificates are checked, the last against the
            // reported serial, before the DH parameters are read from the response.
            if (!GMP3Helper.VerifyRootCert()) throw new OKCException(LocalErrors.ER_RootCertVerifyFail, "KÖK Sertifikası Doğrulanamadı");
            if (!GMP3Helper.VerifySubRootCert()) throw new OKCException(LocalErrors.ER_SubRootCertVerifyFail, "ALT KÖK Sertifikası Doğrulanamadı");
            if (!GMP3Helper.VerifyOKCCert(_OKCPubCert, _OKCDevice.VendorSerial)) throw new OKCException(LocalErrors.ER_OKCCertVerifyFail, "OKC Sertifikası Doğrulanamadı");

            //DH P
            TLV tlvDHP = initResp.GetTag(TLV_MSGFIELDS.MF_OKCEX_DHPrime);
            if (tlvDHP == null || tlvDHP.DataLen == 0) throw new OKCException(LocalErrors.ER_InitMsgFieldMissing, "OKC DH Prime Alanı Boş");
            _DHp = tlvDHP.Data;

            //DH G
            TLV tlvDHG = initResp.GetTag(TLV_MSGFIELDS.MF_OKCEX_DHGenerator);
            if (tlvDHG == null || tlvDHG.DataLen == 0) throw new OKCException(LocalErrors.ER_InitMsgFieldMissing, "OKC DH Generator Alanı Boş");
            _DHg = tlvDHG.Data;


            //DeviceIndex
            TLV tlvDeviceIndex = initResp.GetTag(TLV_MSGFIELDS.MF_OKCEX_DeviceIndex);
            if (tlvDeviceIndex == null || tlvDeviceIndex.DataLen == 0) throw new OKCException(LocalErrors.ER_InitMsgFieldMissing, "OKC Harici Cihaz İndex Alanı Boş");
            // The device index is read as one BCD byte.
            _DeviceIndex = HexUtil.BcdToInt(tlvDeviceIndex.Data, 0, 1);
            return LocalErrors.ER_SUCCESS;
        }

        private LocalErrors CheckKeyReqResponse(MsgResult response)
        {
            //Cryptogram A
            TLV tlvCryptogramA = response.GetTag(TLV_MSGFIELDS.MF_OKCEX_Cryptogram);
            if (tlvCryptogramA == null || tlvCryptogramA.DataLen == 0) throw new OKCException(LocalErrors.ER_ECRInfMissing, "Cryptogram A Alanı Boş");
            _CryptogramA = tlvCryptogramA.Data;

            //Cryptogram ASignature
            TLV tlvCryptogramSignA = response.GetTag(TLV_MSGFIELDS.MF_OKCEX_SignedCryptogram);
            if (tlvCryptogramSignA == null || tlvCryptogramSignA.DataLen == 0) throw new OKCException(LocalErrors.ER_ECRInfMissing, "Cryptogram A İmza Alanı Boş");
            byte[] signature = tlvCryptogramSignA.Data;

            // CryptogramA is accepted only if its signature verifies against the certificate from
            // the init response, and only then are keys derived.
            if (!GMP3Helper.VerifyCryptogramA(signature, _CryptogramA, _OKCPubCert))
            {
                throw new OKCException(LocalErrors.ER_RSASignatureError, "Cryptogram A İmzası Doğrulanamadı");
            }

            //DeviceIndex
            TLV tlvDeviceIndex = response.GetTag(TLV_MSGFIELDS.MF_OKCEX_DeviceIndex);
            if (tlvDeviceIndex == null || tlvDeviceIndex.DataLen == 0) throw new OKCException(LocalErrors.ER_InitMsgFieldMissing, "OKC Harici Cihaz İndex Alanı Boş");
            _DeviceIndex = HexUtil.BcdToInt(tlvDeviceIndex.Data, 0, 1);

            CreateAllKeys();

            return LocalErrors.ER_SUCCESS;       
        }

        private LocalErrors CheckCloseResponse(MsgResult response)
        {

            //DeviceIndex
            TLV tlvDeviceIndex = response.GetTag(TLV_MSGFIELDS.MF_OKCEX_DeviceIndex);
            if (tlvDeviceIndex == null || tlvDeviceIndex.DataLen == 0) throw new OKCException(LocalErrors.ER_InitMsgFieldMissing, "OKC Harici Cihaz İndex Alanı Boş");
            _DeviceIndex = HexUtil.BcdToInt(tlvDeviceIndex.Data, 0, 1);

            //KeyCancelPeriod
            TLV tlvCancelKeyCounter = response.GetTag(TLV_MSGFIELDS.MF_OKCEX_KeyCancelPeriod);
            if (tlvCancelKeyCounter == null || tlvCancelKeyCounter.DataLen == 0) throw new OKCException(LocalErrors.ER_InitMsgFieldMissing, "OKC Anahtar İptal Sayacı Alanı Boş");
            // The key cancel period is read as two BCD bytes and is saved with the pair.
            _KeyCancelPeriod = HexUtil.BcdToInt(tlvCancelKeyCounter.Data, 0, 2);
            return LocalErrors.ER_SUCCESS;     
        }
        #endregion 


        #region Outgoing Methods

        private LocalErrors InitMessage()
        {
            DeviceInfo extDeviceInfo = OKCOpr.Instance().ExtInfo;

            // Each outgoing step needs this side's vendor name and model, and returns
            // ER_EXTDeviceInfMissing before sending anything if either is empty.
            if (string.IsNullOrEmpty(extDeviceInfo.VendorModel) || string.IsNullOrEmpty(extDeviceInfo.VendorName)) return LocalErrors.ER_EXTDeviceInfMissing;


            //create random byte[16] to be used through process
            _LastRandomByte = GMP3Helper.CreateRandomByteArray(16);

            _DriverVersion = GMP3Helper.GetDriverVersion();

            GMP_Message initMsg = GMPPacker.GetInitMessage(extDeviceInfo.VendorName, extDeviceInfo.VendorModel, extDeviceInfo.VendorSerial, _LastRandomByte, _DriverVersion);

            MsgResult response = new MsgResult();
            // The returned code covers only the exchange itself. The device's own verdict is
            // ErrCode, which is checked next.
            LocalErrors retVal = OKCOpr.Instance().SendReceiveMessage(initMsg, response, 5000, false);

            if (retVal != LocalErrors.ER_SUCCESS) { return retVal; }

            #region Request FAILED
            if (response.ErrCode != 0)
            {
                return LocalErrors.ER_FAILResponse;
            }

            #endregion

            #region Check Response
            // CheckInitResponse reports failures by throwing, so its return value is not used.
            CheckInitResponse(response);
            #endregion

            return LocalErrors.ER_SUCCESS;
        }

        private LocalErrors KeyReqMessage()
        {
            DeviceInfo extDeviceInfo = OKCOpr.Instance().ExtInfo;

            if (string.IsNullOrEmpty(extDeviceInfo.VendorModel) || string.IsNullOrEmpty(extDeviceInfo.VendorName)) return LocalErrors.ER_EXTDeviceInfMissing;

            // A fresh private exponent is drawn for the DH prime from Init, and CryptogramB is
            // computed from the generator, that exponent and the prime. Both depend on InitMessage
            // having filled _DHp and _DHg.
            _PrivateKey = GMP3Helper.GenerateExp(_DHp);
            _CryptogramB = GMP3Helper.CreateCryptogram(_DHg, _PrivateKey, _DHp);

            GMP_Message keyReqMsg = GMPPacker.GetKeyReqMessage(extDeviceInfo.VendorName, extDeviceInfo.VendorModel, extDeviceInfo.VendorSerial, _OKCDevice.VendorName, _OKCDevice.VendorModel, _OKCDevice.VendorSerial, _CryptogramB, _DeviceIndex);

            MsgResult response = new MsgResult();
            LocalErrors retVal = OKCOpr.Instance().SendReceiveMessage(keyReqMsg, response, 5000, false);

            if (retVal != LocalErrors.ER_SUCCESS) { return retVal; }

            #region Request FAILED
            if (response.ErrCode != 0)
            {
                return LocalErrors.ER_FAILResponse;
            }

            #endregion


            #region Check Response
            CheckKeyReqResponse(response);
            #endregion

            return LocalErrors.ER_SUCCESS;
        }

        private LocalErrors CloseMessage()
        {
            DeviceInfo extDeviceInfo = OKCOpr.Instance().ExtInfo;

            if (string.IsNullOrEmpty(extDeviceInfo.VendorModel) || string.IsNullOrEmpty(extDeviceInfo.VendorName)) return LocalErrors.ER_EXTDeviceInfMissing;

            // The pair unique value and the KCV are both computed from KENC and IVFirst, so they
            // depend on CreateAllKeys having run during KeyReqMessage.
            _PairUniqueValue = GMP3Helper.GeneratePairUniqueValue(HexUtil.GetBytes(extDeviceInfo.VendorSerial), _KENC, _IVFirst);

            byte[] kcvKey = GMP3Helper.GetKCVKey(_KENC, _IVFirst);

            GMP_Message closeMsg = GMPPacker.GetCloseMessage(extDeviceInfo.VendorName, extDeviceInfo.VendorModel, extDeviceInfo.VendorSerial, _OKCDevice.VendorName, _OKCDevice.VendorModel, _OKCDevice.VendorSerial, kcvKey, _DeviceIndex, _PairUniqueValue);

            MsgResult response = new MsgResult();
            LocalErrors retVal = OKCOpr.Instance().SendReceiveMessage(closeMsg, response, 5000, false);

            if (retVal != LocalErrors.ER_SUCCESS) { return retVal; }

            #region Request FAILED
            if (response.ErrCode != 0)
            {
                return LocalErrors.ER_FAILResponse;
            }

            #endregion

            #region Check Response
            CheckCloseResponse(response);
            #endregion

            return LocalErrors.ER_SUCCESS;
        }

        #endregion
    }
}
