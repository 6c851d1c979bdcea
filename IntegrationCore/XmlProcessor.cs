/*
 * Turns a request received as bytes into a reply as bytes. ProcessBytes deserializes an XmlRequest
 * envelope and hands its command number and inner XML text to ProcessXml. ProcessXml deserializes
 * that text into the command's data type, calls the matching CoreApi operation, and serializes any
 * result object back to XML. Replies from the known commands and from the catch blocks in
 * ProcessBytes are wrapped by PrepareResponse into an XmlResponse that carries an error code and
 * detail text. ProcessBytes then encodes the final string with defaultEncoding.
 */
using System;
using System.Text;
using System.Xml.Serialization;

namespace IntegrationCore
{
    public class XmlProcessor
    {
        /// <summary>
        /// Because the constructor is private, instances can only come from GetInstance.
        /// </summary>
        private XmlProcessor()
        {
        }

        private static XmlProcessor instance = null;

        /// <summary>
        /// Creates the object on the first call and returns that same object afterwards. All fields
        /// are static, so the instance keeps no per-request state.
        /// </summary>
        public static XmlProcessor GetInstance()
        {
            if (instance == null)
                instance = new XmlProcessor();
            return instance;
        }

        /// <summary>
        /// Gives other code in the assembly the same encoding that ProcessBytes uses for its output
        /// bytes.
        /// </summary>
        internal static Encoding DefaultEncoding
        {
            get { return defaultEncoding; }
        }

        /// <summary>
        /// Code page 1254 turns the reply strings into bytes.
        /// </summary>
        private static Encoding defaultEncoding = Encoding.GetEncoding(1254);

        /// <summary>
        /// The input bytes are read as an XmlRequest envelope. The output is the wrapped reply
        /// text, encoded with defaultEncoding rather than UTF-8.
        /// </summary>
        public byte[] ProcessBytes(byte[] dataRecv)
        {
            string xmlResponse = "";
            try
            {
                string strXmlRequest = System.Text.Encoding.UTF8.GetString(dataRecv);
                System.IO.MemoryStream ms = new System.IO.MemoryStream(dataRecv);
                XmlSerializer serializerMaster = new XmlSerializer(typeof(XmlRequest));
                // The serializer reads straight from the raw bytes, so the text encoding comes
                // from the XML content itself. Malformed XML throws here and is handled by the
                // general catch below.
                XmlRequest xmlReq = (XmlRequest)serializerMaster.Deserialize(ms);
                xmlResponse = ProcessXml(xmlReq.Command, xmlReq.XmlContent);
            }
            catch (NullReferenceException ex)
            {
                // A NullReferenceException from any point in deserialization or command handling
                // becomes an ApiCallError reply. The exception text is appended to the fixed
                // prefix.
                xmlResponse = PrepareResponse(FcrError.ApiCallError, "Send initialize message: " + ex.Message);
            }
            catch (Exception ex)
            {
                // Every other exception becomes an UnmanagedApiFormat reply. This includes
                // exceptions thrown out of ProcessXml, such as a failed Convert.ToInt32 or a
                // serialized result too large for its fixed buffer.
                xmlResponse = PrepareResponse(FcrError.UnmanagedApiFormat, "Mesaage format is not proper: " + ex.Message);
            }
            return defaultEncoding.GetBytes(xmlResponse);
        }

        /// <summary>
        /// Maps the command number to an XmlCommand and runs that one operation. It returns the
        /// reply text, which is usually wrapped by PrepareResponse.
        /// </summary>
        public string ProcessXml(int command, string strXml)
        {
            FcrError fcrError = FcrError.None;
            string retValue = "";
            // A number that matches no case leaves retValue as an empty string. In that case
            // nothing is wrapped and no error code is sent.
            XmlCommand cmd = (XmlCommand)command;

            System.IO.MemoryStream ms = null;
            XmlSerializer serializer = null;
            try
            {
                // Encoding.UTF8.GetBytes throws on a null strXml. That path returns the bare
                // "<Error>Format Exception</Error>" text, without the XmlResponse wrapper, and
                // skips the switch.
                byte[] buffer = System.Text.Encoding.UTF8.GetBytes(strXml);
                ms = new System.IO.MemoryStream(buffer);
            }
            catch (Exception)
            {
                retValue += "<Error>Format Exception</Error>";
                fcrError = FcrError.UnmanagedApiFormat;
            }
            if (fcrError == FcrError.None)
            {
                switch (cmd)
                {
                    case XmlCommand.Init:
                        serializer = new XmlSerializer(typeof(InitValues));
                        InitValues initValues = (InitValues)serializer.Deserialize(ms);
                        // CoreApi.CreateInstance receives the vendor values. The other cases reach
                        // CoreApi through GetInstance.
                        CoreApi.CreateInstance(initValues.VendorSerial, initValues.VendorName, initValues.VendorModel);
                        if (initValues != null)
                            fcrError = FcrError.None;
                        else
                            fcrError = FcrError.CommError;
                        retValue = PrepareResponse(fcrError, "");
                        break;
                    case XmlCommand.Pair:
                        serializer = new XmlSerializer(typeof(PairData));
                        PairData pair = (PairData)serializer.Deserialize(ms);
                        PairResult pairResult = CoreApi.GetInstance().PairWithCr(pair.DeviceIp, pair.Port, "");
                        // The result is serialized into a fixed 1024-byte array. A MemoryStream
                        // built on an array cannot grow, so output longer than that makes
                        // Serialize throw.
                        byte[] tempBuffer = new byte[1024];
                        System.IO.MemoryStream outMs = new System.IO.MemoryStream(tempBuffer);
                        serializer = new XmlSerializer(typeof(PairResult));
                        serializer.Serialize(outMs, pairResult);
                        // The reply's error code comes from the pairing result itself. The
                        // serialized result then goes in as the detail text.
                        fcrError = (FcrError)pairResult.ErrorCode;
                        retValue = System.Text.Encoding.UTF8.GetString(tempBuffer);
                        // Bytes of the array that were never written stay zero and decode to NUL
                        // characters. For example, 300 written bytes leave 724 trailing '\0'
                        // characters, and TrimEnd removes them.
                        retValue = retValue.TrimEnd(new char[] { '\0' });
                        retValue = PrepareResponse(fcrError, retValue);
                        break;
                    case XmlCommand.Login:
                        serializer = new XmlSerializer(typeof(LoginData));
                        LoginData login = (LoginData)serializer.Deserialize(ms);
                        fcrError = CoreApi.GetInstance().LogIn(login.UserId, login.Password);
                        retValue = PrepareResponse(fcrError, "");
                        break;
                    case XmlCommand.Logout:
                        fcrError = CoreApi.GetInstance().LogOut();
                        retValue = PrepareResponse(fcrError, "");
                        break;
                    case XmlCommand.TrySale:
                        serializer = new XmlSerializer(typeof(SaleData));
                        SaleData sale = (SaleData)serializer.Deserialize(ms);
                        ResultDetails rslt = CoreApi.GetInstance().TrySale(sale, false);
                        if (rslt != null)
                            fcrError = rslt.ResponseError;
                        else
                            fcrError = FcrError.CommError;
                        retValue = PrepareResponse(fcrError, "");
                        break;
                    case XmlCommand.GetSaleResult:
                        serializer = new XmlSerializer(typeof(ResultReqData));
                        ResultReqData resultReq = (ResultReqData)serializer.Deserialize(ms);
                        // HeadItems and SaleRefNumber from the request select the sale whose
                        // details are returned.
                        ResultDetails result = CoreApi.GetInstance().TrySaleResult(resultReq.HeadItems, resultReq.SaleRefNumber);
                        tempBuffer = new byte[7192];
                        System.IO.MemoryStream outMsResult = new System.IO.MemoryStream(tempBuffer);
                        serializer = new XmlSerializer(typeof(ResultDetails));
                        serializer.Serialize(outMsResult, result);
                        retValue = System.Text.Encoding.UTF8.GetString(tempBuffer);
                        retValue = retValue.TrimEnd(new char[] { '\0' });

                        // fcrError is still None here, so the wrapper always reports success. Any
                        // error appears only inside the serialized ResultDetails.
                        retValue = PrepareResponse(fcrError, retValue);
                        break;
                    case XmlCommand.TrySettingDownload:
                        serializer = new XmlSerializer(typeof(SettingData));
                        SettingData settings = (SettingData)serializer.Deserialize(ms);
                        fcrError = CoreApi.GetInstance().TrySettingDownload(settings);
                        retValue = PrepareResponse(fcrError, "");
                        break;
                    case XmlCommand.LockedKey:
                        fcrError = CoreApi.GetInstance().KeyLock(true);
                        retValue = PrepareResponse(fcrError, "");
                        break;
                    case XmlCommand.OpenKey:
                        fcrError = CoreApi.GetInstance().KeyLock(false);
                        retValue = PrepareResponse(fcrError, "");
                        break;
                    case XmlCommand.XReport:
                        serializer = new XmlSerializer(typeof(ReportData));
                        ReportData xReport = (ReportData)serializer.Deserialize(ms);
                        fcrError = CoreApi.GetInstance().PrintXReport(xReport.HeadItems);
                        retValue = PrepareResponse(fcrError, "");
                        break;
                    case XmlCommand.ZReport:
                        serializer = new XmlSerializer(typeof(ReportData));
                        ReportData zReport = (ReportData)serializer.Deserialize(ms);
                        fcrError = CoreApi.GetInstance().PrintZReport(zReport.HeadItems);
                        retValue = PrepareResponse(fcrError, "");
                        break;
                    case XmlCommand.FiscalReference:
                        FiscalReference fr = CoreApi.GetInstance().GetFiscalReference();
                        tempBuffer = new byte[1024];
                        System.IO.MemoryStream outMsFR = new System.IO.MemoryStream(tempBuffer);
                        serializer = new XmlSerializer(typeof(FiscalReference));
                        serializer.Serialize(outMsFR, fr);
                        retValue = System.Text.Encoding.UTF8.GetString(tempBuffer);
                        retValue = retValue.TrimEnd(new char[] { '\0' });
                        fcrError = FcrError.None;
                        // If the serialized text is shorter than 157 characters, the reply reports
                        // CommError. The short text is still sent as the detail.
                        if (retValue.Length < 157)
                            fcrError = FcrError.CommError;
                        retValue = PrepareResponse(fcrError, retValue);
                        break;
                    case XmlCommand.ZDetail:
                        serializer = new XmlSerializer(typeof(ReportData));
                        ReportData ztReport = (ReportData)serializer.Deserialize(ms);
                        ZResponse retVal = CoreApi.GetInstance().GetZDetail(ztReport.HeadItems, ztReport.ZNumber);
                        ZDetail ztResult = retVal.ZBlock;
                        tempBuffer = new byte[4096];
                        System.IO.MemoryStream outMsZD = new System.IO.MemoryStream(tempBuffer);
                        serializer = new XmlSerializer(typeof(ZDetail));
                        serializer.Serialize(outMsZD, ztResult);
                        retValue = System.Text.Encoding.UTF8.GetString(tempBuffer);
                        retValue = retValue.TrimEnd(new char[] { '\0' });
                        // The error code comes from the ZResponse, not from fcrError. Only its
                        // ZBlock part is serialized into the detail text.
                        retValue = PrepareResponse(retVal.ResponseError, retValue);
                        break;
                    case XmlCommand.RemoveSettings:
                        // Here strXml is parsed as a plain integer, not as XML. Text that is not a
                        // number throws FormatException, which ProcessBytes turns into an
                        // UnmanagedApiFormat reply.
                        fcrError = CoreApi.GetInstance().RemoveSettings((Convert.ToInt32(strXml)));
                        retValue = PrepareResponse(fcrError, "");
                        break;
                    case XmlCommand.TransFile:
                        // The content from GetTranFile is sent as the detail, and the code is
                        // always None.
                        string content = CoreApi.GetInstance().GetTranFile((Convert.ToInt32(strXml)));
                        fcrError = FcrError.None;
                        retValue = PrepareResponse(fcrError, content);
                        break;
                    // FİŞ GÖNDERME
                    case XmlCommand.SlipInfo:
                        serializer = new XmlSerializer(typeof(SlipInfo));
                        SlipInfo slip = (SlipInfo)serializer.Deserialize(ms);
                        fcrError = CoreApi.GetInstance().SendSlip(slip);
                        retValue = PrepareResponse(fcrError, "");
                        break;
                    case XmlCommand.OpenDrawer:
                        fcrError = CoreApi.GetInstance().OpenDrawer();
                        retValue = PrepareResponse(fcrError, "");
                        break;
                    // AYAR OKUMA
                    case XmlCommand.TrySettingsUpload:
                        HeadBlock head = new HeadBlock();
                        fcrError = FcrError.None;
                        // A new HeadBlock is passed in, and the error code comes back through the
                        // out parameter.
                        SettingData settingData = CoreApi.GetInstance().TrySettingUpload(out fcrError, head);
                        // If the upload fails, retValue stays empty, and the reply carries only
                        // the error code.
                        if (fcrError == FcrError.None)
                        {
                            tempBuffer = new byte[8192];
                            System.IO.MemoryStream outMsSU = new System.IO.MemoryStream(tempBuffer);
                            serializer = new XmlSerializer(typeof(SettingData));
                            serializer.Serialize(outMsSU, settingData);
                            // Like the other cases, this buffer is decoded as UTF-8, and the
                            // wrapper below decodes as UTF-8 too.
                            retValue = System.Text.Encoding.UTF8.GetString(tempBuffer);
                            retValue = retValue.TrimEnd(new char[] { '\0' });
                            // The same 157-character minimum as in FiscalReference is applied to
                            // the serialized settings.
                            if (retValue.Length < 157)
                                fcrError = FcrError.CommError;
                        }
                        retValue = PrepareUtf8Response(fcrError, retValue);
                        break;
                }
            }
            return retValue;
        }

        private string PrepareResponse(FcrError fcrError, string strXmlResponse)
        {
            string retValue = "";

            XmlResponse resp = new XmlResponse();
            resp.ErrorCode = (int)fcrError;
            resp.XmlDetail = strXmlResponse;

            // The whole XmlResponse must fit in 8192 bytes; a larger one makes Serialize throw,
            // because the array-backed stream cannot grow. The detail text from the command is
            // placed inside this wrapper, so the total length of the reply counts toward that
            // limit.
            byte[] outBuf = new byte[8192];
            System.IO.MemoryStream outMs = new System.IO.MemoryStream(outBuf);
            XmlSerializer ds = new XmlSerializer(typeof(XmlResponse));
            ds.Serialize(outMs, resp);
            // The array is decoded as UTF-8, and the unused zero tail is trimmed the same way as
            // the command results.
            retValue = System.Text.Encoding.UTF8.GetString(outBuf);
            retValue = retValue.TrimEnd(new char[] { '\0' });
            return retValue;
        }

        /// <summary>
        /// Same as PrepareResponse, which now also reads the buffer as UTF-8. Only the
        /// TrySettingsUpload reply uses it.
        /// </summary>
        private string PrepareUtf8Response(FcrError fcrError, string strXmlResponse)
        {
            return PrepareResponse(fcrError, strXmlResponse);
        }
    }
}
