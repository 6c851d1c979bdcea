/*
 * Plain data classes whose property names are the JSON keys exchanged with the device: request
 * payloads for pairing, adding items, opening an invoice receipt and paying, then the pairing
 * reply and the record the app keeps on disk. Money is held in long integers counted in kuruş,
 * filled through LandedorMapper.Kurus, and the invoice amounts are nullable so they can be left
 * unset. LandedorPairData carries the device's reply, and LandedorPairing adds the device IP and
 * is the shape LandedorPairingStore reads and writes.
 */
using System.Collections.Generic;
using Extensions;

namespace CashRegister.Landedor
{
    // ------------------------------------------------------------------
    // Cihaza gidenler
    // ------------------------------------------------------------------
    public class LandedorPairRequest
    {
        public string deviceName { get; set; }
        public string macAddress { get; set; }
    }

    public class LandedorAddItemData
    {
        /// <summary>
        /// Starts as an empty list, so items can be added without a null check.
        /// </summary>
        public List<LandedorItem> item { get; set; } = new List<LandedorItem>();
    }

    public class LandedorItem
    {
        public string itemId { get; set; }
        /// <summary>Boşsa null bırakılır.</summary>
        public string receiptId { get; set; }
        public int departmentNo { get; set; }
        public int vat { get; set; }
        public string name { get; set; }
        /// <summary>
        /// Unit price in kuruş, which SetItems computes as the discounted line total divided by the
        /// quantity and rounded.
        /// </summary>
        public long price { get; set; }
        /// <summary>
        /// Kept decimal so fractional quantities pass through; SetItems sends 1 here when the
        /// receipt line has zero quantity.
        /// </summary>
        public decimal quantity { get; set; }
        public int quantityUnit { get; set; }
        public int pluNo { get; set; }
        public string barcode { get; set; }
    }

    public class LandedorOpenReceiptData
    {
        public LandedorInvoice invoice { get; set; }
    }

    public class LandedorInvoice
    {
        public string docType { get; set; }
        public string serialNo { get; set; }
        public string invoiceOrderNo { get; set; }
        public string nationalId { get; set; }
        public string taxId { get; set; }
        /// <summary>
        /// Nullable so the amount can stay unset; MapInvoice always leaves it null.
        /// </summary>
        public long? invoiceAmount { get; set; }
        public string company { get; set; }
        public string subscriberNo { get; set; }
        public string invoiceDateTime { get; set; }
        public long? commissionAmount { get; set; }
    }

    public class LandedorPaymentData
    {
        public string orderNo { get; set; }
        public LandedorInvoiceRef invoice { get; set; }
        public List<LandedorPaymentLine> payments { get; set; } = new List<LandedorPaymentLine>();
    }

    /// <summary>payment.invoice — yalnızca belge tipini taşır.</summary>
    public class LandedorInvoiceRef
    {
        public string docType { get; set; }
    }

    public class LandedorPaymentLine
    {
        public long price { get; set; }
        /// <summary>
        /// Numeric value of the device payment code chosen by PaymentTypeCode.
        /// </summary>
        public int type { get; set; }
        public string acquireId { get; set; }
        /// <summary>
        /// Set by MapPayment to the paid amount plus GivenAmount when that is positive, in kuruş.
        /// </summary>
        public long inputAmount { get; set; }
    }

    // ------------------------------------------------------------------
    // Cihazdan gelenler + app'in eşleme kaydı
    // ------------------------------------------------------------------
    public class LandedorPairData
    {
        public string rootCAPEM { get; set; }
        public string reconnectUrl { get; set; }
        public string pairingId { get; set; }
        public string deviceSerial { get; set; }
    }

    /// <summary>landedor_&lt;ip&gt;.json içindeki eşleme kaydı.</summary>
    public class LandedorPairing
    {
        public string reconnectUrl { get; set; }
        public string rootCAPEM { get; set; }
        public string pairingId { get; set; }
        public string deviceSerial { get; set; }
        public string ip { get; set; } // eşleştiği cihaz (log için)
    }
}
