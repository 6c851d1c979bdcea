/*
 * Defines payment codes for the register and for the ERP side, plus an internal sequence of
 * receipt steps.
 */
namespace CashRegister
{
    public enum PaymentType
    {
        Cash = 0,
        Other = 1,
        CreditCard = 2,
        FoodCard = 3,
        ExternalCreditCard = 4,
        ExternalFoodCard = 5,
    }

    public enum PaymentTypeErp
    {
        Cash = 0,
        Veresiye = 1,
        CreditCard = 2,
        FoodCard = 3
    }

    /// <summary>
    /// Numbers the receipt steps in order, from none through start, items and payment to end.
    /// </summary>
    enum ReceiptStatus
    {
        None = 0,
        StartDocument = 1,
        SendItem = 2,
        Payment = 3,
        EndReceipt = 4
    }
}
