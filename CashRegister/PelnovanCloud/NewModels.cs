/*
 * Data-transfer types for the cloud payment service, serialized with Newtonsoft.Json. PelnovanAuth
 * holds the credentials and device list, builds the login body (PelnovanLoginDto) and per-device
 * pairing requests (PelnovanPair), and keeps the resulting token in PelnovanAuthResponse at runtime.
 * PelnovanCloudSale carries a Sale (wrapped in Request) to a target terminal as a payment-link sale.
 * Pairing and payment-link replies arrive as ResponseBase subclasses with a typed Data payload.
 * Payment results come either with Data already as a SaleComplate or as a JSON string that
 * GetSaleData parses.
 */
using System;
using System.Collections.Generic;
using CashRegister.Pelnovan507;
using Newtonsoft.Json;

namespace PelnovanCloud
{
    /// <summary>
    /// Request body for a payment-link sale; the defaulted properties are sent as-is unless the
    /// caller overrides them.
    /// </summary>
    public class PelnovanCloudSale
    {
        public string TargetSerialNo { get; set; }
        public string TargetFingerPrint { get; set; }
        public string SourceFingerPrint { get; set; }
        public string ApplicationName { get; set; } = "ERP12";
        public string RequestedMethod { get; set; } = "P";
        public string CurrencyCode { get; set; } = "TRY";
        public string SourceTerminalReference { get; set; }
        public string PaymentLinkReference { get; set; }
        public string LinkType { get; set; } = "F";
        public double PaymentAmount { get; set; }
        public Request Request { get; set; }
    }

    public class PelnovanDevice
    {
        public int Id { get; set; }
        public string SerialNo { get; set; }
    }

    public class PelnovanAuth
    {
        public string AppToken { get; set; }
        public string ApiKey { get; set; }
        public string BasePath { get; set; }
        public List<PelnovanDevice> SerialNumbers { get; set; }
        public string SourceFingerPrint { get; set; }
        public string LinkType { get; set; }

        /// <summary>
        /// Excluded from JSON, so the token never travels with serialized settings and must be
        /// obtained again after they are reloaded.
        /// </summary>
        [JsonIgnore]
        public PelnovanAuthResponse PelnovanAuthResponse { get; set; }

        /// <summary>
        /// Copies only the two credentials into a new login body; the other settings stay out of
        /// the request.
        /// </summary>
        public PelnovanLoginDto GetPelnovanLoginDto()
        {
            return new PelnovanLoginDto
            {
                AppToken = this.AppToken, ApiKey = this.ApiKey
            };
        }

        /// <summary>
        /// Builds a pairing request for one device serial; ApplicationName and SourceReference are
        /// fixed strings, and only the serial and this instance's SourceFingerPrint vary.
        /// </summary>
        public PelnovanPair GetPelnovanPair(string serialId)
        {
            return new PelnovanPair
            {
                TargetSerialNo = serialId, SourceFingerPrint = this.SourceFingerPrint, ApplicationName = "ERP12", SourceReference = $"ERP12-POS"
            };
        }
    }

    public class PelnovanLoginDto
    {
        public string AppToken { get; set; }
        public string ApiKey { get; set; }
    }

    /// <summary>
    /// CreatedTime is set to the local clock when the object is constructed, so the token's
    /// lifetime counts from when the response object was built, unless JSON supplies a value.
    /// </summary>
    public class PelnovanAuthResponse
    {
        public string Result { get; set; }
        public string AccessToken { get; set; }
        public DateTime CreatedTime { get; set; } = DateTime.Now;
        public int ExpireInSeconds { get; set; } = 3600;

        /// <summary>
        /// Expiry is checked first, so a response with Result "OK" still reports failure once
        /// IsExpired is true.
        /// </summary>
        public bool IsSuccess()
        {
            if (IsExpired())
            {
                return false;
            }

            return Result == "OK";
        }

        /// <summary>
        /// A failed response is built with the current time and Result "FAIL", so IsSuccess is
        /// always false for it.
        /// </summary>
        public static PelnovanAuthResponse Fail()
        {
            return new PelnovanAuthResponse
            {
                Result = "FAIL"
            };
        }
        
        /// <summary>
        /// Keeps a 20-second margin. With the default 3600 seconds, the token counts as expired
        /// once 3580 seconds have passed since CreatedTime.
        /// </summary>
        public bool IsExpired()
        {
            var now = DateTime.Now;
            var dd = now - CreatedTime;
            return dd.TotalSeconds >= ExpireInSeconds - 20;
        }
    }

    public class PelnovanPair
    {
        public string TargetSerialNo { get; set; }
        public string SourceFingerPrint { get; set; }
        public string ApplicationName { get; set; }
        public string SourceReference { get; set; }
    }

    /// <summary>
    /// TargetFingerPrint and ApproveTime are typed object, so any JSON value for them, including
    /// null, deserializes without error.
    /// </summary>
    public class PelnovanPairData
    {
        public int Id { get; set; }
        public string SourceFingerPrint { get; set; }
        public object TargetFingerPrint { get; set; }
        public string TargetSerialNo { get; set; }
        public bool IsActive { get; set; }
        public bool IsApproved { get; set; }
        public DateTime RequestTime { get; set; }
        public object ApproveTime { get; set; }
        public string PairingCode { get; set; }
        public string ApplicationName { get; set; }
        public string SourceReference { get; set; }
    }

    public class PelnovanPairResponse : ResponseBase
    {
        public PelnovanPairData Data { get; set; }
    }

    public class Request
    {
        public Sale Sale { get; set; }
    }

    public class PaymentLinkRequestData
    {
        public int Id { get; set; }
        public int StatusId { get; set; }
        public string SourceFingerPrint { get; set; }
        public string TargetFingerPrint { get; set; }
        public string TargetSerialNo { get; set; }
        public string Request { get; set; }
        public string Response { get; set; }
        public double PaymentAmount { get; set; }
        public DateTime RequestTime { get; set; }
        public DateTime ResponseTime { get; set; }
        public string LinkType { get; set; }
        public string SourceTerminalReference { get; set; }
        public string PaymentCode { get; set; }

        /// <summary>
        /// Computed on every read from Id, PaymentLinkReference and PaymentCode, so it always
        /// reflects their current values and has no setter.
        /// </summary>
        public PelnovanId PelnovanId => new PelnovanId
        {
            PaymentLinkId = Id, PaymentLinkReference = PaymentLinkReference, PaymentCode = PaymentCode
        };

        public string PaymentLinkReference { get; set; }
        public int CurrencyId { get; set; }
        public string RequestedMethod { get; set; }
        public string ApplicationName { get; set; }
    }

    public class PaymentLinkRequestResponse : ResponseBase
    {
        public PaymentLinkRequestData Data { get; set; }
    }

    public class PelnovanId : PelnovanIdBase
    {
        public string PaymentCode { get; set; }
    }

    public class PelnovanPaymentResponse
    {
        public bool HasError { get; set; }
        public string ErrorCode { get; set; }
        public string Message { get; set; }
        public SaleComplate Data { get; set; }
    }

    /// <summary>
    /// Same shape as PelnovanPaymentResponse, except Data is a JSON string that GetSaleData parses on
    /// demand.
    /// </summary>
    public class PelnovanPaymentResponseStringData
    {
        public bool HasError { get; set; }
        public string ErrorCode { get; set; }
        public string Message { get; set; }
        public string Data { get; set; }

        /// <summary>
        /// Returns null when Data is null or empty. Otherwise it deserializes the string into a
        /// SaleComplate, and JsonConvert throws on malformed JSON.
        /// </summary>
        public SaleComplate GetSaleData()
        {
            if (string.IsNullOrEmpty(Data))
                return null;
            return JsonConvert.DeserializeObject<SaleComplate>(Data);
        }
    }

    public class PelnovanIdBase
    {
        public int PaymentLinkId { get; set; }
        public string PaymentLinkReference { get; set; }
    }

    public class ResponseBase
    {
        public object Message { get; set; }
        public bool Success { get; set; }
    }
}
