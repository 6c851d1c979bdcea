/*
 * Turns a ReceiptModel into the JSON request bodies of a fiscal payment terminal, and writes
 * diagnostic lines with customer fields masked. HuginS1Mapper is stateless. MapFinalize builds a
 * sale body from items, totals, payments and customer data, and MapChargeAccount builds an
 * account-statement body that carries payments only. CardPayments and VoucherCardPayments pick out
 * the payments that are sent one by one; for each food-card payment, BuildVoucherBody splits the
 * amount across VAT rates. The lowercase property names of the body classes become the JSON field
 * names when Newtonsoft.Json serializes them.
 */
namespace CashRegister.HuginS1
{
    using System;
    using System.Collections.Generic;
    using System.Diagnostics;
    using System.Linq;
    using System.Text.RegularExpressions;
    using Edata.Floppy;
    using IntegrationHub;
    using Extensions;

    /// <summary>
    /// Logging does nothing unless the cash register model has diagnostics switched on, so callers
    /// can log without checking first.
    /// </summary>
    internal sealed class HuginDiag
    {
        private readonly CashRegisterModel _cashRegister;
        /// <summary>
        /// Matches a JSON string property named taxId, taxName, sms or email in any letter case,
        /// with any whitespace around the colon, up to the next double quote.
        /// </summary>
        private static readonly Regex _piiRegex =
            new Regex("\"(taxId|taxName|sms|email)\"\\s*:\\s*\"[^\"]*\"",
                      RegexOptions.IgnoreCase);

        public HuginDiag(CashRegisterModel cashRegister)
        {
            _cashRegister = cashRegister;
        }

        /// <summary>
        /// Also false for a null model, so a HuginDiag built with null is a silent no-op instead of
        /// throwing.
        /// </summary>
        public bool Enabled => _cashRegister != null && _cashRegister.DiagEnabled;

        public void Log(string text)
        {
            if (!Enabled) return;
            // Masking happens before the line reaches any output, so the console, trace and file
            // outputs all get the masked text.
            string line = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "  [HUGIN] " + MaskPii(text);
            // Each output has its own try/catch, so a failing output neither stops the others nor
            // throws into the receipt flow.
            try { Console.WriteLine(line); } catch { }
            try { Trace.WriteLine(line); } catch { }
            try
            {
                // An empty AppFolder falls back to ".", the process's current working directory.
                string dir = string.IsNullOrEmpty(_cashRegister.AppFolder) ? "." : _cashRegister.AppFolder;
                string file = System.IO.Path.Combine(dir, "hugins1_diag.txt");
                // Each entry ends with an empty line, which keeps multi-line JSON dumps apart in
                // the file.
                System.IO.File.AppendAllText(file, line + "\r\n\r\n");
            }
            catch { }
        }

        /// <summary>
        /// Keeps the key and colon and replaces the value; for example "taxId" : "123" becomes
        /// "taxId" :"***", so whitespace before the colon stays and whitespace after it is dropped.
        /// </summary>
        private static string MaskPii(string text)
        {
            if (string.IsNullOrEmpty(text)) return text;
            return _piiRegex.Replace(text, m =>
            {
                // The first colon is always the key/value separator, because the matched key names
                // contain no colon.
                int idx = m.Value.IndexOf(':');
                return m.Value.Substring(0, idx + 1) + "\"***\"";
            });
        }
    }

    public class StartDocumentBody
    {
        /// <summary>
        /// A body created without setting docCategory sends "SALE".
        /// </summary>
        public string docCategory { get; set; } = "SALE";
    }

    public class EftPosPaymentBody
    {
        public string amount { get; set; }
        /// <summary>
        /// Nullable, so a payment can leave the installment count unset.
        /// </summary>
        public int? installmentCount { get; set; }
    }

    public class RefundBody
    {
        public int? acquirerId { get; set; }
        public string bankReferenceNo { get; set; }
        public string amount { get; set; }
    }

    public class VoucherPosPaymentBody
    {
        public string provider { get; set; }
        public List<VoucherAmount> amounts { get; set; } = new List<VoucherAmount>();
    }

    public class VoucherAmount
    {
        /// <summary>
        /// Unlike the other money fields, amount here is a decimal and not a preformatted "F2"
        /// string.
        /// </summary>
        public int vatRate { get; set; }
        public decimal amount { get; set; }
    }

    /// <summary>
    /// Used both for sales (MapFinalize) and for account statements (MapChargeAccount); account
    /// statements set items and totals to null.
    /// </summary>
    public class FinalizeBody
    {
        public string saleType { get; set; }
        public string invoiceId { get; set; }
        public HuginCustomer customer { get; set; }
        public List<HuginItem> items { get; set; } = new List<HuginItem>();
        public HuginTotals totals { get; set; }
        public List<HuginPayment> payments { get; set; } = new List<HuginPayment>();
        public List<string> footerNotes { get; set; }
        public string referenceCode { get; set; }
        public string accountStatementCode { get; set; }
        public string accountStatementDate { get; set; }
    }

    public class HuginItem
    {
        public string name { get; set; }
        public int departmentId { get; set; }
        /// <summary>
        /// SetItems also sends "AD" when the receipt item's unit is empty.
        /// </summary>
        public string unit { get; set; } = "AD";
        public decimal quantity { get; set; }
        public string unitPrice { get; set; }
        public string amount { get; set; }
        public int vatRate { get; set; }
        public HuginDiscount discount { get; set; }
    }

    public class HuginDiscount
    {
        public string amount { get; set; }
        public int? rate { get; set; }
        public string note { get; set; }
    }

    public class HuginPayment
    {
        public string type { get; set; }
        public string amount { get; set; }
        public string provider { get; set; }
    }

    public class HuginTotals
    {
        public string documentTotal { get; set; }
        public string netTotal { get; set; }
        public List<HuginDiscount> discounts { get; set; }
    }

    public class HuginCustomer
    {
        public string taxName { get; set; }
        public string taxOffice { get; set; }
        public string taxId { get; set; }
        public string sms { get; set; }
        public string email { get; set; }
        public HuginAddress addressInfo { get; set; }
    }

    public class HuginAddress
    {
        public string buildingNo { get; set; }
        public string doorNo { get; set; }
        public string streetName { get; set; }
        public string district { get; set; }
        public string city { get; set; }
        /// <summary>
        /// MapFinalize sets only streetName, so the country is always this default there.
        /// </summary>
        public string country { get; set; } = "TR";
    }

    public class HuginEnvelope
    {
        public string status { get; set; }
        public HuginError error { get; set; }
    }

    public class HuginError
    {
        public string code { get; set; }
        public string title { get; set; }
        public string description { get; set; }
    }

    public class StartDocumentData
    {
        public string documentId { get; set; }
    }

    public class FinalizeData
    {
        public string receiptNo { get; set; }
        public string invoiceId { get; set; }
    }

    public class StatusData
    {
        public List<LastDocumentData> lastDocuments { get; set; }
        public ActiveDocumentData activeDocument { get; set; }
        public string activeDocumentId { get; set; }
        public string documentId { get; set; }
    }

    public class ActiveDocumentData
    {
        public string documentId { get; set; }
        public List<EftPaymentData> eftPayments { get; set; }
    }

    public class LastDocumentData
    {
        public string documentId { get; set; }
        public string documentStatus { get; set; }
        public string amount { get; set; }
        public List<EftPaymentData> eftPayments { get; set; }
    }

    public class EftPaymentData
    {
        public string amount { get; set; }
        public int? paymentId { get; set; }
    }

    public class SettingsData
    {
        public List<DeviceApplication> applications { get; set; }
    }

    public class DeviceApplication
    {
        public string name { get; set; }
    }

    public class PairData
    {
        public string serialNo { get; set; }
    }

    public static class HuginS1Mapper
    {
        /// <summary>
        /// Invariant culture keeps the decimal separator as '.' on any machine locale; for example,
        /// 12.5m becomes "12.50".
        /// </summary>
        private static string F2(decimal value)
            => value.ToString("F2", System.Globalization.CultureInfo.InvariantCulture);
        /// <summary>
        /// Builds one item per receipt item, in receipt order. amount is the item's Total before
        /// its discount. The discount goes in a separate object only when DiscountTotal is
        /// positive, so zero or negative discounts send no discount.
        /// </summary>
        public static List<HuginItem> SetItems(ReceiptModel receipt)
        {
            var items = new List<HuginItem>();
            foreach (var item in receipt.Items)
            {
                var h = new HuginItem
                {
                    name = item.Name,
                    departmentId = item.DepId,
                    quantity = item.Quantity,
                    unit = item.Unit.ExEmpty() ? "AD" : item.Unit,
                    unitPrice = F2(item.Price),
                    amount = F2(item.Total),
                    vatRate = (int)item.Vat
                };
                if (item.DiscountTotal > 0m)
                {
                    h.discount = new HuginDiscount
                    {
                        amount = F2(item.DiscountTotal),
                        note = "İNDİRİM"
                    };
                }
                items.Add(h);
            }
            return items;
        }

        /// <summary>
        /// documentTotal is the sum of item Totals before any discount, and it is computed from
        /// items, not payments. referenceCode is sent only for a positive PosId. Customer data is
        /// attached only when both the company name and the tax number are present.
        /// </summary>
        public static FinalizeBody MapFinalize(ReceiptModel receipt)
        {
            var items = SetItems(receipt);
            decimal documentTotal = receipt.Items.Sum(i => i.Total);
            decimal subDiscount = receipt.SubDiscountTotal;
            var body = new FinalizeBody
            {
                saleType = GetSaleType(receipt.ReceiptType),
                items = items,
                payments = SetPayments(receipt),
                totals = new HuginTotals { documentTotal = F2(documentTotal) },
                referenceCode = receipt.PosId > 0 ? receipt.PosId.ToString() : null
            };

            // netTotal yalnız gerçek bir indirim varsa eklenir.
            decimal itemDiscounts = receipt.Items.Sum(i => i.DiscountTotal);
            // Adds item-level and receipt-level discounts; for example, item totals 100 and 50
            // with an item discount of 10 and a subtotal discount of 5 give documentTotal
            // "150.00", netTotal "135.00" and one totals discount of "5.00".
            decimal totalDiscount = itemDiscounts + subDiscount;
            if (totalDiscount > 0m)
            {
                body.totals.netTotal = F2(documentTotal - totalDiscount);
            }
            if (subDiscount > 0m)
            {
                body.totals.discounts = new List<HuginDiscount>
                {
                    new HuginDiscount { amount = F2(subDiscount), note = "İNDİRİM" }
                };
            }
            if (receipt.Notes != null && receipt.Notes.Any())
            {
                // Copies the notes into a new list, so later changes to the receipt's notes do not
                // reach the body.
                body.footerNotes = receipt.Notes.ToList();
            }
            if (!receipt.CompanyName.ExEmpty() && !receipt.TaxNumber.ExEmpty())
            {
                body.customer = new HuginCustomer
                {
                    taxName = receipt.CompanyName,
                    taxOffice = receipt.TaxOffice,
                    taxId = receipt.TaxNumber,
                    sms = receipt.TelephoneNumber,
                    email = receipt.Email,
                    addressInfo = receipt.CustomerAddress.ExEmpty() ? null 
                        : new HuginAddress { streetName = receipt.CustomerAddress }
                };
            }
            return body;
        }

        /// <summary>
        /// Leaves saleType unset. Unlike MapFinalize, it attaches the customer when either the
        /// company name or the tax number is present, and sends only those two fields.
        /// </summary>
        public static FinalizeBody MapChargeAccount(ReceiptModel receipt)
        {
            var body = new FinalizeBody
            {
                items = null,
                totals = null,
                payments = SetPayments(receipt)
            };
            if (!receipt.CompanyName.ExEmpty() || !receipt.TaxNumber.ExEmpty())
            {
                body.customer = new HuginCustomer
                {
                    taxName = receipt.CompanyName,
                    taxId = receipt.TaxNumber
                };
            }
            if (!receipt.OldInvoiceNo.ExEmpty())
            {
                body.accountStatementCode = receipt.OldInvoiceNo;
                // The statement date is sent only together with a statement code, formatted as
                // year-month-day.
                body.accountStatementDate = receipt.OldInvoiceDate.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture);
            }
            return body;
        }

        /// <summary>
        /// Maps every receipt payment in order. Both card types become EFT_POS, an in-terminal food
        /// card becomes VOUCHER_POS and an external one VOUCHER, both with a provider. Any unlisted
        /// payment type falls back to CASH.
        /// </summary>
        public static List<HuginPayment> SetPayments(ReceiptModel receipt)
        {
            var payments = new List<HuginPayment>();
            foreach (var pay in receipt.Payments)
            {
                var p = new HuginPayment { amount = F2(pay.Amount) };
                switch (pay.PaymentType)
                {
                    case PaymentType.Cash:
                        p.type = "CASH";
                        break;
                    case PaymentType.CreditCard:
                    case PaymentType.ExternalCreditCard:
                        p.type = "EFT_POS";
                        break;
                    case PaymentType.FoodCard:
                        p.type = "VOUCHER_POS";
                        p.provider = GetProvider(pay.ReferansName);
                        break;
                    case PaymentType.ExternalFoodCard:
                        p.type = "VOUCHER";
                        p.provider = GetProvider(pay.ReferansName);
                        break;
                    case PaymentType.Other:
                        p.type = "OPEN_ACCOUNT";
                        break;
                    default:
                        p.type = "CASH";
                        break;
                }
                payments.Add(p);
            }
            return payments;
        }

        /// <summary>
        /// Selects only CreditCard, not ExternalCreditCard, even though SetPayments maps both to
        /// EFT_POS.
        /// </summary>
        public static List<PaymentItem> CardPayments(ReceiptModel receipt)
            => receipt.Payments.Where(p => p.PaymentType == PaymentType.CreditCard).ToList();

        /// <summary>
        /// Likewise selects only FoodCard, not ExternalFoodCard.
        /// </summary>
        public static List<PaymentItem> VoucherCardPayments(ReceiptModel receipt)
            => receipt.Payments.Where(p => p.PaymentType == PaymentType.FoodCard).ToList();

        public static VoucherPosPaymentBody BuildVoucherBody(PaymentItem pay, ReceiptModel receipt)
        {
            return new VoucherPosPaymentBody
            {
                provider = GetProvider(pay.ReferansName),
                amounts = AllocateVatAmounts(pay.Amount, receipt)
            };
        }

        /// <summary>
        /// Groups items by integer VAT and sums their discounted totals, so the weights here are
        /// after discounts, unlike documentTotal in MapFinalize. Groups with a zero or negative sum
        /// are dropped, and the rest are ordered by ascending VAT. Shares are proportional, and the
        /// last group takes the remainder, so the amounts always add up to exactly payAmount.
        /// </summary>
        private static List<VoucherAmount> AllocateVatAmounts(decimal payAmount, ReceiptModel receipt)
        {
            var vatGroups = receipt.Items
                .GroupBy(i => (int)i.Vat)
                .Select(g => new { Vat = g.Key, Total = g.Sum(i => i.DiscountedTotal()) })
                .Where(g => g.Total > 0m)
                .OrderBy(g => g.Vat)
                .ToList();

            var result = new List<VoucherAmount>();
            decimal documentTotal = vatGroups.Sum(g => g.Total);
            // When no group has a positive total, the whole payment goes out under VAT rate 0.
            if (documentTotal <= 0m || vatGroups.Count == 0)
            {
                result.Add(new VoucherAmount { vatRate = 0, amount = payAmount });
                return result;
            }

            decimal allocated = 0m;
            for (int i = 0; i < vatGroups.Count; i++)
            {
                // For example, a payment of 50 with VAT groups 1 → 20 and 10 → 40 gives
                // Round(50·20/60, 2) = 16.67, and the last group gets 50 − 16.67 = 33.33.
                // decimal.Round uses banker's rounding at midpoints.
                decimal share = (i == vatGroups.Count - 1)
                    ? payAmount - allocated
                    : decimal.Round(payAmount * vatGroups[i].Total / documentTotal, 2);
                allocated += share;
                result.Add(new VoucherAmount { vatRate = vatGroups[i].Vat, amount = share });
            }
            return result;
        }

        /// <summary>
        /// Invoice and EArciveInvoice both map to E_ARCHIVE. Every other receipt type returns null,
        /// so those sales send no saleType.
        /// </summary>
        private static string GetSaleType(ReceiptType type)
        {
            switch (type)
            {
                case ReceiptType.EInvoice: return "E_INVOICE";
                case ReceiptType.EArciveInvoice: return "E_ARCHIVE";
                case ReceiptType.Invoice: return "E_ARCHIVE";
                default: return null;
            }
        }

        /// <summary>
        /// Checks run in order and the first substring hit wins, case-insensitively; for example, a
        /// name containing both "multi" and "set" gives "multinet". The broad "set" check catches
        /// any remaining name that contains those letters. An empty or unmatched name defaults to
        /// "multinet".
        /// </summary>
        private static string GetProvider(string referansName)
        {
            if (referansName.ExEmpty()) return "multinet";
            string v = referansName.ToLowerInvariant();
            if (v.Contains("multi")) return "multinet";
            if (v.Contains("metropol")) return "metropol";
            if (v.Contains("sodexo") || v.Contains("pluxee")) return "pluxee";
            if (v.Contains("token")) return "token";
            if (v.Contains("paye")) return "paye";
            if (v.Contains("ticket") || v.Contains("edenred")) return "ticket";
            if (v.Contains("setcard") || v.Contains("set")) return "setcard";
            return "multinet";
        }
    }
}
