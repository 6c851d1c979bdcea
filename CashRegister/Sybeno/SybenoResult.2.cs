using System.Collections.Generic;
using System.Linq;

namespace CashRegister.Sybeno
{
    /// <summary>
    /// Carries the outcome of an operation: a success flag, a message and the payment lines.
    /// </summary>
    public class SybenoResult
    {
        public bool IsSuccess { get; set; }
        public string Message { get; set; }
        public List<Pay> PayList;

        public void Clear()
        {
            PayList = null;
            IsSuccess = false;
            Message = string.Empty;
        }

        /// <summary>
        /// Adds up Amount over PayList and returns 0 when the list is null, as it is after Clear,
        /// or when the list is empty.
        /// </summary>
        public decimal PayedTotal()
        {
            if (PayList == null)
                return 0;

            return PayList.Sum(x => x.Amount);
        }
    }
}
