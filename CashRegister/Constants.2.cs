/*
 * Holds shared constant text: an eleven-digit fallback tax number, user-facing Turkish messages
 * for unsupported payment kinds, paper, register status, bank report, drawer and missing-payment
 * cases, and the line-feed and carriage-return characters.
 */
namespace CashRegister
{
    internal class Constants
    {
        public static readonly string GENEL_VERGI_NUMARASI = "11111111111";
        public static readonly string HasNotBankApp = "Bu Kasada kredi kartı ödemesi desteklenmiyor";
        public static readonly string HasNotFoodCardApp = "Bu Kasada yemek kartı ödemesi desteklenmiyor";
        /// <summary>
        /// {0} is a composite-format placeholder, filled with string.Format, that names the payment
        /// kind inside the message.
        /// </summary>
        public static readonly string PaynemtTypeNotSupported = "Bu Kasada {0} ödemesi desteklenmiyor";
        public static readonly string OutOfPaper = "Kağıt bitmiş olabilir kotrol ediniz.";
        public static readonly string CheckCashRegisterScreen = "Kasa durumu hatalı. Kasa ekranını kotrol ediniz.";
        public static readonly string BankReportConnot = "Bu kasada banka raporu alinamiyor";
        public static readonly string PaymentNotReceived = "Ödeme alınmadı";
        public static readonly string HasNotCashDriverOpen = "Bu kasada çekmeceyi açamayi desteklemiyor";
        public static readonly string PaymentNotFound = "Ödeme bulunamadı";
        
        public static readonly string vbLf = "\n";
        public static readonly string vbCr = "\r";
    }
}
