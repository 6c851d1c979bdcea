/*
 * Builds the login request body and the callback-settings body. The client id and secret are not
 * stored; they are chosen from BaseUrl each time they are read or serialized.
 */
using Newtonsoft.Json;
using System;

namespace CashRegister.Beko.Cloud
{
    public class LoginRequest
    {
        [JsonProperty("clientid")]
        public string ClientId
        {
            // This is get-only, but JsonProperty still writes it. A BaseUrl containing "//test-"
            // selects the test identifier, and a null or empty BaseUrl selects the other one.
            get
            {
                if (!string.IsNullOrEmpty(BaseUrl) && BaseUrl.Contains("//test-"))
                {
                    return "YOUR_TEST_CLIENT_ID";
                }
                else
                {
                    return "YOUR_CLIENT_ID";
                }
            }
        }

        [JsonProperty("clientsecret")]
        public string ClientSecret
        {
            // Uses the same BaseUrl check as ClientId, so the id and secret always come as a
            // matching pair.
            get
            {
                if (!string.IsNullOrEmpty(BaseUrl) && BaseUrl.Contains("//test-"))
                {
                    return "YOUR_TEST_CLIENT_SECRET";
                }
                else
                {
                    return "YOUR_CLIENT_SECRET";
                }
            }
        }

        [JsonProperty("baseUrl")]
        public string BaseUrl { get; set; }

        [JsonProperty("branchid")]
        public string BranchId { get; set; }

        public LoginRequest(string baseUrl, string branchId)
        {
            BaseUrl = baseUrl;
            BranchId = branchId;
        }
    }

    public class ClientSettingsRequest
    {
        /// <summary>
        /// Both properties start with fixed defaults for the callback address and its Basic auth
        /// header, and a caller can overwrite either before sending.
        /// </summary>
        [JsonProperty("callbackUrl")]
        public string CallbackUrl { get; set; } = "https://callback.example:36103/beko/webhook/${terminal-id}";
        [JsonProperty("callbackAuthHeader")]
        public string CallbackAuthHeader { get; set; } = "Basic YOUR_CALLBACK_AUTH_CREDENTIALS";
    }
}
