namespace IntegrationCore{
	
	/// <summary>
	/// Description of Cashier.
	/// </summary>
	public class CrCashier {
		/// <summary>
		/// Id of the cashier
		/// </summary>
		private int id = 1;
		/// <summary>
		/// Name of the cashier
		/// </summary>
		private string name = "KASİYER 01";
		/// <summary>
		/// Password of the cashier
		/// </summary>
		private string password = "1111";
		/// <summary>
		/// Gets and sets cashier id
		/// </summary>
		public int Id{
			// A new cashier defaults to id 1.
			get{
				return id;
			}
			set{
				id = value;
			}
		}
		/// <summary>
		/// Gets and sets name of cashier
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
		/// Gets and sets cashier password
		/// </summary>
		public string Password{
			// Stored and handed out as plain text.
			get{
				return password;
			}
			set{
				password = value;
			}
		}
		
		/// <summary>
		/// Default ctor
		/// </summary>
		public CrCashier(){
		}
		/// <summary>
		/// Overloaded ctor
		/// </summary>
		/// <param name="cashierId">Id of the cashier</param>
		/// <param name="cashierName">Name of the cashier</param>
		/// <param name="cashierPwd">Password of the cashier</param>
		public CrCashier(int cashierId, string cashierName, string cashierPwd){
			// Goes through the Id setter, which just stores the value, so the effect matches
			// setting the field directly.
			Id=cashierId;
			this.name = cashierName;
			this.password = cashierPwd;
		}
	}
}
