/*
 * Gathers what one sale request carries: header items, the SaleDetails block, four optional detail
 * blocks, a set of ActivePassive switches and five custom message lines. The header and sale block
 * are created with the object, while the invoice, service, tax-free and advance-sale blocks stay
 * null until assigned. All switches except CashierStatus start as Passive. The messages live in
 * one five-slot array exposed twice: CustomMessages, which XmlSerializer ignores, and
 * SerializationCustomMessages, which can also replace the array.
 */
using System.Xml.Serialization;

namespace IntegrationCore
{
    public class SaleData
    {
        /// <summary>
        /// Messages longer than this are truncated by PutCustomMessage.
        /// </summary>
        public const int MAXLEN_CUSTOM_MESSAGE = 48;
        public const int MAXCNT_CUSTOM_MESSAGE = 5;

        private HeadBlock headItems = new HeadBlock();
        public HeadBlock HeadItems
        {
            get { return headItems; }
            set { headItems = value; }
        }

        private string provisionCode = "";
        public string ProvisionCode
        {
            get { return provisionCode; }
            set { provisionCode = value; }
        }

        /// <summary>
        /// Starts at 1, not 0.
        /// </summary>
        private int refNumber = 1;
        public int RefNumber
        {
            get { return refNumber; }
            set { refNumber = value; }
        }

        private SaleDetails saleBlock = new SaleDetails();
        public SaleDetails SaleBlock
        {
            get { return saleBlock; }
            set { saleBlock = value; }
        }

        /// <summary>
        /// Five slots; the message for line n is stored at index n-1, and unset slots stay null.
        /// </summary>
        private string[] customMessage = new string[5];
        public int PutCustomMessage(int line, string message)
        {

            if ((0 >= line) || (line > 5))
                return -1;

            if (message.Length > MAXLEN_CUSTOM_MESSAGE)
                message = message.Substring(0, MAXLEN_CUSTOM_MESSAGE);

            customMessage[line - 1] = message;

            return 0;
        }

        /// <summary>
        /// Returns the array itself, so edits made through it change this sale's messages.
        /// </summary>
        [XmlIgnore]
        public string[] CustomMessages
        {
            get { return customMessage; }            
        }

        /// <summary>
        /// Null until assigned, like the service, tax-free and advance-sale blocks below.
        /// </summary>
        private InvoiceDetails invoiceBlock;
        public InvoiceDetails InvoiceBlock
        {
            get { return invoiceBlock; }
            set { invoiceBlock = value; }
        }

        private ServiceDetails serviceBlock;
        public ServiceDetails ServiceBlock
        {
            get { return serviceBlock; }
            set { serviceBlock = value; }
        }

        private TaxFreeDetails taxFreeBlock;
        public TaxFreeDetails TaxFreeBlock
        {
            get { return taxFreeBlock; }
            set { taxFreeBlock = value; }
        }

        private AdvanceSaleDetails advanceSaleBlock;
        public AdvanceSaleDetails AdvanceSaleBlock
        {
            get { return advanceSaleBlock; }
            set { advanceSaleBlock = value; }
        }

        /// <summary>
        /// Has no initializer, so it holds ActivePassive's default value, unlike the switches below
        /// that start as Passive.
        /// </summary>
        private ActivePassive cashierStatus;
        public ActivePassive CashierStatus
        {
            get { return cashierStatus; }
            set { cashierStatus = value; }
        }

        private ActivePassive voidOnPayFail = ActivePassive.Passive;
        public ActivePassive VoidOnPayFail
        {
            get { return voidOnPayFail; }
            set { voidOnPayFail = value; }
        }

        private ActivePassive voidOnPowerFail = ActivePassive.Passive;
        public ActivePassive VoidOnPowerFail
        {
            get { return voidOnPowerFail; }
            set { voidOnPowerFail = value; }
        }

        private ActivePassive cancelRcpt = ActivePassive.Passive;
        public ActivePassive CancelRcpt
        {
            get { return cancelRcpt; }
            set { cancelRcpt = value; }
        }

        private ActivePassive pluBarcode = ActivePassive.Passive;
        public ActivePassive PluBarcode
        {
            get { return pluBarcode; }
            set { pluBarcode = value; }
        }

        private ActivePassive onlineDiscount = ActivePassive.Passive;
        public ActivePassive OnlineDiscount
        {
            get { return onlineDiscount; }
            set { onlineDiscount = value; }
        }

        private ActivePassive vatDistribution = ActivePassive.Passive;
        public ActivePassive VatDistribution
        {
            get { return vatDistribution; }
            set { vatDistribution = value; }
        }

        /// <summary>
        /// Shares the array behind CustomMessages. Assigning here replaces it, and PutCustomMessage
        /// then writes into the new array.
        /// </summary>
        public string[] SerializationCustomMessages
        {
            get { return customMessage; }
            set { customMessage = value; }
        }

    }
}
