using System.Collections.Generic;
namespace IntegrationCore{
	/// <summary>
	/// Stores settings of Ext API
	/// </summary>
	public class SettingData {
		/// <summary>
		/// Head Items block
		/// </summary>
		private HeadBlock headItems = new HeadBlock();
		/// <summary>
		/// Block count
		/// </summary>
		private int blockCount = 1;
		/// <summary>
		/// Block number
		/// </summary>
		private int blockNumber = 1;
		/// <summary>
		/// Products
		/// </summary>
		private List<CrProduct> products = new List<CrProduct>();
		/// <summary>
		/// Sections
		/// </summary>
		private List<CrSection> sections = new List<CrSection>();
		/// <summary>
		/// Vat groups
		/// </summary>
		private List<CrVatGroup> vatGroups = new List<CrVatGroup>();
		/// <summary>
		/// Receipt headers
		/// </summary>
		private List<CrReceiptHeader> receipHeaders = new List<CrReceiptHeader>();
		/// <summary>
		/// Cashiers List
		/// </summary>
		private List<CrCashier> cashiers = new List<CrCashier>();
		/// <summary>
		/// Echanges
		/// </summary>
		private List<CrExchange> exchanges = new List<CrExchange>();
		/// <summary>
		/// Other types of payment
		/// </summary>
		private List<CrOtherPayType> otherPayTypes = new List<CrOtherPayType>();
		/// <summary>
		/// Other settings for fiscal print
		/// </summary>
		private CROtherSettings otherSettings;
		/// <summary>
		/// Receipt footers
		/// </summary>
		private List<CrReceiptFooter> receiptFooters = new List<CrReceiptFooter>();
		/// <summary>
		/// Program settings
		/// </summary>
		private CRProgramSettings programSettings;

		/// <summary>
		/// PLU constant name constant
		/// </summary>
		private bool pluNameConstant = false;
		/// <summary>
		/// Section name length is 11 digits
		/// </summary>
		private bool sectionName11 = false;

		
		/// <summary>
		/// Gets and sets head item block
		/// </summary>
		public HeadBlock HeadItems
		{
			// Replaced as a whole reference with no null check, so callers must not assign null if
			// other code reads this block.
			get{
				return headItems;
			}
			set{
				headItems = value;
			}
		}

		/// <summary>
		/// Gets and sets block count
		/// </summary>
		public int BlockCount
		{
			// Starts at 1, so a fresh instance describes a single block.
			get{
				return blockCount;
			}
			set{
				blockCount = value;
			}
		}

		/// <summary>
		/// Gets and sets which block this one is; it starts at 1, matching the default count of one
		/// block.
		/// </summary>
		public int BlockNumber
		{
			get{
				return blockNumber;
			}
			set{
				blockNumber = value;
			}
		}

		/// <summary>
		/// Gets and sets products list
		/// </summary>
		public List<CrProduct> Products{
			// The setter swaps the whole list reference, and the getter hands out the live list,
			// so changes to it show up here.
			get{
				return products;
			}
			set{
				products = value;
			}
		}
		
		/// <summary>
		/// Gets and sets Sections list
		/// </summary>
		public List<CrSection> Sections{
			get{
				return sections;
			}
			set{
				sections = value;
			}
		}

		/// <summary>
		/// Gets and sets vat group list
		/// </summary>
		public List<CrVatGroup> VatGroups{
			get{
				return vatGroups;
			}
			set{
				vatGroups = value;
			}
		}
		/// <summary>
		/// Gets and sets receipt headers list
		/// </summary>
		public List<CrReceiptHeader> ReceipHeaders{
			get{
				return receipHeaders;
			}
			set{
				receipHeaders = value;
			}
		}

		/// <summary>
		/// Gets and sets receipt footer lines; it starts as an empty list, like the header lines.
		/// </summary>
		public List<CrReceiptFooter> ReceiptFooters{
			get{
				return receiptFooters;
			}
			set{
				receiptFooters = value;
			}
		}

		/// <summary>
		/// Gets and sets list of cashiers
		/// </summary>
		public List<CrCashier> Cashiers{
			get{
				return cashiers;
			}
			set{
				cashiers = value;
			}
		}

		/// <summary>
		/// Gets and sets list of exchanges
		/// </summary>
		public List<CrExchange> Exchanges{
			get{
				return exchanges;
			}
			set{
				exchanges = value;
			}
		}

		/// <summary>
		/// Gets and sets other payment types
		/// </summary>
		public List<CrOtherPayType> OtherPayTypes{
			get{
				return otherPayTypes;
			}
			set{
				otherPayTypes = value;
			}
		}

		/// <summary>
		/// Gets and set other creater settings
		/// </summary>
		public CROtherSettings OtherSettings{
			// Unlike the lists, this starts as null until a caller assigns it.
			get{
				return otherSettings;
			}
			set{
				otherSettings = value;
			}
		}
		
		//New Program Settings
		
		
		/// <summary>
		/// Gets and sets plu name constant
		/// </summary>
		public bool PluNameConstant {
			// Stored only; nothing in this class acts on the flag.
			get { return pluNameConstant; }
			set { pluNameConstant = value; }
		}

		/// <summary>
		/// Gets and sets section name length is 11 digits
		/// </summary>
		public bool SectionName11 {
			get { return sectionName11; }
			set { sectionName11 = value; }
		}
		
		/// <summary>
		/// Gets and sets program settings
		/// </summary>
		public CRProgramSettings ProgramSettings {
			// Starts as null, like the other settings, and must be assigned before use.
			get { return programSettings; }
			set { programSettings = value; }
		}
		
	}
}
