/*
 * Translates the point of sale's receipt, payment, VAT and department models into the
 * Edata.Floppy.DataModel entry and enum types the register uses, and maps payment types back the
 * other way. Every method is static and keeps no state. The one link between them is that
 * Departman looks up VAT ids in a list shaped like the one Vat returns, so Vat's result is built
 * first and passed in. Both list builders keep only the first eight entries, in input order.
 */
namespace CashRegister.Profilo
{
    using System.Collections.Generic;
    using System.Linq;
    using Edata.Floppy.DataModel;

    public static class ProfiloMapper
    {
        

        /// <summary>
        /// Maps one receipt line to the register's sale entry. A zero Total gives null, so callers
        /// must skip nulls.
        /// </summary>
        public static SoldItemEntry GetItem(ReceiptItem item, CashRegisterModel cashRegister)
        {
            if (item.Total == 0) return null;
            // The barcode goes as the point of sale gives it: a numeric one already ends in its
            // check digit, and a non-numeric or empty one has none.
            string barcode = item.Barcode;
            // Every line gets the same iPluId of 999999 and is tied to the register through
            // iDepartmentId. The price limit comes from the register model, not the item. Only the
            // absolute DiscountTotal is sent, with every percent field left at 0.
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
                xSoldItemStatus = ENUM_SOLDITEM_STATUS.ENUM_ITEM_STATUS_NORMAL,
            };
        }

        /// <summary>
        /// Inside this class the bare name ENUM_SUB_DOCUMENT_TYPE binds to this nested enum, so
        /// GetSubDocumentType spells out the Edata type in full.
        /// </summary>
        public enum ENUM_SUB_DOCUMENT_TYPE
        {
            /// <summary> İLİŞKİLENDİRİLMEMİŞ    </summary>
            NOT_RELATED = 0,
            /// <summary> FATURA                </summary>
            INVOICE = 1,
            /// <summary> e-FATURA              </summary>
            E_INVOICE = 2,
            /// <summary> e-ARŞİV FATURA        </summary>
            E_ARCHIVE_INVOICE = 3,
            /// <summary> DOKUM CARI FATURA     </summary>
            INVOICE_COLLECTION = 4,
            /// <summary> DOKUM HESAP ÖZETİ     </summary>
            INVOICE_ACCOUNT_COLLECTION = 5,
        }

        /// <summary>
        /// Only the three invoice kinds get a sub type. Any other value, such as Receipt, FoodCard
        /// or a despatch kind, gives NOT_RELATED.
        /// </summary>
        public static Edata.Floppy.DataModel.ENUM_SUB_DOCUMENT_TYPE GetSubDocumentType(ReceiptType receiptType)
        {
            switch (receiptType)
            {
                case ReceiptType.Invoice:
                    return Edata.Floppy.DataModel.ENUM_SUB_DOCUMENT_TYPE.INVOICE;
                case ReceiptType.EInvoice:
                    return Edata.Floppy.DataModel.ENUM_SUB_DOCUMENT_TYPE.E_INVOICE;
                case ReceiptType.EArciveInvoice:
                    return Edata.Floppy.DataModel.ENUM_SUB_DOCUMENT_TYPE.E_ARCHIVE_INVOICE;
                default:
                    return Edata.Floppy.DataModel.ENUM_SUB_DOCUMENT_TYPE.NOT_RELATED;
            }
        }

        /// <summary>
        /// All three invoice kinds give DOCTYPE_RETAIL_INVOICE, and the despatch kinds give
        /// DOCTYPE_RECEIPT like any unlisted value. For example, EInvoice gives
        /// DOCTYPE_RETAIL_INVOICE here and E_INVOICE from GetSubDocumentType, and only the sub type
        /// tells the invoices apart.
        /// </summary>
        public static ENUM_DOCUMENT_TYPE GetDocumentType(ReceiptType receiptType)
        {
            switch (receiptType)
            {
                case ReceiptType.Receipt:
                    return ENUM_DOCUMENT_TYPE.DOCTYPE_RECEIPT;
                case ReceiptType.Invoice:
                    return ENUM_DOCUMENT_TYPE.DOCTYPE_RETAIL_INVOICE;
                case ReceiptType.EInvoice:
                    return ENUM_DOCUMENT_TYPE.DOCTYPE_RETAIL_INVOICE;
                case ReceiptType.EArciveInvoice:
                    return ENUM_DOCUMENT_TYPE.DOCTYPE_RETAIL_INVOICE;
                case ReceiptType.FoodCard:
                    return ENUM_DOCUMENT_TYPE.DOCTYPE_SALE_FOODSTAMP;
                case ReceiptType.Despatch:
                    return ENUM_DOCUMENT_TYPE.DOCTYPE_RECEIPT;
                case ReceiptType.EDespatch:
                    return ENUM_DOCUMENT_TYPE.DOCTYPE_RECEIPT;
                case ReceiptType.EArchiveDespatch:
                    return ENUM_DOCUMENT_TYPE.DOCTYPE_RECEIPT;
                default:
                    return ENUM_DOCUMENT_TYPE.DOCTYPE_RECEIPT;
            }
        }

        /// <summary>
        /// Other is sent as a discount slip, and any unlisted value is sent as cash.
        /// </summary>
        public static ENUM_PAYMENT_TYPE GetPaymentType(PaymentType paymentType)
        {
            switch (paymentType)
            {
                case PaymentType.CreditCard:
                    return ENUM_PAYMENT_TYPE.ENUM_PAYMENT_TYPE_CC;
                case PaymentType.FoodCard:
                    return ENUM_PAYMENT_TYPE.ENUM_PAYMENT_TYPE_FOODSTAMP;
                case PaymentType.Cash:
                    return ENUM_PAYMENT_TYPE.ENUM_PAYMENT_TYPE_CASH;
                case PaymentType.Other:
                    return ENUM_PAYMENT_TYPE.ENUM_PAYMENT_TYPE_DISCOUNT_SLIP;
                default:
                    return ENUM_PAYMENT_TYPE.ENUM_PAYMENT_TYPE_CASH;
            }
        }

        /// <summary>
        /// This is not an exact inverse of the overload above, because both FOODSTAMP and TICKET
        /// come back as FoodCard. A TICKET payment that is read back and sent again becomes
        /// FOODSTAMP, and any unlisted register type reads as Cash.
        /// </summary>
        public static PaymentType GetPaymentType(ENUM_PAYMENT_TYPE  paymentType)
        {
            switch (paymentType)
            {
                case ENUM_PAYMENT_TYPE.ENUM_PAYMENT_TYPE_CC:
                    return PaymentType.CreditCard;
                case ENUM_PAYMENT_TYPE.ENUM_PAYMENT_TYPE_FOODSTAMP:
                    return PaymentType.FoodCard;
                case ENUM_PAYMENT_TYPE.ENUM_PAYMENT_TYPE_TICKET:
                    return PaymentType.FoodCard;
                case ENUM_PAYMENT_TYPE.ENUM_PAYMENT_TYPE_CASH:
                    return PaymentType.Cash;
                case ENUM_PAYMENT_TYPE.ENUM_PAYMENT_TYPE_DISCOUNT_SLIP:
                    return PaymentType.Other;
                default:
                    return PaymentType.Cash;
            }
        }

        /// <summary>
        /// Copies each VAT in input order. For example, ten VATs give entries for the first eight,
        /// and the last two are dropped with no error.
        /// </summary>
        public static List<VatEntry> Vat(List<Abstract.Vat> vats)
        {
            List<VatEntry> Vat = new List<VatEntry>();
            foreach (var item in vats)
            {
                Vat.Add(new VatEntry{
                    iVatId = item.Id,
                    decVatRate = item.VatRate,
                    bIsUsed = item.IsUsed
                });
            }
            if(Vat.Count > 8)
            {
                return Vat.Take(8).ToList();
            }
            return Vat;
        }

        /// <summary>
        /// Each department's VAT id is looked up in cashRegisterVats. If two entries share a rate,
        /// the first one's id is used.
        /// </summary>
        public static List<DepartmentEntry> Departman(List<Abstract.Departman> departmen,List<VatEntry> cashRegisterVats)
        {
            List<DepartmentEntry> __Departmen = new List<DepartmentEntry>();
            foreach (var item in departmen)
            {
                // iVatId is found by exact rate equality; a department whose rate is not in
                // cashRegisterVats, e.g. one cut off past the eighth VAT entry, gets 0. iVatRate
                // truncates, so 18.5 becomes 18.
                __Departmen.Add(new DepartmentEntry()
                {
                    iDepartmentId = item.Id,
                    strName = item.Name,
                    decPrice = (double)item.Price,
                    decPriceLimitation =(double) item.PriceLimitation,
                    bIsUsed = item.IsUsed,
                    iVatRate = (int)item.Vat.VatRate,
                    iVatId = cashRegisterVats.Where(x=>x.decVatRate == (double)item.Vat.VatRate).FirstOrDefault()?.iVatId ?? 0,
                });
            }
            // The cut comes after every department is mapped, so only the first eight in input
            // order are returned.
            if(__Departmen.Count > 8)
            {
                return __Departmen.Take(8).ToList();
            }
            return __Departmen;
        }

    }
}
