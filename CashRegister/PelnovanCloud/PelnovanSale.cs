/*
 * Data shapes for payment links: Request wraps the Sale sent inside a PelnovanCloudSale,
 * PaymentLinkRequestResponse returns the stored link record, and PelnovanPaymentResponse carries
 * the completed sale. PaymentLinkRequestData can hand out its identifying fields as a PelnovanId,
 * which adds PaymentCode to the link id and reference held in PelnovanIdBase.
 */
using CashRegister.Pelnovan507;
using System;

namespace PelnovanCloud
{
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
        /// <summary>
        /// Request and Response here are plain strings, unlike the structured Request class above.
        /// </summary>
        public string Request { get; set; }
        public string Response { get; set; }
        public double PaymentAmount { get; set; }
        public DateTime RequestTime { get; set; }
        public DateTime ResponseTime { get; set; }
        public string LinkType { get; set; }
        public string SourceTerminalReference { get; set; }
        public string PaymentCode { get; set; }
        public string PaymentLinkReference { get; set; }
        public int CurrencyId { get; set; }
        public string RequestedMethod { get; set; }
        public string ApplicationName { get; set; }
        /// <summary>
        /// Builds a new PelnovanId on every read. Changing the returned object does not change this
        /// record.
        /// </summary>
        public PelnovanId PelnovanId
        {
            // Copies Id into PaymentLinkId, so a record with Id 42 yields PaymentLinkId 42 along
            // with its reference and payment code.
            get
            {
                return new PelnovanId
                {
                    PaymentLinkId = Id,
                    PaymentLinkReference = PaymentLinkReference,
                    PaymentCode = PaymentCode
                };
            }
        }
    }

    public class PaymentLinkRequestResponse : ResponseBase
    {
        public PaymentLinkRequestData Data { get; set; }
    }
    public class PelnovanId : PelnovanIdBase
    {
        public string PaymentCode { get; set; }
    }

    /// <summary>
    /// Does not derive from ResponseBase; errors come through HasError, ErrorCode and Message
    /// instead of a Success flag.
    /// </summary>
    public class PelnovanPaymentResponse
    {
        public bool HasError { get; set; }
        public string ErrorCode { get; set; }
        public string Message { get; set; }
        public SaleComplate Data { get; set; }
    }

    public class PelnovanIdBase
    {
        public int PaymentLinkId { get; set; }
        public string PaymentLinkReference { get; set; }
    }

    public class ResponseBase
    {
        /// <summary>
        /// Typed as object, so a message of any shape can be held.
        /// </summary>
        public object Message { get; set; }
        public bool Success { get; set; }
    }
}
