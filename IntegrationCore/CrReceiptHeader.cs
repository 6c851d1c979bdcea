namespace IntegrationCore{
	
	/// <summary>
	/// Stores a receipt header line
	/// </summary>
	public class CrReceiptHeader {
		/// <summary>
		///  Line No value
		/// </summary>
		private int lineNo = 1;
		/// <summary>
		/// Text of the line
		/// </summary>
		private string lineText = "";
		/// <summary>
		/// Gets and sets Line No value
		/// </summary>
		public int LineNo{
			// Defaults to line 1 when built with the default constructor.
			get{
				return lineNo;
			}
			set{
				lineNo = value;
			}
		}
		/// <summary>
		/// Gets and sets line text
		/// </summary>
		public string LineText{
			get{
				return lineText;
			}
			set{
				lineText = value;
			}
		}
		
		/// <summary>
		/// Default ctor
		/// </summary>
		public CrReceiptHeader(){
		}
		/// <summary>
		/// Builds a header line from its line number and text, with no check on either.
		/// </summary>
		public CrReceiptHeader(int lineNr, string strLine){
			this.lineNo = lineNr;
			this.lineText=strLine;
		}
	}
}
