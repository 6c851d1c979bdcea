namespace IntegrationCore{
	
	/// <summary>
	/// Stores section attributes
	/// </summary>
	public class CrSection {
		/// <summary>
		/// Section Id value
		/// </summary>
		private int id;
		/// <summary>
		/// Section name(description) value
		/// </summary>
		private string name = "";
		/// <summary>
		/// Vat Group value
		/// </summary>
		private int vatGrp;
		/// <summary>
		/// Section price value
		/// </summary>
		private decimal price;
		/// <summary>
		/// Section limit value
		/// </summary>
		private decimal limit;
		
		/// <summary>
		/// Gets and sets section id value
		/// </summary>
		public int SectionId{
			get{
				return id;
			}
			set{
				id = value;
			}
		}
       /// <summary>
        /// Gets and sets Vat group value
        /// </summary>
		public int VatGroup
		{
			// Holds a vat group number; nothing here checks it against any known group.
			get{
				return vatGrp;
			}
			set{
				vatGrp = value;
			}
		}

		/// <summary>
		/// Gets and sets section name value
		/// </summary>
		public string Name
		{
			get{
				return name;
			}
			set{
				name = value;
			}
		}

		/// <summary>
		/// Gets and sets section price value
		/// </summary>
		public decimal Price
		{
			get{
				return price;
			}
			set{
				price = value;
			}
		}

		/// <summary>
		/// Gets and sets section limit value
		/// </summary>
		internal decimal Limit
		{
			// Internal and not set by either constructor, so it stays 0 unless library code
			// assigns it.
			get{
				return limit;
			}
			set{
				limit = value;
			}
		}
      
		/// <summary>
		/// Default ctor
		/// </summary>
		public CrSection(){
		}
		
		/// <summary>
		/// Overloaded ctor 
		/// </summary>
		/// <param name="sectionId">Id of the section</param>
		/// <param name="vatGroup">Vat Group</param>
		/// <param name="name">Section name</param>
		/// <param name="price">Section price</param>
		public CrSection(int sectionId, int vatGroup, string name, decimal price){
			// Limit is not set here and keeps its default of 0.
			this.id = sectionId;
			this.name = name;
			this.price = price;
			this.vatGrp = vatGroup;
		}
	}
}
