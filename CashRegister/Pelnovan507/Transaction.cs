/*
 * Defines the reply envelopes for pairing and payment, with the transaction data and the handle
 * that identifies a transaction on the terminal.
 */
using System;
using System.Collections.Generic;
using CashRegister.AzerNBA;

namespace CashRegister.Pelnovan507
{
    public class PairingResponse
    {
        public bool HasError { get; set; }
        public string Message { get; set; }
        public TransactionHandle TransactionHandle { get; set; }
        public List<string> Errors { get; set; }
    }
    
    public class PayResponse
    {
        public bool HasError { get; set; }
        public string ErrorCode { get; set; }
        public string Message { get; set; }
        public TransactionHandle TransactionHandle { get; set; }
        public TransactionData Data { get; set; }
    }

    public class TransactionData
    {
        public int Id { get; set; }
        public string SaleNumber { get; set; }
        public bool IsOffline { get; set; }
        public int TypeId { get; set; }
        public int StatusId { get; set; }
        public DateTime SaleDate { get; set; }
        public decimal GrossPrice { get; set; }
        public decimal TotalPrice { get; set; }
        public string CurrencyCode { get; set; }
        public decimal ExchangeRate { get; set; }
        public int MerchantId { get; set; }
        public int TerminalId { get; set; }
        public string TerminalSerialNo { get; set; }
        public int ApplicationId { get; set; }
        public bool MultiPayment { get; set; }
        public bool MultiDocument { get; set; }
        public string GMUVersion { get; set; }
        public string RefererApp { get; set; }
        public string RefererAppVersion { get; set; }
        public string NotificationPhone { get; set; }
        public bool SendPhoneNotification { get; set; }
        public string NotificationEMail { get; set; }
        public bool SendEMailNotification { get; set; }
        public List<SaleItem> AddedSaleItems { get; set; }
        /// <summary>
        /// Unlike SaleComplate, these payments use the receipt-side PaymentItem type directly.
        /// </summary>
        public List<PaymentItem> AddedPayments { get; set; }
        public CustomerParty CustomerParty { get; set; }
        public List<FinancialDocument> FinancialDocuments { get; set; }
        public string SaleUid { get; set; }
        public bool IsInFlightSale { get; set; }
        public bool CancelRequested { get; set; }
        public string SaleInquiryLink { get; set; }
        public bool IsSuspendedSale { get; set; }
        public decimal RemainingPaymentAmount { get; set; }
        public List<object> Taxes { get; set; }
    }

    /// <summary>
    /// Identifies a transaction by serial number, sequence and date.
    /// </summary>
    public class TransactionHandle
    {
        public string SerialNumber { get; set; }
        public int TransactionSequence { get; set; }
        public DateTime TransactionDate { get; set; }
        /// <summary>
        /// Fingerprint has a fixed default string unless it is set.
        /// </summary>
        public string Fingerprint { get; set; } = "test_fingerprint";
    }
}
