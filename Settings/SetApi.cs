/*
 * Keeps a set of point-of-sale settings in four XML files: VAT groups, sections, products, and one
 * mixed record holding cashiers, receipt head and foot lines, exchange rates, extra payment types
 * and flags. They are loaded once into a single shared SetApi. Getters hand out the live in-memory
 * objects. Each SaveAll method checks a count limit, keeps only entries whose number is within
 * range, replaces the list, then rewrites that table's whole file through Utils and returns 0 or
 * -1. The cashier, line, exchange and payment savers and SetOtherSettings all write the same file,
 * so each one also stores the current values of the others.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;
using System.IO;
using System.Data.OleDb;

namespace Settings
{
    /// <summary>
    /// Every getter and saver works on the four table objects built in the constructor. Since
    /// Instance always returns the same object, a save made anywhere is seen by every later read.
    /// </summary>
    public class SetApi
    {
        /// <summary>
        /// Relative file names, so they resolve against the process's current directory when
        /// StreamReader and StreamWriter open them.
        /// </summary>
        internal const string PATH_VAT = "VatGroups.xml";
        internal const string PATH_SEC = "Sections.xml";
        internal const string PATH_PRD = "Products.xml";
        internal const string PATH_OTH = "OtherSettings.xml";

        /// <summary>
        /// Each limit is used twice by the savers: as the largest allowed list length and as the
        /// largest entry number kept. For example, with 8 sections, a list of 9 is refused
        /// outright, while an entry numbered 9 in a shorter list is left out.
        /// </summary>
        internal const int MAX_SECTION_COUNT = 8;
        internal const int MAX_VATGRP_COUNT = 8;
        internal const int MAX_HEADLINE_COUNT = 9;
        internal const int MAX_PLU_COUNT = 100000;
        internal const int MAX_FOOTLINE_COUNT = 5;
        internal const int MAX_CASHIER_COUNT = 128;
        internal const int MAX_EXCHANGE_COUNT = 4;
        internal const int MAX_OTHER_PAYMENT_COUNT = 4;

        /// <summary>
        /// Set on the first call to Instance and never cleared, so the files are read only once per
        /// process.
        /// </summary>
        private static SetApi thisIstance;

        /// <summary>
        /// Never null after the constructor, because each table that fails to load is replaced by
        /// defaults. The getters below therefore dereference them without checks.
        /// </summary>
        VatTable vatTable;
        SectionTable sectTable;
        ProductTable prdTable;
        OtherSettings otherSettings;

        /// <summary>
        /// Each table is read from its XML file; a missing or unreadable file gives null, and only
        /// that table is replaced by defaults, written back only when its file does not exist, so
        /// the other files stay untouched.
        /// </summary>
        private SetApi() 
        {
            this.vatTable = (VatTable)Utils.LoadFromXml(PATH_VAT, typeof(VatTable));
            this.sectTable = (SectionTable)Utils.LoadFromXml(PATH_SEC, typeof(SectionTable));
            this.prdTable = (ProductTable)Utils.LoadFromXml(PATH_PRD, typeof(ProductTable));
            this.otherSettings = (OtherSettings)Utils.LoadFromXml(PATH_OTH, typeof(OtherSettings));

            // Default VAT groups 1, 2 and 3 with rates 0, 1 and 8, written at once when the file
            // is missing so the next start loads them from disk.
            if (this.vatTable == null)
            {
                this.vatTable = new VatTable();
                this.vatTable.Version = "001";
                this.vatTable.VatGroups.Add(new VatGroup(1, 0));
                this.vatTable.VatGroups.Add(new VatGroup(2, 1));
                this.vatTable.VatGroups.Add(new VatGroup(3, 8));
                if (!File.Exists(PATH_VAT))
                    Utils.SerializeToXml(PATH_VAT, typeof(VatTable), this.vatTable);
            }

            // Same pattern as the VAT defaults: four sections built in memory, and the file is
            // written only if it does not exist.
            if (this.sectTable == null)
            {
                this.sectTable = new SectionTable();
                this.sectTable.Version = "001";
                this.sectTable.Sections.Add(new Section(1, 1, "KISIM 1", 1.25m ));
                this.sectTable.Sections.Add(new Section(2, 2, "KISIM 2", 2.35m ));
                this.sectTable.Sections.Add(new Section(3, 3, "KISIM 3", 3.85m ));
                this.sectTable.Sections.Add(new Section(4, 4, "KISIM 4", 4.98m ));
                if (!File.Exists(PATH_SEC))
                    Utils.SerializeToXml(PATH_SEC, typeof(SectionTable), this.sectTable);
            }

            if (this.prdTable == null)
            {
                this.prdTable = new ProductTable();
                this.prdTable.Version = "001";
                this.prdTable.Products.Add(new Product(1, "ELMA", 3, "12345", 12.30m, 256m, true));
                if (!File.Exists(PATH_PRD))
                    Utils.SerializeToXml(PATH_PRD, typeof(ProductTable), this.prdTable);
            }

            if (this.otherSettings == null)
            {
                this.otherSettings = new OtherSettings();
                this.otherSettings.Cashiers.Add(new Cashier(1, "KASİYER 01", "1111"));
                this.otherSettings.Cashiers.Add(new Cashier(2, "KASİYER 02", "2222"));
                this.otherSettings.ReceiptLimit = 850.00m;
                this.otherSettings.DefaultDiscount = 5;
                this.otherSettings.DefaultSurcharge = 5;
                this.otherSettings.PrinterQuality = 3;
                this.otherSettings.Exchanges.Add(new Exchange(1, "USD", 2.65m));
                this.otherSettings.Exchanges.Add(new Exchange(2, "EURO", 2.92m));
                this.otherSettings.HeadLines.Add(new LineInfo(1, "FİŞ BAŞLIĞI 1"));
                this.otherSettings.HeadLines.Add(new LineInfo(2, "FİŞ BAŞLIĞI 2"));
                this.otherSettings.HeadLines.Add(new LineInfo(3, "FİŞ BAŞLIĞI 3"));
                this.otherSettings.HeadLines.Add(new LineInfo(9, "12345678901"));
                this.otherSettings.FootLines.Add(new LineInfo(1, "FİŞ SONU 1"));
                this.otherSettings.FootLines.Add(new LineInfo(2, "FİŞ SONU 2"));
                this.otherSettings.FootLines.Add(new LineInfo(3, "FİŞ SONU 3"));
                this.otherSettings.OtherPayments.Add(new OtherPayType(1, "BANKAÇEKi"));
                this.otherSettings.OtherPayments.Add(new OtherPayType(2, "SENET"));

                if (!File.Exists(PATH_OTH))
                    Utils.SerializeToXml(PATH_OTH, typeof(OtherSettings), this.otherSettings);
            }
        }

        /// <summary>
        /// Lazily builds the single instance: the first call runs the constructor and its file
        /// loads, and later calls return that same object.
        /// </summary>
        public static SetApi Instance()
        {
            if (thisIstance == null)
            {
                thisIstance = new SetApi();
            }
            return thisIstance;
        }

        /// <summary>
        /// Hands the setup screens a DetailSetApi over the same tables, so its saves and this
        /// instance's getters see one set of settings.
        /// </summary>
        public DetailSetApi GetDetailSetApi()
        {
            return new DetailSetApi(this.vatTable, this.sectTable, this.prdTable, this.otherSettings);
        }

        /// <summary>
        /// These getters return the stored list itself, not a copy, so a caller that edits it
        /// changes what every other reader sees. The change reaches disk only when the matching
        /// save method is called.
        /// </summary>
        public List<Product> GetAllProducts()
        {
            return this.prdTable.Products;
        }

        public List<Section> GetAllSections()
        {
            return this.sectTable.Sections;
        }

        public List<VatGroup> GetAllVatgroups()
        {
            return this.vatTable.VatGroups;
        }

        public List<LineInfo> GetAllHeadLines()
        {
            return this.otherSettings.HeadLines;
        }

        public List<LineInfo> GetAllFootLines()
        {
            return this.otherSettings.FootLines;
        }

        public List<Exchange> GetAllExchanges()
        {
            return this.otherSettings.Exchanges;
        }

        public List<OtherPayType> GetAllOtherPayments()
        {
            return this.otherSettings.OtherPayments;
        }

        public List<Cashier> GetAllCashiers()
        {
            return this.otherSettings.Cashiers;
        }

        /// <summary>
        /// Returns 0 on success and -1 when the list is longer than the limit or the file cannot be
        /// written; version is stored as its plain decimal text, so 5 becomes "5", not "005".
        /// </summary>
        public int SaveAllProducts(List<Product> products, int version)
        {
            int errorCode = 0;

            // Each stage runs only while errorCode is still 0. A list over MAX_PLU_COUNT therefore
            // returns -1 before memory or the file is touched.
            if (errorCode == 0)
            {
                if (products.Count > MAX_PLU_COUNT)
                    errorCode = -1;
            }
            if (errorCode == 0)
            {
                // The caller's list is stored as given, with no per-entry number filter, unlike
                // the other savers.
                this.prdTable.Products = products;
                this.prdTable.Version = string.Format("{0}", version);
            }
            if (errorCode == 0)
            {
                // The result of SerializeToXml is returned, so a failed write returns -1 while
                // memory already holds the new list.
                errorCode = Utils.SerializeToXml(PATH_PRD, typeof(ProductTable), this.prdTable);
            }
            return errorCode;            
        }

        public int SaveAllSections(List<Section> sections, int version)
        {
            int errorCode = 0;

            if (errorCode == 0)
            {
                if (sections.Count > MAX_SECTION_COUNT)
                    errorCode = -1;
            }
            if (errorCode == 0)
            {
                // Starting a new list (the caller may pass back the live one from GetAllSections)
                // and copying only entries with SectionId up to MAX_SECTION_COUNT means
                // out-of-range sections are dropped silently while the call still returns 0.
                this.sectTable.Sections = new List<Section>();
                for (int i = 0; i < sections.Count; i++)
                {
                    // Example: sections numbered 1, 2 and 9 are passed with version 3. The count
                    // of 3 passes the limit, only 1 and 2 are kept, the version becomes "3", and
                    // the result is whatever the file write returns.
                    if (sections[i].SectionId <= MAX_SECTION_COUNT)
                        this.sectTable.Sections.Add(sections[i]);
                }
                this.sectTable.Version = string.Format("{0}", version);
            }
            if (errorCode == 0)
            {
                errorCode = Utils.SerializeToXml(PATH_SEC, typeof(SectionTable), this.sectTable);
            }
            return errorCode;            
        }

        /// <summary>
        /// Works like SaveAllSections. Nine groups give -1 with nothing changed, while groups
        /// numbered 1, 4 and 12 are saved as 1 and 4, and the call returns 0 if the write succeeds.
        /// </summary>
        public int SaveAllVatgroups(List<VatGroup> vatGroups, int version)
        {
            int errorCode = 0;

            if (errorCode == 0)
            {
                if (vatGroups.Count > MAX_VATGRP_COUNT)
                    errorCode = -1;
            }
            if (errorCode == 0)
            {
                this.vatTable.VatGroups = new List<VatGroup>();
                for (int i = 0; i < vatGroups.Count; i++)
                {
                    if (vatGroups[i].VatGrpNo <= MAX_VATGRP_COUNT)
                        this.vatTable.VatGroups.Add(vatGroups[i]);
                }
                this.vatTable.Version = string.Format("{0}", version);
            }
            if (errorCode == 0)
            {
                errorCode = Utils.SerializeToXml(PATH_VAT, typeof(VatTable), this.vatTable);
            }
            return errorCode;           
        }

        /// <summary>
        /// Unlike the table savers, there is no version. The count check comes first, and when it
        /// fails the method returns -1 without reaching the file write.
        /// </summary>
        public int SaveAllHeadLines(List<LineInfo> lines)
        {
            int errorCode = 0;

            if (lines.Count > MAX_HEADLINE_COUNT)
                errorCode = -1;
            if (errorCode == 0)
            {
                this.otherSettings.HeadLines = new List<LineInfo>();
                for (int i = 0; i < lines.Count; i++)
                {
                    if (lines[i].LineNo <= MAX_HEADLINE_COUNT)
                        this.otherSettings.HeadLines.Add(lines[i]);
                }
                // Serializes the whole OtherSettings object, so cashiers, exchanges and the flags
                // are rewritten with their current in-memory values too.
                errorCode = Utils.SerializeToXml(PATH_OTH, typeof(OtherSettings), this.otherSettings);
            }
            return errorCode;           
        }

        /// <summary>
        /// Same steps as SaveAllHeadLines with a limit of 5: a sixth line in the list gives -1, and
        /// any line numbered above 5 is left out.
        /// </summary>
        public int SaveAllFootLines(List<LineInfo> lines)
        {
            int errorCode = 0;

            if (lines.Count > MAX_FOOTLINE_COUNT)
                errorCode = -1;
            if (errorCode == 0)
            {
                this.otherSettings.FootLines = new List<LineInfo>();
                for (int i = 0; i < lines.Count; i++)
                {
                    if (lines[i].LineNo <= MAX_FOOTLINE_COUNT)
                        this.otherSettings.FootLines.Add(lines[i]);
                }
                errorCode = Utils.SerializeToXml(PATH_OTH, typeof(OtherSettings), this.otherSettings);
            }
            return errorCode;           
        }

        /// <summary>
        /// Filters on Id against MAX_CASHIER_COUNT. A list of 129 cashiers is refused, and a
        /// cashier with Id 200 in a shorter list is left out.
        /// </summary>
        public int SaveAllCashiers(List<Cashier> cashiers)
        {
            int errorCode = 0;

            if (cashiers.Count > MAX_CASHIER_COUNT)
                errorCode = -1;
            if (errorCode == 0)
            {
                this.otherSettings.Cashiers = new List<Cashier>();
                for (int i = 0; i < cashiers.Count; i++)
                {
                    if (cashiers[i].Id <= MAX_CASHIER_COUNT)
                        this.otherSettings.Cashiers.Add(cashiers[i]);
                }
                errorCode = Utils.SerializeToXml(PATH_OTH, typeof(OtherSettings), this.otherSettings);
            }
            return errorCode;
        }

        /// <summary>
        /// Up to 4 exchanges, each needing an Id of at most 4, saved into the shared OtherSettings
        /// file.
        /// </summary>
        public int SaveAllExchanges(List<Exchange> exchanges)
        {
            int errorCode = 0;

            if (exchanges.Count > MAX_EXCHANGE_COUNT)
                errorCode = -1;
            if (errorCode == 0)
            {
                this.otherSettings.Exchanges = new List<Exchange>();
                for (int i = 0; i < exchanges.Count; i++)
                {
                    if (exchanges[i].Id <= MAX_EXCHANGE_COUNT)
                        this.otherSettings.Exchanges.Add(exchanges[i]);
                }
                errorCode = Utils.SerializeToXml(PATH_OTH, typeof(OtherSettings), this.otherSettings);
            }
            return errorCode;
        }

        /// <summary>
        /// Up to 4 payment types, each needing an Id of at most 4, saved into the shared
        /// OtherSettings file.
        /// </summary>
        public int SaveAllOtherPayments(List<OtherPayType> otherPayments)
        {
            int errorCode = 0;

            if (otherPayments.Count > MAX_OTHER_PAYMENT_COUNT)
                errorCode = -1;
            if (errorCode == 0)
            {
                this.otherSettings.OtherPayments = new List<OtherPayType>();
                for (int i = 0; i < otherPayments.Count; i++)
                {
                    if (otherPayments[i].Id <= MAX_OTHER_PAYMENT_COUNT)
                        this.otherSettings.OtherPayments.Add(otherPayments[i]);
                }
                errorCode = Utils.SerializeToXml(PATH_OTH, typeof(OtherSettings), this.otherSettings);
            }
            return errorCode;
        }

        /// <summary>
        /// Returns the first product, in list order, whose Name contains the text as a
        /// case-sensitive substring, or null when none does. Searching for "EL" finds the default
        /// "ELMA".
        /// </summary>
        public Product SearchProductByName(string name)
        {
            Product product = null;

            for (int i = 0; i < this.prdTable.Products.Count; i++)
            {
                if (this.prdTable.Products[i].Name.Contains(name))
                {
                    product = this.prdTable.Products[i];
                    break;
                }
            }
            return product;
        }

        /// <summary>
        /// Returns the first product whose barcode equals the given text, or null when none does.
        /// </summary>
        public Product SearchProductByBarcode(string barcode)
        {
            Product product = null;

            for (int i = 0; i < this.prdTable.Products.Count; i++)
            {
                // Exact match only; a product with a null barcode throws.
                if (this.prdTable.Products[i].Barcode.Equals(barcode))
                {
                    product = this.prdTable.Products[i];
                    break;
                }
            }
            return product;
        }

        /// <summary>
        /// Versions are kept as text. The default "001" converts to 1, and a version saved as 5
        /// reads back as 5. Convert.ToInt32 gives 0 for a null version and throws on text that is
        /// not a number.
        /// </summary>
        public int GetSectionVersion()
        {
            return Convert.ToInt32(this.sectTable.Version);
        }

        public int GetVatGroupVersion()
        {
            return Convert.ToInt32(this.vatTable.Version);
        }

        public int GetProductVersion()
        {
            return Convert.ToInt32(this.prdTable.Version);
        }

        public decimal GetReceiptLimit()
        {
            return this.otherSettings.ReceiptLimit;
        }

        public int GetDefaultDiscount()
        {
            return this.otherSettings.DefaultDiscount;
        }

        public int GetDefaultSurcharge()
        {
            return this.otherSettings.DefaultSurcharge;
        }

        public int GetPrinterQuality()
        {
            return this.otherSettings.PrinterQuality;
        }

        public bool GetStockControl()
        {
            return this.otherSettings.StockControl;
        }

        public bool GetOpenDrawerOnPay()
        {
            return this.otherSettings.OpenDrawerOnPay;
        }

        public bool GetPrintPluBarkodOnSale()
        {
            return this.otherSettings.PrintPluBarkodOnSale;
        }

        public bool GetPrintInvoiceMerhantCopy()
        {
            return this.otherSettings.PrintInvoiceMerhantCopy;
        }

        /// <summary>
        /// The setting is stored as text written by SetOtherSettings with four digits, for example
        /// "0012", which parses to 12. A null or non-numeric value makes Parse throw, and the
        /// method then returns 1000.
        /// </summary>
        public int GetSpecialBarcodeScale()
        {
            try
            {
                return Int32.Parse(this.otherSettings.SpecialBarcodeScale);
            }
            catch { }
            return 1000;
        }

        /// <summary>
        /// Same parse and fallback as GetSpecialBarcodeScale, applied to the amount setting.
        /// </summary>
        public int GetSpecialBarcodeAmount()
        {
            try
            {
                return Int32.Parse(this.otherSettings.SpecialBarcodeAmount);
            }
            catch { }
            return 1000;
        }

        /// <summary>
        /// Same parse and fallback as GetSpecialBarcodeScale, applied to the count setting.
        /// </summary>
        public int GetSpecialBarcodeCount()
        {
            try
            {
                return Int32.Parse(this.otherSettings.SpecialBarcodeCount);
            }
            catch { }
            return 1000;
        }

        /// <summary>
        /// Passes straight through to ExcelOperations. The loaded products are returned but not
        /// stored, so the caller must pass them to SaveAllProducts to keep them.
        /// </summary>
        public List<Product> LoadProductsFromXls(string path, out XlsDbError errorCode)
        {
            return ExcelOperations.LoadProducts(path, out errorCode);
        }

        public XlsDbError SaveProductsToXls(string strPath, List<Product> products)
        {
            return ExcelOperations.SaveProducts(strPath, products);
        }

        /// <summary>
        /// Every field is assigned in memory before the file write, so a failed write returns -1
        /// while the new values stay in effect for this process.
        /// </summary>
        public int SetOtherSettings(decimal receiptLimit, 
                                int defaultDiscount,
                                int defaultSurcharge,
                                bool stockControl,
                                int printerQuality,
                                bool openDrawerOnPay,
                                bool printPluBarcodeOnSale,
                                bool printInvoiceCopy,
                                int specBrcdScale,
                                int specBrcdAmount,
                                int specBrcdCount)
        {
            // Returns -1 if assigning or formatting throws, or when SerializeToXml reports a failed
            // file write.
            int retVal = 0;

            try
            {
                this.otherSettings.ReceiptLimit = receiptLimit;
                this.otherSettings.DefaultDiscount = defaultDiscount;
                this.otherSettings.DefaultSurcharge = defaultSurcharge;
                this.otherSettings.PrinterQuality = printerQuality;
                this.otherSettings.StockControl = stockControl;
                this.otherSettings.OpenDrawerOnPay = openDrawerOnPay;
                this.otherSettings.PrintPluBarkodOnSale = printPluBarcodeOnSale;
                this.otherSettings.PrintInvoiceMerhantCopy = printInvoiceCopy;
                // The D4 format pads to at least four digits, so 7 becomes "0007", 12345 stays
                // "12345" and -5 becomes "-0005". The GetSpecialBarcode getters parse these back
                // to numbers.
                this.otherSettings.SpecialBarcodeScale = string.Format("{0:D4}", specBrcdScale);
                this.otherSettings.SpecialBarcodeAmount = string.Format("{0:D4}", specBrcdAmount);
                this.otherSettings.SpecialBarcodeCount = string.Format("{0:D4}", specBrcdCount);
                retVal = Utils.SerializeToXml(PATH_OTH, typeof(OtherSettings), this.otherSettings);
            }
            catch { retVal = -1; }
            return retVal;
        }    
    }

    /// <summary>
    /// XML load and save helpers shared by the SetApi constructor and the save methods. Both report
    /// failure by their return value instead of throwing.
    /// </summary>
    class Utils
    {
        /// <summary>
        /// Any exception, such as a missing file or XML that does not match loadType, is swallowed
        /// and gives null. The reader is closed in finally whether or not deserialization
        /// succeeded.
        /// </summary>
        internal static object LoadFromXml(String path, Type loadType)
        {
            System.IO.StreamReader reader = null;
            object item = null;
            try
            {
                XmlSerializer serializer = new XmlSerializer(loadType);
                reader = new System.IO.StreamReader(path);
                item = serializer.Deserialize(reader);
            }
            catch { }
            finally
            {
                if (reader != null)
                    reader.Close();
            }
            return item;
        }

        /// <summary>
        /// errorCode stays -1 unless Serialize finishes, so any exception from opening or writing
        /// yields -1. StreamWriter on a path replaces the existing file's contents.
        /// </summary>
        internal static int SerializeToXml(String path, Type loadType, Object item)
        {
            StreamWriter serWriter = null;
            int errorCode = -1;
            try
            {
                XmlSerializer serializer = new XmlSerializer(loadType);
                serWriter = new StreamWriter(path);
                serializer.Serialize(serWriter, item);
                errorCode = 0;
            }
            catch { }
            finally
            {
                if (serWriter != null)
                    serWriter.Close();
            }
            return errorCode;
        }
    }

    /// <summary>
    /// One VAT group: its number, which SaveAllVatgroups checks against MAX_VATGRP_COUNT, and its
    /// rate.
    /// </summary>
    public class VatGroup
    {
        int vatGrpNo;
        int vatRate;

        public VatGroup(int id, int rate)
        {
            vatGrpNo = id;
            vatRate = rate;
        }

        /// <summary>
        /// XmlSerializer needs a public parameterless constructor to rebuild groups from
        /// VatGroups.xml. The properties are then filled from the file.
        /// </summary>
        public VatGroup()
        {
        }

        public int VatGrpNo
        {
            get { return vatGrpNo; }
            set { vatGrpNo = value; }
        }
        public int VatRate
        {
            get { return vatRate; }
            set { vatRate = value; }
        }
    }

    /// <summary>
    /// The root object of VatGroups.xml: a version string, which GetVatGroupVersion converts to a
    /// number, plus the list of groups.
    /// </summary>
    public class VatTable
    {
        private List<VatGroup> vatGroups;
        private string version = "";

        /// <summary>
        /// Starts with version "001" and an empty list, so a table built in code is never null
        /// before groups are added.
        /// </summary>
        public VatTable()
        {
            this.version = "001";
            this.vatGroups = new List<VatGroup>();
        }

        public string Version
        {
            get { return this.version; }
            set { this.version = value; }
        }

        public List<VatGroup> VatGroups
        {
            get { return this.vatGroups; }
            set { this.vatGroups = value; }
        }
    }

    /// <summary>
    /// Result codes passed back unchanged by LoadProductsFromXls and SaveProductsToXls.
    /// XLS_ERR_NONE is zero, so it is also the enum's default value.
    /// </summary>
    public enum XlsDbError
    {
        XLS_ERR_NONE = 0x00,
        XLS_ERR_COULD_NOT_OPEN_DB = 0x01,
        XLS_ERR_COULD_NOT_EXECUTE_QUERY = 0x02,
        XLS_ERR_COULD_NOT_FIND_TABLE = 0x03,
        XLS_ERR_COULD_NOT_LOAD_TABLE = 0x04,
        XLS_ERR_NO_ITEM_FOUND = 0x05,
        XLS_ERR_COULD_NOT_DELETE_ITEMS = 0x06,
        XLS_ERR_SOME_ITEMS_NOT_INSERTED = 0x07,
        XLS_ERR_ANY_ITEM_INSERTED = 0x8,
        XLS_ERR_COULD_NOT_CREATE_TABLE = 0x9,
    }
}
