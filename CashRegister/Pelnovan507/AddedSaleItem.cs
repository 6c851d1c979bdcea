/*
 * Describes one sale line as filled by PelnovanMapper.MapAddedSaleItem, which leaves Id, ReturnAmount
 * and RelatedSaleItemId at their defaults.
 */
using Newtonsoft.Json;

namespace CashRegister.Pelnovan507
{
    public class AddedSaleItem
    {
        public long? Id { get; set; }
        public string Name { get; set; }
        public bool? IsGeneric { get; set; }
        public string UnitCode { get; set; }
        public string TaxGroupCode { get; set; }
        public decimal ItemQuantity { get; set; }
        public decimal UnitPriceAmount { get; set; }
        public decimal ReturnAmount { get; set; }
        /// <summary>
        /// MapAddedSaleItem always sets the gross and total amounts to the same rounded line total.
        /// </summary>
        public decimal? GrossPriceAmount { get; set; }
        public decimal? TotalPriceAmount { get; set; }
        public string StockReference { get; set; }
        public long RelatedSaleItemId { get; set; }
    }
}
