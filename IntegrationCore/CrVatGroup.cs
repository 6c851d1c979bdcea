namespace IntegrationCore{
	
	/// <summary>
	/// Stores Vat group data
	/// </summary>
	public class CrVatGroup {
		/// <summary>
		/// ID value of Vat group
		/// </summary>
		private int id;
		/// <summary>
		/// VAT rate value
		/// </summary>
		private int vatRate;
		
		/// <summary>
		/// Gets and sets Vat group ID
		/// </summary>
		public int No{
			get{
				return id;
			}
			set{
				id = value;
			}
		}

		/// <summary>
		/// Gets and sets vat rate value of the vat group
		/// </summary>
		public int VatRate{
			// A whole number, so fractional rates cannot be stored.
			get{
				return vatRate;
			}
			set{
				vatRate = value;
			}
		}
		
		/// <summary>
		/// Default ctor
		/// </summary>
		public CrVatGroup(){
		}

		/// <summary>
		/// Overloaded ctor
		/// </summary>
		/// <param name="vatGrpNo">Id of Vat group</param>
		/// <param name="vatRate">Vat rate of the group</param>
		public CrVatGroup(int vatGrpNo, int vatRate){
			// Takes no range checks; any integer is accepted as it is.
			this.id = vatGrpNo;
			this.vatRate = vatRate;
		}
	}
}
