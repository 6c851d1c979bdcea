using System;
using Xunit;

namespace ErpKurulumArac.Tests
{
    /// <summary>
    /// No Windows service manager or registry here: the tool reports "not found" instead of
    /// failing.
    /// </summary>
    public class OrtamTests
    {
        [Fact]
        public void ServiceWithoutServiceManagerIsNotFound()
        {
            ERPServis servis = new ERPServis();

            Assert.False(servis.GetServisVar());
            Assert.Equal("Servis Bulunamadı", servis.GetDurum());
            Assert.NotNull(servis.GetHata());
        }

        [Fact]
        public void LocalServerWithoutRegistryGivesMachineName()
        {
            Assert.Equal(new[] { Environment.MachineName }, new DatabaseInfo().LocalServer());
        }
    }
}
