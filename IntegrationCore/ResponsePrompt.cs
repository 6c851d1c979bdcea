/*
 * Holds the answer to a prompt as text, a decimal value and a success flag. They start as an empty
 * string, 0 and false until set.
 */
namespace IntegrationCore
{
    public class ResponsePrompt
    {
        private string textResponse = "";
        public string TextResponse
        {
            get { return textResponse; }
            set { textResponse = value; }
        }

        private decimal numericResponse;
        public decimal NumericResponse
        {
            get { return numericResponse; }
            set { numericResponse = value; }
        }

        private bool isSuccess;
        public bool IsSuccess
        {
            get { return isSuccess; }
            set { isSuccess = value; }
        }
    }
}
