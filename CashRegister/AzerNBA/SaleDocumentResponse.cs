/*
 * Reply models for reading back a stored sale document. SaleDocumentResponse wraps code, message
 * and a SaleData, which identifies the document and nests a SaleDetails. SaleDetails holds the
 * totals, the payment split, the VAT rows and the SaleItem lines. These shapes mirror the Data and
 * Item classes sent when a sale is created, but they are only ever deserialized.
 */
using System;
using System.Collections.Generic;
using Newtonsoft.Json;

namespace CashRegister.AzerNBA
{
    /// <summary>
    /// Sale belgesi sorgusu sonrasındaki detaylı belge bilgileri
    /// </summary>
    public class SaleDocumentResponse
    {
        /// <summary>
        /// “data” propertysi: ek sale detayları
        /// </summary>
        [JsonProperty("data")]
        public SaleData Data { get; set; }

        /// <summary>
        /// Code and Message sit beside data, as in the generic FiscalResponse envelope, but here
        /// data is fixed to SaleData.
        /// </summary>
        [JsonProperty("code")]
        public int Code { get; set; }

        /// <summary>
        /// Nothing in this class interprets Code or Message.
        /// </summary>
        [JsonProperty("message")]
        public string Message { get; set; }
    }

    /// <summary>
    /// Sale belgesi detayları
    /// </summary>
    public class SaleData
    {
        /// <summary>
        /// GUID
        /// </summary>
        [JsonProperty("document_id")]
        public string DocumentId { get; set; }

        /// <summary>
        /// Örn: "saleDocument"
        /// </summary>
        [JsonProperty("doc_type")]
        public string DocType { get; set; }

        /// <summary>
        /// Asıl fiş bilgileri
        /// </summary>
        [JsonProperty("doc")]
        public SaleDetails Doc { get; set; }
    }

    /// <summary>
    /// No property here or in SaleItem carries a JsonProperty attribute, so binding relies on
    /// Newtonsoft matching JSON keys to property names regardless of case. A key spelled
    /// differently, for example with underscores, leaves the property at its default: a missing
    /// date stays DateTime.MinValue, a missing number stays 0 and a missing list stays null.
    /// </summary>
    public class SaleDetails
    {
        /// <summary>
        /// Satışı yapan kasiyerin adı / barkodu
        /// </summary>
        public string Cashier { get; set; }

        /// <summary>
        /// Para birimi (AZN, USD, vb.)
        /// </summary>
        public string Currency { get; set; }

        /// <summary>
        /// Belge numarası
        /// </summary>
        public int DocNumber { get; set; }

        /// <summary>
        /// Vardiya/gün içindeki sıra numarası
        /// </summary>
        public int PositionInShift { get; set; }

        /// <summary>
        /// Fiş oluşturulma zamanı (UTC)
        /// </summary>
        public DateTime CreatedAtUtc { get; set; }

        /// <summary>
        /// RRN: Referans numarası
        /// </summary>
        public string Rrn { get; set; }

        /// <summary>
        /// Alış/satış detayları (ürün detayları)
        /// </summary>
        public List<SaleItem> Items { get; set; }

        /// <summary>
        /// Fiş üzerindeki genel toplam
        /// </summary>
        public decimal Sum { get; set; }

        /// <summary>
        /// Nakit toplam
        /// </summary>
        public decimal CashSum { get; set; }

        /// <summary>
        /// Nakitsiz toplam
        /// </summary>
        public decimal CashlessSum { get; set; }

        /// <summary>
        /// Prepayment
        /// </summary>
        public decimal PrepaymentSum { get; set; }

        /// <summary>
        /// Kredi
        /// </summary>
        public decimal CreditSum { get; set; }

        /// <summary>
        /// Bonusla gelen ödemeler
        /// </summary>
        public decimal BonusSum { get; set; }

        /// <summary>
        /// Para üstü
        /// </summary>
        public decimal ChangeSum { get; set; }

        /// <summary>
        /// Müşterinin ödediği tutar
        /// </summary>
        public decimal IncomingSum { get; set; }

        /// <summary>
        /// KDV detayları
        /// </summary>
        public List<VatAmount> VatAmounts { get; set; }
    }

    /// <summary>
    /// Sale içindeki ürün/hizmet detayı.
    /// </summary>
    public class SaleItem
    {
        /// <summary>
        /// Ürün adı
        /// </summary>
        public string ItemName { get; set; }

        /// <summary>
        /// Ürün kodunun tipi
        /// </summary>
        public int ItemCodeType { get; set; }

        /// <summary>
        /// Ürünün barkodu
        /// </summary>
        public string ItemCode { get; set; }

        /// <summary>
        /// Ürün miktarının tipi
        /// </summary>
        public int ItemQuantityType { get; set; }

        /// <summary>
        /// Satılan miktar
        /// </summary>
        public decimal ItemQuantity { get; set; }

        /// <summary>
        /// Birim fiyat
        /// </summary>
        public decimal ItemPrice { get; set; }

        /// <summary>
        /// ItemQuantity * ItemPrice = Toplam
        /// </summary>
        public decimal ItemSum { get; set; }

        /// <summary>
        /// Ürünün KDV yüzdesi
        /// </summary>
        public decimal ItemVatPercent { get; set; }
    }
}
