/*
 * Builds and holds one message as a tree of TLV nodes. The root node's TAG is the message type,
 * and its children are the fields, which can sit under a group node. TAGAdd, RemoveTag and GetTag
 * change and query the tree by tag number, searching depth first. MessagePacker turns the tree
 * into framed bytes, or fills it again from received bytes through ParseTLVMsg. TLV_MSGFIELDS
 * holds the field tag numbers and MessageTypes holds the message type numbers. HasTPDU decides
 * whether a TPDU block sits between the length header and the serial number.
 */
using System.Collections.Generic;
using System.Text;
using RalriVo.OKC;

namespace RalriVo.TLVV
{
    /// <summary>
    /// One instance holds one message at a time. ParseTLVMsg calls ClearMsg before it refills the
    /// object, so the object can be reused.
    /// </summary>
    internal class GMP_Message
    {
        /// <summary>
        /// The root node has no parent and SearchTAG only looks at children, so GetTag never
        /// returns the root and RemoveTag can never remove it.
        /// </summary>
        TLV _MesageType;
        /// <summary>
        /// Allocated one byte longer than LEN_TPDU. ParseTLVMsg fills only the first LEN_TPDU
        /// bytes, and PackMessage copies from its tpdu parameter rather than from this array.
        /// </summary>
        private byte[] _TPDU;
        internal GMP_Message()
        {
            // The root starts with tag 0 and a null parent until MesageType is set or ParseTLVMsg
            // writes the received outer tag into it.
            _MesageType = new TLV(null);
            _TPDU = new byte[GMPConst.LEN_TPDU + 1];
        }
        /// <summary>
        /// False by default, so a new message has TPDULen 0. ParseTLVMsg sets it to true for
        /// non-internal messages.
        /// </summary>
        internal bool HasTPDU { get; set; }
        /// <summary>
        /// Filled by ParseTLVMsg from the received frame. The packers take the serial as a
        /// parameter and do not read this property.
        /// </summary>
        internal string SerialNumber { get; set; }
        internal int TransNo { get; set; }
        /// <summary>
        /// The packer and the parser both use this to decide whether a TPDU block is written or
        /// read, and how much it adds to the length header.
        /// </summary>
        internal int TPDULen { get { return HasTPDU ? GMPConst.LEN_TPDU : 0; } }
        /// <summary>
        /// Reads and writes go straight to the root node's TAG. PackMessage and PackMessage3 write
        /// that tag as the outermost tag of the frame.
        /// </summary>
        internal int MesageType { get { return _MesageType.TAG; } set { _MesageType.TAG = value; } }
        internal TLV MesageTypeTLV { get { return _MesageType; } }
        internal byte[] TPDU { get { return _TPDU; } }
        /// <summary>
        /// The string is converted to ASCII. TLV.SetData allocates exactly nDataLen bytes, so a
        /// longer string is truncated and a shorter one is padded with zero bytes.
        /// </summary>
        internal GMP_Message TAGAdd(int nTAGGroup, int nTAG, string sData, int nDataLen)
        {
            return TAGAdd(nTAGGroup, nTAG, Encoding.ASCII.GetBytes(sData), nDataLen);
        }
        internal GMP_Message TAGAdd(int nTAGGroup, int nTAG, byte[] bData, int nDataLen)
        {
            // The group is looked up anywhere in the tree, so an existing nested node with that
            // tag is reused. The field is then added under the group, or under the root when
            // nTAGGroup is 0 or less. Adding a tag that already exists under the same parent
            // replaces the old node, because the TLV constructor writes into the parent's
            // dictionary by tag.
            TLV tlv = nTAGGroup > 0 ? _MesageType.SearchTAG(nTAGGroup) : null;
            if (nTAGGroup > 0 && tlv == null)
            {
                // A missing group is created directly under the root with no data. PackTLV later
                // packs the group's children as its value.
                tlv = _MesageType.AddChild(nTAGGroup, null, 0);
            }
            ((tlv != null) ? tlv : _MesageType).AddChild(nTAG, bData, nDataLen);
            return this;
        }
        /// <summary>
        /// Shortcut that always adds the field directly under the root.
        /// </summary>
        internal GMP_Message TAGAdd(int nTAG, byte[] bData, int nDataLen)
        {
            return TAGAdd(0, nTAG, bData, nDataLen);
        }
        /// <summary>
        /// Only the first match found by the depth-first SearchTAG is removed, together with all of
        /// its children. An unknown tag leaves the message unchanged.
        /// </summary>
        internal GMP_Message RemoveTag(int nTAG)
        {
            TLV tlv = _MesageType.SearchTAG(nTAG);
            if (tlv != null && tlv.Parent != null)
                tlv.Parent.Childs.Remove(nTAG);
            return this;
        }
        /// <summary>
        /// Returns null when the tag is absent. When the tag exists at several depths, a direct
        /// child of the root wins; otherwise the first match inside the children, taken in
        /// dictionary order, is returned.
        /// </summary>
        internal TLV GetTag(int nTAG)
        {
            return _MesageType.SearchTAG(nTAG);
        }
        /// <summary>
        /// Only the fields are dropped. The root's TAG, the TPDU bytes, HasTPDU and SerialNumber
        /// keep their values.
        /// </summary>
        internal void ClearMsg()
        {
            _MesageType.Childs.Clear();
        }
    }
    /// <summary>
    /// The values are static readonly, so they are read without an instance and the constructor has
    /// nothing to set up.
    /// </summary>
    internal class TLV_MSGFIELDS
    {
        public TLV_MSGFIELDS()
        {

        }
        /// <summary>
        /// Each value is a tag number used as a key in TLV child dictionaries. PackData writes a
        /// tag as its nonzero bytes from high to low, and every value listed here is below 2^24, so
        /// each one takes at most three bytes on the wire.
        /// </summary>
        public static readonly int MF_TrSrvDate = 14647824;
        public static readonly int MF_TrSrvTime = 14647824;
        public static readonly int MF_OKCVatGroups = 14672192;
        public static readonly int MF_OKCProgramFolder = 14672193;
        public static readonly int MF_OKCVoucherInfo = 14672194;
        public static readonly int MF_OKCSaveVoucherInfo = 14672195;
        public static readonly int MF_OKCProductGroups = 14672196;
        public static readonly int MF_OKCProductDesc = 14672197;
        public static readonly int MF_OKCEKUNO = 14672198;
        public static readonly int MF_OKCXRepData = 14672199;
        public static readonly int MF_OKCHeaderPrnSet = 14672200;
        public static readonly int MF_OKCExtSalesNo = 14672201;
        public static readonly int MF_OKCZNoEnd = 14672202;
        public static readonly int MF_OKCINFRecpData = 14672203;
        public static readonly int MF_OKCMersisNo = 14672204;
        public static readonly int MF_OKCEndDayPrp = 14672205;
        public static readonly int MF_OKCParamTable = 14672206;
        public static readonly int MF_OKC3RDFIELD = 14672207;
        public static readonly int MF_OKCIsIdle = 14672208;
        public static readonly int MF_OKCInfRecpType = 14672209;
        public static readonly int MF_OKCBarcode = 14672210;
        public static readonly int MF_OKCDiscContent = 14672211;
        public static readonly int MF_OKCInvInoiceInfOther = 14672212;
        public static readonly int MF_OKC3RDFIELD2 = 14672213;
        public static readonly int MF_OKCCasierName = 14672214;
        public static readonly int MF_OKCOtherAmt = 14672215;
        public static readonly int MF_OKCErrDescription = 14672216;
        public static readonly int MF_OKCAppType = 14672217;

        /// <summary>
        /// Under one parent node each tag can appear only once. Children are keyed by tag, so a
        /// second value with the same tag replaces the first.
        /// </summary>
        public static readonly int MF_TrTermSerNO = 14647812;
        public static readonly int MF_TrTranNO = 14647816;
        public static readonly int MF_TrLocalDate = 14647817;
        public static readonly int MF_TrLocalTime = 14647818;
        public static readonly int MF_TrRRN = 14647819;
        public static readonly int MF_TrRespCode = 14647821;
        public static readonly int MF_TrErrCode = 14647822;
        public static readonly int MF_SpZRepData = 14663685;
        public static readonly int MF_OKCOprType = 14672129;
        public static readonly int MF_OKCAppList = 14672131;
        public static readonly int MF_OKCPosId = 14672132;
        public static readonly int MF_OKCFirmname = 14672133;
        public static readonly int MF_OKCUserId = 14672134;
        public static readonly int MF_OKCProgramId = 14672135;
        public static readonly int MF_OKCAppVersionDet = 14672137;
        public static readonly int MF_OKCBanks = 14672138;
        public static readonly int MF_OKCTitle = 14672139;
        public static readonly int MF_OKCVDaire = 14672140;
        public static readonly int MF_OKCVTaxNum = 14672141;
        public static readonly int MF_OKCLogo = 14672144;
        public static readonly int MF_OKCApnUsername = 14672145;
        public static readonly int MF_OKCApnPassword = 14672146;
        public static readonly int MF_OKCLoginRequire = 14672147;
        public static readonly int MF_OKCAddressLine1 = 14672148;
        public static readonly int MF_OKCAddressLine2 = 14672149;
        public static readonly int MF_OKCAddressLine3 = 14672150;
        public static readonly int MF_OKCSlipTopNote = 14672151;
        public static readonly int MF_OKCSlipDownNote = 14672152;
        public static readonly int MF_OKCSelectedSalesScreen = 14672153;
        public static readonly int MF_OKCCanRemoveSalesLine = 14672154;
        public static readonly int MF_OKCAppVersions = 14672155;
        public static readonly int MF_OKCNTPServer = 14672156;
        public static readonly int MF_OKCMaxVoucherAmount = 14672157;
        public static readonly int MF_OKCSendSalesTSM = 14672158;
        public static readonly int MF_OKCMGRCommand = 14672159;
        public static readonly int MF_OKCApn = 14672160;
        public static readonly int MF_OKCAppIsSilent = 14672161;
        public static readonly int MF_OKCVATRate = 14672162;
        public static readonly int MF_OKCProductName = 14672163;
        public static readonly int MF_OKCPayType = 14672164;
        public static readonly int MF_OKCSalesType = 14672165;
        public static readonly int MF_OKCInvoiceSeriNo = 14672166;
        public static readonly int MF_OKCVersionMS = 14672167;
        public static readonly int MF_OKCVersionLS = 14672168;
        public static readonly int MF_OKCCustLCDData = 14672169;
        public static readonly int MF_OKCCERTIds = 14672170;
        public static readonly int MF_OKCZNo = 14672171;
        public static readonly int MF_OKCReceiptNo = 14672172;
        public static readonly int MF_OKCInvoiceDate = 14672173;
        public static readonly int MF_OKCCanFingerLogin = 14672174;
        public static readonly int MF_OKCStockSyncMode = 14672175;
        public static readonly int MF_OKCGPRSOpenMode = 14672176;
        public static readonly int MF_OKCForeignSales = 14672177;
        public static readonly int MF_OKCFlightMode = 14672178;
        public static readonly int MF_OKCAmount = 14672179;
        public static readonly int MF_OKCPrdCount = 14672180;
        public static readonly int MF_OKCPrdContent = 14672181;
        public static readonly int MF_OKCPayCount = 14672182;
        public static readonly int MF_OKCPayContent = 14672183;
        public static readonly int MF_OKCReportType = 14672184;
        public static readonly int MF_OKCGPRSStatus = 14672185;
        public static readonly int MF_OKCDataAddressIp = 14672186;
        public static readonly int MF_OKCDataAddressPort = 14672187;
        public static readonly int MF_OKCCashAmt = 14672188;
        public static readonly int MF_OKCCreditAmt = 14672189;
        public static readonly int MF_OKCFiscNotCompleted = 14672190;
        public static readonly int MF_OKCSlipDownNote2 = 14672191;

        public static readonly int MF_OKCPayChange = 14672227;
        public static readonly int MF_OKCEX_OperName = 14671873;
        public static readonly int MF_OKCEX_OprType = 14671874;
        public static readonly int MF_OKCEX_SubOprType = 14671875;
        public static readonly int MF_OKCEX_AppList = 14671876;
        public static readonly int MF_OKCEX_SelectedApp = 14671877;
        public static readonly int MF_OKCEX_AcqId = 14671878;
        public static readonly int MF_OKCEX_IssuerId = 14671879;
        public static readonly int MF_OKCEX_MerchId = 14671880;
        public static readonly int MF_OKCEX_TermId = 14671881;
        public static readonly int MF_OKCEX_BatchNo = 14671882;
        public static readonly int MF_OKCEX_Stan = 14671883;
        public static readonly int MF_OKCEX_CurCode = 14671884;
        public static readonly int MF_OKCEX_CurDecPlace = 14671885;
        public static readonly int MF_OKCEX_TotAmt = 14671886;
        public static readonly int MF_OKCEX_CardType = 14671887;
        public static readonly int MF_OKCEX_CardNo = 14671888;
        public static readonly int MF_OKCEX_TrnDate = 14671889;
        public static readonly int MF_OKCEX_TrnTime = 14671890;
        public static readonly int MF_OKCEX_OKCCMD = 14671891;
        public static readonly int MF_OKCEX_AuthCode = 14671901;
        public static readonly int MF_OKCEX_SlipType = 14671902;
        public static readonly int MF_OKCEX_IsLastSlipBlock = 14671903;
        public static readonly int MF_OKCEX_SlipBlockNo = 14671904;
        public static readonly int MF_OKCEX_SlipBlockData = 14671905;
        public static readonly int MF_OKCEX_InstallmentCnt = 14671891;
        public static readonly int MF_OKCEX_UsablePoint = 14671892;
        public static readonly int MF_OKCEX_EarnPoint = 14671893;
        public static readonly int MF_OKCEX_UsedPoint = 14671894;
        public static readonly int MF_OKCEX_ExtDevVendorNm = 14663943;
        public static readonly int MF_OKCEX_ExtDevModel = 14663944;
        public static readonly int MF_OKCEX_ExtDevSeriNo = 14663945;
        public static readonly int MF_OKCEX_ECRVendorNm = 14663946;
        public static readonly int MF_OKCEX_ECRModel = 14663947;
        public static readonly int MF_OKCEX_ECRSeriNo = 14663948;
        public static readonly int MF_OKCEX_ExtDevRandomBytes = 14663949;
        public static readonly int MF_OKCEX_ExtECRRandomBytes = 14663950;
        public static readonly int MF_OKCEX_TCNo = 14676023;
        public static readonly int MF_OKCEX_FirmType = 14676025;
        public static readonly int MF_OKCEX_ESUniqueIDStatus = 14676026;
        public static readonly int MF_OKCEX_ESSeperateProcess = 14676034;
        public static readonly int MF_OKCEX_ESSaleDate = 14676038;
        public static readonly int MF_ESSaleID = 14675994;
        public static readonly int MF_ESUniqueID = 14675995;
        public static readonly int MF_OKCCMD = 14675992;
        public static readonly int MF_OKCEXN_PairUniqueVal = 14675530;
        public static readonly int MF_OKCEX_OKCPubCert = 14675713;
        public static readonly int MF_OKCEX_KeyCancelPeriod = 14675714;
        public static readonly int MF_OKCEX_Cryptogram = 14675715;
        public static readonly int MF_OKCEX_DeviceStatus = 14675716;
        public static readonly int MF_OKCEX_DeviceIndex = 14675721;
        public static readonly int MF_OKCEX_SignedCryptogram = 14675722;
        public static readonly int MF_OKCEX_DriverVersion = 14675723;
        public static readonly int MF_OKCEX_DHPrime = 14675724;
        public static readonly int MF_OKCEX_DHGenerator = 14675725;
        public static readonly int MF_OKCEX_KCV = 14675726;
        public static readonly int MF_OKCEX_WEB_SITE = 14675991;
    }
    /// <summary>
    /// Values for GMP_Message.MesageType. PackMessage3 and PackMessage write this number as the
    /// outer tag, and that tag's value holds all of the packed fields.
    /// </summary>
    internal class MessageTypes
    {
        public MessageTypes()
        {

        }
        /// <summary>
        /// ParseTLVMsg stores the received outer tag in MesageType, so a received message can be
        /// matched against these values.
        /// </summary>
        public static readonly int MT_INTEcho = 16747391;
        public static readonly int MT_INTSales = 16747268;
        public static readonly int MT_INTPrintSlip = 16747269;
        public static readonly int MT_INTEndDay = 16747266;
        public static readonly int MT_INTCancel = 16747267;
        public static readonly int MT_INTDownloadApplist = 16747286;
        public static readonly int MT_INTOpenMenuAdm = 16747289;
        public static readonly int MT_INTOpenMenuUser = 16747290;
        public static readonly int MT_INTOKCSales = 16747291;
        public static readonly int MT_INTOKCMHState = 16747292;
        public static readonly int MT_INTPrntCustDisplay = 16747293;
        public static readonly int MT_INTComleteLastOpr = 16747288;
        public static readonly int MT_INTTakeZOrxRep = 16747282;
        public static readonly int MT_INTGPRSStatus = 16747284;
        public static readonly int MT_INTGetLastZRep = 16747285;
        public static readonly int MT_INTGetOKCCounters = 16747294;
        public static readonly int MT_INTCloseApp = 16747270;
        public static readonly int MT_INTZRepWithZNo = 16747299;
        public static readonly int MT_INTPrntInfReceipt = 16747300;
        public static readonly int MT_INTBarcodeRead = 16747302;
        public static readonly int MT_INTPrintCopyReceipt = 16747303;
        public static readonly int MT_INTUpdateDEP = 16747314;
        public static readonly int MT_INTGetDEP = 16747319;
        public static readonly int MT_INTGetSerialNumber = 16747329;
        public static readonly int MT_INTGetFirmInfo = 16747330;
        public static readonly int MT_INTGetUniqueNo = 16747320;
        public static readonly int MT_INTGetUniqueNoStatus = 16747322;

        public static readonly int MT_INTGetProductList = 16747025;
        public static readonly int MT_INTUpdateProdList = 16747026;
        public static readonly int MT_INTGetPrdGrpList = 16747028;
        public static readonly int MT_INTUpdatePrdGrpList = 16747029;

        public static readonly int MT_EXTInitMessage = 16747104;
        public static readonly int MT_EXTKeyReqMessage = 16747106;
        public static readonly int MT_EXTCloseMessage = 16747107;
        public static readonly int MT_EXTEcho = 16747108;
    }
}
