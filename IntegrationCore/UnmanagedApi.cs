namespace IntegrationCore
{
    public class UnmanagedApi
    {
    	/// <summary>
    	/// External API interface value
    	/// </summary>
        static XmlProcessor processor = null;
        
        /// <summary>
        /// Receive unamanaged calls from Third point applications
        /// </summary>
        /// <param name="command">Integer data</param>
        /// <param name="strXml">Xml data</param>
        /// <returns>Requested output</returns>
        public static string OnUnmanagedCall(int command, string strXml)
        {
            
            // The processor is created lazily on the first call and then reused, and there is no
            // locking around this check.
            if (processor == null)
                processor =  XmlProcessor.GetInstance();
            // The command code and XML go through unchanged, and the processor's reply string
            // comes back as is.
            return processor.ProcessXml(command, strXml);
        }
    }
}
