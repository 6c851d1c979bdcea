/*
 * Builds the receipt and register model that the tests share. The receipt's figures fit together:
 * lines of 20.00 and 50.00 less a 10.00 item discount leave 60.00, any subtotal discount comes off
 * Total, and the single payment equals Total. Each model gets a new empty folder under the temp
 * path, so files a driver writes there stay apart between tests.
 */
using System;
using System.Collections.Generic;
using System.IO;

namespace CashRegister.Tests
{
    /// <summary>The receipt the tests send: two items at VAT 10 and 20 (one discounted), one payment.</summary>
    internal static class Samples
    {
        public static ReceiptModel Receipt(PaymentType payment = PaymentType.Cash, decimal subDiscount = 0m)
        {
            // HasDb answers false to every query.
            var receipt = new ReceiptModel(ReceiptType.Receipt, null) { PosId = 1001, HasDb = sql => false };
            receipt.Items.Add(new ReceiptItem { Name = "Çay", Barcode = "8690000000011", Quantity = 2, Total = 20m, Vat = 10, DepId = 1, Unit = "AD", PluId = 1 });
            receipt.Items.Add(new ReceiptItem { Name = "Kek", Barcode = "8690000000028", Quantity = 1, Total = 50m, DiscountTotal = 10m, Vat = 20, DepId = 2, Unit = "AD", PluId = 2 });
            receipt.ItemsDiscountTotal = 10m;
            receipt.SubDiscountTotal = subDiscount;
            receipt.Total = 60m - subDiscount;
            receipt.Payments.Add(new PaymentItem { PaymentType = payment, Amount = receipt.Total, ReferansId = 7, ReferansName = "Kasa" });
            return receipt;
        }

        public static CashRegisterModel Model(CashRegisterType type, string ip = "127.0.0.1", int port = 1)
        {
            var folder = Path.Combine(Path.GetTempPath(), "crtest-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(folder);
            // BankIp uses the same port as Port, so one local listener on that port also answers
            // bank calls.
            return new CashRegisterModel
            {
                CashRegisterType = type,
                Ip = ip,
                BankIp = "http://127.0.0.1:" + port + "/",
                Port = port.ToString(),
                SerialNumber = "TST0001",
                Model = "TEST",
                AppFolder = folder,
                LoginModel = new LoginModel(1, "kasiyer", "1234", "0000")
            };
        }
    }
}
