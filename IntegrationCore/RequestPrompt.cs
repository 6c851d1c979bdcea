/*
 * Describes a prompt: a type, a label and a list of item strings. The type is read-only in public
 * and changes through SetRequestType or, from a subclass, the protected field. The item list
 * starts empty and can be replaced whole.
 */
using System.Collections.Generic;

namespace IntegrationCore
{
    public class RequestPrompt
    {
        protected RequestPromtType requestType;
        public RequestPromtType RequestType
        {
            get { return requestType;}
        }

        private string label = "";
        public string Label
        {
            get { return label; }
            set { label = value; }
        }

        private List<string> itemList = new List<string>();

        public void SetRequestType(RequestPromtType type)
        {
            requestType = type;
        }

        public List<string> ItemList
        {
            get { return itemList; }
            set { itemList = value; }
        }
    }
}
