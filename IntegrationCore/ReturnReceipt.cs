/*
 * Holds a return receipt's amount and VAT, a ReturnReceiptBlock of identifying numbers, and five
 * custom message slots filled through PutCustomMessage. The block is created along with the
 * receipt, so it is only null if a caller assigns null.
 */
using System.Xml.Serialization;

namespace IntegrationCore
{
    public class ReturnReceipt
    {
        private decimal receiptVat = 0M;
        private decimal receiptAmount = 0M;
        private ReturnReceiptBlock returnReceiptBlock=new ReturnReceiptBlock();
        /// <summary>
        /// Five slots, indexed by line minus one. Slots never filled stay null.
        /// </summary>
        private string[] customMessage = new string[5];


         public ReturnReceipt(){}

        public ReturnReceiptBlock ReturnReceiptBlock
        {
            get { return returnReceiptBlock; }
            set { returnReceiptBlock = value; }
        }

        public decimal ReceiptAmount
        {
            get { return receiptAmount; }
            set { receiptAmount = value; }
        }

        public decimal ReceiptVat
        {
            get { return receiptVat; }
            set { receiptVat = value; }
        }

         public int PutCustomMessage(int line, string message)
        {

            if ( (0 >= line) || (line > 5) )
                return -1; 
            
            if (message.Length > 48)
                message = message.Substring(0, 48);

            customMessage[line - 1] = message;

            return 0;
        }

        /// <summary>
        /// Returns the array itself, not a copy, so changes made through it show in the receipt.
        /// </summary>
        public string[] CustomMessages
        { 
            get { return customMessage; }
        }
    }

    /// <summary>
    /// Terminal serial, Z number, receipt number and EruNo, starting empty or 0.
    /// </summary>
    public class ReturnReceiptBlock
    {
        private string termSerialNo = "";
        public string TermSerialNo
        {
            get { return termSerialNo; }
            set { termSerialNo = value; }
        }

        private int zNo;
        public int ZNo
        {
            get { return zNo; }
            set { zNo = value; }
        }

        private int receiptNo;
        public int ReceiptNo
        {
            get { return receiptNo; }
            set { receiptNo = value; }
        }

        private int eruNo;
        public int EruNo
        {
            get { return eruNo; }
            set { eruNo = value; }
        }
    }
}
