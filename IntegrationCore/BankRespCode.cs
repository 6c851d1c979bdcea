/*
 * Holds one bank response as an acquirer id plus an error code and message, both empty strings by
 * default; ResultDetails collects these in BankRespCodes.
 */
namespace IntegrationCore
{
	public class BankRespCode
	{
		private int acquireId; //will represent by hex format
		public int AcquireId
		{
			get { return acquireId; }
			set { acquireId = value; }
		}
		private string errorCode = "";
		public string ErrorCode
		{
			get { return errorCode; }
			set { errorCode = value; }
		}
		private string errorMsg = "";
		public string ErrorMsg
		{
			get { return errorMsg; }
			set { errorMsg = value; }
		}
		public BankRespCode()
		{
		}
	}
}
