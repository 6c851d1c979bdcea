/*
 * JSON shapes for the terminal's basket service: Basket is sent out, and BasketResponse wraps the
 * stored basket the service returns.
 */
using Newtonsoft.Json;
using System;
using System.Collections.Generic;

namespace CashRegister.Beko.Cloud
{
    /// <summary>
    /// MapCloud fills only BasketID and Items, and sets Adjust and CustomerInfo when they apply.
    /// CheckNumber, Title and Filter keep their defaults.
    /// </summary>
    public class Basket
    {
        [JsonProperty("basketID")]
        public string BasketID { get; set; }

        [JsonProperty("checkNumber")]
        public int CheckNumber { get; set; }

        [JsonProperty("title")]
        public string Title { get; set; }

        [JsonProperty("filter")]
        public string Filter { get; set; }

        [JsonProperty("items")]
        public List<Item> Items { get; set; }

        [JsonProperty("adjust")]
        public Adjust Adjust { get; set; }

        [JsonProperty("customerInfo")]
        public CustomerInfo CustomerInfo { get; set; }
    }

    /// <summary>
    /// CustomerInfo and Adjust carry no JsonProperty attributes, so their lowercase property names
    /// are written as the JSON field names exactly as declared.
    /// </summary>
    public class CustomerInfo
    {
        public string taxID { get; set; }
    }

    public class Adjust
    {
        public string description { get; set; }
        public int discountOrSurcharge { get; set; }
        public int type { get; set; }
        public int value { get; set; }
    }

    public class BasketResponse : ApiResponse
    {
        public BasketResult Result { get; set; }
    }

    /// <summary>
    /// BasketID, ClientId and BranchId are read as Guid values, so a non-Guid string there makes
    /// deserialization fail. DeletedAt is nullable and stays null when absent.
    /// </summary>
    public class BasketResult
    {
        public Guid BasketID { get; set; }
        public DateTime CreatedAt { get; set; }
        public DateTime UpdatedAt { get; set; }
        public DateTime? DeletedAt { get; set; }
        public int Status { get; set; }
        public Guid ClientId { get; set; }
        public Guid BranchId { get; set; }
        public decimal Total { get; set; }
        public string Filter { get; set; }
        public int CheckNumber { get; set; }
        public string Title { get; set; }
        public bool IsLocked { get; set; }
        public string LockedBy { get; set; }
        public List<Item> Items { get; set; }
        public List<PaymentItem> PaymentItems { get; set; }
        public Sale Sale { get; set; }
        public CustomerInfo CustomerInfo { get; set; }
    }
}
