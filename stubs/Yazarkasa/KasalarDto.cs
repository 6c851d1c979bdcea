// Stand-in for Yazarkasa.KasalarDto, the cash-register licence P_POS builds from the KASA column of
// its company settings and asks, per register serial number, whether that register is licensed.
// A licence check stays in force: this stand-in holds no key and refuses every register.
using Utility;

namespace Yazarkasa
{
    public class KasalarDto
    {
        public KasalarDto(string kasa) { }

        /// <summary>Whether the register with this serial number is licensed: never, here.</summary>
        public ExBoolean Check(string serialNumber)
        {
            var sonuc = new ExBoolean(false);
            sonuc.Message = "Register " + serialNumber + " is not licensed.";
            return sonuc;
        }

        /// <summary>The licence state of the register, as shown beside the register's brand.</summary>
        public string ToStringX(string serialNumber)
        {
            return Check(serialNumber).Message;
        }
    }
}
