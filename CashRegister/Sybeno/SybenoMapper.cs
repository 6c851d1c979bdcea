/*
 * Translates the shop's payment methods into terminal payment types, so both card kinds become
 * CreditCard and an open account becomes Other.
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
                case TypeOfPayment.MobilCreditCard:
                    return PaymentType.CreditCard;
                case TypeOfPayment.OpenAccount:
                    return PaymentType.Other;
                case TypeOfPayment.Qr:
                    return PaymentType.Qr;
               
            }
            // Any method without a case above, including values outside the enum, falls back to
            // Cash.
            return PaymentType.Cash;
        }
    }
}
