/*
 * Extension methods that append TLV fields to a GMP_Message, either from a caller's list or as the
 * standard number, date and time stamp, each encoded as 3 BCD bytes.
 */
namespace RalriVo.Extention
{
    using RalriVo.TLVV;
    using System;
    using System.Collections.Generic;

    internal static class MessageExtention
    {
        internal static void AddFields(this GMP_Message msg, List<TLV> fields)
        {
            // A null list adds nothing.
            if (fields != null)
            {
                foreach (TLV tlv in fields)
                {
                    msg.TAGAdd(tlv.TAG, tlv.Data, tlv.DataLen);
                }
            }
        }

        internal static GMP_Message AddStandartFields(this GMP_Message msg)
        {
            // Read the clock once so date and time come from one instant and cannot straddle
            // midnight.
            DateTime dateTime = DateTime.Now;
            msg.TAGAdd(TLV_MSGFIELDS.MF_TrTranNO, HexUtil.IntToBcd(msg.TransNo, 3), 3)
                .TAGAdd(TLV_MSGFIELDS.MF_TrLocalDate, HexUtil.DateToBcd(dateTime, false), 3)
                .TAGAdd(TLV_MSGFIELDS.MF_TrLocalTime, HexUtil.TimeToBcd(dateTime), 3);
            // Returned so callers can chain further calls.
            return msg;
        }
    }
}
