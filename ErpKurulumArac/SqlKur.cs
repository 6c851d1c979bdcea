using System.Security.Cryptography;
using System.Text;

namespace ErpKurulumArac
{
    /// <summary>
    /// SQL Server setup helper for the setup folder given; ParolaUret proposes a password that
    /// passes CHECK_POLICY (upper and lower case letters, digits and a sign).
    /// </summary>
    class SqlKur
    {
        string kurulumYolu;

        public SqlKur(string KurulumYolu)
        {
            kurulumYolu = KurulumYolu;
        }

        public string ParolaUret()
        {
            string[] gruplar = { "ABCDEFGHJKLMNPRSTUVYZ", "abcdefghjkmnprstuvyz", "23456789", "!*-+.#" };
            byte[] rastgele = new byte[12];
            using (RNGCryptoServiceProvider rng = new RNGCryptoServiceProvider())
                rng.GetBytes(rastgele);

            StringBuilder parola = new StringBuilder();
            // Every group is used in turn, so each class of character appears three times.
            for (int i = 0; i < rastgele.Length; i++)
            {
                string grup = gruplar[i % gruplar.Length];
                parola.Append(grup[rastgele[i] % grup.Length]);
            }
            return parola.ToString();
        }
    }
}
