/*
 * Carries the name, surname, title, SSN number and amount of an advance sale as plain mutable
 * values. They can be set all at once through the five-argument constructor or one by one through
 * the properties.
 */
namespace IntegrationCore
{
    /// <summary>
    /// Avans satışlarda kullanılan parametreler
    /// </summary>
    public class AdvanceSaleDetails
    {
        private string customerName;
        private string customerSurname;
        private string title;
        private string ssnNumber;
        /// <summary>
        /// Stays 0 if the parameterless constructor is used and Amount is never set; the string
        /// fields stay null in that case.
        /// </summary>
        private decimal amount=0.0M;
        public AdvanceSaleDetails()
        {
            
        }
        /// <summary>
        /// Avans kabul fişi değerleri
        /// </summary>
        /// <param name="customerName"></param>
        /// <param name="customerSurname"></param>
        /// <param name="title"></param>
        /// <param name="ssnNumber"></param>
        /// <param name="amount"></param>
        public AdvanceSaleDetails(string customerName, string customerSurname, string title, string ssnNumber, decimal amount)
        {
            // Values are stored as given, with no trimming or length checks.
            // SeparatedSale.StartAdvance takes the same five values and pads or cuts names to 20
            // characters and the SSN to 11.
            this.customerName = customerName;
            this.customerSurname = customerSurname;
            this.title = title;
            this.ssnNumber = ssnNumber;
            this.amount = amount;
        }

        public string CustomerName
        {
            get { return customerName; }
            set { customerName = value; }
        }

        public string CustomerSurname
        {
            get { return customerSurname; }
            set { customerSurname = value; }
        }

        public string Title
        {
            get { return title; }
            set { title = value; }
        }

        public string SSNNumber
        {
            get { return ssnNumber; }
            set { ssnNumber = value; }
        }

        public decimal Amount
        {
            get { return amount; }
            set { amount = value; }
        }

    }
}
