/*
 * Read helpers for a fixed-layout byte buffer: each reads len bytes at index through UtilGMP and
 * reports index + len as the next read position. Callers chain them by passing the same variable
 * as both the index argument and the out argument, which works because the index value is copied
 * in before the out write happens.
 */
using System.Text;

namespace IntegrationCore
{
    public class ParseAndMove
    {
        internal static string GetString(byte[] detail, int index, int len, out int outIndex)
        {
            string retStr = "";
            outIndex = index;
            retStr = UtilGMP.DefaultEncoding.GetString(detail, index, len);
            outIndex = index + len;
            return retStr;
        }

        internal static decimal ConvertBcdToDecimal(byte[] detail, int index, int len, int decCount, out int outIndex)
        {
            decimal retVal = (decimal)0;
            outIndex = index;
            retVal = UtilGMP.ConvertBcdToDecimal(detail, index, len, decCount);
            outIndex = index + len;
            return retVal;
        }
        internal static int ConvertBcdToInt(byte[] detail, int index, int len, out int outIndex)
        {
            int retVal = 0;
            outIndex = index;
            retVal = UtilGMP.ConvertBcdToInt(detail, index, len);
            outIndex = index + len;
            return retVal;
        }
    }

    /// <summary>
    /// Members count from 0 in declaration order, so DiscountByAmount is 0 and SurchargeByPercent
    /// is 3; inserting or reordering members shifts these numbers.
    /// </summary>
    public enum AdjustmentType
    {
        DiscountByAmount = 0,
        SurchargeByAmount,
        DiscountByPercent,
        SurchargeByPercent
    }
    public enum ActivePassive
    {
        Active = 0,
        Passive
    }
}
