/*
 * Extends SaleDetails with the result of a receipt: its date, totals and reference number, plus
 * lists of payment extensions, VAT groups and bank response codes. Outside callers can only read
 * the ERU number, which is set through the internal SetEruNo. SerializationEruNo gives XML
 * serialization a read-write path to the same field.
 */
using System;
using System.Xml.Serialization;
using System.Collections.Generic;

namespace IntegrationCore
{
    public class ResultDetails : SaleDetails
    {
        #region Private Data
        /// <summary>
        /// Defaults to the local time at which the object is created; a caller or deserialization
        /// must overwrite it to hold any other time.
        /// </summary>
        private DateTime receiptDate = System.DateTime.Now;
        private int eruNo;
        private decimal saleAmount;
        private decimal vatAmount;
        private decimal bankTotalDiscount;
        private decimal bankTotalCommission;
        private int saleRefNr = 0;
        /// <summary>
        /// Ödemeler ile ilgili ayrıntılı bilgileri tutar
        /// </summary>
        private List<BankPaymentExtention> bankPayExtentions;
        /// <summary>
        /// Satışlar ile ilgili faturanın aynı kdvsinden
        /// oluşması gerektiğinden bu data belirlenmiştir.
        /// </summary>
        private List<VatGrpDetails> vatGrpDetails;
        /// <summary>
        /// Banka ödemeleri burada belirtilmiş olacak
        /// </summary>
        private List<BankRespCode> bankRespCodes;


        private bool crKeyLocked = false;
        #endregion
        #region Properties

        public DateTime ReceiptDate
        {
            get { return receiptDate; }
            set { receiptDate = value; }
        }

        /// <summary>
        /// Kept out of XML output; the field is serialized through SerializationEruNo instead.
        /// </summary>
        [XmlIgnore]
        public int EruNo
        {
            get { return eruNo; }
        }

        internal void SetEruNo(int eruNoOfReceipt)
        {
            eruNo = eruNoOfReceipt; 
        }

        public decimal SaleAmount
        {
            get { return saleAmount; }
            set { saleAmount = value; }
        }

        public decimal VatAmount
        {
            get { return vatAmount; }
            set { vatAmount = value; }
        }

        public decimal BankTotalDiscount
        {
            get { return bankTotalDiscount; }
            set { bankTotalDiscount = value; }
        }

        public decimal BankTotalCommission
        {
            get { return bankTotalCommission; }
            set { bankTotalCommission = value; }
        }

        public int SaleRefNr
        {
            get { return saleRefNr; }
            set { saleRefNr = value; }
        }

        /// <summary>
        /// Property for serialization propurses dont use this
        /// </summary>
        public int SerializationEruNo
        {
            // Reads and writes the same eruNo field as EruNo and SetEruNo, so a deserialized
            // object comes back with the ERU number it was saved with.
            get { return eruNo; }
            set { eruNo = value; }
        }

        /// <summary>
        /// The three lists start as null and are never created in this class, so readers must check
        /// for null before iterating.
        /// </summary>
        public List<BankPaymentExtention> BankPayExtentions { get => bankPayExtentions; set => bankPayExtentions = value; }

        public List<BankRespCode> BankRespCodes { get => bankRespCodes; set => bankRespCodes = value; }
        public bool CrKeyLocked { get => crKeyLocked; set => crKeyLocked = value; }
        public List<VatGrpDetails> VatGrpDetails { get => vatGrpDetails; set => vatGrpDetails = value; }
        #endregion
    }
}
