using Xunit;

namespace CashRegister.Tests
{
    /// <summary>The Sybeno driver against the GMP SDK stand-in, the Profilo driver against the Edata.Floppy stand-in.</summary>
    public class SdkDriverTests
    {
        [Fact]
        public void Sybeno_sale_returns_the_receipt_number_the_device_gave_and_an_sdk_error_fails()
        {
            var driver = new Sybeno.SybenoV2(Samples.Model(CashRegisterType.SybenoV2));

            var first = Samples.Receipt();
            var result = driver.PrintReceipt(first);
            Assert.True(result.Successful, result.Message);
            var second = Samples.Receipt();
            Assert.True(driver.PrintReceipt(second).Successful);
            Assert.True(first.ReceiptNumber > 0);
            Assert.Equal(first.ReceiptNumber + 1, second.ReceiptNumber);
            var paid = Assert.Single(second.Payments);
            Assert.Equal(PaymentType.Cash, paid.PaymentType);
            Assert.Equal(60m, paid.Amount);

            // No receipt is open, so the device answers the void with an error code.
            var cancel = driver.CancelReceipt("");
            Assert.False(cancel.Successful);
            Assert.False(string.IsNullOrEmpty(cancel.Message));
        }

        [Fact]
        public void Sybeno_card_payment_the_device_refuses_fails_the_sale()
        {
            var model = Samples.Model(CashRegisterType.SybenoV2);
            model.HasBankApp = true;
            var driver = new Sybeno.SybenoV2(model);

            // The device has no bank payment application, so it refuses the card payment.
            var failure = Assert.Throws<System.Exception>(() => driver.PrintReceipt(Samples.Receipt(PaymentType.CreditCard)));
            Assert.Contains("Banka", failure.Message);
        }

        [Fact]
        public void Profilo_sale_stores_the_z_and_receipt_numbers_the_device_gave()
        {
            var driver = new Profilo.ProfiloS900(Samples.Model(CashRegisterType.Profilo));

            var first = Samples.Receipt();
            var result = driver.PrintReceipt(first);
            Assert.True(result.Successful, result.Message);
            var second = Samples.Receipt();
            Assert.True(driver.PrintReceipt(second).Successful);

            // A new device starts at Z 1 and numbers its receipts from 1 within the Z.
            Assert.Equal(1, first.ZNumber);
            Assert.Equal(1, first.ReceiptNumber);
            Assert.Equal(1, second.ZNumber);
            Assert.Equal(2, second.ReceiptNumber);
        }

        [Fact]
        public void Profilo_opens_the_drawer_before_any_sale()
        {
            var result = new Profilo.ProfiloS900(Samples.Model(CashRegisterType.Profilo)).CashDrawerOpen();

            Assert.True(result.Successful, result.Message);
        }
    }
}
