/*
 * Wraps a CAbtoPhone SIP phone and turns its incoming-call and registration callbacks into the
 * public events OnNumaraGeldi and OnIsRegister. The constructor subscribes to both callbacks, and
 * each callback packs a string into a Sonuc or Register argument before raising its event. The
 * public status field is shared: Registers writes it, and each incoming call overwrites it with
 * the caller's number or an error message.
 */
using SIPVoipSDK;
using System;
using System.Linq;
namespace Devexpress.Cip
{
    public class Setup
    {
        CAbtoPhone AbtoPhone;
        public string status;
        public event EventHandler<Sonuc> OnNumaraGeldi;
        public event EventHandler<Register> OnIsRegister;
        public Setup()
        {
            AbtoPhone = new CAbtoPhone();
            AbtoPhone.OnIncomingCall += AbtoPhone_OnIncomingCall;
            AbtoPhone.OnRegistered += AbtoPhone_OnRegistered;
        }
        // status becomes "OK" once the phone accepts the registration, else the failure message.
        public void Registers(string domain, string user, string password)
        {
            try
            {
                AbtoPhone.Register(domain, user, password);
                status = "OK";
            }
            catch (Exception x)
            {
                status = x.Message;
            }
        }
        /// <summary>
        /// Split always returns at least one element, so FirstOrDefault yields a string; only a
        /// null adress throws, and the catch stores that exception's message instead. For example,
        /// "1234" &lt;sip:x&gt; gives the token "1234" with its quotes, then " 1234 ", then 1234.
        /// </summary>
        private void AbtoPhone_OnIncomingCall(string adress, int lineId)
        {
            try
            {
                 status = adress.Split(' ').FirstOrDefault().Replace('"', ' ').Trim();
            }
            catch (Exception x)
            {
                 status = x.Message;
            }
            finally
            {
                // The finally block makes the event fire even after a failure, so Number may hold
                // an error message rather than a number.
                Sonuc sonuc = new Sonuc();
                sonuc.Number = status;
                this.NumaraGeldi(sonuc);
            }
        }
        private void AbtoPhone_OnRegistered(string registerMessage)
        {
            string register = string.Empty;
            try
            {
                 // This assignment cannot throw, so RegisterStatus always carries registerMessage
                 // unchanged.
                 register = registerMessage;
            }
            catch (Exception x)
            {
                 register = x.Message;
            }
            finally
            {
                Register reg = new Register();
                reg.RegisterStatus = register;
                this.IsRegister(reg);
            }
        }
        protected virtual void IsRegister(Register e)
        {
            // Copying the handler to a local first means an unsubscribe between the null check and
            // the call cannot cause a null invocation.
            EventHandler<Register> handler = OnIsRegister;

            if (handler != null)
            {
                handler(this, e);
            }
        }
        protected virtual void NumaraGeldi(Sonuc e)
        {
            EventHandler<Sonuc> handler = OnNumaraGeldi;

            if (handler != null)
            {
                handler(this, e);
            }
        }
    }
    public class Sonuc : EventArgs
    {
        public string Number { get; set; }
    }
    public class Register : EventArgs
    {
        public string RegisterStatus { get; set; }
    }
}
