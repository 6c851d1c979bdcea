/*
 * Holds the receipt and device options that DetailSetApi writes as a single object: lists of head
 * and foot lines, exchanges, cashiers and extra payment types, plus limits, flags and
 * special-barcode strings. OtherPayType and LineInfo are small id-and-text records used inside
 * those lists. Each class has a public parameterless constructor and a get/set property for each
 * field, so an instance can be built empty and filled property by property. The constructor
 * creates the lists empty, so a new instance never returns a null list, although the setters
 * accept null.
 */
using System.Collections.Generic;

namespace Settings
{
    public class OtherPayType
    {
        private int id = 0;
        private string name = "";

        public OtherPayType() { }
        public OtherPayType(int id, string name)
        {
            this.id = id;
            this.name = name;
        }

        public int Id
        {
            get { return id; }
            set { id = value; }
        }
        public string Name
        {
            get { return name; }
            set { name = value; }
        }
    }

    /// <summary>
    /// One numbered text line. SaveHeadLine finds head lines by LineNo, but nothing here keeps
    /// LineNo values unique or ordered.
    /// </summary>
    public class LineInfo
    {
        private int lineNo = 0;
        private string lineText = "";

        public LineInfo() { }
        public LineInfo(int lineNo, string lineText) 
        {
            this.lineNo= lineNo;
            this.lineText = lineText;
        }

        public int LineNo
        {
            get { return lineNo; }
            set { lineNo = value; }
        }
        public string LineText
        {
            get { return lineText; }
            set { lineText = value; }
        }
    }

    public class OtherSettings
    {
        private List<LineInfo> headLines;
        private List<Exchange> exchanges;
        private List<Cashier> cashiers;
        private List<OtherPayType> otherPayments;
        private List<LineInfo> footLines;
        /// <summary>
        /// Any value never assigned through its property keeps these starting values.
        /// </summary>
        private decimal receiptLimit = 850.00M;
        private int printerQuality = 3;
        private bool stockControl = false;
        private bool openDrawerOnPay = false;
        private bool printPluBarkodOnSale = false;
        private bool printInvoiceMerhantCopy = false;

        private int defaultDiscount = 5;
        private int defaultSurcharge = 5;

        private string specialBarcodeScale = "";
        private string specialBarcodeAmount = "";
        private string specialBarcodeCount = "";

        public OtherSettings()
        {
            // Creating every list here lets SaveHeadLine call FindIndex and Add on HeadLines
            // without a null check.
            headLines = new List<LineInfo>();
            exchanges = new List<Exchange>();
            cashiers = new List<Cashier>();
            otherPayments = new List<OtherPayType>();
            footLines = new List<LineInfo>();
        }

        public List<LineInfo> HeadLines 
        {
            get { return headLines; }
            // The setter swaps the list object itself, so code still holding the old list no
            // longer sees changes made through this property.
            set { headLines = value; }
        }
        public List<Exchange> Exchanges 
        {
            get { return exchanges; }
            set { exchanges = value; }
        }
        public List<Cashier> Cashiers 
        {
            get { return cashiers; }
            set { cashiers = value; }
        }
        public List<OtherPayType> OtherPayments 
        {
            get { return otherPayments; }
            set { otherPayments = value; }
        }
        public List<LineInfo> FootLines 
        {
            get { return footLines; }
            set { footLines = value; }
        }
        public decimal ReceiptLimit 
        {
            get { return receiptLimit; }
            set { receiptLimit = value; }
        }
        public int PrinterQuality 
        {
            get { return printerQuality; }
            set { printerQuality = value; }
        }
        public int DefaultDiscount
        {
            get { return defaultDiscount; }
            set { defaultDiscount = value; }
        }
        public int DefaultSurcharge
        {
            get { return defaultSurcharge; }
            set { defaultSurcharge = value; }
        }
        public bool StockControl
        {
            get { return stockControl; }
            set { stockControl = value; }
        }
        public bool OpenDrawerOnPay
        {
            get { return openDrawerOnPay; }
            set { openDrawerOnPay = value; }
        }
        public bool PrintPluBarkodOnSale
        {
            get { return printPluBarkodOnSale; }
            set { printPluBarkodOnSale = value; }
        }
        public bool PrintInvoiceMerhantCopy
        {
            get { return printInvoiceMerhantCopy; }
            set { printInvoiceMerhantCopy = value; }
        }

        /// <summary>
        /// The three special-barcode strings start empty, and nothing in this class checks their
        /// content.
        /// </summary>
        public string SpecialBarcodeScale
        {
            get { return specialBarcodeScale; }
            set { specialBarcodeScale = value; }
        }
        public string SpecialBarcodeAmount
        {
            get { return specialBarcodeAmount; }
            set { specialBarcodeAmount = value; }
        }
        public string SpecialBarcodeCount
        {
            get { return specialBarcodeCount; }
            set { specialBarcodeCount = value; }
        }
    }
}
