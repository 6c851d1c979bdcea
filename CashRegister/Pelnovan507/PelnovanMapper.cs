/*
 * Builds a terminal Sale request from a ReceiptModel, and after the terminal answers, rebuilds
 * receipt payment lines from the payments it reports. Map and MapCloud both set totals, a
 * whole-sale discount rate, the document type, item lines and the customer. Only Map also appends
 * a coupon payment to the receipt, turns the receipt's payments into mediator-coded
 * PaymentInformation entries and adds the printed footer. GetPayment works the other way: it keeps
 * finished, nonzero terminal payments, picks a receipt payment type from the mediator code or the
 * sub-object present, and copies references from the first receipt payment of the same type and
 * amount.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using System.Linq;
using System.Net.Http;
using CashRegister.AzerNBA;
using Extensions;
using Newtonsoft.Json;
using PaymentType = CashRegister.PaymentType;

namespace CashRegister.Pelnovan507
{
    public class PelnovanMapper
    {
        /// <summary>
        /// Fills the given sale in place from the receipt. The steps run in order: totals and
        /// discount first, then items, customer, payments and the footer. The receipt is changed
        /// too, because a coupon becomes an extra payment line. Calling Map twice on one receipt
        /// appends the coupon line twice.
        /// </summary>
        public static void Map(ref Sale sale, ReceiptModel receipt, CashRegisterModel cashRegister)
        {
            // The gross price is the paid total with both discounts added back and point and
            // coupon payments taken out. For example, Total 90, SubDiscountTotal 5,
            // ItemsDiscountTotal 5 and no points or coupon give totalDiscount 10, totalPrice 100
            // and discountRate 100 - 100 * 90 / 100 = 10.
            var totalDiscount = receipt.SubDiscountTotal + receipt.ItemsDiscountTotal;
            var totalPrice = receipt.Total + totalDiscount - receipt.PointPayTotal - receipt.CouponTotal;
            // totalPrice must be nonzero, because decimal division by zero throws.
            var discountRate = 100 - (100M * (receipt.Total - receipt.PointPayTotal - receipt.CouponTotal)) / totalPrice;


            // With a coupon, the coupon amount is taken out of the discount and the three values
            // are recomputed without the coupon. For example, Total 80, ItemsDiscountTotal 30 and
            // CouponTotal 20 give totalDiscount 10, totalPrice 90 and a rate of 100 - 100 * 80 /
            // 90, about 11.11.
            if (receipt.CouponTotal > 0)
            {
                totalDiscount = totalDiscount - receipt.CouponTotal;
                totalPrice = receipt.Total + totalDiscount - receipt.PointPayTotal;
                discountRate = 100 - (100M * (receipt.Total - receipt.PointPayTotal)) / totalPrice;
                // The coupon is added as a GiftCard payment with the Kupon ERP type. This must
                // happen before MapPayment runs, which sends that line with mediator 27.
                receipt.Payments.Add(new PaymentItem
                {
                    PaymentType = PaymentType.GiftCard,
                    PaymentTypeErp = PaymentTypeErp.Kupon,
                    Amount = receipt.CouponTotal
                });
            }


            // GrossPrice and TotalPrice always get the same pre-discount value. The discount
            // travels only as the PriceEffect rate.
            sale.TotalPrice = (double)totalPrice;
            sale.GrossPrice = (double)totalPrice;
            sale.MainDocumentType = 1;
            sale.OrderNo = receipt.PosId.ToString();
            sale.ShowCreditCardMenu = receipt.ShowCreditCardMenu;
            // Expense receipts switch the main document type from 1 to 9. Every other receipt type
            // keeps 1.
            if (receipt.ReceiptType == ReceiptType.Expense)
            {
                sale.MainDocumentType = 9;
            }

            // The rate is computed whatever the discount is, but it is used only when
            // totalDiscount is positive.
            AddDiscount(sale, totalDiscount, discountRate);


            // Each receipt item maps to one sale item, in receipt order.
            sale.AddedSaleItems = new List<AddedSaleItem>();
            foreach (var item in receipt.Items)
            {
                AddedSaleItem saleItem = MapAddedSaleItem(item, receipt);
                sale.AddedSaleItems.Add(saleItem);
            }

            MapCustomer(ref sale, receipt);
            MapPayment(ref sale, receipt, cashRegister);
            AddFreeText(sale, receipt, cashRegister);
        }

        /// <summary>
        /// Same as Map, but with no coupon handling, order number, card-menu flag, payment list or
        /// footer. The coupon total is not subtracted here, and the receipt is left unchanged.
        /// </summary>
        public static void MapCloud(ref Sale sale, ReceiptModel receipt)
        {
            var totalDiscount = receipt.SubDiscountTotal + receipt.ItemsDiscountTotal;
            var totalPrice = receipt.Total + totalDiscount - receipt.PointPayTotal;
            // Here too, a zero totalPrice makes the division throw.
            var discountRate = 100 - (100M * (receipt.Total - receipt.PointPayTotal)) / totalPrice;


            sale.TotalPrice = (double)totalPrice;
            sale.GrossPrice = (double)totalPrice;

            sale.MainDocumentType = 1;
            if (receipt.ReceiptType == ReceiptType.Expense)
            {
                sale.MainDocumentType = 9;
            }

            AddDiscount(sale, totalDiscount, discountRate);


            sale.AddedSaleItems = new List<AddedSaleItem>();
            foreach (var item in receipt.Items)
            {
                AddedSaleItem saleItem = MapAddedSaleItem(item, receipt);
                sale.AddedSaleItems.Add(saleItem);
            }

            MapCustomer(ref sale, receipt);
        }

        /// <summary>
        /// Sets a type-2 price effect carrying the percentage rate only when there is a positive
        /// discount. Otherwise PriceEffect keeps whatever value it had before.
        /// </summary>
        private static void AddDiscount(Sale sale, decimal totalDiscount, decimal discountRate)
        {
            if (totalDiscount > 0)
            {
                sale.PriceEffect = new PriceEffect
                {
                    Type = 2,
                    Rate = discountRate
                };
            }
        }

        /// <summary>
        /// Replaces the bottom printables with a spacer and the formatted PosId, then adds one
        /// white-on-black bold line per note. The footer is rebuilt on every call and is not
        /// appended to.
        /// </summary>
        private static void AddFreeText(Sale sale, ReceiptModel receipt, CashRegisterModel cacheRegister)
        {
            sale.BottomPrintableItems = new List<BottomPrintableItems>()
            {
                new BottomPrintableItems{type    = "dSpace", height    = 30},
                new BottomPrintableItems{type = "dText",height = 24,text = FormatInId(receipt.PosId),alignment = "center",  fontSize = 25, backgroundColor = "white", color = "black"},
            };

            // The spacer and id lines are already in place, so a receipt without notes still
            // prints them.
            if (receipt.Notes.Count == 0) return;
            foreach (var note in receipt.Notes)
            {
                // Plain notes print at 30. A note containing the checked word prints at 50 on an
                // MM80 register and at 35 otherwise. The font size always equals the line height.
                var height = 30;
                if (note.Contains("Çağrıno"))
                {
                    if (cacheRegister.MM80)
                    {
                        height = 50;
                    }
                    else
                    {
                        height = 35;
                    }
                }

                sale.BottomPrintableItems.Add(new BottomPrintableItems
                {
                    type = "dText",
                    height = height,
                    text = "  " + note + "  ",
                    alignment = "center",
                    fontSize = height,
                    backgroundColor = "black",
                    fontWeight = "bold",
                    color = "white"
                });
            }
        }


        /// <summary>
        /// Large ids are shortened by removing a fixed offset and wrapping the rest in dots. For
        /// example, 8000000000000000042 gives ".42." and 6000000000000000007 gives ".7.".
        /// </summary>
        private static string FormatInId(long input)
        {
            // The higher threshold must be tested first, or values above it would lose only the
            // smaller offset. The comparison is strict, so exactly 8000000000000000000 falls to
            // the next test and prints as ".2000000000000000000.".
            if (input > 8000000000000000000) //  19 hane
            {
                return "." + (input - 8000000000000000000).ToString() + ".";
            }

            if (input > 6000000000000000000) //  19 hane
            {
                return "." + (input - 6000000000000000000).ToString() + ".";
            }

            // Values at or below the lower threshold print unchanged, including negatives.
            return input.ToString();
        }

        /// <summary>
        /// Produces exactly one PaymentInformation per receipt payment, in receipt order. The
        /// mediator is chosen by checking payment types first and ERP types afterwards. The first
        /// matching branch wins, so a GiftCard coupon line skips the type tests and reaches the
        /// Kupon branch.
        /// </summary>
        private static void MapPayment(ref Sale sale, ReceiptModel receipt, CashRegisterModel cashRegister)
        {
            var paymentInformation = new List<PaymentInformation>();
            foreach (var item in receipt.Payments)
            {
                // Ödeme Metoduna göre seçilen ödeme seçilen bankaya gönderelecek
                if (item.PaymentType == PaymentType.CreditCard ||
                    item.PaymentType == PaymentType.ExternalCreditCard)
                {
                    // Banka App ye gönderilecek
                    if (cashRegister.HasBankApp)
                    {
                        // bankId ye göre karşılığındaki banka 
                        if (item.BankId.In(16, 17, 18, 19, 20, 21, 22, 23, 24, 25))
                        {
                            // With the bank app, a bank id from 16 to 25 is sent as its own
                            // mediator, and any other bank id becomes mediator 2.
                            paymentInformation.Add(new PaymentInformation { Mediator = item.BankId, Amount = item.Amount });
                        }
                        else
                        {
                            paymentInformation.Add(new PaymentInformation { Mediator = 2, Amount = item.Amount });
                        }
                    }
                    else
                    {
                        // Without the bank app, every card payment, whatever its BankId, goes as
                        // mediator 9. GetPayment reads mediator 9 back as ExternalCreditCard.
                        paymentInformation.Add(new PaymentInformation { Mediator = 9, Amount = item.Amount });
                    }
                }
                else if (item.PaymentType.In(PaymentType.FoodCard))
                {
                    if (cashRegister.HasFoodCardApp)
                    {
                        // With the food card app, the bank id itself is the mediator. Without it,
                        // mediator 10 is used, the same as for external food cards.
                        paymentInformation.Add(new PaymentInformation { Mediator = item.BankId, Amount = item.Amount });
                    }
                    else
                    {
                        paymentInformation.Add(new PaymentInformation { Mediator = 10, Amount = item.Amount });
                    }
                }
                else if (item.PaymentType.In(PaymentType.ExternalFoodCard))
                {
                    paymentInformation.Add(new PaymentInformation { Mediator = 10, Amount = item.Amount });
                }
                else if (item.PaymentType.In(PaymentType.External))
                {
                    // External payments always use mediator 14.
                    paymentInformation.Add(new PaymentInformation { Mediator = 14, Amount = item.Amount });
                }
                else if (item.PaymentTypeErp.In(PaymentTypeErp.Veresiye))
                {
                    // Veresiye is sent as mediator 29 and Kupon as mediator 27. GetPayment maps
                    // both codes back to these ERP types.
                    paymentInformation.Add(new PaymentInformation { Mediator = 29, Amount = item.Amount });
                }

                else if (item.PaymentTypeErp.In(PaymentTypeErp.Kupon))
                {
                    paymentInformation.Add(new PaymentInformation { Mediator = 27, Amount = item.Amount });
                }
                else
                {
                    // Everything else falls to mediator 1, the only branch that sets GivenAmount.
                    // A positive GivenAmount is added on top of the amount: Amount 80 with
                    // GivenAmount 20 sends 100, and a zero GivenAmount sends 80.
                    paymentInformation.Add(new PaymentInformation
                    {
                        Mediator = 1,
                        Amount = item.Amount,
                        GivenAmount = item.GivenAmount > 0 ? item.Amount + item.GivenAmount : item.Amount
                    });
                }
            }

            // The list replaces any earlier PaymentInformations on the sale.
            sale.PaymentInformations = paymentInformation;
        }

        /// <summary>
        /// Picks the customer kind from the tax number length alone: exactly 11 characters means a
        /// person (type 1) with first and family name, and any other length means a company (type
        /// 2) with a company name.
        /// </summary>
        private static void MapCustomer(ref Sale sale, ReceiptModel receiptModel)
        {
            var customerParty = new CustomerParty();
            if (receiptModel.TaxNumber.Length == 11)
            {
                customerParty.CustomerType = 1;
                customerParty.FirstName = receiptModel.FirstName;
                customerParty.FamilyName = receiptModel.LastName; //surname
            }
            else
            {
                customerParty.CustomerType = 2;
                customerParty.CompanyName = receiptModel.CompanyName;
            }

            // Contact, address and tax office are copied the same way for both customer kinds.
            customerParty.TaxNumber = receiptModel.TaxNumber;
            customerParty.Phone = receiptModel.TelephoneNumber;
            customerParty.EMail = receiptModel.Email;
            customerParty.Address = receiptModel.CustomerAddress;
            customerParty.TaxOfficeName = receiptModel.TaxOffice;

            // City and District are always set to a dot, regardless of the receipt.
            customerParty.City = ".";
            customerParty.District = ".";
            // Country comes from the receipt through ExNotEmpty, which is given a default country
            // name.
            customerParty.Country = receiptModel.CustomerCountry.ExNotEmpty("Türkiye");

            sale.CustomerParty = customerParty;
        }

        /// <summary>
        /// Builds one sale line from a receipt item. The barcode becomes the stock reference, and
        /// the item is always marked non-generic.
        /// </summary>
        private static AddedSaleItem MapAddedSaleItem(ReceiptItem item, ReceiptModel receipt)
        {
            // The tax group is MCode when it is not ExEmpty, otherwise "KDV" plus the VAT
            // truncated to an int. A VAT of 18 gives "KDV18", and 8.5 gives "KDV8". LongName wins
            // over Name unless it is null.
            var saleItem = new AddedSaleItem
            {
                StockReference = item.Barcode,
                IsGeneric = false,
                UnitCode = item.Unit,
                TaxGroupCode = !item.MCode.ExEmpty() ? item.MCode : "KDV" + ((int)item.Vat),
                Name =  item.LongName ?? item.Name,
                ItemQuantity = item.Quantity,
                UnitPriceAmount = item.Price
            };

            // Quantities below 0.01 are resent in grams: the quantity is multiplied by 1000 and
            // the unit price divided by 1000. For example, 0.005 at 200 becomes 5 GRM at 0.2, so
            // the product still equals 1.
            if (item.Quantity < 0.01M)
            {
                saleItem.ItemQuantity = saleItem.ItemQuantity * 1000;
                saleItem.UnitCode = "GRM";
                saleItem.UnitPriceAmount = item.Price / 1000;
            }

            // When the receipt supplies a rounding delegate, it is applied to the line total.
            // Gross and total amounts are always equal on the line.
            if (receipt.Roundding != null)
            {
                saleItem.GrossPriceAmount = receipt.Roundding(item.Total);
                saleItem.TotalPriceAmount = receipt.Roundding(item.Total);
            }
            else
            {
                saleItem.GrossPriceAmount = item.Total;
                saleItem.TotalPriceAmount = item.Total;
            }

            return saleItem;
        }


        /// <summary>
        /// Rebuilds receipt payments from the terminal's reported payments. Each kept payment takes
        /// its reference id and name from the first receipt payment that matches its type and
        /// amount, and sometimes its bank. Two equal-amount payments of one type therefore both
        /// copy the first matching line's reference.
        /// </summary>
        public static List<PaymentItem> GetPayment(ReceiptModel receipt, SaleResult saleResult)
        {
            var payments = new List<PaymentItem>();

            foreach (var item in saleResult.Data.AddedPayments)
            {
                var amount = item.PaymentAmount;

                // Zero-amount entries and entries whose StatusId is neither 2 nor 12 are skipped
                // entirely.
                if (amount == 0)
                {
                    continue;
                }

                if (item.StatusId != 2 && item.StatusId != 12)
                {
                    continue;
                }

                // Which sub-object is present decides the branch: cash first, then external, then
                // online or bare mediator codes.
                if (item.CashPayment != null)
                {
                    var payment = new PaymentItem
                    {
                        PaymentType = CashRegister.PaymentType.Cash,
                        Amount = amount
                    };

                    payments.Add(payment);


                    // A cash payment matches the receipt by type and amount only. The change
                    // amount is set after the lookup, so it does not take part in matching.
                    var receiptPayment = receipt.Payments.FirstOrDefault(x =>
                        x.PaymentType == payment.PaymentType && x.Amount == payment.Amount);
                    if (receiptPayment != null)
                    {
                        payment.ReferansId = receiptPayment.ReferansId;
                        payment.ReferansName = receiptPayment.ReferansName;
                    }

                    payment.ChangeAmount = item.CashPayment?.ChangeAmount ?? 0;
                }
                else if (item.ExternalPayment != null)
                {
                    // The bank id is built by joining the mediator id and brand id as text and
                    // parsing the result with ToInteger. For example, mediator 14 with brand 3
                    // gives "143", which becomes 143.
                    var mediatorId = item.PaymentMediatorId + item.ExternalPayment.PaymentProviderBrandId.ToString();
                    var bankId = mediatorId.ToInteger();

                    var payment = new PaymentItem
                    {
                        PaymentType = CashRegister.PaymentType.External,
                        Amount = amount,
                        BankId = bankId
                    };

                    payments.Add(payment);

                    var receiptPayment = receipt.Payments.FirstOrDefault(x =>
                        x.PaymentType == payment.PaymentType && x.Amount == payment.Amount && x.BankId == bankId);

                    if (receiptPayment == null)
                    {
                        // If no External line matches that bank, an ExternalFoodCard line of the
                        // same amount is used instead.
                        receiptPayment = receipt.Payments.FirstOrDefault(x =>
                            x.PaymentType == PaymentType.ExternalFoodCard && x.Amount == payment.Amount );
                    }

                    if (receiptPayment != null)
                    {
                        payment.ReferansId = receiptPayment.ReferansId;
                        payment.ReferansName = receiptPayment.ReferansName;
                    }
                }
                else
                {
                    if (item.OnlinePayment != null)
                    {
                        // Online payments without a transaction number add nothing and skip the
                        // mediator checks below.
                        if (item.OnlinePayment.TransactionNo.ExEmpty())
                        {
                            continue;
                        }

                        // A positive acquirer id makes a CreditCard payment banked by the
                        // acquirer. Like the two branches below, this one continues, so the
                        // mediator-id checks that follow do not run for the same payment.
                        if (item.OnlinePayment.AcquirerId.ToInteger() > 0)
                        {
                            var payment = new PaymentItem()
                            {
                                PaymentType = CashRegister.PaymentType.CreditCard,
                                Amount = amount,
                                BankId = item.OnlinePayment.AcquirerId.ToInteger()
                            };

                            payments.Add(payment);

                            var receiptPayment = receipt.Payments.FirstOrDefault(x =>
                                x.PaymentType == payment.PaymentType && x.Amount == payment.Amount);

                            if (receiptPayment != null)
                            {
                                payment.ReferansId = receiptPayment.ReferansId;
                                payment.ReferansName = receiptPayment.ReferansName;
                            }

                            continue;
                        }
                        else if (receipt.ReceiptType == ReceiptType.Expense && item.OnlinePayment.PaymentMediatorId.ToInteger() == 2)
                        {
                            // On expense receipts, online mediator 2 becomes a CreditCard payment
                            // banked by the outer PaymentMediatorId.
                            var payment = new PaymentItem()
                            {
                                PaymentType = CashRegister.PaymentType.CreditCard,
                                Amount = amount,
                                BankId = item.PaymentMediatorId
                            };

                            payments.Add(payment);

                            var receiptPayment = receipt.Payments.FirstOrDefault(x =>
                                x.PaymentType == payment.PaymentType && x.Amount == payment.Amount);

                            if (receiptPayment != null)
                            {
                                payment.ReferansId = receiptPayment.ReferansId;
                                payment.ReferansName = receiptPayment.ReferansName;
                            }

                            continue;
                        }
                        else if (item.OnlinePayment.PaymentMediatorId.ToInteger() > 0)
                        {
                            // The type depends on the outer mediator id: 16 to 25 gives
                            // CreditCard, which mirrors MapPayment's bank range, and any other
                            // value gives External. Matching also requires the same bank, with
                            // ExternalFoodCard as the fallback.
                            var payment = new PaymentItem()
                            {
                                PaymentType = (item.PaymentMediatorId.ToInteger()).In(16, 17, 18, 19, 20, 21, 22, 23, 24, 25) ? PaymentType.CreditCard : PaymentType.External,
                                Amount = amount,
                                BankId = item.PaymentMediatorId
                            };

                            payments.Add(payment);

                            var receiptPayment = receipt.Payments.FirstOrDefault(x =>
                                x.PaymentType == payment.PaymentType && x.Amount == payment.Amount &&
                                x.BankId == item.PaymentMediatorId);

                            if (receiptPayment == null)
                            {
                                receiptPayment = receipt.Payments.FirstOrDefault(x =>
                                    x.PaymentType == PaymentType.ExternalFoodCard && x.Amount == payment.Amount);
                            }

                            if (receiptPayment != null)
                            {
                                payment.ReferansId = receiptPayment.ReferansId;
                                payment.ReferansName = receiptPayment.ReferansName;
                            }

                            continue;
                        }
                    }

                    // These mediator codes mirror the ones MapPayment sends: 9, 10, 29 and 27. Any
                    // other code adds no payment.
                    if (item.PaymentMediatorId == 9)
                    {
                        var payment = new PaymentItem
                        {
                            PaymentType = CashRegister.PaymentType.ExternalCreditCard,
                            Amount = amount
                        };
                        payments.Add(payment);

                        // ExternalCreditCard lines are tried first, then CreditCard lines of the
                        // same amount.
                        var receiptPayment = receipt.Payments.FirstOrDefault(x => x.PaymentType == PaymentType.ExternalCreditCard && x.Amount == payment.Amount);

                        if (receiptPayment == null)
                        {
                            receiptPayment = receipt.Payments.FirstOrDefault(x => x.PaymentType == PaymentType.CreditCard && x.Amount == payment.Amount);
                        }

                        if (receiptPayment != null)
                        {
                            payment.ReferansId = receiptPayment.ReferansId;
                            payment.ReferansName = receiptPayment.ReferansName;
                        }
                    }
                    else if (item.PaymentMediatorId == 10)
                    {
                        var payment = new PaymentItem
                        {
                            PaymentType = PaymentType.ExternalFoodCard,
                            Amount = amount
                        };

                        payments.Add(payment);
                        var receiptPayment = receipt.Payments.FirstOrDefault(x => x.PaymentType == PaymentType.ExternalFoodCard && x.Amount == payment.Amount);

                        if (receiptPayment == null) // erpde dış yemek kartı yoksa yedke kartı olarak eşleştir
                        {
                            receiptPayment = receipt.Payments.FirstOrDefault(x =>
                                x.PaymentType == PaymentType.FoodCard && x.Amount == payment.Amount);
                        }

                        if (receiptPayment != null)
                        {
                            payment.ReferansId = receiptPayment.ReferansId;
                            payment.ReferansName = receiptPayment.ReferansName;
                        }
                    }
                    else if (item.PaymentMediatorId == 29)
                    {
                        // Veresiye and Kupon payments get no reference lookup, so ReferansId and
                        // ReferansName stay unset.
                        var payment = new PaymentItem
                        {
                            PaymentType = PaymentType.Other,
                            PaymentTypeErp = PaymentTypeErp.Veresiye,
                            Amount = amount
                        };

                        payments.Add(payment);
                    }
                    else if (item.PaymentMediatorId == 27)
                    {
                        var payment = new PaymentItem
                        {
                            PaymentType = PaymentType.GiftCard,
                            PaymentTypeErp = PaymentTypeErp.Kupon,
                            Amount = amount
                        };

                        payments.Add(payment);
                    }
                }
            }

            // The result follows the order of the terminal's payments, not the order of the
            // receipt's.
            return payments;
        }

    }
}
