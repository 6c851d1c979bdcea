/*
 * Plain data shapes for tax-free work: search filters, a token with a status code, VAT totals,
 * tour, travel document, traveller, address, trip and void request details. The constructors that
 * exist set their strings to empty text and create their nested objects, so a new instance can be
 * filled in field by field without null checks. Classes without a constructor start with null
 * references and zero or false values. Dates are held as strings rather than DateTime values.
 */
using System;
using Newtonsoft.Json;

namespace ErpTaxFreePrc
{
    public class SearchTransaction
    {
        public string TouristFirstName { get; set; }
        public string TouristLastName { get; set; }
        public string TouristPassportNumber { get; set; }
        public string FromIssueDate { get; set; }
        public string ToIssueDate { get; set; }

        public SearchTransaction()
        {
            TouristFirstName = "";
            TouristLastName = "";
            TouristPassportNumber = "";
            // The search window defaults to today through tomorrow by the local clock. Built on
            // day D, FromIssueDate is D and ToIssueDate is D plus one, both as yyyy-MM-dd text.
            FromIssueDate = DateTime.Now.Date.ToString("yyyy-MM-dd");
            ToIssueDate = DateTime.Now.AddDays(1).Date.ToString("yyyy-MM-dd");
        }
    }
    /// <summary>
    /// No defaults are set here, so Token starts null and UserStatusCode starts at zero until
    /// assigned.
    /// </summary>
    public class TokenClass
    {
        public string Token { get; set; }
        public int UserStatusCode { get; set; }
    }
    /// <summary>
    /// Pairs one VAT rate with its total. With no constructor, totalAmount stays null until set.
    /// </summary>
    public class TotalsPerVat
    {
        public decimal vatRate { get; set; }

        public Amount totalAmount { get; set; }
    }
    public class TourInfo
    {
        public string tourNumber { get; set; }
        public string startDate { get; set; }
        public string endDate { get; set; }

        public TourInfo()
        {
            endDate = "";
            startDate = "";
            tourNumber = "";
        }
    }
    public class TravelDocument
    {
        public string documentType { get; set; }
        public string documentNumber { get; set; }
        public Country documentCountry { get; set; }
        public string documentExpiryDate { get; set; }

        public TravelDocument()
        {
            documentCountry = new Country();
        }
    }
    public class Traveller
    {
        public Address address { get; set; }
        public TravelDocument travelDocument { get; set; }
        public string gender { get; set; }
        public string title { get; set; }
        public string firstName { get; set; }
        public string lastName { get; set; }
        public string taxRegistrationNumber { get; set; }
        public string mobileNumber { get; set; }
        public string email { get; set; }
        public string statusOfResidence { get; set; }
        public CountryNumber countryOfResidence { get; set; }
        public string dateOfBirth { get; set; }
        public CountryAlpha3Code nationality { get; set; }
        public string travellerIdentifier { get; set; }
        public CustomParameter[] customParameters { get; set; }

        /// <summary>
        /// countryOfResidence is the one reference property not created here, so it stays null
        /// until assigned, unlike nationality. customParameters starts as an empty array, so code
        /// can loop over it at once.
        /// </summary>
        public Traveller()
        {
            address = new Address();
            travelDocument = new TravelDocument();
            nationality = new CountryAlpha3Code();
            gender = "";
            title = "";
            firstName = "";
            lastName = "";
            taxRegistrationNumber = "";
            mobileNumber = "";
            email = "";
            dateOfBirth = "";
            statusOfResidence = "";
            travellerIdentifier = "";
            customParameters = new CustomParameter[0];
        }
    }
    /// <summary>
    /// Has no constructor, so every string and both Country properties start null. Property names
    /// are kept exactly as spelled.
    /// </summary>
    public class TravellerAddress
    {
        public string adress { get; set; }
        public string city { get; set; }
        public string zip { get; set; }
        public Country countryofresidence { get; set; }
        public string email { get; set; }
        public string tourguidenumberMyProperty { get; set; }
        public string statusofresidence { get; set; }
        public string arrivaldate { get; set; }
        public string departuredate { get; set; }
        public string portofentry { get; set; }
        public string mobilenumber { get; set; }
        public Country finaldestination { get; set; }
    }
    /// <summary>
    /// Has no members, so an instance carries no data.
    /// </summary>
    public class TravellerFee
    {
    }
    public class Trip
    {
        public string arrivalDate { get; set; }
        public string date { get; set; }
        public Country finalDestinationCountry { get; set; }
        public string portOfEntry { get; set; }

        /// <summary>
        /// Like Traveller, strings start empty and the destination country object is created up
        /// front.
        /// </summary>
        public Trip()
        {
            arrivalDate = "";
            portOfEntry = "";
            date = "";
            finalDestinationCountry = new Country();
        }
    }




    /// <summary>
    /// With no constructor, TotalGrossAmount starts at 0, both strings start null and
    /// CreditNotePrinting starts false.
    /// </summary>
    public class VoidRequest
    {
        public decimal TotalGrossAmount { get; set; }
        public string DocIdentifier { get; set; }
        public string CreditNoteNumber { get; set; }
        public bool CreditNotePrinting { get; set; }
    }


}
