/*
 * Bundles register settings: the receipt header and footer lines, the departments and the VAT
 * rates.
 */
using System.Collections.Generic;
using System.Linq;

namespace CashRegister.Abstract
{
    public class SettingModel
    {
        public List<string> HeaderLines { get; set; }
        public List<string> FooterLines { get; set; }
        public List<Departman> Departman { get; set; }
        public List<Vat> Vats { get; set; }
        /// <summary>
        /// Builds a new array from HeaderLines on every read, so HeaderLines must be assigned
        /// first, and edits to the returned array leave the list unchanged; FooterLinesArray works
        /// the same way.
        /// </summary>
        public string[] HeaderLinesArray
        {
            get
            {
                return HeaderLines.ToArray();
            }
        }
        public string[] FooterLinesArray
        {
            get
            {
                return FooterLines.ToArray();
            }
        }
    }
}
