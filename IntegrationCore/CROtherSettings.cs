namespace IntegrationCore{
	
	/// <summary>
	/// Stroes other settings (Contains other creater settings)
	/// </summary>
	public class CROtherSettings {
		/// <summary>
		/// Recipi limit valu
		/// </summary>
		private decimal receiptLimit = 850.00m;
		/// <summary>
		/// Printer quality value
		/// </summary>
		private int printerQuality = 3;
		/// <summary>
		/// Default discount(indirim) value
		/// </summary>
		private int defaultDiscount = 5;
		/// <summary>
		/// Default surcharge(artırma) value
		/// </summary>
		private int defaultSurcharge = 5;
		/// <summary>
		/// Stock control value
		/// </summary>
		private bool stockControl = false;
		/// <summary>
		/// Open drawer on pay value
		/// </summary>
		private bool openDrawerOnPay = true;
		/// <summary>
		/// Print PLU barcode on sale value
		/// </summary>
		private bool printPluBarcodeOnSale = false;
		/// <summary>
		/// Print invoice copy value
		/// </summary>
		private bool printInvoiceCopy = false;
		/// <summary>
		/// Special barcode scale value
		/// </summary>
		private int specBrcdScale = 0;
		/// <summary>
		/// Special barcode value
		/// </summary>
		private int specBrcdAmount = 0;
		/// <summary>
		///  Special barcode  count value
		/// </summary>
		private int specBrcdCount = 0;
		
		/// <summary>
		/// Gets and sets receipt limit value
		/// </summary>
		public decimal ReceiptLimit {
			// Defaults to 850.00, the same as the receipt limit default in the program settings.
			get {
				return receiptLimit;
			}
			set {
				receiptLimit = value;
			}
		}
		
		/// <summary>
		/// Gets and sets printer quality value
		/// </summary>
		public int PrinterQuality {
			// Defaults to 3; nothing here limits the range.
			get {
				return printerQuality;
			}
			set {
				printerQuality = value;
			}
		}

		/// <summary>
		/// Gets and sets default discount value
		/// </summary>
		public int DefaultDiscount {
			// A whole number, defaulting to 5; nothing here limits it to any range.
			get {
				return defaultDiscount;
			}
			set {
				defaultDiscount = value;
			}
		}
		
		/// <summary>
		/// Gets and sets default surcharge value
		/// </summary>
		public int DefaultSurcharge {
			// Same default of 5 as the discount, and also unchecked.
			get {
				return defaultSurcharge;
			}
			set {
				defaultSurcharge = value;
			}
		}
		
		/// <summary>
		/// Gets and sets stock control value
		/// </summary>
		public bool StockControl {
			get {
				return stockControl;
			}
			set {
				stockControl = value;
			}
		}
		
		/// <summary>
		/// Gets and sets open draper on pay value
		/// </summary>
		public bool OpenDrawerOnPay {
			// On by default, while the program settings default their cash drawer flag to off.
			get {
				return openDrawerOnPay;
			}
			set {
				openDrawerOnPay = value;
			}
		}
		
		/// <summary>
		/// Get and sets pring plu barcode on sale value
		/// </summary>
		public bool PrintPluBarcodeOnSale {
			get { return printPluBarcodeOnSale; }
			set { printPluBarcodeOnSale = value; }
		}

		/// <summary>
		/// Gets and sets printer invoice copy value
		/// </summary>
		public bool PrintInvoiceCopy {
			get { return printInvoiceCopy; }
			set { printInvoiceCopy = value; }
		}

		/// <summary>
		/// Gets and sets special barcode scale value
		/// </summary>
		public int SpecBrcdScale {
			// This and the other two special barcode values default to 0 and are stored without
			// checks.
			get { return specBrcdScale; }
			set { specBrcdScale = value; }
		}

		/// <summary>
		/// Gets and sets special barcode amount value
		/// </summary>
		public int SpecBrcdAmount {
			get { return specBrcdAmount; }
			set { specBrcdAmount = value; }
		}

		/// <summary>
		/// Gets and sets spec. barcode count value
		/// </summary>
		public int SpecBrcdCount {
			get { return specBrcdCount; }
			set { specBrcdCount = value; }
		}

		/// <summary>
		/// Default ctor
		/// </summary>
		public CROtherSettings(){
		}
		/// <summary>
		/// Overloaded ctor
		/// </summary>
		/// <param name="receiptLimit">The receipt limit</param>
		/// <param name="defaultDiscount">The indirim miktari</param>
		/// <param name="defaultSurcharge">The artırım miktarı</param>
		/// <param name="stockControl">Stock control flag</param>
		/// <param name="printerQuality">Printer quality flag</param>
		/// <param name="openDrawerOnPay">Open draper on pay flag</param>
		/// <param name="printPluBarcodeOnSale">Print plu barcode on sale flag</param>
		/// <param name="printInvoiceCopy">Print invoice copy flag</param>
		/// <param name="specBrcdScale">Spec. barcode scale value</param>
		/// <param name="specBrcdAmount">Spec. barcode amount value</param>
		/// <param name="specBrcdCount">Spec. barcode count value</param>
		public CROtherSettings(decimal receiptLimit, int defaultDiscount, int defaultSurcharge, bool stockControl, int printerQuality, bool openDrawerOnPay, bool printPluBarcodeOnSale, bool printInvoiceCopy, int specBrcdScale, int specBrcdAmount, int specBrcdCount){
			// The parameter order differs from the field order, since stock control comes before
			// printer quality, so positional callers must follow the signature.
			this.receiptLimit=receiptLimit;
			this.defaultDiscount=defaultDiscount;
			this.defaultSurcharge=defaultSurcharge;
			this.printerQuality=printerQuality;
			this.stockControl=stockControl;
			this.openDrawerOnPay=openDrawerOnPay;
			this.printPluBarcodeOnSale = printPluBarcodeOnSale;
			this.printInvoiceCopy = printInvoiceCopy;
			this.specBrcdScale = specBrcdScale;
			this.specBrcdAmount = specBrcdAmount;
			this.specBrcdCount = specBrcdCount;
		}
	}
}
