/*
 * Holds a terminal payment outcome with its payments; Clear resets it to a failed, empty state and
 * PayedTotal adds up the amounts.
 */
using System.Collections.Generic;
using System.Linq;

namespace CashRegister.Sybeno
{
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

        public decimal PayedTotal()
        {
            // A null list, as Clear leaves it, counts as zero paid.
            if (PayList == null) return 0m;
            return PayList.Sum(x => x.Amount);
        }
    }

    public class Pay
    {
        public TypeOfPayment TypeOfPayment { get; set; }
        public decimal Amount { get; set; }
        public int BankaId { get; set; }

    }
}
