/*
 * Holds the report type names, X, Z and X-difference, as strings.
 */
namespace CashRegister.Pelnovan507
{
    public class Report
    {
        public static string Z = "ZReport";
        public static string X = "XReport";
        public static string XD = "XDiffReport";
    }
}
