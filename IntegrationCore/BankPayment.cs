using System.Xml.Serialization;
namespace IntegrationCore
{
	/// <summary>
	/// Carries one card payment for PayByCredits; the six constructor values are written to the
	/// device in field order, and card number and issuer discount are filled in later by the
	/// library.
	/// </summary>
	public class BankPayment
	{
		private int acquirerId = 0;
		private int operationType = 1;
		private int installment = 1; 
		private decimal pointsToUse = 0.0M;
		/// <summary>
		/// Sent as a two-byte BCD field by PayByCredits, so the value must fit in four decimal
		/// digits.
		/// </summary>
		private int currencyCode = 0; //EftPos Currency Code, consult to bank integration team, 0000:YTL
		private decimal amount = 0.0M;
		private string cardNo = "";
		private decimal issuerDiscount;
        /// <summary>
        /// Int ile ödenecek kredi kartı ödemesi için class
        /// </summary>
		public BankPayment() { }
        /// <summary>
        /// Int ödemesi için bankPayment class
        /// </summary> 
        public BankPayment(int acquirerId, int operationType, int installment, decimal pointsToUse, int currencyCode, decimal amount)
		{
			this.acquirerId = acquirerId;
			this.operationType = operationType;
			this.installment = installment;
			this.pointsToUse = pointsToUse;
			this.currencyCode = currencyCode;
			this.amount = amount;
		}
		public int AcquirerId
		{
			get
			{
				return this.acquirerId;
			}
			set
			{
				this.acquirerId = value;
			}
		}
        /// <summary>
        /// Ödeme operation type
        /// </summary>
		public int OperationType
		{
			get
			{
				return this.operationType;
			}
			set
			{
				this.operationType = value;
			}
		}
        /// <summary>
        /// instalment sayısı
        /// </summary>
		public int Installment
		{
			get
			{
				return this.installment;
			}
			set
			{
				this.installment = value;
			}
		}
        /// <summary>
        /// Int kullanılmak istenen puan miktarı
        /// </summary>
		public decimal PointsToUse
		{
			get
			{
				return this.pointsToUse;
			}
			set
			{
				this.pointsToUse = value;
			}
		}
        /// <summary>
        /// 0000 YTL olarak kabul edilir.
        /// </summary>
		public int CurrencyCode
		{
			get
			{
				return this.currencyCode;
			}
			set
			{
				this.currencyCode = value;
			}
		}
        /// <summary>
        /// Ödeme miktarı
        /// </summary>
		public decimal Amount
		{
			get
			{
				return this.amount;
			}
			set
			{
				this.amount = value;
			}
		}
		/// <summary>
		/// Left out of XML so the read-only view is not serialized; SerializationCardNo carries the
		/// same field instead.
		/// </summary>
		[XmlIgnoreAttribute]
		public string CardNo
		{
			get
			{
				return this.cardNo;
			}
		}
		/// <summary>
		/// Internal so only the library can fill the card number; callers see it read-only through
		/// CardNo.
		/// </summary>
		internal void SetCardNo(string cardNo)
		{
			this.cardNo = cardNo;
		}
        /// <summary>
        /// Gmp tarafından set edildi
        /// </summary>
		[XmlIgnoreAttribute]
		public decimal IssuerDiscount
		{
			get
			{
				return this.issuerDiscount;
			}
		}
		/// <summary>
		/// Internal so only the library sets the discount; it is serialized through
		/// SerializationIssuerDiscount.
		/// </summary>
		internal void SetIssuerDiscount(decimal discount)
		{
			this.issuerDiscount = discount;
		}
        /// <summary>
        /// Property for serilize propurses don not user this
        /// </summary>
        public string SerializationCardNo
        {
            // Reads and writes the same field as CardNo, letting XmlSerializer round-trip a value
            // that has no public setter.
            get { return cardNo; }
            set { cardNo = value; }
        }

        /// <summary>
        /// Same field as IssuerDiscount, exposed with a setter so XmlSerializer can restore it.
        /// </summary>
        public decimal SerializationIssuerDiscount
        {
            get { return issuerDiscount; }
            set { issuerDiscount = value; }
        }
	}
}
