// Stand-in for SIPVoipSDK.CAbtoPhone, the SIP soft phone that Devexpress.Cip.Setup drives.
// A plain phone with no SIP traffic: Register accepts what it is sent and answers success through
// OnRegistered; Ring plays the exchange and hands an incoming call to every registered phone.
using System.Collections.Generic;

namespace SIPVoipSDK
{
    public delegate void IncomingCallHandler(string address, int lineId);
    public delegate void RegisteredHandler(string message);

    public class CAbtoPhone
    {
        private static readonly List<CAbtoPhone> registered = new List<CAbtoPhone>();

        public event IncomingCallHandler OnIncomingCall;
        public event RegisteredHandler OnRegistered;

        public void Register(string domain, string user, string password)
        {
            lock (registered)
            {
                if (!registered.Contains(this))
                    registered.Add(this);
            }
            RegisteredHandler handler = OnRegistered;
            if (handler != null)
                handler("200 OK sip:" + user + "@" + domain);
        }

        /// <summary>An incoming call from address on lineId reaches every registered phone.</summary>
        public static void Ring(string address, int lineId)
        {
            CAbtoPhone[] phones;
            lock (registered)
            {
                phones = registered.ToArray();
            }
            foreach (CAbtoPhone phone in phones)
            {
                IncomingCallHandler handler = phone.OnIncomingCall;
                if (handler != null)
                    handler(address, lineId);
            }
        }
    }
}
