/*
 * Holds the bank result details of one payment, tied to a payment index fixed at construction.
 * ResultDetails keeps a list of these in BankPayExtentions.
 */
namespace IntegrationCore
{
	public class BankPaymentExtention
	{
		/// <summary>
		/// Set only by the constructor and exposed without a setter, so an instance cannot be moved
		/// to another payment index after creation.
		/// </summary>
		private int paymentIndex;
		/// <summary>
		/// Numeric fields start at zero and string fields at an empty string, so a fresh instance
		/// returns no null from its getters unless a setter is given null.
		/// </summary>
		private int batchNo=0;
		private int stanNo=0;
		private decimal pointA = 0.0M;
		private decimal pointB = 0.0M;
		private decimal pointC = 0.0M;
		private string bankRRN = "";

		private string merchantCode = "";
		private string terminalCode = "";
		private string authCode = "";
		private string panHash = "";

		/// <summary>
		/// There is no parameterless constructor, so every instance must be created with an index.
		/// </summary>
		public BankPaymentExtention(int payIndex)
		{
			paymentIndex = payIndex;
		}

		public int PaymentIndex
		{
			get
			{
				return this.paymentIndex;
			}
		}

		public int BatchNo
		{
			get
			{
				return this.batchNo;
			}
			set
			{
				this.batchNo = value;
			}
		}

		public int StanNo
		{
			get
			{
				return this.stanNo;
			}
			set
			{
				this.stanNo = value;
			}
		} //stan

		public decimal PointA
		{
			get
			{
				return this.pointA;
			}
			set
			{
				this.pointA = value;
			}
		}

		public decimal PointB
		{
			get
			{
				return this.pointB;
			}
			set
			{
				this.pointB = value;
			}
		}

		public decimal PointC
		{
			get
			{
				return this.pointC;
			}
			set
			{
				this.pointC = value;
			}
		}

		public string MerchantCode
		{
			get
			{
				return this.merchantCode;
			}
			set
			{
				this.merchantCode = value;
			}
		}

		public string TerminalCode
		{
			get
			{
				return this.terminalCode;
			}
			set
			{
				this.terminalCode = value;
			}
		}

		public string AuthCode
		{
			get
			{
				return this.authCode;
			}
			set
			{
				this.authCode = value;
			}
		}

		public string BankRRN
		{
			get
			{
				return this.bankRRN;
			}
			set
			{
				this.bankRRN = value;
			}
		}

		public string PanHash
		{
			get
			{
				return this.panHash;
			}
			set
			{
				this.panHash = value;
			}
		}	 
	}
}
