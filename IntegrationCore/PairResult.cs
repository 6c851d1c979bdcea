/*
 * Carries a pairing outcome: ErrorCode is 0 on success, and the pairing code sets FiscalId only
 * then, leaving it null otherwise.
 */
namespace IntegrationCore
{
    public class PairResult
    {
        int errorCode;
        string fiscalId;

        public int ErrorCode
        {
            get
            {
                return errorCode;
            }
            set
            {
                errorCode = value;
            }
        }
        public string FiscalId
        {
            get
            {
                return fiscalId;
            }
            set
            {
                fiscalId = value;
            }
        }
    }
}
