// Stand-in for Inpos.InposExt, the static API of the Inpos register SDK. It acts as a plain
// connected device: it accepts the sale it is sent (items, payments, invoice data), keeps its own
// receipt and Z counters and the totals of the current and last receipt, and answers Success.
using System;
using System.Collections.Generic;
using System.Linq;

namespace Inpos
{
    public static class InposExt
    {
        private class Sale
        {
            public uint ReceiptNo;
            public uint ZNo;
            /// <summary>Started with invoice: once paid it waits for the invoice data before it closes.</summary>
            public bool Invoice;
            public readonly List<InposEcrSaleItem> Items = new List<InposEcrSaleItem>();
            public readonly List<KeyValuePair<PaymentType, ulong>> Payments = new List<KeyValuePair<PaymentType, ulong>>();
            public readonly Dictionary<PaymentType, Acquirer> Acquirers = new Dictionary<PaymentType, Acquirer>();
        }

        private static bool _initialized;
        private static uint _zNo = 1;
        private static uint _receiptNo;
        private static Sale _current;
        private static readonly List<Sale> _closed = new List<Sale>();
        private static InposSaleType _saleType;
        private static bool _keysBlocked;
        private static readonly Dictionary<byte, InposEcrSaleItem> _sections = new Dictionary<byte, InposEcrSaleItem>();

        public static InposExtError Initialize(int applicationId, string serialNumber, string ip, ushort port, uint timeout)
        {
            _initialized = true;
            return InposExtError.Success;
        }

        public static InposExtError Close()
        {
            _initialized = false;
            return InposExtError.Success;
        }

        public static InposExtErrorDetail ErrorDetail() { return InposExtErrorDetail.NONE; }
        public static InposExtError Login(uint timeout) { return Ready(); }
        public static InposExtError BlockEcrKeys() { _keysBlocked = true; return Ready(); }
        public static InposExtError UnblockEcrKeys() { _keysBlocked = false; return Ready(); }
        public static InposExtError CheckPrinterPaper(uint timeout) { return Ready(); }
        public static InposExtError SetSaleType(uint timeout, InposSaleType saleType) { _saleType = saleType; return Ready(); }

        private static InposExtError Ready()
        {
            return _initialized ? InposExtError.Success : InposExtError.BaslatmaHatasi;
        }

        public static InposExtError SectionData(uint timeout, ref InposEcrSaleItem data)
        {
            if (!_initialized) return InposExtError.BaslatmaHatasi;
            _sections[data.section] = data;
            return InposExtError.Success;
        }

        public static InposExtError StartSale(uint timeout)
        {
            if (!_initialized) return InposExtError.BaslatmaHatasi;
            if (_current == null) _current = new Sale { ReceiptNo = _receiptNo + 1, ZNo = _zNo };
            return InposExtError.Success;
        }

        public static InposExtError StartSaleWithInvoice(uint timeout)
        {
            var err = StartSale(timeout);
            if (err == InposExtError.Success) _current.Invoice = true;
            return err;
        }

        private static bool WaitsInvoiceData(Sale sale)
        {
            return sale.Invoice && sale.Payments.Count > 0 && Paid(sale) >= Total(sale);
        }

        public static InposExtError SaleState(uint timeout, out InposEcrSaleState state, ref InposEcrSaleTotals totals, ref InposSaleReceipt receipt)
        {
            state = _current == null ? InposEcrSaleState.Closed : (_current.Payments.Count > 0 ? InposEcrSaleState.Paying : InposEcrSaleState.Opened);
            var sale = _current ?? _closed.LastOrDefault();
            if (totals == null) totals = new InposEcrSaleTotals();
            if (receipt == null) receipt = new InposSaleReceipt();
            FillTotals(sale, totals);
            FillReceipt(sale, receipt);
            return Ready();
        }

        public static InposExtError EcrSaleState(int timeout, out InposEcrState ecrState, out InposEcrSaleState saleState)
        {
            saleState = _current == null ? InposEcrSaleState.Closed : InposEcrSaleState.Opened;
            if (_current == null) ecrState = InposEcrState.StateIdle;
            else if (WaitsInvoiceData(_current)) ecrState = InposEcrState.StateInvoiceInformation;
            else ecrState = _current.Payments.Count > 0 ? InposEcrState.StateEcrBlaockedPaying : InposEcrState.StateSale;
            return Ready();
        }

        public static InposExtError AddSaleItem(uint timeout, ref InposEcrSaleItem item, ref InposEcrSaleTotals totals)
        {
            if (_current == null) return InposExtError.GecersizSatisDurumu;
            _current.Items.Add(item);
            FillTotals(_current, totals);
            return InposExtError.Success;
        }

        public static InposExtError AddPayment(PaymentType type, ulong amount)
        {
            return AddPayment(type, amount, Acquirer.NONE);
        }

        public static InposExtError AddPayment(PaymentType type, ulong amount, Acquirer acquirer)
        {
            if (_current == null) return InposExtError.GecersizSatisDurumu;
            _current.Payments.Add(new KeyValuePair<PaymentType, ulong>(type, amount));
            _current.Acquirers[type] = acquirer;
            if (!_current.Invoice && Paid(_current) >= Total(_current)) CloseSale();
            return InposExtError.Success;
        }

        /// <summary>Closes an invoice sale that is paid and waits for its invoice data.</summary>
        public static InposExtError EndSaleWithInvoice(ref InposInvoiceData data)
        {
            if (_current == null) return _closed.Count == 0 ? InposExtError.GecersizSatisDurumu : InposExtError.Success;
            if (!WaitsInvoiceData(_current)) return InposExtError.GecersizSatisDurumu;
            CloseSale();
            return InposExtError.Success;
        }

        public static InposExtError EndSaleWithReturnedItemsSlip(PaymentType type)
        {
            if (_current == null) return InposExtError.GecersizSatisDurumu;
            _current.Payments.Add(new KeyValuePair<PaymentType, ulong>(type, Total(_current)));
            CloseSale();
            return InposExtError.Success;
        }

        public static InposExtError CancelSale(uint timeout)
        {
            if (_current != null)
            {
                _receiptNo = _current.ReceiptNo;
                _current = null;
            }
            return Ready();
        }

        /// <summary>Totals of the last closed receipt; an open receipt not yet fully paid answers EcrFisKapatilmamisParaEksik.</summary>
        public static InposExtError WaitReceiptData(int timeout, ref InposSaleReceipt receipt, ref InposEcrSaleTotalsExt totals)
        {
            if (receipt == null) receipt = new InposSaleReceipt();
            if (totals == null) totals = new InposEcrSaleTotalsExt();
            if (_current != null)
            {
                FillTotalsExt(_current, totals);
                return InposExtError.EcrFisKapatilmamisParaEksik;
            }
            var last = _closed.LastOrDefault();
            if (last == null) return InposExtError.GecersizSatisDurumu;
            FillReceipt(last, receipt);
            FillTotalsExt(last, totals);
            return InposExtError.Success;
        }

        /// <summary>Looks up a closed receipt by the receipt and Z numbers in <paramref name="receipt"/>.</summary>
        public static InposExtError ReceiptData(uint timeout, ref InposSaleReceipt receipt, ref InposEcrSaleTotalsExt totals)
        {
            var r = receipt;
            var sale = _closed.FirstOrDefault(x => x.ReceiptNo == r.receiptNo && x.ZNo == r.zNo);
            if (sale == null) return InposExtError.GecersizArguman;
            FillReceipt(sale, receipt);
            FillTotalsExt(sale, totals);
            return InposExtError.Success;
        }

        public static InposExtError XReport() { return Ready(); }

        public static InposExtError ZReport()
        {
            if (!_initialized) return InposExtError.BaslatmaHatasi;
            _zNo++;
            _receiptNo = 0;
            return InposExtError.Success;
        }

        public static InposExtError FMDataDate(uint timeout, uint startDate, uint endDate, out string data, ref int size)
        {
            data = "";
            size = 0;
            return Ready();
        }

        public static InposExtError FMDataZNo(uint timeout, ushort startZNo, ushort endZNo, out string data, ref int size)
        {
            data = "";
            size = 0;
            return Ready();
        }

        private static void CloseSale()
        {
            _receiptNo = _current.ReceiptNo;
            _closed.Add(_current);
            _current = null;
        }

        private static ulong Total(Sale sale)
        {
            ulong total = 0;
            foreach (var item in sale.Items)
            {
                var line = item.unitPrice * (item.multiplier == 0 ? 1000UL : item.multiplier) / 1000;
                total = total + line - Math.Min(total + line, item.discountAmount);
            }
            return total;
        }

        private static ulong Paid(Sale sale)
        {
            ulong paid = 0;
            foreach (var p in sale.Payments) paid += p.Value;
            return paid;
        }

        private static void FillReceipt(Sale sale, InposSaleReceipt receipt)
        {
            if (sale == null || receipt == null) return;
            receipt.receiptNo = sale.ReceiptNo;
            receipt.zNo = sale.ZNo;
        }

        private static void FillTotals(Sale sale, InposEcrSaleTotals totals)
        {
            if (sale == null || totals == null) return;
            totals.totalAmount = Total(sale);
            totals.itemCount = (uint)sale.Items.Count;
            totals.cashPaymentAmount = Sum(sale, PaymentType.Cash);
            totals.creditCardPaymentAmount = Sum(sale, PaymentType.CreditCard);
            totals.amountToPay = totals.totalAmount - Math.Min(totals.totalAmount, Paid(sale));
        }

        private static ulong Sum(Sale sale, PaymentType type)
        {
            ulong sum = 0;
            foreach (var p in sale.Payments) if (p.Key == type) sum += p.Value;
            return sum;
        }

        private static void FillTotalsExt(Sale sale, InposEcrSaleTotalsExt totals)
        {
            totals.itemCount = (uint)sale.Items.Count;
            totals.totalAmount = Total(sale);
            totals.amountToPay = totals.totalAmount - Math.Min(totals.totalAmount, Paid(sale));
            totals.cashPaymentAmount = Sum(sale, PaymentType.Cash);
            var cards = sale.Payments.Where(x => x.Key == PaymentType.CreditCard).ToList();
            totals.creditCardPayment = new CreditCardPayment
            {
                totalCount = cards.Count,
                acquires = cards.Select(x => new AcquirerAmount { acquirer = sale.Acquirers[x.Key], amount = x.Value }).ToArray()
            };
            totals.mealCardPayment = new MealCardPayment
            {
                totalCount = sale.Payments.Count(x => x.Key == PaymentType.FoodCard),
                totalAmount = Sum(sale, PaymentType.FoodCard)
            };
            totals.others = sale.Payments
                .Where(x => x.Key != PaymentType.Cash && x.Key != PaymentType.CreditCard && x.Key != PaymentType.FoodCard)
                .Select(x => new OtherPayment { type = x.Key, totalAmount = x.Value }).ToArray();
        }
    }
}
