namespace IntegrationCore{
	
	/// <summary>
	/// Stores exchange attributes
	/// </summary>
	public class CrExchange {
		/// <summary>
		/// Id value of the Exchange
		/// </summary>
		private int id = 1;
		/// <summary>
		///  Name value of Exchange
		/// </summary>
		private string name = "";
		/// <summary>
		/// Exchange rate value
		/// </summary>
		private decimal rate = 0.0000m;
		/// <summary>
		/// Gets and sets Id value of the Exchange
		/// </summary>
		public int Id{
			get{
				return id;
			}
			set{
				id = value;
			}
		}
		/// <summary>
		/// Gets and sets name value of exchange
		/// </summary>
		public string Name{
			get{
				return name;
			}
			set{
				name = value;
			}
		}
		
		/// <summary>
		/// Gets and sets exchange rate value
		/// </summary>
		public decimal Rate{
			// Defaults to zero, so a rate left unset gives zero in any conversion that uses it.
			get{
				return rate;
			}
			set{
				rate = value;
			}
		}
		
		/// <summary>
		/// Default ctor
		/// </summary>
		public CrExchange(){
		}

		
		/// <summary>
		/// Overloaded ctor 
		/// </summary>
		/// <param name="exchangeId">Id of the exchange</param>
		/// <param name="exchangeName">Name of the exchange</param>
		/// <param name="exchangeRate">Rate of the exchange</param>
		public CrExchange(int exchangeId, string exchangeName, decimal exchangeRate){
			// Sets the id through the property, and the name and rate straight into their fields;
			// all three just store what they are given.
			this.Id=exchangeId;
			this.name = exchangeName;
			this.rate=exchangeRate;
		}
	}
}
