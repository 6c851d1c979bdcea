/*
 * Holds the bank account details for a transfer. The constructor sets every string to empty and
 * bankCountry to a Country2 with numericCode 0, so none of these properties is null after
 * construction; bankCountry's alpha codes still are.
 */
namespace ErpTaxFreePrc
{
    public class BankTransfer
    {
        public string accountHolder { get; set; }
        public string accountNumber { get; set; }
        public string bankCode { get; set; }
        public string bankName { get; set; }
        public string bankAddress { get; set; }
         public Country2 bankCountry { get; set; }

        public BankTransfer()
        {
            accountHolder = "";
            accountNumber = "";
            bankCode = ""; 
            bankName = "";
            bankAddress = "";
            bankCountry = new Country2() { numericCode = 0 };
        }
    }
}
