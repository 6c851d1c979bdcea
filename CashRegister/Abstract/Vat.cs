/*
 * Holds one VAT entry: its id, name, rate as a double and an in-use flag.
 */
namespace CashRegister.Abstract
{
    public class Vat
    {
        public int Id { get; set; }
        public string Name { get; set; }
        public double VatRate { get; set; }
        public bool IsUsed { get; set; }
    }
}
