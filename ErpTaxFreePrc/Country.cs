/*
 * Describes a country by its alpha-2, alpha-3, numeric and ICAO codes, and turns the numeric code
 * into an English name. Each instance fills its own table of names, keyed by ISO 3166-1 numeric
 * code, when it is constructed. ToString looks the current numericCode up in that table. Only
 * numericCode takes part in the lookup; the alpha and ICAO codes are stored but never read here. A
 * code of zero, or a code with no entry, yields the default object text instead of a name.
 */
using System.Collections;

namespace ErpTaxFreePrc
{
    public class Country
    {
        /// <summary>
        /// These codes are stored as given; nothing checks that alpha2Code, alpha3Code and
        /// numericCode describe the same country.
        /// </summary>
        public string alpha2Code { get; set; }
        public string alpha3Code { get; set; }
        public int numericCode { get; set; }
        public string icaoCode { get; set; }
        /// <summary>
        /// Maps the numeric code, written as a decimal string, to the country name. The keys are
        /// strings, so a lookup must convert numericCode with ToString; a boxed int key would never
        /// equal a string key. The table is built per instance, so every Country carries its own
        /// copy.
        /// </summary>
        private Hashtable Names = new Hashtable();

        /// <summary>
        /// LoadNames runs first; then the codes start as empty strings and zero, so a fresh Country
        /// prints its type name until numericCode is set.
        /// </summary>
        public Country()
        {
            LoadNames();
            alpha2Code = "";
            alpha3Code = "";
            numericCode = 0;
            icaoCode = "";


        }

        /// <summary>
        /// Fills Names with one entry per code, in ascending numeric order. Hashtable.Add throws
        /// ArgumentException on a repeated key, so each code may appear only once in this list.
        /// </summary>
        private void LoadNames()
        {
            // Emptying the table first means a second call rebuilds it instead of failing on the
            // first key already present.
            Names.Clear();
            // Keys carry no leading zeros, so they match int.ToString(). For example, numericCode
            // 4 becomes "4" and finds Afghanistan, while a key written as "004" would never be
            // found.
            Names.Add("4", "Afghanistan");
            Names.Add("8", "Albania");
            Names.Add("10", "Antarctica");
            Names.Add("12", "Algeria");
            Names.Add("16", "American Samoa");
            Names.Add("20", "Andorra");
            Names.Add("24", "Angola");
            Names.Add("28", "Antigua and Barbuda");
            Names.Add("31", "Azerbaijan");
            Names.Add("32", "Argentina");
            Names.Add("36", "Australia");
            Names.Add("40", "Austria");
            Names.Add("44", "Bahamas");
            Names.Add("48", "Bahrain");
            Names.Add("50", "Bangladesh");
            Names.Add("51", "Armenia");
            Names.Add("52", "Barbados");
            Names.Add("56", "Belgium");
            Names.Add("60", "Bermuda");
            Names.Add("64", "Bhutan");
            Names.Add("68", "Bolivia (Plurinational State of)");
            Names.Add("70", "Bosnia and Herzegovina");
            Names.Add("72", "Botswana");
            Names.Add("74", "Bouvet Island");
            Names.Add("76", "Brazil");
            Names.Add("84", "Belize");
            Names.Add("86", "British Indian Ocean Territory");
            Names.Add("90", "Solomon Islands");
            Names.Add("92", "Virgin Islands (British)");
            Names.Add("96", "Brunei Darussalam");
            Names.Add("100", "Bulgaria");
            Names.Add("104", "Myanmar");
            Names.Add("108", "Burundi");
            Names.Add("112", "Belarus");
            Names.Add("116", "Cambodia");
            Names.Add("120", "Cameroon");
            Names.Add("124", "Canada");
            Names.Add("132", "Cabo Verde");
            Names.Add("136", "Cayman Islands");
            Names.Add("140", "Central African Republic");
            Names.Add("144", "Sri Lanka");
            Names.Add("148", "Chad");
            Names.Add("152", "Chile");
            Names.Add("156", "China");
            Names.Add("158", "Taiwan, Province of China");
            Names.Add("162", "Christmas Island");
            Names.Add("166", "Cocos (Keeling) Islands");
            Names.Add("170", "Colombia");
            Names.Add("174", "Comoros");
            Names.Add("175", "Mayotte");
            Names.Add("178", "Congo");
            Names.Add("180", "Congo, Democratic Republic of the");
            Names.Add("184", "Cook Islands");
            Names.Add("188", "Costa Rica");
            Names.Add("191", "Croatia");
            Names.Add("192", "Cuba");
            Names.Add("196", "Cyprus");
            Names.Add("203", "Czechia");
            Names.Add("204", "Benin");
            Names.Add("208", "Denmark");
            Names.Add("212", "Dominica");
            Names.Add("214", "Dominican Republic");
            Names.Add("218", "Ecuador");
            Names.Add("222", "El Salvador");
            Names.Add("226", "Equatorial Guinea");
            Names.Add("231", "Ethiopia");
            Names.Add("232", "Eritrea");
            Names.Add("233", "Estonia");
            Names.Add("234", "Faroe Islands");
            Names.Add("238", "Falkland Islands (Malvinas)");
            Names.Add("239", "South Georgia and the South Sandwich Islands");
            Names.Add("242", "Fiji");
            Names.Add("246", "Finland");
            // Some names contain non-ASCII letters, such as the Å here, so ToString can return
            // text outside the ASCII range.
            Names.Add("248", "Åland Islands");
            Names.Add("250", "France");
            Names.Add("254", "French Guiana");
            Names.Add("258", "French Polynesia");
            Names.Add("260", "French Southern Territories");
            Names.Add("262", "Djibouti");
            Names.Add("266", "Gabon");
            Names.Add("268", "Georgia");
            Names.Add("270", "Gambia");
            Names.Add("275", "Palestine, State of");
            Names.Add("276", "Germany");
            Names.Add("288", "Ghana");
            Names.Add("292", "Gibraltar");
            Names.Add("296", "Kiribati");
            Names.Add("300", "Greece");
            Names.Add("304", "Greenland");
            Names.Add("308", "Grenada");
            Names.Add("312", "Guadeloupe");
            Names.Add("316", "Guam");
            Names.Add("320", "Guatemala");
            Names.Add("324", "Guinea");
            Names.Add("328", "Guyana");
            Names.Add("332", "Haiti");
            Names.Add("334", "Heard Island and McDonald Islands");
            Names.Add("336", "Holy See");
            Names.Add("340", "Honduras");
            Names.Add("344", "Hong Kong");
            Names.Add("348", "Hungary");
            Names.Add("352", "Iceland");
            Names.Add("356", "India");
            Names.Add("360", "Indonesia");
            Names.Add("364", "Iran (Islamic Republic of)");
            Names.Add("368", "Iraq");
            Names.Add("372", "Ireland");
            Names.Add("376", "Israel");
            Names.Add("380", "Italy");
            Names.Add("384", "Côte d'Ivoire");
            Names.Add("388", "Jamaica");
            Names.Add("392", "Japan");
            Names.Add("398", "Kazakhstan");
            Names.Add("400", "Jordan");
            Names.Add("404", "Kenya");
            Names.Add("408", "Korea (Democratic People's Republic of)");
            Names.Add("410", "Korea, Republic of");
            Names.Add("414", "Kuwait");
            Names.Add("417", "Kyrgyzstan");
            Names.Add("418", "Lao People's Democratic Republic");
            Names.Add("422", "Lebanon");
            Names.Add("426", "Lesotho");
            Names.Add("428", "Latvia");
            Names.Add("430", "Liberia");
            Names.Add("434", "Libya");
            Names.Add("438", "Liechtenstein");
            Names.Add("440", "Lithuania");
            Names.Add("442", "Luxembourg");
            Names.Add("446", "Macao");
            Names.Add("450", "Madagascar");
            Names.Add("454", "Malawi");
            Names.Add("458", "Malaysia");
            Names.Add("462", "Maldives");
            Names.Add("466", "Mali");
            Names.Add("470", "Malta");
            Names.Add("474", "Martinique");
            Names.Add("478", "Mauritania");
            Names.Add("480", "Mauritius");
            Names.Add("484", "Mexico");
            Names.Add("492", "Monaco");
            Names.Add("496", "Mongolia");
            Names.Add("498", "Moldova, Republic of");
            Names.Add("499", "Montenegro");
            Names.Add("500", "Montserrat");
            Names.Add("504", "Morocco");
            Names.Add("508", "Mozambique");
            Names.Add("512", "Oman");
            Names.Add("516", "Namibia");
            Names.Add("520", "Nauru");
            Names.Add("524", "Nepal");
            Names.Add("528", "Netherlands");
            Names.Add("531", "Curaçao");
            Names.Add("533", "Aruba");
            Names.Add("534", "Sint Maarten (Dutch part)");
            Names.Add("535", "Bonaire, Sint Eustatius and Saba");
            Names.Add("540", "New Caledonia");
            Names.Add("548", "Vanuatu");
            Names.Add("554", "New Zealand");
            Names.Add("558", "Nicaragua");
            Names.Add("562", "Niger");
            Names.Add("566", "Nigeria");
            Names.Add("570", "Niue");
            Names.Add("574", "Norfolk Island");
            Names.Add("578", "Norway");
            Names.Add("580", "Northern Mariana Islands");
            Names.Add("581", "United States Minor Outlying Islands");
            Names.Add("583", "Micronesia (Federated States of)");
            Names.Add("584", "Marshall Islands");
            Names.Add("585", "Palau");
            Names.Add("586", "Pakistan");
            Names.Add("591", "Panama");
            Names.Add("598", "Papua New Guinea");
            Names.Add("600", "Paraguay");
            Names.Add("604", "Peru");
            Names.Add("608", "Philippines");
            Names.Add("612", "Pitcairn");
            Names.Add("616", "Poland");
            Names.Add("620", "Portugal");
            Names.Add("624", "Guinea-Bissau");
            Names.Add("626", "Timor-Leste");
            Names.Add("630", "Puerto Rico");
            Names.Add("634", "Qatar");
            Names.Add("638", "Réunion");
            Names.Add("642", "Romania");
            Names.Add("643", "Russian Federation");
            Names.Add("646", "Rwanda");
            Names.Add("652", "Saint Barthélemy");
            Names.Add("654", "Saint Helena, Ascension and Tristan da Cunha");
            Names.Add("659", "Saint Kitts and Nevis");
            Names.Add("660", "Anguilla");
            Names.Add("662", "Saint Lucia");
            Names.Add("663", "Saint Martin (French part)");
            Names.Add("666", "Saint Pierre and Miquelon");
            Names.Add("670", "Saint Vincent and the Grenadines");
            Names.Add("674", "San Marino");
            Names.Add("678", "Sao Tome and Principe");
            Names.Add("682", "Saudi Arabia");
            Names.Add("686", "Senegal");
            Names.Add("688", "Serbia");
            Names.Add("690", "Seychelles");
            Names.Add("694", "Sierra Leone");
            Names.Add("702", "Singapore");
            Names.Add("703", "Slovakia");
            Names.Add("704", "Viet Nam");
            Names.Add("705", "Slovenia");
            Names.Add("706", "Somalia");
            Names.Add("710", "South Africa");
            Names.Add("716", "Zimbabwe");
            Names.Add("724", "Spain");
            Names.Add("728", "South Sudan");
            Names.Add("729", "Sudan");
            Names.Add("732", "Western Sahara");
            Names.Add("740", "Suriname");
            Names.Add("744", "Svalbard and Jan Mayen");
            Names.Add("748", "Eswatini");
            Names.Add("752", "Sweden");
            Names.Add("756", "Switzerland");
            Names.Add("760", "Syrian Arab Republic");
            Names.Add("762", "Tajikistan");
            Names.Add("764", "Thailand");
            Names.Add("768", "Togo");
            Names.Add("772", "Tokelau");
            Names.Add("776", "Tonga");
            Names.Add("780", "Trinidad and Tobago");
            Names.Add("784", "United Arab Emirates");
            Names.Add("788", "Tunisia");
            Names.Add("792", "Turkey");
            Names.Add("795", "Turkmenistan");
            Names.Add("796", "Turks and Caicos Islands");
            Names.Add("798", "Tuvalu");
            Names.Add("800", "Uganda");
            Names.Add("804", "Ukraine");
            Names.Add("807", "North Macedonia");
            Names.Add("818", "Egypt");
            // Values are the full names as written here: numericCode 826 returns this whole long
            // form, not a short name.
            Names.Add("826", "United Kingdom of Great Britain and Northern Ireland");
            Names.Add("831", "Guernsey");
            Names.Add("832", "Jersey");
            Names.Add("833", "Isle of Man");
            Names.Add("834", "Tanzania, United Republic of");
            Names.Add("840", "United States of America");
            Names.Add("850", "Virgin Islands (U.S.)");
            Names.Add("854", "Burkina Faso");
            Names.Add("858", "Uruguay");
            Names.Add("860", "Uzbekistan");
            Names.Add("862", "Venezuela (Bolivarian Republic of)");
            Names.Add("876", "Wallis and Futuna");
            Names.Add("882", "Samoa");
            Names.Add("887", "Yemen");
            Names.Add("894", "Zambia");


        }

        /// <summary>
        /// Returns the name stored for numericCode, or base.ToString(), which is the type name
        /// ErpTaxFreePrc.Country, when there is none. For example, numericCode 250 gives "France",
        /// while 999 has no key and gives the type name.
        /// </summary>
        public override string ToString()
        {
            // Zero is the constructor's default and means no code has been set. Zero also has no
            // table entry, so this early return only skips the lookup.
            if (numericCode == 0) return base.ToString();

            // ContainsKey guards the indexer, which returns null for a missing key; the ToString
            // call that follows would then throw.
            if (Names.ContainsKey(numericCode.ToString()))
                return Names[numericCode.ToString()].ToString();
            else return base.ToString();
        }

        public string GetName(int numeric)
        {
            return "";
        }

    }
}
