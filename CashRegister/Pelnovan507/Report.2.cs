/*
 * Holds the Z, X and XDiff report names as static strings.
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
