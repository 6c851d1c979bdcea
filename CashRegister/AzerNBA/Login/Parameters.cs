/*
 * Login parameters for the cashbox. The constructor requires the role, the PIN and the register's
 * factory number, and Password is sent under the JSON key pin.
 */
using Newtonsoft.Json;

namespace CashRegister.AzerNBA.Login
{
    public class Parameters
    {
        public Parameters(string role, string pin, string cashregisterFactoryNumber)
        {
            Role = role;
            Password = pin;
            CashregisterFactoryNumber = cashregisterFactoryNumber;
        }

        [JsonProperty("role")]
        public string Role { get; set; }
        [JsonProperty("pin")]
        public string Password { get; set; }
        [JsonProperty("cashregister_factory_number")]
        public string CashregisterFactoryNumber { get; set; }
    }
}
