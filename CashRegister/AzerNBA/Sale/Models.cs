/*
 * Defines the sale document body. Sale.Parameters wraps the token, doc_type, optional parent ids
 * and a Data. Data holds the totals, the payment split, the VAT rows and the Item lines produced
 * by Mapper.Map.
 */
using Newtonsoft.Json;

namespace CashRegister.AzerNBA.Sale
{
    /// <summary>
    /// Shares its name with CashRegister.AzerNBA.Parameters and Login.Parameters; the namespace a
    /// file imports decides which one it gets.
    /// </summary>
    public class Parameters
    {
        [JsonProperty("access_token")]
        public string AccessToken { get; set; }

        [JsonProperty("doc_type")]
        public string DocType { get; set; }

        /// <summary>
        /// If left null, it serializes as JSON null under Newtonsoft's default settings.
        /// </summary>
        [JsonProperty("parents")]
        public System.Collections.Generic.List<string> Parents { get; set; }

        [JsonProperty("data")]
        public Data Data { get; set; }
    }
}

namespace CashRegister.AzerNBA
{
    public class Data
    {
        [JsonProperty("cashier")]
        public string Cashier { get; set; }
        [JsonProperty("currency")]
        public string Currency { get; set; }
        [JsonProperty("items")]
        public System.Collections.Generic.List<Item> Items { get; set; }
        [JsonProperty("sum")]
        public decimal Sum { get; set; }
        [JsonProperty("cashSum")]
        public decimal CashSum { get; set; }
        [JsonProperty("cashlessSum")]
        public decimal CashlessSum { get; set; }
        [JsonProperty("prepaymentSum")]
        public decimal PrepaymentSum { get; set; }
        [JsonProperty("creditSum")]
        public decimal CreditSum { get; set; }
        [JsonProperty("bonusSum")]
        public decimal BonusSum { get; set; }
        [JsonProperty("incomingSum")]
        public decimal IncomingSum { get; set; }
        [JsonProperty("changeSum")]
        public decimal ChangeSum { get; set; }
        [JsonProperty("vatAmounts")]
        public System.Collections.Generic.List<VatAmount> VatAmounts { get; set; }

        /// <summary>
        /// Mapper.Map sets this only when it receives a non-null rrn; otherwise it stays null.
        /// </summary>
        [JsonProperty("rrn")]
        public string RRN { get; set; }

        [JsonProperty("parentDocument")]
        public string ParentDocument { get; set; }

        [JsonProperty("moneyBackType")]
        public int? MoneyBackType { get; set; }

        /// <summary>
        /// Mapper.Map fills both credit fields only when the Other pay total is positive.
        /// </summary>
        [JsonProperty("creditContract")]
        public string CreditContract { get; set; }

        [JsonProperty("creditPayer")]
        public string CreditPayer { get; set; }
    }

    public class Item
    {
        [JsonProperty("itemName")]
        public string ItemName { get; set; }
        [JsonProperty("itemCodeType")]
        public int ItemCodeType { get; set; }
        [JsonProperty("itemCode")]
        public string ItemCode { get; set; }
        /// <summary>
        /// Mapper.Map never sets this, so it serializes as null.
        /// </summary>
        [JsonProperty("itemMarkingCode")]
        public string ItemMarkingCode { get; set; }
        [JsonProperty("itemQuantityType")]
        public int ItemQuantityType { get; set; }
        [JsonProperty("itemQuantity")]
        public decimal ItemQuantity { get; set; }
        [JsonProperty("itemPrice")]
        public decimal ItemPrice { get; set; }
        [JsonProperty("itemSum")]
        public decimal ItemSum { get; set; }
        [JsonProperty("itemVatPercent")]
        public decimal ItemVatPercent { get; set; }
        /// <summary>
        /// Nullable so that Mapper.Map can send 0 when there is an Other-paid share and null
        /// otherwise.
        /// </summary>
        [JsonProperty("itemCreditpaySum")]
        public decimal? ItemCreditpaySum { get; set; }
    }
}
