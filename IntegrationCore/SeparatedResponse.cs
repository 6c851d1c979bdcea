namespace IntegrationCore
{
	/// <summary>
	/// Separated OneCProxy response data
	/// </summary>
	public class SeparatedResponse
	{
		/// <summary>
		/// Fiscal Cassier Respons 
		/// </summary>
		/// <param name="fcrError">Fiscal response status</param>
		internal void SetResponseError(FcrError fcrError)
		{
			responseError = fcrError;
		}

		/// <summary>
		/// Sets reference number
		/// </summary>
		/// <param name="refNumber">Reference number</param>
		internal void SetReferenceNumber(int refNumber)
		{
			referenceNumber = refNumber;
		}

		/// <summary>
		/// Parses document summary and payment information 
		/// </summary>
		/// <param name="detail">Incoming data to parse</param>
		internal void ParseSummaryDetail(byte[] detail)
		{
			// Offset into the reply buffer; each field below advances it by its own fixed width,
			// so the fields must be read in this exact order.
			int offset = 0;

			// Any read past the end of a short buffer throws and is swallowed here, so fields not
			// yet reached keep their earlier values and callers get no sign of the failure.
			try
			{
				status = (DocumentStatus)detail[offset];
				offset++;

				// Two bytes of packed BCD, two digits per byte, so a cashier id can run from 0 to
				// 9999.
				cashierId = UtilGMP.ConvertBcdToInt(detail, offset, 2);
				offset += 2;

				zNumber = UtilGMP.ConvertBcdToInt(detail, offset, 2);
				offset += 2;

				// Three BCD bytes hold up to six digits, so document numbers top out at 999999.
				documentNumber = UtilGMP.ConvertBcdToInt(detail, offset, 3);
				offset += 3;

				// Each amount is six BCD bytes, twelve digits with two of them after the point, so
				// the largest value is 9999999999.99.
				saleTotal = UtilGMP.ConvertBcdToDecimal(detail, offset, 6, 2);
				offset += 6;

				vatTotal = UtilGMP.ConvertBcdToDecimal(detail, offset, 6, 2);
				offset += 6;

				tpTotal = UtilGMP.ConvertBcdToDecimal(detail, offset, 6, 2);
				offset += 6;

				cashPayTotal = UtilGMP.ConvertBcdToDecimal(detail, offset, 6, 2);
				offset += 6;

				cardPayTotal = UtilGMP.ConvertBcdToDecimal(detail, offset, 6, 2);
				offset += 6;

				exchPayTotal = UtilGMP.ConvertBcdToDecimal(detail, offset, 6, 2);
				offset += 6;

				otherPayTotal = UtilGMP.ConvertBcdToDecimal(detail, offset, 6, 2);
				offset += 6;

				// With every field present the summary takes 1 + 2 + 2 + 3 + 7*6 + 2 = 52 bytes.
				eruNumber = UtilGMP.ConvertBcdToInt(detail, offset, 2);
				offset += 2;
			}
			catch
			{
			}
		}

		/// <summary>
		/// Parses error code1, error code2, errorline1 and errorline2. 
		/// </summary>
		/// <param name="detail">Incoming data to parse</param>
		internal void ParseErrorDetail(byte[] detail)
		{
			// Layout is two 2-byte BCD codes followed by two fixed 24-byte text lines, 52 bytes in
			// all.
			int offset = 0;

			try
			{
				errorCode1 = UtilGMP.ConvertBcdToInt(detail, offset, 2);
				offset += 2;

				errorCode2 = UtilGMP.ConvertBcdToInt(detail, offset, 2);
				offset += 2;

				// Text is read as a fixed 24-byte field, so a shorter message comes padded with
				// NUL bytes.
				errorLine1 = UtilGMP.DefaultEncoding.GetString(detail, offset, 24);
				offset += 24;

				errorLine2 = UtilGMP.DefaultEncoding.GetString(detail, offset, 24);
				offset += 24;
				// Trimming runs only after both lines are read, so if a short buffer throws before
				// this point, any line already read keeps its NUL padding.
				errorLine1 = errorLine1.Trim('\0');
				errorLine2 = errorLine2.Trim('\0');
			}
			catch
			{
			}
		}

		/// <summary>
		/// Parses prompt request(Request type, questions and options)
		/// </summary>
		/// <param name="promtData">Incoming data to parse</param>
		/// <returns>Always zero</returns>
		internal int PromtRequest(byte[] promtData)
		{
			// Prompt layout: a type byte, then a length-prefixed label, then a count byte and that
			// many length-prefixed options.
			int offset = 0;
			// Never changed below, so the caller always gets zero whether or not parsing works.
			int res = 0;
			try
			{
				// A fresh prompt replaces any earlier one before parsing begins, so a parse that
				// fails partway still leaves a new, partly filled prompt.
				requestedPromt = new RequestPrompt();
				requestedPromt.SetRequestType((RequestPromtType)promtData[offset]);
				offset++;

				// Lengths are single BCD bytes, so a label or option can be at most 99 bytes long.
				int labelLen = UtilGMP.ConvertBcdToInt(promtData, offset, 1);
				offset++;

				// Prompt text is decoded as UTF-8, while the error lines use the library's default
				// encoding.
				requestedPromt.Label = System.Text.Encoding.UTF8.GetString(promtData, offset, labelLen);
				offset += labelLen;

				int optionsCount = UtilGMP.ConvertBcdToInt(promtData, offset, 1);
				offset++;

				// Options are added one at a time, so a truncated buffer keeps the options read so
				// far and drops the rest without error.
				for (int j = 0; j < optionsCount; j++)
				{
					int len = UtilGMP.ConvertBcdToInt(promtData, offset, 1);
					offset++;
					string item = System.Text.Encoding.UTF8.GetString(promtData, offset, len);
					offset += len;
					requestedPromt.ItemList.Add(item);
				}
			}
			catch
			{
			}
			return res;
		}


		/// <summary>
		/// Fiscal response status value
		/// </summary>
		FcrError responseError;
		/// <summary>
		/// Reference number value
		/// </summary>
		int referenceNumber;
		/// <summary>
		/// Z-number value
		/// </summary>
		int zNumber;
		/// <summary>
		/// Document number value
		/// </summary>
		int documentNumber;
		/// <summary>
		/// Cashier id value
		/// </summary>
		int cashierId;
		/// <summary>
		/// Electronic report date number
		/// </summary>
		int eruNumber;
		/// <summary>
		/// Document status value
		/// </summary>
		DocumentStatus status;
		/// <summary>
		///  Sales total value
		/// </summary>
		decimal saleTotal;
		/// <summary>
		/// Vat total value
		/// </summary>
		decimal vatTotal;
		/// <summary>
		/// Recipt discount total value
		/// </summary>
		decimal tpTotal;
		/// <summary>
		/// Cash payment total value
		/// </summary>
		decimal cashPayTotal;
		/// <summary>
		/// Card payment total value
		/// </summary>
		decimal cardPayTotal;
		/// <summary>
		/// Exchange payment total value
		/// </summary>
		decimal exchPayTotal;
		/// <summary>
		/// Other payment total value
		/// </summary>
		decimal otherPayTotal;
		/// <summary>
		/// Line 1 value of error
		/// </summary>
		string errorLine1 = "";
		/// <summary>
		/// Line 2 value of error
		/// </summary>
		string errorLine2 = "";
		/// <summary>
		/// Error code 1st value
		/// </summary>
		int errorCode1;
		/// <summary>
		/// Error code 2nd value
		/// </summary>
		int errorCode2;
		/// <summary>
		///  Request prompt value
		/// </summary>
		RequestPrompt requestedPromt;

		/// <summary>
		/// Gets fiscal response status
		/// </summary>
		public FcrError ResponseError
		{
			get { return responseError; }
		}

		/// <summary>
		/// Gets reference number
		/// </summary>
		public int ReferenceNumber
		{
			get { return referenceNumber; }
		}

		/// <summary>
		/// Gets Z-number
		/// </summary>
		public int ZNumber
		{
			get { return zNumber; }
		}

		/// <summary>
		/// Gets electronic report date number
		/// </summary>
		public int EruNumber
		{
			get { return eruNumber; }
		}

		/// <summary>
		/// Gets document number
		/// </summary>
		public int DocumentNumber
		{
			get { return documentNumber; }
		}

		/// <summary>
		/// Gets cashier ıd 
		/// </summary>
		public int CashierId
		{
			get { return cashierId; }
		}

		/// <summary>
		/// Gets document status
		/// </summary>
		internal DocumentStatus Status
		{
			get { return status; }
		}

		/// <summary>
		/// Gets sales total value
		/// </summary>
		public decimal SaleTotal
		{
			get { return saleTotal; }
		}

		/// <summary>
		/// Gets vat total value
		/// </summary>
		public decimal VatTotal
		{
			get { return vatTotal; }
		}

		/// <summary>
		/// Gets recipt discount total value
		/// </summary>
		public decimal TpTotal
		{
			get { return tpTotal; }
		}

		/// <summary>
		/// Gets cash payment total value
		/// </summary>
		public decimal CashPayTotal
		{
			get { return cashPayTotal; }
		}

		/// <summary>
		/// Gets card payment total value
		/// </summary>
		public decimal CardPayTotal
		{
			get { return cardPayTotal; }
		}

		/// <summary>
		/// Gets exchange payment total value
		/// </summary>
		public decimal ExchPayTotal
		{
			get { return exchPayTotal; }
		}

		/// <summary>
		/// Gets other payment total value
		/// </summary>
		public decimal OtherPayTotal
		{
			get { return otherPayTotal; }
		}

		/// <summary>
		/// Gets error code 1st value
		/// </summary>
		public int ErrorCode1
		{
			get { return errorCode1; }
		}

		/// <summary>
		/// Gets error code 2 value
		/// </summary>
		public int ErrorCode2
		{
			get { return errorCode2; }
		}

		/// <summary>
		/// Gets error line 1 value
		/// </summary>
		public string ErrorLine1
		{
			get { return errorLine1; }
		}

		/// <summary>
		/// Gets error line 2 value
		/// </summary>
		public string ErrorLine2
		{
			get { return errorLine2; }
		}

		/// <summary>
		/// Gets request prompt
		/// </summary>
		public RequestPrompt RequestedPromt
		{
			get { return requestedPromt; }
		}
	}
}
