/*
 * Defines a section record that links an id to a VAT group id, a name and a price, and the
 * SectionTable that holds the section list with a version string.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;

namespace Settings
{
    public class Section
    {
        private int sectionId = 0;
        private int vatId = 0;
        private string name = "";
        private decimal price = 0.00M;

        /// <summary>
        /// The id argument is stored as SectionId and vatGroupId as VatId; SaveSection matches
        /// entries by SectionId.
        /// </summary>
        public Section(int id, int vatGroupId, string secName, decimal secPrice)
        {
            this.sectionId = id;
            this.vatId = vatGroupId;
            this.name = secName;
            this.price = secPrice;
        }

        public Section() { }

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
        public int VatId
        {
            get { return vatId; }
            set { vatId = value; }
        }
        public decimal Price
        {
            get { return price; }
            set { price = value; }
        }
    }

    public class SectionTable
    {
        private List<Section> sections;
        private string version = "";

        public SectionTable() 
        {
            // A new table starts at version "001" with no sections until SaveSection adds them.
            version = "001";
            sections = new List<Section>();
        }

        public string Version
        {
            get { return version; }
            set { version = value; }
        }

        public List<Section> Sections
        {
            get { return sections; }
            set { sections = value; }
        }
    }
}
