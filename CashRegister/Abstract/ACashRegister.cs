/*
 * Holds printer setup data (header and footer lines, departments and VAT rates) and a base class
 * that keeps a register's CashRegisterModel for device implementations.
 */
using System.Collections.Generic;
using System.Linq;

namespace CashRegister.Abstract
{
    public class SettingModel
    {
        /// <summary>
        /// başlık satırları
        /// </summary>
        public List<string> HeaderLines { get; set; }
        /// <summary>
        /// alt bilgi satırları
        /// </summary>
        public List<string> FooterLines { get; set; }
        /// <summary>
        /// Departmanlar
        /// </summary>
        public List<Departman> Departman { get; set; }
        /// <summary>
        /// Vergiler
        /// </summary>
        public List<Vat> Vats { get; set; }

        /// <summary>
        /// Each read builds a new array from the list; if the list is null, ToArray throws
        /// ArgumentNullException.
        /// </summary>
        public string[] HeaderLinesArray => HeaderLines.ToArray();
        public string[] FooterLinesArray => FooterLines.ToArray();
    }
    public class Vat
    {
        public int Id { get; set; }
        public string Name { get; set; }
        /// <summary>
        /// VatRate is a double here, while the fiscal models hold VAT percents as decimal.
        /// </summary>
        public double VatRate { get; set; }
        public bool IsUsed { get; set; }
    }
    public class Departman
    {
        public int Id { get; set; }
        public string Name { get; set; }
        public Vat Vat { get; set; }
        public decimal Price { get; set; }
        public decimal PriceLimitation { get; set; }
        public bool IsUsed { get; set; } = false;
    }

    public abstract class ACashRegister : ICashRegisterProperty
    {
        public CashRegisterModel cashRegister { get; set; }

        /// <summary>
        /// The model is only stored, and it can be replaced later through the public setter.
        /// </summary>
        protected ACashRegister(CashRegisterModel cashRegister)
        {
            this.cashRegister = cashRegister;
        }
    }
}
