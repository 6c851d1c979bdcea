/*
 * Calls each driver's mapper directly, with no device or listener, on the sample receipt or on
 * hand-built items and device answers, and checks the converted amounts, units, VAT codes,
 * departments and payments read back.
 */
using System.Collections.Generic;
using System.Linq;
using Xunit;

namespace CashRegister.Tests
{
    /// <summary>The sample receipt: items at VAT 10 (20.00) and VAT 20 (50.00 less 10.00), 5.00 off the subtotal.</summary>
    public class MapperTests
    {
        /// <summary>
        /// With a 5.00 subtotal discount, TotalPrice is the gross 70 (20 + 50), and the rate covers
        /// both discounts: 100 - 100 × 55 / 70, about 21.43 percent, which is 15 / 70.
        /// </summary>
        [Fact]
        public void Pelnovan_sends_the_discount_as_a_rate_over_the_gross_total_and_vat_as_tax_group()
        {
            var sale = new Pelnovan507.Sale();
            Pelnovan507.PelnovanMapper.Map(ref sale, Samples.Receipt(subDiscount: 5m), Samples.Model(CashRegisterType.Pelnovan));

            Assert.Equal(70d, sale.TotalPrice);
            Assert.Equal(100m - 100m * 55m / 70m, sale.PriceEffect.Rate);
            Assert.Equal(new[] { "KDV10", "KDV20" }, sale.AddedSaleItems.Select(i => i.TaxGroupCode));
        }

        /// <summary>
        /// One added payment with an online part and an acquirer must yield exactly one payment of
        /// 60.
        /// </summary>
        [Fact]
        public void Pelnovan_reads_a_card_payment_with_an_acquirer_back_once()
        {
            var receipt = Samples.Receipt(PaymentType.ExternalCreditCard);
            var result = new Pelnovan507.SaleResult { Data = new Pelnovan507.SaleComplate { AddedPayments = new List<Pelnovan507.AddedPayment> {
                new Pelnovan507.AddedPayment { PaymentAmount = 60m, StatusId = 2, PaymentMediatorId = 9,
                    OnlinePayment = new Pelnovan507.OnlinePayment { TransactionNo = "T1", AcquirerId = "62" } } } } };

            var payment = Assert.Single(Pelnovan507.PelnovanMapper.GetPayment(receipt, result));
            Assert.Equal(60m, payment.Amount);
        }

        /// <summary>
        /// VAT 10 and 20 go out as 1000 and 2000, amounts in cents and quantities in thousandths.
        /// Çay is 2 × 10.00, so price 1000 and quantity 2000; Kek is 50.00, so price 5000. Adjust
        /// 1500 is the 10.00 line discount plus the 5.00 subtotal discount.
        /// </summary>
        [Fact]
        public void Beko_basket_carries_cents_vat_hundredths_and_both_discounts()
        {
            var basket = Beko.BekoMapper.MapCloud(Samples.Receipt(subDiscount: 5m));

            Assert.Equal(new[] { 1000, 2000 }, basket.Items.Select(i => i.taxPercent));
            Assert.Equal(new[] { 1000, 5000 }, basket.Items.Select(i => i.price));
            Assert.Equal(new[] { 2000, 1000 }, basket.Items.Select(i => i.quantity));
            Assert.Equal(1500, basket.Adjust.value);
        }

        /// <summary>
        /// Sixty extra items make 62 lines, so the lines are grouped by VAT and department; the VAT
        /// 10, department 1 group totals 20.00 + 60 × 1.00 = 80.00, which is price 8000.
        /// </summary>
        [Fact]
        public void Beko_groups_more_than_sixty_items_by_vat_and_department()
        {
            var receipt = Samples.Receipt();
            for (int i = 0; i < 60; i++)
                receipt.Items.Add(new ReceiptItem { Name = "Su", Quantity = 1, Total = 1m, Vat = 10, DepId = 1 });

            var items = Beko.BekoMapper.MapCloud(receipt).Items;

            Assert.Equal(new[] { "KDV % 10 K1", "KDV % 20 K2" }, items.Select(i => i.name));
            Assert.Equal(8000, items[0].price);
        }

        [Fact]
        public void Beko_cash_payment_read_back_keeps_the_change_of_the_receipt()
        {
            var receipt = Samples.Receipt();
            receipt.Payments[0].GivenAmount = 40m;

            // The terminal's cash line (code 1) carries the cash handed over: 60.00 paid plus 40.00 change.
            var terminal = new List<Beko.PaymentItem> { new Beko.PaymentItem { type = 1, amount = 10000 } };
            var cash = Assert.Single(Beko.BekoMapper.GetPayments(receipt, terminal));

            Assert.Equal(60m, cash.Amount);
            Assert.Equal(40m, cash.ChangeAmount);
        }

        [Fact]
        public void Profilo_item_keeps_vat_and_line_discount()
        {
            // Items[1] is Kek: VAT 20, a 10.00 line discount and department 2.
            var item = Profilo.ProfiloMapper.GetItem(Samples.Receipt().Items[1], Samples.Model(CashRegisterType.Profilo));

            Assert.Equal(20d, item.decVatRate);
            Assert.Equal(10d, item.decDiscountAmount);
            Assert.Equal(2, item.iDepartmentId);
            // An item with only a name and a quantity (zero total, no VAT, no department) maps to
            // null.
            Assert.Null(Profilo.ProfiloMapper.GetItem(new ReceiptItem { Name = "x", Quantity = 1 }, Samples.Model(CashRegisterType.Profilo)));
        }

        [Fact]
        public void Profilo_item_keeps_a_barcode_that_is_not_a_number()
        {
            var item = Profilo.ProfiloMapper.GetItem(new ReceiptItem { Name = "Simit", Barcode = "SMT-1", Quantity = 1, Total = 5m, Vat = 10, DepId = 1 }, Samples.Model(CashRegisterType.Profilo));

            Assert.Equal("SMT-1", item.strBarcode);
        }

        [Fact]
        public void Profilo_department_whose_vat_rate_the_register_lacks_still_maps()
        {
            // The register lists only a 10 percent VAT, so an 8 percent department keeps rate 8
            // with VAT id 0.
            var vat8 = new Abstract.Vat { Id = 9, VatRate = 8 };
            var registerVats = new List<Edata.Floppy.DataModel.VatEntry> { new Edata.Floppy.DataModel.VatEntry { iVatId = 1, decVatRate = 10 } };
            var department = Assert.Single(Profilo.ProfiloMapper.Departman(new List<Abstract.Departman> { new Abstract.Departman { Id = 3, Name = "Kek", Vat = vat8 } }, registerVats));

            Assert.Equal(8, department.iVatRate);
            Assert.Equal(0, department.iVatId);
        }

        [Fact]
        public void Inpos_item_is_in_cents_and_thousandths_with_its_department()
        {
            // Kek in cents and thousandths: 50.00 is 5000, the 10.00 discount is 1000, quantity 1
            // is multiplier 1000, and department 2 becomes section 2.
            var item = InposM350.InposMapper.GetItem(Samples.Receipt().Items[1], true);

            Assert.Equal(5000UL, item.unitPrice);
            Assert.Equal(1000UL, item.discountAmount);
            Assert.Equal(1000U, item.multiplier);
            Assert.Equal((byte)2, item.section);
        }

        [Fact]
        public void Landedor_spreads_the_subtotal_discount_over_the_lines_and_maps_vat_to_departments()
        {
            // A 6.00 subtotal discount over net lines of 20.00 and 40.00 takes 2.00 and 4.00. Çay
            // becomes 18.00 over 2 units, 900 cents each, and Kek becomes 36.00, 3600. The
            // dictionary maps VAT 10 and 20 to departments 5 and 6.
            var items = Landedor.LandedorMapper.SetItems(Samples.Receipt(subDiscount: 6m), "R1",
                new Dictionary<int, int> { { 10, 5 }, { 20, 6 } }, new HashSet<int>());

            Assert.Equal(new[] { 900L, 3600L }, items.Select(i => i.price));
            Assert.Equal(new[] { 5, 6 }, items.Select(i => i.departmentNo));
            Assert.Equal(new[] { 10, 20 }, items.Select(i => i.vat));
        }
    }
}
