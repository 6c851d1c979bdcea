/*
 * One payment on a receipt: type, amount, bank, cash handed over and card approval data. Items
 * sort by PaymentType through IComparable, so List.Sort groups them in enum order.
 */
using System;

namespace CashRegister
{
    public class PaymentItem : IComparable<PaymentItem>
    {
        public long ReferansId { get; set; } = 0;
        public string ReferansName { get; set; } = "";
        public int TaksitSayisi { get; set; } = 0;

        public PaymentItem() { }
        /// <summary>
        /// ChangeAmount, Acure, BankReferenceNo and PaymentTypeErp are not set here, so they start
        /// as null or their default values.
        /// </summary>
        public PaymentItem(
            PaymentType paymentType,
            decimal amount,
            int bankId,
            long referansId,
            string referansName,
            decimal givenAmount)
        {
            this.PaymentType = paymentType;
            this.Amount = amount;
            this.BankId = bankId;
            this.ReferansId = referansId;
            this.ReferansName = referansName;
            this.GivenAmount = givenAmount;
        }
        public PaymentType PaymentType { get; set; }
        public decimal Amount { get; set; }
        public int BankId { get; set; }
        public decimal GivenAmount { get; set; }
        /// <summary>
        /// Nullable, so "no change recorded" stays distinct from a change of zero.
        /// </summary>
        public decimal? ChangeAmount { get; set; }
        /// <summary>
        /// String(8)
        /// Approval code
        /// </summary> 
        public string Acure { get; set; }
        public string BankReferenceNo { get; set; }

        /// <summary>
        /// Banka numarası erp bankasıyla eşleşmesi için 
        /// </summary>
        public PaymentTypeErp PaymentTypeErp { get; set; }

        /// <summary>
        /// Compares only the PaymentType enum value. Two payments of the same type compare as equal
        /// whatever their amounts, and Sort may reorder them.
        /// </summary>
        public int CompareTo(PaymentItem that)
        {
            if (this.PaymentType < that.PaymentType) return -1;
            if (this.PaymentType == that.PaymentType) return 0;
            return 1;
        }
    }
    
}
