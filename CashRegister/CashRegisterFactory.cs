/*
 * Creates and caches the single register driver for the process. Instance builds a driver from the
 * model's CashRegisterType only when none is cached, and then keeps returning that same object.
 * Disposable disposes the cached driver and clears it, and it must be called before Instance will
 * act on a different model.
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
using System;

namespace CashRegister
{
    public static class CashRegisterFactory
    {
        /// <summary>
        /// Shared by every caller, so all code paths use the same driver instance until Disposable
        /// runs.
        /// </summary>
        private static ICashRegister _cashRegister;

        /// <summary>
        /// Disposes the driver only if it implements IDisposable, and clears the cache either way
        /// so the next Instance call builds a new driver.
        /// </summary>
        public static void Disposable()
        {
            (_cashRegister as IDisposable)?.Dispose();
            _cashRegister = null;
        }

        /// <summary>
        /// Once a driver is cached, the argument is ignored, so changed settings take effect only
        /// after Disposable.
        /// </summary>
        public static ICashRegister Instance(CashRegisterModel cashRegisterModel)
        {
            if (_cashRegister != null)
            {
                return _cashRegister;
            }

            switch (cashRegisterModel.CashRegisterType)
            {
                case CashRegisterType.Profilo:
                    _cashRegister = new ProfiloS900(cashRegisterModel);
                    break;
                case CashRegisterType.Inpos:
                    _cashRegister = new InposM350.InposM350(cashRegisterModel);
                    break;
                case CashRegisterType.Pelnovan:
                case CashRegisterType.OdeAl:
                    _cashRegister = new Pelnovan507.Pelnovan(cashRegisterModel);
                    break;
                case CashRegisterType.SybenoV2:
                    _cashRegister = new Sybeno.SybenoV2(cashRegisterModel);
                    break;
                case CashRegisterType.Quadanex:
                    _cashRegister = new QuadanexManage(cashRegisterModel);
                    break;
                case CashRegisterType.Beko:
                    _cashRegister = new Beko.Beko(cashRegisterModel);
                    break;
                case CashRegisterType.AzerNba:
                    _cashRegister = new AzerNba(cashRegisterModel);
                    break;
                case CashRegisterType.HuginS1:
                    _cashRegister = new HuginS1.HuginS1(cashRegisterModel);
                    break;
                case CashRegisterType.Landedor:
                    _cashRegister = new Landedor.Landedor(cashRegisterModel);
                    break;
                // An unlisted CashRegisterType falls back to the same driver as the Profilo case
                // rather than failing.
                default:
                    _cashRegister = new ProfiloS900(cashRegisterModel);
                    break;
            }

            return _cashRegister;
        }
    }
}
