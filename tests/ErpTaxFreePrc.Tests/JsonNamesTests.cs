/*
 * Checks the JSON that Newtonsoft.Json writes and reads for the tax-free types: field names,
 * nested objects that exist without being set, default values, and Country's lookup from code to
 * name.
 */
using System;
using System.Linq;
using ErpTaxFreePrc;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using Xunit;

namespace ErpTaxFreePrc.Tests
{
    public class JsonNamesTests
    {
        [Fact]
        public void TravellerIsWrittenUnderItsOwnFieldNames()
        {
            var traveller = new Traveller { firstName = "ANNA", countryOfResidence = new CountryNumber { numericCode = 276 } };
            // travelDocument and its documentCountry are assigned through without being created
            // here, so a new Traveller already holds both objects.
            traveller.travelDocument.documentNumber = "C01X00T47";
            traveller.travelDocument.documentCountry.numericCode = 276;

            JObject json = JObject.Parse(JsonConvert.SerializeObject(traveller));

            Assert.Equal("ANNA", (string)json["firstName"]);
            Assert.Equal(276, (int)json["countryOfResidence"]["numericCode"]);
            Assert.Equal("C01X00T47", (string)json["travelDocument"]["documentNumber"]);
            var country = (JObject)json["travelDocument"]["documentCountry"];
            // The country object is written with all four fields in this order, even though only
            // the number was set.
            Assert.Equal(new[] { "alpha2Code", "alpha3Code", "numericCode", "icaoCode" }, country.Properties().Select(p => p.Name));
            Assert.Equal("", (string)json["nationality"]["alpha3Code"]);
            Assert.Empty((JArray)json["customParameters"]);
        }

        [Fact]
        public void SearchDefaultsToATodayToTomorrowWindow()
        {
            JObject json = JObject.Parse(JsonConvert.SerializeObject(new SearchTransaction()));

            // A new SearchTransaction holds today and tomorrow from the local clock, as yyyy-MM-dd
            // strings.
            Assert.Equal(DateTime.Now.ToString("yyyy-MM-dd"), (string)json["FromIssueDate"]);
            Assert.Equal(DateTime.Now.AddDays(1).ToString("yyyy-MM-dd"), (string)json["ToIssueDate"]);
            Assert.Equal("", (string)json["TouristPassportNumber"]);
        }

        [Fact]
        public void TokenAnswerIsReadByItsFieldNames()
        {
            var token = JsonConvert.DeserializeObject<TokenClass>("{\"Token\":\"eyJhbGciOi\",\"UserStatusCode\":2}");
            Assert.Equal("eyJhbGciOi", token.Token);
            Assert.Equal(2, token.UserStatusCode);
        }

        [Fact]
        public void CountryNamesItsCode()
        {
            Assert.Equal("Germany", new Country { numericCode = 276 }.ToString());
            // A code with no known name falls back to the default ToString, which gives the type's
            // full name.
            Assert.Equal(typeof(Country).FullName, new Country { numericCode = 999 }.ToString());
        }
    }
}
