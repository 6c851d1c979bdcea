// Stand-in for the InposMobil models: the JSON bodies P_POS's ManageInpos sends to and reads from
// the Inpos cloud mobile-terminal service (login, addOrder, getOrderById, error replies), and the
// connection settings it reads from the InposCloud app setting. Plain data classes; the service
// itself is reached over HTTP at the configured BaseUrl.
using System.Collections.Generic;

namespace InposMobil
{
    /// <summary>Connection settings of the service (the InposCloud app setting, JSON).</summary>
    public class LoginRequest
    {
        public string BaseUrl { get; set; }
        public string Email { get; set; }
        public string Password { get; set; }
        public string MatchId { get; set; }
        /// <summary>Serial numbers of the terminals (csn).</summary>
        public List<string> Kasalar { get; set; } = new List<string>();
        /// <summary>1: printing the bill does not lock the table.</summary>
        public int AdisyondaKitlemez { get; set; }
    }

    public class LoginResponse
    {
        public string AccessToken { get; set; }

        /// <summary>A failed login: no token.</summary>
        public static LoginResponse Fail
        {
            get { return new LoginResponse { AccessToken = "" }; }
        }
    }

    public class ApiError
    {
        public string Detail { get; set; }
    }

    /// <summary>An order sent to addOrder.</summary>
    public class Sale
    {
        public string Name { get; set; }
        public string MatchId { get; set; }
        public List<string> Csn { get; set; }
        public int No { get; set; }
        public decimal TotalAmount { get; set; }
        public decimal SubtotalAmount { get; set; }
        public decimal DiscountAmount { get; set; }
        public List<Item> Items { get; set; }
        public Document Document { get; set; }
    }

    public class Item
    {
        public string Name { get; set; }
        public decimal UnitPrice { get; set; }
        public decimal Vat { get; set; }
        public decimal Quantity { get; set; }
        public decimal DiscountAmount { get; set; }
        public int Section { get; set; }
    }

    /// <summary>A document of an order: the one asked for, or the one the terminal issued.</summary>
    public class Document
    {
        /// <summary>"Fatura", "EArsiv", "EFatura" for invoices.</summary>
        public string Type { get; set; }
        public string TaxNo { get; set; }
    }

    /// <summary>An order as the service returns it, with what the terminal did with it.</summary>
    public class SaleResponse
    {
        public string Id { get; set; }
        public List<Payment> Payments { get; set; }
        public Document DeviceDocument { get; set; }
        public ReceiptInfo Receipt { get; set; }

        public class Payment
        {
            /// <summary>Kind of payment, e.g. "CashPayment", "CreditCardPayment", "MealCardPayment", "MoneyTransfer".</summary>
            public string Type { get; set; }
            public decimal? Amount { get; set; }
            public PaymentDetails Details { get; set; }

            public bool IsCashPayment { get { return Type == "CashPayment"; } }
            public bool IsCreditCardPayment { get { return Type == "CreditCardPayment"; } }
            public bool IsFoodCardPayment { get { return Type == "FoodCardPayment"; } }
            public bool IsCreditPayment { get { return Type == "CreditPayment"; } }
        }

        public class PaymentDetails
        {
            public Acquirer Acquirer { get; set; }
        }

        public class Acquirer
        {
            /// <summary>The bank's BKM number.</summary>
            public long Id { get; set; }
            public string Name { get; set; }
        }

        /// <summary>The fiscal receipt the terminal printed.</summary>
        public class ReceiptInfo
        {
            public int No { get; set; }
            public int ZNo { get; set; }
            public string EruNo { get; set; }
        }
    }
}
