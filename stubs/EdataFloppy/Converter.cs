// Stand-in for Edata.CommonLibrary.Converter of the Edata.Floppy SDK: hex text to plain text.
using System.Text;

namespace Edata.CommonLibrary
{
    public static class Converter
    {
        public static string strHexStringToStr(string hex)
        {
            if (string.IsNullOrEmpty(hex)) return "";
            var bytes = new byte[hex.Length / 2];
            for (int i = 0; i < bytes.Length; i++)
                bytes[i] = System.Convert.ToByte(hex.Substring(i * 2, 2), 16);
            return Encoding.UTF8.GetString(bytes);
        }

        public static string strStrToHexString(string text)
        {
            var sb = new StringBuilder();
            foreach (var b in Encoding.UTF8.GetBytes(text ?? ""))
                sb.Append(b.ToString("X2"));
            return sb.ToString();
        }
    }
}
