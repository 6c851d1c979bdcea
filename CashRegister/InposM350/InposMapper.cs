/*
 * Converts between the program's receipt models and the Inpos register structures. GetItem shapes
 * a receipt line into a sale item, using cents and thousandths and cutting the name to the
 * register's line width. GetPayment rebuilds the receipt's payment list from the totals the
 * register reports after a sale, carrying over references from matching original payments.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Inpos;

namespace CashRegister.InposM350
{
    class InposMapper
    {
        /// <summary>
        /// Removes CRLF pairs, then cuts the name to 12 characters on single-line registers or 25
        /// otherwise. Price and discount go in cents and quantity in thousandths, so 1.5 units
        /// becomes 1500 and 2.99 becomes 299.
        /// </summary>
        public static InposEcrSaleItem GetItem(ReceiptItem item, bool SingleLine)
        {
            string name = item.Name.Replace("\r\n", "");
            if (SingleLine)
            {
                if (name.Length > 12)
                {
                    name = name.Substring(0,12);
                }
            }
            else
            {
                if (name.Length > 25)
                {
                    name = name.Substring(0, 25);
                }
            }
            return new InposEcrSaleItem()
            {
                name = name,
                unitPrice = (ulong)(item.Price * 100),
                multiplier = (uint)(item.Quantity * 1000), //miktar								
                discountRate = 0,
                discountAmount = (ulong)(item.DiscountTotal * 100),//tutari
                section = (byte)(item.DepId),
                unit = Unit.NONE,
            };
        }

        /// <summary>
        /// Adds, in this order: cash if positive, the first totalCount credit-card acquirers, the
        /// meal-card total as FoodCard if positive, and each positive other payment. Each new item
        /// takes ReferansId and ReferansName from the first receipt payment with the same type and
        /// exact amount. So two equal card payments both take the first one's references.
        /// </summary>
        public static List<PaymentItem> GetPayment(InposEcrSaleTotalsExt totalsEx, ReceiptModel receipt)
        {
			List<PaymentItem> payments = new List<PaymentItem>();
			decimal payment = (decimal)(totalsEx.cashPaymentAmount/100.00);
			if (payment > 0)
			{
				PaymentItem item = new PaymentItem() { PaymentType = PaymentType.Cash, Amount = payment };
				payments.Add(item);
				var oldPayment = receipt.Payments.FirstOrDefault(x => x.PaymentType == item.PaymentType && x.Amount == item.Amount);
				if (oldPayment != null)
				{
					item.ReferansId = oldPayment.ReferansId;
					item.ReferansName = oldPayment.ReferansName;
				}
			}
			if (totalsEx.creditCardPayment.totalCount > 0)
			{
				for (int i = 0; i <= totalsEx.creditCardPayment.totalCount - 1;i++)
				{
					// Acquirer amounts are taken without a zero check, so a zero entry within
					// totalCount yields a 0.00 card payment.
					payment = (decimal)(totalsEx.creditCardPayment.acquires[i].amount / 100.00);
					PaymentItem item = new PaymentItem() { PaymentType = PaymentType.CreditCard, Amount = payment };
                    payments.Add(item);
                    var oldPayment = receipt.Payments.FirstOrDefault(x => x.PaymentType == item.PaymentType && x.Amount == item.Amount);
					if (oldPayment != null)
					{
                        item.ReferansId = oldPayment.ReferansId;
                        item.ReferansName = oldPayment.ReferansName;
                    }
				}
			}
			payment = (decimal)(totalsEx.mealCardPayment.totalAmount / 100.00);
			if (payment > 0)
			{
				PaymentItem item = new PaymentItem() { PaymentType = PaymentType.FoodCard, Amount = payment };
                payments.Add(item);
                var oldPayment = receipt.Payments.FirstOrDefault(x => x.PaymentType == item.PaymentType && x.Amount == item.Amount);
                if (oldPayment != null)
                {
                    item.ReferansId = oldPayment.ReferansId;
                    item.ReferansName = oldPayment.ReferansName;
                }
            }
			if (totalsEx.others.Length > 0)
			{
				foreach (var other in totalsEx.others)
				{
					if (other.totalAmount > 0)
					{
						payment = (decimal)(other.totalAmount / 100.00);
						PaymentItem item = new PaymentItem() { PaymentType = PaymentType.Other, Amount = payment };
						// Only EXTERNAL_CREDIT_CARD changes the type; any other kind of other
						// payment stays Other.
						if (other.type == Inpos.PaymentType.OTHERS)
						{
							item.PaymentType = PaymentType.Other;
						}
						else if (other.type == Inpos.PaymentType.EXTERNAL_CREDIT_CARD)
						{
							item.PaymentType = PaymentType.ExternalCreditCard;
						}
						payments.Add(item);
                        var oldPayment = receipt.Payments.FirstOrDefault(x => x.PaymentType == item.PaymentType && x.Amount == item.Amount);
                        if (oldPayment != null)
                        {
                            item.ReferansId = oldPayment.ReferansId;
                            item.ReferansName = oldPayment.ReferansName;
                        }
                    }
				}
			}
			return payments;
        }
    }
}
