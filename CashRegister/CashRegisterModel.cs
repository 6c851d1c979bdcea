/*
 * Settings from which a cash register or card-terminal driver is created. CashRegisterFactory
 * switches on CashRegisterType and passes the whole model to the chosen driver's constructor,
 * which reads the connection, identity, login and feature flags from it.
 */
using CashRegister.AzerNBA;
using CashRegister.Beko;
using CashRegister.HuginS1;
using CashRegister.InposM350;
using CashRegister.Sybeno;
using CashRegister.Quadanex;
using CashRegister.Pelnovan507;
using CashRegister.Profilo;
using CashRegister.Landedor;

namespace CashRegister
{
    public class CashRegisterModel
    {
        public ConnectionTypes ConnectionType { get; set; }
        public string Model { get; set; }
        public string Ip { get; set; }
        public string BankIp { get; set; }
        public string Port { get; set; }
        /// <summary>
        /// Parsed on each read. A null, empty, non-numeric or out-of-range Port (for example
        /// "70000") gives 0, and "9100" gives 9100.
        /// </summary>
        public ushort PortNumber
        {
            get
            {
                ushort.TryParse(Port, out ushort port);
                return port;
            }
        }
        public string SerialNumber { get; set; }
        public string SoftwareId { get; set; }
        public string HardwareId { get; set; }
        public bool DiagEnabled { get; set; }
        public bool MeasureEnabled { get; set; }
        public bool PrintBarcode { get; set; } = false;
        public LoginModel LoginModel { get; set; }
        public string AppFolder { get; set; }
        public CashRegisterType CashRegisterType { get; set; }
        public bool SingleLine { get; set; }
        public bool HasFoodCardApp { get; set; }
        public bool HasBankApp { get; set; }
        public decimal CashRegisterLimit { get; set; }
        public bool MM80 { get; set; }
    }
}
