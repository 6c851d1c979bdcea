/*
 * Converts a receipt into a Sale request for Pelnovan507 and converts a sale result back into
 * receipt payment items. Map and MapCloud work out the amount before discounts and a percentage
 * discount, then fill the caller's Sale through the private helpers: AddDiscount, MapAddedSaleItem
 * for each line, MapCustomer, and, in Map only, MapPayment and AddFreeText. MapPayment writes each
 * payment as a numeric mediator code. GetPayment reads codes 9, 10 and 29 back, along with cash
 * and online card records, and copies reference data from the receipt payment with the same type
 * and amount. The classes after the mapper are the data shapes that these requests and results
 * use.
 */
using Extensions;
using System;
using System.Collections.Generic;
using System.Linq;

namespace CashRegister.Pelnovan507
{
    public class PelnovanMapper
    {
        /// <summary>
        /// Fills the caller's sale in place. The item and payment lists are always replaced.
        /// PriceEffect and BottomPrintableItems are set only when there is a discount or there are
        /// notes, so a reused Sale keeps its earlier values for those two.
        /// </summary>
        public static void Map(ref Sale sale, ReceiptModel receipt, CashRegisterModel cashRegister)
        {
            decimal totalDiscount = receipt.SubDiscountTotal + receipt.ItemsDiscountTotal;
            // Total is taken as the amount after discounts, so adding the discounts back gives the
            // gross amount. Points paid come off both this figure and the rate below.
            decimal TotalPrice = receipt.Total + totalDiscount - receipt.PointPayTotal;
            // Example: Total 90, discounts 10 and PointPayTotal 0 give TotalPrice 100 and a rate
            // of 100 - 100*90/100 = 10. If TotalPrice is 0, the decimal division throws
            // DivideByZeroException before the sale is changed.
            decimal discountRate = 100 - 100 * (receipt.Total - receipt.PointPayTotal) / TotalPrice;

            // Both prices get the amount before discounts. The discount reaches the sale only
            // through the PriceEffect that AddDiscount sets.
            sale.TotalPrice = (double)TotalPrice;
            sale.GrossPrice = (double)TotalPrice;
            sale.MainDocumentType = 1;
            // OrderNo comes from PosId. MapCloud does not set it.
            sale.OrderNo = receipt.PosId.ToString();
            // Expense receipts change the document type from 1 to 9.
            if (receipt.ReceiptType == ReceiptType.Expense) sale.MainDocumentType = 9;

            AddDiscount(sale, totalDiscount, discountRate);
            // A new list is made on each call, so items from an earlier mapping of the same Sale
            // are dropped. The order of receipt.Items is kept.
            sale.AddedSaleItems = new List<AddedSaleItem>();
            foreach (var item in receipt.Items)
            {
                var addedItem = MapAddedSaleItem(item);
                sale.AddedSaleItems.Add(addedItem);
            }

            MapCustomer(ref sale, receipt);
            // Only Map sends payments and notes. MapCloud stops after the customer.
            MapPayment(ref sale, receipt, cashRegister);
            AddFreeText(sale, receipt);

        }

        /// <summary>
        /// Sets the same totals, discount, items and customer as Map, but not OrderNo,
        /// PaymentInformations or BottomPrintableItems, and it takes no CashRegisterModel.
        /// </summary>
        public static void MapCloud(ref Sale sale, ReceiptModel receipt)
        {
            decimal totalDiscount = receipt.SubDiscountTotal + receipt.ItemsDiscountTotal;
            decimal TotalPrice = receipt.Total + totalDiscount - receipt.PointPayTotal;
            decimal discountRate = 100 - 100 * (receipt.Total - receipt.PointPayTotal) / TotalPrice;

            sale.TotalPrice = (double)TotalPrice;
            sale.GrossPrice = (double)TotalPrice;
            sale.MainDocumentType = 1;
            if (receipt.ReceiptType == ReceiptType.Expense) sale.MainDocumentType = 9;

            AddDiscount(sale, totalDiscount, discountRate);
            sale.AddedSaleItems = new List<AddedSaleItem>();
            foreach (var item in receipt.Items)
            {
                var addedItem = MapAddedSaleItem(item);
                sale.AddedSaleItems.Add(addedItem);
            }
            MapCustomer(ref sale, receipt);
        }


        /// <summary>
        /// Adds a percentage discount of Type 2 only when the combined discount is positive. A zero
        /// or negative discount leaves PriceEffect as it was, and Amount stays at its default of 0.
        /// </summary>
        private static void AddDiscount(Sale sale, decimal totalDiscount, decimal discountRate)
        {
            if (totalDiscount > 0)
            {
                sale.PriceEffect = new PriceEffect()
                {
                    Type = 2,
                    Rate = discountRate,
                };
            }
        }

        /// <summary>
        /// Appends the receipt notes as printable lines at the bottom: one 30-high spacer, then one
        /// centered, bold, white-on-black line per note, padded with two spaces on each side. When
        /// there are no notes, BottomPrintableItems is left untouched.
        /// </summary>
        private static void AddFreeText(Sale sale, ReceiptModel receipt)
        {
            if (receipt.Notes.Count == 0)
                return;

            sale.BottomPrintableItems = new List<BottomPrintableItems>();
            sale.BottomPrintableItems.Add(new BottomPrintableItems
            {
                type = "dSpace",
                height = 30
            });

            foreach (var note in receipt.Notes)
            {
                sale.BottomPrintableItems.Add(new BottomPrintableItems
                {
                    type = "dText",
                    height = 30,
                    text = "  " + note + "  ",
                    alignment = "center",
                    fontSize = 30,
                    backgroundColor = "black",
                    fontWeight = "bold",
                    color = "white"
                });
            }
        }

        /// <summary>
        /// Turns each receipt payment into one PaymentInformation with a mediator code and the same
        /// amount. The branches are tried in order, so PaymentType is checked before
        /// PaymentTypeErp: a credit card marked Veresiye gets 2 or 9, not 29. GetPayment reads
        /// codes 9, 10 and 29 back.
        /// </summary>
        private static void MapPayment(ref Sale sale, ReceiptModel receipt, CashRegisterModel cashRegister)
        {
            List<PaymentInformation> payments = new List<PaymentInformation>();

            foreach (var payment in receipt.Payments)
            {
                // Card payments get 2 when the register has a bank app and 9 when it does not,
                // whether the receipt said CreditCard or ExternalCreditCard.
                if (payment.PaymentType.In(PaymentType.CreditCard, PaymentType.ExternalCreditCard))
                {
                    if (cashRegister.HasBankApp)
                        payments.Add(new PaymentInformation { Mediator = 2, Amount = payment.Amount });
                    else
                        payments.Add(new PaymentInformation { Mediator = 9, Amount = payment.Amount });
                }
                else if (payment.PaymentType.In(PaymentType.FoodCard))
                {
                    // With a food card app, the payment's own BankId is sent as the mediator.
                    // Without one, code 10 is used, the same code as ExternalFoodCard.
                    if (cashRegister.HasFoodCardApp)
                        payments.Add(new PaymentInformation
                        {
                            Mediator = payment.BankId,
                            Amount = payment.Amount
                        });
                    else
                        payments.Add(new PaymentInformation { Mediator = 10, Amount = payment.Amount });
                }
                else if (payment.PaymentType.In(PaymentType.ExternalFoodCard))
                {
                    payments.Add(new PaymentInformation { Mediator = 10, Amount = payment.Amount });
                }
                else if (payment.PaymentTypeErp.In(PaymentTypeErp.Veresiye))
                {
                    payments.Add(new PaymentInformation
                    {
                        Mediator = 29,
                        Amount = payment.Amount
                    });
                }

                else
                    payments.Add(new PaymentInformation { Mediator = 1, Amount = payment.Amount });
            }
            // Replaces any earlier list. An empty Payments collection gives an empty list, not
            // null.
            sale.PaymentInformations = payments;

        }

        /// <summary>
        /// A tax number of exactly 11 characters is mapped as a type 1 customer with first and last
        /// name. Any other length, empty included, is mapped as type 2 with a company name. A null
        /// TaxNumber throws on Length. City and District are always sent as ".".
        /// </summary>
        private static void MapCustomer(ref Sale sale, ReceiptModel receiptModel)
        {
            var customerParty = new CustomerParty();
            if (receiptModel.TaxNumber.Length == 11)
            {
                customerParty.CustomerType = 1;
                customerParty.FirstName = receiptModel.FirstName;
                customerParty.FamilyName = receiptModel.LastName;
            }
            else
            {
                customerParty.CustomerType = 2;
                customerParty.CompanyName = receiptModel.CompanyName;
            }
            customerParty.TaxNumber = receiptModel.TaxNumber;
            customerParty.Phone = receiptModel.TelephoneNumber;
            customerParty.EMail = receiptModel.Email;
            customerParty.Address = receiptModel.CustomerAddress;
            customerParty.City = ".";
            customerParty.District = ".";
            customerParty.Country = receiptModel.CustomerCountry.ExNotEmpty("Türkiye");

            sale.CustomerParty = customerParty;

        }
        /// <summary>
        /// Maps one receipt line to one sale item. TaxGroupCode is MCode when that isn't empty;
        /// otherwise it is "KDV" plus the VAT cast to int, so a VAT of 18 gives "KDV18". Gross and
        /// total both take item.Total.
        /// </summary>
        private static AddedSaleItem MapAddedSaleItem(ReceiptItem item)
        {
            var itemModel = new AddedSaleItem
            {
                IsGeneric = false,
                UnitCode = item.Unit,
                TaxGroupCode = !item.MCode.ExEmpty() ? item.MCode : "KDV" + (int)item.Vat,
                Name = item.Name,
                ItemQuantity = item.Quantity,
                UnitPriceAmount = item.Price,
                GrossPriceAmount = item.Total,
                TotalPriceAmount = item.Total,
            };
            return itemModel;
        }

        /// <summary>
        /// Rebuilds receipt payment items from the AddedPayments of a sale result, skipping zero
        /// amounts. Each added payment gives at most one item. When a receipt payment has the same
        /// type and amount, its ReferansId and ReferansName are copied. If several receipt payments
        /// share that type and amount, the first one is copied every time.
        /// </summary>
        public static List<PaymentItem> GetPayment(ReceiptModel receipt, SaleResult saleResult)
        {
            var payments = new List<PaymentItem>();
            foreach (var pm in saleResult.Data.AddedPayments)
            {
                var amount = pm.PaymentAmount;
                if (amount == 0)
                    continue;

                // Cash records become Cash items. The loop moves on right away, so the mediator
                // codes below are never checked for them.
                if (pm.CashPayment != null)
                {
                    var payment = new PaymentItem
                    {
                        PaymentType = PaymentType.Cash,
                        Amount = amount,
                    };
                    payments.Add(payment);
                    var receiptPayment = receipt.Payments.FirstOrDefault(x => x.PaymentType == payment.PaymentType && x.Amount == payment.Amount);
                    if (receiptPayment != null)
                    {
                        payment.ReferansId = receiptPayment.ReferansId;
                        payment.ReferansName = receiptPayment.ReferansName;
                    }

                    continue;
                }

                if (pm.OnlinePayment != null)
                {
                    // An online record with an empty TransactionNo is dropped and never reaches
                    // the mediator code checks further down.
                    if (pm.OnlinePayment.TransactionNo.ExEmpty())
                        continue;
                    // A positive AcquirerId is read as a bank card: it becomes a CreditCard item
                    // whose BankId is that acquirer.
                    if (pm.OnlinePayment.AcquirerId.ToInteger() > 0)
                    {
                        var payment = new PaymentItem
                        {
                            PaymentType = PaymentType.CreditCard,
                            Amount = amount,
                            BankId = pm.OnlinePayment.AcquirerId.ToInteger(),
                        };
                        payments.Add(payment);
                        var receiptPayment = receipt.Payments.FirstOrDefault(x => x.PaymentType == payment.PaymentType && x.Amount == payment.Amount);
                        if (receiptPayment != null)
                        {
                            payment.ReferansId = receiptPayment.ReferansId;
                            payment.ReferansName = receiptPayment.ReferansName;
                        }
                        continue;
                    }
                    else
                    {
                        // With no acquirer, an Expense receipt whose online mediator is 2 is still
                        // read as a CreditCard. Its BankId comes from the outer record's
                        // PaymentMediatorId.
                        if (receipt.ReceiptType == ReceiptType.Expense && pm.OnlinePayment.PaymentMediatorId.ToInteger() == 2)
                        {
                            var payment = new PaymentItem
                            {
                                PaymentType = PaymentType.CreditCard,
                                Amount = amount,
                                BankId = pm.PaymentMediatorId,
                            };
                            payments.Add(payment);
                            var receiptPayment = receipt.Payments.FirstOrDefault(x => x.PaymentType == payment.PaymentType && x.Amount == payment.Amount);
                            if (receiptPayment == null)
                                continue;
                            payment.ReferansId = receiptPayment.ReferansId;
                            payment.ReferansName = receiptPayment.ReferansName;

                            continue;
                        }

                        // Any other positive online mediator is read as a FoodCard, again with the
                        // outer PaymentMediatorId as BankId. Online records that get past this
                        // block fall through to the checks on pm.PaymentMediatorId.
                        if (pm.OnlinePayment.PaymentMediatorId.ToInteger() > 0)
                        {
                            var payment = new PaymentItem
                            {
                                PaymentType = PaymentType.FoodCard,
                                Amount = amount,
                                BankId = pm.PaymentMediatorId,
                            };
                            payments.Add(payment);
                            var receiptPayment = receipt.Payments.FirstOrDefault(x => x.PaymentType == payment.PaymentType && x.Amount == payment.Amount);
                            if (receiptPayment == null)
                                continue;
                            payment.ReferansId = receiptPayment.ReferansId;
                            payment.ReferansName = receiptPayment.ReferansName;
                            continue;
                        }
                    }
                }

                // Code 9 comes back as ExternalCreditCard. The reference lookup tries
                // ExternalCreditCard first and then CreditCard, because MapPayment sends 9 for
                // either type when the register has no bank app.
                if (pm.PaymentMediatorId == 9) // banka app dışı pos
                {
                    var payment = new PaymentItem
                    {
                        PaymentType = PaymentType.ExternalCreditCard,
                        Amount = amount,  
                    };
                    payments.Add(payment);
                    var receiptPayment = receipt.Payments.FirstOrDefault(x => x.PaymentType == PaymentType.ExternalCreditCard && x.Amount == payment.Amount);
                    if (receiptPayment == null)
                    {
                        receiptPayment = receipt.Payments.FirstOrDefault(x => x.PaymentType == PaymentType.CreditCard && x.Amount == payment.Amount);
                    }
                    if (receiptPayment != null)
                    {
                        payment.ReferansId = receiptPayment.ReferansId;
                        payment.ReferansName = receiptPayment.ReferansName;
                    }
                }
                else if (pm.PaymentMediatorId == 10) // banka app dışı fiş
                {
                    var payment = new PaymentItem
                    {
                        PaymentType = PaymentType.ExternalFoodCard,
                        Amount = amount,
                    };
                    payments.Add(payment);
                    // Code 10 uses the same two-step lookup: ExternalFoodCard first, then
                    // FoodCard, the two types MapPayment can send as 10.
                    var receiptPayment = receipt.Payments.FirstOrDefault(x => x.PaymentType == PaymentType.ExternalFoodCard && x.Amount == payment.Amount);
                    if (receiptPayment == null)
                    {
                        receiptPayment = receipt.Payments.FirstOrDefault(x => x.PaymentType == PaymentType.FoodCard && x.Amount == payment.Amount);
                    }

                    if (receiptPayment != null)
                    {
                        payment.ReferansId = receiptPayment.ReferansId;
                        payment.ReferansName = receiptPayment.ReferansName;
                    }
                }
                else if (pm.PaymentMediatorId == 29) // pos dışı
                {
                    // Code 29 comes back as Other with PaymentTypeErp Veresiye, and no reference
                    // data is looked up for it. Mediator codes other than 9, 10 and 29 add no
                    // item.
                    var payment = new PaymentItem()
                    {
                        PaymentType = PaymentType.Other,
                        PaymentTypeErp = PaymentTypeErp.Veresiye,
                        Amount = amount,
                    };
                    payments.Add(payment);
                }

            }
            return payments;
        }
    }
}
namespace CashRegister.Pelnovan507
{
    /// <summary>
    /// Request body for a sale. The mappers here set the prices, items, customer, discount,
    /// payments, bottom lines and document type. They leave the notification, receipt information
    /// and external payment members unset.
    /// </summary>
    public class Sale
    {
        public string OrderNo { get; set; }
        public double GrossPrice { get; set; }
        public double TotalPrice { get; set; }
        public bool SendPhoneNotification { get; set; }
        public bool SendEMailNotification { get; set; }
        public string NotificationPhone { get; set; }
        public string NotificationEMail { get; set; }
        public bool ShowCreditCardMenu { get; set; }
        public List<AddedSaleItem> AddedSaleItems { get; set; }
        public CustomerParty CustomerParty { get; set; }
        public ReceiptInformation ReceiptInformation { get; set; }
        public PriceEffect PriceEffect { get; set; }
        public List<ExternalPayment> ExternalPayments { get; set; }
        public List<PaymentInformation> PaymentInformations { get; set; }

        public List<BottomPrintableItems> BottomPrintableItems { get; set; }
        /// <summary>
        /// Each new Sale starts with these fixed referer values.
        /// </summary>
        public string RefererApp { get; set; } = "ERP12";
        public string RefererAppVersion { get; set; } = "1.0.0.1";

        // Adisyon Tipi 1:Satış 9:İade
        public int MainDocumentType { get; set; } = 1;


    }
    /// <summary>
    /// Sale result payload that also lists the recorded payments and financial documents.
    /// GetPayment reads AddedPayments from it.
    /// </summary>
    public class SaleComplate : Sale
    {
        public List<AddedPayment> AddedPayments { get; set; }
        public List<FinancialDocument> FinancialDocuments { get; set; }


        /// <summary>
        /// Sums GivenAmount over cash records only. Online records are not counted, and a null
        /// AddedPayments or a list with no cash gives 0.
        /// </summary>
        public decimal TotalCashPayment()
        {
            var result = 0m;
            if (AddedPayments != null)
            {
                foreach (var pay in AddedPayments)
                {
                    if (pay.CashPayment != null)
                    {
                        result = result + pay.CashPayment.GivenAmount;
                    }
                }
            }
            return result;
        }

        /// <summary>
        /// A null AddedPayments gives an empty list. Each OnlinePayment's GivenAmount is overwritten in
        /// place, so the returned objects are shared with AddedPayments.
        /// </summary>
        public List<OnlinePayment> GetOnlinePayment()
        {
            List<OnlinePayment> payments = new List<OnlinePayment>();
            foreach (var pay in AddedPayments ?? new List<AddedPayment>())
            {
                if (pay.OnlinePayment != null)
                {
                    pay.OnlinePayment.GivenAmount = pay.PaymentAmount; // ödeme kesilen tam tutar per değil
                    payments.Add(pay.OnlinePayment);
                }
            }
            return payments;
        }
    }

    public class FinancialDocument
    {
        public int Id { get; set; }
        public string InvoiceNo { get; set; }
        public string DocumentNo { get; set; }
        public PType Type { get; set; }

    }
    public class PType
    {
        public int Id { get; set; }
        public string Name { get; set; }
        public bool Cancellable { get; set; }
    }
    /// <summary>
    /// GetPayment decides what kind of payment a record is by checking CashPayment, then
    /// OnlinePayment, then PaymentMediatorId, in that order.
    /// </summary>
    public class AddedPayment
    {
        public int Id { get; set; }
        public int SaleId { get; set; }
        public int StatusId { get; set; }
        public int MerchantId { get; set; }
        public decimal PaymentAmount { get; set; }
        public int PaymentTypeId { get; set; }
        public int PaymentMediatorId { get; set; }
        public int OperationTypeId { get; set; }
        public bool IsExternal { get; set; }
        public CashPayment CashPayment { get; set; }
        public string ReservedText { get; set; }
        public string AuthorizationIdResponse { get; set; }
        public OnlinePayment OnlinePayment { get; set; }

    }
    public class CashPayment
    {
        public int Id { get; set; }
        public int PaymentId { get; set; }
        public int SaleId { get; set; }
        public decimal GivenAmount { get; set; }
        public decimal ChangeAmount { get; set; }

    }
    public class OnlinePayment
    {
        public int Id { get; set; }
        public int PaymentId { get; set; }
        public int SaleId { get; set; }
        public int PaymentMediatorId { get; set; }
        public string CardNo { get; set; }
        public string TransactionNo { get; set; }
        public string BatchNo { get; set; }
        public string AuthorizationCode { get; set; }
        public string Online { get; set; }
        public string AcquirerTransaction { get; set; }
        public string AcquirerName { get; set; }
        /// <summary>
        /// Held as text. GetPayment converts it with ToInteger and treats a positive value as a
        /// bank card whose BankId is that number.
        /// </summary>
        public string AcquirerId { get; set; }
        public decimal GivenAmount { get; set; }
    }

    public class AddedSaleItem
    {
        public string Name { get; set; }
        public bool IsGeneric { get; set; } = false;
        public string UnitCode { get; set; }
        public string TaxGroupCode { get; set; }
        public decimal ItemQuantity { get; set; }
        public decimal UnitPriceAmount { get; set; }
        public decimal GrossPriceAmount { get; set; }
        public decimal TotalPriceAmount { get; set; }
    }

    public class CustomerParty
    {
        public int CustomerType { get; set; }
        public object FirstName { get; set; }
        public object MiddleName { get; set; }
        public object FamilyName { get; set; }
        public string CompanyName { get; set; }
        public string TaxOfficeCode { get; set; }
        public string TaxNumber { get; set; }
        public object Phone { get; set; }
        public object EMail { get; set; }
        public string Country { get; set; }
        public string City { get; set; }
        public string District { get; set; }
        public object Neighborhood { get; set; }
        public object Address { get; set; }
    }
    public class ExternalPayment
    {
        public int Type { get; set; }
        public int Mediator { get; set; }
        public int Brand { get; set; }
        public decimal Amount { get; set; }
        public string CardNo { get; set; }
        public string AuthorizationCode { get; set; }
    }

    /// <summary>
    /// Mediator holds the code that MapPayment chooses: 1, 2, 9, 10, 29 or a food card BankId.
    /// </summary>
    public class PaymentInformation
    {
        public int Mediator { get; set; }
        public decimal Amount { get; set; }
    }

    /// <summary>
    /// AddDiscount sets Type 2 with a percentage Rate and leaves Amount at 0.
    /// </summary>
    public class PriceEffect
    {
        public int Type { get; set; }
        public decimal Rate { get; set; }
        public decimal Amount { get; set; }
    }

    public class ReceiptInformation
    {
        public bool ReceiptImageEnabled { get; set; }
        public string ReceiptWidth { get; set; }
    }

    /// <summary>
    /// Data carries the completed sale that GetPayment reads.
    /// </summary>
    public class SaleResult
    {
        public bool HasError { get; set; }
        public object Message { get; set; }
        public TransactionHandle TransactionHandle { get; set; }
        public SaleComplate Data { get; set; }

    }
    public class PairingResponse
    {
        public bool HasError { get; set; }
        public string Message { get; set; }
        public TransactionHandle TransactionHandle { get; set; }
        public List<string> Errors { get; set; }
    }
    public class TransactionHandle
    {
        public string SerialNumber { get; set; }
        public int TransactionSequence { get; set; }
        public DateTime TransactionDate { get; set; }
        public string Fingerprint { get; set; } = "test_fingerprint";
    }
}
