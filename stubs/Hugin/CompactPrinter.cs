// Stand-in for Hugin.POS.CompactPrinter.FP300.CompactPrinter (Hugin FP300 fiscal printer SDK) as
// P_POS's HuginMain, HuginMaliRapor and MalirRapor drive it. No printer is reached beyond the
// transport the caller opened: it acts as a plain connected register that accepts what it is sent
// and answers success, keeping its own open receipt (items, adjustments, payments), receipt number
// and Z number per fiscal register number. Every answer is "error|state|number": error 0 is success,
// state is 10 (no cashier), 1 (idle), 2 (receipt open), 3 (subtotal taken), 4 (payment begun) or
// 5 (paid, waiting to be closed), and number is the receipt number (the Z number for a Z report,
// the rate for a VAT slot). Error codes used: 3 wrong state, 5 bad parameter, 71 VAT slot not
// defined, 77 no such Z range, 120 bad amount.
using System;
using System.Collections.Generic;
using System.IO.Ports;
using System.Linq;
using System.Net.Sockets;
using Hugin.Common;

namespace Hugin.POS.CompactPrinter.FP300
{
    public class CompactPrinter
    {
        const int Idle = 1, Selling = 2, Subtotal = 3, Payment = 4, Paid = 5, NoCashier = 10;
        const int WrongState = 3, BadParameter = 5, VatNotDefined = 71, NoFiscalRecord = 77, BadAmount = 120;

        class Department
        {
            public string Name;
            public int Vat;
            public decimal Price, Limit;
            public int Weighable;
        }

        class Register
        {
            public int State = NoCashier, ReceiptNo, ZNo = 1, DocumentType, Cashier, Error;
            public decimal Total, PaidTotal, LastLine;
            public bool KeyLocked;
            public readonly List<string> Lines = new List<string>();
            public readonly decimal?[] Vats = { 0, 1, 10, 20, null, null, null, null };
            public readonly Dictionary<int, Department> Departments = new Dictionary<int, Department>();
        }

        static readonly Dictionary<string, Register> registers = new Dictionary<string, Register>();
        Register reg;
        bool connected;

        public string FiscalRegisterNo { get; set; }

        public bool Connect(SerialPort port, DeviceInfo info) => Pair(port != null && port.IsOpen, info);

        public bool Connect(Socket socket, DeviceInfo info) => Pair(socket != null && socket.Connected, info);

        bool Pair(bool transportOpen, DeviceInfo info)
        {
            connected = transportOpen && info != null && !string.IsNullOrEmpty(FiscalRegisterNo);
            if (!connected) return false;
            lock (registers)
            {
                if (!registers.TryGetValue(FiscalRegisterNo, out reg)) registers[FiscalRegisterNo] = reg = new Register();
            }
            return true;
        }

        string Answer(int error = 0, int? number = null)
        {
            if (error != 0 && reg != null) reg.Error = error;
            return error + "|" + (reg?.State ?? 0) + "|" + (number ?? reg?.ReceiptNo ?? 0);
        }

        /// <summary>Null when the printer is ready for the command, else the error answer.</summary>
        string Refuse(params int[] states)
        {
            if (!connected) return Answer(WrongState);
            if (states.Length > 0 && !states.Contains(reg.State)) return Answer(WrongState);
            return null;
        }

        public string CheckPrinterStatus() => connected ? Answer() : Answer(WrongState);

        public string CheckCashierIsValid(int cashier, string password)
        {
            if (!connected) return Answer(WrongState);
            return Answer(cashier > 0 && !string.IsNullOrEmpty(password) ? 0 : BadParameter);
        }

        public string SignInCashier(int cashier, string password)
        {
            if (!connected) return Answer(WrongState);
            if (cashier <= 0 || string.IsNullOrEmpty(password)) return Answer(BadParameter);
            reg.Cashier = cashier;
            if (reg.State == NoCashier) reg.State = Idle;
            return Answer();
        }

        public string ClearError()
        {
            if (reg != null) reg.Error = 0;
            return Answer();
        }

        public string ChangeKeyLockStatus(bool locked)
        {
            if (!connected) return Answer(WrongState);
            reg.KeyLocked = locked;
            return Answer();
        }

        public string OpenDrawer() => Refuse() ?? Answer();

        public string PrintDocumentHeader() => OpenReceipt(0, null);

        /// <summary>documentType 1 invoice, 2 e-invoice, 3 e-archive, for the given tax number.</summary>
        public string PrintDocumentHeader(string taxNumber, decimal amount, int documentType)
        {
            if (string.IsNullOrEmpty(taxNumber) || documentType < 1 || documentType > 3) return Refuse() ?? Answer(BadParameter);
            return OpenReceipt(documentType, taxNumber);
        }

        public string PrintFoodDocumentHeader() => OpenReceipt(4, null);

        string OpenReceipt(int documentType, string taxNumber)
        {
            var refused = Refuse(Idle);
            if (refused != null) return refused;
            reg.ReceiptNo++;
            reg.State = Selling;
            reg.DocumentType = documentType;
            reg.Total = reg.PaidTotal = reg.LastLine = 0;
            reg.Lines.Clear();
            if (taxNumber != null) reg.Lines.Add("VKN/TCKN " + taxNumber);
            return Answer();
        }

        /// <summary>status 0 a whole quantity, 1 a weighed one.</summary>
        public string PrintDepartment(int deptId, decimal quantity, decimal price, string name, int status)
        {
            var refused = Refuse(Selling);
            if (refused != null) return refused;
            if (quantity <= 0 || price < 0) return Answer(BadAmount);
            if (status == 0 && quantity != decimal.Truncate(quantity)) return Answer(BadParameter);
            reg.LastLine = Math.Round(quantity * price, 2);
            reg.Total += reg.LastLine;
            reg.Lines.Add(deptId + " " + (name ?? "").Trim() + " " + quantity + " x " + price);
            return Answer();
        }

        public string PrintRemarkLine(string[] lines)
        {
            var refused = Refuse(Selling, Subtotal, Payment, Paid);
            if (refused != null) return refused;
            reg.Lines.AddRange(lines.Where(l => l != null));
            return Answer();
        }

        public string PrintSubtotal(bool hardcopy)
        {
            var refused = Refuse(Selling, Subtotal);
            if (refused != null) return refused;
            reg.State = Subtotal;
            return Answer();
        }

        /// <summary>
        /// type 0 fee, 1 percent fee, 2 discount, 3 percent discount; on the last item while selling,
        /// on the whole receipt after a subtotal.
        /// </summary>
        public string PrintAdjustment(int type, decimal amount, int percentage)
        {
            var refused = Refuse(Selling, Subtotal);
            if (refused != null) return refused;
            var onSubtotal = reg.State == Subtotal;
            var baseAmount = onSubtotal ? reg.Total : reg.LastLine;
            decimal value;
            switch (type)
            {
                case 0: value = amount; break;
                case 1: value = Math.Round(baseAmount * percentage / 100m, 2); break;
                case 2: value = -amount; break;
                case 3: value = -Math.Round(baseAmount * percentage / 100m, 2); break;
                default: return Answer(BadParameter);
            }
            if (value == 0 || baseAmount + value < 0) return Answer(BadAmount);
            reg.Total += value;
            if (!onSubtotal) reg.LastLine += value;
            return Answer();
        }

        /// <summary>Takes a payment (type 0 cash, 1 card, others as sent); the part above what is due is change.</summary>
        public string PrintPayment(int type, int index, decimal amount)
        {
            var refused = Refuse(Selling, Subtotal, Payment, Paid);
            if (refused != null) return refused;
            if (amount <= 0) return Answer(BadAmount);
            reg.PaidTotal += Math.Min(amount, reg.Total - reg.PaidTotal);
            reg.Lines.Add("PAYMENT " + type + "/" + index + " " + amount);
            reg.State = reg.PaidTotal >= reg.Total ? Paid : Payment;
            return Answer();
        }

        /// <summary>A card payment authorised through the register's own EFT terminal.</summary>
        public string GetEFTAuthorisation(decimal amount, int installments, string cardNumber)
        {
            if (installments < 0) return Refuse() ?? Answer(BadParameter);
            return PrintPayment(1, 1, amount);
        }

        public string CloseReceipt(bool slip)
        {
            var refused = Refuse(Paid);
            if (refused != null) return refused;
            reg.State = Idle;
            return Answer();
        }

        public string VoidReceipt()
        {
            var refused = Refuse(Selling, Subtotal, Payment, Paid);
            if (refused != null) return refused;
            reg.Total = reg.PaidTotal = 0;
            reg.Lines.Clear();
            reg.State = Idle;
            return Answer();
        }

        /// <summary>VAT slot 0..7: "0|state|rate", or error 71 for an empty slot.</summary>
        public string GetVATRate(int index)
        {
            var refused = Refuse();
            if (refused != null) return refused;
            if (index < 0 || index >= reg.Vats.Length) return Answer(BadParameter);
            var rate = reg.Vats[index];
            return rate.HasValue ? Answer(0, (int)rate.Value) : VatNotDefined.ToString();
        }

        /// <summary>vatNo is the 1-based VAT slot of the department.</summary>
        public string SetDepartment(int id, string name, int vatNo, decimal price, int weighable, decimal limit)
        {
            var refused = Refuse(Idle);
            if (refused != null) return refused;
            if (id <= 0 || string.IsNullOrEmpty(name)) return Answer(BadParameter);
            if (vatNo < 1 || vatNo > reg.Vats.Length || !reg.Vats[vatNo - 1].HasValue) return Answer(VatNotDefined);
            reg.Departments[id] = new Department { Name = name, Vat = vatNo, Price = price, Weighable = weighable, Limit = limit };
            return Answer();
        }

        public string PrintXReport(int copy) => Refuse(Idle) ?? Answer();

        /// <summary>Ends the fiscal day: answers the Z number taken, then starts the receipt numbers again.</summary>
        public string PrintZReport()
        {
            var refused = Refuse(Idle);
            if (refused != null) return refused;
            var z = reg.ZNo++;
            reg.ReceiptNo = 0;
            return Answer(0, z);
        }

        public string PrintEndDayReport() => Refuse(Idle) ?? Answer();

        public string PrintPeriodicZZReport(int firstZ, int lastZ, int copy, bool detailed)
        {
            var refused = Refuse(Idle);
            if (refused != null) return refused;
            return Answer(firstZ >= 1 && firstZ <= lastZ && lastZ < reg.ZNo ? 0 : NoFiscalRecord);
        }

        public string PrintPeriodicDateReport(DateTime first, DateTime last, int copy, bool detailed)
        {
            var refused = Refuse(Idle);
            if (refused != null) return refused;
            return Answer(first.Date <= last.Date ? 0 : BadParameter);
        }

        /// <summary>Ends the fiscal-memory session opened for a report.</summary>
        public string CloseFM() => Refuse() ?? Answer();
    }
}
