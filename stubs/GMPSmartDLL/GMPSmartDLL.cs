// Stand-in for the GMPSmartDLL .NET wrapper (GMPSmartDLL, also named GMPSmartDLLNet, Json_GMPSmartDLL, GMP_Tools) of the GMP3
// fiscal printer SDK. It acts as a plain connected device with one interface: it accepts what it is
// sent, keeps the open tickets (order number, total, payments) and its own receipt (FNo) and Z
// counters, and answers GMP_OK. Command buffers are TLV blocks: tag (4 bytes), length (2 bytes,
// high byte first), value.
using System;
using System.Collections.Generic;
using System.Text;

namespace GMPSmartDLLNet
{
    public class GMPSmartDLL
    {
        protected GMPSmartDLL() { }

        internal const uint Interface = 1;
        /// <summary>
        /// Here the device state is kept in these static fields, shared with Json_GMPSmartDLL for
        /// the whole process, and it starts over with each new process; the real wrapper asks the
        /// connected fiscal device for it.
        /// </summary>
        internal static ushort ZNo = 1;
        internal static ushort FNo;
        internal static ulong LastOrder;
        internal static readonly Dictionary<ulong, ST_TICKET> Tickets = new Dictionary<ulong, ST_TICKET>();

        internal static uint Ok(ST_TICKET source, ref ST_TICKET target)
        {
            if (source != null) target = Copy(source);
            return (uint)RETURN_CODE.GMP_OK;
        }

        internal static ST_TICKET Copy(ST_TICKET t)
        {
            return new ST_TICKET { ZNo = t.ZNo, FNo = t.FNo, TotalReceiptAmount = t.TotalReceiptAmount, TotalReceiptPayment = t.TotalReceiptPayment,
                numberOfPaymentsInThis = t.numberOfPaymentsInThis, stPayment = (ST_PAYMENT[])t.stPayment.Clone() };
        }

        internal static ST_TICKET Ticket(ulong order)
        {
            ST_TICKET t;
            return Tickets.TryGetValue(order, out t) ? t : null;
        }

        /// <summary>
        /// Always reports one fixed handle when size is nonzero, and looks for no device; the real
        /// wrapper lists the devices it finds.
        /// </summary>
        public static uint FP3_GetInterfaceHandleList(uint[] list, uint size)
        {
            if (size == 0) return 0;
            list[0] = Interface;
            return 1;
        }

        public static uint FP3_GetInterfaceID(uint handle, byte[] id, uint size)
        {
            var name = Encoding.ASCII.GetBytes("GMP3-" + handle);
            Array.Copy(name, id, Math.Min(name.Length, (int)size));
            return (uint)RETURN_CODE.GMP_OK;
        }

        /// <summary>
        /// Every tag gets a zero-filled buffer reported at full length; the real wrapper returns
        /// what the device holds for that tag.
        /// </summary>
        public static uint FP3_GetTlvData(uint handle, int tag, byte[] data, short size, ref short length)
        {
            Array.Clear(data, 0, size);
            length = size;
            return (uint)RETURN_CODE.GMP_OK;
        }

        /// <summary>
        /// Tag and data are dropped here and nothing reaches a device, unlike the real wrapper,
        /// which sends them on.
        /// </summary>
        public static uint FP3_SetTlvData(uint handle, int tag, byte[] data, short length)
        {
            return (uint)RETURN_CODE.GMP_OK;
        }

        public static uint FP3_Start(uint handle, ref ulong orderNumber, ulong flags, byte[] uniqueId, int uniqueIdLen, byte[] tsmSign, int tsmSignLen,
            byte[] subMember, int subMemberLen, int timeout)
        {
            // A ticket still open is reported with its order number. A unique id of all 0xFF
            // bytes only asks for that: with nothing open it starts no ticket.
            foreach (var open in Tickets.Keys)
            {
                orderNumber = open;
                return (uint)RETURN_CODE.GMP_OPEN_TICKET_EXIST;
            }
            if (uniqueId != null && uniqueIdLen > 0 && Array.TrueForAll(uniqueId, b => b == 0xFF))
            {
                orderNumber = 0;
                return (uint)RETURN_CODE.GMP_OK;
            }
            orderNumber = ++LastOrder;
            Tickets[orderNumber] = new ST_TICKET { ZNo = ZNo, FNo = (ushort)(FNo + 1) };
            return (uint)RETURN_CODE.GMP_OK;
        }

        public static uint FP3_TicketHeader(uint handle, ulong orderNumber, TTicketType type, int timeout)
        {
            return Ticket(orderNumber) == null ? (uint)RETURN_CODE.GMP_NO_TICKET : (uint)RETURN_CODE.GMP_OK;
        }

        public static uint FP3_OptionFlags(uint handle, ulong orderNumber, ref ulong flags, ulong set, ulong clear, int timeout)
        {
            flags = (flags | set) & ~clear;
            return (uint)RETURN_CODE.GMP_OK;
        }

        public static uint FP3_Close(uint handle, ulong orderNumber, int timeout)
        {
            var t = Ticket(orderNumber);
            if (t == null) return (uint)RETURN_CODE.GMP_NO_TICKET;
            Tickets.Remove(orderNumber);
            FNo = t.FNo;
            return (uint)RETURN_CODE.GMP_OK;
        }

        public static uint FP3_PrintTotalsAndPayments(uint handle, ulong orderNumber, int timeout) { return Exists(orderNumber); }
        public static uint FP3_PrintBeforeMF(uint handle, ulong orderNumber, int timeout) { return Exists(orderNumber); }
        public static uint FP3_PrintMF(uint handle, ulong orderNumber, int timeout) { return Exists(orderNumber); }

        private static uint Exists(ulong orderNumber)
        {
            return Ticket(orderNumber) == null ? (uint)RETURN_CODE.GMP_NO_TICKET : (uint)RETURN_CODE.GMP_OK;
        }

        public static int prepare_Minus(byte[] buffer, int size, int amount, int index) { return Tlv(buffer, 0xDF41, BitConverter.GetBytes(amount)); }
        public static int prepare_PrintTotalsAndPayments(byte[] buffer, int size) { return Tlv(buffer, 0xDF42, new byte[0]); }
        public static int prepare_PrintBeforeMF(byte[] buffer, int size) { return Tlv(buffer, 0xDF43, new byte[0]); }
        public static int prepare_PrintMF(byte[] buffer, int size) { return Tlv(buffer, 0xDF44, new byte[0]); }
        public static int prepare_PrintUserMessage(byte[] buffer, int size) { return Tlv(buffer, 0xDF46, new byte[0]); }
        public static int prepare_SetTaxFree(byte[] buffer, int size) { return Tlv(buffer, 0xDF45, new byte[0]); }

        internal static int Tlv(byte[] buffer, uint tag, byte[] value)
        {
            var tagBytes = BitConverter.GetBytes(tag);
            Array.Copy(tagBytes, buffer, 4);
            buffer[4] = (byte)(value.Length >> 8);
            buffer[5] = (byte)value.Length;
            Array.Copy(value, 0, buffer, 6, value.Length);
            return 6 + value.Length;
        }

        public static int gmpReadTLVtag(ref uint tag, byte[] buffer, int offset)
        {
            tag = BitConverter.ToUInt32(buffer, offset);
            return 4;
        }

        public static int gmpReadTLVlen_HL(ref ushort length, byte[] buffer, int offset)
        {
            length = (ushort)((buffer[offset] << 8) | buffer[offset + 1]);
            return 2;
        }

        public static int gmpSetTLV_HL(byte[] buffer, int offset, uint tag, byte[] value, int length)
        {
            var part = new byte[length];
            Array.Copy(value, part, length);
            var tmp = new byte[6 + length];
            Tlv(tmp, tag, part);
            Array.Copy(tmp, 0, buffer, offset, tmp.Length);
            return offset + tmp.Length;
        }

        public static uint GetErrorMessage(uint code, byte[] message)
        {
            var name = Enum.IsDefined(typeof(RETURN_CODE), code) ? ((RETURN_CODE)code).ToString() : ((eGMPerrRet)code).ToString();
            var text = Encoding.ASCII.GetBytes(name);
            Array.Clear(message, 0, message.Length);
            Array.Copy(text, message, Math.Min(text.Length, message.Length));
            return (uint)RETURN_CODE.GMP_OK;
        }
    }

    /// <summary>The same functions under the wrapper's older class name, as P_POS's SybenoDLL calls them.</summary>
    public sealed class GMPSmartDLLNet : GMPSmartDLL
    {
        private GMPSmartDLLNet() { }
    }

    public static class GMP_Tools
    {
        public static string SetEncoding(byte[] buffer)
        {
            return Encoding.UTF8.GetString(buffer).TrimEnd('\0');
        }
    }
}
