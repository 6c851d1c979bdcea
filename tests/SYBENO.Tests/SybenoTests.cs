using GMPSmartDLLNet;
using Xunit;

namespace SYBENO.Tests
{
    /// <summary>The GMP3 driver's sale against the GMPSmartDLL stand-in (a device that keeps its open receipt's total).</summary>
    public class SybenoTests
    {
        [Fact]
        public void Sale_lines_reach_the_device_whose_total_equals_the_receipts()
        {
            var kasa = new Sybeno("TST0001", "127.0.0.1");
            Assert.True(kasa.FisBaslat().Onay);
            // 2 x 10.00, then 1 x 5.00 with 1.00 off: 24.00 in all (amounts in kuruş, quantities in thousandths).
            Assert.True(kasa.UrunYaz(1, 1, 1000, 2000, "CAY", "8690000000011").Onay);
            Assert.True(kasa.UrunYaz(2, 1, 500, 1000, "KEK", "8690000000028", indirim: 100).Onay);
            Assert.True(kasa.BachYaz("").Onay);

            var fis = new ST_TICKET();
            Assert.Equal((uint)RETURN_CODE.GMP_OK, Json_GMPSmartDLL.FP3_GetTicket(1, kasa.ReferansNumarasi, ref fis, 0));
            Assert.Equal(2400u, fis.TotalReceiptAmount);

            Assert.True(kasa.OdemeNakitDiger(2400, EPaymentTypes.PAY_CASH).Onay);
            var bitti = kasa.FisBitir();
            Assert.True(bitti.Onay, bitti.Mesaj);
            Assert.Equal("1,2400,0;", bitti.Odemeler);
        }
    }
}
