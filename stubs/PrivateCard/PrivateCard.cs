// Stand-in for the PrivateCard gift-card service client: P_POS scans a card code for the amount
// still to be paid (Factory.Instance().Api.ScanCardAsync) and records the answer's process id and
// reference code. The service itself cannot be had; this one acts as a plain connected service
// that accepts a non-blank card for a positive amount and numbers each accepted scan.
using System.Threading;
using System.Threading.Tasks;
using PrivateCard.Dto;
using PrivateCard.Private_Card;

namespace PrivateCard
{
    public class Factory
    {
        static readonly Factory instance = new Factory();
        public static Factory Instance() { return instance; }
        public CardApi Api { get; } = new CardApi();
    }
}

namespace PrivateCard.Private_Card
{
    public class CardApi
    {
        long lastProcessId;

        public Task<ScanCardResult> ScanCardAsync(string cardCode, decimal amount)
        {
            var result = new ScanCardResult();
            if (string.IsNullOrWhiteSpace(cardCode)) result.Message = "Card code is empty.";
            else if (amount <= 0) result.Message = "Amount must be greater than zero.";
            else
            {
                result.Success = true;
                result.ProcessId = Interlocked.Increment(ref lastProcessId);
                result.ReferenceCode = cardCode.Trim() + "-" + result.ProcessId;
                result.Amount = amount;
            }
            return Task.FromResult(result);
        }
    }
}

namespace PrivateCard.Dto
{
    public class ScanCardResult
    {
        public bool Success { get; set; }
        public string Message { get; set; } = "";
        public long ProcessId { get; set; }
        public string ReferenceCode { get; set; } = "";
        public decimal Amount { get; set; }
    }
}
