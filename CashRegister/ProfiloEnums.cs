namespace CashRegister
{
    /// <summary>
    /// Values 0 and 1 match CommMedia.iSelectedMedia, while COMMTYPE uses 1 and 2 for the same
    /// media.
    /// </summary>
    public enum ConnectionTypes
    {
        SerialPort = 0,
        TcpIp = 1
    }

    public enum ReceiptType
    {
        /// <summary>
        /// Perakende Satış
        /// </summary>
        Receipt = 0, //Perakende Satış

        /// <summary>
        /// Normal Fatura - Kesilmez
        /// </summary>
        Invoice = 1,

        /// <summary>
        /// E - Fatura
        /// </summary>
        EInvoice = 2,

        /// <summary>
        /// E - Arşiv Fatura
        /// </summary>
        EArciveInvoice = 3,

        /// <summary>
        /// Yemek Çeki Tahsilatı
        /// </summary>
        FoodCard = 4, //Yemek Çeki Tahsilatı

        /// <summary>
        /// Gider
        /// </summary>
        Expense = 5,

        /// <summary>
        /// İrsaliye yerine geçen belge - Kesilmez
        /// </summary>
        Despatch = 6,

        /// <summary>
        /// E - İrsaliye
        /// </summary>
        EDespatch = 7,

        /// <summary>
        /// E - Arşiv İrsaliye
        /// </summary>
        EArchiveDespatch = 8
    }

    /// <summary>
    /// There are no explicit values (Bank 0, Cash 1, Cancel 2), so reordering members changes their
    /// numbers.
    /// </summary>
    public enum BankErrorRefreshType
    {
        Bank,
        Cash,
        Cancel
    }

    /// <summary>
    /// Numbered explicitly from 20, so a new type needs its own value.
    /// </summary>
    public enum CashRegisterType
    {
        Profilo = 20,
        Inpos = 21,
        Pelnovan = 22,
        SybenoV2 = 23,
        Quadanex = 24,
    }
}
