namespace IntegrationCore{
	
	/// <summary>
	/// Stores product information
	/// </summary>
	public class CrProduct {
		/// <summary>
		/// Product id valuse
		/// </summary>
		private int id = 0;
		/// <summary>
		/// Product Barcode
		/// </summary>
		private string barcode = "";
		/// <summary>
		/// Product name
		/// </summary>
		private string productName = "";
		/// <summary>
		/// Product section
		/// </summary>
		private int section = 0;
		/// <summary>
		/// Product price
		/// </summary>
		private decimal price = 0;
		/// <summary>
		/// Product Stock
		/// </summary>
		private decimal stock = 0;
		/// <summary>
		/// Stock Control
		/// </summary>
		private int stockControl = 0;
		/// <summary>
		/// PLU flag field
		/// </summary>
		private byte pluFlag = 0;
		
		/// <summary>
		/// Gets and sets product barcode 
		/// </summary>
		public string Barcode{
			get{return barcode;}
			set{
				barcode = value;
			}
		}

		/// <summary>
		/// Gets and sets the PLU number, which is kept in the same field as the product id.
		/// </summary>
		public int PluNo{
			get{
				return id;
			}
			set{
				id = value;
			}
		}

		/// <summary>
		/// Gets and sets product section
		/// </summary>
		public int Section{
			get{
				return section;
			}
			set{
				section = value;
			}
		}

		/// <summary>
		/// Gets and sets product Stock
		/// </summary>
		public decimal Stock{
			get{
				return stock;
			}
			set{
				stock = value;
			}
		}

		/// <summary>
		/// Gets and sets Plu Flag
		/// </summary>
		public byte PluFlag{
			// A raw byte with no bit meanings checked or enforced here.
			get{
				return pluFlag;
			}
			set{
				pluFlag = value;
			}
		}

		/// <summary>
		/// Gets and sets product stock control
		/// </summary>
		internal int StockControl{
			// Internal, so outside callers cannot set it; it starts at 0.
			get{
				return stockControl;
			}
			set{
				stockControl = value;
			}
		}

		/// <summary>
		/// Gets and sets product name
		/// </summary>
		public string ProductName{
			get{
				return productName;
			}
			set{
				productName = value;
			}
		}
		
		/// <summary>
		/// Gets and sets product price
		/// </summary>
		public decimal Price{
			get{
				return price;
			}
			set{
				price = value;
			}
		}
		
		/// <summary>
		/// Default ctor
		/// </summary>
		public CrProduct(){
		}
		
		/// <summary>
		/// Overloaded ctor
		/// </summary>
		/// <param name="pluNo">Plu number</param>
		/// <param name="prodName">Product name</param>
		/// <param name="price">Price of the product</param>
		/// <param name="section">Section to which the product related</param>
		public CrProduct(int pluNo, string prodName, decimal price, int section){
			// This constructor leaves the barcode empty and the stock at 0.
			this.id = pluNo;
			this.productName = prodName;
			this.price = price;
			this.section = section;
		}
		
		/// <summary>
		/// Overloaded ctor
		/// </summary>
		/// <param name="pluNo">Plu number</param>
		/// <param name="prodName">Product name</param>
		/// <param name="price">Price of the product</param>
		/// <param name="section">Section to which the product related</param>
		/// <param name="barcode">Barcode of the product</param>
		public CrProduct(int pluNo, string prodName, decimal price, int section,string barcode):this(pluNo, prodName, price, section){
			// The base constructor runs first, then the barcode replaces the empty default.
			this.barcode = barcode;
		}
	}
}
