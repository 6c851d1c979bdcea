/*
 * Holds the driver's user-facing error messages in Turkish, one for each kind of failure: no
 * connection or a wrong IP/port, no ping, failed login, failed pairing, a failed sale-mode change,
 * items not sent, and a document that could not start.
 */
namespace CashRegister.Quadanex
{
    internal static class Literal
    {
        public const string NOT_CONNECTED = "Kasa bağlantısı yok ve/veya IP/PORT yanlış";
        public const string NOT_PINGING = "Kasa ping edilemiyor / Kasayı kontrol ediniz";
        public const string NOT_LOGIN = "Kasa login olamıyor / Kasayı kontrol ediniz";
        public const string NOT_PAIR = "Kasa eşleşemiyor / Kasayı kontrol ediniz";
        public const string NOT_SALE_MODE = "Kasa modu değiştirilemedi";
        public const string NOT_SEND_PRODUCT_TO_CASH = "Ürünler kasaya gönderilemedi";
        /// <summary>
        /// Also tells the user that the register may need to be switched off and on again.
        /// </summary>
        public const string NOT_START_DOCUMENT = "Belge başlatılamadı / Kasayı kapatıp açmanız gerekebilir";
    }
}
