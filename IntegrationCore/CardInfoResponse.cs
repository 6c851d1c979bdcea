namespace IntegrationCore
{
    /// <summary>
    /// Represents a response returned from a bank card operation
    /// </summary>
    public class CardInfoResponse
    {
        /// <summary>
        /// The acquirer id on which the operation is performed
        /// </summary>
        private int acquirerId;

        /// <summary>
        /// Indicates if the operation has succeeded or not
        /// </summary>
        private bool isSuccess;

        /// <summary>
        /// Response error. Only applies if operation has isSuccess as false
        /// </summary>
        private FcrError responseError;

        /// <summary>
        /// The points A associated with the card and acquirerid
        /// </summary>
        private decimal pointsA;

        /// <summary>
        /// The points B associated with the card and acquirerid
        /// </summary>
        private decimal pointsB;

        /// <summary>
        /// The points C associated with the card and acquirer id
        /// </summary>
        private decimal pointsC;

        /// <summary>
        /// The pan hash corresponding the card involved in the operation
        /// </summary>
        private string panHash = "";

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
        /// Gets or sets a value indicating whether this instance is success.
        /// </summary>
        /// <value>
        ///     <c>true</c> if this instance is success; otherwise, <c>false</c>.
        /// </value>
        public bool IsSuccess
        {
            // Success is a separate flag from the error, and nothing here keeps the two
            // consistent, so a true flag with an attached error is possible.
            get { return isSuccess; }
            set { isSuccess = value; }
        }

        /// <summary>
        /// Gets the response error.
        /// </summary>
        /// <value>The response error.</value>
        public FcrError ResponseError
        {
            // Stays null until internal code sets it; the field's note ties it to failed
            // operations, but the getter does not check the flag.
            get { return responseError; }
        }

        /// <summary>
        /// Gets or sets the points A.
        /// </summary>
        /// <value>The points A.</value>
        public decimal PointsA
        {
            // The three point balances default to zero, so an unfilled balance cannot be told
            // apart from a real zero by value alone.
            get { return pointsA; }
            set { pointsA = value; }
        }

        /// <summary>
        /// Gets or sets the points B.
        /// </summary>
        /// <value>The points B.</value>
        public decimal PointsB
        {
            get { return pointsB; }
            set { pointsB = value; }
        }

        /// <summary>
        /// Gets or sets the points C.
        /// </summary>
        /// <value>The points C.</value>
        public decimal PointsC
        {
            get { return pointsC; }
            set { pointsC = value; }
        }

        /// <summary>
        /// Gets or sets the pan hash.
        /// </summary>
        /// <value>The pan hash.</value>
        public string PanHash
        {
            // Defaults to an empty string; the class keeps only this hash and no card number
            // field.
            get { return panHash; }
            set { panHash = value; }
        }

        /// <summary>
        /// Sets the response error.
        /// </summary>
        /// <param name="fcrError">The fcr error.</param>
        internal void SetResponseError(FcrError fcrError)
        {
            // Internal, so only code in this assembly attaches the error; a later call replaces
            // the earlier one.
            responseError = fcrError;
        }
    }
}
