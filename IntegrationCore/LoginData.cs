/*
 * Pairs an integer user id with a password string. The password starts empty rather than null, and
 * neither value is checked when set.
 */
namespace IntegrationCore
{
    public class LoginData
    {
        private int userId;
        public int UserId
        {
            get { return userId;}
            set { userId=value;}
        }

        private string password = "";
        public string Password
        {
            get { return password;}
            set { password=value;}
        }
    }
}
