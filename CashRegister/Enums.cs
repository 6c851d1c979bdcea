/*
 * Enumerates the supported register brands, the connection kinds and the bank-error refresh
 * choices.
 */
namespace CashRegister
{
    /// <summary>
    /// The values are explicit and not in declaration order, so reordering members keeps their
    /// numbers.
    /// </summary>
    public enum CashRegisterType
    {
        Profilo = 20,
        Inpos = 21,
        Pelnovan = 22,
        SybenoV2 = 23,
        Quadanex = 24,
        Beko = 4,
        AzerNba = 25,
        HuginS1 = 26,
        Landedor=27,
        OdeAl = 28
    }    
}
namespace CashRegister
{
    public enum ConnectionTypes
    {
        SerialPort,
        TcpIp
    }
}
namespace CashRegister
{
    public enum BankErrorRefreshType
    {
        Bank,
        Cash,
        Cancel
    }
}
