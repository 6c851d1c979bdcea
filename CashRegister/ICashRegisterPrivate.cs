/*
 * Declares the lower-level driver steps: pairing, ping, login, key lock and unlock, sale mode, and
 * the per-document calls, each returning a Result<string>.
 */
namespace CashRegister
{
    public interface ICashRegisterPrivate
    {
        Result<string> _Pair();
        Result<string> _Ping();
        Result<string> _Login();
        Result<string> _KeyLock();
        Result<string> _KeyUnlock();

        Result<string> _GetOpenDocument();
        Result<string> _EndReceipt(ReceiptModel receipt);
        Result<string> _Payment(ReceiptModel receipt);
        Result<string> _SendItem(ReceiptModel receipt);
        /// <summary>
        /// Start, item, payment and end follow the same order as the StartDocument, SendItem,
        /// Payment and EndReceipt values of ReceiptStatus.
        /// </summary>
        Result<string> _StartDocument(ReceiptModel receipt);
        Result<string> _CloseDocument(ReceiptModel receipt);
        Result<string> _HasOpenedDocumentClose();
        Result<string> _SetModeSale();
    }
}
