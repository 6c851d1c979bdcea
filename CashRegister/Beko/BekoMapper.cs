/*
 * Maps a till receipt into the cloud terminal's basket, and maps the terminal's payment lines back
 * into the till's payment records. MapCloud builds the basket header and takes its lines from
 * SetItems, which switches to grouped tax lines above 60 items. Payments_ turns till payments into
 * numeric terminal codes. GetPayments reverses that and copies reference fields from matching
 * receipt payments. Money is sent as whole cents and quantities as thousandths.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Extensions;
using CashRegister.Beko.Cloud;

namespace CashRegister.Beko
{
    public class BekoMapper
    {
        /// <summary>
        /// A fresh Guid is drawn on every call, so mapping the same receipt twice yields two
        /// baskets with different BasketID values.
        /// </summary>
        public static Basket MapCloud(ReceiptModel receiptModel)
        {
            var basket = new Basket
            {
                BasketID = Guid.NewGuid().ToString(),
                Items = SetItems(receiptModel)
            };

            // The tax number is attached only when ExEmpty rejects neither CompanyName nor
            // TaxNumber and the number is not the all-ones value. A receipt without a company name
            // therefore goes out without CustomerInfo even if it has a tax number.
            if (!receiptModel.CompanyName.ExEmpty() && !receiptModel.TaxNumber.ExEmpty() && receiptModel.TaxNumber != "11111111111")
            {
                basket.CustomerInfo = new CustomerInfo { taxID = receiptModel.TaxNumber };
            }


            // A zero or negative discount leaves Adjust null. A positive one is sent in cents,
            // e.g. 3.50 becomes 350.
            if (receiptModel.TotalDiscount > 0)
            {


                basket.Adjust = new Adjust
                {
                    description = "İndirim",
                    type = 0,
                    discountOrSurcharge = 0,
                    value =  (int) (Math.Round(receiptModel.TotalDiscount, 2) * 100)

                };

            }



            return basket;
        }

        /// <summary>
        /// With 61 or more items, the receipt collapses into one line per combination of VAT rate
        /// and DepId. Exactly 60 items still go out line by line.
        /// </summary>
        public static List<Item> SetItems(ReceiptModel receiptModel)
        {
            List<Item> items = new List<Item>();

            if (receiptModel.Items.Count > 60)
            {
                foreach (var item in receiptModel.Items)
                {

                    // The key uses only the integer part of Vat together with DepId, e.g. Vat 18
                    // and DepId 3 give "KDV % 18 K3". The name lookup is what merges items, so two
                    // items share a line only when both parts match.
                    var name = "KDV % " + ((int)item.Vat).ToString() + " K" + item.DepId;

                    var groupLine = items.FirstOrDefault(i => i.name == name);
                    if (groupLine != null)
                    {
                        // Grouped lines sum item.Total rather than Price times Quantity: totals of
                        // 10.00 and 5.50 in the same group become one line with price 1550.
                        groupLine.price += (int)(Math.Round(item.Total, 2) * 100);
                    }
                    else
                    {
                        // The grouped line stands for one unit (quantity 1000), so its price is
                        // the whole group total. Its barcode is left empty.
                        var newGroupLine = new Item
                        {
                            barcode = "",
                            name = name,
                            pluNo = 0,
                            price = (int)(Math.Round(item.Total, 2) * 100),
                            sectionNo = item.DepId,
                            taxPercent = (int)item.Vat * 100,
                            unit = item.Unit,
                            quantity = 1000
                        };
                        items.Add(newGroupLine);
                    }

                }
                return items;
            }
            else
            {

                foreach (var item in receiptModel.Items)
                {
                    // Unit price and quantity are sent separately: Price 12.34 with Quantity 1.5
                    // gives price 1234 and quantity 1500. taxPercent is the integer part of Vat
                    // times 100, e.g. 18 gives 1800.
                    var line = new Item
                    {
                        barcode = item.Barcode,
                        name = item.Name,
                        pluNo = 0,
                        price = (int)(Math.Round(item.Price, 2) * 100),
                        sectionNo = item.DepId,
                        taxPercent = (int)item.Vat * 100,
                        unit = item.Unit,
                        quantity = (int)(Math.Round(item.Quantity, 3) * 1000)
                    };
                    items.Add(line);
                }
            }




            return items;
        }



        /// <summary>
        /// Each till payment becomes one terminal payment with a numeric code. The amount is cast
        /// through int after rounding, so it is always a whole number of cents. Payment types
        /// without their own case fall back to code 1, the same as cash.
        /// </summary>
        public static List<PaymentItem> Payments_(ReceiptModel receipt)
        {

            var Payments = new List<PaymentItem>();

            foreach (var t in receipt.Payments)
            {
                var payment = new PaymentItem();

                switch (t.PaymentType)
                {
                    case PaymentType.Cash:
                        payment.type = 1;
                        payment.description = "Nakit";
                        // When GivenAmount is set, the cash line carries Amount plus GivenAmount:
                        // Amount 20 with GivenAmount 5 sends 2500.
                        payment.amount = (decimal)(int)(Math.Round((t.GivenAmount > 0) ? t.Amount+t.GivenAmount : t.Amount, 2) * 100);
                        Payments.Add(payment);

                        break;
                    case PaymentType.CreditCard:
                        payment.type = 3;
                        payment.description = "Kredi Kartı";
                        payment.amount = (decimal)(int)(Math.Round(t.Amount, 2) * 100);
                        Payments.Add(payment);

                        break;
                    // Both food-card kinds share code 7 and use ReferansName as the description.
                    // GetPayments tells them apart again by operatorId.
                    case PaymentType.FoodCard:
                        payment.type = 7;
                        payment.description = t.ReferansName;
                        payment.amount = (decimal)(int)(Math.Round(t.Amount, 2) * 100);
                        Payments.Add(payment);

                        break;
                    case PaymentType.ExternalFoodCard:
                        payment.type = 7;
                        payment.description = t.ReferansName;
                        payment.amount = (decimal)(int)(Math.Round(t.Amount, 2) * 100);
                        Payments.Add(payment);

                        break;

                    case PaymentType.Other:
                        payment.type = 17;
                        payment.description = "Açık Hesap";
                        payment.amount = (decimal)(int)(Math.Round(t.Amount, 2) * 100);
                        Payments.Add(payment);

                        break;
                    default:
                        payment.type = 1;
                        payment.description = "Nakit";
                        payment.amount = (decimal)(int)(Math.Round(t.Amount, 2) * 100);
                        Payments.Add(payment);

                        break;

                }

            }


            // Lines are ordered card (3), food card (7), 10, cash (1), then anything else such as
            // 17. OrderBy is stable, so payments with the same code keep their receipt order.
            var sortedPayment = Payments.OrderBy(i => i.type == 3 ? 0 : i.type == 7 ? 1 : i.type == 10 ? 2 : i.type == 1 ? 3 : 99).ToList();


            return sortedPayment;

        }

        /// <summary>
        /// Lines whose getAmount is zero are skipped. ReferansId and ReferansName are copied from
        /// the first matching receipt payment. Except for code 1, a match needs an exactly equal
        /// Amount, so a differing amount leaves the references unset.
        /// </summary>
        public static List<CashRegister.PaymentItem> GetPayments(ReceiptModel receipt, List<PaymentItem> PaymentItems)
        {
            var modelPayment = new List<CashRegister.PaymentItem>();

            foreach (var t in PaymentItems)
            {
                var amount = t.getAmount();

                if (amount == 0)
                    continue;

                switch (t.type)
                {
                    case 1:
                        {
                            var paymentCash = new CashRegister.PaymentItem()
                            {
                                      PaymentType = PaymentType.Cash,
                                      Amount = amount
                            };
                            modelPayment.Add(paymentCash);

                            // For code 1, the references come from the first cash payment on the
                            // receipt, whatever its amount.
                            var paymentModel =
                                receipt.Payments.FirstOrDefault(x => x.PaymentType == PaymentType.Cash);

                               if (paymentModel != null)
                               {
                                   paymentCash.ReferansId = paymentModel.ReferansId;
                                   paymentCash.ReferansName = paymentModel.ReferansName;

                                   if (paymentModel.GivenAmount > 0)
                                   {
                                       paymentCash.ChangeAmount = paymentModel.GivenAmount;
                                       paymentCash.Amount = paymentModel.Amount;
                                   }
                               }

                            if (paymentModel == null || paymentModel.GivenAmount <= 0)
                                paymentCash.ChangeAmount = 0;
                        }
                        break;
                    case 3:
                        {
                            // An operatorId of 0 is replaced with 9999 on the incoming item
                            // itself, so the caller's list changes too. That value becomes BankId.
                            if (t.operatorId == 0)
                                t.operatorId = 9999;

                            var paymentCard = new CashRegister.PaymentItem()
                            {
                               PaymentType = PaymentType.CreditCard,
                               Amount = amount,
                                BankId = t.operatorId
                            };
                            modelPayment.Add(paymentCard);

                               var paymentModel = receipt.Payments.FirstOrDefault(x => 
                                   x.PaymentType == paymentCard.PaymentType && x.Amount == paymentCard.Amount);

                               if (paymentModel != null)
                               {
                                   paymentCard.ReferansId = paymentModel.ReferansId;
                                   paymentCard.ReferansName = paymentModel.ReferansName;
                               }

                          
                        }
                        break;
                    case 7:
                        {
                            // An operatorId from 1001 to 1005 marks an external food card; any
                            // other id gives FoodCard.
                            var paymentFoodCard = t.operatorId.In(1001, 1002, 1003, 1004,1005) ? new CashRegister.PaymentItem
                            {
                                 PaymentType = PaymentType.ExternalFoodCard,
                                 Amount = amount
                             } :
                                new CashRegister.PaymentItem
                                {
                                    PaymentType = PaymentType.FoodCard,
                                    Amount = amount
                                };

                            modelPayment.Add(paymentFoodCard);

                            // The lookup tries ExternalFoodCard entries first and falls back to
                            // FoodCard, regardless of the type chosen above. If both kinds have an
                            // equal amount, the external one wins.
                            var paymentModel = receipt.Payments.FirstOrDefault(x =>
                                x.PaymentType == PaymentType.ExternalFoodCard &&
                                x.Amount == paymentFoodCard.Amount);

                            if (paymentModel == null)
                                paymentModel = receipt.Payments.FirstOrDefault(x =>
                                    x.PaymentType == PaymentType.FoodCard &&
                                    x.Amount == paymentFoodCard.Amount);

                            if (paymentModel != null)
                            {
                                paymentFoodCard.ReferansId = paymentModel.ReferansId;
                                paymentFoodCard.ReferansName = paymentModel.ReferansName;
                            }

                           
                        }
                        break;
                    // Codes 10 and 17 both become Other with PaymentTypeErp.Veresiye, and neither
                    // copies references from the receipt.
                    case 10:
                        {
                            var paymentCredit = new CashRegister.PaymentItem
                            {
                                                    PaymentType = PaymentType.Other,
                                                    PaymentTypeErp = PaymentTypeErp.Veresiye,
                                                    Amount = amount
                            };

                            modelPayment.Add(paymentCredit);
                        }
                        break;
                    case 17:
                        {
                            var paymentOther = new CashRegister.PaymentItem
                            {
                                PaymentType = PaymentType.Other,
                                PaymentTypeErp = PaymentTypeErp.Veresiye,
                                Amount = amount
                            };

                            modelPayment.Add(paymentOther);
                        }
                        break;
                    // Unknown codes are recorded as cash. Unlike code 1, they are matched to a
                    // receipt payment only by cash type plus an exactly equal Amount.
                    default:
                        {
                            var paymentDefault = new CashRegister.PaymentItem()
                            {
                                  PaymentType = PaymentType.Cash,
                                  Amount = amount
                            };

                            modelPayment.Add(paymentDefault);

                            var paymentModel =
                                receipt.Payments.FirstOrDefault(x => x.PaymentType == paymentDefault.PaymentType && x.Amount == paymentDefault.Amount);

                            if (paymentModel != null)
                            {
                                paymentDefault.ReferansId = paymentModel.ReferansId;
                                paymentDefault.ReferansName = paymentModel.ReferansName;
                            }

                            paymentDefault.ChangeAmount = 0;
                        }
                        break;
                }
            }

            return modelPayment;
        }
    }
}
