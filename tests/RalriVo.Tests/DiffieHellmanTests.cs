/*
 * Checks the Diffie-Hellman helpers used in pairing. GMP3Helper.CreateCryptogram raises a base to
 * an exponent modulo p on big-endian byte arrays, and GenerateExp gives the exponent used as a
 * private key for a prime. The tests cover agreement between two parties, the KCV that OKCPairOpr
 * gets from its saved IV, and the byte order and sign handling of the power.
 */
using RalriVo.OKC;
using Xunit;

public class DiffieHellmanTests
{
    // RFC 3526 2048-bit MODP group (generator 2), big-endian as the register sends it.
    private const string PrimeHex =
        "FFFFFFFFFFFFFFFFC90FDAA22168C234C4C6628B80DC1CD129024E088A67CC74020BBEA63B139B22514A08798E3404DD" +
        "EF9519B3CD3A431B302B0A6DF25F14374FE1356D6D51C245E485B576625E7EC6F44C42E9A637ED6B0BFF5CB6F406B7ED" +
        "EE386BFB5A899FA5AE9F24117C4B1FE649286651ECE45B3DC2007CB8A163BF0598DA48361C55D39A69163FA8FD24CF5F" +
        "83655D23DCA3AD961C62F356208552BB9ED529077096966D670C354E4ABC9804F1746C08CA18217C32905E462E36CE3B" +
        "E39E772C180E86039B2783A2EC07A28FB5C55DF06F4C52C9DE2BCBF6955817183995497CEA956AE515D2261898FA0510" +
        "15728E5A8AACAA68FFFFFFFFFFFFFFFF";

    private static byte[] Hex(string s)
    {
        var b = new byte[s.Length / 2];
        // Two hex digits make one byte; an odd trailing digit would be dropped.
        for (int i = 0; i < b.Length; i++) b[i] = System.Convert.ToByte(s.Substring(i * 2, 2), 16);
        return b;
    }

    [Fact]
    public void BothSides_DeriveTheSameSecret()
    {
        byte[] p = Hex(PrimeHex), g = { 2 };
        byte[] a = GMP3Helper.GenerateExp(p), b = GMP3Helper.GenerateExp(p);

        byte[] publicA = GMP3Helper.CreateCryptogram(g, a, p);
        byte[] publicB = GMP3Helper.CreateCryptogram(g, b, p);

        // (g^b)^a and (g^a)^b are equal modulo p, so both sides end up with the same secret.
        Assert.Equal(GMP3Helper.CreateCryptogram(publicB, a, p), GMP3Helper.CreateCryptogram(publicA, b, p));
    }

    [Fact]
    public void SavedSessionIV_GivesTheKcvThatPairingSentToTheRegister()
    {
        var pair = new OKCPairOpr();
        System.Func<string, System.Reflection.FieldInfo> field = name => typeof(OKCPairOpr).GetField(name, System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance);
        byte[] p = Hex(PrimeHex), g = { 2 };
        field("_DHp").SetValue(pair, p);
        field("_PrivateKey").SetValue(pair, GMP3Helper.GenerateExp(p));
        // The pairing fields are set by reflection instead of through an exchange with a register,
        // and CreateAllKeys then derives KENC and both IVs from them.
        field("_CryptogramA").SetValue(pair, GMP3Helper.CreateCryptogram(g, GMP3Helper.GenerateExp(p), p));
        field("_LastRandomByte").SetValue(pair, GMP3Helper.CreateRandomByteArray(16));
        field("_OKCRandomBtye").SetValue(pair, GMP3Helper.CreateRandomByteArray(16));

        typeof(OKCPairOpr).GetMethod("CreateAllKeys", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).Invoke(pair, null);

        // CloseMessage sends the KCV of KENC and the derived IV; Echo later sends the KCV of KENC and the saved IV.
        var kenc = (byte[])field("_KENC").GetValue(pair);
        Assert.Equal(GMP3Helper.GetKCVKey(kenc, (byte[])field("_IVFirst").GetValue(pair)), GMP3Helper.GetKCVKey(kenc, (byte[])field("_IV").GetValue(pair)));
    }

    [Fact]
    public void Cryptogram_ReadsAndWritesUnsignedBigEndian()
    {
        // 0x8001 ^ 0x0102 mod 0xFFFFFFFB = 0x462515D4
        byte[] r = GMP3Helper.CreateCryptogram(new byte[] { 0x80, 0x01 }, new byte[] { 0x01, 0x02 }, new byte[] { 0xFF, 0xFF, 0xFF, 0xFB });
        // 0x8001 has its top bit set, so a signed reading would make the base negative; the
        // expected value shows the bytes are read unsigned and the result is written big-endian
        // without a sign byte.
        Assert.Equal(new byte[] { 0x46, 0x25, 0x15, 0xD4 }, r);
    }
}
