// Stand-in for the PCPOSOKC SDK's EcrInterface and Utils (Verifone MX fiscal register over TCP).
// No device is reached: it acts as a plain connected register that accepts every command and
// answers ERR_SUCCESS, keeping its own open receipt (sale lines, discounts, payments), receipt
// number, Z number, cashier and mode.
using System;
using System.Collections.Generic;
using System.Text;

namespace PCPOSOKC
{
    public class GMP3PairInfo
    {
        public bool isPaired { get; internal set; }
        public byte[] getKCV { get; internal set; } = new byte[0];
        public int TranSeqNo { get; internal set; }
    }

    public class EcrInterface
    {
        bool open, receiptOpen;
        int receiptNo, zNo = 1;
        long total;
        string cashier = "255", mode = "01";
        readonly List<PaymentSummaryTable> payments = new List<PaymentSummaryTable>();

        public GMP3PairInfo GMP3Pair { get; } = new GMP3PairInfo();
        public bool LogEnabled { get; private set; }
        public string LogFolder { get; private set; }

        public void SetLogStat(bool enabled, string folder)
        {
            LogEnabled = enabled;
            LogFolder = folder;
        }

        /// <summary>
        /// The type and media arguments are ignored and no connection is attempted, so this always
        /// succeeds, whereas the SDK connects to the register at the media's address and port and
        /// fails when the register cannot be reached.
        /// </summary>
        public int COMM_Open(COMMTYPE type, CommMedia media)
        {
            open = true;
            return (int)ECR_ERRORS.ERR_SUCCESS;
        }

        public void COMM_Close()
        {
            open = false;
        }

        static long Kurus(string text)
        {
            long v;
            return long.TryParse((text ?? "").Trim(), out v) ? v : 0;
        }

        static string Amount(long kurus)
        {
            return kurus.ToString().PadLeft(12, '0');
        }

        public int SendCmd2ECR(Tags tag, ref Members req, ref Members rsp)
        {
            var r = new Members { CreditPaymentResult = rsp.CreditPaymentResult, VATGrpTotal = rsp.VATGrpTotal, PaymentSummary = rsp.PaymentSummary };
            r.InternalErrNum = ((int)(open ? ECR_ERRORS.ERR_SUCCESS : ECR_ERRORS.ERR_NOT_CONNECTED)).ToString();
            r.TranStatus = ((int)(receiptOpen ? PairingStatus.ECR_AUTH_RCPT_OPEN : PairingStatus.ECR_AUTH_RCPT_CLOSED)).ToString();
            r.CashierId = cashier;
            r.EcrMode = mode;
            if (!open) { rsp = r; return (int)ECR_ERRORS.ERR_NOT_CONNECTED; }
            GMP3Pair.TranSeqNo++;
            switch (tag)
            {
                case Tags.PairReq:
                case Tags.Echo:
                    GMP3Pair.isPaired = true;
                    GMP3Pair.getKCV = new byte[] { 0x00, 0x00, 0x00, 0x00 };
                    r.groupDF6F.status = "00"; // no fault bit set: paired, KCV assigned, initialized
                    break;
                case Tags.CshrLogin: cashier = req.CashierId; r.CashierId = cashier; break;
                case Tags.SetMode: mode = req.EcrMode; r.EcrMode = mode; break;
                case Tags.VatRates: r.VatRates = "01000800100020"; break;
                case Tags.RcptBegin:
                    receiptOpen = true; total = 0; payments.Clear(); receiptNo++;
                    break;
                case Tags.BatchTran:
                    int n;
                    int.TryParse(req.BatchItemCnt, out n);
                    for (int i = 0; req.BatchTranItems != null && i < n && i < req.BatchTranItems.Length; i++)
                    {
                        var item = req.BatchTranItems[i];
                        if (item.ProcessType == "A1") total += Kurus(item.Amount);
                        else if (item.ProcessType == "A3") total -= Kurus(item.Amount);
                    }
                    break;
                case Tags.PaymentTran:
                    payments.Add(new PaymentSummaryTable { PaymentType = req.PaymentType, Amount = Amount(Kurus(req.Amount)) });
                    r.Amount = req.Amount;
                    r.AcquirerId = "0";
                    break;
                case Tags.PayChkTran:
                    r.Amount = Amount(total);
                    r.PaymentSummryCnt = payments.Count;
                    if (r.PaymentSummary == null || r.PaymentSummary.Length < payments.Count) r.PaymentSummary = new PaymentSummaryTable[payments.Count];
                    payments.CopyTo(r.PaymentSummary);
                    break;
                case Tags.ReceiptEnd:
                case Tags.RcptCancel:
                    receiptOpen = false;
                    break;
                case Tags.PrnRprt:
                    if (req.ReportType == string.Format("{0:x3}", (int)ECR_RPRT_TYPS.ECR_RPRT_Z)) { zNo++; receiptNo = 0; }
                    break;
            }
            r.ReceiptNum = receiptNo.ToString();
            r.ZNum = zNo.ToString();
            r.TranStatus = ((int)(receiptOpen ? PairingStatus.ECR_AUTH_RCPT_OPEN : PairingStatus.ECR_AUTH_RCPT_CLOSED)).ToString();
            rsp = r;
            return (int)ECR_ERRORS.ERR_SUCCESS;
        }

        public static string GetErrorExplain(int code)
        {
            return code == 0 ? "İşlem başarılı" : "Hata " + code;
        }

        public static string GetTranStatusExplain(int code)
        {
            return ((PairingStatus)code).ToString();
        }
    }

    public static class Utils
    {
        public static string ByteArrayToHexString(byte[] data, int length)
        {
            var sb = new StringBuilder();
            for (int i = 0; i < length && i < data.Length; i++) sb.Append(data[i].ToString("X2"));
            return sb.ToString();
        }

        public static byte[] HexStr2ByteArr(string hex)
        {
            var bytes = new byte[hex.Length / 2];
            for (int i = 0; i < bytes.Length; i++) bytes[i] = Convert.ToByte(hex.Substring(i * 2, 2), 16);
            return bytes;
        }

        public static byte[] GetByteArrayISO_8859_9(string text)
        {
            Encoding enc;
            try { enc = Encoding.GetEncoding(28599); } catch (Exception) { enc = Encoding.GetEncoding(28591); }
            return enc.GetBytes(text ?? "");
        }
    }
}
