/*
 * Holds the data for one department: its id, name, linked Vat, price, a price limit and an in-use
 * flag.
 */
namespace CashRegister.Abstract
{
    public class Departman
    {
        public int Id { get; set; }
        public string Name { get; set; }
        public Vat Vat { get; set; }
        public decimal Price { get; set; }
        public decimal PriceLimitation { get; set; }
        public bool IsUsed { get; set; }
    }
}
