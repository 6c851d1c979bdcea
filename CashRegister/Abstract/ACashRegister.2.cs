/*
 * Base class for register drivers that implements ICashRegisterProperty and keeps the
 * CashRegisterModel passed to its constructor in a public settable property.
 */
using CashRegister.Abstract;

using Extensions;

using System.Net.Sockets;

namespace CashRegister.Abstract
{
    public abstract class ACashRegister : ICashRegisterProperty
    {
        public CashRegisterModel cashRegister { get; set; }
        protected ACashRegister(CashRegisterModel cashRegister)
        {
            this.cashRegister = cashRegister;
        }
    }
}
