/*
 * Shared report and status shapes. VatAmount pairs a VAT percent with its summed amount and is
 * used in sale, correction and report bodies. XReportData and CurrencyReport hold shift report
 * totals per currency, StatusRequest asks for a bank transaction's state, and ShiftStatusData
 * reports whether a shift is open and since when.
 */
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
namespace CashRegister.AzerNBA
{
    public class VatAmount
    {
        [JsonProperty("vatSum")]
        public decimal VatSum { get; set; }

        [JsonProperty("vatPercent")]
        public decimal VatPercent { get; set; }
    }

    /// <summary>
    /// Neither this class nor CurrencyReport has JsonProperty attributes, so the JSON keys must
    /// match the property names apart from case.
    /// </summary>
    public class XReportData
    {
        public System.DateTime ShiftOpenAtUtc { get; set; }
        public System.DateTime CreatedAtUtc { get; set; }
        public int ReportNumber { get; set; }
        public int FirstDocNumber { get; set; }
        public int LastDocNumber { get; set; }
        public int DocCountToSend { get; set; }

        /// <summary>
        /// Her para birimi için ayrı rapor (örneğin AZN, USD)
        /// </summary>
        public System.Collections.Generic.List<CurrencyReport> Currencies { get; set; }
    }
    /// <summary>
    /// Para birimine özel Z Raporu sonuç bilgileri
    /// </summary>
    public class CurrencyReport
    {
        public string Currency { get; set; }
        public int SaleCount { get; set; }
        public decimal SaleSum { get; set; }
        public decimal SaleCashSum { get; set; }
        public decimal SaleCashlessSum { get; set; }

        public int MoneyBackCount { get; set; }
        public decimal MoneyBackSum { get; set; }

        public int DepositCount { get; set; }
        public decimal DepositSum { get; set; }

        public int WithdrawCount { get; set; }
        public decimal WithdrawSum { get; set; }

        public List<VatAmount> SaleVatAmounts { get; set; }
        public List<VatAmount> MoneyBackVatAmounts { get; set; }
    }

    public class StatusRequest
    {
        [JsonProperty("trnid")]
        public string TransactionId { get; set; }

        /// <summary>
        /// Defaults to -1 when the caller does not set it, so a value is always sent.
        /// </summary>
        [JsonProperty("installmentindex")]
        public int InstallmentIndex { get; set; } = -1;
    }

    /// <summary>
    /// Fiskal kasa cihazından dönen vardiya durumu.
    ///     {
    ///       "code": 0,
    ///       "data": { 
    ///         "shift_open": true,
    ///         "shift_open_time": "2022-06-05T12:34:56.48Z" 
    ///       }
    ///     }
    /// </summary>
    public class ShiftStatusData
    {
        /// <summary>
        /// Both fields are nullable, so an absent value stays null. ShiftOpenTime is the input
        /// IsOverdueShift expects, and it returns false for null.
        /// </summary>
        [JsonProperty("shift_open")]
        public bool? ShiftOpen { get; set; }

        /// <summary>
        /// Shift açılış zamanı. UTC timestamp.  
        /// Örn: "2022-06-05T12:34:56.48Z".
        /// </summary>
        [JsonProperty("shift_open_time")]
        public DateTime? ShiftOpenTime { get; set; }
    }
}
