/*
 * Lists the payment kinds; each value is a distinct power of two.
 */
namespace CashRegister.Sybeno
{
    public enum TypeOfPayment
    {
        Cash = 1,
        CreditCart = 4,
        FoodCard = 8,
        MobilCreditCard = 16,
        OpenAccount = 128,
        Qr = 64
    }
}
