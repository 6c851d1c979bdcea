namespace CashRegister.Sybeno
{
    /// <summary>
    /// One payment line. SybenoResult.PayedTotal adds up Amount across its PayList.
    /// </summary>
    public class Pay
    {
        public TypeOfPayment TypeOfPayment { get; set; }
        public decimal Amount { get; set; }
        public int BankaId { get; set; }
    }
}
