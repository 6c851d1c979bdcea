/*
 * Response models for token login: ApiResponse carries the service's status and description, and
 * LoginResponse adds the token.
 */
using Newtonsoft.Json;
using System;

namespace CashRegister.Beko.Cloud
{
    public class LoginResponse : ApiResponse
    {
        public ResultToken Result { get; set; }
    }

    public class ApiResponse
    {
        public int Status { get; set; }

        public string Description { get; set; }

    }

    public class ResultToken
    {
        public string AccessToken { get; set; }
        public int ExpiresIn { get; set; }
        public string TokenType { get; set; }

        /// <summary>
        /// Compares local time with CreatedAt plus ExpiresIn seconds, where CreatedAt defaults to
        /// the moment of creation. With ExpiresIn 3600, the token counts as expired one hour later.
        /// </summary>
        public bool IsExpired
        {
            get
            {
                return DateTime.Now >= CreatedAt.AddSeconds(ExpiresIn);
            }
        }

        public DateTime CreatedAt { get; set; } = DateTime.Now;
    }

   
}
