using Xunit;

namespace CashRegister.Tests
{
    /// <summary>The Sybeno driver against the GMP SDK stand-in.</summary>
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
    }
}
