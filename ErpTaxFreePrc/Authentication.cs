/*
 * Carries a username, a password and an integer token lifetime, all settable.
 */
namespace ErpTaxFreePrc

{
    public class Authentication
    {
        public string Username { get; set; }
        public string Password { get; set; }
        public int TokenLifetime { get; set; }
    }


}
