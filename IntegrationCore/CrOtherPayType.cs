namespace IntegrationCore{
	
	/// <summary>
	/// Stroes other pay type information
	/// </summary>
	public class CrOtherPayType {
		/// <summary>
		/// Pay type id value
		/// </summary>
		private int id = 1;
		/// <summary>
		/// Pay type name value
		/// </summary>
		private string name = "";
		/// <summary>
		///  Gets and sets Pay type id value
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
		/// Gets and sets pay type name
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
		/// Default ctor
		/// </summary>
		public CrOtherPayType(){}


		/// <summary>
		/// Overloaded ctor
		/// </summary>
		/// <param name="payId">Id of the pay</param>
		/// <param name="payName">Name of the pay</param>
		public CrOtherPayType(int payId, string payName){
			// The id goes through a setter that only stores it, so this is the same as a direct
			// field write.
			this.Id=payId;
			this.name = payName;
		}
	}
}
