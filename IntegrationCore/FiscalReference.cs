/*
 * Carries the counters and identifiers reported for one fiscal id, along with an error code and a
 * bounded list of bank entries. The bank list is reached through two properties that return the
 * same list object. BankInfo, marked XmlIgnore, is for callers. SerializationBankInfo has a setter
 * and carries the list through XML. New entries go through AddBankInfo, which enforces the cap.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;

namespace IntegrationCore
{
    public class FiscalReference
    {
        /// <summary>
        /// Upper bound on bank entries that AddBankInfo accepts.
        /// </summary>
        private const int MAXCNT_BANK_INFO = 16;

        private string fiscalId = "";
        public string FiscalId
        {
            get { return fiscalId;}
            set { fiscalId = value;}
        }
        
        private int zNo;
        public int LastZNo
        {
            get { return zNo; }
            set { zNo = value;}
        }

        private int docNo;
        public int LastDocNo
        {
            get { return docNo;}
            set { docNo = value;}
        }

        private int vatGrpVersion;
        public int VatGrpVersion
        {
            get { return vatGrpVersion; }
            set { vatGrpVersion = value; }
        }

        private int sectionVersion;
        public int SectionVersion
        {
            get { return sectionVersion; }
            set { sectionVersion = value; }
        }

        private int productVersion;
        public int ProductVersion
        {
            get { return productVersion; }
            set { productVersion = value; }
        }

        private int saleReferenceNr;
        public int SaleReferenceNr
        {
            get { return saleReferenceNr; }
            set { saleReferenceNr = value; }
        }

        private FcrError responseError;
        public FcrError ResponseError
        {
            get { return responseError; }
            set { responseError = value; }
        }

        private List<BankInfo> bankInfos =  new List<BankInfo>();

        [XmlIgnore]
        public List<BankInfo> BankInfo { get { return bankInfos; } }

        /// <summary>
        /// Appends the entry and returns 0 while fewer than 16 are held. At the cap it returns -1
        /// and leaves the list unchanged, so with 16 entries a 17th add fails. A null entry is not
        /// rejected.
        /// </summary>
        public int AddBankInfo(BankInfo bankInfo)
        {
            if (bankInfos.Count < MAXCNT_BANK_INFO)
                bankInfos.Add(bankInfo);
            else
                return -1;
            return 0;
        }

        /// <summary>
        /// Same list as BankInfo. Assigning here replaces the list object, so a reference taken
        /// earlier from BankInfo keeps pointing at the old list, and AddBankInfo's cap only governs
        /// adds made after the assignment.
        /// </summary>
        public List<BankInfo> SerializationBankInfo
        {
            get { return bankInfos; }
            set { bankInfos = value; }
        }
    }
}
