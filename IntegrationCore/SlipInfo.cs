using System.Collections.Generic;

namespace IntegrationCore
{
    /// <summary>
    /// Holds the lines of one slip, each with its own text style.
    /// </summary>
    public class SlipInfo
    {
        #region Fields
        /// <summary>
        /// Lines collection
        /// </summary>
        List<SlipLine> lines;
        #endregion

        #region Properties
        /// <summary>
        /// Gets and sets slip lines collection
        /// </summary>
        public List<SlipLine> Lines
        {
            get { return lines; }
            // May be set to null; only the constructor promises a list that is not null.
            set { lines = value; }
        }
        #endregion

        /// <summary>
        /// Default ctor
        /// </summary>
        public SlipInfo()
        {
            // Starts with an empty list so callers can add lines straight away.
            lines = new List<SlipLine>();
        }
    }
}
