/*
 * Defines the option blocks and line types a sale is built from: invoice, service and tax-free
 * details, exchange and other payments, sold items with their adjustment, and a cancel record
 * built from a sold item. Most of these are plain holders with empty-string or zero defaults.
 * TransactionItem keeps its core values behind read-only XmlIgnore properties that only its
 * constructors set. Each constructor chains to a simpler one and then overwrites the item type, so
 * the last assignment decides between SectionSale, SaleByPluNo and NewPluSale. Serialization
 * properties with setters over the same fields carry those values through XML.
 */
using System.Xml.Serialization;

namespace IntegrationCore
{
    public class InvoiceDetails
    {
        public InvoiceDetails () { }

        /// <summary>
        /// The third argument is stored in invoiceNr and exposed as InvoiceNr.
        /// </summary>
        public InvoiceDetails(
            string ssnNumber, string invoiceSerial,
            string invoiceNumber)
        {
            this.ssnNumber = ssnNumber;
            this.invoiceSerial = invoiceSerial;
            invoiceNr = invoiceNumber;
        }
              

        private string ssnNumber = "";
        public string SsnNumber
        {
            get { return ssnNumber; }
            set { ssnNumber = value; }
        }

        private string invoiceSerial = "";
        public string InvoiceSerial
        {
            get { return invoiceSerial; }
            set { invoiceSerial = value; }
        }

        private string invoiceNr = "";
        public string InvoiceNr
        {
            get { return invoiceNr; }
            set { invoiceNr = value; }
        }
    }

    /// <summary>
    /// The parameterless constructor is internal, so code outside the assembly must supply the
    /// amount, serial and firm name together. The serial and firm name are then read-only through
    /// SerialNumber and FirmName.
    /// </summary>
    public class ServiceDetails
    {
        private decimal transferAmount = 0.00m;

        internal ServiceDetails()
        {

        }
        public ServiceDetails(decimal transferringAmount,
            string serial, string firm)
        {
            transferAmount = transferringAmount;
            serialNumber = serial;
            firmName = firm;
        }

        public decimal TransferringAmount
        {
            get { return transferAmount; }
            set { transferAmount = value; }
        }

        private string serialNumber = "";
        [XmlIgnore]
        public string SerialNumber
        {
            get { return serialNumber; }
        }

        private string firmName = "";
        [XmlIgnore]
        public string FirmName
        {
            get { return firmName; }
        }

        /// <summary>
        /// Writes the same field SerialNumber reads, so assigning here changes what SerialNumber
        /// returns; SerializationFirmName does the same for FirmName.
        /// </summary>
        public string SerializationSerialNumber
        {
            get { return serialNumber; }
            set { serialNumber = value; }
        }

        public string SerializationFirmName
        {
            get { return firmName; }
            set { firmName = value; }
        }
    }

    /// <summary>
    /// Passenger data. The internal parameterless constructor leaves outside code with the
    /// five-argument constructor, although each field keeps a public setter.
    /// </summary>
    public class TaxFreeDetails
    {
        internal TaxFreeDetails()
        {
            
        }
        /// <summary>
        /// Mind the argument order: the surname comes last, after the passport number, not next to
        /// the name.
        /// </summary>
        public TaxFreeDetails(string passengerName,
            string passengerAddress, string passengerCountry,
            string passportNo, string passengerSurname)
        {
            this.passengerName = passengerName;
            this.passengerAddress = passengerAddress;
            this.passengerCountry = passengerCountry;
            this.passportNo = passportNo;
            this.passengerSurname = passengerSurname;
        }

        
        private string passengerName = "";
        public string PassengerName
        {
            get { return passengerName; }
            set { passengerName = value; }
        }

        private string passengerSurname = "";
        public string PassengerSurname
        {
            get { return passengerSurname; }
            set { passengerSurname = value; }
        }
        
        private string passengerAddress = "";
        public string PassengerAddress
        {
            get { return passengerAddress; }
            set { passengerAddress = value; }
        }

        private string passengerCountry = "";
        public string PassengerCountry
        {
            get { return passengerCountry; }
            set { passengerCountry = value; }
        }

        private string passportNo = "";
        public string PassportNo
        {
            get { return passportNo; }
            set { passportNo = value; }
        }
    }
    /// <summary>
    /// A currency id with an amount, both 0 by default.
    /// </summary>
    public class ExchangePayment
    {
        private int currencyId = 0;
        private decimal amount = 0.0M;

        public ExchangePayment() { }

        /// <summary>
        /// The index argument is stored as CurrencyId.
        /// </summary>
        public ExchangePayment(int index, decimal amount)
        {
            currencyId = index;
            this.amount = amount;
        }

        public int CurrencyId
        {
            get { return currencyId; }
            set { currencyId = value; }
        }

        public decimal Amount
        {
            get { return amount; }
            set { amount = value; }
        }
    }

    /// <summary>
    /// An id with an amount, both starting at 0.
    /// </summary>
    public class OtherPayment
    {
        private int id = 0;
        public int Id
        {
            get { return id; }
            set { id = value;}
        }

        private decimal amount = 0.00M;
        public decimal Amount
        {
            get { return amount; }
            set { amount = value; }
        }

        public OtherPayment() { }
        public OtherPayment(int id, decimal amount)
        {
            this.id = id;
            this.amount = amount;
        }
    }

    /// <summary>
    /// The parameterless constructor is internal, so outside code must use one of the typed
    /// constructors, whose chain fixes ItemType.
    /// </summary>
    public class TransactionItem
    {
        internal TransactionItem()
        { 
        }

        /// <summary>
        /// Holds SaleItemType's default value until a constructor sets it; the parameterless
        /// constructor never does.
        /// </summary>
        private SaleItemType itemType;
        private int pluNo;
        private int sectionId;
        private string productName = "";
        private decimal quantity = 0.000M;
        private decimal unitPrice = 0.00M;
        private Adjustment itemAdj=new Adjustment();
        private string prdDesc = "";
        /// <summary>
        /// Starts true for every constructor; only the IsWeighable setter changes it.
        /// </summary>
        private bool isWeighable = true;

        /// <summary>
        /// Stays empty unless a barcode constructor receives a non-empty barcode.
        /// </summary>
        private string productBarcode = "";

        /// <summary>
        /// These Serialization properties write the same fields that the read-only XmlIgnore
        /// properties below expose, so values set here show in ItemType, PluNo and the rest.
        /// </summary>
        public SaleItemType SerializationItemType
        {
            get { return itemType; }
            set { itemType = value; }
        }

        public int SerializationPluNo
        {
            get { return pluNo; }
            set { pluNo = value; }
        }

        public int SerializationSectionId
        {
            get { return sectionId; }
            set { sectionId = value; }
        }

        public string SerializationProductName
        {
            get { return productName; }
            set { productName = value; }
        }

        public decimal SerializationQuantity
        {
            get { return quantity; }
            set { quantity = value; }
        }

        public decimal SerializationUnitPrice
        {
            get { return unitPrice; }
            set { unitPrice = value; }
        }

        public bool IsWeighable
        {
            get { return isWeighable; }
            set { isWeighable = value; }
        }

        /// <summary>
        /// Starts as a new Adjustment with value 0; the setter may replace it with any instance,
        /// including null.
        /// </summary>
        public Adjustment ItemAdjustment
        {
            get { return itemAdj; }
            set { itemAdj = value; }
        }

        /// <summary>
        /// Base of the constructor chain: section number, quantity and price, typed SectionSale,
        /// with pluNo left at 0.
        /// </summary>
        public TransactionItem(int sectionNo, decimal quantity,
            decimal unitPrice)
        {
            sectionId = sectionNo;
            this.quantity = quantity;
            this.unitPrice = unitPrice;
            itemType = SaleItemType.SectionSale;
        }

        /// <summary>
        /// Like the base constructor but also stores desc. It does not chain, so it repeats the
        /// base assignments itself.
        /// </summary>
        public TransactionItem(
            int sectionNo, string desc, decimal quantity, decimal unitPrice)
        {
            sectionId = sectionNo;
            this.quantity = quantity;
            this.unitPrice = unitPrice;
            prdDesc = desc;
            itemType = SaleItemType.SectionSale;
        }

        /// <summary>
        /// Runs the base constructor with the section, then sets pluNo and retypes to SaleByPluNo.
        /// For example, arguments (12, 3, 2, 5) give section 3, PLU 12, quantity 2, price 5 and
        /// type SaleByPluNo.
        /// </summary>
        public TransactionItem(
            int pluNo, int pluSection, decimal quantity, decimal unitPrice) :
            this(pluSection, quantity, unitPrice)
        {
            this.pluNo = pluNo;
            itemType = SaleItemType.SaleByPluNo;
        }

        /// <summary>
        /// Chains through the PLU constructor and the base, then sets the product name and ends as
        /// NewPluSale, the last assignment in the chain.
        /// </summary>
        public TransactionItem(
            int pluNo, int pluSection, 
            decimal quantity, decimal unitPrice, string newPluName):
            this(pluNo, pluSection, quantity, unitPrice)
        {
            productName = newPluName;
            itemType = SaleItemType.NewPluSale;
        }

        /// <summary>
        /// Like the four-argument PLU constructor plus a description. Note that desc comes second
        /// here, before the section.
        /// </summary>
        public TransactionItem(
            int pluNo, string desc, int pluSection, decimal quantity, decimal unitPrice) :
            this(pluSection, quantity, unitPrice)
        {
            this.pluNo = pluNo;
            prdDesc = desc;
            itemType = SaleItemType.SaleByPluNo;
        }

         /// <summary>
         /// Chains to the four-argument PLU constructor, adds the name and desc, and ends as
         /// NewPluSale.
         /// </summary>
         public TransactionItem(int pluNo, string desc, 
            int pluSection, decimal quantity, decimal unitPrice, string newPluName):
            this(pluNo, pluSection, quantity, unitPrice)
        {
            productName = newPluName;
            prdDesc = desc;
            itemType = SaleItemType.NewPluSale;
        }

         /// <summary>
         /// The barcode is stored only when non-empty, so an empty one keeps the empty default. A
         /// null barcode throws on the length check.
         /// </summary>
         public TransactionItem(
            int pluNo, int pluSection,
            decimal quantity, decimal unitPrice, string newPluName, string barcode):
            this(pluNo, pluSection, quantity, unitPrice)
        {
            productName = newPluName;
            if (barcode.Length > 0)
                productBarcode = barcode;
            itemType = SaleItemType.NewPluSale;
        }

                 /// <summary>
                 /// Chains to the six-argument constructor with desc, so the type is already
                 /// NewPluSale, then applies the same barcode rule.
                 /// </summary>
                 public TransactionItem(int pluNo, string desc,
            int pluSection, decimal quantity, decimal unitPrice, string newPluName, string barcode) :
            this(pluNo, desc, pluSection, quantity, unitPrice, newPluName)
        {
            if(barcode.Length > 0)
                productBarcode = barcode;
        }

        [XmlIgnore]
        public SaleItemType ItemType
        {
            get { return itemType; }
        }

        [XmlIgnore]
        public int PluNo
        {
            get { return pluNo; }
        }

        [XmlIgnore]
        public int SectionId
        { 
            get { return sectionId; }
        }

        [XmlIgnore]
        public string ProductName
        {
            get { return productName; }
        }

        [XmlIgnore]
        public decimal Quantity
        {
            get { return quantity; }
        }

        [XmlIgnore]
        public decimal UnitPrice
        {
            get { return unitPrice; }
        }

        [XmlIgnore]
        public string PrdDescription
        {
            get { return prdDesc; }
        }

        [XmlIgnore]
        public string ProductBarcode
        {
            get { return productBarcode; }
        }

    }

    /// <summary>
    /// A typed value applied to an item. The parameterless constructor leaves the value at 0 and
    /// the type at AdjustmentType's default.
    /// </summary>
    public class Adjustment
    {
        public Adjustment() { }
        public Adjustment(AdjustmentType type, decimal adjValue)
        {
            adjustmentValue = adjValue;
            adjType = type;
        }

        private decimal adjustmentValue=0M;
        public decimal AdjustmentValue
        {
            get { return adjustmentValue; }
            set { adjustmentValue = value; }
        }

        private AdjustmentType adjType;
        public AdjustmentType AdjType
        {
            get { return adjType; }
            set { adjType = value; }
        }
    }

    /// <summary>
    /// A settable copy of a sold item's identity and amounts.
    /// </summary>
    public class ItemCancel
    {
        private int id;
        public int Id
        {
            get { return id; }
            set { id = value; }
        }

        private string name = "";
        public string Name
        {
            get { return name; }
            set { name = value; }
        }

        private decimal quantity = 0.000M;
        public decimal Quantity
        {
            get { return quantity; }
            set { quantity = value; }
        }

        private decimal unitPrice = 0.00M;
        public decimal UnitPrice
        {
            get { return unitPrice; }
            set { unitPrice = value; }
        }

        private SaleItemType itemType;
        public SaleItemType ItemType
        {
            get { return itemType; }
            set { itemType = value; }
        }

        /// <summary>
        /// Id takes SectionId for a SectionSale item and PluNo for any other type: a section-3 sale
        /// gives 3, while PLU 12 in section 3 gives 12. Name comes from ProductName, which only the
        /// NewPluSale constructors or SerializationProductName fill, so other items yield an empty
        /// name. The description, barcode and adjustment are not copied, and a null item throws.
        /// </summary>
        public ItemCancel(TransactionItem trnsItem)
        {
            id = trnsItem.ItemType == SaleItemType.SectionSale ? trnsItem.SectionId : trnsItem.PluNo;
            name = trnsItem.ProductName;
            quantity = trnsItem.Quantity;
            itemType = trnsItem.ItemType;
            unitPrice = trnsItem.UnitPrice;
        }
    }
}
