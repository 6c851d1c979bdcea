using System;

namespace IntegrationCore
{
    /// <summary>
    /// Represents a request to be processed in the bank subsystem
    /// </summary>
    public class BankRequest
    {
        ///<summary>
        /// The operation type
        ///</summary>
        private int operationType;

        ///<summary>
        /// The acquirer identificator to perfom operations on
        ///</summary>
        private int acquirerId;

        /// <summary>
        /// The batch number this transaction belongs to
        /// </summary>
        private int batchNo;

        /// <summary>
        /// The STAN number the be used
        /// </summary>
        private int stanNo;

        /// <summary>
        /// The reference number set by the Bank (for ex. used in force settnetment)
        /// </summary>
        private string referenceNr="";

        /// <summary>
        /// The Unique identificator of the terminal
        /// </summary>
        private string uniqueId = "";

        /// <summary>
        /// Type of refund
        /// </summary>
        private int refundType;

        /// <summary>
        /// The amount to perform the card operation (for refund)
        /// </summary>
        private decimal amount;

        /// <summary>
        /// Gets or sets the type of the operation
        /// </summary>
        /// <value>The type of the operation.</value>
        public int OperationType
        {
            // The value is stored as given with no range check, so which numbers name which
            // operation is decided by the code that reads it.
            get { return operationType; }
            set { operationType = value; }
        }

        /// <summary>
        /// Gets or sets the acquirer id.
        /// </summary>
        /// <value>The acquirer id.</value>
        public int AcquirerId
        {
            get { return acquirerId; }
            set { acquirerId = value; }
        }

        /// <summary>
        /// Gets or sets the batch no.
        /// </summary>
        /// <value>The batch no.</value>
        public int BatchNo
        {
            // The batch number and STAN are plain ints with no default; an unset request carries
            // zero for both, which callers must not mistake for an assigned number.
            get { return batchNo; }
            set { batchNo = value; }
        }

        /// <summary>
        /// Gets or sets the STAN no.
        /// </summary>
        /// <value>The STAN no.</value>
        public int StanNo
        {
            get { return stanNo; }
            set { stanNo = value; }
        }

        /// <summary>
        /// Gets or sets the reference nr.
        /// </summary>
        /// <value>The reference nr.</value>
        public string ReferenceNr
        {
            // Starts as an empty string, not null, so an unset reference reads as empty; assigning
            // null here is not blocked and then reads back as null.
            get { return referenceNr; }
            set { referenceNr = value; }
        }

        /// <summary>
        /// Gets or sets the unique id.
        /// </summary>
        /// <value>The unique id.</value>
        public string UniqueId
        {
            // Like the reference number, this defaults to an empty string, and nothing trims,
            // validates or rejects null on assignment.
            get { return uniqueId; }
            set { uniqueId = value; }
        }

        /// <summary>
        /// Gets or sets the type of the refund
        /// </summary>
        /// <value>The type of the refund.</value>
        public int RefundType
        {
            get { return refundType; }
            set { refundType = value; }
        }

        /// <summary>
        /// Gets or sets the amount.
        /// </summary>
        /// <value>The amount.</value>
        public decimal Amount
        {
            // Decimal keeps the amount exact in base ten; the setter accepts zero and negative
            // values unchanged, so any sign or range rule lives with the caller.
            get { return amount; }
            set { amount = value; }
        }

    }
}
