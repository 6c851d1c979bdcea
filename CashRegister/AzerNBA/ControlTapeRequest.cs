/*
 * Builds the getControlTape request, whose parameters hold only the access token, with version 1.
 */
using Newtonsoft.Json;

namespace CashRegister.AzerNBA
{
    public class NerazetLenti
    {  
        [JsonProperty("parameters")]
        public RequestParameters Parameters { get; set; }

        [JsonProperty("operationId")]
        public string OperationId { get; set; } = "getControlTape";

        [JsonProperty("version")]
        public int Version { get; set; } = 1;

        /// <summary>
        /// The constructor is the only place the token is set, so the request is complete as soon
        /// as it is built.
        /// </summary>
        public NerazetLenti(string AccessToken)
        {          
            Parameters = new RequestParameters { AccessToken = AccessToken };
        }
    }

    public class RequestParameters
    {
        [JsonProperty("access_token")]
        public string AccessToken { get; set; }
    }
}
