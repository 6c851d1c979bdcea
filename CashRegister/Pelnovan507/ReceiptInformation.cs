/*
 * Receipt print options, created by the Sale constructor.
 */
namespace CashRegister.Pelnovan507
{
    public class ReceiptInformation
    {
        public string ReceiptWidth { get; set; }
        public bool ReceiptImageEnabled { get; set; } = false;
    }
}
