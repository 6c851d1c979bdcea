/*
 * Drives an Inpos M350 fiscal register. Every library call goes through Execute, which retries,
 * reconnects on connection errors and turns InposExtError codes into Result<string> messages. A
 * print locks the keys, cancels any open sale, starts a sale, sends items, the subtotal discount
 * and payments, then waits for the finished receipt and copies its numbers and payments back onto
 * the ReceiptModel. kasaReceipt, kasaTotals and inposEcrSaleState are shared buffers that library
 * calls fill by reference and later steps read.
 */
using System;
using System.Diagnostics;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using Extensions;
using Inpos;

namespace CashRegister.InposM350
{
	public class InposM350 : Abstract.ACashRegister, ICashRegister, ICashRegisterPrivate
	{

		/// <summary>
		/// Set after _Pair and _Login succeed together. Cleared by CloseAndStartConnection, and by
		/// Execute on messages starting with 6, so that the next public call runs Init again.
		/// </summary>
		bool isInit = false;
		InposSaleReceipt kasaReceipt;
		InposEcrSaleTotals kasaTotals;
		InposEcrSaleState inposEcrSaleState;
		/// <summary>
		/// Timeout passed to most library calls. The Z-report range queries use ten times this
		/// value.
		/// </summary>
		private readonly uint timeout = 5000;
		public InposM350(CashRegisterModel cashRegister) : base(cashRegister) { }

		/// <summary>
		/// Returns success at once when already initialised. Otherwise it pairs with the register,
		/// chains _Login, and marks the instance initialised only when the combined result
		/// succeeds.
		/// </summary>
		public Result<string> Init()
		{
			if (isInit)
			{
				return Result<string>.Success();
			}
			var result = _Pair().Execute(_Login);
			if (result.Successful)
			{
				isInit = true;
			}
			return result;
		}

		public Result<string> PrintReceipt(ReceiptModel receipt)
		{
			// Clears the shared buffers so receipt and z numbers from a previous print are not
			// carried into this one.
			this.kasaReceipt.EmptyIt();
			this.kasaTotals.EmptyIt();
			receipt.DocumentID = "";
			try
			{
				if (!isInit)
				{
					var resultInit = Init();
					if (!resultInit.Successful)
					{
						return Result<string>.Fail(resultInit.Message);
					}
				}

				// Order matters. Keys are locked first, an open sale is cancelled before a new one
				// starts, and payments follow the items and the subtotal discount.
				return _KeyLock()
					.Execute(_HasOpenedDocumentClose)
					.Execute(_StartDocument, receipt)
					.Execute(_SendItem, receipt)
					.Execute(_DiscountSubTotal, receipt)
					.Execute(_Payment, receipt)
					.Execute(_EndReceipt, receipt);
			}
			catch (Exception ex)
			{
				throw ex;
			}
			finally
			{
				// Runs on every exit, including early returns and exceptions, so the register keys
				// are unlocked. Its result is ignored.
				_KeyUnlock();
			}
		}

		/// <summary>
		/// The document ID is ignored: whatever sale is currently open on the register is
		/// cancelled.
		/// </summary>
		public Result<string> CancelReceipt(string documentID)
		{
			return Execute(() =>
			{
				return InposExt.CancelSale(timeout);
			});

		}

		/// <summary>
		/// Reports success without contacting the register.
		/// </summary>
		public Result<string> CancelReceipt(ReceiptModel receipt)
		{
			return Result<string>.Success();
		}


		public Result<string> CashDrawerOpen()
		{
			return Result<string>.Fail(Constants.HasNotCashDriverOpen);
		}


		/// <summary>
		/// Sends each department as a register section, with its price in cents (12.50 becomes
		/// 1250) and its Id as the section byte. A failing department does not stop the loop: its
		/// message is appended, and the method still returns a successful result carrying the
		/// collected messages.
		/// </summary>
		public Result<string> LoadSetting(Abstract.SettingModel setting)
		{
			string message = "";
			foreach (var item in setting.Departman)
			{	
				var inposDepartman = new InposEcrSaleItem();
				inposDepartman.unitPrice = (ulong)(item.Price * 100);
				inposDepartman.discountRate = 0;
				inposDepartman.discountAmount = 0;
				inposDepartman.name = item.Name;
				inposDepartman.section = (byte)item.Id;
				var result = Execute(()=> {
					return InposExt.SectionData(timeout, ref inposDepartman);
				} );
				if (!result.Successful || result.IsFail)
				{
					message += result.Message;
				}
			}
			return Result<string>.Instance(true, message);
		}


		public Result<string> _CloseDocument(ReceiptModel receipt)
		{
			// Reports success with a message that documents cannot be closed on this register.
			return Result<string>.Instance(true, "Bu kasada belge kapatilamiyor");

		}

		/// <summary>
		/// Reads the sale state into inposEcrSaleState and refreshes kasaTotals and kasaReceipt by
		/// reference.
		/// </summary>
		public Result<string> _GetOpenDocument()
		{
			return Execute(() =>
			{
				return InposExt.SaleState(timeout,out inposEcrSaleState, ref kasaTotals, ref kasaReceipt);
			});
		}

		/// <summary>
		/// Cancels a sale left open on the register. When the state query itself fails, the print
		/// continues as if no sale were open.
		/// </summary>
		public Result<string> _HasOpenedDocumentClose()
		{
			var resultGetOpenDocument = _GetOpenDocument();
			if (resultGetOpenDocument.Successful && !resultGetOpenDocument.IsFail)
			{
				if (inposEcrSaleState != InposEcrSaleState.NONE)
				{
					return CancelReceipt("");
				}
			}
			return Result<string>.Success();
		}

		/// <summary>
		/// Invoice, e-invoice and e-archive invoice receipts start an invoice sale, and any other
		/// type starts a plain sale. On success the shared buffers are refreshed from the register.
		/// </summary>
		public Result<string> _StartDocument(ReceiptModel receipt)
		{
			Result<string> result;
			switch (receipt.ReceiptType)
			{
				case ReceiptType.Invoice:
					result = Execute(() =>
					{
						return InposExt.StartSaleWithInvoice(timeout);
					});
					break;
				case ReceiptType.EInvoice:
					result = Execute(() =>
					{
						return InposExt.StartSaleWithInvoice(timeout);
					});
					break;
				case ReceiptType.EArciveInvoice:
					result = Execute(() =>
					{
						return InposExt.StartSaleWithInvoice(timeout);
					});
					break;
				default:
					result = Execute(() =>
					{
						return InposExt.StartSale(timeout);
					});
					break;
			}

			if (result.Successful && !result.IsFail)
			{
				return _GetOpenDocument();
			}
			return result;
		}

		/// <summary>
		/// Finishes the sale. Invoice receipts first hand over invoice data. The loop then waits
		/// for the register's receipt data and handles each error until the paid total matches.
		/// </summary>
		public Result<string> _EndReceipt(ReceiptModel receipt)
		{

			var result = InvoiceComplate(receipt);
			if (result != InposExtError.NONE)
			{
				return Result<string>.Fail(result.Messsage());
			}
			// i runs from 1 to 6 while i <= 5, so WaitReceiptData is tried up to six times, each
			// with a 300000 timeout.
			int totalTryCount = 5;
			int i = 0;
			InposEcrSaleTotalsExt kasaTotalsEx = new InposEcrSaleTotalsExt();
			while (i <= totalTryCount)
			{
				i++;
				result = InposExt.WaitReceiptData(5 * 1000 * 60, ref kasaReceipt, ref kasaTotalsEx);
				if (result == InposExtError.NONE)
				{
					// A NONE result whose totals do not yet match the receipt total falls through
					// and waits again.
					if (kasaTotalsEx.HasPayedTotal(receipt.Total))
					{
						return ReceiptEndSucces(receipt, kasaTotalsEx);
					}
				}
				else
				if (result == InposExtError.InposErrorEndSaleNotReceived)
				{
					// The sale did not finish on the register. The card amount still missing is
					// offered again through the caller's TryAgainBank choice.
					var bankAgainPay = kasaTotalsEx.TryBankPayment(receipt);
					if (bankAgainPay > 0)
					{
						//getAgainBankRefreshType.Invoke devam ederse ödeme ekleniyor bankadan ödeme şeklindeyse kredi karti
						//cashden ödeme ise nakit
						//iptal ise bu alana giriliyor
						var getAgainBankRefreshType = receipt.TryAgainBank?.Invoke();
						// Bank re-adds the missing amount as a card payment, Cash adds it as cash,
						// and Cancel abandons the receipt. With no callback or any other answer,
						// the loop simply waits again.
						if (getAgainBankRefreshType == BankErrorRefreshType.Bank)
						{
							InposExt.AddPayment(Inpos.PaymentType.CREDIT_CARD, (ulong)(bankAgainPay * 100));
						}
						else if (getAgainBankRefreshType == BankErrorRefreshType.Cash)
						{
							InposExt.AddPayment(Inpos.PaymentType.CASH, (ulong)(bankAgainPay * 100));
						}
						else if (getAgainBankRefreshType == BankErrorRefreshType.Cancel)
						{
							return Result<string>.Fail(result.Messsage());
						}
					}
				}
				else
				if (result == InposExtError.InposErrorInvalidEcrState)
				{
					// The register is in the wrong state. A failed paper check tells the user the
					// paper is out; otherwise the user is told to look at the register screen. The
					// loop then waits again.
					if (InposExt.CheckPrinterPaper(timeout) != InposExtError.NONE)
					{
						receipt.HoldUp?.Invoke(Constants.OutOfPaper, false);
					}
					else
					{
						receipt.HoldUp?.Invoke(Constants.CheckCashRegisterScreen, false);
					}
				}
				else
				if ((new InposExtError[] { InposExtError.InposErrorConnection, InposExtError.InposErrorInit }).Contains(result))
				{
					//Başlatma Hata varsa tekrar close open yapmalıdır bağlantıyı koparıp tekrar bağlnıyor
					CloseAndStartConnection();
				}
			}
			// After the last attempt, the totals from the final wait decide. The failure message
			// uses the last code, which is NONE (code 0) when only the totals differed.
			if (kasaTotalsEx.HasPayedTotal(receipt.Total))
			{
				return ReceiptEndSucces(receipt, kasaTotalsEx);
			}
			return Result<string>.Fail(result.Messsage());

		}

		/// <summary>
		/// Copies the z and receipt numbers that WaitReceiptData left in kasaReceipt. Replaces the
		/// receipt's payments with those the register recorded.
		/// </summary>
		private Result<string> ReceiptEndSucces(ReceiptModel receipt, InposEcrSaleTotalsExt kasaTotalsEx)
		{
			receipt.ZNumber = (int)kasaReceipt.zNo;
			receipt.ReceiptNumber = (int)kasaReceipt.receiptNo;
			receipt.Payments = InposMapper.GetPayment(kasaTotalsEx, receipt);
			return Result<string>.Success();
		}

		/// <summary>
		/// Drops the connection and pairs again without logging in. isInit stays false, so the next
		/// Init logs in too.
		/// </summary>
		Result<string> CloseAndStartConnection()
		{
			isInit = false;
			InposExt.Close();
			return _Pair();
		}


		/// <summary>
		/// Only the three invoice receipt types need invoice data. Other types return NONE, and
		/// _EndReceipt goes straight to waiting.
		/// </summary>
		InposExtError InvoiceComplate(ReceiptModel receipt)
		{
			if ((new ReceiptType[] { ReceiptType.Invoice, ReceiptType.EInvoice, ReceiptType.EArciveInvoice }).Contains(receipt.ReceiptType))
			{
				return WaitInvoice(receipt);
			}
			return InposExtError.NONE;
		}
		/// <summary>
		/// Polls the register state for up to 300000 ms by stopwatch until it reports WAITING_DL,
		/// then sends the invoice data. A successful poll in another state sleeps one second; a
		/// failed poll is retried at once. Running out of time returns InposErrorTimeout.
		/// </summary>
		private InposExtError WaitInvoice(ReceiptModel receipt)
		{
			var watch = new Stopwatch();
			watch.Start();
			while (watch.ElapsedMilliseconds <= (5*1000*60))
			{
				//WAIT INVOICE
				if (InposExt.EcrSaleState(1500, out InposEcrState inposEcrState, out InposEcrSaleState inposEcrSaleState) == InposExtError.NONE)
				{
					if (inposEcrState == InposEcrState.WAITING_DL)
					{
						InposInvoiceData inposInvoiceData = new InposInvoiceData();
						switch (receipt.ReceiptType)
						{
							case ReceiptType.Invoice:
								inposInvoiceData.invoiceType = InvoiceType.INVOICE_PRINTED;
								// A printed invoice needs a number. When ExNotEmpty is false, the
								// string "1" is sent.
								inposInvoiceData.invoiceNo = receipt.InvoiceSerialNumber.ExNotEmpty() ? receipt.InvoiceSerialNumber : "1";
								break;
							case ReceiptType.EInvoice:
								inposInvoiceData.invoiceType = InvoiceType.E_INVOICE;
								break;
							case ReceiptType.EArciveInvoice:
								inposInvoiceData.invoiceType = InvoiceType.E_ARCHIVE_INVOICE;
								break;
						}
						return SendInvoiceInfo(inposInvoiceData, receipt);
					}
					else
					{
						System.Threading.Thread.Sleep(1000);
					}
				}
			}
			watch.Stop();
			return InposExtError.InposErrorTimeout;
		}

		/// <summary>
		/// The general tax number constant, or any number longer than 10 characters, is sent as
		/// SPECIAL; shorter numbers are sent as TCKN_VKN. One slip and a delivery note are
		/// requested.
		/// </summary>
		private InposExtError SendInvoiceInfo(InposInvoiceData data, ReceiptModel receipt)
		{
			if (receipt.TaxNumber == Constants.GENEL_VERGI_NUMARASI || receipt.TaxNumber.Length > 10)
			{
				data.noType = CustomerNoType.SPECIAL;
			}
			else
			{
				data.noType = CustomerNoType.TCKN_VKN;
			}
			data.slipCount = 1;
			data.printDeliveryNote = 1;
			data.customerNo = receipt.TaxNumber;
			return InposExt.EndSaleWithInvoice(ref data);
		}

		public Result<string> _Ping()
		{
			return Result<string>.Success();
		}

		/// <summary>
		/// Expense receipts are closed with one returned-items slip call per payment, supporting
		/// cash, credit card and food card only. Other receipts add each payment to the open sale
		/// in cents, truncated by the ulong cast.
		/// </summary>
		public Result<string> _Payment(ReceiptModel receipt)
		{
			if (receipt.ReceiptType == ReceiptType.Expense)
			{
				foreach (var item in receipt.Payments)
				{
					Result<string> result;
					switch (item.PaymentType)
					{
						case PaymentType.Cash:
							result = Execute(() =>
							{
								return InposExt.EndSaleWithReturnedItemsSlip(Inpos.PaymentType.CASH);
							});
							if (!result.Successful || result.IsFail)
							{
								return result;
							}
							break;
						case PaymentType.CreditCard:
							if (!cashRegister.HasBankApp)
							{
								return Result<string>.Fail(Constants.HasNotBankApp);
							}
							result = Execute(() =>
							{
								return InposExt.EndSaleWithReturnedItemsSlip(Inpos.PaymentType.CREDIT_CARD);
							});
							if (!result.Successful || result.IsFail)
							{
								return result;
							}
							break;
						case PaymentType.FoodCard:
							if (!cashRegister.HasFoodCardApp)
							{
								return Result<string>.Fail(Constants.HasNotFoodCardApp);
							}
							result = Execute(() =>
							{
								return InposExt.EndSaleWithReturnedItemsSlip(Inpos.PaymentType.FOOD_CARD);
							});
							if (!result.Successful || result.IsFail)
							{
								return result;
							}
							break;
						default:
							return Result<string>.Fail(string.Format(Constants.PaynemtTypeNotSupported, item.PaymentType.ToString()));
					}

				}
			}
			else
			{
				// Counts card payments so the operator confirms each card payment except the last.
				// For example, with two card payments only the first one prompts.
				int paymentCreditCardCount = receipt.Payments.Where(x => x.PaymentType == PaymentType.CreditCard || x.PaymentType == PaymentType.ExternalCreditCard).Count();
				var hasCardPay = receipt.Payments.Any(x => (new PaymentType[] { PaymentType.FoodCard, PaymentType.ExternalFoodCard, PaymentType.CreditCard, PaymentType.ExternalCreditCard }).Contains(x.PaymentType));
				foreach (var item in receipt.Payments)
				{
					switch (item.PaymentType)
					{
						case PaymentType.Cash:
							var resultCashAdd = Execute(() =>
							{
								return InposExt.AddPayment(Inpos.PaymentType.CASH, (ulong)(item.Amount * 100));
							});
							if (!resultCashAdd.Successful || resultCashAdd.IsFail)
							{
								return resultCashAdd;
							}
							break;
						case PaymentType.Other:
							var resultOtherAdd = Execute(() =>
							{
								return InposExt.AddPayment(Inpos.PaymentType.OTHERS, (ulong)(item.Amount * 100));
							});
							if (!resultOtherAdd.Successful || resultOtherAdd.IsFail)
							{
								return resultOtherAdd;
							}
							break;
						case PaymentType.CreditCard:
							if (!cashRegister.HasBankApp)
							{
								return Result<string>.Fail(Constants.HasNotBankApp);
							}
							paymentCreditCardCount--;
							var resultYurticiKart = Execute(() =>
							{
								return InposExt.AddPayment(Inpos.PaymentType.CREDIT_CARD, (ulong)(item.Amount * 100));
							});

							if (paymentCreditCardCount > 0)
							{
								// Confirmation is asked before the add result is checked. A
								// missing HoldUp compares null with false, which is not equal, so
								// it does not stop the payment.
								if (receipt.HoldUp?.Invoke(item.PaymentType.ToString() + "\n" + item.Amount.ToString() + " için ödeme alındı mı ? ", true) == false)
								{
									return Result<string>.Fail(Constants.PaymentNotReceived);
								}
							}
							if (!resultYurticiKart.Successful || resultYurticiKart.IsFail)
							{
								return resultYurticiKart;
							}
							break;
						case PaymentType.ExternalCreditCard:
							// External credit cards share the countdown but need no bank
							// application.
							paymentCreditCardCount--;
							var resultYurdisiKart = Execute(() =>
							{
								return InposExt.AddPayment(Inpos.PaymentType.EXTERNAL_CREDIT_CARD, (ulong)(item.Amount * 100));
							});
							if (paymentCreditCardCount > 0)
							{
								if (receipt.HoldUp?.Invoke(item.PaymentType.ToString() + "\n" + item.Amount.ToString() + " için ödeme alındı mı ? ", true) == false)
								{
									return Result<string>.Fail(Constants.PaymentNotReceived);
								}
							}
							if (!resultYurdisiKart.Successful || resultYurdisiKart.IsFail)
							{
								return resultYurdisiKart;
							}
							break;
						case PaymentType.FoodCard:
							if (!cashRegister.HasFoodCardApp)
							{
								return Result<string>.Fail(Constants.HasNotFoodCardApp);
							}

							var resultFoodCard = Execute(() =>
							{
								return InposExt.AddPayment(Inpos.PaymentType.FOOD_CARD, (ulong)(item.Amount * 100));
							});
							if (!resultFoodCard.Successful || resultFoodCard.IsFail)
							{
								return resultFoodCard;
							}
							break;
						// External food cards are sent with the FOOD_CARD type and need no
						// food-card application.
						case PaymentType.ExternalFoodCard:
							var resultExternalFoodCard = Execute(() =>
							{
								return InposExt.AddPayment(Inpos.PaymentType.FOOD_CARD, (ulong)(item.Amount * 100));
							});
							if (!resultExternalFoodCard.Successful || resultExternalFoodCard.IsFail)
							{
								return resultExternalFoodCard;
							}
							break;
						default:
							return Result<string>.Fail(string.Format(Constants.PaynemtTypeNotSupported, item.PaymentType.ToString()));
					}

				}
				//Son olarak kart ödemelerinde sipariş bitiyor mu device ekleniyorsa 5 saniye bekliyoruz
				if (hasCardPay)
				{
					System.Threading.Thread.Sleep(5000);
				}
			}
			return Result<string>.Success();
		}

		/// <summary>
		/// Maps and sends each item in order; the register updates kasaTotals after each one. The
		/// first failing item ends the loop with its error.
		/// </summary>
		public Result<string> _SendItem(ReceiptModel receipt)
		{
			foreach (var item in receipt.Items)
			{
				InposEcrSaleItem newitem = InposMapper.GetItem(item, cashRegister.SingleLine);
				var result = Execute(() =>
				{
					return InposExt.AddSaleItem(timeout, ref newitem, ref kasaTotals);
				});
				if (!result.Successful || result.IsFail)
				{
					return result;
				}
			}
			return Result<string>.Success();
		}

		/// <summary>
		/// A zero subtotal discount sends nothing. Otherwise a sale item carrying only the discount
		/// in cents is added, so 5.00 becomes 500.
		/// </summary>
		public Result<string> _DiscountSubTotal(ReceiptModel receipt)
		{
			if (receipt.SubDiscountTotal == 0)
			{
				return Result<string>.Success();
			}
			InposEcrSaleItem subtotal = new InposEcrSaleItem
			{
				discountRate = 0,
				discountAmount = (ulong)(receipt.SubDiscountTotal * 100),
			};
			return Execute(() =>
			{
				return InposExt.AddSaleItem(timeout, ref subtotal, ref kasaTotals);
			});
		}

		public Result<string> _SetModeSale()
		{
			return Result<string>.Success();
		}

		/// <summary>
		/// Connects using the model's serial number, address and port, with up to five attempts.
		/// </summary>
		public Result<string> _Pair()
		{
			return Execute(() =>
			{
				return InposExt.Initialize(99668, cashRegister.SerialNumber, cashRegister.Ip, cashRegister.PortNumber, timeout);
			}, tryCount: 5);
		}
		public Result<string> _Login()
		{
			return Execute(() =>
			{
				// A register already in a sale counts as logged in, so the print can close that sale.
				InposExtError login = InposExt.Login(timeout);
				return login == InposExtError.InposExtErrorSaleAlreadyStarted ? InposExtError.NONE : login;
			}, tryCount: 5);
		}

		public Result<string> _KeyLock()
		{
			return Execute(() =>
			{
				return InposExt.BlockEcrKeys();
			});
		}

		public Result<string> _KeyUnlock()
		{
			return Execute(() =>
			{
				return InposExt.UnblockEcrKeys();
			});
		}

		/// <summary>
		/// The report methods initialise first when needed, then run the report through Execute.
		/// </summary>
		public Result<string> XReport()
		{
			if (!isInit)
			{
				var resultInit = Init();
				if (!resultInit.Successful)
				{
					return Result<string>.Fail(resultInit.Message);
				}
			}
			return Execute(() =>
			{
				return InposExt.XReport();
			});
		}

		public Result<string> ZReport()
		{

			if (!isInit)
			{
				var resultInit = Init();
				if (!resultInit.Successful)
				{
					return Result<string>.Fail(resultInit.Message);
				}
			}

			return Execute(() =>
			{
				return InposExt.ZReport();
			});

		}

		/// <summary>
		/// The dates are formatted with yyy, which for four-digit years gives an eight-digit
		/// yyyyMMdd number. The returned fiscal memory data, up to 12288 bytes, is discarded; only
		/// the error code is used.
		/// </summary>
		public Result<string> ZReportDateBetween(DateTime startDate, DateTime endDate)
		{
			if (!isInit)
			{
				var resultInit = Init();
				if (!resultInit.Successful)
				{
					return Result<string>.Fail(resultInit.Message);
				}
			}
			int size = 1024 * 12;
			var startDateStr = startDate.ToString("yyyMMdd");
			var endDateStr = endDate.ToString("yyyMMdd");
			return Execute(() =>
			{
				return InposExt.FMDataDate(10 * timeout, UInt32.Parse(startDateStr), UInt32.Parse(endDateStr), out _, ref size);
			});
		}

		/// <summary>
		/// Z numbers are cast to UInt16, so they need to be within 0 to 65535.
		/// </summary>
		public Result<string> ZReportNumberBetween(int startZNumber, int endZNumber)
		{
			if (!isInit)
			{
				var resultInit = Init();
				if (!resultInit.Successful)
				{
					return Result<string>.Fail(resultInit.Message);
				}
			}
			int size = 1024 * 12;
			var z1 = (UInt16)startZNumber;
			var z2 = (UInt16)endZNumber;
			return Execute(() =>
			{
				return InposExt.FMDataZNo(10 * timeout, z1, z2, out _, ref size);
			});
		}

		public Result<string> BankReport()
		{
			return Result<string>.Fail(Constants.BankReportConnot);
		}

		/// <summary>
		/// Calls func up to tryCount times, stopping at the first NONE. A connection error from a
		/// delegate whose method name lacks "Pair" triggers a reconnect and one more single-try
		/// call. Any remaining error becomes a failed result whose message begins with the numeric
		/// code. A code starting with the digit 6, such as invalid ECR state, clears isInit.
		/// </summary>
		private Result<string> Execute(Func<InposExtError> func, int tryCount = 1)
		{
			InposExtError inposExtError = InposExtError.NONE;
			for (int i = 0; i < tryCount; i++)
			{
				inposExtError = func.Invoke();
				if (inposExtError == InposExtError.NONE)
				{
					break;
				}
			}

			if (inposExtError != InposExtError.NONE)
			{
				if (inposExtError == InposExtError.InposErrorConnection && !func.GetMethodInfo().Name.Contains("Pair"))
				{
					var tryAgainPairResult = CloseAndStartConnection();
					if (tryAgainPairResult.Successful && !tryAgainPairResult.IsFail)
					{
						return Execute(func);
					}
				}
				string message = inposExtError.Messsage();
				if (message.StartsWith("6"))
				{
					isInit = false;
				}
				return Result<string>.Fail(message);
			}
			return Result<string>.Success();
		}

		/// <summary>
		/// Does nothing and reports success.
		/// </summary>
		public Result<string> ZEndReportcopy()
		{
			return Result<string>.Success();
		}
	}
}
