/*
 * Turns a shop ReceiptModel into the Data body of a fiscal sale. It fills the payment totals,
 * removes any Other-paid share from Sum, and maps each line to an Item after the sub-discount. It
 * also accumulates one VAT row per rate, scaled by the share actually paid.
 */
namespace CashRegister.AzerNBA
{
    internal class Mapper
    {
        /// <summary>
        /// The cash amount is split into IncomingSum (cash total plus given amount) and ChangeSum
        /// (the given amount), and card and credit pay items both count as cashless. When the Other
        /// total is positive, Sum is reduced by it and paymentRatio becomes the paid share: a Total
        /// of 100 with Other 40 gives a ratio of 0.6 and a Sum of 60.
        /// </summary>
        public static Data Map(ReceiptModel receiptModel, string rrn)
        {
            var otherTotal = receiptModel.OtherPayItemsTotal();
            var givenAmountTotal = receiptModel.CashPayItemsGivenAmountTotal();
            var paymentRatio = 1m;

            var sale = new Data()
            {
                Cashier = receiptModel.UserName,
                Currency = "AZN",
                Sum = receiptModel.Total,
                CashSum = receiptModel.CashPayItemsTotal(),
                IncomingSum = (receiptModel.CashPayItemsTotal() + givenAmountTotal),
                ChangeSum = givenAmountTotal,
                CashlessSum = receiptModel.CreditCardPayItemsTotal() + receiptModel.CreditPayItemsTotal(),
                PrepaymentSum = 0,
                CreditSum = otherTotal
            };

            if (otherTotal > 0)
            {
                sale.CreditContract = "0001";
                sale.CreditPayer = receiptModel.CompanyName ?? "Unknown";
                paymentRatio = 1 - (otherTotal / sale.Sum);
                sale.Sum -= otherTotal;
            }  
             

            if (rrn != null)
            {
                sale.RRN = rrn;
            }

            sale.Items = new System.Collections.Generic.List<Item>();
            sale.VatAmounts = new System.Collections.Generic.List<VatAmount>();

            var subDiscountRate = receiptModel.SubDiscountTotalRate();

            foreach (var item in receiptModel.Items)
            {
                // Rounding comes before the sub-discount and the discounted total is not rounded
                // again: 10.005 becomes 10.01, then a 0.1 rate gives 9.009.
                var total = Round(item.DiscountedTotal());

                if (subDiscountRate > 0)
                {
                    total = total * (1 - subDiscountRate);
                }

                var urn = new Item()
                {
                    ItemName = item.Name,
                    ItemCodeType = 0,
                    ItemCode = item.Barcode,
                    ItemQuantityType = 0,
                    ItemQuantity = item.Quantity,
                    ItemPrice = total / item.Quantity,
                    ItemSum = total,
                    ItemVatPercent = item.Vat,                  
                };
                // ItemCreditpaySum is set to 0 only when there is an Other-paid share; otherwise
                // it stays null.
                if(otherTotal>0)
                    urn.ItemCreditpaySum = 0;

                AddVat(sale, urn, item.Vat, paymentRatio);

                sale.Items.Add(urn);
            }

            return sale;
        }

        /// <summary>
        /// AwayFromZero turns 2.345 into 2.35, whereas the default banker's rounding gives 2.34.
        /// </summary>
        private static decimal Round(decimal gelen, int HaneSatir = 2)
        {
            return System.Math.Round(gelen, HaneSatir, System.MidpointRounding.AwayFromZero);
        }

        /// <summary>
        /// VAT rows are keyed by exact percent. Each item adds its ItemSum times the ratio to the
        /// matching row, or opens a new row, so a 50 item at ratio 0.6 adds 30.
        /// </summary>
        private static void AddVat(Data sale, Item urn, decimal kdv, decimal vatOran)
        {
            foreach (var vats in sale.VatAmounts)
            {
                if (vats.VatPercent == kdv)
                {
                    vats.VatSum += urn.ItemSum * vatOran;
                    return;
                }
            }

            sale.VatAmounts.Add(new VatAmount()
            {
                VatSum = urn.ItemSum * vatOran,
                VatPercent = kdv
            });
        }
    }
}
