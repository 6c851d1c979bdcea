/*
 * A sale line whose Price is kept in step with Total and Quantity: setting either one recomputes
 * Price as Total / Quantity when the guards allow. Assigning Price directly lasts only until the
 * next Total or Quantity assignment.
 */
namespace CashRegister
{
    public class ReceiptItem
    {
        /// <summary>
        /// A public field, unlike the other members, which are properties.
        /// </summary>
        public long Id;
        public int PluId { get; set; }
        public string Name { get; set; }
        public string Barcode { get; set; }
        public decimal Price { get; set; }

        decimal quantity = 0m;
        public decimal Quantity
        {
            get => quantity;
            // Recomputes Price only when both Total and Quantity are positive. For Total 30 and
            // Quantity 4, Price becomes 7.5, and a zero quantity leaves Price unchanged.
            set
            {
                this.quantity = value;
                if (Total > decimal.Zero && Quantity > decimal.Zero) this.Price = total / Quantity;
            }
        }

        decimal total = 0m;

        /// <summary>
        /// Line amount after its own discount, for example 30 - 5 = 25.
        /// </summary>
        public decimal DiscountedTotal()
        {
            return Total - DiscountTotal;
        }
        public decimal Total
        {
            get => total;
            // Recomputes Price whenever Quantity is positive, even for a zero or negative Total,
            // unlike the Quantity setter.
            set
            {
                this.total = value;
                if (Quantity > decimal.Zero) this.Price = total / Quantity;
            }
        }
        public int DepId { get; set; }
        public decimal Vat { get; set; }
        public decimal DiscountTotal { get; set; }
        public byte Tartilabilir { get; set; }
        public byte KacaBolunur { get; set; }
        public int KaclaCarpilir { get; set; }
        public string Unit { get; set; }
        public string MCode { get; set; }
        public string LongName { get; set; }
    }
}
