/*
 * Turns a receipt model into the device's payload objects: item lines, the payment block and the
 * invoice header. Every amount goes through Kurus, so each sent value is a whole number of kuruş.
 * SetItems spreads the subtotal discount over the lines before pricing them. MapPayment maps each
 * payment to a device code and reuses GetInvoiceDocType for the invoice reference. MapInvoice
 * fills the header, turning empty strings into null and normalising the date to ddMMyy.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.Linq;
using Extensions;

namespace CashRegister.Landedor
{
    /// <summary>ReceiptObject -> Landedor JSON alanları.</summary>
    public static class LandedorMapper
    {
        /// <summary>Tutar → kuruş tamsayı.</summary>
        public static long Kurus(decimal value)
        {
            // Scales first, then rounds half away from zero. For example, 12.345 becomes 1234.5
            // and then 1235, and -0.005 becomes -1.
            return (long)Math.Round(value * 100m, MidpointRounding.AwayFromZero);
        }

        /// <summary>Satırlar (indirimli satır toplamı, kuruş). Alt-toplam indirimi (SubDiscountTotal)
        /// satırlara oransal dağıtılır; kalan kuruş son pozitif satıra yazılır. Tutarı sıfır
        /// olan satırlar gönderilmez.</summary>
        public static List<LandedorItem> SetItems(ReceiptModel receipt, string receiptId,
            Dictionary<int, int> vatToDept, HashSet<int> validDeptIds)
        {
            // Holds one kuruş value per receipt line, in the same order as receipt.Items, so index
            // i below refers to the same line in both lists.
            var values = receipt.Items.Select(i => Kurus(i.DiscountedTotal())).ToList();

            // alt-toplam indirimi: satır tutarlarına oransal dağıtım (artık son pozitif satıra).
            // SubDiscountTotal 0 ise no-op.
            long subDisc = Kurus(receipt.SubDiscountTotal);
            // A negative subtotal discount is ignored as well, because only a positive value
            // enters the distribution.
            if (subDisc > 0)
            {
                long valuesSum = values.Sum();
                if (valuesSum > 0)
                {
                    long subDistributed = 0;
                    // Every positive line except the last gets a rounded proportional share, and
                    // the last one takes the remainder, so the shares add up to exactly subDisc.
                    // Example: values 1000 and 3000 with subDisc 400 give a sum of 4000. The first
                    // share is round(400*1000/4000)=100, leaving 900; the last share is
                    // 400-100=300, leaving 2700.
                    int lastPos = LastPositiveIndex(values);
                    for (int q = 0; q < values.Count; q++)
                    {
                        if (values[q] <= 0) continue;
                        long actualSub = (q == lastPos) ? (subDisc - subDistributed)
                            : (long)Math.Round((decimal)subDisc * values[q] / valuesSum, MidpointRounding.AwayFromZero);
                        subDistributed += actualSub;
                        // A share larger than its line is clamped, so the line ends at zero and is
                        // then skipped when items are built.
                        values[q] = Math.Max(0, values[q] - actualSub);
                    }
                }
            }

            var distributed = new List<LandedorItem>();
            // Indexes receipt.Items and values together, so itemId stays the 1-based position on
            // the receipt even when earlier lines are skipped.
            for (int i = 0; i < receipt.Items.Count; i++)
            {
                var it = receipt.Items[i];
                long itemActual = values[i];
                if (itemActual <= 0) continue;

                // A zero quantity is treated as 1 to avoid dividing by zero, and that 1 is also
                // the quantity sent.
                decimal qty = it.Quantity != 0 ? it.Quantity : 1m;
                // Unit price in kuruş, rounded half away from zero. A total of 2700 over quantity
                // 3 gives 900, while 1000 over 3 gives 333, so price times quantity can differ
                // from the line total by the rounding.
                long preciseUnit = (long)Math.Round((decimal)itemActual / qty, MidpointRounding.AwayFromZero);

                distributed.Add(new LandedorItem
                {
                    itemId = (i + 1).ToString(),
                    receiptId = receiptId.ExEmpty() ? null : receiptId, // boşsa alan gönderilmez
                    departmentNo = ResolveDept(it, vatToDept, validDeptIds),
                    vat = (int)it.Vat,
                    name = it.Name,
                    price = preciseUnit,
                    quantity = qty,
                    quantityUnit = 0,
                    pluNo = it.PluId,
                    barcode = it.Barcode
                });
            }
            return distributed;
        }

        /// <summary>Departman seçimi: geçerli departman listesinde varsa satırın kendi departmanı,
        /// yoksa KDV oranına göre eşlenen departman, o da yoksa ham değer.</summary>
        private static int ResolveDept(ReceiptItem item, Dictionary<int, int> vatToDept,
            HashSet<int> validDeptIds)
        {
            // A null set or map just skips its step, so with both null the line's own DepId is
            // returned.
            if (validDeptIds != null && validDeptIds.Contains(item.DepId))
                return item.DepId;
            if (vatToDept != null && vatToDept.TryGetValue((int)item.Vat, out int mapped))
                return mapped;
            return item.DepId;
        }

        private static int LastPositiveIndex(List<long> values)
        {
            // Scans from the end. The Count-1 fallback applies only when no value is positive, and
            // SetItems calls this only after the sum is positive.
            for (int i = values.Count - 1; i >= 0; i--)
                if (values[i] > 0) return i;
            return values.Count - 1;
        }

        /// <summary>payment.data.payments[] — ödeme miktarı kuruş tamsayı.</summary>
        public static LandedorPaymentData MapPayment(ReceiptModel receipt, string receiptId, bool hasFoodCardApp)
        {
            var lines = new List<LandedorPaymentLine>();
            // Builds one payment line per receipt payment, in receipt order.
            foreach (var p in receipt.Payments)
            {
                // inputAmount adds GivenAmount to Amount only when GivenAmount is positive: Amount
                // 50 with GivenAmount 20 gives price 5000 and inputAmount 7000.
                lines.Add(new LandedorPaymentLine
                {
                    price = Kurus(p.Amount),
                    type = PaymentTypeCode(p, hasFoodCardApp),
                    acquireId = AcquireId(p.PaymentType),
                    inputAmount = Kurus(p.GivenAmount > 0 ? (p.Amount + p.GivenAmount) : p.Amount)
                });
            }

            var docType = GetInvoiceDocType(receipt.ReceiptType);
            // orderNo is the receipt id when one is given, otherwise PosId when it is positive,
            // otherwise null.
            return new LandedorPaymentData
            {
                orderNo = receiptId.ExEmpty() ? (receipt.PosId > 0 ? receipt.PosId.ToString() : null) : receiptId,
                // payment.invoice objesi yalnızca belge tipi varsa
                invoice = (docType != null) ? new LandedorInvoiceRef { docType = docType } : null,
                payments = lines
            };
        }

        /// <summary>Ödeme tipi → cihaz ödeme kodu. hasFoodCardApp=false ise yemek kartları
        /// genel yemek kartı tipiyle gönderilir.</summary>
        public static int PaymentTypeCode(PaymentItem p, bool hasFoodCardApp)
        {
            // Both credit card types share the EMV code, and Other as well as any unlisted type
            // fall through to the cash code.
            switch (p.PaymentType)
            {
                case PaymentType.Cash:
                    return (int)LandedorPaymentType.Cash;
                case PaymentType.CreditCard:
                case PaymentType.ExternalCreditCard:
                    return (int)LandedorPaymentType.Emv;
                case PaymentType.Qr:
                    return (int)LandedorPaymentType.Qr;
                case PaymentType.FoodCard:
                case PaymentType.ExternalFoodCard:
                    return hasFoodCardApp ? VoucherType(p.ReferansName) : (int)LandedorPaymentType.FoodCard;
                case PaymentType.Other:
                    return (int)LandedorPaymentType.Cash; // nakit olarak
                default:
                    return (int)LandedorPaymentType.Cash;
            }
        }

        private static int VoucherType(string referansName)
        {
            // Kart adına göre yemek kartı tipi; tanınmayanlar FoodCard.
            string n = (referansName ?? "").ToLowerInvariant();
            // Checks run in order, so a name containing several keywords gets the first matching
            // code. A null name becomes empty and ends with the generic food card code.
            if (n.Contains("pluxee") || n.Contains("sodexo")) return (int)LandedorPaymentType.FoodPluxee;
            if (n.Contains("multinet")) return (int)LandedorPaymentType.FoodMultinet;
            if (n.Contains("ticket") || n.Contains("edenred")) return (int)LandedorPaymentType.FoodTicket;
            if (n.Contains("metropol")) return (int)LandedorPaymentType.FoodMetropol;
            if (n.Contains("paye")) return (int)LandedorPaymentType.FoodPaye;
            if (n.Contains("token")) return (int)LandedorPaymentType.FoodTokenflex;
            if (n.Contains("iwallet")) return (int)LandedorPaymentType.FoodIwallet;
            return (int)LandedorPaymentType.FoodCard;
        }

        public static string AcquireId(PaymentType type)
        {
            // Only cash payments carry an acquirer id; every other type sends an empty string, not
            // null.
            return type == PaymentType.Cash ? "CASH" : "";
        }

        /// <summary>ReceiptObject → Landedor fatura JSON'u.</summary>
        public static LandedorInvoice MapInvoice(ReceiptModel receipt, string docType)
        {
            // serialNo, invoiceAmount and subscriberNo are always null, and commissionAmount is
            // set only for a positive commission.
            return new LandedorInvoice
            {
                docType = docType,
                serialNo = null,
                invoiceOrderNo = NullIfEmpty(receipt.InvoiceSerialNumber),
                nationalId = NullIfEmpty(receipt.TCKN),
                taxId = NullIfEmpty(receipt.VKN),
                invoiceAmount = null,
                company = NullIfEmpty(receipt.CompanyName),
                subscriberNo = null,
                invoiceDateTime = NormalizeInvoiceDate(receipt.DatetimeInvoice),
                commissionAmount = receipt.ComissionPrice > 0 ? (long?)Kurus(receipt.ComissionPrice) : null
            };
        }

        /// <summary>ReceiptType → Landedor docType eşlemesi.</summary>
        public static string GetInvoiceDocType(ReceiptType type)
        {
            switch (type)
            {
                case ReceiptType.EArciveInvoice: return "INVOICE_E_ARCHIVE";
                case ReceiptType.EInvoice: return "INVOICE_E";
                case ReceiptType.Invoice: return "INVOICE";
                default: return null; // normal fiş
            }
        }

        private static string NullIfEmpty(string s) => s.ExEmpty() ? null : s;

        /// <summary>invoiceDateTime ddMMyy biçiminde gönderilir. Boş/parse edilemeyen → bugün.</summary>
        private static string NormalizeInvoiceDate(string raw)
        {
            var today = DateTime.Now.ToString("ddMMyy", CultureInfo.InvariantCulture);
            // Both empty input and input that no format can parse fall back to today's date.
            if (raw.ExEmpty()) return today;
            raw = raw.Trim();
            // Any six-digit string is passed through unchanged, without checking that it holds a
            // valid day and month.
            if (raw.Length == 6 && raw.All(char.IsDigit)) return raw; // zaten ddMMyy
            string[] formats = { "ddMMyy", "dd.MM.yyyy", "dd/MM/yyyy", "dd-MM-yyyy",
                                 "yyyy-MM-dd", "yyyy.MM.dd", "dd.MM.yy", "dd/MM/yy" };
            // The exact formats are tried first. The invariant general parse then catches other
            // shapes, such as values with a time part, and either result is rewritten as ddMMyy.
            if (DateTime.TryParseExact(raw, formats, CultureInfo.InvariantCulture, DateTimeStyles.None, out var d)
                || DateTime.TryParse(raw, CultureInfo.InvariantCulture, DateTimeStyles.None, out d))
                return d.ToString("ddMMyy", CultureInfo.InvariantCulture);
            return today;
        }
    }
}
