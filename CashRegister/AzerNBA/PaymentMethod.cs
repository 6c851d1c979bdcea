/*
 * Lists cash, card and mixed as the payment methods.
 */
namespace CashRegister.AzerNBA
{
    public enum PaymentMethod
    {
        Cash,
        Card,
        Mixed
    }
}
