/*
 * Footer type that inherits all receipt header behavior and adds none of its own.
 */
namespace IntegrationCore
{
	public class CrReceiptFooter : CrReceiptHeader
	{
		#region Constructors (2) 

		public CrReceiptFooter() : base()
		{
		
		}
        /// <summary>
        /// Passes line number and text unchanged to the header constructor.
        /// </summary>
        public CrReceiptFooter(int lineNr, string strLine) : base(lineNr, strLine)
        {
        }

		#endregion Constructors 
    }
}
