/*
 * Converts the point-of-sale's receipt lines, receipt kinds, payment kinds, VAT rates and
 * departments into the Edata.Floppy types the fiscal register takes, and maps the register's
 * payment kind back. Every method is a stateless static mapping, so they can be called in any
 * order. The one link between them is that Departman looks up VAT ids in a VAT entry list such as
 * the one Vat builds. Unmatched enum values fall back to a default instead of throwing, and the
 * VAT and department lists are capped at eight entries.
 */
using Edata.Floppy.DataModel;
using System.Linq;

namespace CashRegister.Profilo
{
    public static class ProfiloMapper
    {
        /// <summary>
        /// Returns null for a zero-total line, so callers must skip null results. Every item gets
        /// the same constant PLU id, and only the absolute DiscountTotal is sent because both
        /// percent fields stay zero. The price limit comes from the register rather than the
        /// department, and decimal amounts are cast to double.
        /// </summary>
        public static SoldItemEntry GetItem(ReceiptItem item, CashRegisterModel cashRegister)
        {
            if(item.Total == 0)
                return null;

            // The barcode goes as the point of sale gives it: a numeric one already ends in its
            // check digit, and a non-numeric or empty one has none.
            var barcode = item.Barcode;

            return new SoldItemEntry
            {
                iPluId = 999999,
                strName = item.Name,
                strBarcode = barcode,
                iDepartmentId = item.DepId,
                decDiscountAmount = (double)item.DiscountTotal,
                decPercentDiscountSurcharge = 0,
                decUnitPrice = (double)item.Price,
                decPriceLimitation = (double)cashRegister.CashRegisterLimit,
                decQuantityOfProduct = (double)item.Quantity,
                decVatRate = (double)item.Vat,
                decPercentDiscountAmount = 0,
                decPercentSurchargeAmount = 0,
                xSoldItemStatus = 0
            };
        }

        /// <summary>
        /// The casts convert by numeric value: the unqualified ENUM_SUB_DOCUMENT_TYPE resolves to
        /// the enum nested in this class, and each value is cast into the library enum of the same
        /// name. Only the three invoice kinds map to invoice sub-types; every other receipt kind,
        /// e.g. Receipt or FoodCard, gets NOT_RELATED.
        /// </summary>
        public static Edata.Floppy.DataModel.ENUM_SUB_DOCUMENT_TYPE GetSubDocumentType(ReceiptType receiptType)
        {
            switch (receiptType)
            {
                case ReceiptType.Invoice:
                    return (Edata.Floppy.DataModel.ENUM_SUB_DOCUMENT_TYPE)ENUM_SUB_DOCUMENT_TYPE.INVOICE;
                case ReceiptType.EInvoice:
                    return (Edata.Floppy.DataModel.ENUM_SUB_DOCUMENT_TYPE)ENUM_SUB_DOCUMENT_TYPE.E_INVOICE;
                case ReceiptType.EArciveInvoice:
                    return (Edata.Floppy.DataModel.ENUM_SUB_DOCUMENT_TYPE)ENUM_SUB_DOCUMENT_TYPE.E_ARCHIVE_INVOICE;
            }

            return (Edata.Floppy.DataModel.ENUM_SUB_DOCUMENT_TYPE)ENUM_SUB_DOCUMENT_TYPE.NOT_RELATED;
        }

        /// <summary>
        /// Receipt and the three despatch kinds give SALES_INVOICE, the three invoice kinds give
        /// RETURN_INVOICE, and FoodCard gives MEAL_CARD_P; any other value also falls back to
        /// SALES_INVOICE.
        /// </summary>
        public static ENUM_DOCUMENT_TYPE GetDocumentType(ReceiptType receiptType)
        {
            switch (receiptType)
            {
                case ReceiptType.Receipt:
                    return ENUM_DOCUMENT_TYPE.SALES_INVOICE;
                case ReceiptType.Invoice:
                    return ENUM_DOCUMENT_TYPE.RETURN_INVOICE;
                case ReceiptType.EInvoice:
                    return ENUM_DOCUMENT_TYPE.RETURN_INVOICE;
                case ReceiptType.EArciveInvoice:
                    return ENUM_DOCUMENT_TYPE.RETURN_INVOICE;
                case ReceiptType.FoodCard:
                    return ENUM_DOCUMENT_TYPE.MEAL_CARD_P;
                case ReceiptType.Despatch:
                    return ENUM_DOCUMENT_TYPE.SALES_INVOICE;
                case ReceiptType.EDespatch:
                    return ENUM_DOCUMENT_TYPE.SALES_INVOICE;
                case ReceiptType.EArchiveDespatch:
                    return ENUM_DOCUMENT_TYPE.SALES_INVOICE;
            }

            return ENUM_DOCUMENT_TYPE.SALES_INVOICE;
        }

        /// <summary>
        /// Values not listed fall back to CASH rather than throwing.
        /// </summary>
        public static ENUM_PAYMENT_TYPE GetPaymentType(PaymentType paymentType)
        {
            switch (paymentType)
            {
                case PaymentType.CreditCard:
                    return ENUM_PAYMENT_TYPE.CREDIT_CARD;
                case PaymentType.FoodCard:
                    return ENUM_PAYMENT_TYPE.MEAL_CARD;
                case PaymentType.Cash:
                    return ENUM_PAYMENT_TYPE.CASH;
                case PaymentType.Other:
                    return ENUM_PAYMENT_TYPE.ODENMEYEN;
            }

            return ENUM_PAYMENT_TYPE.CASH;
        }

        /// <summary>
        /// Reverse of the overload above. MEAL_CARD and MEAL_CARD_2 both give FoodCard, so FoodCard
        /// round-trips through MEAL_CARD, while BONUS_CARD, NOT_DEFINED and unknown values fall
        /// through to Cash.
        /// </summary>
        public static PaymentType GetPaymentType(ENUM_PAYMENT_TYPE paymentType)
        {
            switch (paymentType)
            {
                case ENUM_PAYMENT_TYPE.CREDIT_CARD:
                    return PaymentType.CreditCard;
                case ENUM_PAYMENT_TYPE.MEAL_CARD:
                    return PaymentType.FoodCard;
                case ENUM_PAYMENT_TYPE.MEAL_CARD_2:
                    return PaymentType.FoodCard;
                case ENUM_PAYMENT_TYPE.CASH:
                    return PaymentType.Cash;
                case ENUM_PAYMENT_TYPE.ODENMEYEN:
                    return PaymentType.Other;
                case ENUM_PAYMENT_TYPE.BONUS_CARD:
                case ENUM_PAYMENT_TYPE.NOT_DEFINED:
                    break;
            }

            return PaymentType.Cash;
        }

        public static System.Collections.Generic.List<VatEntry> Vat(System.Collections.Generic.List<Abstract.Vat> vats)
        {
            var vatEntryList = new System.Collections.Generic.List<VatEntry>();
            foreach (var vat in vats)
                vatEntryList.Add(new VatEntry
                {
                    iVatId = vat.Id,
                    decVatRate = vat.VatRate,
                    bIsUsed = vat.IsUsed
                });

            // Keeps only the first eight entries in input order; with ten rates, the ninth and
            // tenth are dropped.
            if (vatEntryList.Count > 8)
                return vatEntryList.Take(8).ToList();

            return vatEntryList;
        }

        public static System.Collections.Generic.List<DepartmentEntry> Departman(System.Collections.Generic.List<Abstract.Departman> departmen, System.Collections.Generic.List<VatEntry> cashRegisterVats)
        {
            var list = new System.Collections.Generic.List<DepartmentEntry>();
            foreach (var item in departmen)
            {
                // iVatRate truncates the rate toward zero, so 8.5 becomes 8. iVatId comes from the
                // first entry in cashRegisterVats whose decVatRate equals the department's rate as
                // a double, compared exactly, so a department at 18 matches a register entry of
                // 18.0; a rate with no such entry gets iVatId 0.
                list.Add(new DepartmentEntry
                {
                    iDepartmentId = item.Id,
                    strName = item.Name,
                    decPrice = (double)item.Price,
                    decPriceLimitation = (double)item.PriceLimitation,
                    bIsUsed = item.IsUsed,
                    iVatRate = (int)item.Vat.VatRate,
                    iVatId = cashRegisterVats.Where(x => x.decVatRate == (double)item.Vat.VatRate).FirstOrDefault()?.iVatId ?? 0
                });
            }

            // Same eight-entry cap as Vat, applied after mapping, so the VAT lookup above still
            // runs for every department.
            if (list.Count > 8)
                return list.Take(8).ToList();

            return list;
        }

        /// <summary>
        /// Mirrors the library's sub-document values by name; GetSubDocumentType converts by
        /// number, so each value here has to stay equal to the library's value for the same name.
        /// </summary>
        public enum ENUM_SUB_DOCUMENT_TYPE
        {
            NOT_RELATED = 0,
            INVOICE = 1,
            E_INVOICE = 2,
            E_ARCHIVE_INVOICE = 3,
            INVOICE_COLLECTION = 4,
            INVOICE_ACCOUNT_COLLECTION = 5
        }
    }
}
