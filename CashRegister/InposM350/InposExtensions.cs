/*
 * Extension helpers for the Inpos register API. Messsage turns an InposExtError into a numeric
 * code, a Turkish label and an optional error detail. EmptyIt zeroes the register-side receipt and
 * totals records before reuse. Payed and TryBankPayment add up the cent amounts the register
 * reports and compare them with the amounts the program expects. Register amounts are integer
 * cents and are divided by 100 to get currency values.
 */
using System;
using Extensions;
using Inpos;

namespace CashRegister.InposM350
{
	public static class InposExtensions
	{

		/// <summary>
		/// Builds "code\nlabel\ndetail". For example, a connection error with no detail gives
		/// "2\nBağlantı Hatası\n", because the detail part is empty when the register reports NONE.
		/// Execute in the register class relies on the message starting with the numeric code.
		/// </summary>
		public static string Messsage(this InposExtError hata)
		{
			int intHata = Convert.ToInt32(hata);
			return $"{intHata}\n{InposExtErrorTurk(intHata)}\n{ErrorDetailString()}";
		}

		static string ErrorDetailString()
		{
			//Eğer hata detayı var ise gönderiliyor yoksa boş gönderiliyor
			InposExtErrorDetail inposExtErrorDetail = InposExt.ErrorDetail();
			// Asks the library for the detail of the last error. Only a detail other than NONE
			// adds a "Hata Detayı" line with its number and enum name.
			return inposExtErrorDetail != InposExtErrorDetail.NONE ? $"Hata Detayı: {Convert.ToInt32(inposExtErrorDetail)}\n{inposExtErrorDetail.ToString()}" : "";
		}

		/// <summary>
		/// Maps numeric error codes to Turkish labels. The order of the cases does not matter, and
		/// a code with no case, such as 19, comes back as its own digits.
		/// </summary>
		static string InposExtErrorTurk(int sira)
		{
			switch (sira)
			{
				case 0:
					return "Hata Yok";
				case 1:
					return "Başlatma Hatası";
				case 2:
					return "Bağlantı Hatası";
				case 3:
					return "Boş Argüman Hatası";
				case 4:
					return "Geçersiz Argüman Hatası";
				case 5:
					return "Mesaj Ayrıştırma Hatası";
				case 6:
					return "Geçersiz Ecr Durum Hatası";
				case 7:
					return "Geçersiz Satış Durumu Hatası";
				case 8:
					return "Geçersiz İşlem Hatası";
				case 9:
					return "Yazıcı Yok Kağıt Hatası";
				case 10:
					return "Gmp3 Eşleşme Hatası";
				case 11:
					return "Gmp3 Şifreleme Hatası";
				case 12:
					return "Gmp3 Paket Hatası";
				case 13:
					return "Gmp3 Uygulama Hash Hatası";
				case 14:
					return "Harici Yazıcı Hatası";
				case 17:
					return "Tsm Bağlantı Hatası";
				case 18:
					return "Ext Hata Sonu";

				case 100:
					return "İşlem Zaman Aşımı Hatası";
				case 101:
					return "Satış Bitmedi Hatası";

				case 15:
					return "Rapor Yazdırma Hatası";
				case 16:
					return "Yük Boyut Hatası";
				default:
					return sira.ToString();
			}
		}

		/// <summary>
		/// Zeroes the receipt number, z number, eruNo and timestamp fields.
		/// </summary>
		public static void EmptyIt(this InposSaleReceipt item)
		{
			item.receiptNo = 0;
			item.zNo = 0;
			item.eruNo = 0;
			item.dateTime = 0;
			return;
		}

		public static void EmptyIt(this InposEcrSaleTotals item)
		{
			item.totalAmount = 0;
			item.totalVat = 0;
			item.amountToPay = 0;
			item.cashPaymentAmount = 0;
			item.creditCardPaymentAmount = 0;
			item.itemCount = 0;
			return;
		}

		/// <summary>
		/// Resets the extended totals. The credit-card, meal-card and other-payment breakdowns are
		/// not touched.
		/// </summary>
		public static void EmptyIt(this InposEcrSaleTotalsExt item)
		{
			item.itemCount = 0;
			item.totalAmount = 0;
			item.totalVat = 0;
			item.amountToPay = 0;
			item.cashPaymentAmount = 0;
		}

		/// <summary>
		/// Adds the cash amount, the first totalCount credit-card acquirer amounts, the meal-card
		/// total and every positive other payment, each converted from cents. Returns true only on
		/// an exact match with value. Example: 1000 cash cents plus one 2550 acquirer gives 35.50.
		/// </summary>
		public static bool Payed(this InposEcrSaleTotalsExt totalsEx, decimal value)
		{
			decimal receiptPayedTotal = (decimal)(totalsEx.cashPaymentAmount / 100.00);
			if (totalsEx.creditCardPayment.totalCount > 0)
			{
				for (int i = 0; i <= totalsEx.creditCardPayment.totalCount - 1; i++)
				{
					receiptPayedTotal += (decimal)(totalsEx.creditCardPayment.acquires[i].amount / 100.00);
				}
			}
			receiptPayedTotal += (decimal)(totalsEx.mealCardPayment.totalAmount / 100.00);
			foreach (var other in totalsEx.others)
			{
				if (other.totalAmount > 0)
				{
					receiptPayedTotal += (decimal)(other.totalAmount / 100.00);
				}
			}
			if (receiptPayedTotal == value)
			{
				return true;
			}
			return false;
		}

		/// <summary>
		/// Returns how much of the receipt's card total the register has not recorded. Acquirer
		/// amounts are summed until the first zero entry, so a receipt card total of 150.00 against
		/// acquirers 10000, 0 returns 50.00. A receipt without card payments returns 0 at once, and
		/// the result is negative when the register holds more.
		/// </summary>
		public static decimal TryBankPayment(this InposEcrSaleTotalsExt totalsEx, ReceiptModel receipt)
		{
			//ayni data için birden fazla hata dönerse fişin sadece banka alanlarına tekrar ödeme ekleniyor
			decimal receiptCreditCardPayedTotal = receipt.CreditCardPayItemsTotal();
			if (receiptCreditCardPayedTotal == 0)
			{
				return 0;
			}
			decimal kasaReceiptCreditCardPayedTotal = 0;
			foreach (AcquirerAmount acquirerAmount in totalsEx.creditCardPayment.acquires)
			{
				if (acquirerAmount.amount == 0)
				{
					break;
				}
				decimal amount = ((decimal)acquirerAmount.amount) / 100M;
				kasaReceiptCreditCardPayedTotal += amount;
			}
			return receiptCreditCardPayedTotal - kasaReceiptCreditCardPayedTotal;
		}
	}
}
