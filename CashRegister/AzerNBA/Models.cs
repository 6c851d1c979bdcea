/*
 * Defines the JSON shapes exchanged with the fiscal cashbox service: bank terminal replies, device
 * status, cash deposit and withdrawal requests, correction documents, periodic Z report requests,
 * and a generic request and response envelope. Request classes build their nested parameter
 * objects in their constructors, so callers only fill in the token, cashier and sums before
 * serializing with Newtonsoft.Json. Every createDocument request has the same outer shape of
 * parameters, operationId and version 1, and the document kind is carried in doc_type. Replies are
 * read through FiscalResponse<T>, whose Data holds a typed payload such as EndReceipt.
 */
using System;
using System.Collections.Generic;
using Newtonsoft.Json;

namespace CashRegister.AzerNBA
{
    /// <summary>
    /// Deserialized reply from the bank card terminal. The receipt arrays are typed object[], so
    /// elements of any shape bind without a dedicated model.
    /// </summary>
    public class BankTransactionResponse
    {
        [JsonProperty("trnid")]
        public string TransactionId { get; set; }

        [JsonProperty("status")]
        public string Status { get; set; }

        [JsonProperty("state")]
        public string State { get; set; }

        [JsonProperty("pan")]
        public string PAN { get; set; }

        [JsonProperty("merchantreceipt")]
        public object[] MerchantReceipt { get; set; }

        [JsonProperty("customerreceipt")]
        public object[] CustomerReceipt { get; set; }

        [JsonProperty("responsecode")]
        public string ResponseCode { get; set; }

        [JsonProperty("responsecodeText")]
        public string ResponseCodeText { get; set; }

        [JsonProperty("rrn")]
        public string RRN { get; set; }

        [JsonProperty("approvalcode")]
        public string ApprovalCode { get; set; }

        [JsonProperty("errorreceipt")]
        public object[] ErrorReceipt { get; set; }

        /// <summary>
        /// It has no JsonProperty attribute, so it binds to a JSON key named after the property
        /// itself.
        /// </summary>
        public string Data { get; set; } // Additional data if needed
    }
    /// <summary>
    /// Üst-seviye durum/bilgi yapısı. (Fiskal kasanın “status/getinfo” benzeri cevabı)
    /// </summary>
    public class CashboxDeviceStatus
    {
        /// <summary>
        /// Fiskal/bankacılık tarafındaki şirket vergi numarası
        /// </summary>
        [JsonProperty("company_tax_number")]
        public string CompanyTaxNumber { get; set; }

        /// <summary>
        /// Şirket adı
        /// </summary>
        [JsonProperty("company_name")]
        public string CompanyName { get; set; }

        /// <summary>
        /// Obje (iş yeri) vergi numarası
        /// </summary>
        [JsonProperty("object_tax_number")]
        public string ObjectTaxNumber { get; set; }

        /// <summary>
        /// Obje (iş yeri) adı
        /// </summary>
        [JsonProperty("object_name")]
        public string ObjectName { get; set; }

        /// <summary>
        /// Obje (iş yeri) adresi
        /// </summary>
        [JsonProperty("object_address")]
        public string ObjectAddress { get; set; }

        /// <summary>
        /// Kasa vergi numarası
        /// </summary>
        [JsonProperty("cashbox_tax_number")]
        public string CashboxTaxNumber { get; set; }

        /// <summary>
        /// Kasa fabrika numarası
        /// </summary>
        [JsonProperty("cashbox_factory_number")]
        public string CashboxFactoryNumber { get; set; }

        /// <summary>
        /// Firmware sürümü
        /// </summary>
        [JsonProperty("firmware_version")]
        public string FirmwareVersion { get; set; }

        /// <summary>
        /// Cihazın (ECR) fabrika numarası
        /// </summary>
        [JsonProperty("cashregister_factory_number")]
        public string CashregisterFactoryNumber { get; set; }

        /// <summary>
        /// Cihaz modeli
        /// </summary>
        [JsonProperty("cashregister_model")]
        public string CashregisterModel { get; set; }

        /// <summary>
        /// QR kodu linki
        /// </summary>
        [JsonProperty("qr_code_url")]
        public string QrCodeUrl { get; set; }

        /// <summary>
        /// Sertifika başlama tarihi (UTC)
        /// </summary>
        [JsonProperty("not_before")]
        public DateTime NotBefore { get; set; }

        /// <summary>
        /// Sertifika bitiş tarihi (UTC)
        /// </summary>
        [JsonProperty("not_after")]
        public DateTime NotAfter { get; set; }

        /// <summary>
        /// Kasanın çalışma durumu
        /// </summary>
        [JsonProperty("state")]
        public string State { get; set; }

        /// <summary>
        /// Son çevrimiçi kalma zamanı (UTC)
        /// </summary>
        [JsonProperty("last_online_time")]
        public DateTime LastOnlineTime { get; set; }

        /// <summary>
        /// En eski belge tarihi (opsiyonel)
        /// </summary>
        [JsonProperty("oldest_document_time")]
        public DateTime? OldestDocumentTime { get; set; }

        /// <summary>
        /// Son belge numarası
        /// </summary>
        [JsonProperty("last_doc_number")]
        public int LastDocNumber { get; set; }

        /// <summary>
        /// Cihaza özel üretim UUID değeri
        /// </summary>
        [JsonProperty("production_uuid")]
        public Guid ProductionUuid { get; set; }
    }
    /// <summary>
    /// Withdrawal document request. It serializes as parameters with doc_type withdraw, operationId
    /// createDocument and version 1.
    /// </summary>
    public class CashOut
    {
        [JsonProperty("parameters")]
        public ParametersC Parameters { get; set; }

        [JsonProperty("operationId")]
        public string OperationId { get; set; } = "createDocument";

        /// <summary>
        /// Version 1 is the default on every createDocument request class here.
        /// </summary>
        [JsonProperty("version")]
        public int Version { get; set; } = 1;

        /// <summary>
        /// Data is created inside the initializer and filled afterwards, so Parameters.Data is
        /// never null after construction. The currency is always AZN, and token, cashier and sum
        /// pass through unchanged with no sign or range check.
        /// </summary>
        public CashOut(string token, string cashier, decimal sum)
        {
            Parameters = new ParametersC()
            {
                DocType = "withdraw",
                AccessToken = token,
                Data = new TransactionData()
            };

            Parameters.Data.Cashier = cashier;
            Parameters.Data.Sum = sum;
            Parameters.Data.Currency = "AZN";
        }
    }

    /// <summary>
    /// Deposit counterpart of CashOut, with an identical wire shape; only doc_type differs, being
    /// deposit here.
    /// </summary>
    public class CashIn
    {
        [JsonProperty("parameters")]
        public ParametersC Parameters { get; set; }

        [JsonProperty("operationId")]
        public string OperationId { get; set; } = "createDocument";

        [JsonProperty("version")]
        public int Version { get; set; } = 1;
        public CashIn(string token, string cashier, decimal sum)
        {
            Parameters = new ParametersC()
            {
                DocType = "deposit",
                AccessToken = token,
                Data = new TransactionData()
            };

            Parameters.Data.Cashier = cashier;
            Parameters.Data.Sum = sum;
            Parameters.Data.Currency = "AZN";
        }
    }
    #region Kasa al/ver isteği
    /// <summary>
    /// Parameters block shared by CashIn and CashOut. Its doc_type is what tells the service which
    /// of the two documents to create.
    /// </summary>
    public class ParametersC
    {
        [JsonProperty("access_token")]
        public string AccessToken { get; set; }

        [JsonProperty("doc_type")]
        public string DocType { get; set; }

        [JsonProperty("data")]
        public TransactionData Data { get; set; }
    }
    /// <summary>
    /// Body of a deposit or withdrawal. For example, a 50 deposit serializes as cashier, currency
    /// AZN and sum 50.
    /// </summary>
    public class TransactionData
    {
        [JsonProperty("cashier")]
        public string Cashier { get; set; }
        [JsonProperty("currency")]
        public string Currency { get; set; }
        [JsonProperty("sum")]
        public decimal Sum { get; set; }
    }
    #endregion
    #region Correction
    /// <summary>
    /// Correction document request. The constructor chain Correction, ParametersCorrection,
    /// CorrectionData builds every nested object and an empty VatAmounts list, so a caller can set
    /// Parameters.Data fields and add VAT rows straight away. AccessToken and Cashier stay null
    /// until assigned.
    /// </summary>
    public class Correction
    {
        [JsonProperty("parameters")]
        public ParametersCorrection Parameters { get; set; }

        [JsonProperty("operationId")]
        public string OperationId { get; set; } = "createDocument";

        [JsonProperty("version")]
        public int Version { get; set; } = 1;

        public Correction()
        {
            Parameters = new ParametersCorrection();
        }
    }
    public class ParametersCorrection
    {
        [JsonProperty("access_token")]
        public string AccessToken { get; set; }

        [JsonProperty("data")]
        public CorrectionData Data { get; set; }

        /// <summary>
        /// Defaults to correction. In ParametersC, by contrast, doc_type is chosen by the CashIn or
        /// CashOut constructor.
        /// </summary>
        [JsonProperty("doc_type")]
        public string DocType { get; set; } = "correction";

        public ParametersCorrection()
        {
            Data = new CorrectionData();
        }
    }

    public class CorrectionData
    {
        [JsonProperty("cashier")]
        public string Cashier { get; set; }

        /// <summary>
        /// Operation times are plain strings, so the caller sets their format before serializing;
        /// nothing here converts DateTime values.
        /// </summary>
        [JsonProperty("firstOperationAtUtc")]
        public string FirstOperationAtUtc { get; set; }

        [JsonProperty("lastOperationAtUtc")]
        public string LastOperationAtUtc { get; set; }

        /// <summary>
        /// Sum and the per-method sums are independent fields; nothing here checks that the cash,
        /// cashless, prepayment, credit and bonus sums add up to Sum.
        /// </summary>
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

        [JsonProperty("vatAmounts")]
        public List<VatAmount> VatAmounts { get; set; }

        [JsonProperty("currency")]
        public string Currency { get; set; } = "AZN";

        public CorrectionData()
        {
            VatAmounts = new List<VatAmount>();
        }
    }
    #endregion
    /// <summary>
    /// Periodic Z report request with no JsonProperty attributes, so the lower-case property names
    /// are the wire keys. operationId and version have no defaults, so both must be set before
    /// sending.
    /// </summary>
    public class GetPeriodicZReportRequest
    {
        public Parameters parameters { get; set; }
        public string operationId { get; set; }
        public int version { get; set; }
    }
    public class Parameters
    {
        public string access_token { get; set; }
        /// <summary>
        /// The period bounds are strings formatted by the caller.
        /// </summary>
        public string from { get; set; }
        public string to { get; set; }
    }


    /// <summary>
    /// Genel istek zarfı. OperationId + version + parameters.
    /// </summary>
    public class FiscalRequest
    {
        /// <summary>
        /// Typed as object so that any parameters class can be wrapped; Newtonsoft serializes the
        /// properties of the value's runtime type.
        /// </summary>
        [JsonProperty("parameters")]
        public object Parameters { get; set; }

        /// <summary>
        /// Unlike the createDocument request classes, this has no default, so leaving it unset
        /// sends a null operationId.
        /// </summary>
        [JsonProperty("operationId")]
        public string OperationId { get; set; }

        [JsonProperty("version")]
        public int Version { get; set; } = 1;
    }
    /// <summary>
    /// Generic reply envelope in which Data deserializes into T, for example EndReceipt after a
    /// document is created. It follows the code and data shape shown in ShiftStatusData's summary.
    /// </summary>
    public class FiscalResponse<T>
    {
        [JsonProperty("code")]
        public int Code { get; set; }

        [JsonProperty("data")]
        public T Data { get; set; }

        [JsonProperty("message")]
        public string Message { get; set; }

        // opsiyonel “info” alanı (genelde null gelebiliyor)
        [JsonProperty("info")]
        public string Info { get; set; }

        // Çift satışta 2 para birimi dönebiliyor. Örn: [ null, null ]
        [JsonProperty("currencies")]
        public List<object> Currencies { get; set; }
    }
    /// <summary>
    /// Fiskal belge işlemindeki “End Receipt” cevabı.
    /// 
    /// Örnektekine göre:
    /// {
    ///   "data": {
    ///     "document_id": "8513f9bf-...",
    ///     "document_number": 19860,
    ///     "shift_document_number": 354,
    ///     "short_document_id": "0354"
    ///   }
    /// }
    /// </summary>
    public class EndReceipt
    {
        /// <summary>
        /// Benzersiz belge Id
        /// </summary>
        [JsonProperty("document_id")]
        public string DocumentId { get; set; }

        /// <summary>
        /// Sıralı global belge numarası
        /// </summary>
        [JsonProperty("document_number")]
        public int DocumentNumber { get; set; }

        /// <summary>
        /// Vardiya içi belge numarası
        /// </summary>
        [JsonProperty("shift_document_number")]
        public int ShiftDocumentNumber { get; set; }

        /// <summary>
        /// Kısa belge ID, “0354” vb.
        /// </summary>
        [JsonProperty("short_document_id")]
        public string SortDocumentNumber { get; set; }
    }
}
