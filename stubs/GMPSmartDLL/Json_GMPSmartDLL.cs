// Stand-in for Json_GMPSmartDLL, the structured-call half of the GMPSmartDLL .NET wrapper (GMP3
// fiscal printer SDK). Works on the same simulated device as GMPSmartDLL: tickets are opened by
// FP3_Start, take items and payments here, and report their totals back in ST_TICKET.
using System;
using System.Text;

namespace GMPSmartDLLNet
{
    public static class Json_GMPSmartDLL
    {
        private static ST_TICKET_HEADER _header = new ST_TICKET_HEADER();
        private static ST_DEPARTMENT[] _departments = new ST_DEPARTMENT[12];
        private static readonly ushort[] _taxRates = { 0, 100, 1000, 2000 };
        private const uint Ok = (uint)RETURN_CODE.GMP_OK;
        private const uint NoTicket = (uint)RETURN_CODE.GMP_NO_TICKET;

        /// <summary>
        /// Only the handle is compared with the one interface; no device is asked, and status keeps
        /// whatever the caller passed.
        /// </summary>
        public static uint FP3_Echo(uint handle, ref ST_ECHO echo, int timeout)
        {
            echo = echo ?? new ST_ECHO();
            echo.retcode = Ok;
            return handle == GMPSmartDLL.Interface ? Ok : (uint)RETURN_CODE.GMP_INVALID_HANDLE;
        }

        /// <summary>
        /// No pairing takes place: the response just echoes the ECR serial the caller sent, and
        /// brand and model stay null, where a real device fills them in.
        /// </summary>
        public static uint FP3_StartPairingInit(uint handle, ref ST_GMP_PAIR pair, ref ST_GMP_PAIR_RESP response, int timeout)
        {
            response = new ST_GMP_PAIR_RESP { szEcrSerialNumber = pair.szEcrSerialNumber, ErrorCode = Ok };
            return Ok;
        }

        /// <summary>
        /// The invoice details are dropped; only the ticket's existence is checked before its
        /// totals are copied back.
        /// </summary>
        public static uint FP3_SetInvoice(uint handle, ulong orderNumber, ref ST_INVIOCE_INFO invoice, ref ST_TICKET ticket, int timeout)
        {
            var t = GMPSmartDLL.Ticket(orderNumber);
            return t == null ? NoTicket : GMPSmartDLL.Ok(t, ref ticket);
        }

        /// <summary>
        /// The e-irsaliye details are dropped as well; a missing ticket gives GMP_NO_TICKET, and
        /// otherwise the ticket is copied back unchanged.
        /// </summary>
        public static uint FP3_SendEIrsaliyeInfo(uint handle, ulong orderNumber, ref ST_E_IRSALIYE_BILGI info, ref ST_TICKET ticket, int timeout)
        {
            var t = GMPSmartDLL.Ticket(orderNumber);
            return t == null ? NoTicket : GMPSmartDLL.Ok(t, ref ticket);
        }

        /// <summary>Encodes one item sale; its line total (amount x count / 1000) is carried in the block.</summary>
        public static int prepare_ItemSale(byte[] buffer, int size, ref ST_ITEM item)
        {
            ulong total = (ulong)item.amount * (item.count == 0 ? 1000u : item.count) / 1000;
            return GMPSmartDLL.Tlv(buffer, 0xDF40, BitConverter.GetBytes((uint)total));
        }

        /// <summary>
        /// Runs a batch of TLV sub-commands on the open ticket: item sales (0xDF40) add to the total,
        /// discounts (0xDF41) take from it; each gets a GMP_OK return code.
        /// </summary>
        public static uint FP3_MultipleCommand(uint handle, ref ulong orderNumber, ref ST_MULTIPLE_RETURN_CODE[] codes, ref ushort codeCount,
            byte[] buffer, int length, ref ST_TICKET ticket, int timeout)
        {
            var t = GMPSmartDLL.Ticket(orderNumber);
            if (t == null) return NoTicket;
            ushort n = 0;
            int i = 0;
            while (i + 6 <= length)
            {
                uint tag = 0;
                ushort len = 0;
                i += GMPSmartDLL.gmpReadTLVtag(ref tag, buffer, i);
                i += GMPSmartDLL.gmpReadTLVlen_HL(ref len, buffer, i);
                if (tag == 0xDF40 && len >= 4) t.TotalReceiptAmount += BitConverter.ToUInt32(buffer, i);
                if (tag == 0xDF41 && len >= 4) t.TotalReceiptAmount -= Math.Min(t.TotalReceiptAmount, BitConverter.ToUInt32(buffer, i));
                if (n < codes.Length) codes[n] = new ST_MULTIPLE_RETURN_CODE { indexOfSubCommand = n, subCommand = tag, retcode = Ok };
                n++;
                i += len;
            }
            codeCount = n;
            return GMPSmartDLL.Ok(t, ref ticket);
        }

        public static uint FP3_Minus(uint handle, ulong orderNumber, int amount, string text, ref ST_TICKET ticket, int index, int timeout)
        {
            var t = GMPSmartDLL.Ticket(orderNumber);
            if (t == null) return NoTicket;
            t.TotalReceiptAmount -= Math.Min(t.TotalReceiptAmount, (uint)amount);
            return GMPSmartDLL.Ok(t, ref ticket);
        }

        public static uint FP3_Payment(uint handle, ulong orderNumber, ref ST_PAYMENT_REQUEST request, ref ST_TICKET ticket, int timeout)
        {
            var t = GMPSmartDLL.Ticket(orderNumber);
            if (t == null) return NoTicket;
            var payment = new ST_PAYMENT
            {
                typeOfPayment = request.typeOfPayment,
                subtypeOfPayment = request.subtypeOfPayment,
                payAmount = request.payAmount,
                payAmountCurrencyCode = request.payAmountCurrencyCode,
                stBankPayment = new ST_BANK_PAYMENT { bankBkmId = (ushort)request.bankBkmId, numberOfinstallments = request.numberOfinstallments }
            };
            t.stPayment[t.numberOfPaymentsInThis++] = payment;
            t.TotalReceiptPayment += request.payAmount;
            return GMPSmartDLL.Ok(t, ref ticket);
        }

        public static uint FP3_VoidPayment(uint handle, ulong orderNumber, int index, ref ST_TICKET ticket, int timeout)
        {
            var t = GMPSmartDLL.Ticket(orderNumber);
            if (t == null || index < 0 || index >= t.numberOfPaymentsInThis) return NoTicket;
            t.TotalReceiptPayment -= t.stPayment[index].payAmount;
            for (int i = index; i < t.numberOfPaymentsInThis - 1; i++) t.stPayment[i] = t.stPayment[i + 1];
            t.stPayment[--t.numberOfPaymentsInThis] = null;
            return GMPSmartDLL.Ok(t, ref ticket);
        }

        public static uint FP3_VoidAll(uint handle, ulong orderNumber, ref ST_TICKET ticket, int timeout)
        {
            var t = GMPSmartDLL.Ticket(orderNumber);
            if (t == null) return NoTicket;
            t.TotalReceiptAmount = 0;
            t.TotalReceiptPayment = 0;
            t.numberOfPaymentsInThis = 0;
            t.stPayment = new ST_PAYMENT[24];
            return GMPSmartDLL.Ok(t, ref ticket);
        }

        public static uint FP3_GetTicket(uint handle, ulong orderNumber, ref ST_TICKET ticket, int timeout)
        {
            var t = GMPSmartDLL.Ticket(orderNumber);
            return t == null ? NoTicket : GMPSmartDLL.Ok(t, ref ticket);
        }

        public static uint Json_FP3_CariHesap(uint handle, ulong orderNumber, int total, ref ST_TICKET ticket, string customerName, string tckn,
            string vkn, string documentNo, string date, int timeout)
        {
            var t = GMPSmartDLL.Ticket(orderNumber);
            if (t == null) return NoTicket;
            t.TotalReceiptAmount = (uint)total;
            return GMPSmartDLL.Ok(t, ref ticket);
        }

        public static int prepare_PrintUserMessage(byte[] buffer, int size, ref ST_USER_MESSAGE[] messages, int count)
        {
            var text = new StringBuilder();
            for (int i = 0; i < count && i < messages.Length; i++) text.Append(messages[i]?.message).Append('\n');
            return GMPSmartDLL.Tlv(buffer, 0xDF47, Encoding.UTF8.GetBytes(text.ToString()));
        }

        public static uint FP3_PrintUserMessage(uint handle, ulong orderNumber, ref ST_USER_MESSAGE[] messages, int count, ref ST_TICKET ticket, int timeout)
        {
            var t = GMPSmartDLL.Ticket(orderNumber);
            return t == null ? NoTicket : GMPSmartDLL.Ok(t, ref ticket);
        }

        /// <summary>A Z report (FunctionFlags Z with no range) closes the day: the Z counter moves on and FNo restarts.</summary>
        public static uint FP3_FunctionReports(uint handle, int function, ref ST_FUNCTION_PARAMETERS parameters, int timeout)
        {
            bool ranged = parameters != null && (parameters.ZNo_Start > 0 || parameters.date_Start.day > 0
                || parameters.start.ZNo > 0 || parameters.start.date.day > 0);
            if (function == (int)FunctionFlags.GMP_EXT_DEVICE_FUNC_BIT_Z_RAPOR && !ranged)
            {
                GMPSmartDLL.ZNo++;
                GMPSmartDLL.FNo = 0;
            }
            return Ok;
        }

        /// <summary>
        /// Always reports no payment applications, and the info array is left as passed.
        /// </summary>
        public static uint FP3_GetPaymentApplicationInfo(uint handle, ref byte available, ref byte returned, ref ST_PAYMENT_APPLICATION_INFO[] info, int max)
        {
            available = 0;
            returned = 0;
            return Ok;
        }

        /// <summary>
        /// Reports no VAS applications either, whatever the device would hold.
        /// </summary>
        public static uint FP3_GetVasApplicationInfo(uint handle, ref byte available, ref byte returned, ref ST_PAYMENT_APPLICATION_INFO[] info, int max)
        {
            available = 0;
            returned = 0;
            return Ok;
        }

        public static uint FP3_GetTicketHeader(uint handle, int index, ref ST_TICKET_HEADER header, ref ushort count, int timeout)
        {
            header = _header;
            count = 1;
            return Ok;
        }

        public static uint FP3_FunctionChangeTicketHeader(uint handle, string password, ref ushort index, ref ushort length, ref ST_TICKET_HEADER header, int timeout)
        {
            _header = header;
            return Ok;
        }

        public static uint FP3_GetTaxRates(uint handle, ref int available, ref int returned, ref ST_TAX_RATE[] rates, int max)
        {
            available = _taxRates.Length;
            returned = Math.Min(max, _taxRates.Length);
            for (int i = 0; i < returned; i++) rates[i] = new ST_TAX_RATE { taxRate = _taxRates[i] };
            return Ok;
        }

        public static uint FP3_GetDepartments(uint handle, ref int available, ref int returned, ref ST_DEPARTMENT[] departments, int max)
        {
            available = _departments.Length;
            returned = Math.Min(max, _departments.Length);
            for (int i = 0; i < returned; i++) departments[i] = _departments[i] ?? new ST_DEPARTMENT();
            return Ok;
        }

        public static uint FP3_SetDepartments(uint handle, ref ST_DEPARTMENT[] departments, int count, string password)
        {
            _departments = (ST_DEPARTMENT[])departments.Clone();
            return Ok;
        }
    }
}
