/*
 * Holds an integer error code and an XML text body; the code starts at 0 and the text at an empty
 * string.
 */
namespace IntegrationCore
{
    public class XmlResponse
    {
        int errorCode;
        public int ErrorCode
        {
            get { return errorCode; }
            set { errorCode = value; }
        }

        private string detail = "";
        public string XmlDetail
        {
            get { return detail; }
            set { detail = value; }
        }
    }
}
