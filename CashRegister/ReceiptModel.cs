/*
 * The receipt passed to a driver: customer and invoice identity, line items, payments, totals and
 * discounts, and callbacks the driver can invoke during the sale. Derived properties pick the tax
 * number, split CompanyName into first and last names, and total payments by type. Result fields
 * such as Response, ResponseBank, ZNumber and ReceiptNumber are writable properties for the driver
 * to fill in.
 */
using CashRegister.Pelnovan507;
using Extensions;
using System;
using System.Collections.Generic;

namespace CashRegister
{
    public class ReceiptModel
    {
        public string cashier;
        public string TCKN { get; set; } = "";
        public string VKN { get; set; } = "";
        public string InvoiceSerialCode { get; set; } = "";
        public string InvoiceSerialNumber { get; set; } = "";
        public string DatetimeInvoice { get; set; } = "";
        public string CompanyName { get; set; } = "";
        public string TelephoneNumber { get; set; } = "";
        public string Email { get; set; } = "";
        public string TaxOffice { get; set; } = "";
        public string CustomerAddress { get; set; } = ".";
        public string CustomerCountry { get; set; } = "";
        public bool ShowCreditCardMenu { get; set; } = false;
        public ReceiptType ReceiptType { get; set; }
        public List<ReceiptItem> Items { get; set; } = new List<ReceiptItem>();
        public List<PaymentItem> Payments { get; set; } = new List<PaymentItem>();
        public string DocumentID { get; set; } = "";
        public string Url { get; set; } = "";
        public string SortDocumentID { get; set; } = "";
        public bool IsDepartman { get; set; } = false;
        public bool BankaAQYolla { get; set; } = true;
        /// <summary>
        /// The callbacks below default to null; any code that invokes them has to handle a null
        /// value.
        /// </summary>
        public Func<string, BankErrorRefreshType> TryAgainBank { get; set; }
        public FinancialDocument FinancialDocument { get; set; } = null;
        public List<string> Notes { get; set; } = new List<string>();
        public object ExternalData { get; set; } = null;
        /// <summary>
        /// 300000 ms is five minutes.
        /// </summary>
        public int TimeOutMilliseconds { get; set; } = 300000;
        public Func<string, bool, bool> HoldUp { get; set; } = null;
        public Func<string, bool> HasDb { get; set; } = null;
        public Func<string, string, string, bool> AskChoice { get; set; } = null;
        public Action<string> ChangeWaitingMessage { get; set; } = null;
        public Action<string, string> ReceiptDocumentNumberSet { get; set; } = null;
        public Func<decimal, decimal> Roundding { get; set; } = null;
        public Func<string, string> DblString { get; set; } = null;
        public int ErpZNumber { get; set; } = 0;

        /// <summary>İadeler için true, girilirse tekrar banka fonk çağrılmayacak ayrıca banka işlemi yapılmayacak</summary>
        public bool ExportIptal { get; set; } = false;

        public ReceiptModel() { }
        /// <summary>
        /// Sets only the type and two callbacks; everything else keeps its initializer defaults.
        /// </summary>
        public ReceiptModel(ReceiptType receiptType, Func<string, BankErrorRefreshType> tryAgain, Func<string, bool, bool> holdUp = null)
        {
            this.ReceiptType = receiptType;
            this.TryAgainBank = tryAgain;
            this.HoldUp = holdUp;
        }

        decimal comissionPrice = 0;
        public decimal ComissionPrice
        {
            get => comissionPrice;
            set => comissionPrice = value;
        }

        decimal invoicePrice = 0;
        public decimal InvoicePrice
        {
            get => invoicePrice;
            set => invoicePrice = value;
        }

        public string Description { get; set; }

        public DateTime CloseDate { get; set; }

        public string InvoiceNo { get; set; }
        public string SaleNumber { get; set; }
        public string OldInvoiceNo { get; set; }
        public DateTime OldInvoiceDate { get; set; }

        decimal total = 0m;
        decimal subDiscountTotal = 0m;

        public decimal Total
        {
            get => total;
            set => total = value;
        }

        public decimal SubDiscountTotal
        {
            get => subDiscountTotal;
            set => subDiscountTotal = value;
        }

        /// <summary>
        /// Treats Total + SubDiscountTotal as the base before the subtotal discount and returns a
        /// fraction, not a percentage. For Total 90 and SubDiscountTotal 10, it gives
        /// 10*100/100/100 = 0.1. It returns 0 when Total is zero.
        /// </summary>
        public decimal SubDiscountTotalRate()
        {
            return this.Total != decimal.Zero ?
                this.SubDiscountTotal * 100 / (this.Total + this.SubDiscountTotal) / 100 : 
                decimal.Zero;
        }

        decimal itemsDiscountTotal = 0m;
        public decimal ItemsDiscountTotal
        {
            get => itemsDiscountTotal;
            set => itemsDiscountTotal = value;
        }

        decimal pointPayTotal = 0m;
        public decimal PointPayTotal { get => pointPayTotal; set => pointPayTotal = value; }

        decimal couponTotal = 0m;
        public decimal CouponTotal { get => couponTotal; set => couponTotal = value; }
        public PaymentItem CashedFooodCard { get; set; }
        public string UserName { get; set; }

        /// <summary>
        /// Sums the receipt-level and the item-level discount, computed on each read.
        /// </summary>
        public decimal TotalDiscount
        {
            get
            {
                return (this.SubDiscountTotal + this.ItemsDiscountTotal);
            }
        }
        public int ZNumber { get; set; }
        public int ReceiptNumber { get; set; }
        public string DriverName { get; set; }
        public string DriverTcKN { get; set; }
        public string Plate { get; set; }
        public string RRN { get; set; }
        /// <summary>
        /// Prefers VKN, then TCKN, and falls back to Constants.GENEL_VERGI_NO when ExNotEmpty
        /// rejects both.
        /// </summary>
        public string TaxNumber
        {
            get
            {
                return (this.VKN.ExNotEmpty() ? VKN : (this.TCKN.ExNotEmpty() ? TCKN : Constants.GENEL_VERGI_NO));
            }
        }
        /// <summary>
        /// Text before the first space of CompanyName, or the whole name if it has no space.
        /// </summary>
        public string FirstName
        {
            get
            {
                return (CompanyName.ExEmpty() ? "" : CompanyName.Split(' ')[0]);
            }
        }
        /// <summary>
        /// Joins the words after the first one, strips trailing dots and doubles a one-character
        /// result. "Foo Bar Q." gives "Bar Q", "Foo B." gives "BB", and a single-word name gives
        /// "". Repeated spaces create empty words, so inner double spaces are kept.
        /// </summary>
        public string LastName
        {
            get
            {
                if (CompanyName.ExNotEmpty())
                {
                    var splited = CompanyName.Split(' ');
                    if (splited.Length > 1)
                    {
                        string lastName = "";
                        for (int i = 1; i < splited.Length; i++)
                        {
                            lastName += splited[i] + " ";
                        }
                        lastName = lastName.Trim();
                        if (lastName.EndsWith("."))
                        {
                            lastName = lastName.TrimEnd('.');
                        }
                        if (lastName.Length == 1)
                        {
                            return lastName + lastName;
                        }
                        return lastName;
                    }
                }

                return "";
            }
        }

        /// <summary>
        /// Sums Amount over CreditCard payments only; ExternalCreditCard is summed separately by
        /// CreditPayItemsTotal. An empty list gives 0.
        /// </summary>
        public decimal CreditCardPayItemsTotal()
        {
            decimal geri = 0;
            foreach (var item in Payments)
            {
                if (item.PaymentType == PaymentType.CreditCard)
                {
                    geri += item.Amount;
                }
            }
            return geri;
        }

        public decimal CreditPayItemsTotal()
        {
            decimal geri = 0;
            foreach (var item in Payments)
            {
                if (item.PaymentType == PaymentType.ExternalCreditCard)
                {
                    geri += item.Amount;
                }
            }
            return geri;
        }

        /// <summary>
        /// Returns the installment count of the first card or external-card payment that has one,
        /// or -1 when none does. Later payments with installments are ignored.
        /// </summary>
        public int GetInstallmentIndex()
        {
            foreach (var item in Payments)
            {
                if (item.PaymentType.In(PaymentType.CreditCard, PaymentType.ExternalCreditCard) && item.TaksitSayisi > 0)
                {
                    return item.TaksitSayisi;
                }
            }
            return -1;
        }

        public decimal CashPayItemsTotal()
        {
            decimal geri = 0;
            foreach (var item in Payments)
            {
                if (item.PaymentType == PaymentType.Cash)
                {
                    geri += item.Amount;
                }
            }
            return geri;
        }
        /// <summary>
        /// Sums what the customer handed over for cash payments, not the amounts applied to the
        /// receipt.
        /// </summary>
        public decimal CashPayItemsGivenAmountTotal()
        {
            decimal geri = 0;
            foreach (var item in Payments)
            {
                if (item.PaymentType == PaymentType.Cash)
                {
                    geri += item.GivenAmount;
                }
            }
            return geri;
        }
        public decimal OtherPayItemsTotal()
        {
            decimal geri = 0;
            foreach (var item in Payments)
            {
                if (item.PaymentType == PaymentType.Other)
                {
                    geri += item.Amount;
                }
            }
            return geri;
        }
        /// <summary>
        /// False as soon as any CreditCard or FoodCard payment exists, otherwise true, including
        /// for an empty list. ExternalCreditCard payments do not make it false.
        /// </summary>
        public bool HasCashOrOther()
        {
            foreach (var item in Payments)
            {
                if (item.PaymentType == PaymentType.CreditCard || item.PaymentType == PaymentType.FoodCard)
                {
                    return false;
                }
            }
            return true;
        }
        public decimal FoodCardPayItemsTotal()
        {
            decimal geri = 0;
            foreach (var item in Payments)
            {
                if (item.PaymentType == PaymentType.FoodCard)
                {
                    geri += item.Amount;
                }
            }
            return geri;
        }
        /// <summary>
        /// Plain concatenation of serial code and number with no separator, for example "AB" and
        /// "123" give "AB123".
        /// </summary>
        public string InvoiceNumber
        {
            get
            {
                return InvoiceSerialCode + InvoiceSerialNumber;
            }
        }
        public long PosId { get; set; }
        public string OldOrderId { get; set; }
        public string OldRefNumberText { get; set; }
        public string PendingDocumentId { get; set; }
        /// <summary>
        /// True only for Expense receipts whose OldOrderId passes ExNotEmpty.
        /// </summary>
        public bool ExpensAndHasInvoiceNo
        {
            get
            {
                return
                    this.ReceiptType == ReceiptType.Expense &&
                    OldOrderId.ExNotEmpty();
            }
        }
        public bool ExpensAndHasOldRefNumberText
        {
            get
            {
                return
                    this.ReceiptType == ReceiptType.Expense &&
                    OldRefNumberText.ExNotEmpty();
            }
        }

        public string Response { get; set; }
        public string ResponseBank { get; set; }
    }
}
