/*
 * Carries a tourist's country code, gross amount and credit card string as one plain object with
 * settable properties.
 */
using System;
using RestSharp;
using System.Data.SqlClient;
using Newtonsoft.Json;

namespace ErpTaxFreePrc
{
    public class EligibilityPacket
    {
        public int TouristCountryCode { get; set; }
        public decimal GrossAmount { get; set; }
        public String CreditCard { get; set; }
    }
}
