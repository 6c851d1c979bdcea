namespace IntegrationCore
{
    /// <summary>
    /// One line of slip text together with the style it is printed in.
    /// </summary>
    public class SlipLine
    {
        #region Fields
        /// <summary>
        /// Style of line
        /// </summary>
        LineStyle textStyle = LineStyle.Normal;
        
        /// <summary>
        /// Slip line text
        /// </summary>
        string lineText = "";
        #endregion

        #region Properties
        /// <summary>
        /// Gets and sets font Style of Lines
        /// </summary>
        public LineStyle TextStyle
        {
            get { return textStyle; }
            // Defaults to LineStyle.Normal when the default constructor is used.
            set { textStyle = value; }
        }

        /// <summary>
        /// Gets and sets Line Text to Print to receipt
        /// </summary>
        public string LineText
        {
            get { return lineText; }
            // Starts as an empty string, and the setter accepts any value, null included.
            set { lineText = value; }
        }
        #endregion

        /// <summary>
        /// Default ctor
        /// </summary>
        public SlipLine(){
        	
        }
        
        /// <summary>
        /// overloaded ctor
        /// </summary>
        /// <param name="text">the Line to Print</param>
        /// <param name="style">Style of line</param>
        public SlipLine(string text, LineStyle style)
        {
            // Takes the text and style as given, with no length or null check.
            lineText = text;
            textStyle = style;
        }

    }
}
