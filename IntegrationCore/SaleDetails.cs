/*
 * Holds the body of a sale: payment totals by kind, bounded lists of bank, exchange and other
 * payments, the sold items, subtotal adjustments, and the Z number, document number and error code
 * tied to it. The lists are created in the constructor and grow through the Add methods, each
 * returning 0 on success or -1 at its cap. Several values are exposed twice over the same field: a
 * read-only XmlIgnore property for callers, and a Serialization property with a setter for XML
 * round trips. Apart from those setters, the Z number, document number and error code change only
 * through internal Set methods.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;

namespace IntegrationCore
{
    public class SaleDetails
    {
        /// <summary>
        /// Caps checked by the Add methods: 5 bank payments, 4 exchange payments, 4 other payments
        /// and 99 items.
        /// </summary>
        private const int MAXCNT_BANK_PAY = 5;
        private const int MAXCNT_EXCHANGE_PAY = 4;
        private const int MAXCNT_OTHER_PAY = 4;
        private const int MAXCNT_TRANS_ITEM = 99;

        private string fiscalId = "";
        public string FiscalId
        {
            get { return fiscalId; }
            set { fiscalId = value; }
        }

        /// <summary>
        /// Starts at 1 and changes only through SetZNo or SerializationZNo.
        /// </summary>
        private int zNo = 1;
        [XmlIgnore]
        public int ZNo
        {
            get { return zNo; }
        }
        internal void SetZNo(int saleZNo)
        {
            zNo = saleZNo;
        }

        /// <summary>
        /// Starts at 1 and changes only through SetDocNo or SerializationDocNo.
        /// </summary>
        private int docNo = 1;
        [XmlIgnore]
        public int DocNo
        {
            get { return docNo; }
        }
        internal void SetDocNo(int saleDocNo)
        {
            docNo = saleDocNo;
        }

        /// <summary>
        /// Totals are stored as given; nothing in this class sums the payment lists into them or
        /// checks them against each other.
        /// </summary>
        private decimal cashPayment = 0.0m;
        private decimal cardTotalPayment = 0.0m;
        private decimal otherPayTotal = 0.0m;
        private decimal walletPayment = 0.0m;
        private decimal subtotalDiscount = 0.0m;
        private decimal subtotalSurcharge = 0.0m;

        /// <summary>
        /// The four lists are created in the constructor and replaced only through the
        /// Serialization properties.
        /// </summary>
        private List<BankPayment> bankPayments;
        [XmlIgnore]
        public List<BankPayment> BankPayments
        {
            get { return bankPayments; }
        }
        private List<TransactionItem> transactionItems;
        [XmlIgnore]
        public List<TransactionItem> TransactionItems
        {
            get { return transactionItems;}
        }
        private List<ExchangePayment> exchangePayments;
        [XmlIgnore]
        public List<ExchangePayment> ExchangePayments
        {
            get { return exchangePayments; }
        }
        private List<OtherPayment> otherPayments;
        [XmlIgnore]
        public List<OtherPayment> OtherPayments
        {
            get { return otherPayments; }
        }

        /// <summary>
        /// Creating all four lists here keeps the getters and Add methods from seeing null, unless
        /// a Serialization setter assigns null.
        /// </summary>
        public SaleDetails()
        {
            bankPayments = new List<BankPayment>();
            transactionItems = new List<TransactionItem>();
            exchangePayments = new List<ExchangePayment>();
            otherPayments = new List<OtherPayment>();
        }

        /// <summary>
        /// Adds while fewer than 5 bank payments are held and returns 0. A sixth add returns -1 and
        /// leaves the list as it was. The other three Add methods follow the same pattern with
        /// their own caps.
        /// </summary>
        public int AddBankPayment(BankPayment bankPayment)
        {
            if (bankPayments.Count < MAXCNT_BANK_PAY)
                bankPayments.Add(bankPayment);
            else
                return -1;
            return 0;
        }

        public int AddExchangePayment(ExchangePayment exchngePayment)
        {
            if (exchangePayments.Count < MAXCNT_EXCHANGE_PAY)
                exchangePayments.Add(exchngePayment);
            else
                return -1;
            return 0;
        }

        public int AddOtherPayment(OtherPayment otherPayment)
        {
            if (otherPayments.Count < MAXCNT_OTHER_PAY)
                otherPayments.Add(otherPayment);
            else
                return -1;
            return 0;
        }

        /// <summary>
        /// The 99th item is accepted and the 100th returns -1.
        /// </summary>
        public int AddTransactionItem(TransactionItem trnsItem)
        {
            if (transactionItems.Count < MAXCNT_TRANS_ITEM)
                transactionItems.Add(trnsItem);
            else
                return -1;
            return 0;
        }

        [XmlIgnore]
        public FcrError ResponseError
        {
            get { return responseError; }
        }
        /// <summary>
        /// Internal, so code outside this assembly can read ResponseError but can only write it
        /// through SerializationResponseError.
        /// </summary>
        internal void SetResponseError(FcrError errorCode)
        {
            responseError = errorCode;
        }

        private FcrError responseError;

        /// <summary>
        /// Same list object as TransactionItems. Assigning replaces it, and later
        /// AddTransactionItem calls count against the new list.
        /// </summary>
        public List<TransactionItem> SerializationTransactionItems
        {
            get { return transactionItems; }
            set { transactionItems = value; }
        }

        public decimal SubtotalDiscount
        {
            get { return subtotalDiscount; }
            set { subtotalDiscount = value; }
        }

        public decimal SubtotalSurcharge
        {
            get { return subtotalSurcharge; }
            set { subtotalSurcharge = value; }
        }

        public decimal CashPayment
        {
            get { return cashPayment; }
            set { cashPayment = value; }
        }

        public decimal CardTotalPayment
        {
            get { return cardTotalPayment; }
            set { cardTotalPayment = value; }
        }

        public decimal OtherPayTotal
        {
            get { return otherPayTotal; }
            set { otherPayTotal = value; }
        }

        public decimal WalletPayment
        {
            get { return walletPayment; }
            set { walletPayment = value; }
        }

        /// <summary>
        /// Starts null; no constructor here creates it.
        /// </summary>
        private ExchangePayment exchangePayTotalInTL;
        public ExchangePayment ExchangeTotalPayInTL
        {
            get { return exchangePayTotalInTL; }
            set { exchangePayTotalInTL = value; }
        }

        public List<BankPayment> SerializationBankPayments
        {
            get { return bankPayments; }
            set { bankPayments = value; }
        }

        public List<ExchangePayment> SerializationExchangePayments
        {
            get { return exchangePayments; }
            set { exchangePayments = value; }
        }

        public List<OtherPayment> SerializationOtherPayments
        {
            get { return otherPayments; }
            set { otherPayments = value; }
        }

        public int SerializationZNo
        {
            get { return zNo; }
            set { zNo = value; }
        }

        public int SerializationDocNo
        {
            get { return docNo; }
            set { docNo = value; }
        }

        public FcrError SerializationResponseError
        {
            get { return responseError; }
            set { responseError = value; }
        }

        private bool extendedVersion;
        public bool ExtendedVersion
        {
            get { return extendedVersion; }
            set { extendedVersion = value; }
        }
    }
}
