/*
 * Registers a Setup against a local SIP address, then rings it through CAbtoPhone.Ring and checks
 * that OnIsRegister reported a 200 status and that OnNumaraGeldi carried the caller's number.
 */
using Devexpress.Cip;
using SIPVoipSDK;
using Xunit;

namespace DevexpressCip.Tests
{
    public class SetupTests
    {
        [Fact]
        public void IncomingCallRaisesOnNumaraGeldiWithTheCallersNumber()
        {
            var setup = new Setup();
            string register = null, number = null;
            setup.OnIsRegister += (s, e) => register = e.RegisterStatus;
            setup.OnNumaraGeldi += (s, e) => number = e.Number;

            setup.Registers("127.0.0.1", "101", "secret");
            Assert.Equal("OK", setup.status.Trim());
            Assert.Contains("200", register);

            CAbtoPhone.Ring("\"05321234567\" <sip:05321234567@127.0.0.1>", 1);
            Assert.Equal("05321234567", number);
        }
    }
}
