/*
 * Checks that the cash-register factory builds the driver class matching each register type, then
 * hands back that same instance, whatever model it is asked with, until it is reset.
 */
using System;
using Xunit;

namespace CashRegister.Tests
{
    public class FactoryTests
    {
        [Theory]
        [InlineData(CashRegisterType.Profilo, "CashRegister.Profilo.ProfiloS900")]
        [InlineData(CashRegisterType.Inpos, "CashRegister.InposM350.InposM350")]
        [InlineData(CashRegisterType.Pelnovan, "CashRegister.Pelnovan507.Pelnovan")]
        [InlineData(CashRegisterType.OdeAl, "CashRegister.Pelnovan507.Pelnovan")]
        [InlineData(CashRegisterType.SybenoV2, "CashRegister.Sybeno.SybenoV2")]
        [InlineData(CashRegisterType.Quadanex, "CashRegister.Quadanex.QuadanexManage")]
        [InlineData(CashRegisterType.Beko, "CashRegister.Beko.Beko")]
        [InlineData(CashRegisterType.AzerNba, "CashRegister.AzerNBA.AzerNba")]
        [InlineData(CashRegisterType.HuginS1, "CashRegister.HuginS1.HuginS1")]
        [InlineData(CashRegisterType.Landedor, "CashRegister.Landedor.Landedor")]
        public void Factory_builds_the_driver_of_the_register_type_and_keeps_it_until_disposed(CashRegisterType type, string driver)
        {
            // Every test that locks this same string literal locks one shared interned object, so
            // those tests cannot change the factory's static instance at the same time.
            lock ("CashRegister.CashRegisterFactory")
            {
                // Disposable() first clears any instance left by an earlier test, and again at the
                // end so later tests start empty.
                CashRegisterFactory.Disposable();
                var model = Samples.Model(type, type == CashRegisterType.AzerNba ? "http://127.0.0.1:1/" : "127.0.0.1");
                var first = CashRegisterFactory.Instance(model);
                Assert.Equal(driver, first.GetType().FullName);
                // Asked again with a model of another type, the factory still returns the first
                // driver.
                Assert.Same(first, CashRegisterFactory.Instance(Samples.Model(CashRegisterType.Beko)));
                CashRegisterFactory.Disposable();
            }
        }
    }
}
