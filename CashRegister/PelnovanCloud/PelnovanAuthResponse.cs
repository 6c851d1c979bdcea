/*
 * Holds a login result; success means Result is exactly "OK", so Fail() ("FAIL"), null or any
 * other text counts as failure.
 */
namespace PelnovanCloud
{
    public class PelnovanAuthResponse
    {
        public string Result { get; set; }
        public string AccessToken { get; set; }
        public static PelnovanAuthResponse Fail()
        {
            return new PelnovanAuthResponse
            {
                Result = "FAIL",
            };
        }

        public bool IsSuccess()
        {
            return Result == "OK";   
        }
    }
}
