// Stand-in for Arcelik.Okc.External.GMP3Protocol, the GMP3 fiscal register SDK that P_POS's BekoMain
// drives. No device is reached: it acts as a plain connected register that accepts what it is sent
// and answers OK, keeping its own baskets, open receipt (items, discounts, payments), receipt number
// and Z number. A card payment's result callback is delivered at the next receipt status query.
// Its own error codes: -1 not paired, -2 unknown receipt or basket, -3 a receipt is already open,
// -5 not allowed in the receipt's state.
using System;
using System.Collections.Generic;
using System.Linq;

namespace Arcelik.Okc.External
{
    public class GMP3Protocol
    {
        public delegate void OnPaymentDetailedResultCallback(ARStatus status, PaymentDetails details);
        public delegate void onDeviceStatusChangedCallback(TerminalStatus status);

        const ARStatus NotPaired = (ARStatus)(-1), UnknownReceipt = (ARStatus)(-2), ReceiptOpen = (ARStatus)(-3), WrongState = (ARStatus)(-5);

        class Receipt
        {
            public int Status = 1;
            public readonly List<Item> Basket = new List<Item>();
            public bool HasBasket;
            public double Total, Cash, OtherPaid;
            public readonly List<CreditItemDetails> Cards = new List<CreditItemDetails>();
            public int ZNo, ReceiptNo;
            public double Paid => Cash + OtherPaid + Cards.Sum(c => c.amount);
        }

        class Device
        {
            public bool Added, PortAdded, Paired;
            public int ZNo = 1, ReceiptNo, LastRef, OpenRef;
            public readonly Dictionary<int, Receipt> Receipts = new Dictionary<int, Receipt>();
            public readonly Dictionary<SectionID, SectionInfo> Sections = new Dictionary<SectionID, SectionInfo>();
            public readonly string[] Header = new string[10];
            public double ReceiptLimit;
            public Action PendingCallback;
            public readonly VatInfo[] Vats =
            {
                new VatInfo { vatId = 0, vatRate = 0 }, new VatInfo { vatId = 1, vatRate = 1 }, new VatInfo { vatId = 2, vatRate = 8 },
                new VatInfo { vatId = 3, vatRate = 10 }, new VatInfo { vatId = 4, vatRate = 18 }, new VatInfo { vatId = 5, vatRate = 20 }
            };
        }

        static readonly Dictionary<string, Device> devices = new Dictionary<string, Device>();
        static bool portAdded, serviceStarted;
        readonly Device device;
        onDeviceStatusChangedCallback statusCallback;
        ARStatus lastError;

        public GMP3Protocol(string serial)
        {
            device = Get(serial);
        }

        static Device Get(string serial)
        {
            lock (devices)
            {
                if (!devices.TryGetValue(serial ?? "", out var d)) devices[serial ?? ""] = d = new Device();
                return d;
            }
        }

        public static ARStatus addDevice(string serial)
        {
            Get(serial).Added = true;
            return ARStatus.OK;
        }

        public static ARStatus addSerialPort(string port)
        {
            portAdded = !string.IsNullOrEmpty(port);
            return portAdded ? ARStatus.OK : NotPaired;
        }

        public static ARStatus startService()
        {
            serviceStarted = true;
            return ARStatus.OK;
        }

        public static bool isDevicePaired(string serial) => Get(serial).Paired;

        public bool isDevicePaired() => device.Paired;

        public ARStatus waitForDevicePaired(int seconds)
        {
            device.Paired = device.Added && portAdded && serviceStarted;
            return Result(device.Paired ? ARStatus.OK : NotPaired);
        }

        public ARStatus disableSectionVatCache() => Result(Check());

        public void setDeviceStatusChangedCb(onDeviceStatusChangedCallback callback) => statusCallback = callback;

        public string getLastError() => strerror((int)lastError);

        public string strerror(int status)
        {
            switch (status)
            {
                case 0: return "OK";
                case -1: return "DEVICE NOT PAIRED";
                case -2: return "UNKNOWN RECEIPT";
                case -3: return "A RECEIPT IS ALREADY OPEN";
                case -5: return "NOT ALLOWED IN THIS RECEIPT STATE";
                default: return "ERROR " + status;
            }
        }

        ARStatus Result(ARStatus status)
        {
            lastError = status;
            return status;
        }

        ARStatus Check() => device.Paired ? ARStatus.OK : NotPaired;

        ARStatus Find(int reference, out Receipt receipt)
        {
            receipt = null;
            if (!device.Paired) return Result(NotPaired);
            if (!device.Receipts.TryGetValue(reference, out receipt)) return Result(UnknownReceipt);
            return Result(ARStatus.OK);
        }

        public int beginSaleReceipt()
        {
            if (!device.Paired) return (int)Result(NotPaired);
            // A receipt on which nothing was printed yet is dropped; one with printed items stays open.
            if (device.OpenRef != 0 && device.Receipts[device.OpenRef].Status != 1) return (int)Result(ReceiptOpen);
            device.Receipts.Remove(device.OpenRef);
            var reference = ++device.LastRef;
            device.Receipts[reference] = new Receipt();
            device.OpenRef = reference;
            Result(ARStatus.OK);
            return reference;
        }

        public ARStatus queryReceiptStatus(int reference, ReceiptStatus status)
        {
            var callback = device.PendingCallback;
            device.PendingCallback = null;
            callback?.Invoke();
            var r = Find(reference, out var receipt);
            if (r == ARStatus.OK) status.statusCode = receipt.Status;
            return r;
        }

        public ARStatus getSaleReceiptDetails(int reference, SaleReceiptDetails details)
        {
            var r = Find(reference, out var receipt);
            if (r != ARStatus.OK) return r;
            details.net_total = Math.Round(receipt.Total, 2);
            details.payment_cash = receipt.Cash;
            details.payment_credit = receipt.OtherPaid;
            details.credit_items = receipt.Cards.ToArray();
            details.credit_item_count = receipt.Cards.Count;
            details.z_no = receipt.ZNo;
            details.receipt_no = receipt.ReceiptNo;
            return r;
        }

        public ARStatus createBasket(int reference)
        {
            var r = Find(reference, out var receipt);
            if (r == ARStatus.OK) receipt.HasBasket = true;
            return r;
        }

        public ARStatus clearBasket(int reference)
        {
            var r = Find(reference, out var receipt);
            if (r == ARStatus.OK) receipt.Basket.Clear();
            return r;
        }

        public ARStatus destroyBasket(int reference)
        {
            var r = Find(reference, out var receipt);
            if (r == ARStatus.OK)
            {
                receipt.Basket.Clear();
                receipt.HasBasket = false;
            }
            return r;
        }

        public bool isBasketEmpty(int reference) => Find(reference, out var receipt) != ARStatus.OK || receipt.Basket.Count == 0;

        public ARStatus addItem2Basket(int reference, Item item)
        {
            var r = Find(reference, out var receipt);
            if (r != ARStatus.OK) return r;
            if (!receipt.HasBasket || receipt.Status > 4) return Result(WrongState);
            receipt.Basket.Add(new Item { descr = item.descr, plu = item.plu, qty = item.qty, price = item.price, section = item.section });
            return r;
        }

        /// <summary>Prints the basket's items on the receipt: their amounts go into the receipt total.</summary>
        public ARStatus printProductItems(int reference)
        {
            var r = Find(reference, out var receipt);
            if (r != ARStatus.OK) return r;
            return Result(PrintBasket(receipt));
        }

        ARStatus PrintBasket(Receipt receipt)
        {
            if (receipt.Status != 1 && receipt.Status != 4) return receipt.Basket.Count == 0 ? ARStatus.OK : WrongState;
            foreach (var item in receipt.Basket) receipt.Total += Math.Round(item.qty * item.price, 2);
            receipt.Basket.Clear();
            receipt.Status = 4;
            return ARStatus.OK;
        }

        public ARStatus receiptAdjustment(string text, AdjustmentMode mode, AdjustmentType type, double amount, int reference)
        {
            var r = Find(reference, out var receipt);
            if (r != ARStatus.OK) return r;
            if (type == AdjustmentType.SUBTOTAL_DISCOUNT) PrintBasket(receipt);
            if (receipt.Status != 4 || amount < 0 || amount > receipt.Total) return Result(WrongState);
            receipt.Total -= amount;
            return r;
        }

        public ARStatus billInfoReceipt(string taxNumber, string serial, int number) => OpenReceiptCheck();

        public ARStatus e_BillInfoReceipt(string taxNumber, dispatchSelection dispatch) => OpenReceiptCheck();

        public ARStatus e_ArchiveInfoReceipt(string taxNumber, dispatchSelection dispatch) => OpenReceiptCheck();

        public ARStatus printInfoLines(InfoLineLocation location, InfoLineStyle style, string text) => OpenReceiptCheck();

        ARStatus OpenReceiptCheck()
        {
            if (!device.Paired) return Result(NotPaired);
            return Result(device.OpenRef != 0 ? ARStatus.OK : WrongState);
        }

        public ARStatus paymentItem(string text, PaymentType type, CurrencyID currency, int reference, double amount)
        {
            var r = StartPayment(reference, amount, out var receipt, out var applied);
            if (r != ARStatus.OK) return r;
            if (type == PaymentType.PAYMENT_MOTIV_CASH) receipt.Cash += applied;
            else receipt.OtherPaid += applied;
            FinishIfPaid(reference, receipt);
            return r;
        }

        public ARStatus paymentItemCreditDetailed(string text, CurrencyID currency, int reference, OnPaymentDetailedResultCallback callback, double amount)
        {
            var r = StartPayment(reference, amount, out var receipt, out var applied);
            if (r != ARStatus.OK) return r;
            var card = new CreditItemDetails { amount = applied, operator_id = 0 };
            receipt.Cards.Add(card);
            FinishIfPaid(reference, receipt);
            if (callback != null)
                device.PendingCallback = () => callback(ARStatus.OK, new PaymentDetails { amount = card.amount, operator_id = card.operator_id });
            return r;
        }

        /// <summary>Prints what is left in the basket, then takes the payment up to the amount still due (the rest is change).</summary>
        ARStatus StartPayment(int reference, double amount, out Receipt receipt, out double applied)
        {
            applied = 0;
            var r = Find(reference, out receipt);
            if (r != ARStatus.OK) return r;
            PrintBasket(receipt);
            if ((receipt.Status != 4 && receipt.Status != 5) || amount <= 0) return Result(WrongState);
            applied = Math.Min(amount, Math.Round(receipt.Total - receipt.Paid, 2));
            receipt.Status = 5;
            return r;
        }

        void FinishIfPaid(int reference, Receipt receipt)
        {
            if (Math.Round(receipt.Paid, 2) < Math.Round(receipt.Total, 2)) return;
            receipt.Status = 6;
            Close(reference, receipt);
        }

        void Close(int reference, Receipt receipt)
        {
            receipt.ReceiptNo = ++device.ReceiptNo;
            receipt.ZNo = device.ZNo;
            if (device.OpenRef == reference) device.OpenRef = 0;
        }

        /// <summary>Voids the open receipt.</summary>
        public ARStatus printReceiptVoid()
        {
            if (!device.Paired) return Result(NotPaired);
            if (device.OpenRef == 0 || !device.Receipts.TryGetValue(device.OpenRef, out var receipt)) return Result(WrongState);
            receipt.Basket.Clear();
            receipt.Status = 3;
            Close(device.OpenRef, receipt);
            return Result(ARStatus.OK);
        }

        public ARStatus closeLcdInfoScreen() => Result(Check());

        public ARStatus getVATsTable(VatsTable table)
        {
            if (!device.Paired) return Result(NotPaired);
            table.vat = device.Vats.Select(v => new VatInfo { vatId = v.vatId, vatRate = v.vatRate }).ToArray();
            table.vat_count = table.vat.Length;
            return Result(ARStatus.OK);
        }

        public ARStatus setSectionTable(string name, SectionID section, int flag, int vatId, double limit)
        {
            if (!device.Paired) return Result(NotPaired);
            if (device.OpenRef != 0) return Result(ReceiptOpen);
            if (!device.Vats.Any(v => v.vatId == vatId)) return Result(WrongState);
            device.Sections[section] = new SectionInfo { name = name, id = section, vatId = vatId, limit = limit };
            return Result(ARStatus.OK);
        }

        public ARStatus getSectionsTable(SectionsTable table)
        {
            if (!device.Paired) return Result(NotPaired);
            table.sections = device.Sections.Values.OrderBy(s => s.id).ToArray();
            table.section_count = table.sections.Length;
            return Result(ARStatus.OK);
        }

        public ARStatus setHeaderLine(int line, string text, HeaderStyle style)
        {
            if (!device.Paired) return Result(NotPaired);
            if (line < 1 || line > device.Header.Length) return Result(WrongState);
            device.Header[line - 1] = text;
            return Result(ARStatus.OK);
        }

        public ARStatus setReceiptLimit(double limit)
        {
            if (!device.Paired) return Result(NotPaired);
            device.ReceiptLimit = limit;
            return Result(ARStatus.OK);
        }

        public ARStatus loginAdmin(int password) => Result(Check());

        public ARStatus printDailyXReport() => ReportCheck();

        /// <summary>Ends the fiscal day: the Z number goes up and the receipt number starts again.</summary>
        public ARStatus printDailyZReport()
        {
            var r = ReportCheck();
            if (r != ARStatus.OK) return r;
            device.ZNo++;
            device.ReceiptNo = 0;
            return r;
        }

        public ARStatus printPastFiscalReportBetweenDates(FiscalReportDate first, FiscalReportDate last)
        {
            var r = ReportCheck();
            if (r != ARStatus.OK) return r;
            var a = new DateTime(first.year, first.month, first.day);
            var b = new DateTime(last.year, last.month, last.day);
            return Result(a <= b ? ARStatus.OK : WrongState);
        }

        public ARStatus printPastFiscalReportBetweenZNo(int first, int last)
        {
            var r = ReportCheck();
            if (r != ARStatus.OK) return r;
            return Result(first >= 1 && first <= last && last < device.ZNo ? ARStatus.OK : WrongState);
        }

        ARStatus ReportCheck()
        {
            if (!device.Paired) return Result(NotPaired);
            return Result(device.OpenRef != 0 ? ReceiptOpen : ARStatus.OK);
        }
    }
}
