/*
 * Builds the cash-register driver that matches a CashRegisterModel and keeps it as one shared
 * instance. Instance creates the driver on the first call and returns that same object on later
 * calls, whatever model is passed, until Disposable clears it; the next Instance call then builds
 * a new driver from its own model. CashRegisterModel carries the connection, login and feature
 * settings into the driver's constructor, and LoginModel bundles the operator credentials it
 * holds.
 */
using CashRegister.Sybeno;
using CashRegister.InposM350;
using CashRegister.Pelnovan507;
using CashRegister.Quadanex;
using CashRegister.Profilo;

namespace CashRegister
{
    public class CashRegisterModel
    {
        public ConnectionTypes ConnectionType { get; set; }
        public string Ip { get; set; }
        public string Port { get; set; }
        /// <summary>
        /// Parses Port on each read; text that is not a number from 0 to 65535 gives 0, so "9100"
        /// yields 9100 while "" or "70000" yields 0.
        /// </summary>
        public ushort PortNumber
        {
            get
            {
                ushort result;
                ushort.TryParse(Port, out result);
                return result;
            }
        }
        public string SerialNumber { get; set; }
        public LoginModel LoginModel { get; set; }
        public string AppFolder { get; set; }
        public CashRegisterType CashRegisterType { get; set; }
        public bool SingleLine { get; set; }

        public bool HasFoodCardApp { get; set; }
        public bool HasBankApp { get; set; }
        public decimal CashRegisterLimit { get; set; }
        public bool PrintBarcode { get; set; }
    }

    public class LoginModel
    {
        public LoginModel(int id, string name, string password, string supervisorPassword)
        {
            Id = id;
            Name = name;
            Password = password;
            SupervisorPassword = supervisorPassword;
        }

        public int Id { get; set; }
        public string Name { get; set; }
        public string Password { get; set; }
        public string SupervisorPassword { get; set; }
    }

    public static class CashRegisterFactory
    {
        public static void Disposable()
        {
            _cashRegister = null;
        }

        /// <summary>
        /// Shared by all callers; null means no driver has been built yet or Disposable has cleared
        /// it.
        /// </summary>
        private static ICashRegister _cashRegister;

        public static ICashRegister Instance(CashRegisterModel cashRegisterModel)
        {
            if (_cashRegister != null)
                return _cashRegister;

            switch (cashRegisterModel.CashRegisterType)
            {
                case CashRegisterType.Profilo:
                    _cashRegister = new ProfiloS900(cashRegisterModel);
                    break;
                case CashRegisterType.Inpos:
                    _cashRegister = new InposM350.InposM350(cashRegisterModel);
                    break;
                case CashRegisterType.Pelnovan:
                    _cashRegister = new Pelnovan(cashRegisterModel);
                    break;
                case CashRegisterType.SybenoV2:
                    _cashRegister = new SybenoV2(cashRegisterModel);
                    break;
                case CashRegisterType.Quadanex:
                    _cashRegister = new QuadanexManage(cashRegisterModel);
                    break;
                // Any type without a case of its own falls back to the ProfiloS900 driver.
                default:
                    _cashRegister = new ProfiloS900(cashRegisterModel);
                    break;
            }
            return _cashRegister;
        }
    }
}
