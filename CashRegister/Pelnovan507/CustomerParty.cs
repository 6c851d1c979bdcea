/*
 * Holds the buyer details that MapCustomer fills, with CustomerType 1 for persons and 2 for
 * companies. Several fields are typed as object.
 */
namespace CashRegister.Pelnovan507
{
    public class CustomerParty
    {
        public int CustomerType { get; set; }
        public object FirstName { get; set; }
        /// <summary>
        /// MiddleName, TaxOfficeCode and Neighborhood are never set by MapCustomer.
        /// </summary>
        public object MiddleName { get; set; }
        public object FamilyName { get; set; }
        public string CompanyName { get; set; }
        public string TaxOfficeCode { get; set; }
        public string TaxOfficeName { get; set; }
        public string TaxNumber { get; set; }
        public object Phone { get; set; }
        public object EMail { get; set; }
        public string Country { get; set; }
        public string City { get; set; }
        public string District { get; set; }
        public object Neighborhood { get; set; }
        public object Address { get; set; }
    }
}
