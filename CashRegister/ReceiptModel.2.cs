/*
 * Models a receipt to be printed on a cash register: customer and invoice fields, item lines,
 * payments, discount totals and callbacks the caller supplies for bank errors, holds, waiting
 * messages and the document number. Derived properties pick the tax number, split the company name
 * into first and last parts and sum payments by type. ReceiptItem keeps Price in step with Total
 * and Quantity, PaymentItem sorts by payment type, and Result<T> carries success, failure, a
 * message and data between steps, running a next step only when the current one succeeded.
 */
using CashRegister.Pelnovan507;
using Extensions;
using System;
using System.Collections.Generic;

namespace CashRegister
{
    public class ReceiptModel
    {
        public ReceiptModel()
        {

        }

        /// <summary>
        /// Stores the bank callback and the optional hold callback; ChangeWaitingMessage and
        /// ReceiptDocumentNumberSet stay null unless set afterwards.
        /// </summary>
        public ReceiptModel(ReceiptType receiptType, Func<BankErrorRefreshType> tryAgain, Func<string, bool, bool> holdUp = null)
        {
            ReceiptType = receiptType;
            TryAgainBank = tryAgain;
            HoldUp = holdUp;
        }

        public ReceiptType ReceiptType { get; set; }
        public string TCKN { get; set; } = "";
        public string VKN { get; set; } = "";
        public string InvoiceSerialCode { get; set; } = "";
        public string InvoiceSerialNumber { get; set; } = "";
        public string DatetimeInvoice { get; set; } = "";
        public string CompanyName { get; set; } = "";
        public string TelephoneNumber { get; set; } = "";
        public string Email { get; set; } = "";
        
        public string TaxOffice { get; set; } = "";
        /// <summary>
        /// Defaults to "." rather than empty, unlike the other customer text fields.
        /// </summary>
        public string CustomerAddress { get; set; } = ".";
        public string CustomerCountry { get; set; } = "";
        public List<ReceiptItem> Items { get; set; } = new List<ReceiptItem>();
        public List<PaymentItem> Payments { get; set; } = new List<PaymentItem>();
        public string DocumentID { get; set; } = "";
        public List<string> Notes { get; set; } = new List<string>();
        public Func<BankErrorRefreshType> TryAgainBank { get; set; }
        public Func<string, bool, bool> HoldUp { get; set; }
        public Action<string> ChangeWaitingMessage { get; set; }
        public Action<string> ReceiptDocumentNumberSet { get; set; }
        public decimal ComissionPrice { get; set; }
        public decimal InvoicePrice { get; set; }
        public decimal Total { get; set; }
        public decimal SubDiscountTotal { get; set; }
        public decimal ItemsDiscountTotal { get; set; }
        public decimal TotalDiscount => SubDiscountTotal + ItemsDiscountTotal;
        /// <summary>
        /// 300000 ms is five minutes.
        /// </summary>
        public int TimeOutMilliseconds { get; set; } = 300000;
        public decimal PointPayTotal { get; set; }
        public PaymentItem CashedFooodCard { get; set; }

        public int ZNumber { get; set; }
        public int ReceiptNumber { get; set; }

        public bool IsDepartman { get; set; }
        public FinancialDocument FinancialDocument { get; set; }
        /// <summary>
        /// Checks VKN first, then TCKN, then falls back to the fixed general number; with VKN ""
        /// and TCKN "12345678901" the result is "12345678901".
        /// </summary>
        public string TaxNumber
        {
            get
            {
                if (VKN.ExNotEmpty())
                    return VKN;
                else if (TCKN.ExNotEmpty())
                    return TCKN;
                return Constants.GENEL_VERGI_NUMARASI;
            }
        }
        public string FirstName
        {
            get
            {
                if (CompanyName.ExEmpty()) return "";
                // Takes the text before the first space, so "Acme Trade Ltd" gives "Acme", and a
                // name with no space is returned whole.
                return CompanyName.Split(' ')[0];
            }
        }
        public string LastName
        {
            get
            {
                if (CompanyName.ExNotEmpty())
                {
                    // Splitting on single spaces keeps empty entries for repeated spaces; the loop
                    // rejoins every entry after the first with one space each and Trim drops the
                    // trailing one, so "Acme Trade Ltd" gives "Trade Ltd" and a one-word name
                    // gives "".
                    string[] str = CompanyName.Split(' ');
                    if (str.Length > 1)
                    {
                        string name = "";
                        for (int i = 1; i < str.Length; i++)
                        {
                            name += str[i] + " ";
                        }
                        return name.Trim();
                    }
                }
                return "";
            }
        }

        /// <summary>
        /// Sums only CreditCard payments; ExternalCreditCard amounts are summed separately by
        /// CreditPayItemsTotal, and an empty Payments list gives 0.
        /// </summary>
        public decimal CreditCardPayItemsTotal()
        {
            decimal total = 0;
            foreach (var item in Payments)
            {
                if (item.PaymentType == PaymentType.CreditCard)
                {
                    total += item.Amount;
                }
            }
            return total;
        }

        public decimal CreditPayItemsTotal()
        {
            decimal total = 0;
            foreach (var item in Payments)
            {
                if (item.PaymentType == PaymentType.ExternalCreditCard)
                {
                    total += item.Amount;
                }
            }
            return total;
        }

        public decimal CashPayItemsTotal()
        {
            decimal total = 0;
            foreach (var item in Payments)
            {
                if (item.PaymentType == PaymentType.Cash)
                {
                    total += item.Amount;
                }
            }
            return total;
        }

        public decimal FoodCardPayItemsTotal()
        {
            decimal total = 0;
            foreach (var item in Payments)
            {
                if (item.PaymentType == PaymentType.FoodCard)
                {
                    total += item.Amount;
                }
            }
            return total;
        }

        /// <summary>
        /// Joins code and number with no separator, so "ABC" and "000123" give "ABC000123".
        /// </summary>
        public string InvoiceNumber
        {
            get
            {
                return InvoiceSerialCode + InvoiceSerialNumber;
            }
        }

        public long PosId { get; set; }
    }

    public class ReceiptItem
    {
        public int PluId { get; set; }
        public string Name { get; set; }
        public string Barcode { get; set; }
        private decimal total;
        private decimal quantity;
        public decimal Price { get; set; }
        /// <summary>
        /// Setting Quantity recomputes Price from the stored total only when Total is above zero,
        /// so with Total 30 setting Quantity 3 gives Price 10; with Total 0 or below, Price keeps
        /// its old value, and the nonzero check keeps the division from hitting zero.
        /// </summary>
        public decimal Quantity
        {
            get { return quantity; }
            set
            {
                quantity = value;
                if (Total > 0 && Quantity != 0)
                {
                    Price = total / Quantity;
                }
            }
        }
        /// <summary>
        /// Setting Total recomputes Price only when Quantity is above zero; a total set before the
        /// quantity leaves Price unchanged until Quantity is set, and a Price set directly is
        /// overwritten by the next qualifying Total or Quantity assignment.
        /// </summary>
        public decimal Total
        {
            get { return total; }
            set
            {
                total = value;
                if (Quantity > 0)
                {
                    Price = total / Quantity;
                }
            }
        }
        public int DepId { get; set; }
        public decimal Vat { get; set; }
        public decimal DiscountTotal { get; set; }
        public byte Tartilabilir { get; set; }
        public byte KacaBolunur { get; set; }
        public int KaclaCarpilir { get; set; }
        public string Unit { get; set; }
        public string MCode { get; set; }
    }

    public class PaymentItem : IComparable<PaymentItem>
    {
        public PaymentItem()
        {

        }

        public PaymentItem(PaymentType paymentType, decimal amount, int bankId, long referansId, string referansName)
        {
            PaymentType = paymentType;
            Amount = amount;
            BankId = bankId;
            ReferansId = referansId;
            ReferansName = referansName;
        }

        public PaymentType PaymentType { get; set; }
        public decimal Amount { get; set; }
        public int BankId { get; set; }
        public long ReferansId { get; set; }
        public string ReferansName { get; set; } = "";
        public PaymentTypeErp PaymentTypeErp { get; set; }

        /// <summary>
        /// Orders by the PaymentType enum value alone, so Amount and bank fields never affect
        /// sorting and two payments of the same type compare equal.
        /// </summary>
        public int CompareTo(PaymentItem that)
        {
            // Negative if 'this' is less than (before) 'that'
            // Zero if 'this' is equal to (same as) 'that'
            // Positive if 'this' is greater than (after) 'that'

            if (this.PaymentType < that.PaymentType) return -1;  // If I come before 'that'...
            if (this.PaymentType == that.PaymentType) return 0;  // If I am equal to 'that'...
            return 1;                  // Otherwise I must come after 'that'.
        }
    }

    public class Result<T>
    {
        public T Data { get; set; }
        /// <summary>
        /// Throws an Exception carrying Message unless Successful; otherwise it returns the
        /// action's own result rather than this one, so steps can be chained.
        /// </summary>
        public Result<T> Execute(Func<Result<T>> action)
        {
            if (!Successful || IsFail)
                throw new Exception(Message);
            return action();
        }

        public Result<T> Execute(Func<ReceiptModel, Result<T>> action, ReceiptModel receiptModel)
        {
            if (!Successful || IsFail)
                throw new Exception(Message);
            return action(receiptModel);
        }

        public static Result<T> Success()
        {
            return new Result<T>
            {
                IsSuccess = true,
                Message = ""
            };
        }

        /// <summary>
        /// Sets IsSuccess and IsFail both true; Successful is therefore false, while IsSuccess read
        /// alone still shows true for a failed result.
        /// </summary>
        public static Result<T> Fail(string message)
        {
            return new Result<T>
            {
                IsSuccess = true,
                IsFail = true,
                Message = message
            };
        }

        /// <summary>
        /// Keeps message only when success is false and stores data in both cases; Instance(false,
        /// "x") gives Successful false and Message "x".
        /// </summary>
        public static Result<T> Instance(bool success, string message = "", T data = default)
        {
            return new Result<T>
            {
                IsSuccess = success,
                Message = success ? "" : message,
                Data = data
            };
        }

        /// <summary>
        /// The flag Execute checks: true only when IsSuccess is set and IsFail is not.
        /// </summary>
        public bool Successful => IsSuccess && !IsFail;
        public bool IsSuccess { get; set; }
        public bool IsFail { get; set; }
        public string Message { get; set; }
    }
}
