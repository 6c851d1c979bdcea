/*
 * Holds the operator's identity and the two passwords, which CashRegisterModel.LoginModel passes
 * on to the driver; the constructor sets all four values.
 */
namespace CashRegister
{
    public class LoginModel
    {
        public LoginModel(int id, string name, string password, string supervisorPassword)
        {
            this.Id = id;
            this.Name = name;
            this.Password = password;
            this.SupervisorPassword = supervisorPassword;
        }

        public int Id { get; set; }
        public string Name { get; set; }
        public string Password { get; set; }
        public string SupervisorPassword { get; set; }
    }
}
