/*
 * Maps the TypeOfPayment values onto the shared PaymentType codes.
 */
namespace CashRegister.Sybeno
{
    public class SybenoMapper
    {
        public static PaymentType GetPaymentType(TypeOfPayment paymentType)
        {
            switch (paymentType)
            {
                case TypeOfPayment.CreditCart:
                    return PaymentType.CreditCard;

                case TypeOfPayment.FoodCard:
                    return PaymentType.FoodCard;

                case TypeOfPayment.Cash:
                    return PaymentType.Cash;

                // Mobile card payments map to the same CreditCard code as ordinary cards.
                case TypeOfPayment.MobilCreditCard:
                    return PaymentType.CreditCard;

                case TypeOfPayment.OpenAccount:
                    return PaymentType.Other;

                // Qr and any value outside the enum end up here, so TypeOfPayment.Qr (64) becomes
                // PaymentType.Cash (0).
                default:
                    return PaymentType.Cash;
            }
        }
    }
}
