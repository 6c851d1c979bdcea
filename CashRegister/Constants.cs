/*
 * Shared user-facing error texts and small conversion helpers for the drivers. YkTurkce turns
 * Turkish letters into ASCII, and CInt_ converts loosely typed values to int with a fallback.
 */
using System;

namespace CashRegister
{
    public static class Constants
    {
        public static readonly string GENEL_VERGI_NO = "11111111111";
        public static readonly string HasNotBankApp = "Bu Kasada kredi kartı ödemesi desteklenmiyor";
        public static readonly string HasNotFoodCardApp = "Bu Kasada yemek kartı ödemesi desteklenmiyor";
        /// <summary>
        /// A format string whose {0} placeholder is to be filled with the payment type name via
        /// string.Format.
        /// </summary>
        public static readonly string PaynemtTypeNotSupported = "Bu Kasada {0} ödemesi desteklenmiyor";
        public static readonly string OutOfPaper = "Kağıt bitmiş olabilir kotrol ediniz.";
        public static readonly string CheckCashRegisterScreen = "Kasa durumu hatalı. Kasa ekranını kotrol ediniz.";
        public static readonly string BankReportConnot = "Bu kasada banka raporu alinamiyor";
        public static readonly string PaymentNotReceived = "Ödeme alınmadı";
        public static readonly string HasNotCashDriverOpen = "Bu kasada çekmeceyi açamayi desteklemiyor";
        public static readonly string PaymentNotFound = "Ödeme bulunamadı";
        public static readonly string CashInOutNotSupported = "Bu kasada para giriş/çıkış desteklenmiyor";

        /// <summary>
        /// Line-feed and carriage-return strings.
        /// </summary>
        public static readonly string vbLf = "\n";
        public static readonly string vbCr = "\r";
        public const int PendingErrorNumber = 9001;
        /// <summary>
        /// Replaces each listed Turkish letter with its closest ASCII letter and leaves every other
        /// character alone, so "Şeker" becomes "Seker". Null input gives an empty string.
        /// </summary>
        public static string YkTurkce(this string kod)
        {
            if (kod == null) return "";
            return kod.Replace('ı', 'i').Replace('Ü', 'U').Replace('ü', 'u').Replace('Ç', 'C').Replace('ç', 'c')
                .Replace('Ğ', 'G').Replace('ğ', 'g').Replace('Ş', 'S').Replace('ş', 's').Replace('ö', 'o').Replace('Ö', 'O').Replace('İ', 'I');
        }

        /// <summary>
        /// Parses the value's ToString text as an int. If that fails, "True" and "False" in any
        /// case map to 1 and 0, and anything else returns defaultDeger. So CInt_(true) is 1,
        /// CInt_("12.5") is the default, and CInt_(null, 5) is 5.
        /// </summary>
        public static int CInt_(object gelen, int defaultDeger = 0)
        {
            if (gelen == null) return defaultDeger;
            if (int.TryParse(gelen.ToString(), out int geri))
            {
                return geri;
            }
            else
            {
             if (string.Equals(gelen.ToString(), "False", StringComparison.OrdinalIgnoreCase))
                    return 0;
                if (string.Equals(gelen.ToString(), "True", StringComparison.OrdinalIgnoreCase))
                    return 1;
                return defaultDeger;
            }
        }
    }
}
