/*
 * Defines a product record keyed by PluNo, and the ProductTable that holds the product list with a
 * version string. DetailSetApi saves these tables, and ExcelOperations moves products to and from
 * a workbook.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;

namespace Settings
{  
    public class Product
    {
        private int pluNo = 0;
        private int sectionId = 0;
        private string name = "";
        private string barcode = "";
        private decimal price = 0.00M;
        /// <summary>
        /// A new product starts weighable with zero stock; LoadProducts also sets every product it
        /// loads to weighable.
        /// </summary>
        private bool isWeighable = true;
        private decimal stock;

        public Product() { }

        /// <summary>
        /// The arguments come in a different order from the fields: name is second, sectionId
        /// third, and weighable last after stock.
        /// </summary>
        public Product(int pluNo, string name, int sectionId, string barcode, decimal price, decimal stock, bool weighable)
        {
            this.pluNo = pluNo;
            this.sectionId = sectionId;
            this.name = name;
            this.barcode = barcode;
            this.price = price;
            this.isWeighable = weighable;
            this.stock = stock;
        }

        public int PluNo 
        {
            get { return pluNo; }
            set { pluNo = value; }
        }
        public int SectionId
        {
            get { return sectionId; }
            set { sectionId = value; }
        }
        public string Name 
        {
            get { return name; }
            set { name = value; }
        }
        public string Barcode 
        {
            get { return barcode; }
            set { barcode = value; }
        }
        public decimal Price 
        {
            get { return price; }
            set { price = value; }
        }
        public bool IsWeighable 
        {
            get { return isWeighable; }
            set { isWeighable = value; }
        }
        public decimal Stock 
        {
            get { return stock; }
            set { stock = value; }
        }
    }

    /// <summary>
    /// DetailSetApi replaces or appends entries in this list by PluNo and rewrites the whole table
    /// each time.
    /// </summary>
    public class ProductTable
    {
        private List<Product> products;
        private string version = "";

        public ProductTable() 
        {
            // A new table starts at version "001"; SaveProductVersion later writes an unpadded
            // number such as "2".
            version = "001";
            products = new List<Product>();
        }

        public string Version
        {
            get { return version; }
            set { version = value; }
        }

        public List<Product> Products 
        {
            get { return products; }
            set { products = value; }
        }
    }
}
