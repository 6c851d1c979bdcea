namespace IntegrationCore {
	
	/// <summary>
	/// Creater program settings
	/// </summary>
	public class CRProgramSettings {
		
		/// <summary>
		/// Open drawer on credit card pay
		/// </summary>
		private bool openDrawerOnCredit = false;
		/// <summary>
		/// Send open drawer on credit card pay
		/// </summary>
		private bool sendOpenDrawerOnCredit = false;
		/// <summary>
		/// Auto receipt cutting 
		/// </summary>
		private bool autoRcptCutting = false;
		/// <summary>
		/// Send auto receipt cutting
		/// </summary>
		private bool sendAutoRcptCutting = false;
		/// <summary>
		/// Way bill
		/// </summary>
		private bool wayBill = false;
		/// <summary>
		/// Send way bill
		/// </summary>
		private bool sendWayBill = false;
		/// <summary>
		/// Vat dist in sale 
		/// </summary>
		private bool vatDistInSale = true;
		/// <summary>
		/// Send Vat dist in sale
		/// </summary>
		private bool sendVatDistInSale = false;
		/// <summary>
		/// Stock control
		/// </summary>
		private bool stockControl = false;
		/// <summary>
		/// Send stock control
		/// </summary>
		private bool sendStockControl = false;
		/// <summary>
		/// Open draper on cache
		/// </summary>
		private bool openDrwOnCash = false;
		/// <summary>
		/// Send open draper on cache
		/// </summary>
		private bool sendOpenDrwOnCash = false;
		/// <summary>
		/// Print Barcode on sale
		/// </summary>
		private bool printBrcdOnSale = false;
		/// <summary>
		/// Send print barcode on sale
		/// </summary>
		private bool sendPrintBrcdOnSale = false;
		
		/// <summary>
		/// Print invoice merchant copy
		/// </summary>
		private bool invoiceMerchntCopy = false;
		
		/// <summary>
		/// Send invoice merchant copy
		/// </summary>
		private bool sendinvoiceMerchntCopy = false;
		
		/// <summary>
		/// Receipt limit
		/// </summary>
		private decimal receiptLimit = 850.00m;
		/// <summary>
		/// Send receipt limit
		/// </summary>
		private bool sendReceiptLimit = false;
		/// <summary>
		/// Printer quality
		/// </summary>
		private int printerQuality = 3;
		/// <summary>
		/// Send printer quality
		/// </summary>
		private bool sendPrinterQuality = false;
		/// <summary>
		/// Discount rate
		/// </summary>
		private int discountRate = 5;
		/// <summary>
		/// Send discount rate
		/// </summary>
		private bool sendDiscountRate = false;
		/// <summary>
		/// Surcharge rate
		/// </summary>
		private int surchargeRate = 5;
		/// <summary>
		/// Send surcharge rate
		/// </summary>
		private bool sendSurchargeRate = false;
		/// <summary>
		/// Special barcode scale
		/// </summary>
		private int specBrcdScale = 0;
		/// <summary>
		/// Send special barcode scale
		/// </summary>
		private bool sendSpecBrcdScale = false;
		/// <summary>
		/// Special barcode amount
		/// </summary>
		private int specBrcdAmount = 0;
		/// <summary>
		/// Send special barcode amount
		/// </summary>
		private bool sendSpecBrcdAmount = false;
		/// <summary>
		/// Special barcode count
		/// </summary>
		private int specBrcdCount = 0;
		/// <summary>
		/// Send Special barcode count
		/// </summary>
		private bool sendSpecBrcdCount = false;

		
		/// <summary>
		/// Gets and sets open drawer on credit card pay
		/// </summary>
		public bool OpenDrawerOnCredit {
			// Each value here comes with a matching Send flag, and every Send flag starts off
			// false.
			get { return openDrawerOnCredit; }
			set { openDrawerOnCredit = value; }
		}

		/// <summary>
		/// Gets and sets send open drawer on credit card pay
		/// </summary>
		public bool SendOpenDrawerOnCredit {
			// Whether the open-drawer value is marked to be sent; it stays false until set.
			get { return sendOpenDrawerOnCredit; }
			set { sendOpenDrawerOnCredit = value; }
		}

		/// <summary>
		///  Gets and sets auto receipt cutting 
		/// </summary>
		public bool AutoRcptCutting {
			get { return autoRcptCutting; }
			set { autoRcptCutting = value; }
		}

		/// <summary>
		/// Gets and sets send auto receipt cutting
		/// </summary>
		public bool SendAutoRcptCutting {
			get { return sendAutoRcptCutting; }
			set { sendAutoRcptCutting = value; }
		}

		/// <summary>
		/// Gets and sets way bill
		/// </summary>
		public bool WayBill {
			get { return wayBill; }
			set { wayBill = value; }
		}

		/// <summary>
		/// Gets and sets send way bill
		/// </summary>
		public bool SendWayBill {
			get { return sendWayBill; }
			set { sendWayBill = value; }
		}

		/// <summary>
		/// Gets and sets Vat dist in sale
		/// </summary>
		public bool VatDistInSale {
			// The only value flag that starts as true, though its Send flag still starts as false.
			get { return vatDistInSale; }
			set { vatDistInSale = value; }
		}

		/// <summary>
		/// Gets and sets send Vat dist in sale
		/// </summary>
		public bool SendVatDistInSale {
			get { return sendVatDistInSale; }
			set { sendVatDistInSale = value; }
		}

		/// <summary>
		/// Gets and sets stock control
		/// </summary>
		public bool StockControl {
			get { return stockControl; }
			set { stockControl = value; }
		}

		/// <summary>
		/// Gets and sets send stock control
		/// </summary>
		public bool SendStockControl {
			get { return sendStockControl; }
			set { sendStockControl = value; }
		}

		/// <summary>
		/// Gets and sets open draper on cache
		/// </summary>
		public bool OpenDrwOnCash {
			get { return openDrwOnCash; }
			set { openDrwOnCash = value; }
		}

		/// <summary>
		/// Gets and sets send open draper on cache
		/// </summary>
		public bool SendOpenDrwOnCash {
			get { return sendOpenDrwOnCash; }
			set { sendOpenDrwOnCash = value; }
		}

		/// <summary>
		/// Gets and sets printing the barcode on sale; it pairs with SendPrintBrcdOnSale.
		/// </summary>
		public bool PrintBrcdOnSale {
			get { return printBrcdOnSale; }
			set { printBrcdOnSale = value; }
		}

		/// <summary>
		/// Gets and sets send print barcode on sale
		/// </summary>
		public bool SendPrintBrcdOnSale {
			get { return sendPrintBrcdOnSale; }
			set { sendPrintBrcdOnSale = value; }
		}

		/// <summary>
		/// Gets and sets invoice merchant copy
		/// </summary>
		public bool InvoiceMerchntCopy {
			get { return invoiceMerchntCopy; }
			set { invoiceMerchntCopy = value; }
		}

		/// <summary>
		/// Gets and sets send invoice merchant copy
		/// </summary>
		public bool SendInvoiceMerchntCopy {
			// The field is spelled in lower case (sendinvoiceMerchntCopy), unlike the property
			// name.
			get { return sendinvoiceMerchntCopy; }
			set { sendinvoiceMerchntCopy = value; }
		}

		/// <summary>
		/// Gets and sets receipt limit
		/// </summary>
		public decimal ReceiptLimit {
			// Same 850.00 default as in the other settings.
			get {
				return receiptLimit;
			}
			set {
				receiptLimit = value;
			}
		}

		/// <summary>
		/// Gets and sets send receipt limit
		/// </summary>
		public bool SendReceiptLimit {
			get { return sendReceiptLimit; }
			set { sendReceiptLimit = value; }
		}

		/// <summary>
		/// Gets and sets printer quality
		/// </summary>
		public int PrinterQuality {
			get {
				return printerQuality;
			}
			set {
				printerQuality = value;
			}
		}

		/// <summary>
		/// Gets and sets whether the printer quality value is marked to be sent; it starts as
		/// false.
		/// </summary>
		public bool SendPrinterQuality {
			get { return sendPrinterQuality; }
			set { sendPrinterQuality = value; }
		}

		/// <summary>
		/// Gets and sets the discount rate, a whole number that defaults to 5.
		/// </summary>
		public int DiscountRate {
			get {
				return discountRate;
			}
			set {
				discountRate = value;
			}
		}

		/// <summary>
		/// Gets and sets whether the discount rate is marked to be sent; it starts as false.
		/// </summary>
		public bool SendDiscountRate {
			get { return sendDiscountRate; }
			set { sendDiscountRate = value; }
		}

		/// <summary>
		/// Gets and sets the surcharge rate, a whole number that defaults to 5.
		/// </summary>
		public int SurchargeRate {
			get {
				return surchargeRate;
			}
			set {
				surchargeRate = value;
			}
		}

		/// <summary>
		/// Gets and sets whether the surcharge rate is marked to be sent; it starts as false.
		/// </summary>
		public bool SendSurchargeRate {
			get { return sendSurchargeRate; }
			set { sendSurchargeRate = value; }
		}

		/// <summary>
		/// Gets and sets Special barcode scale
		/// </summary>
		public int SpecBrcdScale {
			get { return specBrcdScale; }
			set { specBrcdScale = value; }
		}

		/// <summary>
		/// Gets and sets send Special barcode scale
		/// </summary>
		public bool SendSpecBrcdScale {
			get { return sendSpecBrcdScale; }
			set { sendSpecBrcdScale = value; }
		}

		/// <summary>
		/// Gets and sets special barcode amount
		/// </summary>
		public int SpecBrcdAmount {
			get { return specBrcdAmount; }
			set { specBrcdAmount = value; }
		}

		/// <summary>
		/// Gets and sets send special barcode amount
		/// </summary>
		public bool SendSpecBrcdAmount {
			get { return sendSpecBrcdAmount; }
			set { sendSpecBrcdAmount = value; }
		}

		/// <summary>
		/// Gets and sets special barcode count
		/// </summary>
		public int SpecBrcdCount {
			get { return specBrcdCount; }
			set { specBrcdCount = value; }
		}

		/// <summary>
		/// Gets and sets send special barcode count
		/// </summary>
		public bool SendSpecBrcdCount {
			get { return sendSpecBrcdCount; }
			set { sendSpecBrcdCount = value; }
		}
	}
}
